' Handles the form's alarm, preset, tray, stopwatch and status-bar actions. Countdown and count-up
' silencing share the alarmsounding flag. Alarm-clock dismissal and snoozing share curralm,
' snoozealm, snoozing and snoozerep: the first snooze clones curralm, each later snooze counts
' snoozerep down, and dismissal clears all of them. Presets live as items in mnupresets, keyed by
' their time text, and are copied into My.Settings.timepresets whenever the list is saved or
' edited. The stopwatch uses sw for the total time and swsplit for the current lap; c numbers the
' split rows.
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports System.Threading
Imports System.Timers
Imports ZylTimer

Partial Public Class ctimermain
    Inherits System.Windows.Forms.Form

#Region " Declarations "
#End Region

#Region " Alarm panel item methods "
    ''' <summary>
    ''' Resets count-up mode whether or not an alarm is sounding, since the early exit comes only
    ''' after that block.
    ''' </summary>
    Private Sub tsbalarmoff_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbalarmoff.Click
        ' The digits go back to the configured colour, then the counters, uh/um/us and the timer
        ' are cleared, and the timer is disposed.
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
        ' Everything below undoes the sounding countdown alarm state, so nothing more is done when
        ' no alarm is active.
        If Not alarmsounding Then
            Exit Sub
        End If

        tsbstart.Enabled = True

        With visualization

            ' The visualization is refreshed only while shown, and its back colour is restored
            ' only when it is not borderless.
            If .Visible Then
                .fixratio()
                If Not .BorderlessToolStripMenuItem.Checked Then .piccircle.BackColor = My.Settings.picbackcolor
            End If
        End With

        ' Any exception from the taskbar API is swallowed, so a taskbar failure cannot stop the
        ' alarm from being silenced.
        Try
            If Microsoft.WindowsAPICodePack.Taskbar.TaskbarManager.IsPlatformSupported Then
                TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, Me.Handle)
            End If
        Catch ex As Exception

        End Try

        If My.Settings.preventhibernate Then PowerManager.PowerSaveOn()

        alarmsounding = False
        pbct.Value = 0

        If (My.Settings.mode = "countdown") Then
            sbstatus.Text = "Idle"
        End If

        'Stop the alarm music
        mplayer.Ctlcontrols.stop()
        mplayer.URL = Nothing

        If My.Settings.autovol Then
            volreturn()
        End If

        ' While paused the inputs stay locked. The presets menu is re-enabled only if it has at
        ' least one item.
        If Not paused Then
            ctudsec.ReadOnly = False
            ctudmin.ReadOnly = False
            ctudhour.ReadOnly = False
            If mnupresets.DropDownItems.Count <> 0 Then
                mnupresets.Enabled = True
            End If
            mnupref.Enabled = True

        End If

        ' Days are folded into the hour box: a restarttime of 1 day 2:03:04 gives hour 26, minute
        ' 3, second 4. The old cdtimer is disposed before cdgo is called.
        If My.Settings.autorestart And My.Settings.autorestartbutton Then
            'If auto restart is enabled, countdown timer starts again
            ctudsec.Value = restarttime.Seconds
            ctudmin.Value = restarttime.Minutes
            ctudhour.Value = restarttime.Hours + (restarttime.Days * 24)
            prog = 0
            cdtimer.Dispose()
            cdgo()
        End If

        'Check if autosilence is enabled
        If My.Settings.autosilence Then
            ' Stopping the autosilence timer keeps it from firing after the alarm was already
            ' silenced by hand.
            tmrautosilence.Stop()
        End If

    End Sub

    ''' <summary>
    ''' TopMost is dropped so the modal About box cannot sit behind this form. Afterwards it is
    ''' restored: forced on while fullscreen is visible, otherwise taken from the ontop setting.
    ''' </summary>
    Private Sub AboutToolStripMenuItem3_Click(sender As Object, e As EventArgs)
        TopMost = False
        AboutBox.StartPosition = FormStartPosition.CenterParent
        AboutBox.ShowDialog(Me)
        visualization.TopMost = visualization.mnuontop.Checked
        If Not fullscreen.Visible Then
            TopMost = My.Settings.ontop
        Else
            TopMost = True
        End If

    End Sub

    ''' <summary>
    ''' The time text is both the caption and the key, so ContainsKey finds duplicates. New presets
    ''' go to index 0, and a 21st item drops the bottom one at index 20. Only a user-initiated add
    ''' (fromclick) rewrites and saves the settings copy and shows messages; duplicates are
    ''' otherwise ignored silently.
    ''' </summary>
    Private Sub addpresets(ByVal time As String, Optional fromclick As Boolean = False)
        Dim itms As System.Windows.Forms.ToolStripItemCollection = mnupresets.DropDownItems

        If Not itms.ContainsKey(time) Then
            ' Left-click loads through loadpreset, and the MouseUp handler gives right-click
            ' deletion.
            Dim menu As New ToolStripMenuItem(time, Nothing, AddressOf Me.loadpreset)
            itms.Insert(0, menu)
            AddHandler itms(0).MouseUp, AddressOf preset_mouseup
            itms(0).Name = time
            itms(0).ToolTipText = "Left-click to load. Right-click to delete."
            If (itms.Count > 20) Then
                itms.RemoveAt(itms.Count - 1)
            End If
            mnupresets.Enabled = True
            If fromclick Then
                If My.Settings.timepresets Is Nothing Then
                    My.Settings.timepresets = New System.Collections.Specialized.StringCollection
                End If
                With My.Settings.timepresets
                    .Clear()
                    For Each tmitem As ToolStripMenuItem In mnupresets.DropDownItems
                        .Add(tmitem.Text)
                    Next
                End With
                My.Settings.Save()
                MsgBox(Chr(34) + time + Chr(34) + " was successfully saved as a countdown timer preset. (Note: To delete saved presets, right-click them in the menu.)", MsgBoxStyle.Information, "Success")
            End If
        Else
            If fromclick Then
                MsgBox("Preset with that time was already added.", MsgBoxStyle.Exclamation, "Duplicate")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Expects text of three colon-separated parts: "01:30:00" sets hour 1, minute 30, second 0.
    ''' The string parts are converted implicitly into the numeric boxes.
    ''' </summary>
    Private Sub loadpreset(sender As Object, e As EventArgs)
        Dim tm As String = CType(sender, ToolStripMenuItem).Text
        Dim mytime() = Split(tm, ":")
        ctudhour.Value = mytime(0)
        ctudmin.Value = mytime(1)
        ctudsec.Value = mytime(2)
    End Sub

    ''' <summary>
    ''' The dropdown is hidden first so the confirmation box is not covered by the open menu. After
    ''' deletion the settings collection is rebuilt from the remaining items in memory; it reaches
    ''' disk on a later My.Settings.Save, such as the one on tray exit.
    ''' </summary>
    Private Sub preset_mouseup(sender As Object, e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            tsbpref.HideDropDown()

            Dim Response As MsgBoxResult = MsgBox("Delete the selected preset?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete")

            If Response = MsgBoxResult.Yes Then
                mnupresets.DropDownItems.Remove(CType(sender, ToolStripMenuItem))
                If My.Settings.timepresets Is Nothing Then
                    My.Settings.timepresets = New System.Collections.Specialized.StringCollection
                End If
                With My.Settings.timepresets
                    .Clear()
                    If mnupresets.DropDownItems.Count <> 0 Then
                        For Each tmev As ToolStripMenuItem In mnupresets.DropDownItems
                            .Add(tmev.Text)
                        Next
                    End If
                End With
            End If
        End If
        ' Runs for any mouse button, so an empty list always leaves the menu disabled.
        If mnupresets.DropDownItems.Count = 0 Then
            mnupresets.Enabled = False
        End If
    End Sub

#End Region

#Region " Tray icon methods "

    ''' <summary>
    ''' Restores the window from the tray and keeps it above other windows while fullscreen is
    ''' shown.
    ''' </summary>
    Private Sub tray_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tray.DoubleClick
        WindowState = FormWindowState.Normal
        Show()
        Activate()
        If fullscreen.Visible Then TopMost = True
    End Sub

    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click
        WindowState = FormWindowState.Normal
        Show()
        Activate()
        If fullscreen.Visible Then TopMost = True
    End Sub

    ''' <summary>
    ''' Exits from the tray: it disposes the countdown timer if one exists, restores power saving
    ''' and saves the window location only while the form is visible. It also disposes the clock and
    ''' stopwatch timers, records whether the visualization is open, and saves settings.
    ''' </summary>
    Private Sub ExitToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles traymnuexit.Click
        If Not IsNothing(cdtimer) Then
            cdtimer.Dispose()
        End If
        If My.Settings.preventhibernate Then PowerManager.PowerSaveOn()
        If Me.Visible Then
            My.Settings.windowloc = Location
        End If
        tmralarmclock.Dispose()
        tmralarmclock2.Dispose()
        tmrstopwatch.Dispose()
        My.Settings.visual = visualization.Visible
        My.Settings.Save()
        ' The icon is hidden before End, because End stops the process at once without the normal
        ' form closing events, which would leave a stale icon in the tray.
        tray.Visible = False
        End
    End Sub

    Private Sub tray_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tray.MouseDoubleClick

    End Sub

