Public Class Form1
    'INPUT
    Dim OldValues(3) As Single   ' One for each button
    Dim value As Single          ' value read from slot
    Dim NumActiveInputs As Integer

    ' OUTPUT
    Dim OutputSlot As Integer

#Region "INIT_FORM"
    ''' <summary>
    ''' Order matters. UpdateControls sets nButtons, which the reset, the step generator and the
    ''' input loop all use. The timer starts last, so no tick runs before that.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set form text and slot number
        Text = AppTitleAndVersion("")

        ComboBox_SoundType.SelectedIndex = 0

        '-----------------------------------------------------------------
        ' load Save-file
        Load_INI()
        ' set output slot to ZERO and light the correct button
        LightButton(0)
        ' Set controls and fonts
        UpdateControls()
        '-----------------------------------------------------------------

        Refresh()
        ' The designer starts the form at opacity 0, so it appears only once settings and layout
        ' are applied.
        Opacity = 1

        Game_Reset()

        ' A Windows Forms timer ticks on the UI thread. Every Sleep and sound in the game blocks
        ' input polling and repainting until it returns.
        Timer1.Interval = 10
        Timer1.Start()

    End Sub


    '++ SAVE SETTINGS ON CLOSE +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Save_INI()
    End Sub

    Private Sub Form1_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' A minimized window has no client area to lay out; restoring it raises SizeChanged again.
        If WindowState <> FormWindowState.Minimized Then UpdateControls()
    End Sub

#End Region

#Region "TIMER And INPUT"

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ReadInputSlots()
        Game_PlaySteps()
    End Sub

    ''' <summary>
    ''' Reads slots FirstSlot to FirstSlot + nButtons - 1. With FirstSlot 1 and four buttons, that
    ''' is slots 1 to 4.
    ''' </summary>
    Private Sub ReadInputSlots()
        NumActiveInputs = 0

        For N = 0 To nButtons - 1
            value = Pribevel.Slots.ReadSlot_NoNan_0_1000(FirstSlot + N)
            If value >= 500 Then
                NumActiveInputs += 1

                ' If button is to be counted (first press, not continuous) then
                If OldValues(N) < 500 Then
                    Game_ButtonPressed(N + 1)
                End If
            End If
            ' Stored even when low, so dropping below 500 rearms the button.
            OldValues(N) = value
        Next

        ' Two or more high inputs act as a click on the label. This is checked on every tick while
        ' they stay high, after the single presses of the same tick.
        If NumActiveInputs >= 2 Then Game_LabelPressed()
    End Sub

#End Region

#Region "SOUND AND SCREEN"

    Private Sub ComboBox_SoundType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_SoundType.SelectedIndexChanged
        ' The combo index is 0-based, and SoundType runs 1 to 5.
        SoundType = ComboBox_SoundType.SelectedIndex + 1
    End Sub
    Private Sub CheckBox_ThreeButtons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_ThreeButtons.CheckedChanged
        UpdateControls()
    End Sub
    Private Sub CheckBox_TestMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_TestMode.CheckedChanged
        UpdateControls()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        Game_LabelPressed()
    End Sub

    Private Sub Button1_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseDown
        Game_ButtonPressed(1)
        Label1.Focus()
    End Sub
    Private Sub Button2_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.MouseDown
        Game_ButtonPressed(2)
        Label1.Focus()
    End Sub
    Private Sub Button3_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.MouseDown
        Game_ButtonPressed(3)
        Label1.Focus()
    End Sub
    Private Sub Button4_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.MouseDown
        Game_ButtonPressed(4)
        Label1.Focus()
    End Sub

    Private Sub UpdateControls()
        ' Define local variables
        Dim W As Integer, H As Integer, dW As Integer

        ' Decide status, width and height of keys
        If CheckBox_ThreeButtons.Checked Then
            ' Button4 keeps its designer size and place in both layouts.
            W = 44 : H = 140 : dW = 4
            ' w=44 without bord and with Bands    ,    w=40 without bord without Bands
            Button1.Width = W : Button2.Width = W : Button3.Width = W
            Button1.Height = H : Button2.Height = H : Button3.Height = H
            Button3.Top = Button1.Top
            Button2.Left = Button1.Right + dW
            Button3.Left = Button2.Right + dW
            Button4.Visible = False
            CheckBox_ThreeButtons.BackColor = Color.Orange
            '
            nButtons = 3
        Else
            ' Four buttons form a 2 x 2 grid, with Button3 right of Button4 and below Button2.
            W = 67 : H = 74 : dW = 6
            Button1.Width = W : Button2.Width = W : Button3.Width = W
            Button1.Height = H : Button2.Height = H : Button3.Height = H
            Button2.Top = Button1.Top
            Button3.Top = Button2.Bottom + dW
            Button2.Left = Button1.Right + dW
            Button3.Left = Button4.Right + dW
            Button4.Visible = True
            CheckBox_ThreeButtons.BackColor = Color.FromArgb(255, 255, 220)
            '
            nButtons = 4
        End If

        ' Decide Label and back colors
        ' Label1 is first in Controls, so it sits in front of the buttons and covers them when it
        ' spans the client width. Test mode narrows it to end 12 px left of Button1, since its
        ' Left is 10.
        If CheckBox_TestMode.Checked Then
            CheckBox_TestMode.BackColor = Color.Orange
            Label1.Width = Button1.Left - 22
        Else
            CheckBox_TestMode.BackColor = Color.FromArgb(255, 255, 220)
            Label1.Width = ClientSize.Width - 20
        End If

        ' Common Label Height
        Label1.Height = CheckBox_TestMode.Top - 17
        ' Font size follows label width: a 287 px label gives about 19.1 pt.
        Dim oldFont As Font = Label1.Font
        Label1.Font = New Font(oldFont.Name, Label1.ClientSize.Width / 15.0F)
        oldFont.Dispose()
    End Sub

    ''' <summary>
    ''' n = 0 unlights all and writes 0 to the last output slot used. n = 1 to 4 lights that button
    ''' and writes 1000 to its output.
    ''' </summary>
    Friend Sub LightButton(ByVal n As Integer)
        ' light only the button that is clicked, send a ONE to the selected slot
        Button1.BackColor = If(n = 1, Color.FromArgb(100, 255, 150), Color.FromArgb(50, 200, 50))
        Button2.BackColor = If(n = 2, Color.FromArgb(255, 150, 150), Color.FromArgb(200, 50, 50))
        Button3.BackColor = If(n = 3, Color.FromArgb(200, 200, 255), Color.FromArgb(100, 100, 200))
        Button4.BackColor = If(n = 4, Color.FromArgb(255, 255, 150), Color.FromArgb(200, 200, 50))
        ' Repainted at once, because callers then block in sounds and sleeps.
        Button1.Refresh() : Button2.Refresh() : Button3.Refresh() : Button4.Refresh()
        If n >= 1 Then
            ' Outputs follow the inputs. With FirstSlot 1, three buttons map to slots 4 to 6 and
            ' four buttons to slots 5 to 8.
            OutputSlot = FirstSlot + 2 + n
            If nButtons = 4 Then OutputSlot += 1
            Pribevel.Slots.WriteSlot(OutputSlot, 1000)
        Else
            Pribevel.Slots.WriteSlot(OutputSlot, 0)
        End If
    End Sub


    ' show message
    Friend Sub Message(ByVal text As String)
        Label1.Text = text
        Label1.Refresh()
    End Sub

#End Region

End Class
