' Handles the main form's menu, toolbar, tray and panel events for a timer that has countdown,
' alarm clock and stopwatch modes. Most dialog handlers follow one sequence: clear TopMost on this
' form and on visualization, show a modal dialog owned by this form, then restore visualization
' from its mnuontop check and this form from My.Settings.ontop, or force it topmost while
' fullscreen is visible. Switching mode stores a key in My.Settings.mode, swaps the visible panel
' and merges that mode's toolstrip into ts. brightcheck samples the countdown background behind
' the digits to choose black or white text. With Shift held over a panel, the mag window follows
' the cursor and a click sets the digit color. Labels and presets are kept in application
' settings.
Imports System.Threading
Imports AxWMPLib
Imports System.Runtime.InteropServices
Imports userinstructions
Imports Microsoft.Win32
Imports System.IO
Imports Microsoft.Win32.SafeHandles
Imports VB = Microsoft.VisualBasic
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem


Partial Public Class ctimermain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Updates the tray tooltip only in countdown mode. It joins the displayed text of each
    ''' up-down's child at index 1 rather than its Value, so the tooltip matches exactly what the
    ''' fields show.
    ''' </summary>
    Private Sub tray_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tray.MouseMove
        Select Case My.Settings.mode
            Case "countdown"
                tray.Text = ctudhour.Controls(1).Text & ":" & ctudmin.Controls(1).Text & ":" & ctudsec.Controls(1).Text
        End Select
    End Sub

    ''' <summary>
    ''' A missing acalarms collection counts as zero alarms and falls through to the create dialog.
    ''' With two or more stored alarms, the limit message is shown instead and the handler returns
    ''' early.
    ''' </summary>
    Private Sub tsbcreatealarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbcreatealarm.Click

        'check the amount of alarms
        If IsNothing(My.Settings.acalarms) = False Then
            If My.Settings.acalarms.alarms.Count >= 2 Then

                ' TopMost is cleared before the modal dialog so the dialog is not covered by this
                ' form or by the visualization window.
                TopMost = False
                If visualization.Visible Then
                    visualization.TopMost = False
                End If
                ctddlg.lblmsg.Text = "We're sorry. The free version of the program only allows setting 2 alarms. To set unlimited alarms and take advantage of many more awesome features, please check out Cool Timer Deluxe."
                ctddlg.ShowDialog(Me)
                visualization.TopMost = visualization.mnuontop.Checked
                ' While fullscreen is visible, the main form stays topmost whatever the setting
                ' says. This matches the state that mnufs_Click sets.
                If fullscreen.Visible = False Then
                    TopMost = My.Settings.ontop
                Else
                    TopMost = True
                End If

                Exit Sub

            End If

        End If

        If visualization.Visible Then
            visualization.TopMost = False
        End If
        TopMost = False
        ' The modal call blocks here, so the topmost restore below runs only after createalarm
        ' closes.
        createalarm.ShowDialog(Me)
        If visualization.Visible Then
            visualization.TopMost = visualization.mnuontop.Checked
        End If
        If fullscreen.Visible = False Then
            TopMost = My.Settings.ontop
        Else
            TopMost = True
        End If
    End Sub
    Private Sub tsbmanagealarms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbmanagealarms.Click
        TopMost = False
        visualization.TopMost = False
        managealarms.ShowDialog(Me)
        visualization.TopMost = visualization.mnuontop.Checked
        If fullscreen.Visible = False Then
            TopMost = My.Settings.ontop
        Else
            TopMost = True
        End If
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuswclipcopy.Click
        Clipboard.SetText(Me.lblswtime.Text)
    End Sub

    ''' <summary>
    ''' Shows the options dialog, then refreshes anything that depends on the options.
    ''' mnutraypref_Click sets CenterScreen and forwards its own sender here, which is why the
    ''' CenterParent override is skipped for that sender.
    ''' </summary>
    Private Sub mnupref_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupref.Click
        TopMost = False
        visualization.TopMost = False
        If sender IsNot mnutraypref Then options.StartPosition = FormStartPosition.CenterParent
        options.ShowDialog(Me)

        ' After options closes, updatefs refreshes the fullscreen data and the fullscreen form's
        ' load handler is re-run if it is open. brightcheck then recomputes the digit colors
        ' against the panel as it now renders.
        updatefs()
        If fullscreen.Visible Then
            fullscreen.fullscreen_Load(Me, System.EventArgs.Empty)
        End If

        brightcheck()
        visualization.TopMost = visualization.mnuontop.Checked
        If fullscreen.Visible = False Then
            TopMost = My.Settings.ontop
        Else
            TopMost = True
        End If
    End Sub

    ''' <summary>
    ''' Reverting both other mode toolstrips before merging keeps only one mode's buttons merged
    ''' into ts at a time.
    ''' </summary>
    Private Sub mnumodect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnumodect.Click
        ToolStripManager.RevertMerge(ToolStripsw, ts)
        ToolStripManager.RevertMerge(ToolStripac, ts)
        My.Settings.mode = "countdown"
        ' The sender must be a ToolStripMenuItem, because DirectCast throws for any other type.
        Dim mdi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        CheckMenuItem(mnumode, mdi)
        pnlct.Show()
        pnlac.Hide()
        pnlsw.Hide()
        ' The status text comes from the start button and the paused flag. Paused takes priority
        ' over counting down; neither set gives Idle.
        If tsbstart.Checked = False And paused = False Then
            sbstatus.Text = "Idle"
        ElseIf paused Then
            sbstatus.Text = "Timer paused"
        Else
            sbstatus.Text = "Timer counting down"
        End If
        ToolStripManager.Merge(ts, ToolStripct)
    End Sub

    ''' <summary>
    ''' Unlike the other two mode handlers, this one leaves sbstatus unchanged.
    ''' </summary>
    Private Sub mnumodeac_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnumodeac.Click
        ToolStripManager.RevertMerge(ToolStripsw, ts)
        ToolStripManager.RevertMerge(ToolStripct, ts)
        My.Settings.mode = "alarmclock"
        Dim mdi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        CheckMenuItem(mnumode, mdi)
        pnlct.Hide()
        pnlac.Show()
        pnlsw.Hide()

        ToolStripManager.Merge(ts, ToolStripac)
    End Sub

    Private Sub mnumodesw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnumodesw.Click
        ToolStripManager.RevertMerge(ToolStripac, ts)
        ToolStripManager.RevertMerge(ToolStripct, ts)
        My.Settings.mode = "stopwatch"
        Dim mdi As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        CheckMenuItem(mnumode, mdi)
        pnlct.Hide()
        pnlac.Hide()
        pnlsw.Show()
        ' A running stopwatch that is not paused leaves the status text as it already was.
        If tsbswpause.Checked = False And sw.IsRunning = False Then
            sbstatus.Text = "Idle"
        ElseIf tsbswpause.Checked Then
            sbstatus.Text = "Stopwatch paused"
        End If

        ToolStripManager.Merge(ts, ToolStripsw)
    End Sub

    ''' <summary>
    ''' Both the field and the status bar take the item's display text, whereas My.Settings.mode
    ''' holds the fixed keys set by the individual mode handlers.
    ''' </summary>
    Private Sub mnumode_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnumode.DropDownItemClicked
        sbmode.Text = "Mode: " & e.ClickedItem.Text
        mode = e.ClickedItem.Text
    End Sub


    Private Sub mnuabout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuabout.Click
        TopMost = False
        visualization.TopMost = False
        AboutBox.ShowDialog(Me)
        visualization.TopMost = visualization.mnuontop.Checked
        If fullscreen.Visible = False Then
            TopMost = My.Settings.ontop
        Else
            TopMost = True
        End If
    End Sub

    Private Sub mnuhelpcontents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuhelpcontents.Click
        ' The help file is expected beside the executable. HelpToolStripMenuItem2_Click opens a
        ' different file from the same folder.
        Help.ShowHelp(Me, System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\ct.chm")
    End Sub

    Private Sub mnuupdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuupdate.Click
        Web_update.Main(False)
    End Sub

    Private Sub mnudonate_Click(sender As System.Object, e As System.EventArgs) Handles mnudonate.Click
        ' Process.Start hands the URL to the system's default handler. Any failure is reported in
        ' a message box that shows the address for manual use.
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example/thanks.php?name=Cool Timer")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.vendor.example/thanks.php?name=Cool Timer.""", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub mnufeedback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnufeedback.Click
        Try
            System.Diagnostics.Process.Start("mailto:technicalsupport@vendor.example?subject=Cool Timer Feedback")
        Catch ex As Exception
            MsgBox("Could not open your email program. To send feedback, please send an email to technicalsupport@vendor.example.", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Each share handler below follows the same pattern of starting a URL and reporting failure
    ''' with the address.
    ''' </summary>
    Private Sub mnusharefb_Click(sender As System.Object, e As System.EventArgs) Handles mnusharefb.Click
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example/share/fb")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.vendor.example/share/fb""", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    Private Sub mnusharetwitter_Click(sender As System.Object, e As System.EventArgs) Handles mnusharetwitter.Click
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example/share/twitter")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.vendor.example/share/twitter""", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    Private Sub mnusharepint_Click(sender As System.Object, e As System.EventArgs) Handles mnusharepint.Click
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example/share/pin")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.vendor.example/share/pin""", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    Private Sub mnusharegplus_Click(sender As System.Object, e As System.EventArgs) Handles mnusharegplus.Click
        Try
            System.Diagnostics.Process.Start("http://www.vendor.example/share/gplus")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.vendor.example/share/gplus""", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    Private Sub mnushareemail_Click(sender As System.Object, e As System.EventArgs) Handles mnushareemail.Click
        Try
            ' Subject and body are percent-encoded inside the mailto URI; for example %20 is a
            ' space and %0D%0A a line break. The default mail client opens with a prefilled
            ' message and no recipient.
            System.Diagnostics.Process.Start("mailto:?subject=Check%20out%20this%20awesome%20timer%20app.&body=Hello%2C%0D%0APlease%20allow%20me%20to%20recommend%20Cool%20Timer%20for%20Windows.%20It's%20a%20great%20freeware%20tool%20for%20teachers%2C%20parents%2C%20or%20anyone%20who%20needs%20a%20handy%2C%20versatile%2C%20timer%20program.%20You%20can%20get%20more%20info%20and%20download%20it%20for%20free%20from%20http%3A%2F%2Fwww.vendor.example%2Fcool_timer.shtml")
        Catch ex As Exception
            MsgBox("Could not open your email program. To send feedback, please send an email to technicalsupport@vendor.example.", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Reads mnufs.Checked as it stands when the click is handled. Opening fullscreen refreshes its
    ''' data first and pins the main form topmost; closing it returns TopMost to the saved setting.
    ''' </summary>
    Private Sub mnufs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnufs.Click
        If mnufs.Checked Then
            updatefs()
            fullscreen.Show()
            TopMost = True
        Else
            fullscreen.Close()
            TopMost = My.Settings.ontop
        End If
    End Sub

    ''' <summary>
    ''' Refreshes menu state each time the dropdown opens. Add preset is enabled only when at least
    ''' one of hours, minutes or seconds is above zero, so 0:0:0 cannot be saved.
    ''' </summary>
    Private Sub tsbpref_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbpref.DropDownOpening
        If ctudhour.Value > 0 Or ctudmin.Value > 0 Or ctudsec.Value > 0 Then
            mnuaddpreset.Enabled = True
        Else
            mnuaddpreset.Enabled = False
        End If
        If mnupresets.DropDownItems.Count = 0 Then
            mnupresets.Enabled = False
        Else
            mnupresets.Enabled = True
        End If
        ' The visualization, separator, presets, add preset and countdown alarm items appear only
        ' in countdown mode.
        If My.Settings.mode = "countdown" Then
            mnuvis.Visible = True
        Else
            mnuvis.Visible = False
        End If
        If My.Settings.mode = "countdown" Then
            mnuprefsep2.Visible = True
        Else
            mnuprefsep2.Visible = False
        End If
        If My.Settings.mode = "countdown" Then
            mnupresets.Visible = True
        Else
            mnupresets.Visible = False
        End If
        If My.Settings.mode = "countdown" Then
            mnuaddpreset.Visible = True
        Else
            mnuaddpreset.Visible = False
        End If
        If My.Settings.mode = "countdown" Then
            mnucdalarm.Visible = True
        Else
            mnucdalarm.Visible = False
        End If
        ' After the last label is deleted, label_mouseup leaves one disabled "None" item, so this
        ' count is 1 and the menu stays enabled with nothing usable in it.
        If mnulabels.DropDownItems.Count = 0 Then
            mnulabels.Enabled = False
        Else
            mnulabels.Enabled = True
        End If
    End Sub

    Private Sub mnuaddpreset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuaddpreset.Click
        ' The preset string is built from the displayed field texts joined by colons, the same
        ' format the tray tooltip uses.
        Dim stime As String = ctudhour.Controls(1).Text & ":" & ctudmin.Controls(1).Text & ":" & ctudsec.Controls(1).Text
        addpresets(stime, True)
    End Sub

    Private Sub mnutraypref_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnutraypref.Click
        options.StartPosition = FormStartPosition.CenterScreen
        mnupref_Click(sender, e)
    End Sub

    Private Sub mnutrayabout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnutrayabout.Click
        TopMost = False
        visualization.TopMost = False
        AboutBox.StartPosition = FormStartPosition.CenterScreen
        AboutBox.ShowDialog(Me)
        visualization.TopMost = visualization.mnuontop.Checked
        If fullscreen.Visible = False Then
            TopMost = My.Settings.ontop
        Else
            TopMost = True
        End If
    End Sub

    ''' <summary>
    ''' Sets images.frommenu before showing the dialog. It disposes the form afterward, so the next
    ''' reference to the default instance gets a fresh one.
    ''' </summary>
    Private Sub mnubgimg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnubgimg.Click
        images.frommenu = True
        TopMost = False
        visualization.TopMost = False
        images.ShowDialog(Me)
        ' A new background image changes the brightness behind the digits, so the label colors are
        ' recomputed.
        brightcheck()
        visualization.TopMost = visualization.mnuontop.Checked
        If fullscreen.Visible = False Then
            TopMost = My.Settings.ontop
        Else
            TopMost = True
        End If
        images.Dispose()
    End Sub

    ''' <summary>
    ''' Restores the normal alarm-off button image when the flash timer is disposed.
    ''' </summary>
    Private Sub tmrflash_Disposed(ByVal sender As Object, ByVal e As System.EventArgs)
        tsbalarmoff2.Image = My.Resources.almoff_s
    End Sub

    ' Crops the image
    Private Function CropBitmap(ByVal rect As Rectangle, ByVal bmp As Bitmap) As Bitmap
        ' Bitmap.Clone copies only the requested region. rect must lie inside bmp's bounds, or
        ' GDI+ throws.
        Dim newBitmap As Bitmap
        ' Copy the requested area into a new bitmap
        newBitmap = bmp.Clone(rect, bmp.PixelFormat)
        Return newBitmap
    End Function

    ''' <summary>
    ''' Hides the three digit labels so the panel render contains only the background behind them.
    ''' It crops that band and averages its raw bytes to choose dark or light text for the digits
    ''' and the info labels.
    ''' </summary>
    Public Sub brightcheck()
        lblhr.Visible = False
        lblmin.Visible = False
        lblsec.Visible = False
        Dim avg As Double
        Dim sum As Double
        Dim bmp As Bitmap = New Bitmap(pnlct.Width, pnlct.Height)
        pnlct.DrawToBitmap(bmp, New Rectangle(0, 0, pnlct.Width, pnlct.Height))
        Dim rect2 As Rectangle
        ' The band spans from lblhr's left edge to lblsec's right edge at lblhr's height, in pnlct
        ' coordinates. This assumes the labels sit on pnlct with lblhr leftmost; a zero or
        ' negative width makes the crop fail.
        Dim rect As Rectangle = New Rectangle(lblhr.Location.X, lblhr.Location.Y, lblsec.Right - lblhr.Left, lblhr.Height)
        Dim fullbmp As Bitmap = bmp
        bmp = CropBitmap(rect, fullbmp)
        ' Clone produced an independent copy, so the full panel render can be released here.
        fullbmp.Dispose()
        ' Calculate the new rectangle
        rect2 = New Rectangle(0, 0, bmp.Width, bmp.Height)

        ' Get bitmap data
        Dim bmData As Imaging.BitmapData = bmp.LockBits(rect2, Imaging.ImageLockMode.ReadOnly, bmp.PixelFormat)

        ' Get scan0 object
        Dim scan0 As IntPtr = bmData.Scan0

        ' A new Bitmap(width, height) is 32 bits per pixel ARGB, so alpha bytes are summed along
        ' with color. An opaque black area averages (0+0+0+255)/4, about 64, not 0.
        Dim length As Integer = Math.Abs(bmData.Stride) * bmp.Height
        Dim rgbValues As Byte() = New Byte(length - 1) {}
        Marshal.Copy(scan0, rgbValues, 0, length)

        For Each ch As Byte In rgbValues
            sum += ch
        Next ch
        bmp.UnlockBits(bmData)
        bmp.Dispose()
        bmData = Nothing
        avg = sum / rgbValues.Length
        ' Example: opaque grey 128 gives (3×128+255)/4, about 160, which selects white text. Grey
        ' 200 gives (600+255)/4, about 214, which selects black.
        If avg > 175 Then
            lblhr.ForeColor = Color.Black
            lblmin.ForeColor = Color.Black
            lblsec.ForeColor = Color.Black
            lblcurrtm.ForeColor = Color.Black
            lblnextalm.ForeColor = Color.Black
            lblelapsed.ForeColor = Color.Black
        Else
            lblhr.ForeColor = Color.White
            lblmin.ForeColor = Color.White
            lblsec.ForeColor = Color.White
            lblcurrtm.ForeColor = Color.White
            lblnextalm.ForeColor = Color.White
            lblelapsed.ForeColor = Color.White
        End If
        ' Only the three digit labels were hidden for sampling. The other recolored labels stay
        ' visible throughout.
        lblhr.Visible = True
        lblmin.Visible = True
        lblsec.Visible = True
    End Sub

    ''' <summary>
    ''' Double-clicking any of the three mode panels opens the background image dialog by clicking
    ''' mnubgimg.
    ''' </summary>
    Private Sub pnlct_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlct.DoubleClick
        mnubgimg.PerformClick()
    End Sub

    Private Sub pnlac_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlac.DoubleClick
        mnubgimg.PerformClick()
    End Sub

    Private Sub pnlsw_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlsw.DoubleClick
        mnubgimg.PerformClick()
    End Sub

    ''' <summary>
    ''' Shift-click samples the pixel under the cursor with GetPixelColor. It snaps that color to
    ''' the nearest named color, saves it and applies it to the digit displays of all three modes.
    ''' It then closes mag and refreshes fullscreen.
    ''' </summary>
    Private Sub pnlct_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pnlct.MouseClick, pnlac.MouseClick, pnlsw.MouseClick
        If (ModifierKeys And Keys.Shift) = Keys.Shift Then
            Dim interc As Color
            interc = FindClosestKnownColor(GetPixelColor(e.X, e.Y, DirectCast(sender, Control)))
            My.Settings.digitcolor = interc
            ctudhour.ForeColor = interc
            ctudmin.ForeColor = interc
            ctudsec.ForeColor = interc
            lblcurrtime.ForeColor = interc
            lblswtime.ForeColor = interc
            lblnext.ForeColor = interc
            If fullscreen.Visible = False Then
                TopMost = My.Settings.ontop
            Else
                TopMost = True
            End If
            ' mag is closed and disposed here and on mouse leave. Later uses such as mag.Show in
            ' the move handlers rely on the default form instance being recreated when referenced
            ' again.
            mag.Close()
            mag.Dispose()
            Call updatefs()
        End If
    End Sub

    Private Sub pnlct_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlct.MouseEnter, pnlac.MouseEnter, pnlsw.MouseEnter
        ' overpanel records whether the pointer is over any of the mode panels. Mouse leave clears
        ' it.
        overpanel = True

    End Sub

    ''' <summary>
    ''' Hover does the same placement as pnlct_MouseMove, so the magnifier also appears on the alarm
    ''' panel when Shift is pressed without moving the mouse.
    ''' </summary>
    Private Sub pnlac_MouseHover(sender As Object, e As System.EventArgs) Handles pnlac.MouseHover
        If (ModifierKeys And Keys.Shift) = Keys.Shift Then
            TopMost = False
            With mag
                Dim x, y As Integer
                If .Width > Cursor.Position.X Then
                    x = Cursor.Position.X + 10
                Else
                    x = Cursor.Position.X - .Width - 10
                End If
                If .Height > Cursor.Position.Y Then
                    y = Cursor.Position.Y + 10
                Else
                    y = Cursor.Position.Y - .Height - 10
                End If
                Dim pt As Point = New Point(x, y)
                .Location = pt
                If .Visible = False Then
                    .Show()
                End If
            End With
        End If

    End Sub


    Private Sub pnlct_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlct.MouseLeave, pnlac.MouseLeave, pnlsw.MouseLeave
        overpanel = False
        mag.Close()
        mag.Dispose()
        If fullscreen.Visible = False Then
            TopMost = My.Settings.ontop
        Else
            TopMost = True
        End If
    End Sub

    ''' <summary>
    ''' Positions mag in screen coordinates 10 px from the cursor. It goes right of the cursor when
    ''' the cursor's X is less than mag's width, otherwise left; the same rule applies vertically.
    ''' Example: width 200 gives x=160 at cursor X 150 and x=590 at cursor X 800.
    ''' </summary>
    Private Sub pnlct_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pnlct.MouseMove, pnlac.MouseMove, pnlsw.MouseMove
        If (ModifierKeys And Keys.Shift) = Keys.Shift Then
            TopMost = False
            With mag
                Dim x, y As Integer
                If .Width > Cursor.Position.X Then
                    x = Cursor.Position.X + 10
                Else
                    x = Cursor.Position.X - .Width - 10
                End If
                If .Height > Cursor.Position.Y Then
                    y = Cursor.Position.Y + 10
                Else
                    y = Cursor.Position.Y - .Height - 10
                End If
                Dim pt As Point = New Point(x, y)
                .Location = pt
                If .Visible = False Then
                    .Show()
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Releasing a key, such as Shift after picking a color, hides the magnifier and restores the
    ''' form's normal topmost state.
    ''' </summary>
    Private Sub ctimermain_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If mag.Visible Then
            mag.Close()
        End If
        If fullscreen.Visible = False Then
            TopMost = My.Settings.ontop
        Else
            TopMost = True
        End If
    End Sub

    ''' <summary>
    ''' Collects every KnownColor and skips system colors and Transparent. It returns the color with
    ''' the smallest RGB distance to toColor. A strict less-than keeps the first color found when
    ''' two are equally close, and alpha is ignored.
    ''' </summary>
    Private Function FindClosestKnownColor(ByVal toColor As Color) As Color
        Dim closest As Double = Double.MaxValue
        ' The empty Color is returned only if no named color passes the filter.
        Dim interc As Color = New Color
        Dim colors As New List(Of Color)
        For Each c In [Enum].GetValues(GetType(KnownColor))
            Dim k As KnownColor = CType(c, KnownColor)
            Dim kc As Color = Color.FromKnownColor(k)
            colors.Add(Color.FromKnownColor(k))
        Next c
        For Each col As Color In colors
            Dim s As Color = col
            If Not s.IsSystemColor And s <> Color.Transparent Then
                Dim sc As Color = col
                Dim score As Double = Me.GetColorSimilarity(toColor, sc)
                If score < closest Then
                    closest = score
                    interc = sc
                End If
            End If
        Next col
        Return interc
    End Function


    ''' <summary>
    ''' Euclidean distance in RGB space, from 0 for identical colors up to about 441.7, which is
    ''' √(3×255²). Example: (255,0,0) against (250,10,0) gives √(25+100), about 11.18.
    ''' </summary>
    Private Function GetColorSimilarity(ByVal color1 As Color, ByVal color2 As Color) As Double
        Return Math.Sqrt(Math.Pow(Math.Abs(CDbl(color1.R) - CDbl(color2.R)), 2) + Math.Pow(Math.Abs(CDbl(color1.G) - CDbl(color2.G)), 2) + Math.Pow(Math.Abs(CDbl(color1.B) - CDbl(color2.B)), 2))
    End Function

    ''' <summary>
    ''' Creates or opens a manual-reset waitable timer named after the assembly plus "Timer". Its
    ''' due time is mwaketime, a negative value meaning relative time in 100 ns units and a positive
    ''' one an absolute UTC file time. A period of 0 signals once, and the final True asks Windows
    ''' to resume from sleep at that time. WaitOne blocks the calling thread until the timer fires,
    ''' so it must not run on the UI thread.
    ''' </summary>
    Private Sub wakeup()
        Dim utime As Long = mwaketime
        Using sh As SafeWaitHandle = CreateWaitableTimer(IntPtr.Zero, True, Me.GetType.Assembly.GetName.Name.ToString & "Timer")
            If SetWaitableTimer(sh, utime, 0, IntPtr.Zero, IntPtr.Zero, True) Then
                Using wh As New EventWaitHandle(False, EventResetMode.AutoReset)
                    ' Attaching the timer's handle to an EventWaitHandle lets the managed WaitOne
                    ' wait on the native timer object.
                    wh.SafeWaitHandle = sh
                    wh.WaitOne()
                End Using
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Completion handler that disposes the background worker once its work ends.
    ''' </summary>
    Private Sub bgwdone(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        bgw.Dispose()
    End Sub

    Private Sub mnulabel_Click(sender As System.Object, e As System.EventArgs) Handles mnulabel.Click
        TopMost = False
        visualization.TopMost = False
        ' InputBox returns an empty string both for Cancel and for blank input. Either case resets
        ' the window title to the default application title and saves nothing.
        Dim st As String = InputBox("Enter text for the label below.", "Label this timer...", "")
        If st <> "" Then
            Me.Text = st
            addlabel(st, True)
        Else
            Me.Text = "Cool Timer"
        End If
        If fullscreen.Visible = False Then
            TopMost = My.Settings.ontop
            fullscreen.fullscreen_Load(Me, System.EventArgs.Empty)
        Else
            TopMost = True
        End If
        visualization.TopMost = visualization.mnuontop.Checked
    End Sub

    ''' <summary>
    ''' Keeps labels newest first with no duplicates. A label already present is not moved to the
    ''' front. A 21st new label evicts the oldest one at the end, so at most 20 are kept. Settings
    ''' are saved immediately.
    ''' </summary>
    Private Sub addlabel(ByVal lbl As String, Optional ByVal fromclick As Boolean = False)
        If IsNothing(My.Settings.labels) = True Then
            My.Settings.labels = New System.Collections.Specialized.StringCollection
        End If
        With My.Settings.labels
            If .Contains(lbl) = False Then
                .Insert(0, lbl)
                If .Count > 20 Then
                    .RemoveAt(.Count - 1)
                End If
            End If
        End With
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Right-clicking a label item closes the menu and asks for confirmation. On Yes, the entry
    ''' whose text matches the item is removed from the settings collection and saved.
    ''' </summary>
    Private Sub label_mouseup(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            tsbpref.HideDropDown()
            Dim result As MsgBoxResult = MsgBox("Delete the selected label?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete")
            If result = MsgBoxResult.Yes Then
                Dim lb As String = DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Text
                With My.Settings.labels
                    .RemoveAt(.IndexOf(lb))
                End With
                My.Settings.Save()

            End If
        End If
        ' Once the collection is empty, the menu is rebuilt with a single disabled "None"
        ' placeholder.
        If My.Settings.labels.Count = 0 Then
            mnulabels.DropDownItems.Clear()
            mnulabels.DropDownItems.Add("None")
            mnulabels.DropDownItems(0).Enabled = False
        End If
    End Sub

    Private Sub loadlabel(sender As Object, e As EventArgs)
        ' Applies the chosen label by making the clicked item's text the window title.
        Me.Text = DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Text
    End Sub

    Private Sub cdtimer_TimesOut(sender As Object, e As EventArgs) Handles cdtimer.TimesOut
        ' Forwards the countdown timer's remaining hours, minutes and seconds to timercbt, passing
        ' True as the final argument.
        timercbt.UpdateUI(CInt(cdtimer.Hours), cdtimer.Minutes, cdtimer.Seconds, True)
    End Sub

    ''' <summary>
    ''' Shows the feature-unavailable message in ctddlg, using the same topmost save and restore as
    ''' the other dialogs.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem2.Click
        TopMost = False
        visualization.TopMost = False
        ctddlg.lblmsg.Text = "We're sorry. That feature is not available in the free version of the program. To take advantage of this and many more awesome features, please check out Cool Timer Deluxe."
        ctddlg.ShowDialog(Me)
        visualization.TopMost = visualization.mnuontop.Checked
        If fullscreen.Visible = False Then
            TopMost = My.Settings.ontop
        Else
            TopMost = True
        End If
    End Sub

    Private Sub HelpToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles HelpToolStripMenuItem2.Click
        Help.ShowHelp(Me, System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\ctc.chm")
    End Sub

    ''' <summary>
    ''' The popup menu's add preset item builds the same colon-joined time string as
    ''' mnuaddpreset_Click and passes it to addpresets.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(sender As System.Object, e As System.EventArgs) Handles mnuaddpresetpop.Click
        Dim stime As String = ctudhour.Controls(1).Text & ":" & ctudmin.Controls(1).Text & ":" & ctudsec.Controls(1).Text
        addpresets(stime, True)
    End Sub
End Class
