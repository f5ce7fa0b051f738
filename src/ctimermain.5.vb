' Handles menu, timer and media-player events for the main timer form: it opens modal dialogs,
' brings the window forward, fires alarm-clock alarms and restores system volume. The alarm timer
' tick checks each enabled alarm against the time window between two ticks. When one matches, it
' sets the volume through voladjust, starts playback in the embedded player, runs the alarm's
' tasks and shows the puzzle or marquee dialogs. The player's play-state handler later turns the
' alarm off or calls volreturn, which needs the mute state and level that voladjust saved in
' shared fields. The shared flags acalarmsounding, snoozing and waketimerset persist across ticks
' and keep an alarm from being started again on every tick.
Imports System.IO
Imports System.Threading
Imports System.Runtime.InteropServices
Imports CoreAudioApi
Imports System.Globalization
Imports System.Xml.Serialization



Partial Public Class ctimermain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the options dialog on its second tab. Both this form and the visualization window drop
    ''' TopMost first so the modal dialog cannot end up hidden behind them.
    ''' </summary>
    Private Sub mnucdalarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnucdalarm.Click
        visualization.TopMost = False : TopMost = False
        options.TabControl1.SelectedIndex = 1
        options.StartPosition = FormStartPosition.CenterParent
        options.ShowDialog(Me)

        ' After the dialog closes, changed options are applied again. The full-screen window is
        ' reloaded only when it is showing.
        updatefs()
        If fullscreen.Visible = True Then fullscreen.fullscreen_Load(Me, EventArgs.Empty)
        brightcheck()
        visualization.TopMost = visualization.mnuontop.Checked
        ' While full screen is visible this form is forced on top. Otherwise it goes back to the
        ' user's "ontop" setting. The same restore pattern follows every modal dialog in this
        ' class.
        If fullscreen.Visible = False Then
            TopMost = My.MySettings.Default.ontop
        Else
            TopMost = True
        End If
    End Sub
    ''' <summary>
    ''' Watches for the custom WM_SHOWME message so another instance or process can ask this window
    ''' to come forward. Every message, including that one, still goes to the base procedure.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)

        If m.Msg = NativeMethods.WM_SHOWME Then

            ' restore if needed and bring in front of other windows too
            ShowMe()
        End If
        MyBase.WndProc(m)
    End Sub
    ''' <summary>
    ''' Restores a minimized window before showing it, so the window appears at its normal size and
    ''' not just as a taskbar entry.
    ''' </summary>
    Public Sub ShowMe()
        If WindowState = FormWindowState.Minimized Then
            WindowState = FormWindowState.Normal
        End If
        Me.Show()
        ' get our current "TopMost" value
        Dim top As Boolean = TopMost
        ' make our form jump to the top of everything
        TopMost = True
        TopMost = top
    End Sub
    ''' <summary>
    ''' Reuses the tray menu's exit item so both menus go through one exit path.
    ''' </summary>
    Private Sub mnuprefexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuprefexit.Click
        traymnuexit.PerformClick()

    End Sub
    ''' <summary>
    ''' Returns one of the six puzzle image names, picked with equal chance. Next(0, 6) gives 0 to
    ''' 5, which covers every array index.
    ''' </summary>
    Function randompuzzle() As String
        Dim pimgs(6) As String
        pimgs = {"pturtle", "pelephant", "ppanda", "phippo", "pdolphin", "pbutterfly"}
        Dim rgen As New System.Random
        Dim rndnum As Integer
        rndnum = rgen.Next(0, 6)
        Return pimgs(rndnum)
    End Function
    Private Sub OnVolumeNotification(ByVal data As AudioVolumeNotificationData)


        ' Core Audio can raise volume notifications on a non-UI thread. This branch sends the call
        ' back onto the form's thread through Invoke, where it runs again and takes the Else
        ' branch.
        If (Me.InvokeRequired) Then
            Dim d As New AudioEndpointVolumeNotificationDelegate(AddressOf OnVolumeNotification)
            Me.Invoke(d, New Object() {data})
        Else
            Dim v As Long = CInt(data.MasterVolume * 100)
        End If
    End Sub
    Private Sub lblnext_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lblnext.DoubleClick
        If Not IsNothing(My.MySettings.Default.acalarms) Then
            visualization.TopMost = False : TopMost = False
            If My.MySettings.Default.acalarms.alarms.Count > 0 Then createalarm.editing = True : createalarm.editidx = My.MySettings.Default.nextalarm
            createalarm.ShowDialog(Me)
            If fullscreen.Visible = False Then
                TopMost = My.MySettings.Default.ontop
            Else
                TopMost = True
            End If
            visualization.TopMost = visualization.mnuontop.Checked
        Else
            TopMost = False : createalarm.ShowDialog(Me)
            visualization.TopMost = visualization.mnuontop.Checked
            If fullscreen.Visible = False Then
                TopMost = My.MySettings.Default.ontop
            Else
                TopMost = True
            End If

        End If
    End Sub
    Private Sub mnuhints_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuhints.Click

        TopMost = False
        visualization.TopMost = False : hints.ShowDialog(Me) : visualization.TopMost = visualization.mnuontop.Checked
        If fullscreen.Visible = False Then
            TopMost = My.MySettings.Default.ontop
        Else
            TopMost = True
        End If
    End Sub
    ''' <summary>
    ''' Keeps the visualization window's visibility in step with the menu check mark. The handler
    ''' fires on every check change, including ones made in code.
    ''' </summary>
    Private Sub mnuvis_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuvis.CheckedChanged
        If mnuvis.Checked Then
            visualization.Show()
        Else
            visualization.Hide()
        End If
    End Sub

    ''' <summary>
    ''' In the Windows Media Player control, state 1 means stopped and state 3 means playing.
    ''' Reaching state 3 marks the alarm as sounding.
    ''' </summary>
    Private Sub mplayer_PlayStateChange(ByVal sender As System.Object, ByVal e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent) Handles mplayer.PlayStateChange
        Select Case e.newState
            Case 1
                ' A stop that ends a wsoundplaying sound only clears that flag and restores the
                ' volume. It does not touch alarm state.
                If wsoundplaying = True Then
                    wsoundplaying = False
                    If My.MySettings.Default.autovol = True Then volreturn()
                ElseIf My.MySettings.Default.mode = "countdown" And My.MySettings.Default.loopsound = False Then
                    If My.MySettings.Default.autorestart = True And My.MySettings.Default.autorestartbutton = False Then
                        aalmoff()
                    ElseIf My.MySettings.Default.autorestart = False Then
                        aalmoff() : alarmsounding = False
                    End If
                    If My.MySettings.Default.autovol = True Then volreturn()
                ElseIf My.MySettings.Default.mode = "alarmclock" Then
                    ' In alarm-clock mode, a finished sound turns the alarm off only when the
                    ' current alarm neither loops nor allows snooze. Otherwise the alarm stays on
                    ' until the user acts.
                    If Not IsNothing(curralm) Then
                        If curralm.loopsound = False And curralm.snooze = False Then
                            tsbalarmoff2.PerformClick() : alarmsounding = False
                        End If
                    End If
                End If
            Case 3
                alarmsounding = True
        End Select
    End Sub

    Private Sub mnulabels_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnulabels.DropDownOpening
        ' Re-reads the saved settings first, so the menu reflects labels as they are stored on
        ' disk.
        My.MySettings.Default.Reload()
        If Not IsNothing(My.Settings.labels) Then
            ' An empty list returns early and leaves any items from an earlier opening in place. A
            ' non-empty list rebuilds the menu from scratch every time it opens.
            If My.Settings.labels.Count = 0 Then Exit Sub
            mnulabels.DropDownItems.Clear()

            For Each labl As String In My.Settings.labels
                With mnulabels.DropDownItems
                    Dim cmnu As New ToolStripMenuItem(labl, Nothing, New EventHandler(AddressOf loadlabel))
                    AddHandler cmnu.MouseUp, AddressOf label_mouseup
                    ' The item name is the label text itself. Left clicks go to loadlabel and
                    ' mouse-up events go to label_mouseup, which the tooltip ties to deletion on
                    ' right-click.
                    cmnu.Name = labl
                    cmnu.ToolTipText = "Left-click to use label. Right-click to delete."
                    .Add(cmnu)
                End With

            Next

        End If
    End Sub


    Private Sub ToolStripMenuItem4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        ' Opens the product page in the default browser. If the shell cannot start a browser, the
        ' address is shown in a message box instead.
        Try
            System.Diagnostics.Process.Start("http://www.timersoftware.example/cool_timer_deluxe.shtml")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.timersoftware.example/cool_timer_deluxe.shtml.""", MsgBoxStyle.Exclamation, "Error")

        End Try
    End Sub
  
    ''' <summary>
    ''' Sets the default playback device's master volume to a 0-100 value; for example, 75 becomes a
    ''' scalar of 0.75. The previous mute state and level are saved first in wasmuted and pvolume so
    ''' volreturn can undo the change.
    ''' </summary>
    Private Sub voladjust(ByVal volume As Integer)
        Try
            Dim enumerator As New MMDeviceEnumerator()
            Dim device As MMDevice = enumerator.GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)
            wasmuted = device.AudioEndpointVolume.Mute
            pvolume = device.AudioEndpointVolume.MasterVolumeLevelScalar

            ' Unmutes the device so the alarm can be heard. wasmuted keeps the original state so
            ' it can be restored later.
            If wasmuted = True Then device.AudioEndpointVolume.Mute = False

            Dim vol As Single = volume / 100
            device.AudioEndpointVolume.MasterVolumeLevelScalar = vol
        Catch ex As Exception

            ' If the Core Audio calls throw, vsound is used instead. Its 0-100 level is divided by
            ' 100, so pvolume always holds a 0-1 scalar whichever path stored it.
            wasmuted = vsound.GetMute
            If wasmuted Then
                vsound.SetMute(False)
            End If

            pvolume = vsound.GetVolume / 100

            vsound.SetVolume(volume)

        End Try
    End Sub
    ''' <summary>
    ''' Undoes voladjust by restoring the saved mute state and level, so it must run only after
    ''' voladjust has filled wasmuted and pvolume.
    ''' </summary>
    Private Sub volreturn()
        Try
            Dim enumerator As New MMDeviceEnumerator()
            Dim device As MMDevice = enumerator.GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)


            If wasmuted = True Then device.AudioEndpointVolume.Mute = True

            device.AudioEndpointVolume.MasterVolumeLevelScalar = pvolume
        Catch ex As Exception
            If wasmuted Then
                vsound.SetMute(True)
            End If

            ' The fallback takes a 0-100 integer, so the saved scalar is scaled back; for example,
            ' 0.42 becomes 42.
            vsound.SetVolume(CInt(pvolume * 100))

        End Try

    End Sub

    ''' <summary>
    ''' DateTime.MinValue means no tick has been checked yet. The first tick then uses a window that
    ''' starts one second before it.
    ''' </summary>
    Private lastalarmcheck As DateTime = DateTime.MinValue

    ''' <summary>
    ''' Runs on each timer tick. While snoozing, it only counts down to the snooze time. Otherwise
    ''' it scans the alarm list for one due now. If nothing fires, it recomputes the next alarm for
    ''' the labels. acalarmsounding stops a fired alarm from being started again on later ticks.
    ''' </summary>
    Private Sub tmralarmclock2_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmralarmclock2.Elapsed
        Dim checknow As DateTime = Now
        ' Each tick checks the half-open window (checkfrom, checknow], which starts at the
        ' previous tick's time. A slow tick therefore still catches an alarm minute that falls
        ' inside the gap, and it never matches the same instant twice.
        Dim checkfrom As DateTime = If(lastalarmcheck = DateTime.MinValue, checknow.AddSeconds(-1), lastalarmcheck)
        lastalarmcheck = checknow
        ' curralm is made non-null here, so code that reads its fields further on does not fail
        ' before any alarm has fired.
        If curralm Is Nothing Then curralm = New ctalarm

        Dim aclmidx As Integer
        Dim acalm, snalm As Boolean


        If snoozing = True And acalarmsounding = False Then
            Dim snt As DateTime = snoozealm.newsnoozetime
            Dim nut As DateTime = Now
            Dim remtime As TimeSpan = snt.Subtract(nut)
            If My.MySettings.Default.mode = "alarmclock" Then
                sbstatus.Text = "Snoozing for " & remtime.Minutes & " m " & remtime.Seconds & " s"
                fullscreen.lblalarmtime.Text = "Snoozing for " & remtime.Minutes & " m " & remtime.Seconds & " s"
            End If
            If waketimerset = False Then
                waketimerset = True
                ' The wake-up time is 30 seconds before the snooze ends, as a file time. Because
                ' waketimerset is set first, only one thread is started while the flag stays True.
                mwaketime = snt.AddSeconds(-30).ToFileTime
                thr = New System.Threading.Thread(AddressOf wakeup) : thr.IsBackground = True : thr.Start()
            End If
            ' The snooze fires when the minute and second parts of the remaining time are both
            ' zero. For example, 0.4 s left gives 0 m 0 s and sets snalm.
            If remtime.Minutes = 0 And remtime.Seconds = 0 Then
                snalm = True
            End If


        ElseIf Not IsNothing(My.Settings.acalarms) Then
            ' When preventhibernate is on, PowerManager.PowerSaveOff is called on every tick that
            ' scans the alarm list.
            If My.Settings.preventhibernate Then PowerManager.PowerSaveOff()
            For x = 0 To My.Settings.acalarms.alarms.Count - 1

                Dim al As ctalarm = My.Settings.acalarms.alarms(x)
                'check time
                With al

                    ' Seconds are fixed at 0, so the comparison below matches on the one tick
                    ' that comes after the previous tick and at or after second 0 of the alarm
                    ' minute. For example, an alarm at 07:30 matches on the first tick from
                    ' 07:30:00 on, even when a delayed tick skips that second.
                    Dim alarmdtime As New DateTime(Now.Year, Now.Month, Now.Day, .time.Hour, .time.Minute, 0)


                    ' An alarm matches only if it is enabled, its minute falls inside the tick
                    ' window, and today's abbreviated day name in the current culture is in its
                    ' days list. The first match wins and stops the scan.
                    If .enabled = True And alarmdtime > checkfrom And alarmdtime <= checknow And .days.Contains(Format(Date.Today, "ddd")) Then
                        acalm = True
                        aclmidx = x
                        curralm = My.Settings.acalarms.alarms(x)
                        Exit For
                    End If
                End With
            Next
        End If

        ' acalarmsounding blocks a second start while an alarm is already sounding. Fired alarms
        ' take priority over snooze.
        If (snalm = True Or acalm = True) And acalarmsounding = False Then
            Dim almtest As New ctalarm
            If acalm = True Then
                almtest = curralm
            ElseIf snalm = True Then
                almtest = snoozealm
            End If
            With almtest
                ' mode switch at top

                mnumodeac.PerformClick()
                tsbalarmoff2.Enabled = True
                ' The snooze button is enabled only if the alarm allows snooze and lastsnooze is
                ' False.
                If .snooze = True And lastsnooze = False Then
                    tsbsnooze.Enabled = True
                End If
                ' The system volume is changed when autovol is True or was never set.
                If .autovol = True Or IsNothing(.autovol) Then
                    voladjust(.volume)
                End If
                ' With fade-in, the player starts at volume 0 and tmrfadein is started.
                If .fadein = True Then mplayer.settings.volume = 0 : tmrfadein.Start()
                ' The alarm is marked as sounding before playback starts, so later ticks skip it
                ' even if loading the sound fails below.
                acalarmsounding = True
                If .asound <> "" Then
                    sbstatus.Text = "Alarm sounding (" & .name & ")"
                    Dim playstr As String = .asound
                    Try
                        ' Built-in sounds are stored as bare names and resolve to a .wav file in
                        ' the CTSounds folder under local app data. File and recorded sounds are
                        ' full paths.
                        If .soundfromfile = False And .recorded = False Then
                            playstr = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\" & playstr & ".wav"
                        Else
                            ' If a chosen sound file is missing, the embedded "alarmclock"
                            ' resource is written to CTSounds\alarmclock.wav, creating the folder
                            ' if needed, and that file plays instead.
                            If IO.File.Exists(playstr) = False Then
                                Dim Bytes(0) As Byte
                                Bytes = stb(My.Resources.ResourceManager.GetObject("alarmclock"))
                                If IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\") = False Then
                                    IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\")
                                End If
                                IO.File.WriteAllBytes(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\alarmclock.wav", Bytes)
                                playstr = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\alarmclock.wav"
                            End If
                        End If


                        ' Looping follows the alarm's own setting. Setting URL starts playback,
                        ' which raises the play-state changes handled above.
                        mplayer.settings.setMode("loop", .loopsound)
                        mplayer.settings.setMode("shuffle", True)
                        mplayer.URL = playstr
                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
                    End Try
                Else
                    sbstatus.Text = "Alarm time reached (" & .name & ")"
                End If

                If Not IsNothing(.tasks) Then
                    If .tasks.Count > 0 Then
                        ' Each task's location is started in turn. A failure is reported in its
                        ' own message box, and the remaining tasks still run.
                        For Each tsk As ctalarm.taskstruct In .tasks
                            Try
                                Process.Start(tsk.location)
                            Catch ex As Exception
                                MessageBox.Show("The error returned was """ & ex.Message & """", "Error Running Task")
                            End Try
                        Next
                    End If
                End If
                'bring the window to the foreground
                If My.Settings.focuswhenalarm = True Then
                    WindowState = FormWindowState.Normal
                    If Me.Visible = False Then Me.Show()
                    Activate()
                End If

                ' When the puzzle image is "random", randompuzzle supplies the name. The dialog is
                ' modal, so the code after it waits until the dialog closes.
                If .puzzle = True Then
                    If .puzzleimage = "random" Then
                        puzzle.pimg = randompuzzle()
                    Else
                        puzzle.pimg = .puzzleimage
                    End If
                    visualization.TopMost = False : TopMost = False
                    puzzback.ShowDialog(Me)
                    ' The puzzle closes only once solved, which turns the alarm off.
                    tsbalarmoff2.PerformClick()
                    visualization.TopMost = visualization.mnuontop.Checked
                    If fullscreen.Visible = False Then
                        TopMost = My.MySettings.Default.ontop
                    Else
                        TopMost = True
                    End If

                End If
                ' The marquee colour and text are kept in marqclr and marqtext, and the label is
                ' also set directly before the modal marquee dialog opens. The colour string is
                ' parsed as an HTML colour.
                If .showmarquee = True Then
                    TopMost = False
                    marqclr = System.Drawing.ColorTranslator.FromHtml(.marqueecolor)
                    marqtext = .marqueetext
                    visualization.TopMost = False
                    marquee.Label1.ForeColor = System.Drawing.ColorTranslator.FromHtml(.marqueecolor)
                    marquee.Label1.Text = .marqueetext
                    marquee.ShowDialog(Me)
                    visualization.TopMost = visualization.mnuontop.Checked
                    If fullscreen.Visible = False Then
                        TopMost = My.MySettings.Default.ontop
                    Else
                        TopMost = True
                    End If
                End If
            End With
            almtest = Nothing

        Else
            ' While an alarm is sounding, the next-alarm display is left as it was until the alarm
            ' ends.
            If acalarmsounding = True Then Exit Sub
            If snoozing = False Then
                If Not IsNothing(My.Settings.acalarms) Then
                    If My.Settings.acalarms.alarms.Count > 0 Then
                        ' Maps seconds-until-alarm to the alarm's position in the list.
                        ' SortedDictionary keeps the keys ascending, so the first entry is the
                        ' soonest alarm.
                        Dim rdict As New SortedDictionary(Of Integer, Integer)
                        Dim cdict As Integer
                        For Each alm As ctalarm In My.Settings.acalarms.alarms
                            With alm

                                If .enabled = True Then

                                    Dim acnddt As DateTime = .time
                                    Dim shortDayNames As String() = CultureInfo.CurrentCulture.DateTimeFormat.AbbreviatedDayNames
                                    Dim sdnar As String() = .days
                                    Dim sdncnt As Integer = 0
                                    ' The day search uses the culture's abbreviated day names,
                                    ' with Sunday at index 0. Today stays a candidate only if the
                                    ' alarm's time of day has not passed yet.
                                    Dim tdaystr As String = Format(Date.Today, "ddd")
                                    Dim indx As Integer = Array.IndexOf(shortDayNames, tdaystr)
                                    Dim t As Integer = 0

                                    ' Steps forward one day at a time until it reaches a day in
                                    ' the list, at most seven steps. For example, days {Mon, Wed}
                                    ' at 07:00 checked on Tuesday at 09:00 stop after one step, on
                                    ' Wednesday. A Monday-only alarm checked on Monday at 08:00
                                    ' needs seven steps and lands on next Monday.
                                    Do
                                        If sdnar.Contains(Format(Date.Today, "ddd")) = True And Date.Now.TimeOfDay.CompareTo(acnddt.TimeOfDay) < 0 Then
                                            Exit Do
                                        End If
                                        indx += 1
                                        sdncnt += 1
                                        If indx > 6 Then indx = 0
                                        If sdnar.Contains(shortDayNames(indx)) Then
                                            Exit Do
                                        End If
                                        t += 1

                                    Loop Until t > 6

                                    Dim cdtm As DateTime = Date.Now
                                    Dim dy As DateTime = cdtm.AddDays(sdncnt)

                                    ' Builds the alarm instant on the chosen day and adds one
                                    ' second. The span to it is therefore one second longer than
                                    ' the exact minute; for example, Wednesday 07:00:01.
                                    acnddt = New DateTime(dy.Year, dy.Month, dy.Day, acnddt.Hour, acnddt.Minute, acnddt.Second).AddSeconds(1)

                                    Dim entdt As DateTime = acnddt
                                    Dim nwtm As DateTime = Now
                                    Dim tspn As TimeSpan = (entdt.Subtract(nwtm))
                                    ' TotalSeconds is converted to an Integer key. If two alarms
                                    ' round to the same second, only the first one in the list is
                                    ' kept.
                                    If rdict.ContainsKey(tspn.TotalSeconds) = False Then
                                        rdict.Add(tspn.TotalSeconds, cdict)
                                    End If
                                Else
                                    ' This Idle and "None set" text for a disabled alarm is
                                    ' overwritten below whenever any enabled alarm produced an
                                    ' entry.
                                    If My.MySettings.Default.mode = "alarmclock" Then sbstatus.Text = "Idle"

                                    lblnext.Text = "None set"

                                    fullscreen.lblalarmtime.Text = "No alarms set."

                                End If
                                ' The index counts every alarm, disabled ones too. The value
                                ' stored in rdict is therefore the alarm's real position in the
                                ' list, which is what nextalarm and the edit dialog use.
                                cdict += 1
                            End With

                        Next
                        If rdict.Count > 0 Then
                            Dim spnNext As TimeSpan = TimeSpan.FromSeconds(rdict.ElementAt(0).Key)
                            My.Settings.nextalarm = rdict.ElementAt(0).Value
                            ' The next alarm's clock time is rebuilt from now plus the span and
                            ' shown as a short time followed by the abbreviated day.
                            Dim nexttime As DateTime = Now.AddSeconds(spnNext.TotalSeconds)
                            lblnext.Text = Format(nexttime, CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern & " ddd")
                            fullscreen.lblalarmtime.Text = "Next alarm: " & Format(nexttime, CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern & " ddd")
                            ' As with snooze, the single wake-up thread is set for 30 seconds
                            ' before the next alarm.
                            If waketimerset = False Then
                                waketimerset = True
                                mwaketime = nexttime.AddSeconds(-30).ToFileTime
                                thr = New System.Threading.Thread(AddressOf wakeup) : thr.IsBackground = True : thr.Start()
                            End If
                            If My.MySettings.Default.mode = "alarmclock" Then
                                sbstatus.Text = "Next alarm in " & spnNext.Days & "d " & spnNext.Hours & "h " & spnNext.Minutes & "m " & spnNext.Seconds & "s"
                                If tray.Visible = True Then tray.Text = "Next alarm in " & spnNext.Days & " days " & spnNext.Hours & " hours " & spnNext.Minutes & " minutes " & spnNext.Seconds & " seconds"
                            End If

                        Else
                            If My.MySettings.Default.mode = "alarmclock" Then sbstatus.Text = "Idle"
                            lblnext.Text = "None set"
                            fullscreen.lblalarmtime.Text = "No alarms set."
                        End If
                    Else
                        If My.MySettings.Default.mode = "alarmclock" Then sbstatus.Text = "Idle"
                        lblnext.Text = "None set"
                        fullscreen.lblalarmtime.Text = "No alarms set."
                    End If

                Else
                    If My.MySettings.Default.mode = "alarmclock" Then sbstatus.Text = "Idle"
                    lblnext.Text = "None set"
                    fullscreen.lblalarmtime.Text = "No alarms set."
                End If
            End If

        End If
    End Sub
 
    Private Sub tmrupdatecheck_Tick(sender As System.Object, e As System.EventArgs) Handles tmrupdatecheck.Tick
        If My.Settings.autoupdatecheck = True Then Web_update.Main(True)
    End Sub
    ''' <summary>
    ''' Style 0 switches every toolbar button to the "_s" image set and style 1 to the "_r" set. Any
    ''' other value leaves the images unchanged.
    ''' </summary>
    Public Sub changebuttons(style As Integer)
        Select Case style
            Case 0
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

                ' tsbswstart shows the stop image while sw.IsRunning is True and the start image
                ' otherwise. Call this again after that state changes so the icon stays in step.
                Select Case sw.IsRunning
                    Case False
                        tsbswstart.Image = My.Resources.start_s
                    Case True
                        tsbswstart.Image = My.Resources.stop_s
                End Select
                tsbswreset.Image = My.Resources.reset_s
            Case 1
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
                    Case False
                        tsbswstart.Image = My.Resources.start_r
                    Case True
                        tsbswstart.Image = My.Resources.stop_r
                End Select
                tsbswreset.Image = My.Resources.reset_r
        End Select
    End Sub


    ''' <summary>
    ''' Presses the alarm-off button once, then stops the timer so the auto-silence happens only
    ''' once per start.
    ''' </summary>
    Private Sub tmrautosilence_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrautosilence.Elapsed
        tsbalarmoff.PerformClick()
        tmrautosilence.Stop()
    End Sub
End Class
