''' <summary>
''' Starts the program as its Main does, on a thread of its own, and lets the tests drive it: on its
''' UI thread, with the X display's mouse and keyboard (xdotool), and through the shared slots file.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable

    Friend Form As Global.WelneMex.Form1
    Private UiThread As Threading.Thread
    ''' <summary>Every text that the label shows, in order.</summary>
    Friend ReadOnly Log As New List(Of String)
    ''' <summary>The name of a button each time its colour changes, lit or unlit.</summary>
    Friend ReadOnly Lights As New List(Of String)

    Friend Shared ReadOnly IniFile As String = IO.Path.Combine(Application.StartupPath, "WelneMex_INI.txt")
    Friend Const StartMessage As String = "WelneMex" & vbCrLf & vbCrLf & "Click here or press two buttons to start game"
    Friend Const SoundFile As String = "/tmp/WelneMex_sound.raw"
    Private Shared ReadOnly SlotsFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "Pribevel_Slots")

    Public Sub New()
        ' No sound card here: ALSA writes the samples to SoundFile (stubs/asound.conf).
        Environment.SetEnvironmentVariable("ALSA_CONFIG_PATH", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "asound.conf"))
        IO.File.Delete(IniFile)
        For slot = 1 To 8 : SetSlot(slot, 0) : Next
        Start()
    End Sub

    Friend Sub Start()
        Dim failure As Exception = Nothing
        UiThread = New Threading.Thread(Sub()
                                            Try
                                                GetType(Global.WelneMex.Form1).Assembly.EntryPoint.Invoke(Nothing, Nothing)
                                            Catch ex As Exception
                                                failure = ex
                                            End Try
                                        End Sub)
        UiThread.SetApartmentState(Threading.ApartmentState.STA)
        UiThread.Start()
        ' The form closed last may still stand in OpenForms for a moment. Mono creates the handle
        ' before Load but gives the form its thread only after Load, so Invoke would run inline till then.
        Dim previous = Form
        Assert.True(WaitFor(Function()
                                Form = Application.OpenForms.OfType(Of Global.WelneMex.Form1).LastOrDefault()
                                Return Form IsNot Nothing AndAlso Form IsNot previous AndAlso Form.InvokeRequired
                            End Function), failure?.ToString())
        ' Runs once Load has ended and the message loop turns.
        Run(Sub()
                AddHandler Form.Label1.TextChanged, Sub() Log.Add(Form.Label1.Text)
                For Each b In {Form.Button1, Form.Button2, Form.Button3, Form.Button4}
                    AddHandler b.BackColorChanged, Sub(sender, e) Lights.Add(CType(sender, Control).Name)
                Next
            End Sub)
    End Sub

    Friend Sub Close()
        Run(Sub() Form.Close())
        UiThread.Join()
    End Sub

    Friend Sub Run(ByVal action As Action)
        Form.Invoke(action)
    End Sub

    Friend Function Run(Of T)(ByVal f As Func(Of T)) As T
        Return CType(Form.Invoke(f), T)
    End Function

    ''' <summary>Back to the start message and the first settings, with slots low and empty logs.</summary>
    Friend Sub Reset()
        For slot = 1 To 8 : SetSlot(slot, 0) : Next
        Run(Sub()
                Form.CheckBox_TestMode.Checked = False
                Form.CheckBox_ThreeButtons.Checked = False
                Form.ComboBox_SoundType.SelectedIndex = 0
                Global.WelneMex.FirstSlot = 1
                Global.WelneMex.Game_Reset()
                Log.Clear()
                Lights.Clear()
            End Sub)
    End Sub

    Friend Function Lit() As String()
        Return Run(Function() Lights.ToArray())
    End Function

    Friend Function Logged() As String()
        Return Run(Function() Log.ToArray())
    End Function

    Friend Function WaitForMessage(ByVal text As String) As Boolean
        Return WaitFor(Function() Logged().Contains(text))
    End Function

    Friend Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal ms As Integer = 10000) As Boolean
        Dim sw = Diagnostics.Stopwatch.StartNew()
        Do Until condition()
            If sw.ElapsedMilliseconds > ms Then Return False
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    Friend Function Steps() As Integer()
        Return Run(Function() CType(GetType(Global.WelneMex.Form1).Assembly.GetType("WelneMex.Module_Game") _
            .GetField("StepArray", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), Integer()).Clone())
    End Function

    ''' <summary>A left click in the middle of the control, by the X display's mouse.</summary>
    Friend Sub Click(ByVal c As Control)
        Dim p = Run(Function() c.PointToScreen(New Point(c.Width \ 2, c.Height \ 2)))
        Xdotool("mousemove " & p.X & " " & p.Y & " click 1")
    End Sub

    Friend Shared Sub Xdotool(ByVal args As String)
        Using p = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False})
            p.WaitForExit()
        End Using
    End Sub

    ' Another program's view of the slots: the file itself, slot N at byte N * 4.
    Friend Shared Sub SetSlot(ByVal slot As Integer, ByVal value As Single)
        Using fs As New IO.FileStream(SlotsFile, IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
            If fs.Length < 4000 Then fs.SetLength(4000)
            fs.Position = slot * 4
            fs.Write(BitConverter.GetBytes(value), 0, 4)
        End Using
    End Sub

    Friend Shared Function GetSlot(ByVal slot As Integer) As Single
        Using fs As New IO.FileStream(SlotsFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            Dim b(3) As Byte
            fs.Position = slot * 4
            fs.Read(b, 0, 4)
            Return BitConverter.ToSingle(b, 0)
        End Using
    End Function

    ''' <summary>
    ''' Runs the action and returns the samples that reached the sound device. Mono keeps the last
    ''' player, and the device that it opened, until the next sound replaces it; ALSA writes the file
    ''' when the garbage collector then closes that device.
    ''' </summary>
    Friend Function Sound(ByVal action As Action) As Short()
        ReleaseLastSound()
        IO.File.Delete(SoundFile)
        Run(action)
        Dim data As Byte() = {}
        WaitFor(Function()
                    ReleaseLastSound()
                    data = IO.File.ReadAllBytes(SoundFile)
                    Return data.Length > 0
                End Function, 3000)
        Dim samples(data.Length \ 2 - 1) As Short
        Buffer.BlockCopy(data, 0, samples, 0, samples.Length * 2)
        Return samples
    End Function

    Private Sub ReleaseLastSound()
        Run(Sub() Global.WelneMex.Beep(1000, 1))
        GC.Collect() : GC.WaitForPendingFinalizers()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
        IO.File.Delete(IniFile)
    End Sub
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class
