' Runs a countdown timer of up to 99:59:59 on a form whose three labels hold hours, minutes and
' seconds. Holding the left or right mouse button on a label steps that label up or down through a
' 150 ms repeating timer. The start menu items copy the labels into _Hour/_Min/_Sec and replace
' that timer with a one-second countdown, which decrements with borrow, refreshes the labels and
' tray tooltip, and stops with a message at zero. Both timers live in the shared _Timer field, and
' _tFlg, set by Button_Enable, tells the label handlers whether a countdown owns it. A time can
' also be loaded from a Shift_JIS text file given on the command line or dropped on the form, and
' minimizing moves the window into the notification area until it is restored from the tray.
Imports System.Timers
Imports System.IO
Imports System.Text

Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Windows Forms and drag-and-drop need a single-threaded apartment on the main thread;
    ''' Application.Run pumps messages until this form closes, which ends the program.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New Form1())
    End Sub

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加してください。

    End Sub

    '-----------------------------------------------
    '--終了ボタン
    '------------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Closing this form ends the Application.Run loop started in Main, so the program exits.
        Me.Close()
    End Sub

    '****************************************************************************************************
    '* 概要  ：ボタン有効・無効処理
    '* 戻り値：
    '* 引数  ：Bool
    '*
    '* 処理　：メニューのstartボタンとstopボタンを切り替える
    '****************************************************************************************************
    Private _tFlg As Integer

    ''' <summary>
    ''' Passing False sets the running state: START is hidden in both menus and CLEAR in the main
    ''' menu, STOP is shown, and _tFlg becomes 1 so label clicks are ignored. True reverses all of it.
    ''' </summary>
    Private Sub Button_Enable(ByVal Bool As Boolean)

        MenuItem4.Visible = Bool
        MenuItem6.Visible = Bool
        MenuItem3.Visible = Bool

        ' _tFlg gates Label_MouseDown, which refuses edits during a countdown, and Label_MouseUp,
        ' which would otherwise stop and dispose whatever _Timer holds, including a running
        ' countdown.
        If Bool = False Then

            _tFlg = 1
            MenuItem5.Visible = True
            MenuItem7.Visible = True

        Else

            _tFlg = 0
            MenuItem5.Visible = False
            MenuItem7.Visible = False

        End If

    End Sub

    '****************************************************************************************************
    '* 概要  ：スタートボタン処理
    '* 戻り値：
    '* 引数  ：sender,e
    '*
    '* 処理　：タイマースタート時の値取得、最終分秒表示
    '****************************************************************************************************
    Private _Timer As System.Timers.Timer
    ''' <summary>
    ''' Index 0 holds the time last started and index 1 the time still remaining; TimerRun and
    ''' LabelTextShow work on index 1 only.
    ''' </summary>
    Private _Hour() As Integer = {0, 0}
    Private _Min() As Integer = {0, 0}
    Private _Sec() As Integer = {0, 0}

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click, MenuItem4.Click

        ' Whatever the labels show becomes the time to run, whether it was stepped by CountUp,
        ' loaded by Read_File or left by a paused countdown.
        _Hour(1) = Int32.Parse(Label1.Text)
        _Min(1) = Int32.Parse(Label2.Text)
        _Sec(1) = Int32.Parse(Label3.Text)

        ' All-zero labels mean repeat the last run: after a countdown reaches 00:00:00, or after
        ' Clear, starting again reloads index 0, so a finished 00:01:30 run restarts at 00:01:30.
        ' The warning appears only when nothing has been started yet.
        If _Hour(1) = 0 And _Min(1) = 0 And _Sec(1) = 0 Then

            '時間設定なしでスタートボタンを押した場合
            If _Hour(0) = 0 And _Min(0) = 0 And _Sec(0) = 0 Then

                '初期起動で時間設定が無い場合、警告を表示してリターン
                MsgBox("計測時間を設定してください。", vbCritical + vbOKOnly, "Timer")
                Exit Sub

            Else
                '時間設定がある場合
                _Hour(1) = _Hour(0)
                _Min(1) = _Min(0)
                _Sec(1) = _Sec(0)
            End If

        Else

            ' Non-zero labels become the new saved start value; after Stop at 00:04:12 in a
            ' 00:10:00 run, starting again saves 00:04:12, so a later restart from zero runs 4:12
            ' rather than 10:00.
            _Hour(0) = _Hour(1)
            _Min(0) = _Min(1)
            _Sec(0) = _Sec(1)

        End If

        LabelTextShow()

        ' Each start builds a new one-second timer in the shared _Timer field, which Button3_Click
        ' stops and which Label_MouseUp leaves alone while _tFlg is 1.
        _Timer = New System.Timers.Timer
        AddHandler _Timer.Elapsed, AddressOf Me.TimerRun
        _Timer.SynchronizingObject = Me 'イベントはフォームのスレッドで実行
        _Timer.Interval = 1000 '実行間隔を1000msecに設定
        _Timer.AutoReset = True '開始イベントハンドラでは繰り返し実行
        _Timer.Start() 'タイマー起動

        Cursor.Current = Cursors.WaitCursor

        ' Hiding the start and clear items keeps a second start or a clear from being chosen while
        ' this countdown runs.
        Call Button_Enable(False)

    End Sub

    '****************************************************************************************************
    '* 概要  ：タイマーイベントハンドラー
    '* 戻り値：
    '* 引数  ：sender,e
    '*
    '* 処理　：1秒毎にラベルを更新
    '****************************************************************************************************
    Private Sub TimerRun(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs)

        Cursor.Current = Cursors.WaitCursor

        ' Borrow examples: 00:01:00 becomes 00:00:59, and 01:00:00 becomes 00:59:59.
        If _Sec(1) = 0 Then

            _Sec(1) = 59
            If _Min(1) = 0 Then

                _Min(1) = 59
                If Not _Hour(1) = 0 Then
                    _Hour(1) -= 1
                End If

            Else
                _Min(1) -= 1
            End If

        Else

            _Sec(1) -= 1

        End If
        Call LabelTextShow()

        ' The tray tooltip shows the remaining time, e.g. "00:59:59", so it can be read while the
        ' form is hidden.
        NotifyIcon1.Text = Me.Label1.Text + ":" + Me.Label2.Text + ":" + Me.Label3.Text

        If _Hour(1) = 0 And _Min(1) = 0 And _Sec(1) = 0 Then

            ' The timer is stopped before the modal message box so that no further ticks run
            ' TimerRun while the box is open.
            _Timer.Stop()
            MsgBox("TIMEUP!!　時間になりました。", vbInformation + vbOKOnly, "Timer")
            NotifyIcon1.Text = "Timer"
            Call Button_Enable(True)

        End If

    End Sub

    ''' <summary>
    ''' Pads each remaining value to two digits, so 5 becomes "05" and 12 stays "12"; Update
    ''' repaints at once instead of waiting for the next paint message.
    ''' </summary>
    Private Sub LabelTextShow()

        If _Hour(1) < 10 Then
            Me.Label1.Text = "0" + _Hour(1).ToString()
        Else
            Me.Label1.Text = _Hour(1).ToString()
        End If

        If _Min(1) < 10 Then
            Me.Label2.Text = "0" + _Min(1).ToString()
        Else
            Me.Label2.Text = _Min(1).ToString()
        End If

        If _Sec(1) < 10 Then
            Me.Label3.Text = "0" + _Sec(1).ToString()
        Else
            Me.Label3.Text = _Sec(1).ToString()
        End If

        Me.Update()

    End Sub

    '****************************************************************************************************
    '* 概要  ：ストップボタン処理
    '* 戻り値：
    '* 引数  ：sender,e
    '*
    '* 処理　：タイマーを停止する
    '****************************************************************************************************
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click, MenuItem7.Click

        '開始処理がされている場合、タイマーオブジェクトが開放されているため
        If Not _Timer Is Nothing Then

            ' Stop only pauses: _Sec(1) and the other remaining values, and the labels, keep the
            ' time left, so the next start resumes from it.
            _Timer.Stop()

        End If

        Call Button_Enable(True)

    End Sub

    '****************************************************************************************************
    '* 概要  ：起動時の処理 
    '* 戻り値：
    '* 引数  ：sender,e
    '*
    '* 処理　：起動時のパラメータチェック、パラメータ有ならROGファイルの読み込み、タスクトレイ設定
    '****************************************************************************************************
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '-----------------------------------------
        '-- 起動時パラメータ読み込み処理 ---------
        '-----------------------------------------
        Dim FileName As String = ""
        ' GetCommandLineArgs puts the program path first. The loop stores element 0 and counts it,
        ' then on the next pass stores element 1 and exits. FileName is therefore the first user
        ' argument when one exists and the program path otherwise; in that case Read_File still
        ' runs, and its pattern check decides whether anything changes.
        Dim Cnt As Integer = 0

        For Each CommandLine As String In System.Environment.GetCommandLineArgs

            FileName = CommandLine

            '最初の１つをファイルパスとする
            If Cnt <> 0 Then
                Exit For
            End If

            Cnt += 1

        Next CommandLine

        'パラメータが存在する場合ファイルの読み込み処理を行う
        If FileName <> "" Then

            Call Read_File(FileName)

        End If

        '-----------------------------------------
        '-- ページ読込処理
        '------------------------------------------

        'タスクトレイメニュー初期化の設定
        NotifyIcon1.Text = "Timer"
        ' The tray icon stays hidden until Form1_SizeChanged sees a minimize.
        NotifyIcon1.Visible = False

        'タイマー実行フラグの初期化
        _tFlg = 0

    End Sub

    '****************************************************************************************************
    '* 概要  ：クリアボタンの処理 
    '* 戻り値：
    '* 引数  ：sender,e
    '*
    '* 処理　：各時間ラベルのクリア
    '****************************************************************************************************
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click

        ' Clears only the remaining time; _Hour(0) and the other saved values keep the last
        ' started time, so Start right after Clear reruns it.
        Label1.Text = "00"
        Label2.Text = "00"
        Label3.Text = "00"

        NotifyIcon1.Text = "Timer"

        _Hour(1) = 0
        _Min(1) = 0
        _Sec(1) = 0

    End Sub

    '****************************************************************************************************
    '* 概要  ：タスクメニュー Show処理 
    '* 戻り値：
    '* 引数  ：sender,e
    '*
    '* 処理　：タスク表示に戻す
    '****************************************************************************************************
    Private Sub Taskbar_Show(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click

        NotifyIcon1.Visible = False
        ShowInTaskbar = True

        WindowState = FormWindowState.Normal
        '最小化で隠したフォームを再表示する
        Me.Show()


    End Sub

    '****************************************************************************************************
    '* 概要  ：タスクメニュー exit処理 
    '* 戻り値：
    '* 引数  ：sender,e
    '*
    '* 処理　：アプリの終了
    '****************************************************************************************************
    Private Sub Taskbar_Exit(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

        NotifyIcon1.Visible = False
        ' The icon is hidden before Close so it does not stay in the notification area after exit.
        Close()

    End Sub

    '****************************************************************************************************
    '* 概要  ：リサイズイベント 
    '* 戻り値：
    '* 引数  ：sender,e
    '*
    '* 処理　：最小化されたらタスクトレイに格納
    '****************************************************************************************************
    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

        ' Only minimizing is acted on; the SizeChanged raised when the window goes back to Normal
        ' falls through.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then

            NotifyIcon1.Visible = True

            'タスクバーから表示を消し去る
            ShowInTaskbar = False
            Me.Hide()

        End If

    End Sub

    Private Sub NotifyIcon1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyIcon1.Click
        ' The form was hidden on minimize; it is shown once restored, or its minimized state hides it again.
        Me.ShowInTaskbar = True
        Me.WindowState = FormWindowState.Normal
        Me.Show()
        Me.NotifyIcon1.Visible = False
    End Sub

    Private Sub Form1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragEnter

        ' Only file drops get the Copy effect; other data keeps the default None, so no drop is
        ' offered and DragDrop is not raised.
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then

            e.Effect = DragDropEffects.Copy

        End If

    End Sub

    Private Sub Form1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles MyBase.DragDrop

        Dim FileName As String = ""
        ' GetData returns an array of paths; the loop exits after assigning the first, so dropping
        ' several files reads only the first one.
        For Each FileName In e.Data.GetData(DataFormats.FileDrop)
            Exit For
        Next
        Call Read_File(FileName)

    End Sub

    Private Sub Read_File(ByVal FileName As String)
        Dim sr As StreamReader
        Dim RStr As String = ""

        ' Code page 932 is Shift_JIS. A folder or a file that can't be read leaves RStr empty.
        Try
            sr = New StreamReader(FileName, Encoding.GetEncoding(932))
            RStr = sr.ReadToEnd
            sr.Close()
        Catch ex As IOException
        Catch ex As UnauthorizedAccessException
        End Try

        ' Only exact shapes are read: "HHMMSS" with six characters and no colon, or "HH:MM:SS"
        ' with eight; e.g. "013000" sets 01, 30, 00. A trailing line break changes the length and
        ' a non-digit where a number is read breaks the pattern, so such a file leaves the labels untouched.
        If RStr Like "[0-9][0-9][0-9][0-9][0-9][0-9]" Then

            ' Offsets 0, 2 and 4 split "HHMMSS" into two-digit hour, minute and second fields.
            Label1.Text = RStr.Substring(0, 2)
            Label2.Text = RStr.Substring(2, 2)
            Label3.Text = RStr.Substring(4, 2)

        ElseIf RStr.IndexOf(":") <> -1 And RStr Like "[0-9][0-9]?[0-9][0-9]?[0-9][0-9]" Then

            Label1.Text = RStr.Substring(0, 2)
            Label2.Text = RStr.Substring(3, 2)
            Label3.Text = RStr.Substring(6, 2)

        End If

        Me.Update()

    End Sub


    Private Sub Label_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseDown, Label2.MouseDown, Label3.MouseDown

        'タイマー動作中はラベルの数値変更をさせない
        If _tFlg = 1 Then
            Exit Sub
        End If

        'タイマー動作中でない時にマウスダウンした場合、新たにタイマーオブジェクトを作成する
        _Timer = New System.Timers.Timer

        ' One immediate CountUp makes a single click change the value by one step, and the 150 ms
        ' timer repeats the step while the button stays held. Hours wrap at 99, minutes and
        ' seconds at 59.
        If sender.name = Label1.Name Then
            Call CountUp(Label1, 99)
            AddHandler _Timer.Elapsed, AddressOf Me.Label1Run
        ElseIf sender.name = Label2.Name Then
            Call CountUp(Label2, 59)
            AddHandler _Timer.Elapsed, AddressOf Me.Label2Run
        ElseIf sender.name = Label3.Name Then
            Call CountUp(Label3, 59)
            AddHandler _Timer.Elapsed, AddressOf Me.Label3Run
        Else
            Exit Sub
        End If


        _Timer.Interval = 150 '実行間隔を150msecに設定
        _Timer.SynchronizingObject = Me 'イベントはフォームのスレッドで実行
        _Timer.AutoReset = True '開始イベントハンドラでは繰り返し実行
        _Timer.Start() 'タイマー起動

    End Sub

    Private Sub Label1Run(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs)
        Call CountUp(Label1, 99)
    End Sub

    Private Sub Label2Run(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs)
        Call CountUp(Label2, 59)
    End Sub

    Private Sub Label3Run(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs)
        Call CountUp(Label3, 59)
    End Sub

    ''' <summary>
    ''' Reads the live mouse state rather than the event's button, so one routine serves both the
    ''' first press and each tick: left steps up, right steps down, and if neither is still held
    ''' nothing changes. Both branches compare against LVal read once, so with both buttons held the
    ''' decrement is what stays on the label.
    ''' </summary>
    Private Sub CountUp(ByVal Ltxt As Label, ByVal tMax As Integer)

        Dim LVal As Integer = Int32.Parse(Ltxt.Text)

        '上ボタンが押されているか？
        If (Control.MouseButtons And System.Windows.Forms.MouseButtons.Left) = System.Windows.Forms.MouseButtons.Left Then
            ' Up examples: 59 wraps to "00" for minutes, 8 becomes "09", and 9 becomes "10".
            If LVal = tMax Then
                Ltxt.Text = "00"
            ElseIf LVal < 9 Then
                Ltxt.Text = "0" + (LVal + 1).ToString()
            Else
                Ltxt.Text = (LVal + 1).ToString()
            End If
        End If
        '下ボタンが押されているか？
        If (Control.MouseButtons And System.Windows.Forms.MouseButtons.Right) = System.Windows.Forms.MouseButtons.Right Then
            ' Down examples: 0 wraps to 59, or to 99 for hours; 10 becomes "09", 1 becomes "00",
            ' and 11 becomes "10".
            If LVal = 0 Then
                Ltxt.Text = tMax
            ElseIf LVal <= 10 Then
                Ltxt.Text = "0" + (LVal - 1).ToString()
            Else
                Ltxt.Text = (LVal - 1).ToString()
            End If
        End If

    End Sub

    Private Sub Label_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseUp, Label2.MouseUp, Label3.MouseUp

        ' The check on _tFlg matters because the countdown lives in the same field; releasing the
        ' mouse over a label during a run must not stop it.
        If Not _Timer Is Nothing And _tFlg = 0 Then
            _Timer.Stop()
            _Timer.Dispose()
        End If

    End Sub

    Private Sub Form1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick, GroupBox1.DoubleClick, MenuItem8.Click, MenuItem11.Click
        ' Shows a Form2 instance modally, owned by this form, and disposes it once it closes; the
        ' same handler serves double-clicks on the form and group box and two menu items.
        Dim AboutFormOBJ As New Form2
        AboutFormOBJ.ShowDialog(Me)
        AboutFormOBJ.Dispose()
    End Sub

End Class
