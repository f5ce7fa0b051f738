' Code-behind for the timer form, covering several jobs: ending a sounding countdown alarm,
' dismissing or snoozing an alarm-clock alarm, a stopwatch with split laps, countdown presets
' saved to settings, an owner-drawn mode panel in the status bar, and tray menu actions. Shared
' fields link these paths: alarmsounding gates both countdown shutdown routines, restarttime feeds
' the auto-restart that calls cdgo, snoozing, snoozerep and lastsnooze carry snooze progress
' between presses, and sw, swsplit and g move the stopwatch through start, split, stop and reset.
' The reset button is enabled only after swstop.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Xml.Serialization
Imports System.Threading
Imports System.Timers
Imports cooltimer.ctconst
Imports cooltimer.ctenum
Imports CoreAudioApi
Imports AxWMPLib
Imports WMPLib
Imports Microsoft.WindowsAPICodePack.Taskbar

Partial Public Class ctimermain
    Inherits System.Windows.Forms.Form

    Friend WithEvents tsbswstart As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbswpause As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbswreset As System.Windows.Forms.ToolStripButton
    Friend WithEvents sbmodemenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ctudsec As cooltimer.nud
    Friend WithEvents ctudmin As cooltimer.nud
    Friend WithEvents ctudhour As cooltimer.nud
    Friend WithEvents mplayer As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents tsbpref As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnupref As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnupresets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmralarmclock2 As System.Timers.Timer
    Friend WithEvents pbct As System.Windows.Forms.ProgressBar
    Friend WithEvents tmrautosilence As System.Timers.Timer
    Friend WithEvents tmrcountup As System.Windows.Forms.Timer

#Region "Variables: Countdown Timer"
    'Timer variables
    Private uh, um, us As Integer


    ''' <summary>
    ''' Cleared whenever an alarm-clock alarm is dismissed or snoozed.
    ''' </summary>
    Public waketimerset As Boolean
    ''' <summary>
    ''' True from the first snooze press until the alarm is dismissed; while True, later presses
    ''' reuse snoozealm instead of cloning again.
    ''' </summary>
    Private snoozing As Boolean
    ''' <summary>
    ''' Set once snoozerep has counted down to 1, marking the final snooze.
    ''' </summary>
    Private lastsnooze As Boolean

    'Prog bar variables
    Private prog As Integer

    'Sound/music variables
    Private acalarmsounding As Boolean
    ''' <summary>
    ''' Countdown length that auto-restart loads back into the spinners; days are folded into the
    ''' hour field when it is reloaded.
    ''' </summary>
    Private restarttime As TimeSpan

    ''' <summary>
    ''' Text drawn underlined after "Mode:" in the status bar's mode panel.
    ''' </summary>
    Public mode As String
    Private paused As Boolean
    Private alarmsounding As Boolean
#End Region

#Region "Variables: Stopwatch"

    ''' <summary>
    ''' Chooses what the stopwatch tick shows: the running time in the label when False, or a
    ''' "Paused." status message when True.
    ''' </summary>
    Private swpause As Boolean
    ''' <summary>
    ''' Number of the last split row. It is set back to 1 whenever a new split sequence starts.
    ''' </summary>
    Private g As Integer
#End Region