#End Region

#Region " Alarm and Countdown panel "

    ''' <summary>
    ''' Uses the current culture's short time pattern, so the clock follows regional 12/24-hour
    ''' settings.
    ''' </summary>
    Private Sub tmralarmclock_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmralarmclock.Tick
        lblcurrtime.Text = Format(Now(), System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern)
    End Sub

    ''' <summary>
    ''' Gives radio behaviour: only checked_item ends up checked. Separators and other non-menu
    ''' items are skipped.
    ''' </summary>
    Private Sub CheckMenuItem(ByVal mnu As ToolStripMenuItem, ByVal checked_item As ToolStripMenuItem)
        'Set the Checked property for every item in the menu
        For Each itm As ToolStripItem In mnu.DropDownItems
            If TypeOf itm Is ToolStripMenuItem Then
                Dim tsi As ToolStripMenuItem = itm
                tsi.Checked = (tsi Is checked_item)
            End If
        Next itm
    End Sub

    ''' <summary>
    ''' Dismisses the sounding alarm-clock alarm. Volume is restored when autovol is set or Nothing,
    ''' and a non-repeating alarm is removed from the saved list.
    ''' </summary>
    Private Sub tsbalarmoff2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbalarmoff2.Click
        acalarmsounding = False
        If curralm.autovol Or IsNothing(curralm.autovol) Then
            volreturn()
        End If
        If Not curralm.repeat Then My.Settings.acalarms.alarms.Remove(curralm)

        'If it's a temp alarm that was created, move it to alarms 
        'and delete it from the temp collection
        If curralm.tempidx > 0 Then
            ' A temporary alarm with a matching tempidx moves into acalarms with tempidx 0. Exit
            ' For is required because the loop removes from the collection it is iterating, which
            ' would otherwise throw on the next step.
            For Each alm As ctalarm In My.Settings.tempalarms.alarms
                If alm.tempidx = curralm.tempidx Then
                    My.Settings.acalarms.alarms.Remove(curralm)
                    alm.tempidx = 0
                    My.Settings.acalarms.alarms.Add(alm)
                    My.Settings.tempalarms.alarms.Remove(alm)
                    Exit For
                End If
            Next
        End If
        ' Clearing the snooze state here means the next snooze starts fresh from a new clone.
        curralm = Nothing
        snoozealm = Nothing
        snoozing = False
        lastsnooze = False
        'Stop the alarm music
        mplayer.Ctlcontrols.stop()
        mplayer.URL = Nothing

        'Reset buttons
        tsbalarmoff2.Enabled = False
        tsbsnooze.Enabled = False

        'Reset waketimer
        waketimerset = False
    End Sub

    ''' <summary>
    ''' Stops the sound and schedules the next ring snoozedur minutes from now. Only the first
    ''' snooze clones the alarm and reads its repeat count. With snoozerep 3, the presses leave 2,
    ''' then 1, then set lastsnooze.
    ''' </summary>
    Private Sub tsbsnooze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbsnooze.Click
        If curralm.autovol Or IsNothing(curralm.autovol) Then
            volreturn()
        End If
        mplayer.Ctlcontrols.stop()
        mplayer.URL = Nothing
        acalarmsounding = False

        If Not snoozing Then
            snoozealm = curralm.Clone()
            Console.WriteLine(curralm.snoozedur)
            Console.WriteLine(curralm.time)
            snoozerep = snoozealm.snoozerep
        End If
        snoozing = True
        If snoozerep = 1 Then
            lastsnooze = True
        Else
            snoozerep -= 1
        End If
        snoozealm.newsnoozetime = Now.AddMinutes(snoozealm.snoozedur)
        tsbsnooze.Enabled = False

        'Reset waketimer
        waketimerset = False
    End Sub

    ''' <summary>
    ''' Elapsed is read once so the label and status show the same value. The TimeSpan custom format
    ''' needs the escaped colons and dot. hh is the hours component only, so 25 hours displays as
    ''' 01.
    ''' </summary>
    Private Sub tmrsw1_Tick(sender As System.Object, e As System.EventArgs) Handles tmrstopwatch.Tick
        Dim tspan As TimeSpan = sw.Elapsed()

        If Not swpause Then
            lblswtime.Text = String.Format("{0:hh\:mm\:ss\.fff}", tspan)
            If (My.Settings.mode = "stopwatch") Then
                sbstatus.Text = "Stopwatch running"
            End If
        Else
            If (My.Settings.mode = "stopwatch") Then
                sbstatus.Text = "Paused. " + String.Format("{0:hh\:mm\:ss\.fff}", tspan)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts as a start/stop toggle; a pause-checked stopwatch counts as not running and is
    ''' restarted. Button styles other than 0 or 1 keep the current image. sw.Start resumes without
    ''' clearing, so time accumulates across stop and start until reset.
    ''' </summary>
    Private Sub tsbswstart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbswstart.Click
        If sw.IsRunning And Not tsbswpause.Checked Then
            swstop()
        Else
            'Change the image to match the button state
            Select Case My.Settings.buttonstyle
                Case 0
                    tsbswstart.Image = My.Resources.stop_s
                Case 1
                    tsbswstart.Image = My.Resources.stop_r
            End Select
            tsbswpause.Checked = False
            tsbswpause.Enabled = True
            tsbswreset.Enabled = False
            swpause = False
            sw.Start()
            tmrstopwatch.Start()
        End If
    End Sub

    ''' <summary>
    ''' Split number shown in the second column; it restarts at 1 whenever swsplit is not running.
    ''' </summary>
    Dim c As Integer
    'c = split counter

    Private Sub tsbswpause_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbswpause.Click
        If sw.IsRunning Then
            If swsplit.IsRunning Then
                c += 1
                Dim mylvit As New ListViewItem
                mylvit.Text = ""
                mylvit.SubItems.Add(c.ToString)
                mylvit.SubItems.Add(String.Format("{0:hh\:mm\:ss\.fff}", swsplit.Elapsed()))
                mylvit.SubItems.Add(String.Format("{0:hh\:mm\:ss\.fff}", sw.Elapsed()))
                frmswsplit.lvsplit.Items.Add(mylvit)
                If Not frmswsplit.Visible Then frmswsplit.Show()
                swsplit.Restart()
            Else
                c = 1
                Dim mylvit As New ListViewItem
                mylvit.Text = ""
                mylvit.SubItems.Add(c.ToString)
                mylvit.SubItems.Add(String.Format("{0:hh\:mm\:ss\.fff}", sw.Elapsed()))
                mylvit.SubItems.Add(String.Format("{0:hh\:mm\:ss\.fff}", sw.Elapsed()))
                frmswsplit.lvsplit.Items.Add(mylvit)
                If Not frmswsplit.Visible Then frmswsplit.Show()
                swsplit.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The final split is taken with PerformClick before sw.Stop, because tsbswpause_Click records
    ''' nothing once sw is no longer running.
    ''' </summary>
    Private Sub swstop()
        'Change image to match the state of the button
        Select Case My.Settings.buttonstyle
            Case 0
                tsbswstart.Image = My.Resources.start_s
            Case 1
                tsbswstart.Image = My.Resources.start_r
        End Select
        tmrstopwatch.Stop()
        If swsplit.IsRunning Then
            tsbswpause.PerformClick()
            swsplit.Stop()
        End If
        sw.Stop()
        Dim syle As TimeSpan = sw.Elapsed()
        lblswtime.Text = String.Format("{0:hh\:mm\:ss\.fff}", syle)
        sbstatus.Text = "Stopwatch stopped"
        tsbswreset.Enabled = True
        tsbswpause.Enabled = False
    End Sub

    ''' <summary>
    ''' Clears both stopwatches and the split list. Reset stays disabled until the next stop
    ''' re-enables it.
    ''' </summary>
    Private Sub tsbswreset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbswreset.Click
        sw.Reset()
        swsplit.Stop()
        swsplit.Reset()
        lblswtime.Text = "00:00:00.000"
        frmswsplit.lvsplit.Items.Clear()
        sbstatus.Text = "Idle"
        tsbswreset.Enabled = False
    End Sub

