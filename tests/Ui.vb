' One window at a time: the tests share the display, the mouse and the file the program reads at start.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Form1 as the program runs it: the time file sits where Form1_Load reads its first
''' command-line argument, the UI thread is pumped, the dialogs that open are answered, and
''' xdotool presses real mouse buttons on the display.
''' </summary>
Friend Module Ui

    ' Under the test host the first argument is "--port", a path relative to the working directory.
    Friend ReadOnly ArgumentFile As String = Environment.GetCommandLineArgs()(1)

    Friend Sub WriteTimeFile(path As String, content As String)
        IO.File.WriteAllText(path, content, Text.Encoding.GetEncoding(932))
    End Sub

    ''' <summary>Opens Form1 with the time file content, runs body, then stops a countdown and closes it.</summary>
    Friend Sub WithForm(timeFile As String, body As Action(Of timer.Form1))
        WriteTimeFile(ArgumentFile, timeFile)
        Dim f As New timer.Form1
        Try
            f.Show()
            Pump(400)
            body(f)
        Finally
            If Not f.IsDisposed Then
                If f.MenuItem5.Visible Then f.MenuItem5.PerformClick()
                f.Dispose()
            End If
        End Try
    End Sub

    Friend Function Digits(f As timer.Form1) As String
        Return f.Label1.Text + ":" + f.Label2.Text + ":" + f.Label3.Text
    End Function

    Friend Function Shown(menu As Menu) As String
        Return String.Join(",", menu.MenuItems.Cast(Of MenuItem).Where(Function(m) m.Visible).Select(Function(m) m.Text))
    End Function

    ''' <summary>
    ''' Runs action and pumps the UI thread for ms milliseconds. Each dialog that opens meanwhile, on
    ''' any thread, is handed once to answer on its own thread, or closed. Returns the dialogs seen.
    ''' </summary>
    Friend Function Run(f As timer.Form1, action As Action, ms As Integer, Optional answer As Action(Of Form) = Nothing) As List(Of Form)
        Dim seen As New List(Of Form)
        Dim watch As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler watch.Tick,
            Sub()
                For Each d In Application.OpenForms.Cast(Of Form).Where(Function(o) o IsNot f And Not seen.Contains(o)).ToArray()
                    seen.Add(d)
                    d.Invoke(If(answer Is Nothing, New MethodInvoker(AddressOf d.Close), Sub() answer(d)))
                Next
            End Sub
        watch.Start()
        Try
            action()
            Pump(ms)
        Finally
            watch.Dispose()
        End Try
        Return seen
    End Function

    Friend Sub Pump(ms As Integer)
        Dim clock = Stopwatch.StartNew()
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While clock.ElapsedMilliseconds < ms
    End Sub

    ''' <summary>
    ''' Moves the pointer onto the control, to the middle of the part the window shows by default, and
    ''' runs the xdotool commands there. The window manager sometimes holds a later window of this
    ''' process to the form's MaximumSize, unscaled, so that the seconds are partly cut off.
    ''' </summary>
    Friend Sub Mouse(c As Control, commands As String, Optional at As Drawing.Point? = Nothing)
        Dim shown = Drawing.Rectangle.Intersect(c.RectangleToScreen(c.ClientRectangle), c.FindForm().RectangleToScreen(c.FindForm().ClientRectangle))
        Dim p = If(at.HasValue, c.PointToScreen(at.Value), New Drawing.Point(shown.X + shown.Width \ 2, shown.Y + shown.Height \ 2))
        Dim xdotool = Process.Start(New ProcessStartInfo("xdotool", $"mousemove {p.X} {p.Y} sleep 0.3 {commands}") With {.UseShellExecute = False})
        While Not xdotool.HasExited
            Pump(20)
        End While
        Assert.Equal(0, xdotool.ExitCode)
        Pump(200)
    End Sub

    ''' <summary>Raises a WinForms event the way the framework does, through its protected On method.</summary>
    Friend Sub Raise(target As Object, onMethod As String, e As EventArgs)
        target.GetType().GetMethod(onMethod, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

End Module
