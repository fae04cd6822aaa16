''' <summary>
''' Checks a start with no INI file: the title, the start message, a running timer, and that the
''' form is the project's default Form1.
''' </summary>
<Collection("Program")>
Public Class StartTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(ByVal fixture As ProgramFixture)
        ' No Reset here, since the test restarts the program itself.
        P = fixture
    End Sub

    <Fact>
    Public Sub StartShowsTitleAndStartMessageWithTimerRunning()
        P.Close()
        IO.File.Delete(ProgramFixture.IniFile)
        P.Start()
        Dim shown = P.Run(Function() {P.Form.Text, P.Form.Label1.Text, P.Form.Timer1.Enabled.ToString(),
                                      (P.Form Is Global.WelneMex.My.MyProject.Forms.Form1).ToString()})
        Assert.Equal({"WelneMex - V1.0", ProgramFixture.StartMessage, "True", "True"}, shown)
    End Sub
End Class
