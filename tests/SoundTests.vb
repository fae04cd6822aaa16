<Collection("Program")>
Public Class SoundTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(ByVal fixture As ProgramFixture)
        P = fixture
        P.Reset()
    End Sub

    ''' <summary>Hz, from the samples to the first fall through zero: half a wave of a sine.</summary>
    Private Shared Function Frequency(ByVal samples As Short()) As Double
        Dim i = 2
        Do While samples(i) > 0 : i += 1 : Loop
        Return 44100 / (2 * i)
    End Function

    <Fact>
    Public Sub StepPlaysTheToneOfItsButtonForTheChosenSoundType()
        ' Vibraphon: button 2 sounds 622 * 7 \ 100 = 43 Hz.
        P.Run(Sub() P.Form.ComboBox_SoundType.SelectedItem = "Vibraphon")
        Dim samples = P.Sound(Sub() Global.WelneMex.PlaySound(2, 100))
        Assert.InRange(Frequency(samples), 42, 44)
    End Sub

    <Fact>
    Public Sub SoundFileBesideTheProgramPlaysInPlaceOfTheTone()
        ' Trumpet, button 1: Sounds\Sound11.wav, here a wave at 441 Hz.
        Dim folder = IO.Directory.CreateDirectory(IO.Path.Combine(Application.StartupPath, "Sounds"))
        IO.File.WriteAllBytes(IO.Path.Combine(folder.FullName, "Sound11.wav"), Global.WelneMex.ToneWav(441, 100))
        Try
            Dim samples = P.Sound(Sub() Global.WelneMex.PlaySound(1, 100))
            Assert.InRange(Frequency(samples), 436, 446)
        Finally
            folder.Delete(True)
        End Try
    End Sub
End Class
