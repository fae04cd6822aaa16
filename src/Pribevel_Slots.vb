Namespace Global.Pribevel

    ''' <summary>
    ''' Slots shared with the other programs on this machine that read the hardware buttons and drive
    ''' the lamps: 1000 Singles in the file Pribevel_Slots in the temp folder, slot N at byte N * 4,
    ''' mapped into memory by every program that uses them.
    ''' </summary>
    Friend Class Slots
        Private Const SlotCount As Integer = 1000
        Private Shared View As IO.MemoryMappedFiles.MemoryMappedViewAccessor

        Private Shared Function Accessor() As IO.MemoryMappedFiles.MemoryMappedViewAccessor
            If View Is Nothing Then
                ' Opened shared, so that the other programs keep reading and writing the same file.
                Dim fs As New IO.FileStream(IO.Path.Combine(IO.Path.GetTempPath(), "Pribevel_Slots"),
                                            IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                ' A new file is filled with zeros.
                If fs.Length < SlotCount * 4 Then fs.SetLength(SlotCount * 4)
                View = IO.MemoryMappedFiles.MemoryMappedFile.CreateFromFile(fs, Nothing, SlotCount * 4,
                    IO.MemoryMappedFiles.MemoryMappedFileAccess.ReadWrite, Nothing, IO.HandleInheritability.None, False).CreateViewAccessor()
            End If
            Return View
        End Function

        ''' <summary>
        ''' The slot's value, 0 for NaN, kept within 0 to 1000.
        ''' </summary>
        Friend Shared Function ReadSlot_NoNan_0_1000(ByVal slot As Integer) As Single
            Dim value As Single = Accessor().ReadSingle(slot * 4)
            If Single.IsNaN(value) Then Return 0
            Return Math.Min(Math.Max(value, 0), 1000)
        End Function

        Friend Shared Sub WriteSlot(ByVal slot As Integer, ByVal value As Single)
            Accessor().Write(slot * 4, value)
        End Sub
    End Class

End Namespace
