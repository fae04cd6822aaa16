''' <summary>
''' Saves the main form's normal-state bounds, window state, three control settings and FirstSlot to
''' a text file named after the assembly in the startup folder, and reads them back. Save_INI writes
''' one padded "Name= value" line per setting through the TabString overloads. Load_INI splits each
''' line with ExtractParamName, assigns known names and skips the rest, then calls LimitFormPosition
''' so a saved position lying off the current monitors is pulled back into view. AppTitleAndVersion
''' builds a window caption from the assembly name and version.
''' </summary>
Module Module_SaveLoad

    Friend EventsAreEnabled As Boolean

    ' -------------------------------------------------------------------------------
    '   APP TITLE
    ' -------------------------------------------------------------------------------
    Friend Function AppTitleAndVersion(Optional ByVal Title As String = "") As String
        If Title = "" Then Title = My.Application.Info.AssemblyName.Replace("_", " ")

        Dim SS() As String = Split(My.Application.Info.Version.ToString, ".")
        Return Title & " - V" & SS(0) & "." & SS(1)
    End Function

    ' -------------------------------------------------------------------------------
    '   LIMIT FORM POSITION             (Avoid forms going outside desktop)
    ' -------------------------------------------------------------------------------
    Friend Sub LimitFormPosition(ByVal f As System.Windows.Forms.Form)

        ' Only a Normal window is clamped; a maximized or minimized one is left unchanged.
        If f.WindowState <> FormWindowState.Normal Then Exit Sub

        GetMaxScreenBounds()
        EnsureFormVisible(f)
    End Sub

    ''' <summary>
    ''' Filled by GetMaxScreenBounds and read by EnsureFormVisible, so that call order is required;
    ''' it is never reset, so it only grows across calls.
    ''' </summary>
    Private SB As Rectangle
    Private Sub GetMaxScreenBounds()
        ' Extra monitors
        For Each scr As Screen In Screen.AllScreens
            ' The union is one bounding box over all working areas, so gaps between unequal
            ' monitors count as inside.
            SB = Rectangle.Union(SB, scr.WorkingArea)
        Next
    End Sub

    ' --- Limit form size and position, Title bar at least partially visible
    Private Sub EnsureFormVisible(ByVal frm As Form)
        With frm
            ' Size is first capped to the bounds, then raised to at least 32 x 24.
            .Width = Math.Min(.Width, SB.Width)
            .Height = Math.Min(.Height, SB.Height)
            .Width = Math.Max(.Width, 32)
            .Height = Math.Max(.Height, 24)
            ' For bounds 0 to 1920 and width 800, Left ends in -650 to 1870, keeping 50 to 150
            ' pixels on screen; Top may rise 10 above the top and stays 100 above the bottom.
            .Left = Math.Min(.Left, SB.Right - 50)
            .Top = Math.Min(.Top, SB.Bottom - 100)
            .Left = Math.Max(.Left, SB.Left + 150 - .Width)
            .Top = Math.Max(.Top, SB.Top - 10)
        End With
    End Sub

    Friend Function GetFormRectangle(ByVal frm As Form) As Rectangle
        ' For a maximized or minimized form the restore bounds are returned, so a reload reopens
        ' at normal size.
        If frm.WindowState = FormWindowState.Normal Then Return frm.Bounds
        Return frm.RestoreBounds
    End Function

    ' --- String for INI file
    Private Function TabString(ByVal Name As String, Optional ByVal Value As Double = Double.NaN, Optional ByVal fmt As String = "") As String
        ' Pads values to one column: "FirstSlot" (9 chars) gets 13 spaces; names of 22 or more get
        ' none.
        Dim tabLen As Integer = Math.Max(0, 22 - Name.Length)
        ' Without a value only the name is written, with no "=".
        If Double.IsNaN(Value) Then
            Return Name
        Else
            ' ToString uses the current culture, so a decimal comma may appear; Val_Double turns
            ' it back into a dot.
            Return Name & "=" & StrDup(tabLen, " ") & Value.ToString(fmt)
        End If

    End Function

    Private Function TabString(ByVal Name As String, ByVal Value As Boolean) As String
        Dim tabLen As Integer = Math.Max(0, 22 - Name.Length)
        Return Name & "=" & StrDup(tabLen, " ") & Value.ToString()
    End Function

    Private Function TabString(ByVal Name As String, ByVal Value As String) As String
        Dim tabLen As Integer = Math.Max(0, 22 - Name.Length)
        Return Name & "=" & StrDup(tabLen, " ") & Value
    End Function


    ' --- Value from INI file
    Private Function Val_Double(ByVal l As String) As Double
        ' Val reads only leading numeric text with a dot separator, so "1,5" becomes 1.5 and "abc"
        ' becomes 0.
        Return Val(l.Replace(",", "."))
    End Function

    ' --- Value from INI file
    Private Function Val_Int(ByVal l As String) As Integer
        Return CInt(Val(l))
    End Function

    ' --- Extract name, Function and sub are modifing the passed string
    Private Function ExtractParamName(ByRef s As String) As String
        ' Splits at the first "=", trimming both parts; with no "=", the whole line is the name
        ' and s becomes empty.
        Dim p As Integer = InStr(s, "=")
        If p > 0 Then
            ExtractParamName = Trim(Left(s, p - 1))
            s = Trim(Mid$(s, p + 1))
        Else
            ExtractParamName = Trim(s)
            s = ""
        End If
    End Function

    ' ----------------------------------------------------------------------------
    '    SAVE INI FILE
    ' ----------------------------------------------------------------------------
    Private Function AssemblyName() As String
        Return System.Reflection.Assembly.GetExecutingAssembly.GetName.Name
    End Function

    Friend Sub Save_INI()
        Dim sw As System.IO.StreamWriter
        Dim fileName As String = Application.StartupPath & "\" & AssemblyName() & "_INI.txt"
        sw = Nothing
        Try
            ' CreateText overwrites the file; an exception skips the remaining lines, leaving it
            ' partly written.
            sw = System.IO.File.CreateText(fileName)

            sw.WriteLine(" Program Params")
            sw.WriteLine("===========================================")

            With GetFormRectangle(Form1)
                sw.WriteLine(TabString("Form1_Top", .Top))
                sw.WriteLine(TabString("Form1_Left", .Left))
                sw.WriteLine(TabString("Form1_Width", .Width))
                sw.WriteLine(TabString("Form1_Height", .Height))
            End With
            ' The enum widens to the Double overload and is written as its number.
            sw.WriteLine(TabString("Form1_WindowState", Form1.WindowState))

            sw.WriteLine(TabString("ThreeButtons", Form1.CheckBox_ThreeButtons.Checked))
            sw.WriteLine(TabString("SoundType", Form1.ComboBox_SoundType.Text))
            sw.WriteLine(TabString("TestMode", Form1.CheckBox_TestMode.Checked))

            sw.WriteLine(TabString("FirstSlot", FirstSlot))

        Catch
        End Try

        ' sw is Nothing if CreateText failed; the empty Catch covers that.
        Try : sw.Close() : Catch : End Try
    End Sub

    ' ----------------------------------------------------------------------------
    '    LOAD INI FILE
    ' ----------------------------------------------------------------------------
    Friend Sub Load_INI()
        ' A failing statement is skipped, so one bad value does not stop the other settings from
        ' loading.
        On Error Resume Next
        Dim fileName As String = Application.StartupPath & "\" & AssemblyName() & "_INI.txt"

        If My.Computer.FileSystem.FileExists(fileName) Then
            Dim sr As System.IO.StreamReader = System.IO.File.OpenText(fileName)
            Dim ll As String
            While sr.EndOfStream <> True
                ll = sr.ReadLine
                ' Names match exactly and case-sensitively; the header lines match nothing.
                Select Case ExtractParamName(ll)

                    Case "Form1_Top" : Form1.Top = Val_Int(ll)
                    Case "Form1_Left" : Form1.Left = Val_Int(ll)
                    Case "Form1_Width" : Form1.Width = Val_Int(ll)
                    Case "Form1_Height" : Form1.Height = Val_Int(ll)
                    Case "Form1_WindowState" : Form1.WindowState = Val_Int(ll)

                    ' Only the exact text "True" checks the box.
                    Case "ThreeButtons" : Form1.CheckBox_ThreeButtons.Checked = (ll = "True")
                    Case "SoundType" : Form1.ComboBox_SoundType.Text = ll
                    Case "TestMode" : Form1.CheckBox_TestMode.Checked = (ll = "True")

                    Case "FirstSlot" : FirstSlot = Val_Int(ll)

                End Select
            End While
            sr.Close()
        End If

        ' Runs even without a file, so the designer position is clamped too.
        LimitFormPosition(Form1)
    End Sub

End Module
