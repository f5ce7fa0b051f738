' Runs the main window of a countdown timer. The hour, minute and second spinners set a duration,
' and a CountDown object counts it down. Each tick goes through a CallBackThread into updatetime,
' which refreshes the spinners, progress bar, taskbar progress and the ring drawn by the
' visualization window. When updatetime is called with done set, it plays the alarm, wakes the
' display, shows the marquee, launches configured tasks and may restart through cdgo. Start, pause
' and reset all act on the same cdtimer, paused flag and restarttime, so they must keep these
' fields in step.
Imports ZylTimer
Imports System.Threading
Imports System.ComponentModel
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports Microsoft.Win32
Imports ZylTimer.CountDown
Imports AxWMPLib

Partial Public Class ctimermain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Plays the looping tick or music track while the countdown runs; pause, reset, a zero-length
    ''' start and expiry all stop it.
    ''' </summary>
    Private ticker As New System.Media.SoundPlayer
    Private MouseInForm As Boolean = False
    Private bgw As New BackgroundWorker
    Private snoozealm As New ctalarm
    Private curralm As New ctalarm
    Private vsound As New Soundctl
    Private IsDragging As Boolean = False
    Private sw As New Stopwatch
    Private swsplit As New Stopwatch
#Region "Global Variables"
    ''' <summary>
    ''' Latches once the warning sound has started, so later ticks that show the same time do not
    ''' restart it.
    ''' </summary>
    Private wsoundplaying As Boolean
    ''' <summary>
    ''' System-command value sent with WM_SYSCOMMAND to change monitor power; with an lParam of -1
    ''' it asks the display to turn on.
    ''' </summary>
    Private Const SC_MONITORPOWER As Integer = &HF170
    ''' <summary>
    ''' Set True at expiry and False on each running update.
    ''' </summary>
    Public cddone As Boolean
    ''' <summary>
    ''' Absolute time as a FILETIME (100-nanosecond units since 1601), set by cdgo to 30 seconds
    ''' before the countdown expires.
    ''' </summary>
    Private mwaketime As Long
    ''' <summary>
    ''' Background wake thread started by cdgo; a running one is aborted before a new one replaces
    ''' it.
    ''' </summary>
    Private thr As System.Threading.Thread
    ''' <summary>
    ''' Progress bar maximum, counted in ten steps per second of the set duration.
    ''' </summary>
    Private pmax As Integer
    'alarms
    Private cdalarmtime As DateTime
    ''' <summary>
    ''' Starts the timer through timerstart and routes tick values into updatetime.
    ''' </summary>
    Private timercbt As CallBackThread

    Friend WithEvents mnumodect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnufs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuvis As System.Windows.Forms.ToolStripMenuItem

#End Region
    Private wasmuted As Boolean
    Private pvolume As Single
    ' The visualization window reads the ring's angles.
    Public newinc, inc, startangle As Single
    ' The marquee shows the ringing alarm's text and colour.
    Public marqclr As Color
    Public marqtext As String

    <System.Runtime.InteropServices.DllImport("user32.dll")> _
    Private Shared Function GetDC(ByVal hwnd As System.IntPtr) As System.IntPtr
    End Function

    <System.Runtime.InteropServices.DllImport("user32.dll")> _
    Private Shared Function ReleaseDC(ByVal hwnd As System.IntPtr, ByVal hdc As System.IntPtr) As Integer
    End Function

    <System.Runtime.InteropServices.DllImport("gdi32.dll")> _
    Private Shared Function GetPixel(ByVal hdc As System.IntPtr, ByVal nXPos As Integer, ByVal nYPos As Integer) As UInteger
    End Function

    Private Declare Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr
    ''' <summary>
    ''' SetWaitableTimer takes its due time by reference, and a positive value there is an absolute
    ''' FILETIME of the same kind as mwaketime; fResume asks the system to wake when the timer is
    ''' signalled.
    ''' </summary>
    Private Declare Function CreateWaitableTimer Lib "kernel32" (ByVal lpTimerAttributes As IntPtr, ByVal bManualReset As Boolean, ByVal lpTimerName As String) As SafeHandles.SafeWaitHandle
    Private Declare Function SetWaitableTimer Lib "kernel32" (ByVal hTimer As SafeHandles.SafeWaitHandle, ByRef pDueTime As Long, ByVal lPeriod As Integer, ByVal pfnCompletionRoutine As IntPtr, ByVal lpArgToCompletionRoutine As IntPtr, ByVal fResume As Boolean) As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reads one pixel of a control from its device context and releases the DC before converting.
    ''' GetPixel returns a COLORREF laid out as 0x00BBGGRR, so red is the low byte: &amp;H00336699
    ''' gives R=&amp;H99, G=&amp;H66, B=&amp;H33. The three-argument FromArgb makes the colour fully
    ''' opaque.
    ''' </summary>
    Public Shared Function GetPixelColor(ByVal x As Integer, ByVal y As Integer, ByVal ctrl As Control) As Color
        Dim pixelDeviceContext As IntPtr = GetDC(ctrl.Handle)
        Dim pixelColorRef As UInteger = GetPixel(pixelDeviceContext, x, y)
        ReleaseDC(ctrl.Handle, pixelDeviceContext)
        Return Color.FromArgb(CInt(pixelColorRef And &HFFL), CInt(pixelColorRef And &HFF00L) >> 8, CInt(pixelColorRef And &HFF0000L) >> 16)
    End Function
    ''' <summary>
    ''' Created anew by each fresh start in cdgo; WithEvents wires its Tick event to cdtimer_Tick.
    ''' </summary>
    Private WithEvents cdtimer As CountDown
    ''' <summary>
    ''' A maximize request is redirected to the full-screen menu item, and the window is put back to
    ''' normal size. Minimizing with mintotray hides the form to the tray instead; the state is set
    ''' to Normal first, so showing the form later brings it back unminimized. In both minimized
    ''' cases, an open full-screen window's button is relabelled so the user can bring the main
    ''' window back.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        If WindowState = FormWindowState.Maximized Then
            mnufs.PerformClick()
            WindowState = FormWindowState.Normal
        End If

        If WindowState = FormWindowState.Minimized And My.Settings.mintotray Then
            WindowState = FormWindowState.Normal
            If fullscreen.Visible Then
                fullscreen.Button1.Text = "Show main window"
            End If
            Me.Hide()
            tray.Text = Me.Text
            tray.Visible = True
            Return
        End If
        If WindowState = FormWindowState.Minimized Then
            If fullscreen.Visible Then
                fullscreen.Button1.Text = "Show main window"
            End If
        End If
    End Sub
    Private Sub ContentsToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem1.Click
        MsgBox("Help coming soon.", , "Help")
    End Sub
    ''' <summary>
    ''' After Close, End terminates the program outright, even when FormClosing cancels the close,
    ''' as it does with minexit.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
        End
    End Sub

    ''' <summary>
    ''' Each spinner's second child control is treated as its text box; clearing its selection keeps
    ''' the digits from showing highlighted when the window regains focus.
    ''' </summary>
    Private Sub ctimermain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        CType(ctudhour.Controls(1), TextBox).SelectionLength = 0
        CType(ctudmin.Controls(1), TextBox).SelectionLength = 0
        CType(ctudsec.Controls(1), TextBox).SelectionLength = 0
    End Sub

    Private Sub ctimermain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        My.Settings.visual = visualization.Visible
        ' With minexit set, closing only hides the window. The close is cancelled, full screen is
        ' closed, the tray icon is shown, and the method returns before the alarm check and
        ' settings save.
        If My.Settings.minexit Then

            If My.Settings.showexitmsg Then
                Me.TopMost = False
                visualization.TopMost = False
                exitdlg.ShowDialog()
                If Not fullscreen.Visible Then
                    Me.TopMost = My.Settings.ontop
                Else
                    Me.TopMost = True
                End If
                visualization.TopMost = visualization.mnuontop.Checked
            End If
            fullscreen.Close()
            fullscreen.Dispose()
            mnufs.Checked = False

            WindowState = FormWindowState.Normal
            Me.Hide()
            tray.Visible = True
            e.Cancel = True
            TopMost = False
            visualization.TopMost = False

            ctddlg.Text = "Try Cool Timer Deluxe"
            ctddlg.lblmsg.Text = "Enjoy a robust, full-featured time management solution with Cool Timer Deluxe."
            ctddlg.ShowDialog(Me)
            Return
        End If

        ' The pending-alarm prompt is skipped on Windows shutdown, and only enabled alarms count;
        ' answering No cancels the close.
        If Not IsNothing(My.Settings.acalarms) And Not e.CloseReason = CloseReason.WindowsShutDown Then
            If My.Settings.acalarms.alarms.Count > 0 Then
                Dim p As Boolean
                For Each s As ctalarm In My.Settings.acalarms.alarms
                    If s.enabled Then
                        p = True
                        Exit For
                    End If
                Next
                If p Then
                    If MessageBox.Show("You have an alarm clock alarm set. Are you sure you want to close the program?", "Alarm Pending", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                        e.Cancel = True
                        Return
                    End If
                End If
            End If
        End If
        ' From here the close goes ahead. The countdown is disposed and power saving is restored
        ' if the timer suspended it. The window position is saved only while the window is
        ' visible, so a hidden window's location is not stored.
        If Not IsNothing(cdtimer) Then cdtimer.Dispose()

        If My.Settings.preventhibernate Then
            PowerManager.PowerSaveOn()
        End If

        If Me.Visible Then My.Settings.windowloc = Me.Location

        Dim cntu As Integer = My.Settings.runcount

        TopMost = False
        ctddlg.Text = "Try Cool Timer Deluxe"
        ctddlg.lblmsg.Text = "Enjoy a robust, full-featured time management solution with Cool Timer Deluxe."
        ctddlg.ShowDialog(Me)


        My.Settings.runcount = 0

        tmralarmclock.Dispose()
        tmralarmclock2.Dispose()
        tmrstopwatch.Dispose()
        ' Settings are written last so that every value set above persists.
        My.Settings.Save()
    End Sub


    Private Sub ctimermain_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' The character code is compared with Keys values because Enter, Escape and Space share
        ' their numbers (13, 27, 32) with those characters. Enter starts or pauses a countdown, or
        ' acts in the alarm clock and stopwatch modes. Escape resets the countdown or turns alarms
        ' off in the other modes. Space silences or snoozes unless nospacebar is set.
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                If My.Settings.mode = "countdown" Then
                    If tsbstart.Checked = False Then
                        tsbstart.PerformClick()
                    Else
                        tsbpause.PerformClick()
                    End If
                ElseIf My.Settings.mode = "alarmclock" Then
                    tsbcreatealarm.PerformClick()
                ElseIf My.Settings.mode = "stopwatch" Then
                    tsbswstart.PerformClick()
                End If
            Case Keys.Escape
                If My.Settings.mode = "countdown" Then
                    tsbcdreset.PerformClick()
                Else
                    tsbalarmoff2.PerformClick()
                End If
            Case Keys.Space
                If My.Settings.mode = "countdown" Then
                    If Not My.Settings.nospacebar Then
                        tsbalarmoff.PerformClick()
                    End If
                ElseIf My.Settings.mode = "alarmclock" Then
                    If Not My.Settings.nospacebar Then
                        tsbsnooze.PerformClick()
                    End If
                End If
        End Select
        ' These letter shortcuts apply in every mode, after the mode-specific handling above.
        If Char.ToLower(e.KeyChar) = "v" Then mnuvis.PerformClick()
        If Char.ToLower(e.KeyChar) = "r" Then
            tsbswreset.PerformClick()
        End If
    End Sub

    Private Sub tsbstart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbstart.Click
        ' Start is disabled after expiry until a reset, so this guard keeps a click from starting
        ' it again.
        If Not tsbstart.Enabled Then Exit Sub
        cdgo()
    End Sub

    ''' <summary>
    ''' Starts a fresh countdown or resumes a paused one. It returns at once if the start button is
    ''' checked, so auto-restart must clear that check before calling it.
    ''' </summary>
    Private Sub cdgo()
        If tsbstart.Checked Then Return

        Try


            If TaskbarManager.IsPlatformSupported Then
                TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, Handle)
            End If

        Catch ex As Exception

        End Try


        If My.Settings.ticksound Then
            Try

                Select Case My.Settings.tickname
                    Case 0
                        ticker.SoundLocation = "ticktock.wav"
                    Case 1
                        ticker.SoundLocation = "jeopardy.wav"
                End Select
                ticker.PlayLooping()

            Catch ex As Exception
            End Try
        End If


        ' With a zero duration, the tick sound started above is stopped and nothing else changes;
        ' the start button stays unchecked.
        If ctudsec.Value = 0 And ctudmin.Value = 0 And ctudhour.Value = 0 Then
            ticker.Stop()
            Exit Sub
        End If
        CType(ctudmin.Controls(1), TextBox).SelectionLength = 0
        CType(ctudsec.Controls(1), TextBox).SelectionLength = 0
        CType(ctudhour.Controls(1), TextBox).SelectionLength = 0

        ' Resuming keeps the existing CountDown and its remaining time; only a fresh start
        ' rebuilds the progress, ring and timer.
        If paused Then
            tsbpause.Checked = False
            cdtimer.TimerResume()
        Else
            alarmsounding = False
            pbct.Value = 0
            prog = 0
            ' The set time 1:02:03 is 3723 s, so pmax becomes 37230.
            pmax = CInt(ctudhour.Value * 3600 + ctudmin.Value * 60 + ctudsec.Value) * 10
            pbct.Maximum = pmax
            If My.Settings.wipeimg Then
                newinc = 0
            Else
                newinc = 360
            End If
            startangle = -90
            ' Degrees the ring moves per step, so that 360 is covered over pmax steps: a 10 s
            ' countdown gives 100 steps of 3.6 degrees.
            inc = 360 / ((ctudhour.Value * 3600 + ctudmin.Value * 60 + ctudsec.Value) * 10)
            If My.Settings.preventhibernate Then
                PowerManager.PowerSaveOff()
            End If
            cdtimer = New CountDown
            ' CountDown gets one second more than the set time, and the worker thread starts it
            ' through timerstart while routing its ticks to updatetime.
            cdtimer.SetTime(CInt(ctudhour.Value * 3600 + ctudmin.Value * 60 + ctudsec.Value) + 1)
            timercbt = New CallBackThread(Me, AddressOf timerstart, AddressOf updatetime)
            timercbt.Start()
            ' The expiry moment is 0.1 s past the set time from now. mwaketime is that moment
            ' minus 30 s, converted to a FILETIME.
            cdalarmtime = Now.AddSeconds(CInt(ctudhour.Value * 3600 + ctudmin.Value * 60 + ctudsec.Value) + 0.1)
            ' restarttime keeps the set duration so that reset and auto-restart can refill the
            ' spinners.
            restarttime = TimeSpan.FromSeconds(CInt(ctudhour.Value * 3600 + ctudmin.Value * 60 + ctudsec.Value))
            mwaketime = cdalarmtime.AddSeconds(-30).ToFileTime


            If mwaketime >= 30 Then
                ' A wake thread still running from an earlier start is aborted, so only one thread
                ' from cdgo runs at a time.
                If Not IsNothing(thr) AndAlso thr.IsAlive Then
                    thr.Abort()

                End If
                thr = New Thread(New ThreadStart(AddressOf wakeup))
                thr.IsBackground = True
                thr.Start()
            End If
        End If
        tsbstart.Checked = True
        paused = False
    End Sub

    ''' <summary>
    ''' Raised by CountDown on each tick; the values reach the UI through timercbt, while the
    ''' warning check runs here. Both sides use unpadded H:m:s, so a warning time of 00:05:00
    ''' matches the display string 0:5:0.
    ''' </summary>
    Private Sub cdtimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cdtimer.Tick
        ' Skipped once the form is disposed, because the UI update would touch disposed controls.
        If Not Me.IsDisposed Then timercbt.UpdateUI(cdtimer.Hours, cdtimer.Minutes, cdtimer.Seconds, False)
        Dim displaytime As String = cdtimer.Hours.ToString & ":" & cdtimer.Minutes.ToString & ":" & cdtimer.Seconds.ToString
        If Format(My.Settings.wtime, "H:m:s") = displaytime And wsoundplaying = False And My.Settings.playwsound Then
            wsoundplaying = True
            If My.Settings.autovol Then
                voladjust(My.Settings.ct_volume)
            End If
            Dim swpath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\warn.wav"
            Try

                mplayer.settings.setMode("loop", False)
                mplayer.URL = swpath
            Catch ex As Exception
                MessageBox.Show("There was an error playing the sound. The error returned was """ & ex.Message & """.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub
    Private Sub timerstart()
        cdtimer.Start()
    End Sub

    ''' <summary>
    ''' Called through timercbt with done False for each running tick and True at expiry. Running
    ''' updates copy the remaining time into the spinners and the tray tooltip, and advance progress
    ''' by one step, capped at pmax.
    ''' </summary>
    Private Sub updatetime(ByVal hours As Decimal, ByVal minutes As Decimal, ByVal seconds As Decimal, ByVal done As Boolean)

        If done = False Then
            cddone = False
            With cdtimer
                ctudhour.Value = .Hours
                ctudmin.Value = .Minutes
                ctudsec.Value = .Seconds
            End With
            If My.Settings.mode = "countdown" Then sbstatus.Text = "Timer counting down"
            tray.Text = ctudhour.Controls(1).Text & ":" & ctudmin.Controls(1).Text & ":" & ctudsec.Controls(1).Text
            If prog < pmax Then
                prog = prog + 1
            End If
            pbct.Value = prog
            Try
                If TaskbarManager.IsPlatformSupported Then
                    TaskbarManager.Instance.SetProgressValue(prog, pmax, Me.Handle)
                End If
            Catch ex As Exception
            End Try
            ' The ring moves only while the sweep stays within 0 to 360 degrees. Normal mode
            ' shrinks the sweep from 360 and moves its start forward from the top (-90); wipe mode
            ' grows the sweep from 0.
            If newinc >= 0 And newinc <= 360 Then
                If Not My.Settings.wipeimg Then
                    startangle = startangle + inc
                    newinc = newinc - inc
                Else
                    newinc = newinc + inc
                End If
                visualization.piccircle.Refresh()
            End If
        Else
            cddone = True
            ' At expiry, count-up mode turns the digits red and keeps counting, the tick sound
            ' stops, and wipe mode clears the ring image.
            If My.Settings.countup Then
                tmrcountup.Start()

                ctudhour.ForeColor = Color.Red
                ctudsec.ForeColor = Color.Red
                ctudmin.ForeColor = Color.Red
            End If
            ticker.Stop()
            If My.Settings.wipeimg Then
                visualization.piccircle.BackColor = SystemColors.Control
                visualization.piccircle.Image = Nothing
            End If
            visualization.piccircle.Refresh()
            mnumodect.PerformClick()
            tsbstart.Checked = False
            paused = False
            tsbstart.Enabled = False
            sbstatus.Text = "Alarm sounding"
            ' alarmsounding makes a later reset also turn the alarm off.
            If My.Settings.autorestartbutton Then
                alarmsounding = True
            Else
                If My.Settings.autorestartexpire Then
                    alarmsounding = True
                End If
            End If


            If My.Settings.autovol Then
                voladjust(My.Settings.ct_volume)
            End If


            ' A non-empty asound plays the chosen path for file or recorded sounds; otherwise it
            ' plays alarm.wav from the CTSounds folder under local app data.
            If My.Settings.asound <> "" Then
                alarmsounding = True
                Dim cdsound2play As String = My.Settings.asound
                If My.Settings.soundfromfile = False And My.Settings.recorded = False Then
                    cdsound2play = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\alarm.wav"
                Else
                    cdsound2play = My.Settings.asound
                End If
                mplayer.settings.setMode("loop", My.Settings.loopsound)
                mplayer.settings.setMode("shuffle", True)
                mplayer.URL = cdsound2play
                If My.Settings.autosilence Then tmrautosilence.Start()
            End If
            mnupresets.Enabled = True
            mnupref.Enabled = True
            ' Asks the monitor to power on, so the alarm can be seen.
            SendMessage(Me.Handle, WM_SYSCOMMAND, SC_MONITORPOWER, -1)
            If My.Settings.focuswhenalarm Then
                Me.Show()
                Me.WindowState = FormWindowState.Normal
                Me.Activate()
            End If
            ' The marquee is modal, so the task and restart steps wait until it closes. Topmost is
            ' dropped so the dialog can appear above, then restored from the settings or the
            ' full-screen state.
            If My.Settings.showmarquee Then
                Me.TopMost = False
                visualization.TopMost = False
                marquee.ShowDialog(Me)
                visualization.TopMost = visualization.mnuontop.Checked
                If Not fullscreen.Visible Then
                    Me.TopMost = My.Settings.ontop
                Else
                    Me.TopMost = True
                End If
            End If
            If Not IsNothing(My.Settings.countdowntasks) Then
                Dim ctts As tasklist = My.Settings.countdowntasks
                If Not IsNothing(ctts.a) Then
                    If ctts.a.Count > 0 Then
                        ' Each task is launched in turn; a failure shows its message and the loop
                        ' goes on to the next task.
                        For Each cdt As cdtask In ctts.a
                            Try
                                Process.Start(cdt.location)
                            Catch taske As Exception
                                MessageBox.Show("The error returned was """ & taske.Message & """", "Error Running Task")
                            End Try
                        Next
                    End If
                End If
            End If

            ' For auto-restart, the spinners are refilled from restarttime and the ring is reset.
            ' The start check and paused were cleared above, so cdgo takes its fresh-start path
            ' and builds a new CountDown.
            If My.Settings.autorestart Then
                If My.Settings.autorestartexpire Then
                    ctudsec.Value = restarttime.Seconds
                    ctudmin.Value = restarttime.Minutes
                    ' TimeSpan puts whole days in Days, so 30 h comes back as 1 day and 6 hours
                    ' and is restored to the spinner as 30.
                    ctudhour.Value = restarttime.Hours + restarttime.Days * 24
                    prog = 0
                    Try
                        If TaskbarManager.IsPlatformSupported Then
                            TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, Me.Handle)
                        End If

                    Catch ex As Exception
                    End Try
                    With visualization.piccircle
                        Using g As Graphics = .CreateGraphics
                            g.Clear(visualization.BackColor)
                        End Using
                        .Invalidate()
                        newinc = 0
                        inc = 0
                        startangle = 0
                        .Refresh()
                        .BackColor = My.Settings.picbackcolor
                    End With

                    If visualization.Visible Then visualization.fixratio()

                    If My.Settings.wipeimg Then
                        newinc = 0
                    Else
                        newinc = 360
                    End If
                    startangle = -90
                    inc = 360 / ((ctudhour.Value * 3600 + ctudmin.Value * 60 + ctudsec.Value) * 10)
                    cdtimer.Dispose()
                    cdgo()

                End If
            End If

            ' With automarqueeoff, the alarm is switched off once the marquee has closed.
            If My.Settings.showmarquee And My.Settings.automarqueeoff Then
                tsbalarmoff.PerformClick()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Ignored when nothing has started, when already paused, or when no seconds remain. Pausing
    ''' re-enables Start, and cdgo treats the next start as a resume because paused is True.
    ''' </summary>
    Private Sub tsbpause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbpause.Click
        If Not IsNothing(cdtimer) Then
            If paused = True Or cdtimer.TotalSeconds = 0 Then
                Exit Sub
            End If
            Try


                If TaskbarManager.IsPlatformSupported Then
                    TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Paused, Handle)
                End If

            Catch ex As Exception

            End Try
            ticker.Stop()
            tsbpause.Checked = True
            tsbstart.Checked = False
            tsbstart.Enabled = True
            cdtimer.Pause()
            paused = True
            sbstatus.Text = "Timer paused"
        End If
    End Sub

    Private Sub tsbcdreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbcdreset.Click
        ' Reset first silences any alarm or count-up, then restores the digit colours and zeroes
        ' the count-up fields.
        If alarmsounding = True Or tmrcountup.Enabled = True Then tsbalarmoff.PerformClick()

        If tmrcountup.Enabled = True Then
            ctudhour.ForeColor = My.Settings.digitcolor
            ctudsec.ForeColor = My.Settings.digitcolor
            ctudmin.ForeColor = My.Settings.digitcolor
            ctudhour.Value = 0
            ctudmin.Value = 0
            ctudsec.Value = 0
            uh = 0
            um = 0
            us = 0

            tmrcountup.Stop()
            tmrcountup.Dispose()
        End If
        ticker.Stop()
        ' A full reset runs when a timer exists or is paused. It restores the set duration to the
        ' spinners, clears progress, re-enables menus and buttons, and resets the CountDown. With
        ' no timer, only the spinners are refilled.
        If Not IsNothing(cdtimer) Or paused = True Then
            Try

                If TaskbarManager.IsPlatformSupported Then
                    TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, Me.Handle)
                End If

            Catch ex As Exception

            End Try
            If My.Settings.preventhibernate Then
                PowerManager.PowerSaveOn()
            End If
            sbstatus.Text = "Idle"
            ctudsec.Value = restarttime.Seconds
            ctudmin.Value = restarttime.Minutes
            ctudhour.Value = restarttime.Hours + restarttime.Days * 24
            pbct.Value = 0
            ' Presets are enabled only when there are any.
            If Not mnupresets.DropDownItems.Count = 0 Then mnupresets.Enabled = True
            mnupref.Enabled = True
            paused = False
            tsbpause.Checked = False
            tsbstart.Checked = False
            tsbstart.Enabled = True
            cdtimer.Reset()
        Else
            ctudsec.Value = restarttime.Seconds
            ctudmin.Value = restarttime.Minutes
            ctudhour.Value = restarttime.Hours + restarttime.Days * 24
        End If
        ' In either case the ring is wiped and its angles are zeroed.
        With visualization.piccircle
            Using g As Graphics = .CreateGraphics
                g.Clear(visualization.BackColor)
            End Using
            .Invalidate()
            newinc = 0
            inc = 0
            startangle = 0
            .Refresh()
        End With
    End Sub

End Class
