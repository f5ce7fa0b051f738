' Event handlers for the main timer window: silencing a finished countdown or count-up, keeping
' countdown presets in the menu and in user settings, dismissing or snoozing alarm-clock alarms,
' running a stopwatch with lap splits, and the status bar and tray icon. The handlers share
' form-level state rather than passing values. The flags alarmsounding and acalarmsounding, the
' alarm objects curralm and snoozealm, the snooze counter snoozerep, the stopwatches sw and
' swsplit, and the lap counter b are read and changed across several handlers. Button enabling
' encodes the allowed order: the stopwatch reset is only enabled after a stop, and the lap button
' only while timing.
Imports System.Math
Imports System.Timers
Imports System.Globalization
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports System.Threading

Partial Public Class ctimermain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles two cases in turn. A running count-up is zeroed and its timer stopped. A sounding
    ''' countdown alarm restores the idle interface and may start the next run.
    ''' </summary>
    Private Sub tsbalarmoff_Click(sender As Object, e As EventArgs) Handles tsbalarmoff.Click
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
            ' Stop and Dispose both run, so the count-up timer object is released, not just
            ' paused.
            tmrcountup.Dispose()
        End If

        ' Everything below runs only while a countdown alarm is flagged as sounding, so a second
        ' click does nothing.
        If alarmsounding Then
            tsbstart.Enabled = True

            With visualization
                If .Visible Then
                    .fixratio()
                    If Not .BorderlessToolStripMenuItem.Checked Then
                        .piccircle.BackColor = My.Settings.picbackcolor
                    End If
                End If
            End With

            ' Any exception from the taskbar API is discarded, so a taskbar failure cannot stop
            ' the rest of the reset.
            Try
                If TaskbarManager.IsPlatformSupported Then
                    TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, Me.Handle)
                End If
            Catch ex As Exception

            End Try

            ' Power saving is turned back on only when the preventhibernate setting is enabled.
            If My.Settings.preventhibernate Then
                PowerManager.PowerSaveOn()
            End If

            alarmsounding = False
            pbct.Value = 0 'reset the value for next run

            If My.Settings.mode = "countdown" Then
                sbstatus.Text = "Idle"
            End If

            mplayer.Ctlcontrols.stop()
            mplayer.URL = Nothing

            If My.Settings.autovol Then
                volreturn()
            End If

            ' The time inputs and menus are unlocked only when the timer is not paused.
            If Not paused Then
                ctudsec.ReadOnly = False
                ctudmin.ReadOnly = False
                ctudhour.ReadOnly = False


                ' Count is used as a Boolean here, so any nonzero count enables the presets menu.
                If mnupresets.DropDownItems.Count Then
                    mnupresets.Enabled = True
                End If

                mnupref.Enabled = True
            End If

            ' Auto-restart reloads the saved duration. Days are folded into the hour box, so 1 day
            ' 2 hours becomes 26. The old cdtimer is disposed before cdgo starts a new run from
            ' prog 0.
            If My.Settings.autorestart And My.Settings.autorestartbutton Then
                ctudsec.Value = restarttime.Seconds
                ctudmin.Value = restarttime.Minutes
                ctudhour.Value = restarttime.Hours + (restarttime.Days * 24)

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
    ''' Drops TopMost so the modal About box can appear above the form. Afterward, the visualization
    ''' follows its own menu check. The main form follows the ontop setting, or stays on top while
    ''' fullscreen is visible.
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
    ''' The preset text doubles as the item key, so duplicates are detected by exact string match. A
    ''' duplicate is only reported when the user saved it by click.
    ''' </summary>
    Private Sub addpresets(ByVal time As String, Optional ByVal fromclick As Boolean = False)
        With mnupresets.DropDownItems
            If Not .ContainsKey(time) Then
                Dim mnupreset As New ToolStripMenuItem(time, Nothing, New EventHandler(AddressOf loadpreset))
                ' Newest presets go to the top of the menu, which is why the freshly inserted item
                ' is addressed as Item(0) below.
                .Insert(0, mnupreset)
                AddHandler .Item(0).MouseUp, New System.Windows.Forms.MouseEventHandler(AddressOf preset_mouseup)
                .Item(0).Name = time
                .Item(0).ToolTipText = "Left-click to load. Right-click to delete."
                ' The menu is capped at 20 presets. Adding a 21st drops the bottom, oldest entry.
                If .Count > 20 Then
                    .RemoveAt(.Count - 1)
                End If
                mnupresets.Enabled = True

                If fromclick Then
                    'adds in safeguarding in case the array hasn't been initialized
                    If My.Settings.timepresets Is Nothing Then
                        My.Settings.timepresets = New Specialized.StringCollection
                    End If

                    'deferred creation of presets list for the settings to eliminate redundencies from accumulating
                    With My.Settings.timepresets
                        ' The settings list is rebuilt from the menu in display order instead of
                        ' appended to. This keeps it identical to the menu, including the 20-item
                        ' cap.
                        .Clear()

                        For Each mnuitem As ToolStripMenuItem In mnupresets.DropDownItems
                            .Add(mnuitem.Text)
                        Next
                    End With

                    My.Settings.Save()

                    MsgBox("""" & time & """ was successfully saved as a countdown timer preset. (Note: To delete saved presets, right-click them in the menu.)", MsgBoxStyle.Information, "Success")
                End If
            Else
                If fromclick Then
                    MsgBox("Preset with that time was already added.", MsgBoxStyle.Exclamation, "Duplicate")
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Expects text shaped as "h:m:s". For example, "1:30:05" splits into 1, 30 and 5, which are
    ''' converted implicitly into the hour, minute and second boxes.
    ''' </summary>
    Private Sub loadpreset(ByVal sender As Object, ByVal e As EventArgs)
        Dim timearr() As String = Split(CType(sender, ToolStripMenuItem).Text, ":")
        ctudhour.Value = timearr(0)
        ctudmin.Value = timearr(1)
        ctudsec.Value = timearr(2)
    End Sub

    ''' <summary>
    ''' A right-click deletes a preset after confirmation. The settings collection is rebuilt in
    ''' memory here and written to disk by a later My.Settings.Save, such as the one on exit.
    ''' </summary>
    Private Sub preset_mouseup(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The dropdown is closed first so the confirmation box is not hidden behind the open
            ' menu.
            tsbpref.HideDropDown()
            Dim c As MsgBoxResult = MsgBox("Delete the selected preset?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete")

            If c = MsgBoxResult.Yes Then
                mnupresets.DropDownItems.Remove(CType(sender, ToolStripMenuItem))

                If My.Settings.timepresets Is Nothing Then
                    My.Settings.timepresets = New Specialized.StringCollection
                End If

                With My.Settings.timepresets
                    .Clear()

                    If mnupresets.DropDownItems.Count Then
                        For Each mnuitem As ToolStripMenuItem In mnupresets.DropDownItems
                            .Add(mnuitem.Text)
                        Next
                    End If
                End With
            End If
        End If

        ' Runs for any mouse button, so the presets menu is disabled whenever the last preset is
        ' gone.
        If mnupresets.DropDownItems.Count = 0 Then
            mnupresets.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Restores the window from the tray. It is forced on top again when the fullscreen view is
    ''' showing.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click
        WindowState = FormWindowState.Normal
        Show()
        Activate()
        If fullscreen.Visible Then
            TopMost = True
        End If
    End Sub

    ''' <summary>
    ''' The window location is saved only while the form is visible, so a hidden, tray-only state
    ''' does not overwrite it. The tray icon is hidden before End, because End terminates the
    ''' process at once without normal form closing.
    ''' </summary>
    Private Sub ExitToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles traymnuexit.Click
        If Not IsNothing(cdtimer) Then
            cdtimer.Dispose()
        End If

        If My.Settings.preventhibernate Then
            PowerManager.PowerSaveOn()
        End If

        If Me.Visible Then
            My.Settings.windowloc = Me.Location
        End If

        tmralarmclock.Dispose()
        tmralarmclock2.Dispose()
        tmrstopwatch.Dispose()

        My.Settings.visual = visualization.Visible
        My.Settings.Save()
        tray.Visible = False

        End
    End Sub

    ''' <summary>
    ''' Shows the current time using the user's culture short-time pattern.
    ''' </summary>
    Private Sub tmralarmclock_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmralarmclock.Tick
        lblcurrtime.Text = Format(Now, CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern)
    End Sub

    ''' <summary>
    ''' Gives a dropdown radio-button behaviour: only checked_item ends up checked. Non-menu items
    ''' such as separators are skipped.
    ''' </summary>
    Private Sub CheckMenuItem(ByVal mnu As ToolStripMenuItem, ByVal checked_item As ToolStripMenuItem)
        For Each item As ToolStripItem In mnu.DropDownItems
            If TypeOf item Is ToolStripMenuItem Then
                Dim mnu_item As ToolStripMenuItem = DirectCast(item, ToolStripMenuItem)
                mnu_item.Checked = (mnu_item Is checked_item)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Dismisses a sounding alarm-clock alarm. A non-repeating alarm is removed from the saved
    ''' list.
    ''' </summary>
    Private Sub tsbalarmoff2_Click(sender As Object, e As EventArgs) Handles tsbalarmoff2.Click
        acalarmsounding = False

        ' A missing autovol value is treated like True, so the volume is restored.
        If curralm.autovol Or IsNothing(curralm.autovol) Then
            volreturn()
        End If

        If Not curralm.repeat Then
            My.Settings.acalarms.alarms.Remove(curralm)
        End If

        ' A positive tempidx marks a temporary alarm. The stored alarm with the same tempidx is
        ' moved back from tempalarms into acalarms, with its index cleared. The loop exits right
        ' after the swap, because the collection being enumerated has just been changed.
        If curralm.tempidx > 0 Then
            For Each tmp As ctalarm In My.Settings.tempalarms.alarms
                If tmp.tempidx = curralm.tempidx Then
                    My.Settings.acalarms.alarms.Remove(curralm)
                    tmp.tempidx = 0
                    My.Settings.acalarms.alarms.Add(tmp)
                    My.Settings.tempalarms.alarms.Remove(tmp)
                    Exit For
                End If
            Next tmp
        End If

        ' All alarm and snooze state is cleared, so the next alarm starts fresh.
        curralm = Nothing
        snoozealm = Nothing
        snoozing = False
        lastsnooze = False
        mplayer.Ctlcontrols.stop()
        mplayer.URL = Nothing
        tsbalarmoff2.Enabled = False
        tsbsnooze.Enabled = False
        waketimerset = False
    End Sub

    ''' <summary>
    ''' Only the first snooze clones curralm and seeds snoozerep from it. Later snoozes reuse that
    ''' clone and keep counting down.
    ''' </summary>
    Private Sub tsbsnooze_Click(sender As Object, e As EventArgs) Handles tsbsnooze.Click
        If curralm.autovol Or IsNothing(curralm.autovol) Then
            volreturn()
        End If

        mplayer.Ctlcontrols.stop()
        mplayer.URL = Nothing
        acalarmsounding = False

        If Not snoozing Then
            snoozealm = curralm.Clone
            Console.WriteLine(curralm.snoozedur)
            Console.WriteLine(curralm.time)
            snoozerep = snoozealm.snoozerep
        End If

        snoozing = True

        ' With snoozerep 3, the first press leaves 2 and the second leaves 1. The third press sets
        ' lastsnooze instead of decrementing.
        If snoozerep = 1 Then
            lastsnooze = True
        Else
            snoozerep -= 1
        End If

        ' The next ring time is measured from the press, not the original alarm. For example,
        ' pressing at 10:00 with snoozedur 5 gives 10:05.
        snoozealm.newsnoozetime = Now.AddMinutes(snoozealm.snoozedur)
        tsbsnooze.Enabled = False
        waketimerset = False
    End Sub

    ''' <summary>
    ''' Elapsed is read on every tick. When paused, the big label stays frozen and only the status
    ''' text shows the elapsed time.
    ''' </summary>
    Private Sub tmrsw1_Tick(sender As Object, e As EventArgs) Handles tmrstopwatch.Tick
        Dim tspan As TimeSpan

        tspan = sw.Elapsed

        If Not swpause Then
            ' The hh specifier shows the TimeSpan hours component, so 25 hours of elapsed time
            ' displays as 01:00:00.000.
            lblswtime.Text = String.Format("{0:hh\:mm\:ss\.fff}", tspan)

            If My.Settings.mode = "stopwatch" Then
                sbstatus.Text = "Stopwatch running"
            End If
        Else
            If My.Settings.mode = "stopwatch" Then
                sbstatus.Text = "Paused. " & String.Format("{0:hh\:mm\:ss\.fff}", tspan)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Acts as a toggle: a running, unpaused stopwatch is stopped, and anything else starts or
    ''' resumes. Button styles other than 0 or 1 leave the image unchanged.
    ''' </summary>
    Private Sub tsbswstart_Click(sender As Object, e As EventArgs) Handles tsbswstart.Click
        If sw.IsRunning And Not tsbswpause.Checked Then
            swstop()
        Else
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
    ''' Despite its name, this button records laps. The first lap uses the total elapsed time and
    ''' starts swsplit. Each later lap uses swsplit, then restarts it. With laps at 10s and 25s, the
    ''' rows read 10s/10s and 15s/25s.
    ''' </summary>
    Private Sub tsbswpause_Click(sender As Object, e As EventArgs) Handles tsbswpause.Click
        If sw.IsRunning Then
            'pause swsplit (lap time) timer if running, otherwise, run it
            If swsplit.IsRunning Then

                b += 1
                Dim lvitem As New ListViewItem

                lvitem.Text = ""
                lvitem.SubItems.Add(b.ToString)
                lvitem.SubItems.Add(String.Format("{0:hh\:mm\:ss\.fff}", swsplit.Elapsed))
                lvitem.SubItems.Add(String.Format("{0:hh\:mm\:ss\.fff}", sw.Elapsed))
                frmswsplit.lvsplit.Items.Add(lvitem)

                If Not frmswsplit.Visible Then
                    frmswsplit.Show()
                End If

                swsplit.Restart()
            Else
                b = 1
                Dim lvitem As New ListViewItem

                lvitem.Text = ""
                lvitem.SubItems.Add(b.ToString)
                lvitem.SubItems.Add(String.Format("{0:hh\:mm\:ss\.fff}", sw.Elapsed))
                lvitem.SubItems.Add(String.Format("{0:hh\:mm\:ss\.fff}", sw.Elapsed))
                frmswsplit.lvsplit.Items.Add(lvitem)

                If Not frmswsplit.Visible Then
                    frmswsplit.Show()
                End If

                swsplit.Start()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The final lap is recorded via PerformClick while sw is still running and the lap button
    ''' still enabled. After sw.Stop or the disable below, the click would record nothing.
    ''' </summary>
    Private Sub swstop()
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

        Dim tspan As TimeSpan
        tspan = sw.Elapsed
        lblswtime.Text = String.Format("{0:hh\:mm\:ss\.fff}", tspan)
        sbstatus.Text = "Stopwatch stopped"
        tsbswreset.Enabled = True
        tsbswpause.Enabled = False
    End Sub

    ''' <summary>
    ''' Clears both stopwatches and the lap list. This button is only enabled after a stop.
    ''' </summary>
    Private Sub tsbswreset_Click(sender As Object, e As EventArgs) Handles tsbswreset.Click
        sw.Reset()
        swsplit.Stop()
        swsplit.Reset()

        lblswtime.Text = "00:00:00.000"
        frmswsplit.lvsplit.Items.Clear()
        sbstatus.Text = "Idle"
        tsbswreset.Enabled = False
    End Sub

    ''' <summary>
    ''' Owner-draws the mode panel as "Mode:" in black, then the current mode in underlined blue.
    ''' The mode text starts at the measured width of "Mode: ", so it reads like a link.
    ''' </summary>
    Private Sub sb_DrawItem(sender As Object, sbdevent As Windows.Forms.StatusBarDrawItemEventArgs) Handles sb.DrawItem
        If sbdevent.Panel.Name = "sbmode" Then
            Try
                Using s As New StringFormat
                    s.Alignment = StringAlignment.Near
                    s.LineAlignment = StringAlignment.Near
                    sbdevent.Graphics.DrawString("Mode:", sb.Font, Brushes.Black, sbdevent.Bounds, s)

                    Dim temp_mode As String = mode
                    Dim start_draw As Single
                    start_draw = sbdevent.Graphics.MeasureString("Mode: ", sb.Font).Width
                    Using f As New Font(sb.Font.Name, sb.Font.Size, FontStyle.Underline)
                        sbdevent.Graphics.DrawString(temp_mode, f, Brushes.Blue, New RectangleF(sbdevent.Bounds.X + start_draw, sbdevent.Bounds.Y, sbdevent.Graphics.MeasureString(sbmode.Text, sb.Font).Width, sbdevent.Bounds.Height), s)
                    End Using
                End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The hand cursor shows over the rightmost strip the width of Panels(1). For example, with a
    ''' 300-pixel bar and a 100-pixel panel, it shows when X is greater than 200.
    ''' </summary>
    Private Sub sb_MouseMove(sender As Object, e As MouseEventArgs) Handles sb.MouseMove
        If e.X > sb.Size.Width - sb.Panels(1).Width Then
            sb.Cursor = Cursors.Hand
        Else
            sb.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Clicking the mode panel opens the mode menu at the click point.
    ''' </summary>
    Private Sub sb_PanelClick(sender As Object, e As StatusBarPanelClickEventArgs) Handles sb.PanelClick
        If e.StatusBarPanel.Name = "sbmode" Then
            sbmodemenu.Show(sb, New Point(e.X, e.Y))
        End If
    End Sub

    ''' <summary>
    ''' Does the same as the tray Open menu item.
    ''' </summary>
    Private Sub tray_DoubleClick(sender As Object, e As EventArgs) Handles tray.DoubleClick
        WindowState = FormWindowState.Normal
        Show()
        Activate()
        If fullscreen.Visible Then
            TopMost = True
        End If
    End Sub

    Private Sub tray_MouseDoubleClick(sender As Object, e As Windows.Forms.MouseEventArgs) Handles tray.MouseDoubleClick

    End Sub
End Class
