' Runs the countdown side of a timer form: starting, pausing, resetting and silencing a countdown,
' and reacting to its ticks and its expiry. cdgo builds a CountDown and a CallBackThread that runs
' timerstart and routes each update into updatetime. updatetime mirrors the remaining time into
' the three spinners, the progress bar, the taskbar progress and the pie drawn from the shared
' fields startangle, inc and newinc. On expiry it sounds the alarm, runs the configured tasks and
' may call cdgo again; aalmoff and tsbcdreset undo that state. Closing either hides the form to
' the tray or saves settings and disposes the timers, and key presses map to toolbar buttons by
' mode.
Imports System.Windows.Forms
Partial Public Class ctimermain
    Inherits System.Windows.Forms.Form
#Region "Global Variables"
    ''' <summary>
    ''' Set True when the warning sound starts, so cdtimer_Tick starts that sound at most once while
    ''' the flag stays True.
    ''' </summary>
    Private wsoundplaying As Boolean
    ''' <summary>
    ''' Sent with message &amp;H112 (WM_SYSCOMMAND) and -1 when the countdown expires, which asks
    ''' Windows to switch the display on.
    ''' </summary>
    Private Const SC_MONITORPOWER As Integer = &HF170
    Public cddone As Boolean
    ''' <summary>
    ''' File time of thirty seconds before the alarm, computed in cdgo before the wakeup thread is
    ''' started.
    ''' </summary>
    Private mwaketime As Long
    Private thr As System.Threading.Thread
    ''' <summary>
    ''' Progress maximum in tenths of a second, for example 0h 2m 5s gives 125 * 10 = 1250; prog is
    ''' capped at this value.
    ''' </summary>
    Private pmax As Integer
    'alarms
    Private cdalarmtime As DateTime
    ''' <summary>
    ''' Recreated on every fresh start in cdgo; cdtimer_Tick pushes each update through it so
    ''' updatetime runs on the form's thread.
    ''' </summary>
    Private timercbt As CallBackThread

    Friend WithEvents mnumodect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnufs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuvis As System.Windows.Forms.ToolStripMenuItem

