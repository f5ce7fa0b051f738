' Collects the options dialog's choices into My.Settings and applies them at once to the main
' timer form, the fullscreen form and the visualization window. OK_Button_Click reads every
' control, saves the settings, restyles digits, panels and buttons, rebuilds the stored countdown
' tasks, and extracts the chosen built-in alarm and warning sounds to disk before closing. The
' other handlers keep dependent controls consistent while the dialog is open, preview marquee text
' and sounds, and let the user drag the sample digits or pick a digit color from a clicked pixel.
' getvol records the system volume and mute state through Core Audio, with vSound as a fallback.
Imports System.IO
Imports AxWMPLib
Imports WMPLib


Partial Public Class options
    Inherits System.Windows.Forms.Form

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        With My.Settings
            Dim fdefault As String = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
            ' The shortcut lives in the current user's Startup folder, so Windows launches the
            ' executable at logon with the /winstart argument; unchecking the box deletes that
            ' same file.
            Dim fstartup As String = fdefault & "\Cool Timer.lnk"
            If chkstartwin.Checked = True Then

                ' The Windows Script Host shortcut object is only built in memory until Save
                ' writes it, and saving over an existing link replaces it.
                Dim WshShell As New IWshRuntimeLibrary.WshShell
                Dim Shortcut As IWshRuntimeLibrary.IWshShortcut
                Shortcut = WshShell.CreateShortcut(fstartup)

                Shortcut.TargetPath = Application.ExecutablePath
                Shortcut.Arguments = "/winstart"
                Shortcut.Save()

                .winstart = True
            Else
                If File.Exists(fstartup) Then
                    File.Delete(fstartup)

                End If

                .winstart = False
            End If

            .countup = chkcountup.Checked
            .playwsound = chkwsound.Checked
            .wtime = warntime.Value
            .ticksound = chkticksound.Checked
            ' Sound and button style are stored as combo indices rather than names, so reordering
            ' those combo items changes what saved settings mean.
            .tickname = cmbticksound.SelectedIndex
            .fsbuttons = chkfsbutt.Checked
            .buttonstyle = cmbobuttonstyle.SelectedIndex
            ' Button style is applied to the main form immediately rather than waiting for a
            ' restart.
            ctimermain.changebuttons(.buttonstyle)

            .autosilence = chkautosilence.Checked
            .automarqueeoff = chkautomarquee.Checked
            .autovol = chkautoadjvol.Checked

            .usebgimg = rbuttonbgimg.Checked
            .wipeimg = rbhideimg.Checked
            With ctimermain
                If rbuttonbgimg.Checked = True Then
                    ' newbgimg is -1 when no new image was picked in this session, so the stored
                    ' bgimg index is kept.
                    If newbgimg <> -1 Then
                        My.Settings.bgimg = newbgimg
                    End If
                    ' bgimg indexes the child controls of images.Panel1, so a stored index stays
                    ' valid only while that panel's child order stays the same.
                    .pnlct.BackgroundImage = images.Panel1.Controls(My.Settings.bgimg).BackgroundImage
                    .pnlac.BackgroundImage = images.Panel1.Controls(My.Settings.bgimg).BackgroundImage
                    .pnlsw.BackgroundImage = images.Panel1.Controls(My.Settings.bgimg).BackgroundImage

                Else

                    .pnlct.BackgroundImage = Nothing
                    .pnlac.BackgroundImage = Nothing
                    .pnlsw.BackgroundImage = Nothing
                End If
                ' The back color is applied in both branches, so it shows on its own in color mode
                ' and around the image in image mode.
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
            If visualization.Visible = True Then
                With visualization
                    If .Visible = True Then
                        .fixratio()

                        ' The circle picks up the new visualization background color only when the
                        ' borderless menu item is not checked.
                        If Not .BorderlessToolStripMenuItem.Checked Then
                            .piccircle.BackColor = My.Settings.picbackcolor

                        End If


                    End If
                End With
            End If

            .autoupdatecheck = chkautoupdate.Checked

            .showpb = chkshowpb.Checked
            .mintotray = rbttntray.Checked
            ' Digit color comes from SelectedValue, while the other color pickers read
            ' SelectedItem.Color.
            .digitcolor = cpdigits.SelectedValue
            fullscreen.lbldigits.ForeColor = .digitcolor

            .ct_volume = volcontrolct.Value
            .marqueeclr = pnlmarqueeclr.BackColor

            .ontop = chkontop.Checked
            ' The combo's sentinel entries "<File>" and "<Recorded>" set the two source flags;
            ' when both are false, asound holds the name of an embedded resource.
            .soundfromfile = comboSounds.Text = "<File>"
            .recorded = comboSounds.Text = "<Recorded>"
            ' Both sound combos need a selected value here, since ToString is called on
            ' SelectedValue directly.
            .asound = comboSounds.SelectedValue.ToString
            .wsound = cmbwsounds.SelectedValue.ToString
            .opacity = chkopacity.Checked
            ' Turning opacity off restores the main form to fully opaque right away; turning it on
            ' changes nothing here.
            If .opacity = False Then ctimermain.Opacity = 1
            .loopsound = chkloop.Checked
            .showmarquee = chkshowmarquee.Checked
            .marqueemsg = txtmarqmsg.Text
            .sumode = cmbosumode.SelectedIndex
            .digitstyle = cmbofontstyle.SelectedItem.ToString()
            .focuswhenalarm = chkfront.Checked
            ' This saves before the task list is rebuilt below; the second Save near the end
            ' persists the task changes too.
            .Save()

            'update ctimermain digit fonts
            Dim fstyle As String
            ' "Digital LED" maps to the font family "Digit" and anything else to Arial;
            ' cmbofontstyle_SelectedIndexChanged uses the same mapping, so change both together.
            If .digitstyle = "Digital LED" Then
                fstyle = "Digit"
            Else
                fstyle = "Arial"
            End If
            ctimermain.ctudhour.Font = New Font(fstyle, 26)
            ctimermain.ctudmin.Font = New Font(fstyle, 26)
            ctimermain.ctudsec.Font = New Font(fstyle, 26)
            ctimermain.lblcurrtime.Font = New Font(fstyle, 26)
            ctimermain.lblswtime.Font = New Font(fstyle, 26)
            fullscreen.lbldigits.Font = New Font(fstyle, 21)
            fullscreen.buttons.Visible = chkfsbutt.Checked
            'update ctimermain digit colors
            ctimermain.ctudhour.BackColor = .digitbgcol
            ctimermain.ctudmin.BackColor = .digitbgcol
            ctimermain.ctudsec.BackColor = .digitbgcol
            ctimermain.lblcurrtime.BackColor = .digitbgcol
            ctimermain.lblswtime.BackColor = .digitbgcol
            ctimermain.lblnext.BackColor = .digitbgcol
            ctimermain.ctudhour.ForeColor = .digitcolor
            ctimermain.ctudmin.ForeColor = .digitcolor
            ctimermain.ctudsec.ForeColor = .digitcolor
            ctimermain.lblcurrtime.ForeColor = .digitcolor
            ctimermain.lblswtime.ForeColor = .digitcolor
            ctimermain.lblnext.ForeColor = .digitcolor
            ctimermain.pbct.Visible = .showpb

            ' countdowntasks can be Nothing, for example right after a settings reset, so an empty
            ' container is created before it is cleared.
            If IsNothing(My.Settings.countdowntasks) Then
                My.Settings.countdowntasks = New tasklist
                My.Settings.countdowntasks.a = New List(Of cdtask)
            End If

            With My.Settings.countdowntasks
                .a.Clear()
                ' Each row becomes one task: its Text is the name, its Tag the location and its
                ' Name the type, so every row must carry a non-null Tag.
                For Each item As ListViewItem In lvtasks.Items
                    Dim t As New cdtask
                    t.name = item.Text
                    t.location = item.Tag.ToString
                    t.type = item.Name
                    .a.Add(t)

                Next
            End With

            ' Built-in sounds are written as alarm.wav and warn.wav under
            ' LocalApplicationData\CTSounds. A failure only shows a warning, and the dialog still
            ' closes with its settings already saved.
            Try
                Dim wbytes() As Byte
                Dim tbytes() As Byte
                ' The alarm file is extracted only for a built-in sound; file and recorded sources
                ' are not taken from resources.
                If My.Settings.soundfromfile = False And My.Settings.recorded = False And Not My.Settings.asound = "" Then

                    ReDim tbytes(0)
                    tbytes = ctimermain.stb(My.Resources.ResourceManager.GetObject(My.Settings.asound))


                    If Not IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\") Then
                        IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\")
                    End If
                    File.WriteAllBytes(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\alarm.wav", tbytes)

                End If
                ReDim wbytes(0)
                ' The warning sound is extracted every time, whatever the alarm source is, and
                ' WriteAllBytes overwrites any earlier file.
                wbytes = ctimermain.stb(My.Resources.ResourceManager.GetObject(My.Settings.wsound))

                If Not IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\") Then
                    IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\")
                End If

                File.WriteAllBytes(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\warn.wav", wbytes)

            Catch ex As Exception
                MessageBox.Show("There was an error loading the selected alarm sounds. The error returned was """ & ex.Message & """. Alarm sounds may not play properly.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try

        End With
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' Resetting newbgimg to -1 means the next time the dialog opens it starts with no pending
        ' image pick.
        newbgimg = -1
        My.Settings.Save()
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub chkshowmarquee_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkshowmarquee.CheckedChanged
        ' All of the marquee controls follow the one checkbox, so they are disabled together when
        ' the marquee is off.
        With chkshowmarquee
            txtmarqmsg.Enabled = .Checked
            Label3.Enabled = .Checked
            pnlmarqueeclr.Enabled = .Checked
            bttnmarqueeclr.Enabled = .Checked
            bttnmarqueeprev.Enabled = .Checked
        End With


    End Sub


    Private Sub bttnmarqueeclr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnmarqueeclr.Click
        ' The color dialog starts from the current swatch color, and Cancel leaves the swatch
        ' unchanged.
        Me.ColorDialog1.Color = pnlmarqueeclr.BackColor
        Me.ColorDialog1.SolidColorOnly = True


        Dim result As DialogResult = Me.ColorDialog1.ShowDialog()

        ' See if user pressed ok.
        If (result = System.Windows.Forms.DialogResult.OK) Then
            pnlmarqueeclr.BackColor = ColorDialog1.Color
        End If
    End Sub

    Private Sub bttnmarqueeprev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnmarqueeprev.Click
        ' The preview uses the unsaved text and color, and shows the marquee modally with this
        ' dialog as its owner.
        marquee.Label1.ForeColor = pnlmarqueeclr.BackColor
        marquee.Label1.Text = txtmarqmsg.Text
        marquee.ShowDialog(Me)

    End Sub

    Private Sub pnlmarqueeclr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlmarqueeclr.Click
        ' Clicking the swatch reuses the button's handler, so both paths share the same
        ' color-picking logic.
        bttnmarqueeclr.PerformClick()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim result As DialogResult = MessageBox.Show("Are you sure you want to reset all options to their default values?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = System.Windows.Forms.DialogResult.Yes Then
            ' Reset clears every setting, so the time presets and labels are copied first and put
            ' back afterwards.
            Dim tps As Specialized.StringCollection = Nothing
            Dim labelscontainer As Specialized.StringCollection = Nothing
            Dim wtips As Boolean = My.Settings.newtips
            If My.Settings.timepresets IsNot Nothing Then
                tps = My.Settings.timepresets
            End If
            If My.Settings.labels IsNot Nothing Then
                labelscontainer = My.Settings.labels
            End If
            My.Settings.Reset()
            If tps IsNot Nothing Then
                My.Settings.timepresets = tps
            End If
            If labelscontainer IsNot Nothing Then My.Settings.labels = labelscontainer

            ' The main form is centered in the working area, which leaves out the taskbar. For
            ' example, a 1920x1040 area at the origin and a 400x300 form give X = 760 and Y = 370.
            Dim p As Rectangle = Screen.FromControl(ctimermain).WorkingArea
            Dim loc As New Point
            loc.Y = p.Top + CInt(p.Height / 2 - ctimermain.Height / 2)
            loc.X = p.Left + CInt(p.Width / 2 - ctimermain.Width / 2)
            My.Settings.windowloc = loc
            ctimermain.Location = loc
            ' Calling the load handler directly refills every control from the freshly reset
            ' settings.
            options_Load(Me, New EventArgs())
        End If

    End Sub

    Private Sub mplayer_EndOfStream(ByVal sender As Object, ByVal e As _WMPOCXEvents_EndOfStreamEvent) Handles mplayer.EndOfStream
        ' When looping is checked, the end of the stream calls previous on the player's controls.
        If chkloop.Checked = True Then
            mplayer.Ctlcontrols.previous()

        End If
    End Sub

    Private Sub playsound(ByVal sSound As String, ByVal isAC As Boolean, ByVal isFile As Boolean)
        'use SoundVolume.dll to increase alarm volume
        vSound.SetVolume(volcontrolct.Value)
        voladjust(volcontrolct.Value)

        ' File sounds go through the Windows Media Player control, with its loop mode taken from
        ' the checkbox; resource sounds go through SoundPlayer.
        If isFile = True Then
            mplayer.settings.setMode("shuffle", True)
            mplayer.settings.setMode("loop", chkloop.Checked)
            mplayer.URL = sSound
        Else
            Dim ssoundextension As String = ""


            Dim asound As System.IO.Stream
            Dim alls = New soundlist

            ' The resource is fetched by name and used as a Stream for SoundPlayer.
            asound = My.Resources.ResourceManager.GetObject(sSound)
            If chkloop.Checked Then
                Try
                    ' The looping branch gives the existing player a new stream, while the
                    ' one-shot branch creates a new SoundPlayer. Play and PlayLooping both return
                    ' immediately.
                    player.Stream = asound
                    player.PlayLooping()
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
                End Try
            Else
                Try
                    player = New System.Media.SoundPlayer(asound)
                    player.Play()

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
                Finally

                End Try
            End If

        End If
    End Sub
    Private Sub mplayer_MediaError(ByVal sender As Object, ByVal e As AxWMPLib._WMPOCXEvents_MediaErrorEvent) Handles mplayer.MediaError
        Try
            Dim iPlayerError As IWMPErrorItem
            Dim media As WMPLib.IWMPMedia2
            ' Casting pMediaObject to IWMPMedia2 gives access to the error item; when the cast
            ' fails, only a generic message is shown.
            media = e.pMediaObject
            iPlayerError = media.Error
            ' The error code is shown in hexadecimal along with the failing source URL.
            MessageBox.Show("Media error " & iPlayerError.errorCode.ToString("X") & " in " & media.sourceURL)
        Catch ex As InvalidCastException
            MessageBox.Show("Player error.")
        End Try
    End Sub

    Private Sub volcontrolct_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles volcontrolct.MouseDown
        ' moused marks that the slider was changed by mouse, so the release below knows to play a
        ' test tone.
        moused = True
    End Sub

    Private Sub volcontrolct_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles volcontrolct.MouseUp
        ' The "ding" resource plays at the new volume unless Media Player is already playing. The
        ' flag is cleared only when the ding plays, so it stays set while Media Player is playing.
        If moused = True And Not mplayer.playState = WMPLib.WMPPlayState.wmppsPlaying Then
            'make sound

            Dim asound As System.IO.Stream
            asound = My.Resources.ResourceManager.GetObject("ding")
            player = New System.Media.SoundPlayer(asound)
            player.Play()
            moused = False
        End If

    End Sub


    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles volcontrolct.Scroll
        ' Scrolling applies the volume live and also sets the flag, so keyboard or wheel changes
        ' are followed by a ding on the next mouse release.
        voladjust(volcontrolct.Value)
        moused = True
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' Process.Start with a web address opens the default browser; if it fails, the message
            ' shows the address so the user can open it by hand.
            System.Diagnostics.Process.Start("http://www.timerapps.example/thanks.php?name=Cool Timer")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.timerapps.example/thanks.php?name=Cool Timer.""", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub chkautorestart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkautorestart.CheckedChanged
        ' Auto-restart on expiry cannot be combined with looping, and counting up is unchecked and
        ' locked while auto-restart is on.
        GroupBox2.Enabled = chkautorestart.Checked
        If chkautorestart.Checked = True AndAlso rbttnexpire.Checked = True Then
            chkloop.Checked = False

        End If
        If chkautorestart.Checked Then
            chkcountup.Checked = False
            chkcountup.Enabled = False
        Else
            chkcountup.Enabled = True
        End If
    End Sub

    Private Sub rbttnexpire_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbttnexpire.CheckedChanged
        ' This enforces the same rule from the other side, clearing the loop box when expiry
        ' restart is selected.
        If rbttnexpire.Checked = True Then chkloop.Checked = False
    End Sub

    Private Sub chkloop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkloop.CheckedChanged
        ' Setting Checked to False raises this event again, but the condition is then false, so it
        ' does not recurse.
        If chkloop.Checked = True And chkautorestart.Checked = True And rbttnexpire.Checked = True Then
            MsgBox("You can't use this option if ""Auto Restart"" is enabled and ""As soon as time expires"" is selected.", MsgBoxStyle.Exclamation, "Sorry")
            chkloop.Checked = False
        End If
    End Sub

    Private Sub bttnbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnbrowse.Click
        ctddlg.ShowDialog()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnselbgimg.Click
        ' Any result other than Cancel refreshes the sample from newbgimg, which the OK handler
        ' later copies into bgimg.
        Dim res As DialogResult = images.ShowDialog()
        If res <> System.Windows.Forms.DialogResult.Cancel Then
            pnlsample.BackgroundImage = images.Panel1.Controls(newbgimg).BackgroundImage

        End If
    End Sub

    Private Sub rbuttonbgimg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbuttonbgimg.CheckedChanged
        ' One handler drives both radio buttons, since CheckedChanged fires on this button
        ' whichever way the pair toggles; the color picker is enabled only in color mode.
        bttnselbgimg.Enabled = rbuttonbgimg.Checked
        cpbg.Enabled = rbuttonbgcolor.Checked
        If rbuttonbgimg.Checked = True Then
            ' The sample shows the saved bgimg, not a pending newbgimg pick.
            pnlsample.BackgroundImage = images.Panel1.Controls(My.Settings.bgimg).BackgroundImage
        End If
    End Sub

    Private Sub rbuttonbgcolor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbuttonbgcolor.CheckedChanged
        If rbuttonbgcolor.Checked = True Then
            pnlsample.BackgroundImage = Nothing
            pnlsample.BackColor = cpbg.SelectedItem.Color

        End If

    End Sub

    Private Sub cpbg_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cpbg.SelectedIndexChanged
        pnlsample.BackColor = cpbg.SelectedItem.Color
    End Sub

    Private Sub cpdigits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cpdigits.SelectedIndexChanged
        Me.lblsample.ForeColor = cpdigits.SelectedItem.Color
    End Sub

    Private Sub cmbofontstyle_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbofontstyle.SelectedIndexChanged
        Dim fstyle As String

        If cmbofontstyle.Text = "Digital LED" Then
            fstyle = "Digit"
        Else
            fstyle = "Arial"
        End If
        lblsample.Font = New Font(fstyle, 26)

    End Sub

    Private Function FindClosestKnownColor(ByVal toColor As Color) As Color
        ' The search scans every KnownColor except system colors and Transparent, ignores alpha,
        ' and keeps the first color with the smallest RGB distance. For example, (250,0,0)
        ' resolves to Red at distance 5.
        Dim minDiff As Double = Double.MaxValue
        Dim minDiffColor As Color = New Color()

        Dim colorList As List(Of Color) = New List(Of Color)()
        For Each kc As KnownColor In [Enum].GetValues(GetType(KnownColor))
            Dim kcolor As Color = Color.FromKnownColor(kc)
            colorList.Add(Color.FromKnownColor(kc))
        Next

        For Each clr As Color In colorList
            If Not clr.IsSystemColor And clr <> Color.Transparent Then
                Dim diff As Double = GetColorSimilarity(toColor, clr)
                If diff < minDiff Then
                    minDiff = diff
                    minDiffColor = clr
                End If
            End If
        Next

        ' The result is a named known color, so it can be matched as cpdigits' SelectedValue.
        Return minDiffColor
    End Function

    Private Function GetColorSimilarity(ByVal color1 As Color, ByVal color2 As Color) As Double
        ' This is the Euclidean distance in RGB space; for example, (0,0,0) against (3,4,0) gives
        ' 5. Abs has no effect because the values are squared.
        Return Math.Sqrt(Math.Pow(Math.Abs(CDbl(color1.R) - CDbl(color2.R)), 2) + Math.Pow(Math.Abs(CDbl(color1.G) - CDbl(color2.G)), 2) + Math.Pow(Math.Abs(CDbl(color1.B) - CDbl(color2.B)), 2))
    End Function

    Private Sub pnlsample_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlsample.MouseClick
        With cpdigits
            ' GetPixelColor samples the clicked point, and the closest named color sets both the
            ' sample label and the digit color picker.
            Dim c = FindClosestKnownColor(GetPixelColor(e.X, e.Y))
            lblsample.ForeColor = c
            .SelectedValue = c
        End With
    End Sub

    Private Sub lblsample_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblsample.MouseDown
        ' Capturing the mouse keeps move events coming to the label during a drag even if the
        ' cursor leaves it.
        lblsample.Capture = True
        pt.X = e.X
        pt.Y = e.Y
    End Sub

    Private Sub lblsample_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblsample.MouseEnter
        lblsample.Cursor = Cursors.SizeAll
    End Sub

    Private Sub lblsample_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblsample.MouseLeave
        lblsample.Cursor = Cursors.Default
    End Sub

    Private Sub lblsample_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblsample.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            With lblsample
                Dim p As New Point
                ' The new position adds the cursor's movement since the recorded press point to
                ' the label's location. For example, a label at (10,10), pressed at (5,5), with
                ' the mouse now at (8,6), moves to (13,11).
                p.X = .Location.X + e.X - pt.X
                p.Y = .Location.Y + e.Y - pt.Y
                ' A move is accepted only if the label stays strictly inside the sample panel.
                ' Otherwise the press point is reset, so the label does not jump when the drag
                ' comes back inside.
                If p.X > 0 And p.Y > 0 And p.X + .Width < pnlsample.Width And p.Y + .Height < pnlsample.Height Then
                    .Location = New Point(p.X, p.Y)
                Else
                    pt.X = e.X
                    pt.Y = e.Y
                End If
            End With
        End If
    End Sub

    Private Sub lblsample_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblsample.MouseUp
        lblsample.Capture = False
    End Sub

    Private Sub pnlsample_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlsample.MouseHover
        mag.Location = New Point(0, 0)
        Dim x As Integer = Cursor.Position.X
        Dim y As Integer = Cursor.Position.Y
        Dim xx As Integer
        Dim yy As Integer
        With mag
            ' The magnifier sits 10 pixels right of or below the cursor when it is wider or taller
            ' than the cursor's screen coordinate, and otherwise left of or above it. With a width
            ' of 150, x = 100 gives 110 and x = 500 gives 340.
            If .Width > x Then xx = x + 10 Else xx = x - .Width - 10
            If .Height > y Then yy = y + 10 Else yy = y - .Height - 10
        End With
        mag.Location = New Point(xx, yy)

        mag.Show()

    End Sub


    Private Sub pnlsample_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlsample.MouseLeave
        mag.Close()

    End Sub

    Private Sub pnlsample_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlsample.MouseMove
        Dim xx As Integer
        Dim yy As Integer
        With mag
            ' The same screen-coordinate placement rule is repeated on every move so the magnifier
            ' follows the cursor.
            If .Width > Cursor.Position.X Then xx = Cursor.Position.X + 10 Else xx = Cursor.Position.X - .Width - 10
            If .Height > Cursor.Position.Y Then yy = Cursor.Position.Y + 10 Else yy = Cursor.Position.Y - .Height - 10
            .Location = New Point(xx, yy)
        End With

    End Sub


    Private Sub bttnrec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnrec.Click
        ctddlg.ShowDialog()
    End Sub

    Private Sub bttntaskfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttntaskfile.Click
        ctddlg.ShowDialog()
    End Sub

    Private Sub bttntaskurl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttntaskurl.Click
        ctddlg.ShowDialog()
    End Sub

    Private Sub bttntaskdelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttntaskdelete.Click
        Dim dr As DialogResult = MessageBox.Show("Are you sure you want to delete the selected task?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If dr = System.Windows.Forms.DialogResult.Yes AndAlso lvtasks.SelectedItems.Count > 0 Then
            ' Only the first selected row is removed, and only after the user confirms.
            lvtasks.Items.Remove(lvtasks.SelectedItems(0))
        End If
    End Sub

    Private Sub bttnselimg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnselimg.Click
        ' The message text is set here only; the other buttons show ctddlg without setting lblmsg.
        ctddlg.lblmsg.Text = "We're sorry. That feature is not available in the free version of the program. To take advantage of this and many more awesome features, please check out Cool Timer Deluxe."
        ctddlg.ShowDialog()
    End Sub

    Private Sub cpvbg_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cpvbg.SelectedIndexChanged
        pbvimg.BackColor = cpvbg.SelectedItem.Color
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.timerapps.example/cool_timer_deluxe.shtml")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.timerapps.example/cool_timer_deluxe.shtml.""", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub getvol()

        Try


            Dim MMDE As New CoreAudioApi.MMDeviceEnumerator()
            ' The default render endpoint for the multimedia role is queried;
            ' MasterVolumeLevelScalar is in the range 0.0 to 1.0.
            Dim MMD As CoreAudioApi.MMDevice = MMDE.GetDefaultAudioEndpoint(CoreAudioApi.EDataFlow.eRender, CoreAudioApi.ERole.eMultimedia)
            pvolume = MMD.AudioEndpointVolume.MasterVolumeLevelScalar
            wasmuted = MMD.AudioEndpointVolume.Mute
            ' APPCOMMAND_VOLUME_MUTE toggles mute, so sending it while muted unmutes the output,
            ' and wasmuted records the state to restore.
            If wasmuted = True Then
                SendMessageW(Handle, WM_APPCOMMAND, Handle, APPCOMMAND_VOLUME_MUTE)
            End If
        Catch ex As Exception
            ' If Core Audio fails, vSound supplies the volume and mute state instead; if that also
            ' fails, the error is swallowed and the fields keep whatever they already held.
            Try
                pvolume = vSound.GetVolume()
                wasmuted = vSound.GetMute()
                If wasmuted = True Then
                    vSound.SetMute(False)
                End If
            Catch ex2 As Exception

            End Try

        End Try
    End Sub

End Class
