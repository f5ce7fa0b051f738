' A form for creating, editing or cloning one alarm and saving it into the alarm lists held in
' My.Settings. On load it records the system volume and mute state, then fills the controls either
' with defaults or from the stored alarm at editidx. The sound, volume, day, marquee and task
' controls work on form state: built-in sounds play from resources through a SoundPlayer, while
' chosen files play through the media player control. Saving turns the controls into a new
' ctalarm, places it by the editing and one-time flags, and persists the settings. Closing the
' form then restores the volume and mute state recorded at load.
Imports System.Media
Imports System.Threading
Imports System.Data.OleDb
Imports WMPLib
Imports System.Xml.Serialization
Imports System.Runtime.InteropServices
Public Class createalarm
    ''' <summary>
    ''' Path of the playlist built in the crplaylist dialog, read by bttncrpl_Click once that dialog
    ''' returns OK.
    ''' </summary>
    Public plfname As String
    Private voladjusted As Boolean
    ''' <summary>
    ''' Mute state found by getvol, so that volreturn can mute again only if the system was muted
    ''' before the form opened.
    ''' </summary>
    Private wasmuted As Boolean
    ''' <summary>
    ''' Master volume as a 0 to 1 scalar, saved by getvol and written back by volreturn.
    ''' </summary>
    Private pvolume As Single
    ''' <summary>
    ''' Set by a scroll or press on the volume slider, so that MouseUp plays the sample "ding" only
    ''' after a real adjustment.
    ''' </summary>
    Private moused As Boolean
    ''' <summary>
    ''' True while createalarm_Load fills the controls or a save sets a one-off alarm's day, so
    ''' daybttn_checkchg does not undo those day choices or reset the quick-select box.
    ''' </summary>
    Private loading As Boolean
    Public tasks() As System.Collections.Specialized.NameValueCollection

#Region "Dll Imports"

    ''' <summary>
    ''' The mute command goes in the high word of lParam, as WM_APPCOMMAND expects; each send
    ''' toggles mute rather than setting it.
    ''' </summary>
    Private Const APPCOMMAND_VOLUME_MUTE As Integer = &H80000
    Private Const WM_APPCOMMAND As Integer = &H319
    Declare Function SendMessageW Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

#End Region

#Region "Properties"
    ''' <summary>
    ''' Shared by the preview, the volume "ding" and the Stop button, and replaced whenever a
    ''' non-looping sound starts, so Stop and FormClosing always act on the latest one.
    ''' </summary>
    Dim player As New System.Media.SoundPlayer
    ''' <summary>
    ''' Fallback mixer used by the volume methods when the Core Audio endpoint cannot be reached; it
    ''' works on a 0 to 100 scale.
    ''' </summary>
    Dim vSound As New Soundctl
    ''' <summary>
    ''' Entries bound to comboacsounds; it holds at most one "&lt;File&gt;" entry, because the
    ''' browse and playlist handlers replace any earlier one.
    ''' </summary>
    Dim soundarray As New ArrayList
    Public editing As Boolean
    Public cloning As Boolean
    ''' <summary>
    ''' Index into My.Settings.acalarms.alarms of the alarm to load when editing or cloning, and of
    ''' the alarm to replace when editing.
    ''' </summary>
    Public editidx As Integer
    ''' <summary>
    ''' Puzzle image key saved with the alarm; the value "random" is resolved only when previewing.
    ''' </summary>
    Public pimg As String = "pclock"
#End Region