#End Region
#Region "Form events"
    ''' <summary>
    ''' A maximize request is turned into a fullscreen toggle and the window snaps back to normal; a
    ''' minimize with mintotray hides the form and shows the tray icon instead.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        If Me.WindowState = FormWindowState.Maximized Then
            mnufs.PerformClick()
            Me.WindowState = FormWindowState.Normal
        End If
        If Me.WindowState = FormWindowState.Minimized And My.Settings.mintotray Then
            Me.WindowState = FormWindowState.Normal
            ' The fullscreen form's button is relabelled because the main window is no longer
            ' visible.
            If fullscreen.Visible Then
                fullscreen.Button1.Text = "Show main window"
            End If
            Me.Hide()
            tray.Text = Me.Text
            tray.Visible = True
        ElseIf Me.WindowState = FormWindowState.Minimized Then
            If fullscreen.Visible Then
                fullscreen.Button1.Text = "Show main window"
            End If
        End If
    End Sub
    Private Sub ContentsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem1.Click
        MsgBox("Help coming soon.", , "Help")
    End Sub

    ''' <summary>
    ''' End terminates the process right after Close, even if FormClosing set e.Cancel.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
        End
    End Sub

    ''' <summary>
    ''' Controls(1) is cast to TextBox as the editable part of each spinner; clearing its selection
    ''' stops the digits appearing highlighted when the form gets focus.
    ''' </summary>
    Private Sub ctimermain_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        CType(ctudhour.Controls(1), System.Windows.Forms.TextBox).SelectionLength = 0
        CType(ctudmin.Controls(1), System.Windows.Forms.TextBox).SelectionLength = 0
        CType(ctudsec.Controls(1), System.Windows.Forms.TextBox).SelectionLength = 0
    End Sub

    ''' <summary>
    ''' With minexit set, closing only hides the form to the tray and cancels the close; otherwise
    ''' it checks for pending alarms, releases timers and power settings, and saves all settings.
    ''' </summary>
    Private Sub ctimermain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        My.Settings.visual = visualization.Visible
        If My.Settings.minexit Then
            If My.Settings.showexitmsg Then
                ' TopMost is dropped on both windows so the modal exit dialog cannot be hidden
                ' behind them, then restored from the fullscreen state or the ontop setting.
                Me.TopMost = False
                visualization.TopMost = False
                exitdlg.ShowDialog()
                If fullscreen.Visible Then
                    Me.TopMost = True
                Else
                    Me.TopMost = My.Settings.ontop
                End If
                visualization.TopMost = visualization.mnuontop.Checked
            End If
            fullscreen.Close()
            fullscreen.Dispose() 'Fixes memory leak with vista aero and db repaint in fullscreen mode.
            mnufs.Checked = False

            Me.WindowState = FormWindowState.Normal
            Me.Hide()
            tray.Visible = True

            ' Cancelling keeps the process running in the tray.
            e.Cancel = True
            If Not My.Settings.nnodonate Then
                ' runcount counts closes from 0 to 3 and the donate dialog appears when it reaches
                ' 4, after which it is reset, so the dialog shows on every fifth close.
                Select Case My.Settings.runcount
                    Case 4
                        Me.TopMost = False
                        visualization.TopMost = False
                        frmdonate.ShowDialog(Me)
                        My.Settings.runcount = 0
                    Case Else
                        My.Settings.runcount = My.Settings.runcount + 1
                End Select
            End If
        Else
            ' The pending-alarm prompt is skipped on Windows shutdown so the prompt cannot hold up
            ' the shutdown.
            If Not IsNothing(My.Settings.acalarms) And e.CloseReason <> CloseReason.WindowsShutDown Then
                If My.Settings.acalarms.alarms.Count > 0 Then
                    Dim alarmsvalid As Boolean
                    ' Only enabled alarms count; the loop stops at the first one found.
                    For Each a As ctalarm In My.Settings.acalarms.alarms
                        If a.enabled Then
                            alarmsvalid = True
                            Exit For
                        End If
                    Next
                    If alarmsvalid Then
                        Dim i As DialogResult = MessageBox.Show("You have an alarm clock alarm set. Are you sure you want to close the program?", "Alarm Pending", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                        If i = DialogResult.No Then
                            e.Cancel = True
                            ' Leaving here skips disposal and saving, so the program keeps running
                            ' untouched.
                            Exit Sub
                        End If
                    End If
                End If
            End If
            If Not IsNothing(cdtimer) Then
                cdtimer.Dispose()
            End If
            If My.Settings.preventhibernate Then
                ' Undoes the PowerSaveOff call made when a countdown started.
                PowerManager.PowerSaveOn()
            End If
            If Me.Visible Then
                My.Settings.windowloc = Me.Location
            End If
            If Not My.Settings.nnodonate Then
                Select Case My.Settings.runcount
                    Case 4
                        Me.TopMost = False
                        frmdonate.ShowDialog(Me)
                        My.Settings.runcount = 0
                    Case Else
                        My.Settings.runcount = My.Settings.runcount + 1
                End Select
            End If
            tmralarmclock.Dispose()
            tmralarmclock2.Dispose()
            tmrstopwatch.Dispose()
            ' Persists every setting changed above, including visual, windowloc and runcount.
            My.Settings.Save()
        End If
    End Sub
    Private Sub ctimermain_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character codes: 32 is Space, 13 is Enter, 27 is Escape; each maps to a toolbar button
        ' according to the current mode.
        Select Case Asc(e.KeyChar)
            Case 32
                If My.Settings.mode = "countdown" Then
                    If Not My.Settings.nospacebar Then
                        tsbalarmoff.PerformClick()
                    End If
                ElseIf My.Settings.mode = "alarmclock" Then
                    If Not My.Settings.nospacebar Then
                        tsbsnooze.PerformClick()
                    End If
                End If
            Case 13
                If My.Settings.mode = "countdown" Then
                    ' Enter toggles: it starts a stopped countdown and pauses a running one.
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
            Case 27
                If My.Settings.mode = "countdown" Then
                    tsbcdreset.PerformClick()
                Else
                    tsbalarmoff2.PerformClick()
                End If
        End Select
        ' The V and R shortcuts apply in every mode, so R clicks the stopwatch reset button even
        ' in countdown mode.
        If CStr(Char.ToLower(e.KeyChar)) = "v" Then
            mnuvis.PerformClick()
        End If
        If CStr(Char.ToLower(e.KeyChar)) = "r" Then
            tsbswreset.PerformClick()
        End If

    End Sub

#End Region

#Region "Start Countdown"
    Private Sub tsbstart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbstart.Click
        cdgo()
    End Sub
    ''' <summary>
    ''' Starts a fresh countdown or resumes a paused one; tsbstart.Checked doubles as the running
    ''' flag, so a second call while running does nothing.
    ''' </summary>
    Private Sub cdgo()
        If tsbstart.Checked Then
            Exit Sub
        End If
        Try
            ' Taskbar progress errors are swallowed so platforms without it do not stop the
            ' countdown.
            If Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.IsPlatformSupported Then
                Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.Normal, Me.Handle)
            End If
        Catch ex As Exception
        End Try
        If My.Settings.ticksound Then
            Try
                Select Case My.Settings.tickname
                    ' tickname picks the looping tick file by index; the paths are relative, so
                    ' they resolve against the current directory.
                    Case 0
                        ticker.SoundLocation = "ticktock.wav"
                    Case 1
                        ticker.SoundLocation = "jeopardy.wav"
                End Select
                ticker.PlayLooping()
            Catch ex As Exception
            End Try
        End If
        ' A zero duration stops the just-started ticker and returns before anything is marked as
        ' running.
        If ctudsec.Value = 0 And ctudmin.Value = 0 And ctudhour.Value = 0 Then
            ticker.Stop()
            Exit Sub
        End If
        CType(ctudmin.Controls(1), TextBox).SelectionLength = 0
        CType(ctudsec.Controls(1), TextBox).SelectionLength = 0
        CType(ctudhour.Controls(1), TextBox).SelectionLength = 0
        ' Resume keeps prog, the pie angles and the existing cdtimer; only a fresh start rebuilds
        ' them.
        If paused = True Then
            tsbpause.Checked = False
            cdtimer.TimerResume()
        Else
            alarmsounding = False
            pbct.Value = 0
            prog = 0
            pmax = (ctudhour.Value * 3600 + (ctudmin.Value * 60) + ctudsec.Value)
            pmax = pmax * 10
            pbct.Maximum = pmax
            ' wipeimg grows the pie sweep from 0; otherwise the sweep starts full at 360 and
            ' shrinks.
            If My.Settings.wipeimg Then
                newinc = 0
            Else
                newinc = 360
            End If
            startangle = -90
            ' Degrees per tenth-second update, for example 360 / 1250 = 0.288 for 2m 5s, so 1250
            ' updates cover the full circle.
            inc = 360 / ((ctudhour.Value * 3600 + (ctudmin.Value * 60) + ctudsec.Value) * 10)
            If My.Settings.preventhibernate Then
                PowerManager.PowerSaveOff()
            End If

            cdtimer = New CountDown
            ' The timer is given one second more than the entered total.
            cdtimer.SetTime(CInt((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value) + 1)

            ' The thread is given the form, the callback that starts cdtimer and the callback that
            ' receives each update.
            timercbt = New CallBackThread(Me, AddressOf timerstart, AddressOf updatetime)
            timercbt.Start()

            ' The integer total plus 0.1 is added as seconds, for example 125 gives an alarm time
            ' 125.1 seconds from now.
            cdalarmtime = Now.AddSeconds(CInt((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value) + 0.1)

            ' Remembers the entered duration so reset and auto-restart can put it back into the
            ' spinners.
            restarttime = TimeSpan.FromSeconds(CInt((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value))

            mwaketime = cdalarmtime.AddSeconds(-30).ToFileTime()
            If mwaketime >= 30 Then
                ' An earlier wakeup thread that is still running is aborted, so only one waits for
                ' the current alarm.
                If Not IsNothing(thr) Then
                    If thr.ThreadState = Threading.ThreadState.Running Then
                        thr.Abort()
                    End If
                End If
                thr = New System.Threading.Thread(AddressOf wakeup)
                ' A background thread does not keep the process alive after the form closes.
                thr.IsBackground = True
                thr.Start()
            End If
        End If
        ' Setting Checked here is what the guard at the top of cdgo tests on the next call.
        tsbstart.Checked = True
        paused = False
    End Sub

    ''' <summary>
    ''' Forwards the remaining time to updatetime with done False, then starts the warning sound
    ''' once when the remaining time matches the wtime setting.
    ''' </summary>
    Private Sub cdtimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Me.IsDisposed Then
            timercbt.UpdateUI(CInt(cdtimer.Hours), cdtimer.Minutes, cdtimer.Seconds, False)
        End If

        Dim c = cdtimer.Hours.ToString & ":" & cdtimer.Minutes.ToString & ":" & cdtimer.Seconds.ToString
        ' Both sides are unpadded H:m:s text, for example a wtime of 00:01:30 formats as 0:1:30
        ' and matches when cdtimer reports 0, 1 and 30.
        If Format(My.Settings.wtime, "H:m:s") = c And Not wsoundplaying Then
            If My.Settings.playwsound = True Then
                wsoundplaying = True
                If My.Settings.autovol Then
                    voladjust(My.Settings.ct_volume)
                End If
                ' The warning sound is always read from warn.wav in the CTSounds folder under
                ' local application data.
                Dim wfile As String = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\warn.wav"
                Try
                    ' Looping is turned off so the warning plays once.
                    mplayer.settings.setMode("loop", False)
                    mplayer.URL = wfile
                Catch ex As Exception
                    MessageBox.Show("There was an error playing the sound. The error returned was """ & ex.Message & """.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            End If
        End If
    End Sub

    Private Sub timerstart()
        cdtimer.Start()
    End Sub

    ''' <summary>
    ''' Called through timercbt; the running branch reads the time from cdtimer rather than from its
    ''' parameters, and done selects the expiry branch.
    ''' </summary>
    Private Sub updatetime(ByVal hours As Decimal, ByVal minutes As Decimal, ByVal seconds As Decimal, ByVal done As Boolean)
        If Not done Then
            cddone = False
            ctudhour.Value = cdtimer.Hours
            ctudmin.Value = cdtimer.Minutes
            ctudsec.Value = cdtimer.Seconds
            If My.Settings.mode = "countdown" Then
                sbstatus.Text = "Timer counting down"
            End If
            ' The tray tooltip is built from the spinner text boxes, so it shows the same digits
            ' as the form.
            tray.Text = ctudhour.Controls(1).Text & ":" & ctudmin.Controls(1).Text & ":" & ctudsec.Controls(1).Text
            ' prog is capped at pmax so pbct.Value never exceeds the Maximum set in cdgo.
            If prog < pmax Then
                prog = prog + 1
            End If
            pbct.Value = prog
            Try
                If Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.IsPlatformSupported Then
                    Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressValue(prog, pmax, Me.Handle)
                End If
            Catch ex As Exception
            End Try
            ' The pie advances only while newinc stays within 0 to 360: the shrinking style moves
            ' the start angle forward as the sweep drops, and the wipe style only grows the sweep.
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
            ' Expiry: optionally starts counting up in red, stops the ticker, sounds the alarm,
            ' runs tasks, and may restart the countdown.
            cddone = True
            If (My.Settings.countup) Then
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
            ' Clearing Checked and paused lets a later cdgo call, including the auto-restart
            ' below, take the fresh-start branch.
            tsbstart.Checked = False
            paused = False
            tsbstart.Enabled = False
            sbstatus.Text = "Alarm sounding"
            ' alarmsounding is set for both auto-restart styles even without a sound, because
            ' aalmoff returns early while it is False.
            If My.Settings.autorestartbutton Then
                alarmsounding = True
            ElseIf My.Settings.autorestartexpire Then
                alarmsounding = True
            End If
            If My.Settings.autovol Then
                voladjust(My.Settings.ct_volume)
            End If
            ' With an empty asound no sound is played.
            If My.Settings.asound <> "" Then
                alarmsounding = True
                Dim sndfile As String = My.Settings.asound
                ' Without a chosen file or a recording, the default alarm.wav in the CTSounds
                ' folder is played.
                If My.Settings.soundfromfile = False And My.Settings.recorded = False Then
                    sndfile = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\alarm.wav"
                Else
                    sndfile = My.Settings.asound
                End If
                mplayer.settings.setMode("loop", My.Settings.loopsound)
                mplayer.settings.setMode("shuffle", True)
                mplayer.URL = sndfile

                ' The autosilence timer is started only when a sound is playing; aalmoff stops it
                ' again.
                If My.Settings.autosilence Then
                    tmrautosilence.Start()
                End If
            End If
            mnupresets.Enabled = True
            mnupref.Enabled = True
            SendMessage(Me.Handle, &H112, SC_MONITORPOWER, -1)
            If My.Settings.focuswhenalarm Then
                Me.Show()
                Me.WindowState = FormWindowState.Normal
                Me.Activate()
            End If
            If My.Settings.showmarquee Then
                ' TopMost is lowered for the modal marquee and restored afterwards, as in
                ' FormClosing.
                Me.TopMost = False
                visualization.TopMost = False
                marquee.ShowDialog(Me)
                visualization.TopMost = visualization.mnuontop.Checked
                If fullscreen.Visible Then
                    Me.TopMost = True
                Else
                    Me.TopMost = My.Settings.ontop
                End If
            End If

            ' Each task location is passed to Process.Start; a failure is shown and the loop
            ' continues with the next task.
            If Not IsNothing(My.Settings.countdowntasks) Then
                With My.Settings.countdowntasks
                    If Not IsNothing(.a) Then
                        If .a.Count > 0 Then
                            For Each t As cdtask In .a
                                Try
                                    System.Diagnostics.Process.Start(t.location)
                                Catch ex As Exception
                                    MessageBox.Show("The error returned was """ & ex.Message & """", "Error Running Task")
                                End Try
                            Next
                        End If
                    End If
                End With

            End If

            ' Restart on expiry reloads the saved duration, clears the pie and calls cdgo, which
            ' passes its guard because Checked and paused were cleared above.
            If My.Settings.autorestart Then
                If My.Settings.autorestartexpire Then 'if the option is set restart the timer (reset off)
                    ctudsec.Value = restarttime.Seconds
                    ctudmin.Value = restarttime.Minutes
                    ' Whole days are folded into hours, for example a 25-hour restart time gives 1
                    ' day and 1 hour, so 24 + 1 = 25.
                    ctudhour.Value = restarttime.Hours + (restarttime.Days * 24)
                    prog = 0
                    Try
                        If Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.IsPlatformSupported Then
                            Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.NoProgress, Me.Handle)
                        End If
                    Catch ex As Exception
                    End Try
                    Using g As System.Drawing.Graphics = visualization.piccircle.CreateGraphics()
                        g.Clear(visualization.BackColor)
                    End Using
                    visualization.piccircle.Invalidate()
                    newinc = 0
                    inc = 0
                    startangle = 0
                    visualization.piccircle.Refresh()

                    visualization.piccircle.BackColor = My.Settings.picbackcolor
                    If visualization.Visible Then
                        visualization.fixratio()
                    End If

                    If My.Settings.wipeimg Then
                        newinc = 0
                    Else
                        newinc = 360
                    End If
                    startangle = -90
                    ' inc is recomputed from the reloaded spinner values before cdgo runs.
                    inc = 360 / ((ctudhour.Value * 3600 + (ctudmin.Value * 60) + ctudsec.Value) * 10)
                    cdtimer.Dispose()
                    cdgo()
                End If
            End If
            ' After the marquee dialog closes, this option turns the alarm off automatically.
            If My.Settings.showmarquee And My.Settings.automarqueeoff Then
                tsbalarmoff.PerformClick()
            End If
        End If
    End Sub

#End Region

#Region "Pause Countdown"
    ''' <summary>
    ''' Ignored while already paused or when the timer has no time left; otherwise it stops the
    ''' ticker and the timer and re-enables Start so cdgo can resume.
    ''' </summary>
    Private Sub tsbpause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbpause.Click
        If paused = True Or cdtimer.TotalSeconds = 0 Then
            Exit Sub
        End If
        Try
            If Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.IsPlatformSupported Then
                Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.Paused, Me.Handle)
            End If
        Catch ex As Exception
        End Try
        ticker.Stop()
        tsbpause.Checked = True
        ' Start is unchecked and enabled so the next cdgo call passes its guard and takes the
        ' resume branch.
        tsbstart.Checked = False
        tsbstart.Enabled = True
        cdtimer.Pause()
        paused = True
        sbstatus.Text = "Timer paused"
    End Sub
#End Region
#Region "Reset Countdown"
    ''' <summary>
    ''' Silences any alarm, ends count-up mode, restores the entered duration into the spinners and
    ''' clears the pie.
    ''' </summary>
    Private Sub tsbcdreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbcdreset.Click
        If alarmsounding = True Or tmrcountup.Enabled Then
            tsbalarmoff.PerformClick()
        End If
        ' Count-up mode is undone by restoring the digit colour and zeroing the spinners before
        ' the duration is reloaded below.
        If tmrcountup.Enabled Then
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
        ' With a timer or a paused state, the taskbar, power saving, menus and buttons are reset
        ' too; otherwise only the spinners are restored.
        If Not IsNothing(cdtimer) Or paused = True Then
            Try
                If Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.IsPlatformSupported Then

                    Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.NoProgress, Me.Handle)

                End If
            Catch ex As Exception
            End Try
            If My.Settings.preventhibernate Then
                PowerManager.PowerSaveOn()
            End If
            sbstatus.Text = "Idle"
            ctudsec.Value = restarttime.Seconds
            ctudmin.Value = restarttime.Minutes
            ctudhour.Value = restarttime.Hours + (restarttime.Days * 24)
            pbct.Value = 0
            ' The item count is used as a Boolean, so the presets menu is enabled only when it has
            ' entries.
            If mnupresets.DropDownItems.Count Then

                mnupresets.Enabled = True

            End If
            mnupref.Enabled = True
            paused = False
            tsbpause.Checked = False
            tsbstart.Checked = False
            tsbstart.Enabled = True
            cdtimer.Reset()
        Else
            ctudsec.Value = restarttime.Seconds
            ctudmin.Value = restarttime.Minutes
            ctudhour.Value = restarttime.Hours + (restarttime.Days * 24)
        End If

        ' The pie is cleared by painting the form's back colour directly, then the shared angle
        ' fields are zeroed before the refresh.
        Using g As System.Drawing.Graphics = visualization.piccircle.CreateGraphics()
            g.Clear(visualization.BackColor)
        End Using
        visualization.piccircle.Invalidate()
        newinc = 0
        inc = 0
        startangle = 0
        visualization.piccircle.Refresh()

    End Sub
#End Region
#Region "Turn alarm off"
    ''' <summary>
    ''' Runs only while alarmsounding is True; it restores the visualization, taskbar, power saving,
    ''' status, player and volume, and may restart the countdown.
    ''' </summary>
    Private Sub aalmoff()
        If alarmsounding = False Then
            Exit Sub
        End If
        uh = 0
        um = 0
        us = 0
        tsbstart.Enabled = True
        With visualization
            If .Visible Then
                .fixratio()
                If Not visualization.BorderlessToolStripMenuItem.Checked Then
                    .piccircle.BackColor = My.Settings.picbackcolor
                End If
            End If
        End With
        Try
            If Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.IsPlatformSupported Then
                Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.Instance.SetProgressState(Microsoft.WindowsAPICodePack.Taskbar.TaskbarProgressBarState.NoProgress, Me.Handle)
            End If
        Catch ex As Exception
        End Try
        If My.Settings.preventhibernate Then
            PowerManager.PowerSaveOn()
        End If
        alarmsounding = False
        pbct.Value = 0
        If My.Settings.mode = "countdown" Then
            sbstatus.Text = "Idle"
        End If
        mplayer.Ctlcontrols.stop()
        ' Clearing the URL unloads the media, so the alarm cannot resume from the player.
        mplayer.URL = Nothing
        If My.Settings.autovol Then
            volreturn()
        End If
        ' The spinners and menus are unlocked only when the countdown is not paused.
        If paused = False Then
            ctudsec.ReadOnly = False
            ctudmin.ReadOnly = False
            ctudhour.ReadOnly = False
            If mnupresets.DropDownItems.Count Then

                mnupresets.Enabled = True

            End If
            mnupref.Enabled = True

        End If
        ' The button style of auto-restart restarts the countdown when the alarm is turned off,
        ' whereas autorestartexpire restarts it at expiry in updatetime.
        If My.Settings.autorestart And My.Settings.autorestartbutton Then
            ctudsec.Value = restarttime.Seconds
            ctudmin.Value = restarttime.Minutes
            ctudhour.Value = restarttime.Hours + (restarttime.Days * 24)
            prog = 0
            cdtimer.Dispose()
            cdgo()
        End If
        ' Stops the autosilence timer started at expiry so it cannot fire after the alarm is
        ' already off.
        If My.Settings.autosilence Then
            tmrautosilence.Stop()
        End If
    End Sub

#End Region
End Class
