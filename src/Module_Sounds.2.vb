Module Module_Sounds

    Friend SoundType As Integer = 3

    Friend Sub PlayResetSound()
        Dim FileName As String = Application.StartupPath & "\Sounds\Start.wav"
        If IO.File.Exists(FileName) Then My.Computer.Audio.Play(FileName, AudioPlayMode.Background)
    End Sub

    Friend Sub PlayErrorSound()
        Dim FileName As String = Application.StartupPath & "\Sounds\Stop.wav"
        If IO.File.Exists(FileName) Then My.Computer.Audio.Play(FileName, AudioPlayMode.Background)
    End Sub

    Friend Sub PlaySound(ByVal n As Integer, ByVal millisec As Integer)
        Form1.LightButton(n)
        PlaySoundFile(n)
        ' Playback runs in the background, so the tone overlaps this wait while the button stays
        ' lit.
        System.Threading.Thread.Sleep(millisec)
        Form1.LightButton(0)
    End Sub


    Private Sub PlaySoundFile(ByVal n As Integer)
        ' With SoundType 3 and n 2 this is Sounds\Sound32.wav; a missing file plays nothing.
        Dim FileName As String = Application.StartupPath & "\Sounds\Sound" & SoundType.ToString & n.ToString & ".wav"
        If IO.File.Exists(FileName) Then My.Computer.Audio.Play(FileName, AudioPlayMode.Background)
    End Sub

End Module
