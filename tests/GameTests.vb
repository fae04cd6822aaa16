''' <summary>
''' Plays games on the running program through the X mouse, the shared slots and the ctrl key, and
''' checks the label's messages, the game's steps and the lamp slots. Each test reads StepArray with
''' its first step at index 1, so after the first round its length is 2 and each round adds one.
''' </summary>
<Collection("Program")>
Public Class GameTests
    Private ReadOnly P As ProgramFixture
    Private Const Score1 As String = "YOUR SCORE IS 1" & vbCrLf & vbCrLf & "Click here or press two buttons"

    Public Sub New(ByVal fixture As ProgramFixture)
        P = fixture
        ' xUnit builds this class anew for each test, so every test begins from Reset on the one
        ' shared program.
        P.Reset()
    End Sub

    Private Function ButtonOf(ByVal n As Integer) As Button
        ' Steps are numbered 1 to 4, so step n picks element n - 1.
        Return {P.Form.Button1, P.Form.Button2, P.Form.Button3, P.Form.Button4}(n - 1)
    End Function

    Private Function Repeats() As Integer
        ' Its count is the number of rounds whose playback has ended.
        Return P.Logged().Count(Function(m) m = "Please repeat")
    End Function

    <Fact>
    Public Sub MouseGameGrowsWithEachRightRepeatAndEndsOnAWrongButton()
        ' Test mode narrows the label, so that the mouse reaches the buttons.
        P.Click(P.Form.CheckBox_TestMode)
        P.Click(P.Form.Label1)
        Assert.True(P.WaitFor(Function() Repeats() = 1))
        Dim steps = P.Steps()
        Assert.Equal(2, steps.Length)
        P.Click(ButtonOf(steps(1)))
        Assert.True(P.WaitFor(Function() Repeats() = 2))
        steps = P.Steps()
        Assert.Equal(3, steps.Length)
        ' For steps 1 to 4, steps(1) Mod 4 + 1 never equals steps(1): 4 gives 1 and 2 gives 3. The
        ' first press of round two is wrong, so the score is 1.
        P.Click(ButtonOf(steps(1) Mod 4 + 1))
        Assert.True(P.WaitForMessage(Score1))
        P.Click(P.Form.Label1)
        Assert.True(P.WaitForMessage(ProgramFixture.StartMessage))
        Assert.Equal({"Game started", "Simon says...", "Please repeat", "OK 1", "Simon says...", "Please repeat",
                      Score1, ProgramFixture.StartMessage}, P.Logged())
    End Sub

    <Fact>
    Public Sub TwoSlotsStartAGameAndASlotHeldHighPressesItsButtonOnce()
        ' Two slots high act as two buttons pressed together, which starts a game as the label
        ' click does.
        ProgramFixture.SetSlot(1, 1000) : ProgramFixture.SetSlot(3, 1000)
        Assert.True(P.WaitForMessage("Game started"))
        ProgramFixture.SetSlot(1, 0) : ProgramFixture.SetSlot(3, 0)
        Assert.True(P.WaitFor(Function() Repeats() = 1))
        ' Ticks that run late may play the step before they read the release: let one read it.
        Threading.Thread.Sleep(100)
        ' With FirstSlot 1, button n reads slot n.
        Dim slot = P.Steps()(1)
        ProgramFixture.SetSlot(slot, 1000)
        Assert.True(P.WaitFor(Function() Repeats() = 2))
        ' The slot stays high past the start of round two; if the hold counted as more than one
        ' press, the log would show more than the single OK 1.
        Threading.Thread.Sleep(300)
        ProgramFixture.SetSlot(slot, 0)
        Threading.Thread.Sleep(300)
        Assert.Equal({"Game started", "Simon says...", "Please repeat", "OK 1", "Simon says...", "Please repeat"}, P.Logged())
    End Sub

    <Fact>
    Public Sub LitButtonWritesItsLampSlotForThreeAndFourButtons()
        ' Lamps follow the inputs: slots 4 to 6 for three buttons, 5 to 8 for four.
        P.Run(Sub() P.Form.CheckBox_ThreeButtons.Checked = True)
        P.Run(Sub() P.Form.LightButton(1))
        Assert.Equal(1000, ProgramFixture.GetSlot(4))
        P.Run(Sub() P.Form.LightButton(0))
        ' LightButton(0) leaves no button lit and brings the lamp slot back to 0.
        Assert.Equal(0, ProgramFixture.GetSlot(4))
        P.Run(Sub() P.Form.CheckBox_ThreeButtons.Checked = False)
        P.Run(Sub() P.Form.LightButton(4))
        Assert.Equal(1000, ProgramFixture.GetSlot(8))
        P.Run(Sub() P.Form.LightButton(0))
        Assert.Equal(0, ProgramFixture.GetSlot(8))
    End Sub

    <Fact>
    Public Sub ButtonsCanBeTriedOutWithCtrlHeldBeforeAGame()
        ' Keys go to the window under the mouse.
        P.Click(P.Form.Label1)
        ' The click started a game, so Reset returns to the start message with the mouse now over
        ' the window.
        P.Reset()
        ProgramFixture.SetSlot(2, 1000)
        Threading.Thread.Sleep(300)
        ProgramFixture.SetSlot(2, 0)
        Threading.Thread.Sleep(100)
        ' Without ctrl, a press before a game neither lights a button nor starts one.
        Assert.Empty(P.Lit())
        ProgramFixture.Xdotool("keydown ctrl")
        Try
            Threading.Thread.Sleep(100)
            ProgramFixture.SetSlot(2, 1000)
            Assert.True(P.WaitFor(Function() P.Lit().Length = 2))
        Finally
            ' Released in Finally, so that a failed wait leaves neither slot 2 high nor ctrl held
            ' for the tests that follow.
            ProgramFixture.SetSlot(2, 0)
            ProgramFixture.Xdotool("keyup ctrl")
        End Try
        ' Lit, then unlit, and still no game.
        Assert.Equal({"Button2", "Button2"}, P.Lit())
        ' The label never changed, so no game began.
        Assert.Empty(P.Logged())
    End Sub
End Class
