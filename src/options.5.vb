' The options dialog copies stored settings into its controls, previews the chosen colors and
' picture, and builds the alarm and warning sound lists that the combo boxes bind to. options_Load
' reads My.Settings, calls fixratio to fit the picture into pbvimg, fills soundarray and wsoundarr
' only while they are empty, and lists countdown tasks with their icons. options_FormClosing stops
' both players, stores the window size that options_Load later restores, and calls volreturn.
' GetPixelColor samples the sample panel's screen pixels, and disclr turns a color into its gray
' average.
Partial Public Class options
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' GetPixel returns a Win32 COLORREF with red in the low byte, green in the next and blue in
    ''' the third, so the masks and shifts unpack it in that order. For example &amp;H336699 gives
    ''' R=&amp;H99, G=&amp;H66, B=&amp;H33, with alpha 255.
    ''' </summary>
    Shared Function GetPixelColor(x As Integer, y As Integer) As Color
        ' The function is Shared, so it reaches the panel through the form's default instance, not
        ' through Me.
        Dim hdc As IntPtr = GetDC(options.pnlsample.Handle)

        Dim pixel As UInteger = GetPixel(hdc, x, y)
        ' Release the resource!
        ReleaseDC(options.pnlsample.Handle, hdc)
        Dim color_ As Color = Color.FromArgb(CInt((pixel And &HFF)), CInt((pixel And &HFF00)) >> 8, CInt((pixel And &HFF0000)) >> 16)
        Return color_
    End Function


    ''' <summary>
    ''' The Cancel result is set before closing, so a caller of ShowDialog sees Cancel.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Playback is stopped and the URL cleared before the size is saved, so no sound outlives the
    ''' dialog.
    ''' </summary>
    Private Sub options_FormClosing(sender As Object, e As FormClosingEventArgs)
        If player IsNot Nothing Then player.Stop()
        mplayer.Ctlcontrols.stop()
        mplayer.URL = Nothing
        My.Settings.optionswinsize = Me.Size
        volreturn()
    End Sub

    ''' <summary>
    ''' The source image is the resource named by picimg when imgfname is empty, otherwise the file.
    ''' On any load failure it falls back to the resource and clears picfile so the next load will
    ''' not retry the file. The picture is then fitted to pbvimg: e.g. a 400x400 image in a 200x150
    ''' box first becomes 200x200, then is scaled by 150/200 to 150x150.
    ''' </summary>
    Sub fixratio()
        Dim picmf As Image
        picmf = pbvimg.Image
        Dim hwratio As Double
        If String.IsNullOrEmpty(imgfname) Then
            picmf = My.Resources.ResourceManager.GetObject(My.Settings.picimg)
        Else
            Try
                picmf = Image.FromFile(imgfname)
            Catch fnfex As IO.FileNotFoundException
                MsgBox("Could not load the image file """ & My.Settings.picfile & """. Using built-in image instead.", MsgBoxStyle.Exclamation, "Error Loading Image")
                picmf = My.Resources.ResourceManager.GetObject(My.Settings.picimg)
                My.Settings.picfile = ""
                My.Settings.Save()
            Catch ex As Exception
                MsgBox(ex.Message)
                picmf = My.Resources.ResourceManager.GetObject(My.Settings.picimg)
                My.Settings.picfile = ""
                My.Settings.Save()
            Finally

            End Try

        End If
        ' Height over width; dimensions are Integer, so the scaled size is rounded to whole
        ' pixels.
        hwratio = picmf.Height / picmf.Width
        Dim nsize As Size
        nsize.Width = pbvimg.Width
        nsize.Height = nsize.Width * hwratio
        If (nsize.Height > pbvimg.Height) Then ' Still too big
            hwratio = pbvimg.Height / nsize.Height
            nsize.Width = nsize.Width * hwratio
            nsize.Height = nsize.Height * hwratio
        End If
        ' A zero width or height would make the Bitmap constructor fail, so the old image is kept
        ' in that case.
        If nsize.Width > 0 And nsize.Height > 0 Then pbvimg.Image = New Bitmap(picmf, nsize)
        ' The new Bitmap holds its own copy of the pixels, so the source can be disposed here.
        picmf.Dispose()
    End Sub

    Private Sub options_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        getvol()
        warntime.Value = My.Settings.wtime
        mplayer.settings.volume = 75
        opendlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Programs)
        ctimermain.mplayer.URL = Nothing

        Dim dispfont As String
        ' Only the "Digital LED" style uses the Digit font; every other style shows Arial.
        If My.Settings.digitstyle = "Digital LED" Then dispfont = "Digit" Else dispfont = "Arial"
        chkcountup.Checked = My.Settings.countup
        cmbticksound.SelectedIndex = My.Settings.tickname
        chkticksound.Checked = My.Settings.ticksound
        pnlticksound.Enabled = chkticksound.Checked
        chkfsbutt.Checked = My.Settings.fsbuttons
        chkautosilence.Checked = My.Settings.autosilence
        cmbobuttonstyle.SelectedIndex = My.Settings.buttonstyle
        chkautomarquee.Checked = My.Settings.automarqueeoff

        lblsample.Font = New Font(dispfont, 26)
        ' bgimg is an index into the controls of images.Panel1, whose background image is
        ' borrowed.
        If My.Settings.usebgimg Then pnlsample.BackgroundImage = images.Panel1.Controls(My.Settings.bgimg).BackgroundImage
        lblsample.ForeColor = My.Settings.digitcolor
        pnlsample.BackColor = My.Settings.bgcolor
        lblsample.BackColor = My.Settings.digitbgcol
        pbvimg.BackColor = My.Settings.picbackcolor
        If Not String.IsNullOrEmpty(My.Settings.picfile) Then imgfname = My.Settings.picfile
        fixratio()
        ' A saved size of 0x0 means none was stored yet, so the designer size is kept.
        If Not (My.Settings.optionswinsize.Width = 0 And My.Settings.optionswinsize.Height = 0) Then Me.Size = My.Settings.optionswinsize
        
        ' If no item's text matches the stored style, the combo keeps its current selection.
        For Each styl In cmbofontstyle.Items
            If styl.ToString = My.Settings.digitstyle Then cmbofontstyle.SelectedItem = styl
        Next
        
        ' Each picker is filled before SelectedValue is set, so the stored color can match an
        ' entry.
        With cpdigitbg
            .AddDigitColors()
            .SelectedValue = My.Settings.digitbgcol
        End With
        With cpvbg
            .AddDigitColors()
            .SelectedValue = My.Settings.picbackcolor
        End With
        With cpdigits
            .AddDigitColors()
            .SelectedValue = My.Settings.digitcolor
        End With
        With cpbg
            .AddDigitColors()
            .SelectedValue = My.Settings.bgcolor
        End With
        With My.Settings
            chkopacity.Checked = .opacity
            chktraywhenex.Checked = .minexit
            rbuttonbgimg.Checked = .usebgimg
            bttnselbgimg.Enabled = .usebgimg
            rbuttonbgcolor.Checked = Not .usebgimg
            cpbg.Enabled = rbuttonbgcolor.Checked
            chkhints.Checked = .hints
            rbhideimg.Checked = .wipeimg
            rbshowimg.Checked = Not .wipeimg
            chknospace.Checked = .nospacebar
            chkshowpb.Checked = .showpb
            chkautorestart.Checked = .autorestart
            GroupBox2.Enabled = chkautorestart.Checked
            rbttnexpire.Checked = .autorestartexpire
            rbttnbutton.Checked = .autorestartbutton
            chkautoupdate.Checked = .autoupdatecheck
            rbttntray.Checked = .mintotray
            rbttntaskbar.Checked = Not .mintotray
            volcontrolct.Value = .ct_volume
            cmbosumode.SelectedIndex = .sumode
            pnlmarqueeclr.BackColor = .marqueeclr
            txtmarqmsg.Text = .marqueemsg
            chkontop.Checked = .ontop
            chkloop.Checked = .loopsound
            chkfront.Checked = .focuswhenalarm
        End With
        
        ' The lists are filled only when empty, so reopening the dialog does not add duplicates.
        With soundarray
            If .Count = 0 Then
                .Add(New soundlist("<No Sound>", ""))
                .Add(New soundlist("Alarm Beep 1", "beepalarm"))
                .Add(New soundlist("Alarm Beep 2", "beepalarm2"))
                .Add(New soundlist("Alarm Beep 3", "beepalarm3"))
            End If
        End With
        
        ' The warning list has no "<No Sound>" entry, so a warning sound is always selectable.
        With wsoundarr
            If .Count = 0 Then
                .Add(New soundlist("Alarm Beep 1", "beepalarm"))
                .Add(New soundlist("Alarm Beep 2", "beepalarm2"))
                .Add(New soundlist("Alarm Beep 3", "beepalarm3"))
            End If
        End With
        
        Dim ssound As New Object

        
        With comboSounds
            Dim hsnd As String
            Dim fsilelist As soundlist
            Dim frec As soundlist
            ' A built-in sound is matched by ItemData; if none matches, ssound stays a plain
            ' Object that matches no entry.
            If (My.Settings.soundfromfile = False And My.Settings.recorded = False) Then
                hsnd = My.Settings.asound
                For Each a As soundlist In soundarray
                    If a.ItemData = hsnd Then
                        ssound = a
                        Exit For
                    End If
                Next
            Else
                ' Walking backwards keeps the indexes of unvisited items valid as RemoveAt shifts
                ' the list, and clearing old custom entries leaves at most one at the end.
                For i As Integer = soundarray.Count - 1 To 0 Step -1
                    Dim s As soundlist = CType(soundarray(i), soundlist)
                    If s.Name = "<File>" Or s.Name = "<Recorded>" Then soundarray.RemoveAt(i)
                Next
                ' When both flags are set, the recorded entry wins over the file entry.
                If My.Settings.recorded Then
                    frec = New soundlist("<Recorded>", My.Settings.asound)
                    soundarray.Add(frec)
                    ssound = frec
                Else
                    fsilelist = New soundlist("<File>", My.Settings.asound)
                    soundarray.Add(fsilelist)
                    ssound = fsilelist
                End If

            End If
            .DisplayMember = "Name"
            .ValueMember = "Itemdata"
            .DataSource = soundarray
            .SelectedItem = ssound
        End With
        Dim sselect As New Object
        
        With cmbwsounds
            Dim wsound As String
            wsound = My.Settings.wsound
            For Each a As soundlist In wsoundarr
                If a.ItemData = wsound Then
                    sselect = a
                    Exit For
                End If
            Next
            .DisplayMember = "Name"
            .ValueMember = "Itemdata"
            .DataSource = wsoundarr
            .SelectedItem = sselect
        End With

        
        With ColorDialog1
            ' The custom palette is seeded with the system control color, converted to the Win32
            ' format the dialog expects.
            .CustomColors = {ColorTranslator.ToWin32(SystemColors.Control)}
        End With
        With chkshowmarquee
            txtmarqmsg.Enabled = .Checked
            Label3.Enabled = .Checked
            pnlmarqueeclr.Enabled = .Checked
            bttnmarqueeclr.Enabled = .Checked
            bttnmarqueeprev.Enabled = .Checked
        End With
        
        With My.Settings.countdowntasks
            ' AndAlso stops before .a is read when the task list is Nothing.
            If Not IsNothing(My.Settings.countdowntasks) AndAlso .a.Count > 0 Then
                Dim lvlstitm As ListViewItem
                Dim newicon As Icon
                For Each task As cdtask In .a
                    lvlstitm = lvtasks.Items.Add(task.name)
                    lvlstitm.Tag = task.location
                    lvlstitm.Name = task.type
                    
                    ' File tasks show the icon of the file itself; all other tasks show the
                    ' default browser's icon.
                    If task.type = "file" Then
                        newicon = Icon.ExtractAssociatedIcon(task.location)
                        imglisttasks.Images.Add(newicon)
                    Else
                        newicon = Icon.ExtractAssociatedIcon(createalarm.defaultbrowser())
                        imglisttasks.Images.Add(newicon)
                    End If
                    ' The icon was just appended, so the last index is the one belonging to this
                    ' item.
                    lvlstitm.ImageIndex = imglisttasks.Images.Count - 1
                Next
            End If
        End With
        
        chkwsound.Checked = My.Settings.playwsound
        pnlwsound.Enabled = chkwsound.Checked

    End Sub

    Private Sub bttnplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnplay.Click
        ' The third argument is True when the selected entry is a custom file or recording.
        playsound(comboSounds.SelectedValue.ToString, False, comboSounds.SelectedItem.ToString = "<File>" Or comboSounds.SelectedItem.ToString = "<Recorded>")
    End Sub

    Private Sub bttnstop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnstop.Click
        mplayer.Ctlcontrols.stop()
        mplayer.URL = Nothing
        player.Stop()
    End Sub
    Private Function disclr(ByVal clr As Color) As Color
        Dim av As Integer
        ' CInt makes the sum Integer; adding the Byte channels alone could overflow. E.g.
        ' (200,100,30) gives 330\3 = 110, so the result is gray (110,110,110).
        av = (CInt(clr.R) + clr.G + clr.B) \ 3
        Return Color.FromArgb(av, av, av)
    End Function

    Private Sub comboSounds_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboSounds.SelectedIndexChanged
        ' Only file entries get a tooltip, which shows the file path held in SelectedValue.
        If comboSounds.Text = "<File>" Then
            ToolTip1.SetToolTip(comboSounds, comboSounds.SelectedValue.ToString)
        Else
            ToolTip1.SetToolTip(comboSounds, "")
        End If
        ' "<No Sound>" has nothing to play, so play, stop and loop are disabled for it.
        bttnplay.Enabled = (comboSounds.Text <> "<No Sound>")
        bttnstop.Enabled = (comboSounds.Text <> "<No Sound>")
        chkloop.Enabled = (comboSounds.Text <> "<No Sound>")
    End Sub

End Class