#Region "Form Events"

    Private Sub createalarm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposing here releases the form's players and controls once it has closed.
        Me.Dispose()
    End Sub

    Private Sub createalarm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Runs before the form goes away, whether it closes by Save, Cancel or the window button,
        ' so the volume and mute changes made for previewing never outlive the form.
        volreturn()
        If Not player Is Nothing Then
            player.Stop()
        End If
        mplayer.Ctlcontrols.stop()
        mplayer.URL = Nothing
    End Sub

    Private Sub createalarm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Stays True until every control has been filled, so day-button changes made here do not
        ' trigger the one-day guard in daybttn_checkchg.
        loading = True
        ' Reads the volume before anything can play, because voladjust and the slider change it
        ' from here on.
        getvol()
        mplayer.settings.volume = 75
        cmboqs.SelectedIndex = 0
        ' The time picker uses the current culture's short time pattern, so a 12-hour or 24-hour
        ' display follows the user's settings.
        alarmtime.CustomFormat = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern
        ts_days.Renderer = New CustomRenderer
        Dim i As Integer
        Dim days() As String
        days = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.AbbreviatedDayNames
        ' Labels the buttons in toolstrip order with the culture's abbreviated day names, which
        ' start at Sunday. These labels are the strings saved in an alarm's days and matched when
        ' it is reloaded.
        For Each c As ToolStripButton In ts_days.Items
            c.Text = days(i)
            i = i + 1
            AddHandler c.CheckedChanged, AddressOf daybttn_checkchg
        Next
        cpdigits.AddDigitColors()
        With soundarray
            ' Filled only when empty, so entries added for a file or recording are not joined by a
            ' second copy of the built-in list.
            If .Count = 0 Then
                .Add(New soundlist("<No Sound>", ""))
                .Add(New soundlist("Alarm Beep 1", "beepalarm"))
                .Add(New soundlist("Alarm Beep 2", "beepalarm2"))
                .Add(New soundlist("Alarm Beep 3", "beepalarm3"))
                .Add(New soundlist("Alarm Clock", "alarmclock"))
                .Add(New soundlist("Birds", "birds"))
                .Add(New soundlist("Boing", "boing"))
                .Add(New soundlist("Bubbles", "bubbles"))
                .Add(New soundlist("Church Bell", "churchbell"))
                .Add(New soundlist("Crickets", "crickets"))
                .Add(New soundlist("Cuckoo", "cuckoo"))
                .Add(New soundlist("Dog Bark", "dogbark"))
                .Add(New soundlist("Old Car Horn", "oldhorn"))
                .Add(New soundlist("Rooster", "rooster"))
                .Add(New soundlist("School Bell", "schoolbell"))
                .Add(New soundlist("Wind Chimes", "windchimes"))
            End If
        End With
        Dim selectedsound As New Object
        ' Cloning loads the same fields as editing but leaves editing False, so the save adds a
        ' new alarm instead of replacing the one at editidx.
        If editing = True Or cloning = True Then
            If editing = True Then
                Me.Text = "Edit Alarm"
            End If
            With My.Settings.acalarms.alarms(editidx)
                If Not String.IsNullOrEmpty(.puzzleimage) Then
                    pimg = .puzzleimage
                End If
                txtname.Text = .name
                chkpuzzle.Checked = .puzzle
                ' The box is ticked when the stored flag is true or has no value.
                chkautoadjvol.Checked = .autovol Or IsNothing(.autovol)
                chkrepeat.Checked = .repeat
                ' A tempidx above zero means this alarm is already a one-time change whose
                ' original is kept in tempalarms.
                chktemp.Checked = .tempidx > 0
                ' Only the hour and minute are kept, moved onto today's date with zero seconds;
                ' for example, a stored 06:45 yesterday becomes 06:45 today.
                alarmtime.Value = New DateTime(Now.Year, Now.Month, Now.Day, .time.Hour, .time.Minute, 0)
                For Each c As ToolStripButton In ts_days.Items
                    c.Checked = .days.Contains(c.Text)
                Next
                ' Built-in sounds are found again by resource name. Recorded and file sounds
                ' become new list entries whose ItemData is the stored path.
                If Not .soundfromfile And Not .recorded Then
                    Dim s As String = .asound
                    For Each sound As soundlist In soundarray
                        If sound.ItemData = s Then
                            selectedsound = sound
                            Exit For
                        End If
                    Next
                ElseIf .recorded = True Then
                    Dim s As New soundlist("<Recorded>", .asound)
                    soundarray.Add(s)
                    selectedsound = s
                Else
                    Dim s As New soundlist("<File>", .asound)
                    soundarray.Add(s)
                    selectedsound = s
                    ToolTip2.SetToolTip(Me.comboacsounds, .asound)
                End If
                With comboacsounds
                    .DisplayMember = "Name"
                    .ValueMember = "Itemdata"
                    .DataSource = soundarray
                    .SelectedItem = selectedsound
                End With
                chkenabled.Checked = .enabled
                Chkloop.Checked = .loopsound
                chkshowmarquee.Checked = .showmarquee
                pnlmarquee.Enabled = chkshowmarquee.Checked
                txtmarqueemsg.Text = .marqueetext
                chkfade.Checked = .fadein
                With cpdigits
                    ' The colour is stored as an HTML string. If it is not one of the digit
                    ' colours, SelectedItem stays Nothing and red is used instead.
                    .SelectedValue = System.Drawing.ColorTranslator.FromHtml(My.Settings.acalarms.alarms(editidx).marqueecolor)
                    If .SelectedItem Is Nothing Then
                        .SelectedValue = Color.Red
                    End If
                End With
                chksnooze.Checked = .snooze
                ' The snooze combo boxes hold strings, so the stored numbers are matched by their
                ' text.
                cmbosnoozetime.SelectedItem = .snoozedur.ToString
                volcontrol.Value = .Volume
                cmbsnoozerep.SelectedItem = .snoozerep.ToString
                If Not IsNothing(.tasks) Then
                    If .tasks.Count > 0 Then
                        For Each t As ctalarm.taskstruct In .tasks
                            Dim itm As ListViewItem
                            itm = lvtasks.Items.Add(t.name)
                            itm.Tag = t.location
                            itm.Name = t.type
                            Dim ico As Icon
                            ' File tasks show their own file's icon and URL tasks show the default
                            ' browser's icon. fileicon falls back to the application icon when the
                            ' path is not an existing file.
                            If t.type = "file" Then
                                ico = fileicon(t.location)
                                imglisttasks.Images.Add(ico)
                            Else
                                ico = fileicon(defaultbrowser)
                                imglisttasks.Images.Add(ico)
                            End If
                            ' The icon was just appended, so its index is the last one in the
                            ' image list.
                            itm.ImageIndex = imglisttasks.Images.Count - 1
                        Next
                    End If
                End If
            End With
        Else
            With comboacsounds
                .DisplayMember = "Name"
                .ValueMember = "Itemdata"
                .DataSource = soundarray
                ' Index 1 is "Alarm Beep 1", the first real sound after "<No Sound>".
                .SelectedItem = .Items(1)
            End With
            ' New alarms default to 07:00 today, red marquee digits, a looping sound and the
            ' second and third entries of the snooze duration and repeat boxes.
            alarmtime.Value = New DateTime(Now.Year, Now.Month, Now.Day, 7, 0, 0)
            pnlmarquee.Enabled = chkshowmarquee.Checked
            cpdigits.SelectedValue = Color.Red
            cmbosnoozetime.SelectedIndex = 1
            cmbsnoozerep.SelectedIndex = 2
            Chkloop.Checked = True
            pimg = "pclock"
        End If
        loading = False
    End Sub

