''' <summary>The rules, branches and error paths that the jobs rest on.</summary>
Public Class RuleTests

    <Fact> Public Sub CountUpWrapsAtTheLimitAndKeepsTwoDigits()
        WithForm("990910",
            Sub(f)
                ' From 99:09:10, button 1 wraps the hours 99 to 00, button 1 takes the minutes 09
                ' to 10, and button 3 takes the seconds 10 to 09, padded to two digits.
                Mouse(f.Label1, "click 1")
                Mouse(f.Label2, "click 1")
                Mouse(f.Label3, "click 3")
                Assert.Equal("00:10:09", Digits(f))
                ' Setting the label directly shows the count starts from the label text: one press
                ' down from 11 gives 10.
                f.Label3.Text = "11"
                Mouse(f.Label3, "click 3")
                Assert.Equal("10", f.Label3.Text)
            End Sub)
    End Sub

    <Fact> Public Sub HoldingRepeatsEvery150MsUntilRelease()
        WithForm("",
            Sub(f)
                Dim offThread = False
                AddHandler f.Label2.TextChanged, Sub() offThread = offThread Or f.Label2.InvokeRequired
                ' xdotool holds button 1 for 0.7 s; at one step per 150 ms about five steps fit,
                ' and 4 to 6 leaves room for timing.
                Mouse(f.Label2, "mousedown 1 sleep 0.7 mouseup 1")
                Dim held = Integer.Parse(f.Label2.Text)
                Assert.InRange(held, 4, 6)
                Assert.False(offThread)
                ' A further 500 ms after mouseup must add nothing, so repeating stops on release.
                Pump(500)
                Assert.Equal(held, Integer.Parse(f.Label2.Text))
            End Sub)
    End Sub

    <Fact> Public Sub PressesAreIgnoredAndDoNotStopTheCountdown()
        WithForm("000010",
            Sub(f)
                f.MenuItem4.PerformClick()
                ' A press on the hours while counting must change nothing and not stop the count:
                ' after 1200 ms one tick has turned 10 into 9.
                Mouse(f.Label1, "click 1")
                Pump(1200)
                Assert.Equal("00:00:09", Digits(f))
            End Sub)
    End Sub

    <Fact> Public Sub CountdownBorrowsFromMinutesAndHours()
        WithForm("010000",
            Sub(f)
                ' One tick from 01:00:00 borrows an hour into 59 minutes and a minute into 59
                ' seconds.
                Run(f, AddressOf f.MenuItem4.PerformClick, 1400)
                Assert.Equal("00:59:59", Digits(f))
            End Sub)
    End Sub

    <Fact> Public Sub ZeroStartRerunsTheDurationLastStarted()
        WithForm("000003",
            Sub(f)
                ' Start at 3 and tick to 2, stop, then start and stop at 2; after CLEAR, START
                ' from zero must bring back 00:00:02 and run.
                Run(f, AddressOf f.MenuItem4.PerformClick, 1400)
                f.MenuItem5.PerformClick()
                ' Resuming from the time shown makes it the duration to rerun.
                f.MenuItem4.PerformClick()
                f.MenuItem5.PerformClick()
                f.MenuItem6.PerformClick()
                f.MenuItem4.PerformClick()
                Assert.Equal("00:00:02", Digits(f))
                Assert.Equal("STOP,ABOUT", Shown(f.MainMenu1))
            End Sub)
    End Sub

    <Fact> Public Sub ZeroStartWithNothingSetWarnsAndStaysStopped()
        WithForm("",
            Sub(f)
                ' With nothing started before, START from zero opens one message box, which Run
                ' closes, and the menu stays in its stopped set.
                Dim dialogs = Run(f, AddressOf f.MenuItem4.PerformClick, 1200)
                Assert.Equal("MessageBoxForm", Assert.Single(dialogs).GetType().Name)
                Assert.Equal("00:00:00", Digits(f))
                Assert.Equal("START,CLEAR,ABOUT", Shown(f.MainMenu1))
            End Sub)
    End Sub

    <Fact> Public Sub TimeFileTakesSixDigitsOrTheColonForm()
        WithForm("01:30:00", Sub(f) Assert.Equal("01:30:00", Digits(f)))
        ' A trailing line break is another shape, and a letter no digit: the digits are left as they are.
        WithForm("013000" + vbCrLf, Sub(f) Assert.Equal("00:00:00", Digits(f)))
        WithForm("01:3x:00", Sub(f) Assert.Equal("00:00:00", Digits(f)))
    End Sub

    <Fact> Public Sub DragEnterTakesOnlyFiles()
        WithForm("",
            Sub(f)
                ' Text data, even a valid time, must leave the effect at None.
                Dim e As New DragEventArgs(New DataObject(DataFormats.Text, "013000"), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
                Raise(f, "OnDragEnter", e)
                Assert.Equal(DragDropEffects.None, e.Effect)
            End Sub)
    End Sub

    <Fact> Public Sub DoubleClickOnTheWindowOpensAbout()
        WithForm("",
            Sub(f)
                ' Two clicks 80 ms apart, 4 pixels into the group box and halfway down, make a
                ' double click; exactly one Form2 must open, and Run closes it.
                Dim dialogs = Run(f, Sub() Mouse(f.GroupBox1, "click --repeat 2 --delay 80 1", New Drawing.Point(4, f.GroupBox1.Height \ 2)), 300)
                Assert.IsType(Of timer.Form2)(Assert.Single(dialogs))
            End Sub)
    End Sub

End Class
