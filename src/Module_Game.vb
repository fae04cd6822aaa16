''' <summary>
''' Runs a Simon-style memory game as a state machine that the form drives. Each timer tick calls
''' Game_PlaySteps, and button input calls Game_ButtonPressed and Game_LabelPressed. A label press
''' in RESET starts a game with one random step and moves to PLAY_STEPS, where each tick plays one
''' step until the sequence ends and REPEAT_STEPS begins. A fully repeated sequence gains a step and
''' replays. A wrong press shows the score and waits in END_OF_GAME for a label press to reset.
''' StepArray and ActualStep are shared by all three paths.
''' </summary>
Friend Module Module_Game

    ' SETTINGS
    Friend FirstSlot As Integer = 1
    ''' <summary>
    ''' Form1.UpdateControls sets this to 3 or 4, which bounds the random steps.
    ''' </summary>
    Friend nButtons As Integer

    ' GAME
    Private StepArray(0) As Integer
    Private SoundTime, SoundPause, ActualStep, Score As Integer
    Private Game_Status As Game_States
    Private Enum Game_States As Byte
        [RESET]
        [STARTED]
        [PLAY_STEPS]
        [REPEAT_STEPS]
        [END_OF_GAME]
    End Enum

#Region "START OF GAME AND GAME FUNCTIONS"

    ' GAME -- ADD NEW STEP
    Private Sub Game_AddNewStep()
        ' Growing by one keeps index 0 unused, so steps sit at 1 to Length-1; after the reset
        ' ReDim(0), the first call gives Length 2 with the step at index 1.
        ReDim Preserve StepArray(StepArray.Length)
        Randomize()
        ' Rnd is in [0, 1), so with nButtons = 4 this yields 1 to 4, the numbers
        ' Game_ButtonPressed receives.
        StepArray(StepArray.Length - 1) = Int(Rnd() * nButtons) + 1
    End Sub

    ' GAME -- RESET --
    Friend Sub Game_Reset()
        Form1.Message("WelneMex" & vbCrLf & vbCrLf & _
                      "Click here or press two buttons to start game")
        PlayResetSound()
        ReDim StepArray(0)
        Game_Status = Game_States.RESET
    End Sub

    ' GAME -- NEW_GAME --
    Friend Sub Game_LabelPressed()
        Select Case Game_Status
            Case Game_States.RESET
                Form1.Message("Game started")
                Game_Status = Game_States.STARTED
                Game_AddNewStep()
                ActualStep = 1
                Score = 0
                SoundTime = 200
                SoundPause = 200
                System.Threading.Thread.Sleep(1000)
                Form1.Message("Simon says...")
                Game_Status = Game_States.PLAY_STEPS

            ' Label presses are ignored while a game runs.
            Case Game_States.STARTED

            Case Game_States.PLAY_STEPS

            Case Game_States.REPEAT_STEPS

            Case Game_States.END_OF_GAME
                Game_Reset()

        End Select
    End Sub

    ' GAME -- BUTTON_PRESSED --
    Friend Sub Game_ButtonPressed(ByVal button As Integer)
        Select Case Game_Status
            Case Game_States.RESET
                ' Holding Ctrl lets buttons be heard before a game starts.
                If My.Computer.Keyboard.CtrlKeyDown Then
                    PlaySound(button, 100)
                End If

            Case Game_States.STARTED

            Case Game_States.PLAY_STEPS

            Case Game_States.REPEAT_STEPS
                PlaySound(button, 100)
                If ActualStep <= StepArray.Length - 1 Then
                    If button = StepArray(ActualStep) Then
                        ' CORRECT BUTTON
                        IncreaseStepAndScore()
                        ' With two steps (Length 3), a correct second press makes ActualStep 3, so
                        ' a third step is added and replay starts from 1.
                        If ActualStep > StepArray.Length - 1 Then
                            ActualStep = 1
                            Game_AddNewStep()
                            Game_Status = Game_States.PLAY_STEPS
                            System.Threading.Thread.Sleep(1000)
                            Form1.Message("Simon says...")
                        End If
                    Else
                        ' WRONG BUTTON
                        System.Threading.Thread.Sleep(100)
                        PlayErrorSound()
                        Form1.Message("YOUR SCORE IS " & Score.ToString & vbCrLf & vbCrLf & "Click here or press two buttons")
                        Game_Status = Game_States.END_OF_GAME
                    End If
                End If

            Case Game_States.END_OF_GAME

        End Select
    End Sub

    ' Increase step/score
    Private Sub IncreaseStepAndScore()
        Form1.Message("OK " & ActualStep.ToString)
        ' ActualStep restarts each round, so Score rises only when the player passes the previous
        ' best; at 5, tones and pauses shorten to 150 ms, and at 10 to 100 ms.
        If ActualStep > Score Then
            Score = ActualStep
            If Score >= 5 Then
                SoundTime = 150 : SoundPause = 150
            End If
            If Score >= 10 Then
                SoundTime = 100 : SoundPause = 100
            End If
        End If
        ActualStep += 1
    End Sub

#End Region

#Region "PLAY STEPS"

    ' PLAY THE STEPS, this is called by the timer tick
    Friend Sub Game_PlaySteps()
        ' PlaySound and Sleep block the UI thread, so each tick plays exactly one step.
        If Game_Status = Game_States.PLAY_STEPS Then
            If ActualStep <= StepArray.Length - 1 Then
                PlaySound(StepArray(ActualStep), SoundTime)
                System.Threading.Thread.Sleep(SoundPause)
                ActualStep += 1
            Else
                Form1.Message("Please repeat")
                Game_Status = Game_States.REPEAT_STEPS
                ActualStep = 1
            End If
        End If
    End Sub

#End Region

End Module