#End Region

#Region "Button Events"
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The marquee text is required only when the marquee is switched on.
        If String.IsNullOrEmpty(txtmarqueemsg.Text) And chkshowmarquee.Checked Then
            MessageBox.Show("You haved selected to show the marquee message when the alarm sounds but didn't specify any text for it.", "Marquee Text Empty", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtmarqueemsg.Focus()
            Exit Sub
        End If
        Dim tempstr As New System.Text.StringBuilder
        Dim a As New ctalarm
        With a
            ' A one-time alarm gets exactly one day: today if its time is still ahead, otherwise
            ' tomorrow. loading keeps daybttn_checkchg from undoing these changes while buttons
            ' are unchecked.
            If chkrepeat.Checked = False Then
                .repeat = False
                loading = True
                Dim at As TimeSpan = alarmtime.Value.TimeOfDay
                If at > Now.TimeOfDay Then
                    For Each tb As ToolStripButton In ts_days.Items
                        ' Button tags hold DayOfWeek numbers from 0 for Sunday to 6 for Saturday.
                        ' For example, on a Wednesday (3) with a 18:00 alarm at 09:00, only the
                        ' button tagged 3 stays checked.
                        tb.Checked = CInt(tb.Tag) = CInt(Now.DayOfWeek)
                    Next
                Else
                    ' Tomorrow wraps around the week: a Saturday (6) with the time already past
                    ' gives 0, Sunday; a Tuesday (2) gives 3.
                    Dim d As Integer = CInt(Now.DayOfWeek)
                    If d = 6 Then
                        d = 0
                    Else
                        d = d + 1
                    End If
                    For Each tb As ToolStripButton In ts_days.Items
                        tb.Checked = CInt(tb.Tag) = d
                    Next
                End If
                loading = False
            Else
                .repeat = True
            End If
            .enabled = chkenabled.Checked
            .name = txtname.Text
            .time = alarmtime.Value
            .puzzle = chkpuzzle.Checked
            .puzzleimage = pimg
            .autovol = chkautoadjvol.Checked
            Dim h As New List(Of String)
            ' The array is rebuilt after every button, so after the last one it holds every
            ' checked label in toolbar order. For example, Mon and Wed checked gives {"Mon",
            ' "Wed"}; no checks gives ReDim .days(-1), an empty array.
            For Each b As ToolStripButton In ts_days.Items
                If b.Checked = True Then
                    h.Add(b.Text)
                End If
                ReDim .days(h.Count - 1)
                h.CopyTo(.days)
            Next
            .fadein = chkfade.Checked
            ' The kind of sound comes from the display text, while asound takes SelectedValue,
            ' which is a resource name for built-in sounds and a path for file or recorded ones.
            .soundfromfile = comboacsounds.Text = "<File>"
            .recorded = comboacsounds.Text = "<Recorded>"
            .asound = comboacsounds.SelectedValue.ToString
            .loopsound = Chkloop.Checked
            .showmarquee = chkshowmarquee.Checked
            .marqueetext = txtmarqueemsg.Text
            .marqueecolor = System.Drawing.ColorTranslator.ToHtml(cpdigits.SelectedItem.Color)
            .snooze = chksnooze.Checked
            ' The snooze boxes hold numeric text, which is converted back to integers here.
            .snoozedur = CInt(cmbosnoozetime.Text)
            .Volume = volcontrol.Value
            .snoozerep = CInt(cmbsnoozerep.Text)
            ' Tasks are copied from the list view: Tag holds the path or URL and Name holds the
            ' type that Load uses to pick an icon.
            For Each itm As ListViewItem In lvtasks.Items
                If IsNothing(.tasks) Then
                    .tasks = New List(Of ctalarm.taskstruct)
                End If
                Dim t As New ctalarm.taskstruct
                t.name = itm.Text
                t.location = itm.Tag.ToString
                t.type = itm.Name
                .tasks.Add(t)
            Next
        End With
        Try
            ' Built-in sounds are written from resources as <resource name>.wav under
            ' LocalApplicationData\CTSounds, creating the folder first. A failure only warns, and
            ' the alarm is still saved.
            If Not (comboacsounds.Text = "<File>" Or comboacsounds.Text = "<No Sound>" Or comboacsounds.Text = "<Recorded>") Then
                Dim stream(0) As Byte
                stream = ctimermain.stb(My.Resources.ResourceManager.GetObject(comboacsounds.SelectedValue.ToString))
                If IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\") = False Then
                    IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\")
                End If
                System.IO.File.WriteAllBytes(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\" & comboacsounds.SelectedValue.ToString & ".wav", stream)
            End If
        Catch ex As Exception
            MessageBox.Show("There was an error loading the selected alarm sounds. The error returned was """ & ex.Message & """. Alarm sounds may not play properly.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ' The list is created on first use, when no alarms have been saved yet.
        If IsNothing(My.Settings.acalarms) Then
            My.Settings.acalarms = New alist
            My.Settings.acalarms.alarms = New List(Of ctalarm)
        End If
        Select Case editing
            Case False
                My.Settings.acalarms.alarms.Add(a)
            Case True
                ' A one-time change keeps the original alarm so it can be restored later. The two
                ' alarms are linked by sharing the same tempidx.
                If chktemp.Checked = True Then
                    'altering this event, but only this time so make a temp copy.
                    If My.Settings.acalarms.alarms(editidx).tempidx = 0 Then
                        ' On first use, the stored alarm moves into tempalarms with a new tempidx,
                        ' and the edited alarm takes its place with the same number. For example,
                        ' if the highest tempidx in use is 3, both get 4.
                        Dim b As ctalarm = My.Settings.acalarms.alarms(editidx)
                        If IsNothing(My.Settings.tempalarms) Then
                            My.Settings.tempalarms = New alist
                            My.Settings.tempalarms.alarms = New List(Of ctalarm)
                        End If
                        ' One more than the highest tempidx in use keeps every assigned tempidx
                        ' above zero, so it never looks like "no copy".
                        b.tempidx = My.Settings.tempalarms.alarms.Concat(My.Settings.acalarms.alarms).Max(Function(ta) ta.tempidx) + 1
                        My.Settings.tempalarms.alarms.Add(b)
                        a.tempidx = b.tempidx
                        My.Settings.acalarms.alarms.RemoveAt(editidx)
                        My.Settings.acalarms.alarms.Insert(editidx, a)
                    Else 'Then we replace a temp alarm
                        ' The alarm is already a one-time change, so the edited copy keeps its
                        ' tempidx and stays linked to the original kept in tempalarms.
                        a.tempidx = My.Settings.acalarms.alarms(editidx).tempidx
                        My.Settings.acalarms.alarms.RemoveAt(editidx)
                        My.Settings.acalarms.alarms.Insert(editidx, a)
                    End If
                Else
                    ' A one-time alarm saved without the box ticked becomes permanent: the
                    ' matching original is dropped from tempalarms and the new alarm gets tempidx
                    ' 0. The loop exits straight after removing, so the enumeration is never
                    ' continued over the changed list.
                    If My.Settings.acalarms.alarms(editidx).tempidx > 0 Then
                        For Each al As ctalarm In My.Settings.tempalarms.alarms
                            If My.Settings.acalarms.alarms(editidx).tempidx = al.tempidx Then
                                My.Settings.tempalarms.alarms.Remove(al)
                                a.tempidx = 0
                                My.Settings.acalarms.alarms.RemoveAt(editidx)
                                My.Settings.acalarms.alarms.Insert(editidx, a)
                                Exit For
                            End If
                        Next
                    Else
                        ' An ordinary edit replaces the alarm in place, keeping its position in
                        ' the list.
                        My.Settings.acalarms.alarms.RemoveAt(editidx)
                        My.Settings.acalarms.alarms.Insert(editidx, a)
                    End If
                End If

        End Select
        editing = False
        ' Clearing this flag tells the main form to set its wake timer again using the saved
        ' alarms.
        ctimermain.waketimerset = False
        My.Settings.Save()
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub bttnacbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnacbrowse.Click
        ' Starts in the last folder a media file was picked from, or in My Music the first time.
        If My.Settings.lastmediafolder <> "" Then
            opendlg.InitialDirectory = My.Settings.lastmediafolder
        Else
            opendlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)
        End If
        opendlg.Title = "Select a file..."
        opendlg.FileName = Nothing
        opendlg.Filter = "Sound and playlist files|*.wav;*.mp3;*.wpl;*.asx;*.m3u;*.wax;*.wmx"
        Dim x As System.Windows.Forms.DialogResult
        x = opendlg.ShowDialog
        If x = DialogResult.OK Then
            My.Settings.lastmediafolder = IO.Path.GetDirectoryName(opendlg.FileName)
            Dim s As New soundlist("<File>", opendlg.FileName)
            Dim idx As Integer = -1
            ' The last "<File>" entry found is removed, so the list never holds more than one file
            ' choice.
            For Each sound As soundlist In soundarray
                If sound.Name = "<File>" Then
                    idx = soundarray.IndexOf(sound)
                End If
            Next
            If idx >= 0 Then
                soundarray.RemoveAt(idx)
            End If
            soundarray.Add(s)
            ' Clearing and then resetting DataSource makes the combo box read the ArrayList again,
            ' because an ArrayList sends no change notices.
            comboacsounds.DataSource = Nothing
            comboacsounds.DataSource = soundarray
            comboacsounds.Refresh()

            comboacsounds.SelectedItem = s
            ToolTip2.SetToolTip(Me.comboacsounds, opendlg.FileName)
            Dim pa As String = IO.Path.GetFileName(opendlg.FileName)
            MessageBox.Show("""" & pa & """ will be used as the alarm. Click the play button to test it.", "File Selected", MessageBoxButtons.OK, MessageBoxIcon.None)
        End If
    End Sub

    ''' <summary>
    ''' Sets the volume through both vSound and voladjust before anything starts. A file plays
    ''' through the media player control by URL, with looping from Chkloop and shuffle on for
    ''' playlists; otherwise sSound is a resource name played through SoundPlayer.
    ''' </summary>
    Private Sub playsound(ByVal sSound As String, ByVal isFile As Boolean)
        vSound.SetVolume(volcontrol.Value)
        voladjust(volcontrol.Value)
        Dim ext As String
        If isFile Then
            ext = IO.Path.GetExtension(sSound)
            If Chkloop.Checked = True Then
                mplayer.settings.setMode("loop", True)
            Else
                mplayer.settings.setMode("loop", False)
            End If
            mplayer.settings.setMode("shuffle", True)
            mplayer.URL = sSound
        Else
            ext = ""
            Dim stream As IO.Stream
            Dim s As New soundlist
            stream = My.Resources.ResourceManager.GetObject(sSound)
            ' Looping reuses the existing player with the new stream, while a single play makes a
            ' fresh player; either way the player field ends up holding the one that is sounding.
            If Chkloop.Checked = True Then
                Try
                    player.Stream = stream
                    player.PlayLooping()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                End Try
            Else
                Try
                    player = New System.Media.SoundPlayer(stream)
                    player.Play()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
                Finally
                End Try
            End If
        End If
    End Sub

    Private Sub bttnacplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnacplay.Click
        ' "<File>" and "<Recorded>" entries are played as paths through the media player control;
        ' every other entry is played as a resource name.
        playsound(comboacsounds.SelectedValue.ToString, comboacsounds.SelectedItem.ToString = "<File>" Or comboacsounds.SelectedItem.ToString = "<Recorded>")
    End Sub

    Private Sub bttnacstop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnacstop.Click
        ' Both players are stopped, because the selection may have changed since the preview
        ' started. Clearing the URL also releases the file.
        If Not IsNothing(player) Then
            player.Stop()
        End If
        mplayer.Ctlcontrols.stop()
        mplayer.URL = Nothing
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click  'Cancel
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub bttnacprevmsg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnacprevmsg.Click
        ' The preview uses the marquee form with the chosen colour and text, shown modally over
        ' this form.
        If txtmarqueemsg.Text <> "" Then
            With marquee
                .Label1.ForeColor = cpdigits.SelectedItem.Color
                .Label1.Text = txtmarqueemsg.Text
                .ShowDialog(Me)
            End With
        Else
            MessageBox.Show("Please type some text for the marquee message to display.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtmarqueemsg.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub daybttn_checkchg(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Changes made by the code itself during load or save are ignored here.
        If loading = True Then
            Exit Sub
        End If
        Dim igot As Boolean
        ' Looks for any checked day; igot ends True as soon as one is found.
        For Each tb As ToolStripButton In ts_days.Items
            igot = tb.Checked
            If igot = True Then
                Exit For
            End If
        Next
        ' When no day is left checked, the button just cleared is set checked again, so at least
        ' one day always stays selected. That flip raises this handler once more, and it then
        ' finds the checked day.
        If igot = False Then
            CType(sender, ToolStripButton).Checked = Not CType(sender, ToolStripButton).Checked
        End If
        ' A manual day change no longer matches a quick-select preset, so the box returns to its
        ' first entry.
        Me.cmboqs.SelectedIndex = 0
    End Sub

    Private Sub volcontrol_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles volcontrol.MouseDown
        moused = True
    End Sub

    Private Sub volcontrol_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles volcontrol.MouseUp
        ' The sample plays at the new volume only when the slider really moved and the media
        ' player is not playing a file preview.
        If moused = True And mplayer.playState <> WMPPlayState.wmppsPlaying Then
            Dim stream As IO.Stream
            stream = My.Resources.ResourceManager.GetObject("ding")
            player = New System.Media.SoundPlayer(stream)
            player.Play()
            moused = False
        End If
    End Sub

    Private Sub volcontrol_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles volcontrol.Scroll
        ' Applies the slider value to the system volume at once, so a preview that is already
        ' playing follows it.
        vSound.SetVolume(volcontrol.Value)
        voladjust(volcontrol.Value)
        moused = True
        voladjusted = True
    End Sub

    Private Sub chkshowmarquee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkshowmarquee.CheckedChanged
        pnlmarquee.Enabled = chkshowmarquee.Checked
    End Sub

    Private Sub bttntaskfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttntaskfile.Click
        If lvtasks.Items.Count > 0 Then
            ' Only one task is allowed; a second one brings up the feature dialog instead.
            ctddlg.lblmsg.Text = "We're sorry. The free version of the program only allows one task. To add unlimited tasks and take advantage many more awesome features, please check out Cool Timer Deluxe."
            ctddlg.ShowDialog()
            Exit Sub
        End If
        Dim x As System.Windows.Forms.DialogResult
        opendlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Programs)
        x = opendlg.ShowDialog
        If x <> DialogResult.Cancel Then
            Dim itm As ListViewItem
            itm = lvtasks.Items.Add("")
            Dim f As New System.IO.FileInfo(opendlg.FileName)
            Dim ico As Icon
            ' For a shortcut, the list shows the shortcut's name, but Tag and the icon come from
            ' the target it points to, resolved through the scripting shell.
            If f.Extension = ".lnk" Then
                itm.Text = IO.Path.GetFileNameWithoutExtension(opendlg.FileName)
                Dim wsh As New IWshRuntimeLibrary.WshShell
                Dim sc As IWshRuntimeLibrary.WshShortcut
                sc = wsh.CreateShortcut(opendlg.FileName)
                itm.Tag = sc.TargetPath
                ico = Icon.ExtractAssociatedIcon(sc.TargetPath)
            Else
                itm.Text = IO.Path.GetFileName(opendlg.FileName)
                ico = Icon.ExtractAssociatedIcon(opendlg.FileName)
                itm.Tag = opendlg.FileName
                itm.Name = "file"
            End If
            ' The icon is appended to the image list and the item points to the last index.
            imglisttasks.Images.Add(ico.ToBitmap)
            itm.ImageIndex = imglisttasks.Images.Count - 1
            itm.Name = "file"
        End If
    End Sub

    Private Sub lvtasks_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvtasks.DoubleClick
        If lvtasks.Items.Count > 0 And Not IsNothing(lvtasks.SelectedItems) Then
            ' Runs the selected task's stored path or URL through the shell, the same way an alarm
            ' would run it.
            Process.Start(lvtasks.SelectedItems(0).Tag.ToString)
        End If
    End Sub

    Private Sub bttntaskurl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttntaskurl.Click
        If lvtasks.Items.Count > 0 Then
            ctddlg.lblmsg.Text = "We're sorry. The free version of the program only allows one task. To add unlimited tasks and take advantage many more awesome features, please check out Cool Timer Deluxe."
            ctddlg.ShowDialog()
            Exit Sub
        End If
        addurltask.ShowDialog(Me)
    End Sub

    Private Sub bttntaskdelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bttntaskdelete.Click
        Dim d As DialogResult
        ' Confirms before removing; only the first selected item is removed.
        d = MessageBox.Show("Are you sure you want to delete the selected task?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If d = DialogResult.Yes Then
            If lvtasks.SelectedItems.Count > 0 Then
                lvtasks.Items.Remove(lvtasks.SelectedItems(0))
            End If
        End If
    End Sub

    Public Function defaultbrowser() As String
        Dim key As String
        ' The default value of the HTTP open command usually quotes the browser's path first, so
        ' the text between the first pair of quotes is taken. When there is no quote, the whole
        ' trimmed value is used, which is "Not Found" when the key has no default value.
        key = My.Computer.Registry.GetValue("HKEY_CLASSES_ROOT\HTTP\shell\open\command", "", "Not Found").ToString
        Dim b() As String
        b = Split(key, """")
        If b.Length > 1 Then
            defaultbrowser = b(1)
        Else
            defaultbrowser = key.Trim
        End If
    End Function

    ''' <summary>
    ''' The icon of the file at path; the application's icon when there is no such file, as for a
    ''' task whose file was moved or a browser command that names no file.
    ''' </summary>
    Public Shared Function fileicon(ByVal path As String) As Icon
        If IO.File.Exists(path) Then Return Icon.ExtractAssociatedIcon(path)
        Return SystemIcons.Application
    End Function
#End Region

    Private Sub bttnrec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnrec.Click
        ctddlg.lblmsg.Text = "We're sorry. That feature is not available in the free version of the program. To take advantage of this and many more awesome features, please check out Cool Timer Deluxe."
        ctddlg.ShowDialog()
        Exit Sub

    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs)
        puzzleimages.ShowDialog()
    End Sub

    Private Sub bttnpuzzleprev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bttnpuzzleprev.Click
        ' "random" is turned into a real image only for the preview; the saved alarm keeps
        ' "random".
        If pimg = "random" Then
            puzzle.pimg = ctimermain.randompuzzle()
        Else
            puzzle.pimg = pimg
        End If
        puzzle.ShowDialog(Me)
    End Sub

    Private Sub chkrepeat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkrepeat.CheckedChanged
        ' The day panel is shown only for repeating alarms. Switching to one-time resets the time
        ' to the start of the current hour, for example 14:37 becomes 14:00.
        pnldays.Visible = chkrepeat.Checked
        If chkrepeat.Checked = False Then
            alarmtime.Value = New DateTime(Now.Year, Now.Month, Now.Day, Now.Hour, 0, 0)
        End If
    End Sub

    Private Sub cmboqs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmboqs.SelectedIndexChanged
        ' Tags 1 to 5 are Monday to Friday and 0 and 6 are Sunday and Saturday, matching
        ' DayOfWeek. Index 0 leaves the days as they are.
        Select Case cmboqs.SelectedIndex
            Case 1 'weekdays
                For Each d As ToolStripButton In ts_days.Items
                    Dim dnum As Integer = CInt(d.Tag)
                    d.Checked = (dnum > 0) And (dnum < 6)
                Next
            Case 2 'weekends
                For Each d As ToolStripButton In ts_days.Items
                    Dim dnum As Integer = CInt(d.Tag)
                    d.Checked = (dnum = 0) Or (dnum = 6)
                Next
        End Select
    End Sub

    Private Sub getvol()
        Try
            ' Reads the default playback device's scalar volume and mute state through Core Audio.
            ' If the system is muted, it sends the mute toggle so previews can be heard. If Core
            ' Audio fails, vSound is used instead, and its 0 to 100 volume is divided by 100; for
            ' example 40 becomes 0.4.
            Dim enumerator As New CoreAudioApi.MMDeviceEnumerator
            Dim device As CoreAudioApi.MMDevice = enumerator.GetDefaultAudioEndpoint(CoreAudioApi.EDataFlow.eRender, CoreAudioApi.ERole.eMultimedia)
            pvolume = device.AudioEndpointVolume.MasterVolumeLevelScalar
            wasmuted = device.AudioEndpointVolume.Mute
            If wasmuted Then
                SendMessageW(Me.Handle, WM_APPCOMMAND, Handle, New IntPtr(APPCOMMAND_VOLUME_MUTE))
            End If
        Catch ex As Exception
            pvolume = vSound.GetVolume / 100
            wasmuted = vSound.GetMute
            If wasmuted Then
                vSound.SetMute(False)
            End If
        End Try
    End Sub

    Private Sub voladjust(ByVal volume As Integer)
        Try
            Dim enumerator As New CoreAudioApi.MMDeviceEnumerator
            Dim device As CoreAudioApi.MMDevice = enumerator.GetDefaultAudioEndpoint(CoreAudioApi.EDataFlow.eRender, CoreAudioApi.ERole.eMultimedia)
            Dim db As Single
            ' Turns the 0 to 100 slider value into the 0 to 1 scalar Core Audio expects; for
            ' example 75 becomes 0.75.
            db = volume / 100
            device.AudioEndpointVolume.MasterVolumeLevelScalar = db
        Catch ex As Exception
            vSound.SetVolume(volume)
        End Try
    End Sub

    Private Sub volreturn()
        Try
            Dim enumerator As New CoreAudioApi.MMDeviceEnumerator
            Dim device As CoreAudioApi.MMDevice = enumerator.GetDefaultAudioEndpoint(CoreAudioApi.EDataFlow.eRender, CoreAudioApi.ERole.eMultimedia)
            ' Sends the toggle again only when getvol unmuted the system, which returns it to
            ' muted, then writes back the saved volume. The fallback converts the scalar back to 0
            ' to 100, so 0.4 becomes 40.
            If wasmuted Then
                SendMessageW(Me.Handle, WM_APPCOMMAND, Handle, New IntPtr(APPCOMMAND_VOLUME_MUTE))
            End If
            device.AudioEndpointVolume.MasterVolumeLevelScalar = pvolume
        Catch ex As Exception
            If wasmuted Then
                vSound.SetMute(True)
            End If
            vSound.SetVolume(CInt(pvolume * 100))
        End Try
    End Sub

    Private Sub chkenabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkenabled.CheckedChanged
        ' A disabled alarm cannot also be a one-time change, so the option is cleared and locked
        ' until the alarm is enabled again.
        If chkenabled.Checked = False Then
            chktemp.Checked = False
            chktemp.Enabled = False
        Else
            chktemp.Enabled = True
        End If
    End Sub

    Private Sub poop()

    End Sub

    Private Sub bttncrpl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bttncrpl.Click
        Dim x As System.Windows.Forms.DialogResult
        ' Works like the browse button, but the path comes from plfname, which holds the playlist
        ' built in the crplaylist dialog, and it is used only when that dialog returns OK.
        x = crplaylist.ShowDialog(Me)
        If x = DialogResult.OK Then
            My.Settings.lastmediafolder = IO.Path.GetDirectoryName(plfname)
            Dim s As New soundlist("<File>", plfname)
            Dim idx As Integer = -1
            For Each sound As soundlist In soundarray
                If sound.Name = "<File>" Then
                    idx = soundarray.IndexOf(sound)
                End If
            Next
            If idx >= 0 Then
                soundarray.RemoveAt(idx)
            End If
            soundarray.Add(s)
            comboacsounds.DataSource = Nothing
            comboacsounds.DataSource = soundarray
            comboacsounds.Refresh()
            comboacsounds.SelectedItem = s
            ToolTip2.SetToolTip(Me.comboacsounds, plfname)
            Dim pa As String = IO.Path.GetFileName(plfname)
            MessageBox.Show("""" & pa & """ will be used as the alarm. Click the play button to test it.", "File Selected", MessageBoxButtons.OK, MessageBoxIcon.None)
        End If
    End Sub
End Class
