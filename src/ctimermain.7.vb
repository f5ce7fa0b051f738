' Handles the main timer window's menu, keyboard and close events, and runs the countdown cycle.
' cdgo adds up the hour, minute and second up-downs, creates a CountDown and starts it through a
' CallBackThread whose UI callback is updatetime. Each callback moves the progress bar, taskbar
' progress and pie angles one step until the done flag arrives; then the alarm sound, tasks and
' optional auto-restart run. tsbpause_Click, tsbcdreset_Click and aalmoff share the paused,
' alarmsounding, prog, inc, newinc and startangle fields with that cycle. Both restart paths
' dispose cdtimer and call cdgo again. Closing either hides the window to the tray or saves
' settings and releases the timers.
Imports System.Runtime.InteropServices
Imports System.Windows
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports System.IO.File
Imports System.Threading
Imports WMPLib

Partial Public Class ctimermain
    Inherits System.Windows.Forms.Form

    Private Sub ContentsToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ContentsToolStripMenuItem1.Click
        MsgBox("Help coming soon.", , "Help")
    End Sub
    ''' <summary>
    ''' End terminates the process right after Close returns, unless closing was cancelled.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Me.Close()
        If Me.IsDisposed Then End
    End Sub
    ''' <summary>
    ''' Clears the selection inside each up-down's text box (its child control at index 1, cast to
    ''' TextBox), so activating the window leaves no digits highlighted.
    ''' </summary>
    Private Sub ctimermain_Activated(sender As Object, e As EventArgs)
        With ctudhour.Controls(1)
            CType(ctudhour.Controls(1), TextBox).SelectionLength = 0
        End With
        With ctudmin.Controls(1)
            CType(ctudmin.Controls(1), TextBox).SelectionLength = 0
        End With
        With ctudsec.Controls(1)
            CType(ctudsec.Controls(1), TextBox).SelectionLength = 0
        End With
    End Sub
    ''' <summary>
    ''' There are two exits. With minexit set, the close is cancelled and the window goes to the
    ''' tray icon after the optional exit dialog. Otherwise an enabled alarm can veto the close, and
    ''' then resources are released and settings saved.
    ''' </summary>
    Private Sub ctimermain_FormClosing(sender As Object, e As FormClosingEventArgs)
        My.Settings.visual = visualization.Visible
        If My.Settings.minexit = True Then
            If My.Settings.showexitmsg Then
                ' TopMost is dropped on both windows so the modal dialog is not hidden behind
                ' them. Afterwards it is restored: forced on while the fullscreen form is showing,
                ' otherwise taken from the ontop setting.
                Me.TopMost = False
                visualization.TopMost = False
                exitdlg.ShowDialog()
                If fullscreen.Visible = False Then
                    Me.TopMost = My.Settings.ontop
                Else
                    Me.TopMost = True
                End If
                visualization.TopMost = visualization.mnuontop.Checked
            End If
            ' The fullscreen form is closed and disposed and its menu check cleared before the
            ' window hides to the tray.
            fullscreen.Close()
            fullscreen.Dispose()
            mnufs.Checked = False
            Me.WindowState = FormWindowState.Normal
            Me.Hide()
            Me.tray.Visible = True
            e.Cancel = True
            ' runcount counts closes from 0 to 4. When it is 4, the donate dialog shows and the
            ' counter returns to 0, so the dialog appears once every five closes. The other branch
            ' uses the same counter.
            If Not My.Settings.nnodonate Then
                Select Case My.Settings.runcount
                    Case Is = 4
                        Me.TopMost = False
                        visualization.TopMost = False
                        frmdonate.ShowDialog(Me)
                        My.Settings.runcount = 0
                    Case Else
                        My.Settings.runcount += 1
                End Select
            End If
            Exit Sub
        Else
            ' This check is skipped when Windows is shutting down, so a shutdown is not held up by
            ' the question. The loop stops at the first enabled alarm.
            If Not IsNothing(My.Settings.acalarms) And e.CloseReason <> CloseReason.WindowsShutDown Then
                If My.Settings.acalarms.alarms.Count > 0 Then
                    Dim wa As Boolean = Nothing
                    Dim ctac As ctalarm
                    For Each ctac In My.Settings.acalarms.alarms
                        If ctac.enabled Then
                            wa = True
                            Exit For
                        End If
                    Next
                    If wa Then
                        Dim res As DialogResult = MessageBox.Show("You have an alarm clock alarm set. Are you sure you want to close the program?", "Alarm Pending", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                        If res = Windows.Forms.DialogResult.No Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                End If
            End If
            If Not IsNothing(cdtimer) Then
                cdtimer.Dispose()
            End If
            ' Undoes the PowerSaveOff call that cdgo makes when a countdown starts.
            If My.Settings.preventhibernate Then
                PowerManager.PowerSaveOn()
            End If
            ' The location is stored only while the window is visible, so a hidden window does not
            ' overwrite the saved position.
            If Not Me.Visible = False Then
                My.Settings.windowloc = Me.Location
            End If
            If Not My.Settings.nnodonate Then
                Select Case My.Settings.runcount
                    Case Is = 4
                        Me.TopMost = False
                        frmdonate.ShowDialog(Me)
                        My.Settings.runcount = 0
                    Case Else
                        My.Settings.runcount += 1
                End Select
            End If
            ' The tray branch returns before this point, so these timers are disposed only on a
            ' real close.
            tmralarmclock.Dispose()
            tmralarmclock2.Dispose()
            tmrstopwatch.Dispose()
            ' Settings are saved last so that the visual, windowloc and runcount changes above are
            ' kept.
            My.Settings.Save()
        End If
    End Sub
    ''' <summary>
    ''' Shortcuts are keyed by ASCII code: 32 is space, 13 Enter and 27 Escape. Space silences the
    ''' alarm in countdown mode or snoozes in alarm clock mode, unless nospacebar is set. Enter
    ''' toggles start and pause in countdown mode. The V and R checks run after the Select for every
    ''' key, so they work in any mode.
    ''' </summary>
    Private Sub ctimermain_KeyPress(sender As Object, e As KeyPressEventArgs)
        Select Case Asc(e.KeyChar)
            Case 32
                If My.Settings.mode = "countdown" Then
                    If My.Settings.nospacebar Then
                    Else
                        tsbalarmoff.PerformClick()
                    End If
                ElseIf My.Settings.mode = "alarmclock" Then
                    If My.Settings.nospacebar Then
                    Else
                        tsbsnooze.PerformClick()
                    End If
                End If
            Case 13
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
            Case 27
                If My.Settings.mode = "countdown" Then
                    tsbcdreset.PerformClick()
                Else
                    tsbalarmoff2.PerformClick()
                End If
        End Select
        If Char.ToLower(e.KeyChar) = "v" Then mnuvis.PerformClick()
        If Char.ToLower(e.KeyChar) = "r" Then tsbswreset.PerformClick()
    End Sub
    Private Sub tsbstart_Click(sender As Object, e As EventArgs) Handles tsbstart.Click
        cdgo()
    End Sub
    ''' <summary>
    ''' Starts or resumes the countdown. The Checked state of tsbstart acts as a running flag: the
    ''' method returns at once when it is set and sets it at the end. Callers that restart must
    ''' clear it first, as updatetime does before its auto-restart.
    ''' </summary>
    Private Sub cdgo()
        If tsbstart.Checked = True Then Exit Sub
        Try
            If TaskbarManager.IsPlatformSupported Then
                TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Normal, Me.Handle)
            End If
        Catch ex As Exception
        End Try

        ' A zero total does nothing, although the taskbar state above has already been set to
        ' Normal.
        If ctudsec.Value = 0 And ctudmin.Value = 0 And ctudhour.Value = 0 Then Exit Sub

        If My.Settings.ticksound Then
            Try
                ' tickname selects the looping tick sound; any other value keeps the previous
                ' SoundLocation.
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

        With ctudmin.Controls(1)
            CType(ctudmin.Controls(1), TextBox).SelectionLength = 0
        End With
        With ctudsec.Controls(1)
            CType(ctudsec.Controls(1), TextBox).SelectionLength = 0
        End With
        With ctudhour.Controls(1)
            CType(ctudhour.Controls(1), TextBox).SelectionLength = 0
        End With

        ' A paused timer keeps its CountDown and remaining time, so resuming skips all the setup
        ' below.
        If paused = True Then
            tsbpause.Checked = False
            cdtimer.TimerResume()
        Else
            alarmsounding = False
            pbct.Value = 0
            prog = 0
            ' Progress is counted in tenths of a second. For example, 1 min 30 s is 90 s, giving
            ' pmax = 900 and inc = 360 / 900 = 0.4 degrees. The pie therefore covers 360 degrees
            ' after 900 updatetime steps.
            pmax = CInt(ctudhour.Value * 3600 + ctudmin.Value * 60 + ctudsec.Value) * 10
            pbct.Maximum = pmax
            If My.Settings.wipeimg Then
                newinc = 0
            Else
                ' newinc is the sweep of the pie. In wipe mode it grows from 0; otherwise it
                ' shrinks from 360 while startangle moves on from -90.
                newinc = 360
            End If
            startangle = -90
            inc = 360 / ((ctudhour.Value * 3600 + ctudmin.Value * 60 + ctudsec.Value) * 10)
            If My.Settings.preventhibernate Then
                PowerManager.PowerSaveOff()
            End If
            cdtimer = New CountDown
            ' The CountDown gets one second more than the entered total, and cdalarmtime adds 0.1
            ' s. restarttime keeps the entered length for reset and auto-restart.
            cdtimer.SetTime(CInt(ctudhour.Value * 3600 + ctudmin.Value * 60 + ctudsec.Value) + 1)
            timercbt = New CallBackThread(Me, AddressOf timerstart, AddressOf updatetime)
            timercbt.Start()
            cdalarmtime = Now.AddSeconds(CInt(ctudhour.Value * 3600 + ctudmin.Value * 60 + ctudsec.Value) + 0.1)
            restarttime = TimeSpan.FromSeconds(CInt(ctudhour.Value * 3600 + ctudmin.Value * 60 + ctudsec.Value))
            ' mwaketime is the alarm time minus 30 seconds, as a Windows file time. When thr
            ' already holds a thread, a running one is aborted and a new background thread runs
            ' wakeup.
            mwaketime = cdalarmtime.AddSeconds(-30).ToFileTime
            If mwaketime >= 30 Then
                If Not IsNothing(thr) Then
                    If thr.ThreadState = System.Threading.ThreadState.Running Then
                        thr.Abort()
                    End If
                    thr = New System.Threading.Thread(AddressOf wakeup)
                    thr.IsBackground = True
                    thr.Start()
                End If
            End If
        End If

        tsbstart.Checked = True
        paused = False
    End Sub
    ''' <summary>
    ''' Pushes the current hours, minutes and seconds to the UI through timercbt with done False,
    ''' then checks for the warning time. wtime is formatted with H:m:s, which has no zero padding,
    ''' and compared with the parts joined by plain ToString. wsoundplaying stops the warning from
    ''' starting twice. With playwsound off, the method exits before any sound plays.
    ''' </summary>
    Private Sub cdtimer_Tick(sender As Object, e As EventArgs)
        If Me.IsDisposed = False Then
            Me.timercbt.UpdateUI(CType(cdtimer.Hours, Integer), cdtimer.Minutes, cdtimer.Seconds, False)
        End If
        Dim curtime As String = (cdtimer.Hours.ToString & ":" & cdtimer.Minutes.ToString & ":" & cdtimer.Seconds.ToString)
        If Format(My.Settings.wtime, "H:m:s") = curtime And Not wsoundplaying Then
            If My.Settings.playwsound Then
                wsoundplaying = True
            Else
                Exit Sub
            End If
            If My.Settings.autovol Then
                Dim ctvol = My.Settings.ct_volume
                voladjust(ctvol)
            End If
            ' The warning sound always comes from warn.wav under CTSounds in local application
            ' data, and it plays once because looping is off.
            Dim sndloc = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\warn.wav"
            Try
                mplayer.settings.setMode("loop", False)
                mplayer.URL = sndloc
            Catch ex As Exception
                MessageBox.Show("There was an error playing the sound. The error returned was """ & ex.Message & """.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Passed to CallBackThread in cdgo as its start routine.
    ''' </summary>
    Private Sub timerstart()
        cdtimer.Start()
    End Sub

    ''' <summary>
    ''' UI callback for each countdown step. The hours, minutes and seconds arguments are not used;
    ''' the up-downs read cdtimer directly. While done is False it advances one progress step, and
    ''' done True runs the whole alarm sequence.
    ''' </summary>
    Private Sub updatetime(hours As Decimal, minutes As Decimal, seconds As Decimal, done As Boolean)
        If Not done Then
            cddone = False
            With cdtimer
                ctudhour.Value = CDec(.Hours)
                ctudmin.Value = CDec(.Minutes)
                ctudsec.Value = CDec(.Seconds)
            End With
            If My.Settings.mode = "countdown" Then
                sbstatus.Text = "Timer counting down"
            End If
            tray.Text = (ctudhour.Controls(1).Text & ":" & ctudmin.Controls(1).Text & ":" & ctudsec.Controls(1).Text)

            ' prog is capped at pmax, so extra steps cannot push the progress bar past its
            ' Maximum.
            If prog < pmax Then prog += 1
            pbct.Value = prog

            Try
                If TaskbarManager.IsPlatformSupported Then
                    TaskbarManager.Instance.SetProgressValue(prog, pmax, Me.Handle)
                End If
            Catch ex As Exception
            End Try

            ' The pie changes only while newinc stays within 0 to 360. In normal mode startangle
            ' advances and newinc shrinks by the same inc; wipe mode only grows newinc.
            If newinc >= 0 And newinc <= 360 Then
                If My.Settings.wipeimg = False Then
                    startangle += inc
                    newinc -= inc
                Else
                    newinc += inc
                End If
                visualization.piccircle.Refresh()
            End If

        Else
            ' cddone marks the finish. With countup on, tmrcountup starts and the digits turn red
            ' until tsbcdreset_Click restores digitcolor.
            cddone = True
            If My.Settings.countup Then
                tmrcountup.Start()
                ctudhour.ForeColor = System.Drawing.Color.Red
                ctudsec.ForeColor = System.Drawing.Color.Red
                ctudmin.ForeColor = System.Drawing.Color.Red
            End If
            ticker.Stop()

            If My.Settings.wipeimg Then
                visualization.piccircle.BackColor = SystemColors.Control
                visualization.piccircle.Image = Nothing
            End If
            visualization.piccircle.Refresh()

            mnumodect.PerformClick()
            ' tsbstart is unchecked so that a later cdgo call passes its running guard. It stays
            ' disabled until aalmoff enables it again.
            tsbstart.Checked = False
            paused = False
            tsbstart.Enabled = False
            sbstatus.Text = "Alarm sounding"

            ' Both auto-restart variants set alarmsounding, so aalmoff acts even when no sound
            ' file is configured.
            If My.Settings.autorestartbutton Then
                alarmsounding = True
            ElseIf My.Settings.autorestartexpire Then
                alarmsounding = True
            End If

            If My.Settings.autovol Then
                Dim ctvol = My.Settings.ct_volume
                voladjust(ctvol)
            End If
            ' An empty asound means no alarm sound. Unless the sound comes from a file or a
            ' recording, the bundled alarm.wav under CTSounds plays instead of the asound path.
            If Not My.Settings.asound = "" Then
                alarmsounding = True
                Dim sndloc As String = My.Settings.asound
                If My.Settings.soundfromfile = False And My.Settings.recorded = False Then
                    sndloc = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\alarm.wav"
                Else
                    sndloc = My.Settings.asound
                End If
                mplayer.settings.setMode("loop", My.Settings.loopsound)
                mplayer.settings.setMode("shuffle", True)
                mplayer.URL = sndloc
                If My.Settings.autosilence Then
                    tmrautosilence.Start()
                End If
            End If
            mnupresets.Enabled = True
            mnupref.Enabled = True

            ' &H112 is WM_SYSCOMMAND. Sent with SC_MONITORPOWER and -1, it asks Windows to turn
            ' the display back on.
            SendMessage(Me.Handle, &H112&, CType(SC_MONITORPOWER, IntPtr), CType(-1, IntPtr))

            If My.Settings.focuswhenalarm Then
                Me.Show()
                Me.WindowState = FormWindowState.Normal
                Me.Activate()
            End If
            ' The marquee is modal, so everything after it waits until it closes.
            If My.Settings.showmarquee Then
                Me.TopMost = False
                visualization.TopMost = False

                marquee.ShowDialog(Me)

                visualization.TopMost = visualization.mnuontop.Checked
                If fullscreen.Visible = False Then
                    Me.TopMost = My.Settings.ontop
                Else
                    Me.TopMost = True
                End If
            End If

            ' Each countdown task path is launched with Process.Start. If one fails, a message is
            ' shown and the loop moves on to the next task.
            If Not IsNothing(My.Settings.countdowntasks) Then
                With My.Settings.countdowntasks
                    If Not IsNothing(.tasks) Then
                        If .tasks.Count > 0 Then
                            Dim ctsk As cdtask
                            For Each ctsk In .tasks
                                Try
                                    Process.Start(ctsk.location)
                                Catch ex As Exception
                                    MessageBox.Show("The error returned was """ & ex.Message & """", "Error Running Task")
                                End Try
                            Next
                        End If
                    End If
                End With
            End If

            ' Expire auto-restart restores the entered length and folds Days into hours: 25 h is
            ' Days 1 and Hours 1, giving 25. It then clears and re-initialises the pie, and cdgo
            ' starts a fresh CountDown.
            If My.Settings.autorestart AndAlso My.Settings.autorestartexpire Then
                ctudsec.Value = restarttime.Seconds
                ctudmin.Value = restarttime.Minutes
                ctudhour.Value = restarttime.Hours + restarttime.Days * 24
                prog = 0
                Try
                    If TaskbarManager.IsPlatformSupported Then
                        TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, Me.Handle)
                    End If
                Catch ex As Exception
                End Try
                With visualization.piccircle
                    Using g As System.Drawing.Graphics = .CreateGraphics
                        g.Clear(visualization.BackColor)
                    End Using
                    .Invalidate()
                    newinc = 0
                    inc = 0
                    startangle = 0
                    .Refresh()
                    .BackColor = My.Settings.picbackcolor
                    If visualization.Visible Then
                        visualization.fixratio()
                    End If
                    If My.Settings.wipeimg Then
                        newinc = 0
                    Else
                        newinc = 360
                    End If
                    startangle = -90
                    inc = 360 / ((ctudhour.Value * 3600 + ctudmin.Value * 60 + ctudsec.Value) * 10)
                End With
                cdtimer.Dispose()
                cdgo()
            End If
            ' With automarqueeoff, the alarm is silenced once the marquee closes.
            If My.Settings.showmarquee And My.Settings.automarqueeoff Then
                tsbalarmoff.PerformClick()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Ignored when already paused, when no countdown exists, or when the countdown has reached
    ''' zero.
    ''' </summary>
    Private Sub tsbpause_Click(sender As Object, e As EventArgs) Handles tsbpause.Click
        If paused OrElse IsNothing(cdtimer) OrElse cdtimer.TotalSeconds = 0 Then Exit Sub

        Try
            If TaskbarManager.IsPlatformSupported Then
                TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.Paused, Me.Handle)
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
    End Sub
    ''' <summary>
    ''' First silences any sounding alarm or count-up, then restores the entered length from
    ''' restarttime. Power saving, menus, buttons and cdtimer are reset only when a countdown or
    ''' pause is in place; otherwise only the digits are restored.
    ''' </summary>
    Private Sub tsbcdreset_Click(sender As Object, e As EventArgs) Handles tsbcdreset.Click
        If alarmsounding Or tmrcountup.Enabled Then
            tsbalarmoff.PerformClick()
        End If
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
        If Not IsNothing(cdtimer) Or paused Then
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
            If Not mnupresets.DropDownItems.Count = 0 Then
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
            ctudhour.Value = restarttime.Hours + restarttime.Days * 24
        End If
        ' The pie is cleared by filling it with the window's back colour and zeroing its angles;
        ' cdgo sets them up again on the next start.
        With visualization.piccircle
            Using g As System.Drawing.Graphics = .CreateGraphics
                g.Clear(visualization.BackColor)
            End Using
            .Invalidate()
            newinc = 0
            inc = 0
            startangle = 0
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Turns off a sounding countdown alarm and does nothing unless alarmsounding is set. It clears
    ''' the count-up counters uh, um and us, and restores power saving, volume and editing. With
    ''' button auto-restart, it then starts the same length again through cdgo.
    ''' </summary>
    Private Sub aalmoff()
        If alarmsounding = False Then
            Exit Sub
        Else
            uh = 0
            um = 0
            us = 0
            tsbstart.Enabled = True
            With visualization
                If .Visible Then
                    .fixratio()
                    If .BorderlessToolStripMenuItem.Checked = False Then
                        .piccircle.BackColor = My.Settings.picbackcolor
                    End If
                End If
            End With
            Try
                If TaskbarManager.IsPlatformSupported Then
                    TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, Me.Handle)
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
            ' Stops playback and clears the URL so the player holds no file.
            mplayer.Ctlcontrols.stop()
            mplayer.URL = Nothing
            If My.Settings.autovol Then
                volreturn()
            End If
            ' While the timer is paused, the up-downs and menus stay locked.
            If Not paused Then
                ctudsec.ReadOnly = False
                ctudmin.ReadOnly = False
                ctudhour.ReadOnly = False
                If Not mnupresets.DropDownItems.Count = 0 Then
                    mnupresets.Enabled = True
                End If
                mnupref.Enabled = True
            End If
            If My.Settings.autorestart And My.Settings.autorestartbutton Then
                ctudsec.Value = restarttime.Seconds
                ctudmin.Value = restarttime.Minutes
                ctudhour.Value = restarttime.Hours + restarttime.Days * 24
                prog = 0
                cdtimer.Dispose()
                cdgo()
            End If
            If My.Settings.autosilence Then
                tmrautosilence.Stop()
            End If
        End If
    End Sub
    ''' <summary>
    ''' System command code that updatetime sends with WM_SYSCOMMAND to control monitor power.
    ''' </summary>
    Private Const SC_MONITORPOWER As Integer = 61808
End Class
