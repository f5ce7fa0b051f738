' Backs the options dialog by copying saved settings into its controls on load and letting the
' user preview the alarm sound and the picture. Load fills the shared sound lists once, then binds
' them to the two sound combo boxes and selects the saved entry. fixratio loads the chosen picture
' and scales it to fit the preview box. Playback runs through both the media player control and a
' separate player, and both are stopped when the dialog closes, where the window size is also
' saved for the next load.
Imports AxWMPLib
Imports System.IO
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports System.Runtime.InteropServices

Partial Public Class options
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads one pixel from the sample panel of the default options form instance, not from Me,
    ''' with x and y in that panel's client coordinates. GetPixel packs red in the low byte, then
    ''' green, then blue, so &amp;H336699 unpacks to R=&amp;H99, G=&amp;H66, B=&amp;H33. Every GetDC
    ''' must be paired with the ReleaseDC that follows it.
    ''' </summary>
    Public Shared Function GetPixelColor(ByVal x As Integer, ByVal y As Integer) As System.Drawing.Color
        Dim hdc As IntPtr = GetDC(My.Forms.options.pnlsample.Handle)
        Dim pixel As UInt32 = GetPixel(hdc, x, y)
        ReleaseDC(My.Forms.options.pnlsample.Handle, hdc)
        Return Color.FromArgb((pixel And &HFFL), (pixel And &HFF00L) \
            &H100L, (pixel And &HFF0000L) \ &H10000L)
    End Function
