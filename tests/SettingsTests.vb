''' <summary>
''' Checks that closing the program writes its settings to the INI file and that the next start
''' restores them, then how a number too large and an off-screen window are handled. It stops and
''' restarts the shared program, so it ends by starting it again with no INI file.
''' </summary>
<Collection("Program")>
Public Class SettingsTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(ByVal fixture As ProgramFixture)
        P = fixture
        P.Reset()
    End Sub

    Private Function Settings() As String
        Return P.Run(Function() $"{P.Form.Bounds} three={P.Form.CheckBox_ThreeButtons.Checked} sound={P.Form.ComboBox_SoundType.Text}/{Global.WelneMex.SoundType} test={P.Form.CheckBox_TestMode.Checked} slot={Global.WelneMex.FirstSlot}")
    End Function

    <Fact>
    Public Sub CloseWritesTheIniFileAndTheNextStartRestoresIt()
        P.Run(Sub()
                  P.Form.Bounds = New Rectangle(40, 30, 520, 360)
                  P.Form.CheckBox_ThreeButtons.Checked = True
                  ' Index 3 is Xilophon, which the program holds as SoundType 4.
                  P.Form.ComboBox_SoundType.SelectedIndex = 3
                  P.Form.CheckBox_TestMode.Checked = True
                  Global.WelneMex.FirstSlot = 11
              End Sub)
        Dim saved = Settings()
        Assert.Equal("{X=40,Y=30,Width=520,Height=360} three=True sound=Xilophon/4 test=True slot=11", saved)
        P.Close()
        Assert.Contains("SoundType=             Xilophon", IO.File.ReadAllText(ProgramFixture.IniFile))
        ' The module value outlives Close in this process, so setting it back to 1 shows that 11
        ' comes from the file.
        Global.WelneMex.FirstSlot = 1
        P.Start()
        Assert.Equal(saved, Settings())

        ' A number too large for its setting is skipped, and a window off the screens is pulled back.
        P.Close()
        Dim ini = IO.File.ReadAllLines(ProgramFixture.IniFile).Select(
            Function(l) If(l.StartsWith("FirstSlot"), "FirstSlot=99999999999", If(l.StartsWith("Form1_Left"), "Form1_Left=5000", l)))
        IO.File.WriteAllLines(ProgramFixture.IniFile, ini)
        P.Start()
        Dim screens = Screen.AllScreens.Aggregate(Rectangle.Empty, Function(a, s) Rectangle.Union(a, s.WorkingArea))
        ' With one screen whose working area ends at 1920, Left becomes 1870.
        Assert.Equal(screens.Right - 50, P.Run(Function() P.Form.Left))
        ' FirstSlot stays 11 from the run before, as the file's number is not applied.
        Assert.Equal(saved.Replace("X=40", "X=" & (screens.Right - 50)), Settings())

        ' The other tests want the window in its first place.
        P.Close()
        IO.File.Delete(ProgramFixture.IniFile)
        P.Start()
    End Sub
End Class
