<Collection("Program")>
Public Class LayoutTests
    Private ReadOnly P As ProgramFixture

    Public Sub New(ByVal fixture As ProgramFixture)
        P = fixture
        P.Reset()
    End Sub

    Private Function Layout() As String
        Return P.Run(Function() $"covered={P.Form.Label1.Right > P.Form.Button1.Left} button4={P.Form.Button4.Visible} n={Global.WelneMex.nButtons}")
    End Function

    <Fact>
    Public Sub TestModeUncoversTheButtonsAndThreeButtonsLeavesThree()
        Assert.Equal("covered=True button4=True n=4", Layout())
        ' Only Test mode shows below the label until it is checked.
        P.Click(P.Form.CheckBox_TestMode)
        Assert.Equal("covered=False button4=True n=4", Layout())
        P.Click(P.Form.CheckBox_ThreeButtons)
        Assert.Equal("covered=False button4=False n=3", Layout())
        ' New steps come from the three buttons alone.
        Dim addStep = GetType(Global.WelneMex.Form1).Assembly.GetType("WelneMex.Module_Game") _
            .GetMethod("Game_AddNewStep", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        P.Run(Sub()
                  For i = 1 To 3000 : addStep.Invoke(Nothing, Nothing) : Next
              End Sub)
        Dim steps = P.Steps().Skip(1)
        Assert.Equal({1, 2, 3}, steps.Distinct().OrderBy(Function(n) n))
        ' Each comes up in about a third of the steps, the middle one no more often than the others.
        Assert.InRange(steps.Count(Function(n) n = 2), 800, 1200)
        P.Click(P.Form.CheckBox_ThreeButtons)
        Assert.Equal("covered=False button4=True n=4", Layout())
        P.Click(P.Form.CheckBox_TestMode)
        Assert.Equal("covered=True button4=True n=4", Layout())
    End Sub
End Class