#End Region

#Region " Status bar "

    ''' <summary>
    ''' Owner-draws the sbmode panel: a black "Mode:" label, then the mode value underlined in blue,
    ''' offset by the measured width of "Mode: " including its trailing space. Any drawing exception
    ''' is shown in a message box.
    ''' </summary>
    Private Sub sb_DrawItem(sender As Object, sbdevent As StatusBarDrawItemEventArgs) Handles sb.DrawItem
        If sbdevent.Panel.Name = "sbmode" Then
            Try
                Using sf As New StringFormat(), ulfont As New Font(sb.Font.Name, sb.Font.Size, FontStyle.Underline)
                    sf.Alignment = StringAlignment.Near
                    sf.LineAlignment = StringAlignment.Near

                    'Draw the label
                    sbdevent.Graphics.DrawString("Mode:", Me.sb.Font, Brushes.Black, sbdevent.Bounds, sf)
                    Dim lblwidth As Single
                    lblwidth = sbdevent.Graphics.MeasureString("Mode: ", sb.Font).Width
                    sbdevent.Graphics.DrawString(mode, ulfont, Brushes.Blue, New RectangleF(sbdevent.Bounds.X + lblwidth, sbdevent.Bounds.Y, sbdevent.Graphics.MeasureString(sbmode.Text, sb.Font).Width, sbdevent.Bounds.Height), sf)
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The hand cursor covers the rightmost Panels(1).Width pixels: with a 400-pixel bar and a
    ''' 120-pixel panel, it shows for X above 280.
    ''' </summary>
    Private Sub sb_MouseMove(sender As Object, e As MouseEventArgs) Handles sb.MouseMove
        If e.X > sb.Size.Width - sb.Panels(1).Width Then
            Me.sb.Cursor = Cursors.Hand
        Else
            Me.sb.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' The mode menu opens at the click point, given in status bar coordinates.
    ''' </summary>
    Private Sub sb_PanelClick(sender As Object, e As StatusBarPanelClickEventArgs) Handles sb.PanelClick
        If e.StatusBarPanel.Name = "sbmode" Then
            sbmodemenu.Show(sb, New Point(e.X, e.Y))
        End If
    End Sub

#End Region

End Class
