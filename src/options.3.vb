' Copies the options dialog's controls into My.Settings and applies them at once to the
' ctimermain, fullscreen and visualization forms. It also handles sound previews, the marquee
' preview, background image and colour choices, a draggable sample digit label, and a magnifier
' window that follows the pointer. The handlers share form-level state: newbgimg (an image index
' picked through the images form, with -1 meaning no new pick), pt (the drag anchor inside
' lblsample), moused (a volume-slider gesture is in progress), player (the current SoundPlayer)
' and soundarray (the list bound to comboSounds). OK writes and saves the settings first, and
' later steps read those saved values back, so the order of its steps matters.
Imports System.Drawing.Drawing2D, System.Media, System.IO, System.Runtime.InteropServices, System.Security.Principal, System.Threading

Partial Public Class options
    Inherits System.Windows.Forms.Form

#Region "OK/Cancel/Reset Buttons"
    ''' <summary>
    ''' Saves in four stages: the startup shortcut, the scalar settings, the control appearance, and
    ''' the task list and sound files. It then closes and disposes the dialog, so the form cannot be
    ''' reused after OK.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Dim folder As String = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
        ' The shortcut lives in the current user's Startup folder, so its presence there is what
        ' makes the program launch at logon.
        Dim shortcutfn As String = folder & "\Cool Timer.lnk"
        With My.Settings
            If chkstartwin.Checked Then
                ' Builds the .lnk through the Windows Script Host COM object. The shortcut runs
                ' this executable with the /winstart argument.
                Dim wshShell As New IWshRuntimeLibrary.WshShellClass
                Dim shortcut As IWshRuntimeLibrary.IWshShortcut = _
                      wshShell.CreateShortcut(shortcutfn)

                ' The shortcut will point at the Windows application
                ' specified.
                shortcut.TargetPath = Application.ExecutablePath

                ' Optionally, add some arguments.
                shortcut.Arguments = "/winstart"

                ' Create the shortcut with the specified characteristics.
                shortcut.Save()
                .winstart = True
            Else
                ' When the option is unchecked, an existing shortcut is removed; the Exists test
                ' skips the delete when there is nothing to remove.
                If (File.Exists((shortcutfn))) Then File.Delete(shortcutfn)
                .winstart = False
            End If
            .countup = chkcountup.Checked
            .playwsound = chkwsound.Checked
            .wtime = warntime.Value
            .ticksound = chkticksound.Checked
            .tickname = cmbticksound.SelectedIndex
            .fsbuttons = chkfsbutt.Checked
            .buttonstyle = cmbobuttonstyle.SelectedIndex
            ' The chosen button style is pushed to the main window immediately instead of waiting
            ' for a restart.
            ctimermain.changebuttons(.buttonstyle)
            .autosilence = chkautosilence.Checked
            .automarqueeoff = chkautomarquee.Checked
            .autovol = chkautoadjvol.Checked

            .usebgimg = rbuttonbgimg.Checked
            .wipeimg = rbhideimg.Checked
            With ctimermain
                If rbuttonbgimg.Checked Then
                    ' A pick of -1 keeps the previously saved image. For example, if the user
                    ' picked image 3 in the images dialog, bgimg becomes 3 and all three panels
                    ' below show that tile's BackgroundImage. bgimg must be a valid index into
                    ' images.Panel1.Controls.
                    If newbgimg <> -1 Then My.Settings.bgimg = newbgimg
                    .pnlct.BackgroundImage = images.Panel1.Controls.Item(My.Settings.bgimg).BackgroundImage
                    .pnlac.BackgroundImage = images.Panel1.Controls.Item(My.Settings.bgimg).BackgroundImage
                    .pnlsw.BackgroundImage = images.Panel1.Controls.Item(My.Settings.bgimg).BackgroundImage

                Else
                    .pnlct.BackgroundImage = Nothing
                    .pnlac.BackgroundImage = Nothing
                    .pnlsw.BackgroundImage = Nothing
                End If
                ' The back colour is applied in both branches, so it shows through wherever no
                ' image covers the panels.
                .pnlct.BackColor = cpbg.SelectedItem.Color
                .pnlsw.BackColor = cpbg.SelectedItem.Color
                .pnlac.BackColor = cpbg.SelectedItem.Color
            End With

            .digitbgcol = cpdigitbg.SelectedItem.Color
            .bgcolor = cpbg.SelectedItem.Color
            .picbackcolor = cpvbg.SelectedItem.Color
            .minexit = chktraywhenex.Checked
            .nospacebar = chknospace.Checked
            .hints = chkhints.Checked
            .autorestart = chkautorestart.Checked
            .autorestartexpire = rbttnexpire.Checked
            .autorestartbutton = rbttnbutton.Checked
            .preventhibernate = chkpreventhib.Checked
            .picfile = imgfname
            ' Only an open visualization window is refitted. Its picture background follows
            ' picbackcolor, which was assigned just above, unless the window is in borderless
            ' mode.
            If visualization.Visible = True Then
                With visualization
                    If .Visible = True Then
                        .fixratio()
                        If .BorderlessToolStripMenuItem.Checked = False Then .piccircle.BackColor = My.Settings.picbackcolor
                    End If

                End With
            End If
            .autoupdatecheck = chkautoupdate.Checked
            .showpb = chkshowpb.Checked
            .mintotray = rbttntray.Checked
            ' Digit colour comes from the picker's SelectedValue, while the other pickers read
            ' SelectedItem.Color. pnlsample_MouseClick sets this same SelectedValue.
            .digitcolor = cpdigits.SelectedValue
            fullscreen.lbldigits.ForeColor = .digitcolor
            .ct_volume = volcontrolct.Value
            .marqueeclr = pnlmarqueeclr.BackColor
            .ontop = chkontop.Checked
            ' "<File>" and "<Recorded>" are marker entries in the sound list, so the combo text
            ' decides which kind of source asound refers to. bttnbrowse_Click adds the "<File>"
            ' entry.
            .soundfromfile = If(comboSounds.Text = "<File>", True, False)
            .recorded = If(comboSounds.Text = "<Recorded>", True, False)
            .asound = comboSounds.SelectedValue.ToString
            .wsound = cmbwsounds.SelectedValue.ToString
            .opacity = chkopacity.Checked
            If .opacity = False Then ctimermain.Opacity = 1
            .loopsound = chkloop.Checked
            .showmarquee = chkshowmarquee.Checked
            .marqueemsg = txtmarqmsg.Text
            .sumode = cmbosumode.SelectedIndex
            .digitstyle = cmbofontstyle.SelectedItem.ToString
            .focuswhenalarm = chkfront.Checked
            ' Settings are saved here, before the font and colour code below reads
            ' My.Settings.digitbgcol and digitcolor back.
            .Save()
            Dim fontname As String
            ' "Digital LED" maps to the font family "Digit" and any other style maps to Arial. The
            ' size is 26 on the main window and 21 in full screen, matching the preview in
            ' cmbofontstyle_SelectedIndexChanged.
            If .digitstyle = "Digital LED" Then
                fontname = "Digit"
            Else
                fontname = "Arial"
            End If
            With ctimermain
                .ctudhour.Font = New Font(fontname, 26)
                .ctudmin.Font = New Font(fontname, 26)
                .ctudsec.Font = New Font(fontname, 26)
                .lblcurrtime.Font = New Font(fontname, 26)
                .lblswtime.Font = New Font(fontname, 26)
            End With
            With fullscreen
                .lbldigits.Font = New Font(fontname, 21)
                .buttons.Visible = chkfsbutt.Checked
            End With

            With ctimermain
                .ctudhour.BackColor = My.Settings.digitbgcol
                .ctudmin.BackColor = My.Settings.digitbgcol
                .ctudsec.BackColor = My.Settings.digitbgcol
                .lblcurrtime.BackColor = My.Settings.digitbgcol
                .lblswtime.BackColor = My.Settings.digitbgcol
                .lblnext.BackColor = My.Settings.digitbgcol


                .ctudhour.ForeColor = My.Settings.digitcolor
                .ctudmin.ForeColor = My.Settings.digitcolor
                .ctudsec.ForeColor = My.Settings.digitcolor
                .lblcurrtime.ForeColor = My.Settings.digitcolor
                .lblswtime.ForeColor = My.Settings.digitcolor
                .lblnext.ForeColor = My.Settings.digitcolor
                .pbct.Visible = My.Settings.showpb
            End With
            ' The task container is created the first time options are saved with no stored list,
            ' so the Clear below always has a list to work on.
            If IsNothing(My.Settings.countdowntasks) Then
                My.Settings.countdowntasks = New tasklist()
                My.Settings.countdowntasks.a = New List(Of cdtask)
            End If
            With My.Settings.countdowntasks
                ' The stored list is rebuilt from scratch on each OK, so it ends up with the same
                ' entries in the same order as lvtasks. Each item needs a non-null Tag, because
                ' its ToString becomes the task location.
                .a.Clear()
                For Each lvi As ListViewItem In lvtasks.Items
                    Dim c As New cdtask
                    c.name = lvi.Text
                    c.location = lvi.Tag.ToString
                    c.type = lvi.Name
                    .a.Add(c)
                Next
            End With


            ' Built-in sounds are extracted as WAV files under LocalApplicationData\CTSounds. The
            ' alarm is written only when it is a named resource rather than a file or a recording,
            ' and the warning sound is written every time. A failure only shows a warning; the
            ' dialog still returns OK and saves.
            Try
                Dim sACB() As Byte
                Dim wACB() As Byte
                If .soundfromfile = False And .recorded = False And .asound <> "" Then
                    ReDim sACB(0)
                    sACB = ctimermain.stb(My.Resources.ResourceManager.GetObject(My.Settings.asound))

                    ' The folder is created on demand so WriteAllBytes has a target directory.
                    If Not Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\") Then Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\")


                    File.WriteAllBytes(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\alarm.wav", sACB)
                End If
                ReDim wACB(0)
                wACB = ctimermain.stb(My.Resources.ResourceManager.GetObject(My.Settings.wsound))


                If Not Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\") Then Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\")
                File.WriteAllBytes(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\warn.wav", wACB)

            Catch ex As Exception
                MessageBox.Show("There was an error loading the selected alarm sounds. The error returned was """ & ex.Message & """. Alarm sounds may not play properly.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try

        End With
        ' newbgimg is reset so the next visit starts with no pending image pick, and settings are
        ' saved again to include the task list.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        newbgimg = -1
        My.Settings.Save()

        Me.Close()
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' The marquee message, its label, colour swatch, colour button and preview button are enabled
    ''' only together with the show-marquee box.
    ''' </summary>
    Private Sub chkshowmarquee_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkshowmarquee.CheckedChanged
        With chkshowmarquee
            txtmarqmsg.Enabled = .Checked
            Label3.Enabled = .Checked
            pnlmarqueeclr.Enabled = .Checked
            bttnmarqueeclr.Enabled = .Checked
            bttnmarqueeprev.Enabled = .Checked
        End With

    End Sub
    Private Sub bttnmarqueeclr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bttnmarqueeclr.Click
        ' The swatch's BackColor acts as the store for the marquee colour, and OK reads it back
        ' into marqueeclr.
        ColorDialog1.Color = pnlmarqueeclr.BackColor
        ColorDialog1.SolidColorOnly = True
        Dim cresult As DialogResult = ColorDialog1.ShowDialog()
        If cresult = Windows.Forms.DialogResult.OK Then
            pnlmarqueeclr.BackColor = ColorDialog1.Color

        End If
    End Sub
    Private Sub bttnmarqueeprev_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bttnmarqueeprev.Click
        ' The preview uses the unsaved text and colour, so users can try them before pressing OK.
        marquee.Label1.ForeColor = pnlmarqueeclr.BackColor
        marquee.Label1.Text = txtmarqmsg.Text
        marquee.ShowDialog(Me)
    End Sub
    Private Sub pnlmarqueeclr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pnlmarqueeclr.Click
        ' Clicking the swatch behaves exactly like the colour button.
        bttnmarqueeclr.PerformClick()
    End Sub
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Dim dresult As DialogResult
        dresult = MessageBox.Show("Are you sure you want to reset all options to their default values?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        If dresult = System.Windows.Forms.DialogResult.Yes Then
            ' Reset restores every setting to its default except the time presets and labels, then
            ' recentres the main window and reloads the dialog's controls.
            Dim wa As Rectangle

            Dim ts As Boolean
            Dim tp As Point
            Dim spresets As System.Collections.Specialized.StringCollection = Nothing
            Dim lvlabels As System.Collections.Specialized.StringCollection = Nothing
            ts = My.Settings.newtips
            ' The collections are held in locals across Reset and assigned back afterwards, so
            ' they survive the reset.
            If My.Settings.timepresets IsNot Nothing Then spresets = My.Settings.timepresets
            If My.Settings.labels IsNot Nothing Then lvlabels = My.Settings.labels
            My.Settings.Reset()
            If spresets IsNot Nothing Then My.Settings.timepresets = spresets
            If lvlabels IsNot Nothing Then My.Settings.labels = lvlabels
            wa = Screen.FromControl(ctimermain).WorkingArea
            ' Centres the main window in its screen's working area. For example, with a 1920x1040
            ' area at (0,0) and a 400x200 window, X = 960 - 200 = 760 and Y = 520 - 100 = 420.
            ' CInt rounds halves to the nearest even integer.
            tp.Y = wa.Top + CInt((wa.Height / 2) - (ctimermain.Height / 2))
            tp.X = wa.Left + CInt((wa.Width / 2) - (ctimermain.Width / 2))
            My.Settings.windowloc = tp
            ctimermain.Location = tp
            ' Re-running the load handler refreshes every control from the freshly reset settings.
            options_Load(Me, New EventArgs)


        End If
    End Sub
#End Region

    Private Sub mplayer_EndOfStream(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_EndOfStreamEvent) Handles mplayer.EndOfStream
        ' When looping is on, reaching the end of the stream steps the player back to the previous
        ' item so playback carries on.
        If chkloop.Checked Then mplayer.Ctlcontrols.previous()
    End Sub

    ''' <summary>
    ''' Plays a preview of the selected sound at the slider's volume. File sources go through the
    ''' Windows Media Player control with shuffle on and loop following chkloop; named resources go
    ''' through SoundPlayer.
    ''' </summary>
    Private Sub playsound(ByVal sSound As String, ByVal isAC As Boolean, ByVal isFile As Boolean)
        vSound.SetVolume(volcontrolct.Value)
        voladjust(volcontrolct.Value)
        If isFile Then
            mplayer.settings.setMode("shuffle", True)
            mplayer.settings.setMode("loop", chkloop.Checked)
            mplayer.URL = sSound
        Else
            Dim soundfilesource As String = ""

            Dim sl As New soundlist
            Dim calarm As Stream

            ' The resource is fetched by name and used as a WAV stream.
            calarm = My.Resources.ResourceManager.GetObject(sSound)

            If chkloop.Checked Then
                Try
                    ' Looping reuses the existing player with the new stream, while a one-shot
                    ' play replaces player with a new SoundPlayer.
                    player.Stream = calarm
                    player.PlayLooping()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
                End Try

            Else
                Try
                    player = New SoundPlayer(calarm)
                    player.Play()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
                End Try
            End If
        End If
    End Sub

    Private Sub mplayer_MediaError(ByVal sender As System.Object, ByVal e As AxWMPLib._WMPOCXEvents_MediaErrorEvent) Handles mplayer.MediaError
        Try
            ' The media object carries its error item, and the code is shown in hexadecimal (for
            ' example 255 shows as "FF") together with the source URL. If the object is not an
            ' IWMPMedia2, a generic message is shown instead.
            Dim objMedia As WMPLib.IWMPMedia2 = DirectCast(e.pMediaObject, _
                                                           WMPLib.IWMPMedia2)

            ' Obtain the collection of errors.
            Dim objErrorCollection As WMPLib.IWMPErrorItem = _
                                                              objMedia.Error

            ' Create an error message and display it.
            MessageBox.Show("Media error " & _
                            objErrorCollection.errorCode.ToString("X") & _
                            " in " & objMedia.sourceURL)

        Catch ex As InvalidCastException
            MessageBox.Show("Player error.")
        End Try
    End Sub

#Region "Volume Control"

    Private Sub volcontrolct_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles volcontrolct.MouseDown
        ' Pressing the slider marks a gesture, so the release can play a sample at the new level.
        moused = True
    End Sub

    Private Sub volcontrolct_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles volcontrolct.MouseUp
        ' On release, a short built-in sound plays at the new volume, unless the media player is
        ' already playing, in which case that playback serves as the feedback. The flag is cleared
        ' only when the sample actually plays.
        If moused = True And mplayer.playState <> WMPLib.WMPPlayState.wmppsPlaying Then
            Dim soundstream As Stream = My.Resources.ResourceManager.GetObject("ding")
            player = New SoundPlayer(soundstream)
            player.Play()
            moused = False
        End If
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles volcontrolct.Scroll
        ' The volume changes live while the slider is dragged, and the gesture flag is set so
        ' keyboard and wheel scrolling also get the sample on mouse up.
        voladjust(volcontrolct.Value)
        moused = True
    End Sub
#End Region

#Region "Links and Checkboxes"

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' Opens the page in the default browser; if that fails, the message gives the address
            ' so it can be typed by hand.
            Process.Start("http://www.timer-software.example/thanks.php?name=Cool Timer")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.timer-software.example/thanks.php?name=Cool Timer.""", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub chkautorestart_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkautorestart.CheckedChanged

        ' Auto restart enables its mode group. The count-up box is forced off and disabled while
        ' auto restart is on, and re-enabled (but left unchecked) when it is turned off.
        GroupBox2.Enabled = chkautorestart.Checked
        If chkautorestart.Checked Then
            ' Looping is not allowed together with restart-on-expiry, so it is cleared here as
            ' well as in the two handlers below.
            If rbttnexpire.Checked Then chkloop.Checked = False
        End If
        If chkautorestart.Checked Then

            chkcountup.Checked = False
            chkcountup.Enabled = False
        Else
            chkcountup.Enabled = True
        End If
    End Sub
    Private Sub rbttnexpire_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbttnexpire.CheckedChanged
        ' Choosing restart-on-expiry clears looping so the rule above still holds.
        If rbttnexpire.Checked Then
            chkloop.Checked = False
        End If
    End Sub

    Private Sub chkloop_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkloop.CheckedChanged
        ' Rejects checking loop while auto restart is set to restart on expiry. Unchecking it
        ' fires this handler again, but the condition is then false, so it does not recurse.
        If chkloop.Checked And chkautorestart.Checked And rbttnexpire.Checked Then
            MsgBox("You can't use this option if ""Auto Restart"" is enabled and ""As soon as time expires"" is selected.", MsgBoxStyle.Exclamation, "Sorry")
            chkloop.Checked = False
        End If
    End Sub
#End Region

    Private Sub bttnbrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bttnbrowse.Click
        ' The dialog starts in the last folder a media file was picked from, or My Music when none
        ' is remembered.
        If My.Settings.lastmediafolder <> "" Then
            opendlg.InitialDirectory = My.Settings.lastmediafolder
        Else
            opendlg.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyMusic)
        End If
        opendlg.Title = "Select a file..."
        opendlg.Filter = "Sound and playlist files|*.wav;*.mp3;*.wpl;*.asx;*.m3u;*.wax;*.wmx"
        opendlg.FileName = Nothing
        Dim result As DialogResult = opendlg.ShowDialog
        If result = Windows.Forms.DialogResult.OK Then
            My.Settings.lastmediafolder = System.IO.Path.GetDirectoryName(opendlg.FileName)
            Dim sl As soundlist = New soundlist("<File>", opendlg.FileName)
            Dim index As Integer = -1
            ' Finds the existing "<File>" entry first and removes it only after the loop, so the
            ' list is not changed while being enumerated and never holds two file entries.
            For Each item As soundlist In soundarray
                If item.Name = "<File>" Then index = soundarray.IndexOf(item)
            Next
            If index >= 0 Then soundarray.RemoveAt(index)
            soundarray.Add(sl)
            ' Clearing DataSource before assigning it again forces the combo to re-read the list,
            ' because a plain List(Of T) sends no change notifications.
            comboSounds.DataSource = Nothing
            comboSounds.DataSource = soundarray
            comboSounds.Refresh()
            comboSounds.SelectedItem = sl
            ToolTip2.SetToolTip(comboSounds, opendlg.FileName)
            Dim filename As String = IO.Path.GetFileName(opendlg.FileName)
            MessageBox.Show("""" & filename & """ will be used as the alarm. Click the play button to test it.", "File Selected", MessageBoxButtons.OK, MessageBoxIcon.None)


        Else
            ' cancel button pressed and/or no file selected 
            Exit Sub
        End If

    End Sub

#Region "Color Settings and Picker"

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bttnselbgimg.Click
        ' Any result other than Cancel previews the image whose index the images form left in
        ' newbgimg.
        Dim iresult As DialogResult = images.ShowDialog()
        If iresult <> System.Windows.Forms.DialogResult.Cancel Then
            pnlsample.BackgroundImage = images.Panel1.Controls.Item(newbgimg).BackgroundImage
        End If
    End Sub

    Private Sub rbuttonbgimg_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbuttonbgimg.CheckedChanged
        ' The image button and the colour picker are enabled according to which background radio
        ' button is selected. The sample shows the saved image until a new one is picked.
        bttnselbgimg.Enabled = rbuttonbgimg.Checked
        cpbg.Enabled = rbuttonbgcolor.Checked
        If rbuttonbgimg.Checked Then pnlsample.BackgroundImage = images.Panel1.Controls.Item(My.Settings.bgimg).BackgroundImage

    End Sub

    Private Sub rbuttonbgcolor_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rbuttonbgcolor.CheckedChanged
        ' Switching to colour mode removes the sample image so the chosen colour becomes visible.
        If rbuttonbgcolor.Checked = True Then
            pnlsample.BackgroundImage = Nothing
            pnlsample.BackColor = cpbg.SelectedItem.Color

        End If
    End Sub

    Private Sub cpbg_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cpbg.SelectedIndexChanged
        pnlsample.BackColor = cpbg.SelectedItem.Color
    End Sub

    Private Sub cpdigits_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cpdigits.SelectedIndexChanged
        lblsample.ForeColor = cpdigits.SelectedItem.Color
    End Sub

    Private Sub cmbofontstyle_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbofontstyle.SelectedIndexChanged
        Dim fontname As String
        If cmbofontstyle.Text = "Digital LED" Then
            fontname = "Digit"
        Else
            fontname = "Arial"
        End If
        lblsample.Font = New Font(fontname, 26)
    End Sub

    ''' <summary>
    ''' Returns the named colour nearest to toColor by Euclidean RGB distance, checking every
    ''' KnownColor except system colours and Transparent. Alpha is ignored, and on a tie the colour
    ''' found first in enum order is kept. For example, (250,0,0) maps to Red at distance 5.
    ''' </summary>
    Private Function FindClosestKnownColor(ByVal toColor As Color) As Color

        Dim tempResult As Color
        Dim similarity As Double = [Double].MaxValue

        Dim myColorList As List(Of Color) = New List(Of Color)()

        For Each kn As KnownColor In [Enum].GetValues(GetType(KnownColor))
            Dim tempColor As Color = Color.FromKnownColor(kn)

            myColorList.Add(Color.FromKnownColor(kn))
        Next

        'now we loop through each color to compare the 
        ' difference 
        For Each compareColor As Color In myColorList

            'we want to eliminate all the system colors as well 
            If Not (compareColor.IsSystemColor) Then
                If compareColor <> Color.Transparent Then

                    Dim c As Color = compareColor


                    'now to see if there is a smaller difference 
                    ' between colors 
                    Dim currentSimilarity As Double = GetColorSimilarity(toColor, c)

                    ' The comparison is strict, so a later colour at the same distance does not
                    ' replace the current best.
                    If currentSimilarity < similarity Then
                        similarity = currentSimilarity
                        tempResult = compareColor
                    End If
                End If

            End If
        Next

        Return tempResult
    End Function

    ''' <summary> 
    ''' Gets the similarity factor of two colors 
    ''' </summary> 
    ''' <param name="color1">The first color to be compared to color2</param> 
    ''' <param name="color2">The second color to be compared to color1</param> 
    ''' <returns>Difference between two colors</returns> 
    Private Function GetColorSimilarity(ByVal color1 As Color, ByVal color2 As Color) As Double
        ' For example, (10,20,30) and (13,24,30) give sqrt(9 + 16 + 0) = 5; identical colours give
        ' 0.
        Return Math.Sqrt(Math.Pow(Math.Abs(CDbl(color1.R) - CDbl(color2.R)), 2) + Math.Pow(Math.Abs(CDbl(color1.G) - CDbl(color2.G)), 2) + Math.Pow(Math.Abs(CDbl(color1.B) - CDbl(color2.B)), 2))
    End Function

    Private Sub pnlsample_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnlsample.MouseClick
        With cpdigits
            ' The pixel under the click is snapped to a named colour before it becomes the digit
            ' picker's selected value and the sample's text colour.
            Dim c As Color = FindClosestKnownColor(GetPixelColor(e.X, e.Y))
            lblsample.ForeColor = c
            .SelectedValue = c
        End With
    End Sub

    Private Sub lblsample_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblsample.MouseDown
        ' Captures the mouse so the label keeps receiving moves during a drag, and records the
        ' grab point in label coordinates.
        lblsample.Capture = True
        pt.X = e.X
        pt.Y = e.Y
    End Sub

    Private Sub lblsample_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles lblsample.MouseEnter
        lblsample.Cursor = Cursors.SizeAll
    End Sub
    Private Sub lblsample_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles lblsample.MouseLeave
        lblsample.Cursor = Cursors.Default
    End Sub

    Private Sub lblsample_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblsample.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            With lblsample
                Dim p As New Point
                ' The new position is the old one shifted by how far the pointer moved from the
                ' grab point. For example, a label at (20,30) grabbed at (5,5) with the pointer
                ' now at (12,9) moves to (27,34).
                p.X = .Location.X + e.X - pt.X
                p.Y = .Location.Y + e.Y - pt.Y
                ' The label must stay strictly inside pnlsample. When a move would leave it, the
                ' anchor is reset to the pointer so the next move is measured from here and the
                ' label does not jump.
                If p.X > 0 And p.Y > 0 And p.X + .Width < pnlsample.Width And p.Y + .Height < pnlsample.Height Then
                    .Location = New Point(p.X, p.Y)
                Else
                    pt.X = e.X
                    pt.Y = e.Y
                End If
            End With
        End If
    End Sub

    Private Sub lblsample_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles lblsample.MouseUp
        lblsample.Capture = False
    End Sub

    Private Sub pnlsample_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles pnlsample.MouseHover
        With mag
            .Location = New Point(0, 0)
            ' The magnifier is placed in screen coordinates 10 pixels from the cursor. It goes to
            ' the right when the cursor is closer to the left edge than the magnifier's width, and
            ' to the left otherwise. For example, with a width of 100, X = 60 gives 70 and X = 500
            ' gives 390; the vertical position works the same way.
            Dim x As Integer = System.Windows.Forms.Cursor.Position.X
            Dim y As Integer = System.Windows.Forms.Cursor.Position.Y
            With mag
                Dim mx As Integer
                Dim ym As Integer
                If .Width > x Then
                    mx = x + 10
                Else
                    mx = x - .Width - 10

                End If
                If .Height > y Then
                    ym = y + 10
                Else
                    ym = y - .Height - 10

                End If
                Dim p As New Point(mx, ym)
                mag.Location = p

            End With
            mag.Show()

        End With
    End Sub

    Private Sub pnlsample_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pnlsample.MouseLeave
        ' The magnifier is closed as soon as the pointer leaves the sample panel.
        mag.Close()
    End Sub

    Private Sub pnlsample_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles pnlsample.MouseMove
        With mag
            Dim mx As Integer
            Dim ym As Integer
            ' Repeats the hover placement on every move so the magnifier follows the cursor.
            If .Width > System.Windows.Forms.Cursor.Position.X Then
                mx = System.Windows.Forms.Cursor.Position.X + 10
            Else
                mx = System.Windows.Forms.Cursor.Position.X - .Width - 10

            End If
            If .Height > System.Windows.Forms.Cursor.Position.Y Then
                ym = System.Windows.Forms.Cursor.Position.Y + 10
            Else
                ym = System.Windows.Forms.Cursor.Position.Y - .Height - 10

            End If
            Dim p As New Point(mx, ym)
            .Location = p
        End With
    End Sub
#End Region

    Private Sub bttnrec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles bttnrec.Click
        ' Reuses the shared message dialog to explain that recording is not available in this
        ' edition; nothing is recorded.
        ctddlg.lblmsg.Text = "We're sorry. That feature is not available in the free version of the program. To take advantage of this and many more awesome features, please check out Cool Timer Deluxe."
        ctddlg.ShowDialog()

        Exit Sub
    End Sub

End Class
