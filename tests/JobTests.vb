''' <summary>One test for each job the timer offers, through Form1 as the program joins it.</summary>
Public Class JobTests

    ''' <summary>
    ''' Launches the built assembly under mono as its own process to see its window appear, then
    ''' checks the initial state on an in-process Form1.
    ''' </summary>
    <Fact> Public Sub StartOpensTheTimerWindow()
        ' The built program itself, as a user starts it, opens a window named Timer.
        Dim program = Process.Start(New ProcessStartInfo("mono", """" + GetType(timer.Form1).Assembly.Location + """") With {.UseShellExecute = False})
        Try
            ' timeout ends the xdotool search after 30 seconds, so a window that never appears
            ' fails the test with a nonzero exit code instead of hanging; --sync waits until a
            ' visible window named exactly Timer exists.
            Dim search = Process.Start(New ProcessStartInfo("timeout", "30 xdotool search --sync --onlyvisible --name ^Timer$") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            search.WaitForExit()
            Assert.Equal(0, search.ExitCode)
        Finally
            ' Kills the launched program whether or not the search succeeded, so no extra window
            ' stays on the display the other tests share.
            If Not program.HasExited Then program.Kill()
        End Try

        WithForm("",
            Sub(f)
                Assert.Equal("Timer", f.Text)
                Assert.Equal("00:00:00", Digits(f))
                ' Shown joins only visible items, so this is the stopped menu: START, CLEAR and
                ' ABOUT.
                Assert.Equal("START,CLEAR,ABOUT", Shown(f.MainMenu1))
            End Sub)
    End Sub

    <Fact> Public Sub PressOnTheDigitsSetsTheTime()
        WithForm("",
            Sub(f)
                ' From 00:00, button 1 on the hours gives 01 and button 3 on the minutes gives 59,
                ' so one counts up and the other down, wrapping below zero.
                Mouse(f.Label1, "click 1")
                Mouse(f.Label2, "click 3")
                Assert.Equal("01:59:00", Digits(f))
            End Sub)
    End Sub

    <Fact> Public Sub StartCountsDownOnceASecond()
        WithForm("000005",
            Sub(f)
                Dim offThread = False
                ' InvokeRequired is true only off the UI thread, so offThread records whether any
                ' seconds update came from another thread.
                AddHandler f.Label3.TextChanged, Sub() offThread = offThread Or f.Label3.InvokeRequired
                ' 1400 ms of pumping lets one one-second tick pass but not two, so 5 becomes 4.
                Run(f, AddressOf f.MenuItem4.PerformClick, 1400)
                Assert.Equal("00:00:04", Digits(f))
                Assert.False(offThread)
                Assert.Equal("STOP,ABOUT", Shown(f.MainMenu1))
                ' While counting, the tray menu shows STOP where START was.
                Assert.Equal("STOP,Show,-,ABOUT,-,Exit", Shown(f.NotifyIcon1.ContextMenu))
            End Sub)
    End Sub

    <Fact> Public Sub TimeUpStopsAndSays()
        WithForm("000002",
            Sub(f)
                ' After one tick the tray icon text carries the remaining time.
                Run(f, AddressOf f.MenuItem3.PerformClick, 1400)
                Assert.Equal("00:00:01", f.NotifyIcon1.Text)
                ' Another 1600 ms runs the count past zero; Run closes the message box that opens,
                ' and exactly one must appear.
                Dim dialogs = Run(f, AddressOf Application.DoEvents, 1600)
                Assert.Equal("MessageBoxForm", Assert.Single(dialogs).GetType().Name)
                Assert.Equal("00:00:00", Digits(f))
                Assert.Equal("START,CLEAR,ABOUT", Shown(f.MainMenu1))
                Assert.Equal("START,Show,-,ABOUT,-,Exit", Shown(f.NotifyIcon1.ContextMenu))
                Assert.Equal("Timer", f.NotifyIcon1.Text)
            End Sub)
    End Sub

    <Fact> Public Sub StopHaltsAndStartResumes()
        WithForm("000010",
            Sub(f)
                Run(f, AddressOf f.MenuItem4.PerformClick, 1400)
                ' Stopped after one tick, the next 1400 ms must leave 9; starting again must
                ' resume from 9 rather than from 10.
                Run(f, AddressOf f.MenuItem5.PerformClick, 1400)
                Assert.Equal("00:00:09", Digits(f))
                Assert.Equal("START,CLEAR,ABOUT", Shown(f.MainMenu1))
                Run(f, AddressOf f.MenuItem4.PerformClick, 1400)
                Assert.Equal("00:00:08", Digits(f))
            End Sub)
    End Sub

    <Fact> Public Sub ClearZeroesTheTime()
        WithForm("123456",
            Sub(f)
                f.MenuItem6.PerformClick()
                Assert.Equal("00:00:00", Digits(f))
            End Sub)
    End Sub

    <Fact> Public Sub TimeFileArgumentSetsTheDigits()
        ' The six digits are read as hours, minutes and seconds, two each.
        WithForm("013000", Sub(f) Assert.Equal("01:30:00", Digits(f)))
    End Sub

    <Fact> Public Sub DroppedTimeFileSetsTheDigits()
        Dim dropped = IO.Path.GetFullPath("dropped.txt")
        WriteTimeFile(dropped, "002000")
        WithForm("",
            Sub(f)
                ' FileDrop data holds an array of paths; the effect starts at None, so the
                ' DragEnter handler must set Copy itself.
                Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, {dropped}), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
                ' Raise calls the protected OnDragEnter, which runs the form's DragEnter handlers
                ' as a real drag would.
                Raise(f, "OnDragEnter", e)
                Assert.Equal(DragDropEffects.Copy, e.Effect)
                Raise(f, "OnDragDrop", e)
                Assert.Equal("00:20:00", Digits(f))
                ' Neither a file with other than digits nor a folder changes them, or throws.
                WriteTimeFile(dropped, "12345a")
                ' The bad file and then its folder are dropped; after both the digits must still
                ' read 00:20:00.
                For Each path In {dropped, IO.Path.GetDirectoryName(dropped)}
                    Raise(f, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.FileDrop, {path}), 0, 0, 0, DragDropEffects.All, DragDropEffects.Copy))
                Next
                Assert.Equal("00:20:00", Digits(f))
            End Sub)
    End Sub

    <Fact> Public Sub MinimizeHidesIntoTheTray()
        WithForm("",
            Sub(f)
                ' 300 ms of pumping lets the resize be handled before checking that the window hid
                ' and the tray icon appeared.
                f.WindowState = FormWindowState.Minimized
                Pump(300)
                Assert.False(f.Visible)
                Assert.True(f.NotifyIcon1.Visible)

                ' MenuItem1 must restore a normal, visible window and hide the tray icon.
                f.MenuItem1.PerformClick()
                Pump(300)
                Assert.True(f.Visible)
                Assert.Equal(FormWindowState.Normal, f.WindowState)
                Assert.False(f.NotifyIcon1.Visible)

                f.WindowState = FormWindowState.Minimized
                Pump(300)
                ' Clicking the tray icon, raised through OnClick, is the second way back.
                Raise(f.NotifyIcon1, "OnClick", EventArgs.Empty)
                Pump(300)
                Assert.True(f.Visible)
                Assert.Equal(FormWindowState.Normal, f.WindowState)

                ' MenuItem2 must close and dispose the form, and WithForm then skips its own
                ' cleanup because IsDisposed is true.
                f.MenuItem2.PerformClick()
                Pump(300)
                Assert.True(f.IsDisposed)
            End Sub)
    End Sub

    <Fact> Public Sub AboutShowsNameAndVersion()
        WithForm("",
            Sub(f)
                Dim text = ""
                ' The answer runs on the dialog's thread through Invoke: it reads both labels,
                ' then presses Button1, after which the dialog must be disposed.
                Dim dialogs = Run(f, AddressOf f.MenuItem8.PerformClick, 300,
                                  Sub(d)
                                      Dim about = CType(d, timer.Form2)
                                      text = about.Label1.Text + " " + about.Label2.Text
                                      about.Button1.PerformClick()
                                  End Sub)
                Assert.Single(dialogs)
                ' Label2 is set by Form2's constructor from the assembly version; Label1 is
                ' expected to read Timer.
                Assert.Equal("Timer Version " + GetType(timer.Form1).Assembly.GetName().Version.ToString(), text)
                Assert.True(dialogs(0).IsDisposed)
            End Sub)
    End Sub

End Class
