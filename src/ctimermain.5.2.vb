' Runs the main window's alarm-clock behaviour. A periodic timer handler scans the saved alarms
' for one whose time fell since the previous tick and fires it: it changes the volume, plays a
' sound through the embedded media player, runs tasks and shows puzzle and marquee dialogs;
' otherwise it works out and displays the next upcoming alarm. The player's state-change handler
' decides whether a finished sound ends the alarm. voladjust and volreturn share the wasmuted and
' pvolume fields, so volreturn restores only what an earlier voladjust saved. Dialog handlers all
' drop TopMost so the modal dialog stays visible, then restore it from settings, keeping the main
' window on top while fullscreen shows.
Imports System.Windows.Forms
Imports System.Media
Imports System.Net.Mail
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports CoreAudioApi
Imports System.Globalization
Imports System.Security.Cryptography
Imports System.Xml.XPath
Imports System.Data.OleDb

Partial Public Class ctimermain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the options dialog on its second tab. Afterwards it reapplies settings that the dialog
    ''' may have changed: it refreshes fullscreen, reloads the fullscreen form if it is showing,
    ''' re-runs brightcheck and restores each window's TopMost state.
    ''' </summary>
    Private Sub mnucdalarm_Click(sender As System.Object, e As System.EventArgs)
        ' Both windows lose TopMost first, so neither can cover the modal options dialog while it
        ' is open.
        visualization.TopMost = False
        Me.TopMost = False
        options.TabControl1.SelectedIndex = 1
        options.StartPosition = FormStartPosition.CenterParent
        options.ShowDialog(Me)
        updatefs()
        If fullscreen.Visible Then
            fullscreen.fullscreen_Load(Me, System.EventArgs.Empty)
        End If
        brightcheck()
        visualization.TopMost = visualization.mnuontop.Checked
        ' While fullscreen is visible the main window is kept on top whatever the ontop setting
        ' says; the same rule appears in every dialog handler below.
        If fullscreen.Visible = False Then
            Me.TopMost = My.Settings.ontop
        Else
            Me.TopMost = True
        End If
    End Sub
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        'This code listens for a Windows message
        'from a second instance. When the message is
        'received, the ShowMe subroutine is called.
        If m.Msg = NativeMethods.WM_SHOWME Then
            ShowMe()
        End If
        ' The base call runs for every message, including WM_SHOWME, so normal window processing
        ' is never skipped.
        MyBase.WndProc(m)

    End Sub
    Public Sub ShowMe()
        ' If the form is minimized, bring it back
        ' to its "Normal" state. 
        If WindowState = FormWindowState.Minimized Then
            WindowState = FormWindowState.Normal
        End If
        Me.Show()
        ' Get our current "TopMost" value
        Dim top As Boolean = TopMost
        ' Make our form jump to the top of everything 
        TopMost = True
        ' Set it back to whatever it was 
        TopMost = top
    End Sub
    Private Sub mnuprefexit_Click(sender As System.Object, e As System.EventArgs)
        ' Exit from this menu reuses the tray menu's exit item, so both paths run the same
        ' shutdown code.
        traymnuexit.PerformClick()
    End Sub

    ''' <summary>
    ''' Picks one of the six built-in puzzle image names at random for alarms whose puzzleimage
    ''' setting is "random".
    ''' </summary>
    Function randompuzzle() As String

        Dim puzzles(6) As String
        puzzles = {"pturtle", "pelephant", "ppanda", "phippo", "pdolphin", "pbutterfly"}
        Dim Rnd As New Random
        Dim randomnumber As Integer
        ' Next(0, 6) excludes the upper bound, so it returns 0 through 5 and each of the six names
        ' is equally likely.
        randomnumber = Rnd.Next(0, 6)
        Return puzzles(randomnumber)
    End Function

    Private Sub OnVolumeNotification(ByVal data As AudioVolumeNotificationData)
        ' Volume notifications can arrive off the UI thread, so the call is re-sent through Invoke
        ' onto the form's thread before anything else runs.
        If Me.InvokeRequired Then
            Dim d As New AudioEndpointVolumeNotificationDelegate(AddressOf OnVolumeNotification)
            Me.Invoke(d, New Object() {data})
        Else
            Dim lPercent As Long = CInt((data.MasterVolume * 100))
        End If
    End Sub
    ''' <summary>
    ''' Double-clicking the next-alarm label opens the alarm editor. When alarms exist, the editor
    ''' opens in edit mode on the alarm index that the timer handler last stored in
    ''' My.Settings.nextalarm; otherwise it opens to create a new alarm.
    ''' </summary>
    Private Sub lblnext_DoubleClick(sender As System.Object, e As System.EventArgs)
        If IsNothing(My.Settings.acalarms) = False Then
            ' The value 0 converts to False here, so this drops TopMost exactly as the other
            ' handlers do.
            visualization.TopMost = 0
            Me.TopMost = 0
            If My.Settings.acalarms.alarms.Count > 0 Then
                createalarm.editing = True
                ' nextalarm is the index of the soonest alarm, chosen in tmralarmclock2_Elapsed
                ' from its sorted table of seconds until each alarm.
                createalarm.editidx = My.Settings.nextalarm
            End If
            createalarm.ShowDialog(Me)

            If fullscreen.Visible = False Then
                Me.TopMost = My.Settings.ontop
            Else
                Me.TopMost = True
            End If

            visualization.TopMost = visualization.mnuontop.Checked
        Else
            Me.TopMost = False
            createalarm.ShowDialog(Me)
            visualization.TopMost = visualization.mnuontop.Checked
            If fullscreen.Visible = False Then
                Me.TopMost = My.Settings.ontop
            Else
                Me.TopMost = True
            End If
        End If
    End Sub
    Private Sub mnuhints_Click(sender As System.Object, e As System.EventArgs)
        Me.TopMost = False
        visualization.TopMost = False
        hints.ShowDialog(Me)


        visualization.TopMost = visualization.mnuontop.Checked

        If fullscreen.Visible = False Then
            Me.TopMost = My.Settings.ontop
        Else
            Me.TopMost = True
        End If
    End Sub
    ''' <summary>
    ''' The visualization window's visibility follows the menu check state; hiding it keeps the form
    ''' instance, so it can be shown again later.
    ''' </summary>
    Private Sub mnuvis_CheckedChanged(sender As System.Object, e As System.EventArgs)
        If mnuvis.Checked = True Then
            visualization.Show()
        Else
            visualization.Hide()
        End If
    End Sub
    ''' <summary>
    ''' Reacts to the media player finishing or starting a sound, deciding whether a stop means the
    ''' alarm is over.
    ''' </summary>
    Private Sub mplayer_PlayStateChange(sender As System.Object, e As AxWMPLib._WMPOCXEvents_PlayStateChangeEvent)
        Select Case e.newState
            Case 1  'STOP
                ' A stop while wsoundplaying is set only clears that flag and restores the volume;
                ' no alarm state is touched.
                If wsoundplaying = True Then
                    wsoundplaying = False
                    If My.Settings.autovol = True Then
                        volreturn()
                    End If
                Else
                    ' In countdown mode without looping there are three cases. With autorestart on
                    ' and autorestartbutton off, aalmoff runs but alarmsounding is left set. With
                    ' autorestart off, aalmoff runs and alarmsounding is cleared. With both on,
                    ' neither happens.
                    If My.Settings.mode = "countdown" And My.Settings.loopsound = False Then
                        If My.Settings.autorestart = True And My.Settings.autorestartbutton = False Then
                            aalmoff()
                        ElseIf My.Settings.autorestart = False Then
                            aalmoff()
                            alarmsounding = False
                        End If
                        If My.Settings.autovol = True Then
                            volreturn()
                        End If
                    ElseIf My.Settings.mode = "alarmclock" Then
                        If Not IsNothing(curralm) Then
                            ' In alarm-clock mode a non-looping alarm that cannot snooze ends when
                            ' its sound ends, by clicking the alarm-off toolbar button so its
                            ' handler does the full shutdown.
                            If curralm.loopsound = False And curralm.snooze = False Then
                                tsbalarmoff2.PerformClick()
                                alarmsounding = False
                            End If
                        End If
                    End If
                End If
            Case 3 'PLAY 
                ' Playback starting marks the alarm as sounding, whichever mode started it.
                alarmsounding = True
        End Select


    End Sub

    ''' <summary>
    ''' Rebuilds the labels submenu each time it opens, one item per saved label.
    ''' </summary>
    Private Sub mnulabels_DropDownOpening(sender As System.Object, e As System.EventArgs)
        ' Reload pulls in labels saved elsewhere since settings were last read, so the menu
        ' matches what is stored.
        My.Settings.Reload()
        If IsNothing(My.Settings.labels) = False Then
            ' With no saved labels the method returns before Clear, so the submenu keeps whatever
            ' items it already had.
            If My.Settings.labels.Count = 0 Then
                Exit Sub
            End If
            mnulabels.DropDownItems.Clear()

            For Each item In My.Settings.labels
                Dim adm As ToolStripItemCollection = mnulabels.DropDownItems
                Dim tmci As ToolStripMenuItem = New ToolStripMenuItem(item, Nothing, New EventHandler(AddressOf loadlabel))
                AddHandler tmci.MouseUp, AddressOf label_mouseup
                ' The item's Name is the label text, which lets the click and mouse-up handlers
                ' tell which label was chosen.
                tmci.Name = item
                tmci.ToolTipText = "Left-click to use label. Right-click to delete."
                adm.Add(tmci)
            Next
        End If
    End Sub

    Private Sub ToolStripMenuItem4_Click_1(sender As System.Object, e As System.EventArgs)
        Try
            Process.Start("http://www.timersoft.example/cool_timer_deluxe.shtml")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.timersoft.example/cool_timer_deluxe.shtml.""", vbExclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the default playback device to volume percent (for example 75 becomes a scalar of
    ''' 0.75). It first saves the current mute state and level into wasmuted and pvolume for
    ''' volreturn, and unmutes the device so the alarm can be heard.
    ''' </summary>
    Private Sub voladjust(volume As Integer)
        Try
            Dim DevEnum As MMDeviceEnumerator = New MMDeviceEnumerator()
            Dim device As MMDevice = DevEnum.GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)
            wasmuted = device.AudioEndpointVolume.Mute
            pvolume = device.AudioEndpointVolume.MasterVolumeLevelScalar
            If wasmuted = True Then
                device.AudioEndpointVolume.Mute = False
            End If
            Dim newvolume As Single = volume / 100
            device.AudioEndpointVolume.MasterVolumeLevelScalar = newvolume
        Catch ex As Exception
            wasmuted = vsound.GetMute()
            If wasmuted = True Then
                vsound.SetMute(False)
            End If
            ' The fallback level is divided by 100 so pvolume always holds a 0 to 1 fraction,
            ' which both branches of volreturn expect.
            pvolume = vsound.GetVolume / 100
            vsound.SetVolume(volume)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes voladjust: it mutes again if the device was muted before and restores the saved
    ''' level. It must follow a voladjust call, because it reads only the fields that call filled.
    ''' </summary>
    Private Sub volreturn()
        Try
            Dim DevEnum As MMDeviceEnumerator = New MMDeviceEnumerator()
            Dim device As MMDevice = DevEnum.GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)
            If wasmuted = True Then
                device.AudioEndpointVolume.Mute = True
            End If
            device.AudioEndpointVolume.MasterVolumeLevelScalar = pvolume
        Catch ex As Exception
            If wasmuted = True Then
                vsound.SetMute(True)
            End If
            ' pvolume is a fraction, so it is scaled back to 0 to 100 for vsound (0.75 becomes
            ' 75).
            vsound.SetVolume(CInt(pvolume * 100))
        End Try

    End Sub

    ''' <summary>
    ''' Holds the time of the previous alarm check; MinValue means no check has run yet.
    ''' </summary>
    Private lastalarmcheck As DateTime = DateTime.MinValue

    Private Sub tmralarmclock2_Elapsed(sender As System.Object, e As System.Timers.ElapsedEventArgs)
        Dim checknow As DateTime = Now
        ' The check window runs from the previous tick to now, so an alarm matches exactly once
        ' however the ticks fall. For a 7:30 alarm, ticks at 7:29:59.6 and 7:30:00.4 match on the
        ' second tick, and the next tick starts after 7:30:00. On the first tick the window
        ' reaches back one second.
        Dim checkfrom As DateTime = If(lastalarmcheck = DateTime.MinValue, checknow.AddSeconds(-1), lastalarmcheck)
        lastalarmcheck = checknow
        If curralm Is Nothing Then
            ' curralm gets an empty alarm so later code that reads it never meets Nothing before a
            ' real alarm has matched.
            curralm = New ctalarm
        End If
        Dim matchedalarm = False
        Dim showsnooze = False
        Dim matchedidx As Integer
        ' While snoozing, with nothing sounding, the saved alarms are not scanned; only the snooze
        ' countdown is updated and checked.
        If snoozing = True And acalarmsounding = False Then
            Dim snoozeout As DateTime = snoozealm.newsnoozetime
            Dim nowis As DateTime = Now
            Dim tillsnooze As TimeSpan = snoozeout.Subtract(nowis)
            If My.Settings.mode = "alarmclock" Then
                sbstatus.Text = "Snoozing for " & tillsnooze.Minutes & " m " & tillsnooze.Seconds & " s"
                fullscreen.lblalarmtime.Text = "Snoozing for " & tillsnooze.Minutes & " m " & tillsnooze.Seconds & " s"
            End If

            If waketimerset = False Then
                waketimerset = True
                ' mwaketime is set 30 seconds before the target time, in file-time format.
                ' waketimerset ensures only one wakeup thread is started until that flag is
                ' cleared.
                mwaketime = snoozeout.AddSeconds(-30).ToFileTime
                thr = New Threading.Thread(AddressOf wakeup)
                ' As a background thread it runs wakeup without blocking the UI and does not keep
                ' the process alive on exit.
                thr.IsBackground = True
                thr.Start()
            End If

            ' The snooze fires when both the minutes and the seconds parts of the remaining span
            ' are zero, which is the sub-second window around the snooze time.
            If tillsnooze.Minutes = 0 And tillsnooze.Seconds = 0 Then
                showsnooze = True
            End If
        Else

            If IsNothing(My.Settings.acalarms) = False Then
                If My.Settings.preventhibernate = True Then
                    PowerManager.PowerSaveOff()
                End If
                ' Alarms are tested in list order and the first match wins; any other alarm
                ' matching the same tick is not fired.
                For i = 0 To My.Settings.acalarms.alarms.Count - 1
                    Dim item As ctalarm = My.Settings.acalarms.alarms(i)
                    With item       'need to match alarm to day as well
                        Dim alarmtime As DateTime = New DateTime(Now.Year, Now.Month, Now.Day, item.time.Hour, item.time.Minute, 0)
                        ' This matches when the alarm's hour and minute, with seconds at zero,
                        ' fall after the previous tick and up to this one. The weekday is also
                        ' checked against today's culture abbreviation.
                        If .enabled = True And alarmtime > checkfrom And alarmtime <= checknow And .days.Contains(Format(Date.Today, "ddd")) Then
                            matchedalarm = True
                            matchedidx = i
                            curralm = My.Settings.acalarms.alarms(i)
                            Exit For
                        End If
                    End With
                Next

            End If
        End If

        ' A matched alarm or an expired snooze fires only when no alarm is already sounding, so a
        ' sounding alarm is never restarted on top of itself.
        If (showsnooze = True Or matchedalarm = True) And acalarmsounding = False Then
            Dim alarmtmp As New ctalarm
            If matchedalarm = True Then
                alarmtmp = curralm
            ElseIf showsnooze = True Then
                alarmtmp = snoozealm
            End If


            With alarmtmp
                ' Clicking the alarm-clock mode menu item switches the UI into that mode before
                ' the alarm's effects run.
                mnumodeac.PerformClick()

                tsbalarmoff2.Enabled = True
                ' Snooze is offered only if the alarm allows it and lastsnooze is not set.
                If .snooze = True And lastsnooze = False Then
                    tsbsnooze.Enabled = True
                End If

                If .autovol = True Or IsNothing(.autovol) Then
                    voladjust(.volume)
                End If

                ' Fade-in starts the player at volume zero and starts tmrfadein.
                If .fadein = True Then
                    mplayer.settings.volume = 0
                    tmrfadein.Start()
                End If

                If .asound <> "" Then
                    acalarmsounding = True
                    sbstatus.Text = "Alarm sounding (" & .name & ")"
                    Dim sndfile As String = .asound
                    Try
                        ' Built-in sounds are stored by name and resolved to a .wav file under
                        ' local application data (the name bell becomes ...\CTSounds\bell.wav);
                        ' file and recorded sounds already hold a full path.
                        If .soundfromfile = False And .recorded = False Then
                            sndfile = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\" & sndfile & ".wav"
                        End If
                        ' Loop mode follows the alarm's setting, which is what
                        ' mplayer_PlayStateChange checks when the sound stops.
                        mplayer.settings.setMode("loop", .loopsound)
                        mplayer.settings.setMode("shuffle", True)
                        mplayer.URL = sndfile
                    Catch ex As Exception
                        MsgBox(ex.Message, vbExclamation, "Error")
                    End Try

                Else
                    sbstatus.Text = "Alarm time reached (" & .name & ")"
                End If

                ' Each task is started in turn; a failure shows its message and the loop goes on
                ' with the next task.
                If IsNothing(.tasks) = False AndAlso .tasks.Count > 0 Then
                    For Each itm As ctalarm.taskstruct In .tasks
                        Try
                            Process.Start(itm.location)
                        Catch ex As Exception
                            MessageBox.Show("The error returned was """ & ex.Message & """", "Error Running Task")
                        End Try
                    Next
                End If

                If My.Settings.focuswhenalarm Then
                    Me.WindowState = FormWindowState.Normal
                    If Not Me.Visible Then Me.Show()
                    Me.Activate()
                End If

                If .puzzle = True Then
                    If .puzzleimage = "random" Then
                        puzzle.pimg = randompuzzle()
                    Else
                        puzzle.pimg = .puzzleimage
                    End If

                    visualization.TopMost = False
                    Me.TopMost = False
                    ' The puzzle dialog is modal, so the rest of this handler and the timer's UI
                    ' work wait until it is dismissed.
                    puzzback.ShowDialog(Me)
                    visualization.TopMost = visualization.mnuontop.Checked

                    If fullscreen.Visible = False Then
                        Me.TopMost = My.Settings.ontop
                    Else
                        Me.TopMost = True
                    End If

                End If

                If .showmarquee = True Then
                    Me.TopMost = False
                    ' marqueecolor is an HTML colour string, for example "#FF0000" or "Red",
                    ' converted for both the stored colour and the label.
                    marqclr = ColorTranslator.FromHtml(.marqueecolor)
                    marqtext = .marqueetext
                    visualization.TopMost = False
                    marquee.Label1.ForeColor = ColorTranslator.FromHtml(.marqueecolor)
                    marquee.Label1.Text = .marqueetext
                    marquee.ShowDialog(Me)
                    visualization.TopMost = visualization.mnuontop.Checked

                    If fullscreen.Visible = False Then
                        Me.TopMost = My.Settings.ontop
                    Else
                        Me.TopMost = True
                    End If

                End If

            End With
        ElseIf acalarmsounding = False Then
            ' When nothing is firing or snoozing, the next alarm is worked out for the labels, the
            ' status bar and the tray tip.
            If snoozing = False Then
                If IsNothing(My.Settings.acalarms) = False Then
                    If My.Settings.acalarms.alarms.Count > 0 Then

                        'Calc next alarm
                        Dim nextaidx As System.Collections.Generic.SortedDictionary(Of Integer, Integer) = New SortedDictionary(Of Integer, Integer)
                        Dim sidx As Integer = 0
                        For Each alm As ctalarm In My.Settings.acalarms.alarms


                            With alm
                                ' A disabled alarm writes the "none set" texts, but any enabled
                                ' alarm that adds an entry has those texts overwritten after the
                                ' loop.
                                If .enabled = False Then 'JUST SET TEXT

                                    If My.Settings.mode = "alarmclock" Then
                                        sbstatus.Text = "Idle"
                                    End If
                                    lblnext.Text = "None set"
                                    fullscreen.lblalarmtime.Text = "No alarms set."
                                Else
                                    Dim checktime As DateTime = .time

                                    ' Copy the abbreviated weekday names made from the current culture into strArray.
                                    Dim abbr As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
                                    Dim strArray As String() = abbr.AbbreviatedDayNames
                                    Dim todayidx As Integer
                                    Dim stopidx As Integer
                                    Dim currentday As Integer = 0
                                    Dim strArray2 = .days
                                    ' todayidx is today's place in the culture's abbreviated day
                                    ' list, which the loop below steps through cyclically.
                                    todayidx = Array.IndexOf(strArray, Format(Date.Today, "ddd"))

                                    'When does it sound?
                                    For stopidx = 0 To 6
                                        If strArray2.Contains(Format(Date.Today, "ddd")) And Date.Now.TimeOfDay.CompareTo(checktime.TimeOfDay) < 0 Then
                                            Exit For
                                        End If

                                        todayidx = todayidx + 1
                                        currentday = currentday + 1
                                        If todayidx > 6 Then
                                            todayidx = 0
                                        End If
                                        If strArray2.Contains(strArray(todayidx)) Then
                                            Exit For
                                        End If

                                    Next
                                    'end when does it sound
                                    Dim startdate As DateTime = Date.Now()
                                    Dim newdate As DateTime = startdate.AddDays(currentday)
                                    ' The alarm's hour and minute are placed on the chosen date,
                                    ' with the stored second plus one.
                                    checktime = New DateTime(newdate.Year, newdate.Month, newdate.Day, checktime.Hour, checktime.Minute, checktime.Second + 1)
                                    Dim nextalarm As DateTime = checktime

                                    Dim currtime As DateTime = Now
                                    Dim tilnext As TimeSpan = nextalarm.Subtract(currtime)

                                    ' TotalSeconds becomes an integer key. When two alarms are due
                                    ' at the same second, the first in the list keeps the slot.
                                    If nextaidx.ContainsKey(tilnext.TotalSeconds) = False Then
                                        nextaidx.Add(tilnext.TotalSeconds, sidx)
                                    End If
                                End If
                            End With
                            sidx = sidx + 1
                        Next


                        If nextaidx.Count > 0 Then
                            Dim tilnext As TimeSpan = TimeSpan.FromSeconds(nextaidx.ElementAt(0).Key)
                            My.Settings.nextalarm = nextaidx.ElementAt(0).Value
                            ' Adding the seconds back to now gives the absolute next alarm time
                            ' shown on the labels.
                            Dim nextbpromptdt As DateTime = Now.AddSeconds(tilnext.TotalSeconds)
                            lblnext.Text = Format(nextbpromptdt, CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern & " ddd")
                            fullscreen.lblalarmtime.Text = "Next alarm: " & Format(nextbpromptdt, CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern & " ddd")

                            ' The wakeup thread is armed for 30 seconds before the next alarm,
                            ' once until waketimerset is cleared.
                            If waketimerset = False Then
                                waketimerset = True
                                mwaketime = nextbpromptdt.AddSeconds(-30).ToFileTime
                                thr = New Threading.Thread(AddressOf wakeup)
                                thr.IsBackground = True
                                thr.Start()
                            End If

                            If My.Settings.mode = "alarmclock" Then


                                sbstatus.Text = "Next alarm in " & tilnext.Days & "d " & tilnext.Hours & "h " & tilnext.Minutes & "m " & tilnext.Seconds & "s"
                                If tray.Visible Then
                                    tray.Text = "Next alarm in " & tilnext.Days & " days " & tilnext.Hours & " hours " & tilnext.Minutes & " minutes " & tilnext.Seconds & " seconds"
                                End If
                            End If
                        Else

                            If My.Settings.mode = "alarmclock" Then
                                sbstatus.Text = "Idle"
                            End If
                            lblnext.Text = "None set"
                            fullscreen.lblalarmtime.Text = "No alarms set."

                        End If
                    Else

                        If My.Settings.mode = "alarmclock" Then
                            sbstatus.Text = "Idle"
                        End If
                        lblnext.Text = "None set"
                        fullscreen.lblalarmtime.Text = "No alarms set."

                    End If
                Else

                    If My.Settings.mode = "alarmclock" Then
                        sbstatus.Text = "Idle"
                    End If
                    lblnext.Text = "None set"
                    fullscreen.lblalarmtime.Text = "No alarms set."

                End If
            End If
        End If

    End Sub

    Private Sub tmrupdatecheck_Tick(sender As System.Object, e As System.EventArgs)
        If My.Settings.autoupdatecheck = True Then
            Web_update.Main(True)
        End If
    End Sub
    ''' <summary>
    ''' Swaps every toolbar button to one of two icon sets: style 0 uses the _s resources and style
    ''' 1 the _r resources. Any other value leaves the icons as they are.
    ''' </summary>
    Sub changebuttons(ByVal style As Integer)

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
                ' Nothing converts to False for a Boolean, so the first case matches a stopped
                ' stopwatch and shows start; a running one shows stop.
                Select Case sw.IsRunning
                    Case Nothing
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
                    Case Nothing
                        tsbswstart.Image = My.Resources.start_r
                    Case True
                        tsbswstart.Image = My.Resources.stop_r
                End Select

                tsbswreset.Image = My.Resources.reset_r
        End Select
    End Sub

    ''' <summary>
    ''' Silences the alarm through the alarm-off button's own handler. It then stops the timer so
    ''' the action happens once per start.
    ''' </summary>
    Private Sub tmrautosilence_Elapsed(sender As System.Object, e As System.Timers.ElapsedEventArgs)
        tsbalarmoff.PerformClick()
        tmrautosilence.Stop()
    End Sub

    ''' <summary>
    ''' Marks the button-style menu item whose Tag holds the stored buttonstyle number.
    ''' </summary>
    Private Sub mnubttns_DropDownOpening(sender As System.Object, e As System.EventArgs)
        For Each itm As ToolStripMenuItem In mnubttns.DropDownItems

            If My.Settings.buttonstyle = CInt(itm.Tag) Then
                itm.Checked = True
            End If
        Next
    End Sub

 
End Class