#Region "Variables: Countup Timer"
    ''' <summary>
    ''' Snoozes still allowed for the current alarm, copied from the cloned alarm on the first
    ''' press.
    ''' </summary>
    Private snoozerep As Integer
    ''' <summary>
    ''' Runs only while a countdown alarm is sounding, so extra calls do nothing. The steps match
    ''' the alarm half of tsbalarmoff_Click.
    ''' </summary>
    Private Sub aalmoff()
        'sub: turn the alarm off and return things that shouldn't be like that to norms
        If alarmsounding = True Then
            ' Clears the internal hour, minute and second counters so the next run starts from the
            ' spinner values.
            uh = 0
            um = 0
            us = 0

            tsbstart.Enabled = True

            'fixes the ratio
            With visualization
                If .Visible Then
                    .fixratio()
                    If .BorderlessToolStripMenuItem.Checked = False Then .piccircle.BackColor = My.Settings.picbackcolor
                End If
            End With

            ' Exceptions from the taskbar API are swallowed so the rest of the shutdown still
            ' runs.
            Try
                'Reset normal state
                If TaskbarManager.IsPlatformSupported Then
                    TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, Me.Handle)
                End If
            Catch ex As Exception
            End Try


            ' Lets the system sleep again once the alarm ends.
            If My.Settings.preventhibernate = True Then PowerManager.PowerSaveOn()
            alarmsounding = False

            'Updates the status
            pbct.Value = 0
            ' The status text is changed only in countdown mode, so another mode's status is left
            ' alone.
            If My.Settings.mode = "countdown" Then sbstatus.Text = "Idle"

            'Stops the alarm sound from playing
            mplayer.Ctlcontrols.stop()
            ' Unloads the media after stopping it, so the player keeps no alarm file queued.
            mplayer.URL = Nothing

            'Fix the volume back to normal
            If My.Settings.autovol = True Then volreturn()

            'If it wasn't paused, turn interface elements back on
            If paused = False Then
                ctudsec.ReadOnly = False
                ctudmin.ReadOnly = False
                ctudhour.ReadOnly = False
                ' The empty Then branch leaves an empty presets menu disabled; the menu is enabled
                ' only when it has items.
                If mnupresets.DropDownItems.Count = 0 Then Else mnupresets.Enabled = True
                mnupref.Enabled = True
            End If

            'Auto restart process
            If My.Settings.autorestart = True And My.Settings.autorestartbutton = True Then
                ' Example: a restarttime of 1 day 2:03:04 loads as hour 26, minute 3, second 4.
                ctudsec.Value = restarttime.Seconds
                ctudmin.Value = restarttime.Minutes
                ctudhour.Value = restarttime.Hours + restarttime.Days * 24
                prog = 0
                ' The old timer is disposed before cdgo runs again, and prog restarts at 0 so the
                ' progress bar starts over.
                cdtimer.Dispose()
                cdgo()
            End If

            ' Stops the auto-silence timer so it cannot fire against an alarm that is already off.
            If My.Settings.autosilence = True Then
                tmrautosilence.Stop()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles both count-up and countdown: first it stops a running count-up and zeroes its
    ''' display, then it ends a sounding countdown alarm.
    ''' </summary>
    Private Sub tsbalarmoff_Click(sender As Object, e As EventArgs) Handles tsbalarmoff.Click
        If tmrcountup.Enabled = True Then
            ' Puts back the normal digit colour, which the count-up may have changed.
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
        'sub: turn the alarm off and return things that shouldn't be like that to norms
        If alarmsounding = True Then
            tsbstart.Enabled = True

            'fixes the ratio
            With visualization
                If .Visible Then
                    .fixratio()
                    If .BorderlessToolStripMenuItem.Checked = False Then .piccircle.BackColor = My.Settings.picbackcolor
                End If
            End With

            Try
                'Reset normal state
                If TaskbarManager.IsPlatformSupported Then
                    TaskbarManager.Instance.SetProgressState(TaskbarProgressBarState.NoProgress, Me.Handle)
                End If
            Catch ex As Exception
            End Try

            If My.Settings.preventhibernate = True Then PowerManager.PowerSaveOn()
            alarmsounding = False

            'Updates the status
            pbct.Value = 0
            If My.Settings.mode = "countdown" Then sbstatus.Text = "Idle"

            'Stops the alarm sound from playing
            mplayer.Ctlcontrols.stop()
            mplayer.URL = Nothing

            'Fix the volume back to normal
            If My.Settings.autovol = True Then volreturn()

            'If it wasn't paused, turn interface elements back on
            If paused = False Then
                ctudsec.ReadOnly = False
                ctudmin.ReadOnly = False
                ctudhour.ReadOnly = False
                If mnupresets.DropDownItems.Count = 0 Then Else mnupresets.Enabled = True
                mnupref.Enabled = True
            End If

            'Auto restart process
            If My.Settings.autorestart = True And My.Settings.autorestartbutton = True Then
                ctudsec.Value = restarttime.Seconds
                ctudmin.Value = restarttime.Minutes
                ctudhour.Value = restarttime.Hours + restarttime.Days * 24
                'Disposes of the timer object and allows us to create a new one
                prog = 0
                cdtimer.Dispose()
                cdgo()
            End If

            If My.Settings.autosilence = True Then
                tmrautosilence.Stop()
            End If
        End If
    End Sub

    ''' <summary>
    ''' TopMost is dropped so the modal About box is not hidden behind this form. After the box
    ''' closes, the visualization takes its own menu setting again, and this form takes the saved
    ''' setting, or stays on top while fullscreen is showing.
    ''' </summary>
    Private Sub AboutToolStripMenuItem3_Click(sender As Object, e As EventArgs)
        'sub: displays the About box
        Me.TopMost = False
        AboutBox.StartPosition = FormStartPosition.CenterParent
        AboutBox.ShowDialog(Me)
        visualization.TopMost = visualization.mnuontop.Checked
        If fullscreen.Visible = False Then Me.TopMost = My.Settings.ontop Else Me.TopMost = True
    End Sub

    ''' <summary>
    ''' The time text is both the item's caption and its Name key, so ContainsKey finds duplicates.
    ''' New presets go in at the top of the menu. Only when fromclick is True are the settings saved
    ''' and messages shown.
    ''' </summary>
    Private Sub addpresets(ByVal time As String, Optional fromclick As Boolean = False)
        Dim toolstrip As ToolStripItemCollection = mnupresets.DropDownItems

        If toolstrip.ContainsKey(time) = False Then

            Dim tsi As New ToolStripMenuItem(time, Nothing, AddressOf loadpreset)

            toolstrip.Insert(0, tsi)
            AddHandler toolstrip.Item(0).MouseUp, AddressOf preset_mouseup
            toolstrip.Item(0).Name = time
            toolstrip.Item(0).ToolTipText = "Left-click to load. Right-click to delete."

            ' Keeps at most 20 presets: adding a 21st removes the bottom, oldest item.
            If toolstrip.Count > 20 Then
                toolstrip.RemoveAt(toolstrip.Count - 1)
            End If
            mnupresets.Enabled = True

            'Save to application settings
            If fromclick = True Then
                Dim col As Specialized.StringCollection
                If My.Settings.timepresets Is Nothing Then
                    My.Settings.timepresets = New Specialized.StringCollection
                End If
                col = My.Settings.timepresets
                ' The stored list is cleared and rebuilt in menu order, newest first, so it
                ' mirrors the menu exactly.
                col.Clear()

                For Each tsmenu As ToolStripMenuItem In mnupresets.DropDownItems
                    col.Add(tsmenu.Text)
                Next

                ' Only drops the local reference; the settings object still holds the collection.
                col = Nothing

                My.Settings.Save()

                MsgBox("""" & time & """ was successfully saved as a countdown timer preset. (Note: To delete saved presets, right-click them in the menu.)", vbInformation, "Success")
            End If
        Else
            If fromclick = True Then MsgBox("Preset with that time was already added.", vbExclamation, "Duplicate")
        End If


    End Sub

    ''' <summary>
    ''' Expects text of the form hours:minutes:seconds. Example: "1:30:00" splits into 1, 30 and 0,
    ''' and the strings are converted implicitly when assigned to the spinners. Text with fewer than
    ''' three parts would fail on the index.
    ''' </summary>
    Private Sub loadpreset(sender As Object, e As EventArgs)

        Dim temp() As String = Split(CType(sender, ToolStripMenuItem).Text, ":")
        ctudhour.Value = temp(0)
        ctudmin.Value = temp(1)
        ctudsec.Value = temp(2)

    End Sub

    ''' <summary>
    ''' A right-click asks before deleting the preset, then rebuilds the stored list from the items
    ''' that remain.
    ''' </summary>
    Private Sub preset_mouseup(sender As Object, e As MouseEventArgs)

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' The drop-down is closed first so the confirmation box is not covered by the open
            ' menu.
            tsbpref.HideDropDown()
            If MsgBox("Delete the selected preset?", vbQuestion + vbYesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                mnupresets.DropDownItems.Remove(CType(sender, ToolStripMenuItem))

                Dim col As Specialized.StringCollection
                If My.Settings.timepresets Is Nothing Then
                    My.Settings.timepresets = New Specialized.StringCollection
                End If
                col = My.Settings.timepresets
                col.Clear()

                If mnupresets.DropDownItems.Count <> 0 Then
                    For Each tsmenu As ToolStripMenuItem In mnupresets.DropDownItems
                        col.Add(tsmenu.Text)
                    Next
                End If

                col = Nothing
            End If
        End If

        ' Runs for any mouse button, so the menu is disabled as soon as it is empty.
        If mnupresets.DropDownItems.Count = 0 Then mnupresets.Enabled = False

    End Sub

    ''' <summary>
    ''' Brings the form back from the tray or minimized state and gives it focus.
    ''' </summary>
    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click

        Me.WindowState = FormWindowState.Normal
        Me.Show()
        Me.Activate()
        ' Because of how the expression is grouped, this tests (Visible = True) = True, which is
        ' simply fullscreen.Visible.
        If fullscreen.Visible = True = True Then Me.TopMost = True

    End Sub

    ''' <summary>
    ''' Releases the timers, lets the system sleep again, and saves the window position (only if the
    ''' form is visible) and the visualization state. It then shows a closing dialog, and End stops
    ''' the process.
    ''' </summary>
    Private Sub ExitToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles traymnuexit.Click

        If Not IsNothing(cdtimer) Then cdtimer.Dispose()

        If My.Settings.preventhibernate = True Then PowerManager.PowerSaveOn()

        If Me.Visible = True Then My.Settings.windowloc = Me.Location

        tmralarmclock.Dispose()
        tmralarmclock2.Dispose()

        tmrstopwatch.Dispose()

        My.Settings.visual = visualization.Visible
        My.Settings.Save()

        ' The tray icon is hidden before End, so no icon is left in the notification area.
        tray.Visible = False

        ctddlg.Text = "Try Cool Timer Deluxe"
        ctddlg.lblmsg.Text = "Enjoy a robust, full-featured time management solution with Cool Timer Deluxe."
        ctddlg.ShowDialog(Me)

        End

    End Sub

    Private Sub tmralarmclock_Tick(sender As Object, e As EventArgs) Handles tmralarmclock.Tick
        ' Shows the clock in the current culture's short time pattern, so it is 12- or 24-hour as
        ' the system is set.
        lblcurrtime.Text = Format(Now(), System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern)

    End Sub

    ''' <summary>
    ''' Gives radio-style checking: only checked_item stays checked. Entries that are not menu
    ''' items, such as separators, are skipped.
    ''' </summary>
    Private Sub CheckMenuItem(ByVal mnu As ToolStripMenuItem, ByVal checked_item As ToolStripMenuItem)

        ' Check the indicated item, uncheck the others.
        For Each itm As ToolStripItem In mnu.DropDownItems
            If TypeOf itm Is ToolStripMenuItem Then
                Dim mnu_itm As ToolStripMenuItem = DirectCast(itm, ToolStripMenuItem)
                mnu_itm.Checked = (mnu_itm Is checked_item)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Dismisses the current alarm-clock alarm. Volume is restored when autovol is True or unset,
    ''' and a non-repeating alarm is removed from the active list.
    ''' </summary>
    Private Sub tsbalarmoff2_Click(sender As Object, e As EventArgs) Handles tsbalarmoff2.Click
        ' Under Mono a key's PerformClick reaches a disabled button too.
        If Not tsbalarmoff2.Enabled Then Exit Sub
        acalarmsounding = False
        If curralm.autovol = True Or IsNothing(curralm.autovol) = True Then volreturn()
        If curralm.repeat = False Then My.Settings.acalarms.alarms.Remove(curralm)

        ' A temporary entry with a matching tempidx takes the place of the current alarm in the
        ' active list; its index is set back to 0 and it is removed from the temporary list.
        If curralm.tempidx > 0 Then
            For Each al As ctalarm In My.Settings.tempalarms.alarms
                If al.tempidx = curralm.tempidx Then
                    My.Settings.acalarms.alarms.Remove(curralm)
                    al.tempidx = 0
                    My.Settings.acalarms.alarms.Add(al)
                    My.Settings.tempalarms.alarms.Remove(al)

                    ' Leaving the loop at once is required, because the loop's collection was just
                    ' changed and continuing the For Each would throw.
                    Exit For
                End If
            Next
        End If

        ' Clears the current alarm and all snooze state so the next alarm starts fresh.
        curralm = Nothing

        snoozealm = Nothing
        snoozing = False
        lastsnooze = False

        'Stops the sound currently playing
        mplayer.Ctlcontrols.stop()
        mplayer.URL = Nothing

        tsbalarmoff2.Enabled = False
        tsbsnooze.Enabled = False

        waketimerset = False

    End Sub

    ''' <summary>
    ''' The first press clones the current alarm and reads its snooze allowance; later presses reuse
    ''' that clone.
    ''' </summary>
    Private Sub tsbsnooze_Click(sender As Object, e As EventArgs) Handles tsbsnooze.Click
        If Not tsbsnooze.Enabled Then Exit Sub
        If curralm.autovol = True Or IsNothing(curralm.autovol) = True Then volreturn()

        mplayer.Ctlcontrols.stop()
        mplayer.URL = Nothing

        acalarmsounding = False

        If snoozing = False Then
            snoozealm = curralm.Clone
            Console.WriteLine(curralm.snoozedur)
            Console.WriteLine(curralm.time)
            snoozerep = snoozealm.snoozerep

        End If
        snoozing = True

        ' snoozerep counts down and the press that finds it at 1 sets lastsnooze. Example: with 3,
        ' the presses leave 2, then 1, and the third press sets lastsnooze.
        If snoozerep = 1 Then
            lastsnooze = True
        Else
            snoozerep -= 1
        End If

        ' The next ring time is now plus the snooze length in minutes; for example, 5 means five
        ' minutes from this press.
        snoozealm.newsnoozetime = Now.AddMinutes(snoozealm.snoozedur)

        ' The snooze button stays disabled until it is turned on again.
        tsbsnooze.Enabled = False

        waketimerset = False

    End Sub

    ''' <summary>
    ''' The custom TimeSpan format needs escaped separators. "hh" is only the hours part, so 25
    ''' elapsed hours shows as 01.
    ''' </summary>
    Private Sub tmrsw1_Tick(sender As Object, e As EventArgs) Handles tmrstopwatch.Tick
        Dim elaptime As TimeSpan = sw.Elapsed

        If swpause = False Then
            lblswtime.Text = String.Format("{0:hh\:mm\:ss\.fff}", elaptime)
            If My.Settings.mode = "stopwatch" Then sbstatus.Text = "Stopwatch running"
        Else
            If My.Settings.mode = "stopwatch" Then sbstatus.Text = "Paused. " & String.Format("{0:hh\:mm\:ss\.fff}", elaptime)
        End If
    End Sub

    ''' <summary>
    ''' One button both starts and stops: if the stopwatch is running and not paused, it stops.
    ''' Otherwise the start image changes to stop for the current theme, and the tick timer begins
    ''' updating the label.
    ''' </summary>
    Private Sub tsbswstart_Click(sender As Object, e As EventArgs) Handles tsbswstart.Click
        If sw.IsRunning = True And tsbswpause.Checked = False Then
            swstop()
            Exit Sub
        Else

            Select Case My.Settings.buttonstyle
                Case theme.slate
                    tsbswstart.Image = My.Resources.stop_s
                Case theme.roseate
                    tsbswstart.Image = My.Resources.stop_r
            End Select

            tsbswpause.Checked = False
            tsbswpause.Enabled = True
            ' Reset stays unavailable while the stopwatch runs; swstop enables it.
            tsbswreset.Enabled = False
            swpause = False
            sw.Start()
            tmrstopwatch.Start()
        End If


    End Sub

    ''' <summary>
    ''' Records a split, and only while the stopwatch runs. Example: splits at 10 s and 25 s give
    ''' rows (1, 00:00:10.000, 00:00:10.000) and (2, 00:00:15.000, 00:00:25.000). The lap column
    ''' comes from swsplit and the total column from sw.
    ''' </summary>
    Private Sub tsbswpause_Click(sender As Object, e As EventArgs) Handles tsbswpause.Click

        If sw.IsRunning = True Then
            If swsplit.IsRunning = True Then
                g = g + 1
                Dim item As New ListViewItem
                item.Text = ""
                item.SubItems.Add(g.ToString)
                item.SubItems.Add(String.Format("{0:hh\:mm\:ss\.fff}", swsplit.Elapsed))
                item.SubItems.Add(String.Format("{0:hh\:mm\:ss\.fff}", sw.Elapsed))
                frmswsplit.lvsplit.Items.Add(item)
                If frmswsplit.Visible = False Then
                    frmswsplit.Show()
                End If
                swsplit.Restart()
            Else
                ' On the first split swsplit is not yet running, so the total elapsed time also
                ' serves as the first lap.
                g = 1
                Dim item As New ListViewItem
                item.Text = ""
                item.SubItems.Add(g.ToString)
                item.SubItems.Add(String.Format("{0:hh\:mm\:ss\.fff}", sw.Elapsed))
                item.SubItems.Add(String.Format("{0:hh\:mm\:ss\.fff}", sw.Elapsed))
                frmswsplit.lvsplit.Items.Add(item)
                If frmswsplit.Visible = False Then
                    frmswsplit.Show()
                End If
                swsplit.Start()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stops the tick timer before the stopwatch so the label is not overwritten after the final
    ''' value is written.
    ''' </summary>
    Private Sub swstop()

        Select Case My.Settings.buttonstyle
            Case theme.slate
                tsbswstart.Image = My.Resources.start_s
            Case theme.roseate
                tsbswstart.Image = My.Resources.start_r
        End Select

        tmrstopwatch.Stop()
        If swsplit.IsRunning = True Then
            ' Records a last split before the split timer stops; the pause button is still enabled
            ' at this point, so PerformClick reaches it.
            tsbswpause.PerformClick()
            swsplit.Stop()
        End If
        sw.Stop()
        Dim elaptime As TimeSpan = sw.Elapsed
        lblswtime.Text = String.Format("{0:hh\:mm\:ss\.fff}", elaptime)
        sbstatus.Text = "Stopwatch stopped"
        tsbswreset.Enabled = True
        tsbswpause.Enabled = False

    End Sub

    ''' <summary>
    ''' Clears both stopwatches and the split list. g is not zeroed here, but the next split sets it
    ''' to 1 because swsplit is stopped.
    ''' </summary>
    Private Sub tsbswreset_Click(sender As Object, e As EventArgs) Handles tsbswreset.Click
        If Not tsbswreset.Enabled Then Exit Sub

        sw.Reset()
        swsplit.Stop()
        swsplit.Reset()
        lblswtime.Text = "00:00:00.000"

        frmswsplit.lvsplit.Items.Clear()

        sbstatus.Text = "Idle"
        tsbswreset.Enabled = False

    End Sub

    ''' <summary>
    ''' Owner-draws the mode panel: "Mode:" in black, then the mode in blue underline, shifted right
    ''' by the width of "Mode: " with its trailing space.
    ''' </summary>
    Private Sub sb_DrawItem(sender As Object, sbdevent As StatusBarDrawItemEventArgs) Handles sb.DrawItem

        Dim m As String = "Mode:"
        If sbdevent.Panel.Name = "sbmode" Then
            Try
                Using strfrmt As New StringFormat
                    strfrmt.Alignment = StringAlignment.Near
                    strfrmt.LineAlignment = StringAlignment.Near
                    sbdevent.Graphics.DrawString(m, sb.Font, Brushes.Black, sbdevent.Bounds, strfrmt)
                    Dim stringwidth As Single = sbdevent.Graphics.MeasureString("Mode: ", sb.Font).Width

                    Using ulfont As New Font(sb.Font.Name, sb.Font.Size, FontStyle.Underline)
                        sbdevent.Graphics.DrawString(mode, ulfont, Brushes.Blue, New RectangleF(sbdevent.Bounds.X + stringwidth, sbdevent.Bounds.Y, sbdevent.Graphics.MeasureString(sbmode.Text, sb.Font).Width, sbdevent.Bounds.Height), strfrmt)
                    End Using
                End Using

            Catch ex As Exception
                ' Drawing errors are shown in a message box and do not propagate.
                MessageBox.Show(ex.Message.ToString)
            End Try
        End If
    End Sub

    Private Sub sb_MouseMove(sender As Object, e As MouseEventArgs) Handles sb.MouseMove

        ' The rightmost Panels(1).Width pixels of the bar count as the clickable mode panel and
        ' show a hand cursor.
        If e.X > sb.Size.Width - sb.Panels.Item(1).Width Then
            sb.Cursor = Cursors.Hand
        Else : sb.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub sb_PanelClick(sender As Object, e As StatusBarPanelClickEventArgs) Handles sb.PanelClick

        ' Opens the mode menu at the click point, only for the mode panel.
        If e.StatusBarPanel.Name = "sbmode" Then sbmodemenu.Show(sb, New Point(e.X, e.Y))

    End Sub

    ''' <summary>
    ''' Does the same as the tray menu's Open item: restores, shows and activates the form.
    ''' </summary>
    Private Sub tray_DoubleClick(sender As Object, e As EventArgs) Handles tray.DoubleClick

        Me.WindowState = FormWindowState.Normal
        Me.Show()
        Me.Activate()
        If fullscreen.Visible = True = True Then Me.TopMost = True

    End Sub

    Private Sub tray_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles tray.MouseDoubleClick

    End Sub

#End Region

End Class