#Region "Exit/Cancel"
    ''' <summary>
    ''' Close raises FormClosing, so cancelling also stops playback, saves the window size and calls
    ''' volreturn before the form is disposed.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
        Me.Dispose()
    End Sub
    ''' <summary>
    ''' Both players are stopped here, so a preview sound does not keep playing after the dialog is
    ''' gone. The saved size is what Load restores the next time.
    ''' </summary>
    Private Sub options_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not player Is Nothing Then
            player.Stop()
        End If
        mplayer.Ctlcontrols.stop()
        mplayer.URL = Nothing
        My.Settings.optionswinsize = Me.Size
        volreturn()
    End Sub
#End Region
    ''' <summary>
    ''' Builds the preview image, which is scaled to fit pbvimg with its aspect ratio kept. With no
    ''' file name set, the built-in resource named by picimg is used. A file that fails to load
    ''' falls back to that resource, and picfile is cleared and saved so the next load does not try
    ''' that file again.
    ''' </summary>
    Public Sub fixratio()
        Dim img As Image = pbvimg.Image
        If String.IsNullOrEmpty(imgfname) Then
            img = My.Resources.ResourceManager.GetObject(My.Settings.picimg)
        Else
            Try
                img = Image.FromFile(imgfname)
            Catch fnf As FileNotFoundException
                MsgBox("Could not load the image file """ & My.Settings.picfile & """. Using built-in image instead.", MsgBoxStyle.Exclamation, "Error Loading Image")
                img = My.Resources.ResourceManager.GetObject(My.Settings.picimg)
                My.Settings.picfile = ""
                My.Settings.Save()
            Catch ex As Exception
                MsgBox(ex.Message)
                img = My.Resources.ResourceManager.GetObject(My.Settings.picimg)
                My.Settings.picfile = ""
                My.Settings.Save()
            Finally
            End Try
        End If
        ' For example, a 400x300 image in a 200x100 box has a ratio of 0.75, which gives 200x150.
        ' That is too tall, so both sides are scaled by 100/150, giving 133x100.
        Dim ratio As Double = CDbl(img.Height) / CDbl(img.Width)
        Dim newsize As Size
        newsize.Width = pbvimg.Width
        newsize.Height = newsize.Width * ratio
        If newsize.Height > pbvimg.Height Then
            ratio = CDbl(pbvimg.Height) / CDbl(newsize.Height)
            newsize.Width = newsize.Width * ratio
            newsize.Height = newsize.Height * ratio
        End If
        ' A collapsed box gives a zero dimension, which New Bitmap would reject, so the old image
        ' is kept in that case.
        If (newsize.Width > 0 And newsize.Height > 0) Then pbvimg.Image = New Bitmap(img, newsize)
        ' The scaled Bitmap is a separate copy, so the source image can be released here.
        img.Dispose()
    End Sub
    ''' <summary>
    ''' The order matters here: imgfname must be set from picfile before fixratio runs. Each colour
    ''' picker needs AddDigitColors before its SelectedValue is assigned.
    ''' </summary>
    Private Sub options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        getvol()
        warntime.Value = My.Settings.wtime
        mplayer.settings.volume = 75
        opendlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Programs)
        ctimermain.mplayer.URL = Nothing
        Dim winfont As String
        If My.Settings.digitstyle = "Digital LED" Then
            winfont = "Digit"
        Else
            winfont = "Arial"
        End If
        chkcountup.Checked = My.Settings.countup
        cmbticksound.SelectedIndex = My.Settings.tickname
        chkticksound.Checked = My.Settings.ticksound
        pnlticksound.Enabled = chkticksound.Checked
        chkfsbutt.Checked = My.Settings.fsbuttons
        chkautosilence.Checked = My.Settings.autosilence
        cmbobuttonstyle.SelectedIndex = My.Settings.buttonstyle
        chkautomarquee.Checked = My.Settings.automarqueeoff
        lblsample.Font = New Font(winfont, 26)
        ' The background image is taken from the control in the images form's Panel1 whose key is
        ' the saved bgimg.
        If My.Settings.usebgimg = True Then pnlsample.BackgroundImage = images.Panel1.Controls.Item(My.Settings.bgimg).BackgroundImage
        lblsample.ForeColor = My.Settings.digitcolor
        pnlsample.BackColor = My.Settings.bgcolor
        lblsample.BackColor = My.Settings.digitbgcol
        pbvimg.BackColor = My.Settings.picbackcolor
        If Not String.IsNullOrEmpty(My.Settings.picfile) Then imgfname = My.Settings.picfile
        fixratio()
        ' A saved size of 0x0 means no size was ever stored, so the designer size is kept.
        If Not (My.Settings.optionswinsize.Width = 0 And My.Settings.optionswinsize.Height = 0) Then Me.Size = My.Settings.optionswinsize
        Dim cmbitem
        ' Selects the font style item whose text equals the saved style. If none matches, the
        ' selection is left as it is.
        For Each cmbitem In cmbofontstyle.Items
            If cmbitem.ToString = My.Settings.digitstyle Then cmbofontstyle.SelectedItem = cmbitem
        Next
#Region "Initial values"
        cpdigitbg.AddDigitColors()
        cpdigitbg.SelectedValue = My.Settings.digitbgcol
        cpvbg.AddDigitColors()
        cpvbg.SelectedValue = My.Settings.picbackcolor
        cpdigits.AddDigitColors()
        cpdigits.SelectedValue = My.Settings.digitcolor
        cpbg.AddDigitColors()
        cpbg.SelectedValue = My.Settings.bgcolor
        With My.Settings
            chkopacity.Checked = .opacity
            chkautoadjvol.Checked = .autovol
            chktraywhenex.Checked = .minexit
            chkstartwin.Checked = .winstart
            rbuttonbgimg.Checked = .usebgimg
            bttnselbgimg.Enabled = .usebgimg
            rbuttonbgcolor.Checked = Not (.usebgimg)
            cpbg.Enabled = rbuttonbgcolor.Checked
            chkhints.Checked = .hints
            rbhideimg.Checked = .wipeimg
            rbshowimg.Checked = Not (.wipeimg)
            chknospace.Checked = .nospacebar
            chkshowpb.Checked = .showpb
            chkautorestart.Checked = .autorestart
            GroupBox2.Enabled = chkautorestart.Checked
            rbttnexpire.Checked = .autorestartexpire
            rbttnbutton.Checked = .autorestartbutton
            chkpreventhib.Checked = .preventhibernate
            chkautoupdate.Checked = .autoupdatecheck
            rbttntray.Checked = .mintotray
            rbttntaskbar.Checked = Not (.mintotray)
            volcontrolct.Value = .ct_volume
            cmbosumode.SelectedIndex = .sumode
            pnlmarqueeclr.BackColor = .marqueeclr
            txtmarqmsg.Text = .marqueemsg
            chkshowmarquee.Checked = .showmarquee
            chkontop.Checked = .ontop
            chkloop.Checked = .loopsound
            chkfront.Checked = .focuswhenalarm
        End With
#End Region
        ' sa refers to soundarray itself. The list is filled only while it is empty, so reopening
        ' the dialog does not add the entries twice. The first entry, "<No Sound>", has an empty
        ' ItemData.
        Dim sa As ArrayList = soundarray
        If sa.Count = 0 Then
            sa.Add(New soundlist("<No Sound>", ""))
            sa.Add(New soundlist("Alarm Beep 1", "beepalarm"))
            sa.Add(New soundlist("Alarm Beep 2", "beepalarm2"))
            sa.Add(New soundlist("Alarm Beep 3", "beepalarm3"))
            sa.Add(New soundlist("Alarm Clock", "alarmclock"))
            sa.Add(New soundlist("Birds", "birds"))
            sa.Add(New soundlist("Boing", "boing"))
            sa.Add(New soundlist("Bubbles", "bubbles"))
            sa.Add(New soundlist("Church Bell", "churchbell"))
            sa.Add(New soundlist("Crickets", "crickets"))
            sa.Add(New soundlist("Cuckoo", "cuckoo"))
            sa.Add(New soundlist("Dog Bark", "dogbark"))
            sa.Add(New soundlist("Old Car Horn", "oldhorn"))
            sa.Add(New soundlist("Rooster", "rooster"))
            sa.Add(New soundlist("School Bell", "schoolbell"))
            sa.Add(New soundlist("Wind Chimes", "windchimes"))
        End If
        ' The warning sound list has the same entries but no "<No Sound>" choice.
        Dim wsa As ArrayList = wsoundarr
        If wsa.Count = 0 Then
            wsa.Add(New soundlist("Alarm Beep 1", "beepalarm"))
            wsa.Add(New soundlist("Alarm Beep 2", "beepalarm2"))
            wsa.Add(New soundlist("Alarm Beep 3", "beepalarm3"))
            wsa.Add(New soundlist("Alarm Clock", "alarmclock"))
            wsa.Add(New soundlist("Birds", "birds"))
            wsa.Add(New soundlist("Boing", "boing"))
            wsa.Add(New soundlist("Bubbles", "bubbles"))
            wsa.Add(New soundlist("Church Bell", "churchbell"))
            wsa.Add(New soundlist("Crickets", "crickets"))
            wsa.Add(New soundlist("Cuckoo", "cuckoo"))
            wsa.Add(New soundlist("Dog Bark", "dogbark"))
            wsa.Add(New soundlist("Old Car Horn", "oldhorn"))
            wsa.Add(New soundlist("Rooster", "rooster"))
            wsa.Add(New soundlist("School Bell", "schoolbell"))
            wsa.Add(New soundlist("Wind Chimes", "windchimes"))
        End If
        ' Stays a plain placeholder object when no entry's ItemData matches the saved asound.
        Dim seltm As Object = New Object
        With comboSounds
            Dim chstr As String
            ' A file or recorded entry from an earlier load of this dialog goes before the saved one
            ' is added.
            For i As Integer = soundarray.Count - 1 To 0 Step -1
                Dim s As soundlist = CType(soundarray(i), soundlist)
                If s.Name = "<File>" Or s.Name = "<Recorded>" Then soundarray.RemoveAt(i)
            Next
            ' Built-in sounds are found by matching asound against ItemData. Otherwise an extra
            ' entry is appended that carries asound as its ItemData. recorded is tested before
            ' soundfromfile, so "<Recorded>" wins if both are set.
            If My.Settings.soundfromfile = False And My.Settings.recorded = False Then
                chstr = My.Settings.asound
                For Each sitm As soundlist In soundarray
                    If sitm.ItemData = chstr Then
                        seltm = sitm
                        Exit For
                    End If
                Next
            ElseIf My.Settings.recorded = True Then
                Dim recitem As New soundlist("<Recorded>", My.Settings.asound)
                soundarray.Add(recitem)
                seltm = recitem
            Else
                Dim fileitem As New soundlist("<File>", My.Settings.asound)
                soundarray.Add(fileitem)
                seltm = fileitem
            End If

            ' Binding happens only after soundarray has its final entries.
            .DisplayMember = "Name"
            .ValueMember = "Itemdata"
            .DataSource = soundarray
            .SelectedItem = seltm
        End With
        Dim wseltm As Object = New Object
        With cmbwsounds
            Dim wchstr As String
            wchstr = My.Settings.wsound
            For Each sitm As soundlist In wsoundarr
                If sitm.ItemData = wchstr Then
                    wseltm = sitm
                    Exit For
                End If
            Next
            .DisplayMember = "Name"
            .ValueMember = "Itemdata"
            .DataSource = wsoundarr
            .SelectedItem = wseltm
        End With
        With ColorDialog1
            ' The first custom colour slot of the colour dialog holds the system control colour.
            .CustomColors = New Integer() {ColorTranslator.ToWin32(SystemColors.Control)}
        End With
        ' The marquee's text, colour and preview controls follow the show-marquee checkbox.
        With chkshowmarquee
            txtmarqmsg.Enabled = .Checked
            Label3.Enabled = .Checked
            pnlmarqueeclr.Enabled = .Checked
            bttnmarqueeclr.Enabled = .Checked
            bttnmarqueeprev.Enabled = .Checked
        End With
        ' Each saved cdtask becomes a list item: Tag holds its location and Name holds its type. A
        ' "file" task shows that file's icon, and any other type shows the default browser's icon.
        ' ImageIndex points at the icon that was just appended.
        lvtasks.Items.Clear()
        With My.Settings.countdowntasks
            If Not IsNothing(My.Settings.countdowntasks) Then
                If .a.Count > 0 Then
                    For Each ct As cdtask In .a
                        Dim newitem As ListViewItem = lvtasks.Items.Add(ct.name)
                        newitem.Tag = ct.location
                        newitem.Name = ct.type
                        Dim newimg As Icon
                        If ct.type = "file" Then
                            newimg = createalarm.fileicon(ct.location)
                            imglisttasks.Images.Add(newimg)
                        Else
                            newimg = createalarm.fileicon(createalarm.defaultbrowser())
                            imglisttasks.Images.Add(newimg)
                        End If
                        newitem.ImageIndex = imglisttasks.Images.Count - 1
                    Next
                End If
            End If

        End With
        chkwsound.Checked = My.Settings.playwsound
        pnlwsound.Enabled = chkwsound.Checked
    End Sub
    ''' <summary>
    ''' Plays the selected entry's ItemData. The last argument is True only for "&lt;File&gt;" and
    ''' "&lt;Recorded&gt;" entries, whose value came from the saved asound rather than from a
    ''' built-in name.
    ''' </summary>
    Private Sub bttnplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnplay.Click
        playsound(comboSounds.SelectedValue.ToString, False, comboSounds.SelectedItem.ToString = "<File>" Or comboSounds.SelectedItem.ToString = "<Recorded>")
    End Sub
    ''' <summary>
    ''' Both playback paths are stopped, because a preview may be running in either one.
    ''' </summary>
    Private Sub bttnstop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnstop.Click
        mplayer.Ctlcontrols.stop()
        mplayer.URL = Nothing
        If Not player Is Nothing Then
            player.Stop()
        End If
    End Sub
    ''' <summary>
    ''' Returns the grey of equal brightness by averaging the channels with integer division. For
    ''' example, (255, 0, 0) gives (85, 85, 85).
    ''' </summary>
    Private Function disclr(ByVal clr As Color) As Color
        Dim newclr As Integer = (CInt(clr.R) + CInt(clr.G) + CInt(clr.B)) \ 3
        Return (Color.FromArgb(newclr, newclr, newclr))
    End Function
    ''' <summary>
    ''' Only "&lt;File&gt;" entries get their value shown as a tooltip. Play, stop and loop are
    ''' disabled for "&lt;No Sound&gt;", which has nothing to play.
    ''' </summary>
    Private Sub comboSounds_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboSounds.SelectedIndexChanged
        If comboSounds.Text = "<File>" Then
            ToolTip1.SetToolTip(comboSounds, comboSounds.SelectedValue.ToString)
        Else
            ToolTip1.SetToolTip(comboSounds, "")
        End If
        bttnplay.Enabled = (comboSounds.Text <> "<No Sound>")
        bttnstop.Enabled = (comboSounds.Text <> "<No Sound>")
        chkloop.Enabled = (comboSounds.Text <> "<No Sound>")
    End Sub
End Class
