' Runs the alarm-clock side of the timer form: a timer tick either counts down a snooze, fires any
' alarm whose time matches now, or works out the soonest upcoming alarm for the status text. When
' an alarm fires, it can switch modes, change the system volume, play a sound, launch tasks and
' show puzzle or marquee dialogs. voladjust saves the previous mute state and level in wasmuted
' and pvolume, so it must run before volreturn, which restores them when mplayer_PlayStateChange
' sees playback stop. Every modal dialog here turns TopMost off on this form and the visualization
' window first, then restores it afterwards; it is forced on while the fullscreen window is
' visible.
Imports System.Threading
Imports System.Xml.Serialization
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports WMPLib
Imports CoreAudioApi
Partial Public Class ctimermain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns one of six puzzle image names at random; Next(0, 6) excludes its upper bound and
    ''' yields 0 to 5, so every entry can be picked.
    ''' </summary>
    Public Function randompuzzle() As String
        Dim puzzles(6) As String
        puzzles = {"pturtle", "pelephant", "ppanda", "phippo", "pdolphin", "pbutterfly"}
        Dim rndnum As New Random
        Dim rp As Integer = rndnum.Next(0, 6)
        Return puzzles(rp)
    End Function
    ''' <summary>
    ''' Volume-change callback from the audio endpoint, which may arrive on another thread; in that
    ''' case the call is re-sent to the UI thread through Invoke with the same data.
    ''' </summary>
    Private Sub OnVolumeNotification(ByVal data As AudioVolumeNotificationData)
        If Me.InvokeRequired Then
            Dim d As New AudioEndpointVolumeNotificationDelegate(AddressOf OnVolumeNotification)
            Me.Invoke(d, New Object() {data})
        Else
            ' MasterVolume is a scalar from 0 to 1, so 0.43 becomes 43.
            Dim n As Long = CInt(data.MasterVolume * 100)
        End If
    End Sub

    ''' <summary>
    ''' Opens the alarm dialog. When alarms exist, it opens in edit mode on My.Settings.nextalarm,
    ''' the index tmralarmclock2_Elapsed stores for the soonest enabled alarm.
    ''' </summary>
    Private Sub lblnext_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If IsNothing(My.Settings.acalarms) = False Then
            visualization.TopMost = False
            Me.TopMost = False
            If My.Settings.acalarms.alarms.Count > 0 Then
                createalarm.editing = True
                createalarm.editidx = My.Settings.nextalarm
            End If
            createalarm.ShowDialog(Me)
            If fullscreen.Visible = False Then
                Me.TopMost = My.Settings.ontop
            ElseIf fullscreen.Visible = True Then
                TopMost = True
            End If
            visualization.TopMost = visualization.mnuontop.Checked
        Else
            Me.TopMost = False
            createalarm.ShowDialog(Me)
            visualization.TopMost = visualization.mnuontop.Checked
            If fullscreen.Visible = False Then
                Me.TopMost = My.Settings.ontop
            ElseIf fullscreen.Visible = True Then
                TopMost = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the hints dialog modally, with the same TopMost lowering and restoring used around
    ''' every dialog in this form.
    ''' </summary>
    Private Sub mnuhints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.TopMost = False
        visualization.TopMost = False
        hints.ShowDialog(Me)
        visualization.TopMost = visualization.mnuontop.Checked
        If fullscreen.Visible = False Then
            Me.TopMost = My.Settings.ontop
        ElseIf fullscreen.Visible = True Then
            TopMost = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps the visualization window's visibility in step with the menu check mark.
    ''' </summary>
    Private Sub mnuvis_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mnuvis.Checked = True Then
            visualization.Show()
        Else
            visualization.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Only the Stopped and Playing states are handled. On Stopped, the branches are tried in
    ''' order: a flagged sound (wsoundplaying) only restores volume; a non-looping countdown alarm
    ''' is switched off; a non-looping, non-snoozable alarm-clock alarm is silenced through the
    ''' alarm-off button.
    ''' </summary>
    Private Sub mplayer_PlayStateChange(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent)
        Select Case e.newState
            Case WMPLib.WMPPlayState.wmppsStopped
                If wsoundplaying = True Then
                    wsoundplaying = False
                    If My.Settings.autovol Then
                        volreturn()
                    End If
                ElseIf My.Settings.mode = "countdown" And My.Settings.loopsound = False Then
                    ' The alarm is switched off unless auto-restart is driven by its button; in
                    ' that case nothing is turned off here, though the volume is still restored
                    ' below.
                    If My.Settings.autorestart = True And My.Settings.autorestartbutton = False Then
                        aalmoff()
                    ElseIf My.Settings.autorestart = False Then
                        aalmoff()
                        ' alarmsounding is cleared only when auto-restart is off.
                        alarmsounding = False
                    End If
                    If My.Settings.autovol Then
                        volreturn()
                    End If
                ElseIf My.Settings.mode = "alarmclock" And IsNothing(curralm) = False Then
                    If curralm.loopsound = False And curralm.snooze = False Then
                        tsbalarmoff2.PerformClick()
                        alarmsounding = False
                    End If
                End If
            ' Any start of playback marks an alarm as sounding, whichever sound started it.
            Case WMPLib.WMPPlayState.wmppsPlaying
                alarmsounding = True
            Case Else
                'Nothing
        End Select
    End Sub

    Private Sub mnulabels_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The labels are read again from the stored settings to pick up labels saved since they
        ' were last read. The menu is cleared only when labels exist, so an empty list leaves the
        ' current items.
        My.Settings.labels = New My.MySettings().labels
        If IsNothing(My.Settings.labels) = False Then
            If My.Settings.labels.Count <> 0 Then
                mnulabels.DropDownItems.Clear()
                For Each lbl As String In My.Settings.labels
                    ' Each menu item uses the label text as both caption and Name; a click goes to
                    ' loadlabel, and mouse-up goes to label_mouseup, where the right-click delete
                    ' described in the tooltip is handled.
                    Dim nlblitm As New ToolStripMenuItem(lbl, Nothing, AddressOf loadlabel)
                    AddHandler nlblitm.MouseUp, AddressOf label_mouseup
                    nlblitm.Name = lbl
                    nlblitm.ToolTipText = "Left-click to use label. Right-click to delete."
                    mnulabels.DropDownItems.Add(nlblitm)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the product web page in the default browser; if Process.Start throws, the address is
    ''' shown in a message box instead.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.timervendor.example/cool_timer_deluxe.shtml")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.timervendor.example/cool_timer_deluxe.shtml.""", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the default playback device to a volume given as a percent, for example 80 becomes a
    ''' scalar of 0.8. The previous mute state and level go into wasmuted and pvolume for volreturn.
    ''' The device is unmuted so the alarm can be heard. If the Core Audio calls throw, the same
    ''' save-unmute-set steps run through vsound, which receives the percent unchanged.
    ''' </summary>
    Private Sub voladjust(ByVal volume As Integer)
        Try
            Dim deviceEnumerator As MMDeviceEnumerator = New MMDeviceEnumerator()
            Dim defaultDevice As MMDevice = deviceEnumerator.GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)
            wasmuted = defaultDevice.AudioEndpointVolume.Mute
            pvolume = defaultDevice.AudioEndpointVolume.MasterVolumeLevelScalar
            If wasmuted = True Then
                defaultDevice.AudioEndpointVolume.Mute = False
            End If
            Dim newvolume As Single = volume / 100
            defaultDevice.AudioEndpointVolume.MasterVolumeLevelScalar = newvolume
        Catch ex As Exception
            wasmuted = vsound.GetMute()
            If wasmuted = True Then
                vsound.SetMute(False)
            End If
            pvolume = vsound.GetVolume
            vsound.SetVolume(volume)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes voladjust: the saved level is written back, and the device is muted again only if it
    ''' was muted before; otherwise the mute state is left alone. On any exception it falls back to
    ''' vsound.
    ''' </summary>
    Private Sub volreturn()
        Try
            Dim deviceEnumerator As MMDeviceEnumerator = New MMDeviceEnumerator()
            Dim defaultDevice As MMDevice = deviceEnumerator.GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)
            If wasmuted = True Then
                defaultDevice.AudioEndpointVolume.Mute = True
            End If
            defaultDevice.AudioEndpointVolume.MasterVolumeLevelScalar = pvolume
        Catch ex As Exception
            If wasmuted = True Then
                vsound.SetMute(True)
            End If
            vsound.SetVolume(pvolume)
        End Try
    End Sub

    Private Sub tmralarmclock2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        ' curralm gets a blank alarm so later property reads on it never meet Nothing.
        If curralm Is Nothing Then
            curralm = New ctalarm
        End If
        Dim playnow As Boolean
        Dim snoozeplay As Boolean
        ' While snoozing and no alarm is sounding, only the snooze countdown is tracked and no
        ' scheduled alarm is checked.
        If snoozing = True And acalarmsounding = False Then
            Dim snztime As DateTime
            snztime = snoozealm.newsnoozetime
            Dim ntime As DateTime
            ntime = DateAndTime.Now
            Dim tundiff As TimeSpan
            tundiff = snztime.Subtract(ntime)
            If My.Settings.mode = "alarmclock" Then
                ' Only the Minutes and Seconds parts of the remaining time are shown, for example
                ' 4 m 30 s.
                sbstatus.Text = "Snoozing for " & tundiff.Minutes & " m " & tundiff.Seconds & " s"
                fullscreen.lblalarmtime.Text = "Snoozing for " & tundiff.Minutes & " m " & tundiff.Seconds & " s"
            End If
            ' waketimerset ensures only one wakeup thread is started; its target, mwaketime, is 30
            ' seconds before the snooze ends, in Windows file-time form.
            If waketimerset = False Then
                waketimerset = True
                mwaketime = snztime.AddSeconds(-30).ToFileTime
                thr = New Thread(AddressOf wakeup)
                thr.IsBackground = True
                thr.Start()
            End If
            ' The snooze sound fires on the tick where both displayed parts of the remaining time
            ' are zero.
            If tundiff.Minutes = 0 And tundiff.Seconds = 0 Then
                snoozeplay = True
            End If
        Else
            ' Each alarm's hour and minute are placed on today's date with seconds at zero and
            ' compared with the current time as long-time strings. A match therefore needs the
            ' tick that falls in that exact second, plus today's abbreviated day name in the
            ' alarm's days. For example, 07:30 on Mon matches only at 07:30:00 on a Monday. The
            ' first match wins.
            If IsNothing(My.Settings.acalarms) = False Then
                If My.Settings.preventhibernate Then PowerManager.PowerSaveOff()
                For acidx = 0 To My.Settings.acalarms.alarms.Count - 1
                    Dim theac As ctalarm = My.Settings.acalarms.alarms(acidx)
                    Dim thetime As New DateTime(Now.Year, Now.Month, Now.Day, theac.time.Hour, theac.time.Minute, 0)
                    If theac.enabled = True And thetime.ToLongTimeString = DateTime.Now.ToLongTimeString And theac.days.Contains(Format(DateTime.Today, "ddd")) Then
                        playnow = True
                        curralm = My.Settings.acalarms.alarms(acidx)
                        Exit For
                    End If
                    theac = Nothing
                Next
            End If
        End If
        ' Fires a due scheduled or snoozed alarm, but only when none is already sounding, so a
        ' second match cannot restart it.
        If (snoozeplay = True Or playnow = True) And acalarmsounding = False Then
            Dim doalarm As ctalarm
            doalarm = New ctalarm
            If playnow = True Then
                doalarm = curralm
            ElseIf snoozeplay = True Then
                doalarm = snoozealm
            End If
            Dim ctal As ctalarm = doalarm
            ' Clicking the mode menu item switches the form into alarm-clock mode before the alarm
            ' is handled.
            mnumodeac.PerformClick()
            tsbalarmoff2.Enabled = True
            ' Snooze is offered only if the alarm allows it and lastsnooze is not set.
            If ctal.snooze = True And lastsnooze = False Then
                tsbsnooze.Enabled = True
            End If
            If ctal.autovol = True Or IsNothing(ctal.autovol) Then
                voladjust(ctal.volume)
            End If
            ' With fade-in, playback starts at volume zero and tmrfadein raises it step by step.
            If ctal.fadein = True Then
                mplayer.settings.volume = 0
                tmrfadein.Start()
            End If
            ' An empty sound name means the alarm only shows a status message. Otherwise
            ' acalarmsounding is set, and built-in sounds (not from a file and not recorded) are
            ' resolved to a .wav of that name in the CTSounds folder under local application data.
            If ctal.asound <> "" Then
                acalarmsounding = True
                sbstatus.Text = "Alarm sounding (" & ctal.name & ")"
                Dim sss As String
                sss = ctal.asound
                Try
                    If ctal.soundfromfile = False And ctal.recorded = False Then
                        sss = Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\" & sss & ".wav"
                    End If
                    ' Looping follows the alarm's setting, and setting URL starts playback, which
                    ' mplayer_PlayStateChange then follows.
                    mplayer.settings.setMode("loop", ctal.loopsound)
                    mplayer.settings.setMode("shuffle", True)
                    mplayer.URL = sss
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
                End Try
            Else
                sbstatus.Text = "Alarm time reached (" & ctal.name & ")"
            End If
            ' Each task location is passed to Process.Start. A failure is reported in its own
            ' message box and the loop goes on to the next task.
            If IsNothing(ctal.tasks) = False Then
                If ctal.tasks.Count > 0 Then
                    For Each tsk As ctalarm.taskstruct In ctal.tasks
                        Try
                            Process.Start(tsk.location)
                        Catch ex As Exception
                            MessageBox.Show("The error returned was """ & ex.Message & """", "Error Running Task")
                        End Try
                    Next
                End If
            End If
            If My.Settings.focuswhenalarm = True Then
                WindowState = FormWindowState.Normal
                If Me.Visible = False Then Show()
                Activate()
            End If
            ' The puzzle image is either the alarm's stored name or a random pick. puzzback is
            ' modal, so the marquee below appears only after the puzzle dialog closes.
            If ctal.puzzle = True Then
                If ctal.puzzleimage = "random" Then
                    puzzle.pimg = randompuzzle()
                Else
                    puzzle.pimg = ctal.puzzleimage
                End If
                visualization.TopMost = False
                Me.TopMost = False
                puzzback.ShowDialog(Me)
                visualization.TopMost = visualization.mnuontop.Checked
                If fullscreen.Visible = False Then
                    Me.TopMost = My.Settings.ontop
                ElseIf fullscreen.Visible = True Then
                    TopMost = True
                End If
            End If
            If ctal.showmarquee = True Then
                Me.TopMost = False
                ' The colour is parsed from an HTML colour string, for example "#FF0000" gives
                ' red; it is stored in marqclr and also applied directly to the marquee label.
                marqclr = ColorTranslator.FromHtml(ctal.marqueecolor)
                marqtext = ctal.marqueetext
                visualization.TopMost = False
                marquee.Label1.ForeColor = ColorTranslator.FromHtml(ctal.marqueecolor)
                marquee.Label1.Text = ctal.marqueetext
                marquee.ShowDialog(Me)
                visualization.TopMost = visualization.mnuontop.Checked
                If fullscreen.Visible = False Then
                    Me.TopMost = My.Settings.ontop
                ElseIf fullscreen.Visible = True Then
                    TopMost = True
                End If
            End If
            ctal = Nothing
            doalarm = Nothing
        ElseIf acalarmsounding = False And snoozing = False Then
            If IsNothing(My.Settings.acalarms) = False Then
                If My.Settings.acalarms.alarms.Count > 0 Then
                    ' Keys are whole seconds until each alarm, and values are list indexes.
                    ' Because the dictionary is sorted, ElementAt(0) is the soonest. Alarms that
                    ' land on the same second keep only the first one listed.
                    Dim almidxs As New SortedDictionary(Of Integer, Integer)
                    ' ctalidx is raised for disabled alarms too, so it always equals the alarm's
                    ' position in the list.
                    Dim ctalidx As Integer
                    For Each ac As ctalarm In My.Settings.acalarms.alarms
                        If ac.enabled = True Then
                            Dim actimer As DateTime
                            actimer = ac.time
                            Dim dayabr() = CultureInfo.CurrentCulture.DateTimeFormat.AbbreviatedDayNames
                            Dim ck() = ac.days
                            Dim dayoffset = 0
                            ' t starts at today's index in the culture's abbreviated day names.
                            ' The loop stops with offset 0 if today is a listed day and the alarm
                            ' time is still ahead. Otherwise it steps forward one day at a time,
                            ' wrapping from index 6 to 0, until it reaches a listed day. For
                            ' example, on a Wednesday with a Monday-only alarm, t steps through
                            ' Thu, Fri, Sat, Sun and Mon, giving an offset of 5. If no day is
                            ' listed, the loop ends at 7.
                            Dim t = Array.IndexOf(dayabr, Format(DateTime.Today, "ddd"))
                            For i = 0 To 6
                                If ck.Contains(Format(DateTime.Today, "ddd")) And DateTime.Now.TimeOfDay.CompareTo(actimer.TimeOfDay) < 0 Then Exit For
                                t = t + 1
                                dayoffset = dayoffset + 1
                                If t > 6 Then t = 0
                                If ck.Contains(dayabr(t)) = True Then Exit For
                            Next

                            Dim attime = DateAndTime.Now
                            Dim tomday = attime.AddDays(dayoffset)
                            ' The target is the alarm's time on the chosen day, one second after
                            ' its own seconds value; for example, 07:00:00 gives 07:00:01.
                            actimer = New DateTime(tomday.Year, tomday.Month, tomday.Day, actimer.Hour, actimer.Minute, actimer.Second + 1)
                            Dim stimer = actimer
                            Dim tundiff = stimer.Subtract(DateAndTime.Now)
                            If almidxs.ContainsKey(tundiff.TotalSeconds) = False Then almidxs.Add(tundiff.TotalSeconds, ctalidx)
                        Else
                            ' A disabled alarm writes the "none" texts, but they are overwritten
                            ' below whenever any enabled alarm gives a key.
                            If My.Settings.mode = "alarmclock" Then sbstatus.Text = "Idle"
                            lblnext.Text = "None set"
                            fullscreen.lblalarmtime.Text = "No alarms set."
                        End If
                        ctalidx += 1
                        ac = Nothing
                    Next
                    If almidxs.Count > 0 Then
                        Dim tsp As TimeSpan
                        tsp = TimeSpan.FromSeconds(almidxs.ElementAt(0).Key)
                        ' nextalarm records the soonest alarm's index, which lblnext_DoubleClick
                        ' opens for editing.
                        My.Settings.nextalarm = almidxs.ElementAt(0).Value
                        Dim nxtmsg As DateTime = DateAndTime.Now.AddSeconds(tsp.TotalSeconds)
                        ' Shown as the culture's short time followed by the day abbreviation, for
                        ' example "7:00 AM Mon".
                        lblnext.Text = Format(nxtmsg, CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern & " ddd")
                        fullscreen.lblalarmtime.Text = "Next alarm: " & Format(nxtmsg, CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern & " ddd")
                        If waketimerset = False Then
                            waketimerset = True
                            ' The wakeup thread is given a time 30 seconds before the next alarm,
                            ' and it is started only once, as in the snooze branch.
                            mwaketime = nxtmsg.AddSeconds(-30).ToFileTime
                            thr = New Thread(AddressOf wakeup)
                            thr.IsBackground = True
                            thr.Start()
                        End If
                        If My.Settings.mode = "alarmclock" Then
                            ' For example, 90061 seconds until the alarm shows as "1d 1h 1m 1s".
                            sbstatus.Text = "Next alarm in " & tsp.Days & "d " & tsp.Hours & "h " & tsp.Minutes & "m " & tsp.Seconds & "s"
                            If tray.Visible = True Then tray.Text = "Next alarm in " & tsp.Days & " days " & tsp.Hours & " hours " & tsp.Minutes & " minutes " & tsp.Seconds & " seconds"
                        End If
                    Else
                        If My.Settings.mode = "alarmclock" Then sbstatus.Text = "Idle"
                        lblnext.Text = "None set"
                        fullscreen.lblalarmtime.Text = "No alarms set."
                    End If
                Else
                    If My.Settings.mode = "alarmclock" Then sbstatus.Text = "Idle"
                    lblnext.Text = "None set"
                    fullscreen.lblalarmtime.Text = "No alarms set."
                End If
            Else
                If My.Settings.mode = "alarmclock" Then sbstatus.Text = "Idle"
                lblnext.Text = "None set"
                fullscreen.lblalarmtime.Text = "No alarms set."
            End If
        End If
    End Sub

    Private Sub tmrupdatecheck_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If My.Settings.autoupdatecheck = True Then
            ' Update checks run on this timer only while the setting is on.
            Web_update.Main(True)
        End If
    End Sub

    ''' <summary>
    ''' Style 0 loads the "_s" image set and style 1 the "_r" set; any other value leaves the images
    ''' unchanged. The stopwatch start button shows the stop image while sw.IsRunning is true.
    ''' </summary>
    Public Sub changebuttons(ByVal style As Integer)
        Select Case style
            Case 0
                'Side by side
                tsbstart.Image = My.Resources.start_s
                tsbpause.Image = My.Resources.pause_s
                tsbcdreset.Image = My.Resources.reset_s
                tsbalarmoff.Image = My.Resources.almoff_s
                tsbpref.Image = My.Resources.pref_s
                tsbshare.Image = My.Resources.share_s
                tsbhelp.Image = My.Resources.help_s
                tsbalarmoff2.Image = My.Resources.almoff_s
                tsbcreatealarm.Image = My.Resources.cralm_s
                tsbmanagealarms.Image = My.Resources.mngalm_s
                tsbsnooze.Image = My.Resources.snooze_s
                tsbswpause.Image = My.Resources.split_s
                Select Case sw.IsRunning
                    Case True
                        tsbswstart.Image = My.Resources.stop_s
                    Case False
                        tsbswstart.Image = My.Resources.start_s
                End Select
                tsbswreset.Image = My.Resources.reset_s
            Case 1
                'Realistic
                tsbstart.Image = My.Resources.start_r
                tsbpause.Image = My.Resources.pause_r
                tsbcdreset.Image = My.Resources.reset_r
                tsbalarmoff.Image = My.Resources.almoff_r
                tsbpref.Image = My.Resources.pref_r
                tsbshare.Image = My.Resources.share_r
                tsbhelp.Image = My.Resources.help_r
                tsbalarmoff2.Image = My.Resources.almoff_r
                tsbcreatealarm.Image = My.Resources.cralm_r
                tsbmanagealarms.Image = My.Resources.mngalm_r
                tsbsnooze.Image = My.Resources.snooze_r
                tsbswpause.Image = My.Resources.split_r
                Select Case sw.IsRunning
                    Case True
                        tsbswstart.Image = My.Resources.stop_r
                    Case False
                        tsbswstart.Image = My.Resources.start_r
                End Select
                tsbswreset.Image = My.Resources.reset_r
        End Select
    End Sub

    ''' <summary>
    ''' Silences a sounding alarm by clicking the alarm-off button, then stops the timer so it acts
    ''' only once per start.
    ''' </summary>
    Private Sub tmrautosilence_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        tsbalarmoff.PerformClick()
        tmrautosilence.Stop()
    End Sub

    Private Sub mnubttns_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only the item whose Tag equals the stored style gets checked here; unchecking the others
        ' is left to the click handler below.
        For Each itm As ToolStripMenuItem In mnubttns.DropDownItems
            If My.Settings.buttonstyle = CInt(itm.Tag) Then itm.Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Stores the clicked item's Tag as the button style and applies it at once, clearing the check
    ''' on every other item.
    ''' </summary>
    Private Sub mnubttns_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        For Each itm As ToolStripMenuItem In mnubttns.DropDownItems
            If itm Is e.ClickedItem Then
                My.Settings.buttonstyle = itm.Tag
                changebuttons(My.Settings.buttonstyle)
            Else
                itm.Checked = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the web site in the default browser, or shows the address if that fails.
    ''' </summary>
    Private Sub VisitSolriNorcomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Process.Start("http://www.softwaresite.example")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.softwaresite.example.""", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Each elapsed event raises the player volume by one step. At 75 the counter goes back to zero
    ''' and the timer stops, so the next fade-in starts from zero again.
    ''' </summary>
    Private Sub tmrfadein_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        h = h + 1
        mplayer.settings.volume = h

        If h = 75 Then
            h = 0
            tmrfadein.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Counts up once per tick, carrying 60 seconds into a minute and 60 minutes into an hour; for
    ''' example, 0:59:59 becomes 1:00:00. Hours have no limit, and the three values are pushed to
    ''' the up-down controls each tick.
    ''' </summary>
    Private Sub tmrcountup_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        us += 1
        If us = 60 Then
            us = 0
            um += 1
        End If

        If um = 60 Then
            um = 0
            uh += 1
        End If
        ctudsec.Value = us
        ctudmin.Value = um
        ctudhour.Value = uh
    End Sub

    ''' <summary>
    ''' Opens the preset shortcut dialog; no owner is passed.
    ''' </summary>
    Private Sub mnupresetshortcut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ctddlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the playlist dialog; no owner is passed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        crplaylist.ShowDialog()
    End Sub

    Private Sub mnuvis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

End Class
