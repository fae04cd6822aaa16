''' <summary>
''' Every routine here blocks the calling thread until its tones end. A sound file from the Sounds
''' folder plays in its place where it exists.
''' </summary>
Module Module_Sounds

    ' Sounds
    Friend SoundType As Integer = 1 ' 1 .. 5   =  Trumpet / Vibraphon / Plectrum / Xilophon / Organ 
    Friend Sub PlaySound(ByVal button As Integer, ByVal time As Integer)
        ' The button stays lit through the sound and time ms. Then all are unlit and the output
        ' slot returns to 0.
        If button < 1 OrElse button > 4 Then Exit Sub
        Form1.LightButton(button)
        ' A sound file plays in the background and overlaps the wait below, while the button stays lit.
        If Not PlaySoundFile("Sound" & SoundType.ToString & button.ToString) Then
            Select Case SoundType
                Case 1
                    Select Case button
                        Case 1 : PlayNote(C, 6)
                        Case 2 : PlayNote(E, 6)
                        Case 3 : PlayNote(G, 6)
                        Case 4 : PlayNote(B, 6)
                    End Select
                Case 2
                    Select Case button
                        Case 1 : PlayNote(C, 7)
                        Case 2 : PlayNote(E, 7)
                        Case 3 : PlayNote(G, 7)
                        Case 4 : PlayNote(B, 7)
                    End Select
                Case 3
                    Select Case button
                        Case 1 : PlayNote(C, 7)
                        Case 2 : PlayNote(E, 7)
                        Case 3 : PlayNote(G, 7)
                        ' Types 3 and 4 use H, not B, for button 4.
                        Case 4 : PlayNote(H, 7)
                    End Select
                Case 4
                    Select Case button
                        Case 1 : PlayNote(C, 8)
                        Case 2 : PlayNote(E, 8)
                        Case 3 : PlayNote(G, 8)
                        Case 4 : PlayNote(H, 8)
                    End Select
                Case 5
                    Select Case button
                        Case 1 : PlayNote(C, 5)
                        Case 2 : PlayNote(E, 5)
                        Case 3 : PlayNote(G, 5)
                        Case 4 : PlayNote(B, 5)
                    End Select
            End Select
        End If
        System.Threading.Thread.Sleep(time)
        Form1.LightButton(0)
    End Sub
    Private Const C As Integer = 523
    Private Const E As Integer = 622
    Private Const G As Integer = 783
    Private Const B As Integer = 932
    Private Const H As Integer = 988

    ''' <summary>
    ''' Integer division after the product, so PlayNote(C, 6) passes 523 * 6 \ 100 = 31.
    ''' </summary>
    Private Sub PlayNote(ByVal nota As Integer, ByVal ottava As Integer)
        Beep(nota * ottava \ 100, 100)
    End Sub

    ' Play EndOfGame sound
    Friend Sub PlayErrorSound()
        If PlaySoundFile("Stop") Then Exit Sub
        Select Case SoundType
            Case 1 : PlayNote(G, 4)
            Case 2 : PlayNote(G, 5)
            Case 3 : PlayNote(G, 5)
            Case 4 : PlayNote(G, 6)
            Case 5 : PlayNote(B, 4)
        End Select
    End Sub
    ''' <summary>
    ''' Four calls with falling first arguments. Type 1 gives 46, 39, 31, 26.
    ''' </summary>
    Friend Sub PlayResetSound()
        If PlaySoundFile("Start") Then Exit Sub
        Select Case SoundType
            Case 1
                PlayNote(B, 5)
                PlayNote(G, 5)
                PlayNote(E, 5)
                PlayNote(C, 5)
            Case 2
                PlayNote(H, 7)
                PlayNote(G, 7)
                PlayNote(E, 7)
                PlayNote(C, 7)
            Case 3
                PlayNote(H, 7)
                PlayNote(G, 7)
                PlayNote(E, 7)
                PlayNote(C, 7)
            Case 4
                PlayNote(H, 8)
                PlayNote(G, 8)
                PlayNote(E, 8)
                PlayNote(C, 8)
            Case 5
                PlayNote(B, 5)
                PlayNote(G, 5)
                PlayNote(E, 5)
                PlayNote(C, 5)
        End Select
    End Sub


    Private Function PlaySoundFile(ByVal name As String) As Boolean
        ' With SoundType 3 and button 2 the name is Sound32, for Sounds\Sound32.wav. A missing file
        ' returns False, and the caller plays its tones.
        Dim FileName As String = Application.StartupPath & "\Sounds\" & name & ".wav"
        If Not IO.File.Exists(FileName) Then Return False
        My.Computer.Audio.Play(FileName, AudioPlayMode.Background)
        Return True
    End Function

    ''' <summary>
    ''' Plays a tone of frequency Hz for duration ms and returns when it ends.
    ''' </summary>
    Friend Sub Beep(ByVal frequency As Integer, ByVal duration As Integer)
        My.Computer.Audio.Play(ToneWav(frequency, duration), AudioPlayMode.WaitToComplete)
    End Sub

    ''' <summary>
    ''' A tone of frequency Hz for duration ms, built as 16-bit mono PCM WAV data in memory.
    ''' </summary>
    Friend Function ToneWav(ByVal frequency As Integer, ByVal duration As Integer) As Byte()
        Const Rate As Integer = 44100
        Dim samples As Integer = Rate * duration \ 1000
        Dim wav As New IO.MemoryStream()
        Dim w As New IO.BinaryWriter(wav, System.Text.Encoding.ASCII)
        w.Write("RIFF".ToCharArray()) : w.Write(36 + samples * 2)
        w.Write("WAVEfmt ".ToCharArray()) : w.Write(16)
        ' PCM, one channel, Rate samples of two bytes each per second
        w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(Rate) : w.Write(Rate * 2)
        w.Write(CShort(2)) : w.Write(CShort(16))
        w.Write("data".ToCharArray()) : w.Write(samples * 2)
        For i As Integer = 0 To samples - 1
            w.Write(CShort(8000 * Math.Sin(2 * Math.PI * frequency * i / Rate)))
        Next
        Return wav.ToArray()
    End Function

End Module
