' Drives the main timer window's menus, toolbar buttons, tray icon and panel mouse events. Most
' handlers that open a dialog first clear TopMost on this form and on the visualization form, show
' the dialog modally, and then restore both. The visualization form gets its on-top menu check
' back, and this form gets the ontop setting, or stays on top while the fullscreen form is
' visible. Switching mode stores the mode name in settings, shows one of three panels and merges
' that mode's tool strip after reverting the other two. brightcheck samples the countdown panel
' behind the digits to choose black or white text, and a shift-click on a panel sets the digit
' color from the nearest known color.
Imports Microsoft.Win32.SafeHandles
Imports System.ComponentModel
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports Microsoft.Win32

Partial Public Class ctimermain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In countdown mode the tray tooltip is built from the text of child control 1 of each hour,
    ''' minute and second up-down, joined by colons; in other modes the tooltip is left unchanged.
    ''' </summary>
    Private Sub tray_MouseMove(sender As Object, e As MouseEventArgs) Handles tray.MouseMove
        Select Case My.Settings.mode
            Case "countdown"
                tray.Text = ctudhour.Controls.Item(1).Text & ":" & ctudmin.Controls.Item(1).Text & ":" & ctudsec.Controls.Item(1).Text
        End Select
    End Sub
    Private Sub tsbcreatealarm_Click(sender As System.Object, e As System.EventArgs) Handles tsbcreatealarm.Click
        ' If any alarm is already saved, the limit message is shown instead of the create dialog;
        ' when the alarm collection is Nothing, the code goes straight to creation.
        If Not IsNothing(My.Settings.acalarms) AndAlso My.Settings.acalarms.alarms.Count >= 1 Then
            Me.TopMost = False
            If visualization.Visible = True Then visualization.TopMost = False
            ctddlg.lblmsg.Text = "We're sorry. The free version of the program only allows setting 1 alarm. To set unlimited alarms and take advantage of many more awesome features, please check out Cool Timer Deluxe."
            ctddlg.ShowDialog(Me)
            ' Restores on-top state after the message, then exits so the create dialog is not
            ' opened as well.
            visualization.TopMost = visualization.mnuontop.Checked
            If fullscreen.Visible = False Then
                Me.TopMost = My.Settings.ontop
            Else
                Me.TopMost = True
            End If
            Exit Sub
        End If
        ' The visualization form is only lowered when visible here, unlike the other dialog
        ' handlers, which set it regardless.
        If visualization.Visible = True Then visualization.TopMost = False
        Me.TopMost = False
        createalarm.ShowDialog(Me)
        If visualization.Visible = True Then visualization.TopMost = visualization.mnuontop.Checked
        If fullscreen.Visible = False Then
            Me.TopMost = My.Settings.ontop
        Else
            Me.TopMost = True
        End If
    End Sub
    Private Sub tsbmanagealarms_Click(sender As System.Object, e As System.EventArgs)
        Me.TopMost = False
        visualization.TopMost = False
        managealarms.ShowDialog(Me)
        visualization.TopMost = visualization.mnuontop.Checked
        If fullscreen.Visible = False Then
            Me.TopMost = My.Settings.ontop
        Else
            Me.TopMost = True
        End If
    End Sub
    Private Sub CopyToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Clipboard.SetText(lblswtime.Text)
    End Sub
    Private Sub mnupref_Click(sender As System.Object, e As System.EventArgs)
        Me.TopMost = False
        visualization.TopMost = False
        ' The options dialog centers on this form unless the tray item raised it;
        ' mnutraypref_Click sets CenterScreen before delegating here, and this check keeps that
        ' setting.
        If sender IsNot mnutraypref Then options.StartPosition = FormStartPosition.CenterParent
        options.ShowDialog(Me)
        ' After options close, the fullscreen form is refreshed and reloaded if shown, and label
        ' colors are rechecked, so whatever the dialog changed takes effect at once.
        updatefs()
        If fullscreen.Visible = True Then fullscreen.fullscreen_Load(Me, EventArgs.Empty)
        brightcheck()
        visualization.TopMost = visualization.mnuontop.Checked
        If fullscreen.Visible = False Then
            Me.TopMost = My.Settings.ontop
        Else
            Me.TopMost = True
        End If
    End Sub
    Private Sub mnumodect_Click(sender As Object, e As EventArgs)
        ' Each mode handler reverts the other two mode strips before merging its own, so only one
        ' mode's buttons are merged at a time.
        ToolStripManager.RevertMerge(ToolStripsw)
        ToolStripManager.RevertMerge(ToolStripac)
        My.Settings.mode = "countdown"
        Dim myitem As ToolStripMenuItem
        myitem = CType(sender, ToolStripMenuItem)
        CheckMenuItem(mnumode, myitem)
        pnlct.Show()
        pnlac.Hide()
        pnlsw.Hide()
        ' Status precedence: idle when not started and not paused, otherwise paused if the paused
        ' flag is set, otherwise counting down.
        If tsbstart.Checked = False And paused = False Then
            sbstatus.Text = "Idle"
        ElseIf paused = True Then
            sbstatus.Text = "Timer paused"
        Else
            sbstatus.Text = "Timer counting down"
        End If
        ToolStripManager.Merge(ts, ToolStripct)
    End Sub
    Private Sub mnumodeac_Click(sender As Object, e As EventArgs)
        ToolStripManager.RevertMerge(ToolStripsw)
        ToolStripManager.RevertMerge(ToolStripct)
        My.Settings.mode = "alarmclock"
        Dim myitem As ToolStripMenuItem
        myitem = CType(sender, ToolStripMenuItem)
        CheckMenuItem(mnumode, myitem)
        pnlct.Hide()
        pnlac.Show()
        pnlsw.Hide()
        ' Alarm clock mode sets no status text, so the status bar keeps whatever the previous mode
        ' wrote.
        ToolStripManager.Merge(ts, ToolStripac)
    End Sub
    Private Sub mnumodesw_Click(sender As Object, e As EventArgs)
        ToolStripManager.RevertMerge(ToolStripac)
        ToolStripManager.RevertMerge(ToolStripct)
        My.Settings.mode = "stopwatch"
        Dim myitem As ToolStripMenuItem
        myitem = CType(sender, ToolStripMenuItem)
        CheckMenuItem(mnumode, myitem)
        pnlct.Hide()
        pnlac.Hide()
        pnlsw.Show()
        ' When running and not paused, neither branch applies and the status bar text is left as
        ' it was.
        If tsbswpause.Checked = False And sw.IsRunning = False Then
            sbstatus.Text = "Idle"
        ElseIf tsbswpause.Checked = True Then
            sbstatus.Text = "Stopwatch paused"
        End If
        ToolStripManager.Merge(ts, ToolStripsw)
    End Sub
    Private Sub mnumode_DropDownItemClicked(sender As Object, e As ToolStripItemClickedEventArgs)
        ' Copies the clicked item's caption into both the status bar and the mode field.
        sbmode.Text = "Mode: " & e.ClickedItem.Text
        mode = e.ClickedItem.Text
    End Sub
    Private Sub mnuabout_Click(sender As Object, e As EventArgs)
        Me.TopMost = False
        visualization.TopMost = False
        AboutBox.ShowDialog(Me)
        visualization.TopMost = visualization.mnuontop.Checked
        If fullscreen.Visible = False Then
            Me.TopMost = My.Settings.ontop
        Else
            Me.TopMost = True
        End If
    End Sub
    Private Sub mnuhelpcontents_Click(sender As Object, e As EventArgs)
        ' The help file is looked up in the executable's own folder.
        Help.ShowHelp(Me, IO.Path.GetDirectoryName(Application.ExecutablePath) & "\" & "ct.chm")
    End Sub
    Private Sub mnuupdate_Click(sender As Object, e As EventArgs)
        Web_update.Main(False)
    End Sub
    Private Sub mnudonate_Click(sender As Object, e As EventArgs)
        Dim donate As String = "http://www.vendor.example/thanks.php?name=Cool Timer"
        ' Process.Start hands the address to the shell's default handler; any exception falls back
        ' to a message that shows the address so the user can open it by hand.
        Try
            System.Diagnostics.Process.Start(donate)
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to " & ControlChars.Quote & donate & "." & ControlChars.Quote, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    Private Sub mnufeedback_Click(sender As Object, e As EventArgs)
        Dim mailstring As String = "mailto:technicalsupport@vendor.example?subject=Cool Timer Feedback"
        Try
            ' Same pattern for a mailto link: if no handler starts, the catch shows the address to
            ' write to instead.
            System.Diagnostics.Process.Start(mailstring)
        Catch
            MsgBox("Could not open your email program. To send feedback, please send an email to technicalsupport@vendor.example.", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    Private Sub mnusharefb_Click(sender As Object, e As EventArgs)
        Dim fb As String = "http://links.example/ctfb"
        Try
            System.Diagnostics.Process.Start(fb)
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to " & ControlChars.Quote & fb & ControlChars.Quote, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    Private Sub mnusharetwitter_Click(sender As Object, e As EventArgs)
        Dim twitter As String = "http://links.example/cttwitter"
        Try
            System.Diagnostics.Process.Start(twitter)
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to " & ControlChars.Quote & twitter & ControlChars.Quote, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    Private Sub mnusharepint_Click(sender As Object, e As EventArgs)
        Dim pin As String = "http://links.example/ctpin"
        Try
            System.Diagnostics.Process.Start(pin)
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to " & ControlChars.Quote & pin & ControlChars.Quote, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    Private Sub mnusharegplus_Click(sender As Object, e As EventArgs)
        Dim gplus As String = "http://links.example/ctgplus"
        Try
            System.Diagnostics.Process.Start(gplus)
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to " & ControlChars.Quote & gplus & ControlChars.Quote, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    Private Sub mnushareemail_Click(sender As Object, e As EventArgs)
        ' The message subject and body are percent-encoded inside the mailto string so the mail
        ' client receives spaces, commas and line breaks intact.
        Dim mailstring As String = "mailto:?subject=Check%20out%20this%20awesome%20timer%20app.&body=Hello%2C%0D%0APlease%20allow%20me%20to%20recommend%20Cool%20Timer%20for%20Windows.%20It's%20a%20great%20freeware%20tool%20for%20teachers%2C%20parents%2C%20or%20anyone%20who%20needs%20a%20handy%2C%20versatile%2C%20timer%20program.%20You%20can%20get%20more%20info%20and%20download%20it%20for%20free%20from%20http%3A%2F%2Fwww.vendor.example%2Fcool_timer.shtml"
        Try
            System.Diagnostics.Process.Start(mailstring)
        Catch
            MsgBox("Could not open your email program. To send feedback, please send an email to technicalsupport@vendor.example.", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    Private Sub mnufs_Click(sender As Object, e As EventArgs)
        ' Checked means fullscreen was just turned on: its contents are refreshed before showing,
        ' and this form is kept on top while it is open; unchecking closes it and falls back to
        ' the ontop setting.
        If mnufs.Checked = True Then
            updatefs()
            fullscreen.Show()
            Me.TopMost = True
        Else
            fullscreen.Close()
            Me.TopMost = My.Settings.ontop
        End If
    End Sub
    Private Sub tsbpref_DropDownOpening(sender As Object, e As EventArgs)
        ' Add-preset is enabled only when at least one of hours, minutes or seconds is above zero,
        ' so a 0:0:0 preset cannot be added.
        If ctudhour.Value > 0 Or ctudmin.Value > 0 Or ctudsec.Value > 0 Then
            mnuaddpreset.Enabled = True
        Else
            mnuaddpreset.Enabled = False
        End If
        ' Submenus with no items are disabled rather than hidden.
        If mnupresets.DropDownItems.Count = 0 Then
            mnupresets.Enabled = False
        Else
            mnupresets.Enabled = True
        End If
        ' These four items apply only to the countdown, so they are hidden in the other two modes.
        mnuvis.Visible = My.Settings.mode = "countdown"
        mnupresets.Visible = My.Settings.mode = "countdown"
        mnuaddpreset.Visible = My.Settings.mode = "countdown"
        mnucdalarm.Visible = My.Settings.mode = "countdown"
        If mnulabels.DropDownItems.Count = 0 Then
            mnulabels.Enabled = False
        Else
            mnulabels.Enabled = True
        End If
    End Sub
    Private Sub mnuaddpreset_Click(sender As Object, e As EventArgs)
        ' Shown without an owner, unlike the other dialogs here.
        ctddlg.ShowDialog()
    End Sub
    Private Sub mnutraypref_Click(sender As Object, e As EventArgs) Handles mnutraypref.Click
        ' Centering on screen suits a dialog opened from the tray, where this form may be hidden;
        ' mnupref_Click sees the tray sender and leaves this position in place.
        options.StartPosition = FormStartPosition.CenterScreen
        mnupref_Click(sender, e)
    End Sub
    Private Sub mnutrayabout_Click(sender As Object, e As EventArgs) Handles mnutrayabout.Click
        Me.TopMost = False
        visualization.TopMost = False
        AboutBox.StartPosition = FormStartPosition.CenterScreen
        AboutBox.ShowDialog(Me)
        visualization.TopMost = visualization.mnuontop.Checked
        If fullscreen.Visible = False Then
            Me.TopMost = My.Settings.ontop
        Else
            Me.TopMost = True
        End If
    End Sub
    Private Sub mnubgimg_Click(sender As Object, e As EventArgs)
        ' The flag tells the images dialog it was opened from the menu; the dialog is disposed
        ' after brightcheck has read the new background.
        images.frommenu = True
        Me.TopMost = False
        visualization.TopMost = False
        images.ShowDialog(Me)
        brightcheck()
        visualization.TopMost = visualization.mnuontop.Checked
        If fullscreen.Visible = False Then
            Me.TopMost = My.Settings.ontop
        Else
            Me.TopMost = True
        End If
        images.Dispose()
    End Sub
    Private Sub tmrflash_Disposed(sender As Object, e As EventArgs)
        ' When the flashing timer is disposed the alarm-off button gets its normal image back, so
        ' it does not stay on a flash frame.
        tsbalarmoff2.Image = My.Resources.almoff_s
    End Sub
    Private Function CropBitmap(rect As Rectangle, bmp As Bitmap) As Bitmap
        ' Clone copies only the given rectangle, keeping the source pixel format.
        Dim cropBmp As Bitmap = bmp.Clone(rect, bmp.PixelFormat)
        Return cropBmp
    End Function
    Public Sub brightcheck()
        ' The digit labels are hidden first so the rendered bitmap holds only the background
        ' behind them.
        lblhr.Visible = False
        lblmin.Visible = False
        lblsec.Visible = False
        Dim brightness As Double

        ' A new Bitmap of this size is 32-bit ARGB, so each pixel contributes four bytes to the
        ' average below.
        Dim bmp As New Bitmap(pnlct.Width, pnlct.Height)
        pnlct.DrawToBitmap(bmp, New Rectangle(Point.Empty, pnlct.Size))

        Dim cropBmp As Bitmap
        ' The crop spans from the left edge of the hour label to the right edge of the seconds
        ' label, at the hour label's height, using the labels' locations as bitmap coordinates.
        Dim rect = New Rectangle(lblhr.Location.X, lblhr.Location.Y, lblsec.Right - lblhr.Left, lblhr.Height)
        cropBmp = CropBitmap(rect, bmp)

        Dim bndRect As New Rectangle(0, 0, cropBmp.Width, cropBmp.Height)
        Dim bmpdta As Imaging.BitmapData = cropBmp.LockBits(bndRect, Imaging.ImageLockMode.ReadOnly, cropBmp.PixelFormat)

        Dim p As IntPtr = bmpdta.Scan0
        ' Stride times height covers every row including padding; for example, a 100 by 20 crop at
        ' 4 bytes per pixel gives a stride of 400 and 8000 bytes.
        Dim bytes As Integer = Math.Abs(bmpdta.Stride) * cropBmp.Height
        Dim rgbAvg As Byte() = New Byte(bytes - 1) {}

        ' Copies the locked pixel data into a managed array so it can be summed after the lock is
        ' released.
        System.Runtime.InteropServices.Marshal.Copy(p, rgbAvg, 0, bytes)

        Dim b As Byte
        Dim avg As Double

        ' Every byte is summed, alpha included, into a Double so large crops cannot overflow.
        For Each b In rgbAvg
            avg += b
        Next

        cropBmp.UnlockBits(bmpdta)
        cropBmp.Dispose()
        bmp.Dispose()
        bmpdta = Nothing

        ' The mean byte value decides the text color: above 175 means a light background and black
        ' text. An opaque white area averages 255 and gets black, while opaque black averages
        ' (0+0+0+255)/4 = 63.75 because of the alpha byte and gets white.
        brightness = avg / rgbAvg.Length

        If brightness > 175 Then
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
        ' The digit labels are shown again once sampling is done.
        lblhr.Visible = True
        lblmin.Visible = True
        lblsec.Visible = True
    End Sub
    Private Sub pnlct_DoubleClick(sender As Object, e As EventArgs) Handles pnlct.DoubleClick
        mnubgimg.PerformClick()
    End Sub
    Private Sub pnlac_DoubleClick(sender As Object, e As EventArgs) Handles pnlac.DoubleClick
        mnubgimg.PerformClick()
    End Sub
    Private Sub pnlsw_DoubleClick(sender As Object, e As EventArgs) Handles pnlsw.DoubleClick
        mnubgimg.PerformClick()
    End Sub
    Private Sub pnlct_MouseClick(sender As Object, e As MouseEventArgs) Handles pnlct.MouseClick, pnlac.MouseClick, pnlsw.MouseClick
        ' Shift-click samples the clicked pixel, snaps it to the nearest named color, saves it,
        ' and applies it to every digit display across the three modes.
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
            Dim testColor As Color = FindClosestKnownColor(GetPixelColor(e.X, e.Y, sender))
            My.Settings.digitcolor = testColor
            ctudhour.ForeColor = testColor
            ctudmin.ForeColor = testColor
            ctudsec.ForeColor = testColor
            lblcurrtime.ForeColor = testColor
            lblswtime.ForeColor = testColor
            lblnext.ForeColor = testColor
            If fullscreen.Visible = False Then
                Me.TopMost = My.Settings.ontop
            Else
                Me.TopMost = True
            End If
            ' The magnifier shown while shift is held is closed and disposed once the color is
            ' picked, and the fullscreen form is refreshed with the new color.
            mag.Close()
            mag.Dispose()
            updatefs()
        End If
    End Sub
    Private Sub pnlct_MouseEnter(sender As Object, e As EventArgs) Handles pnlct.MouseEnter, pnlac.MouseEnter, pnlsw.MouseEnter
        ' overpanel records whether the pointer is over any of the three panels.
        overpanel = True
    End Sub
    Private Sub pnlac_MouseHover(sender As Object, e As EventArgs) Handles pnlac.MouseHover
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
            ' This form drops TopMost so the magnifier can appear above it.
            Me.TopMost = False
            Dim posX, posY As Integer
            With mag
                ' Places the magnifier 10 pixels from the cursor. It goes to the right when it is
                ' wider than the cursor's X (near the left screen edge) and otherwise to the left;
                ' with width 150, X = 100 gives 110 and X = 500 gives 340. The vertical placement
                ' uses the same rule.
                If .Width > Cursor.Position.X Then
                    posX = Cursor.Position.X + 10
                Else
                    posX = Cursor.Position.X - .Width - 10
                End If
                If .Height > Cursor.Position.Y Then
                    posY = Cursor.Position.Y + 10
                Else
                    posY = Cursor.Position.Y - .Height - 10
                End If
                .Location = New Point(posX, posY)
                If .Visible = False Then .Show()
            End With
        End If
    End Sub
    Private Sub pnlct_MouseLeave(sender As Object, e As EventArgs) Handles pnlct.MouseLeave, pnlac.MouseLeave, pnlsw.MouseLeave
        ' Leaving a panel clears the flag, removes the magnifier and restores this form's on-top
        ' state.
        overpanel = False
        mag.Close()
        mag.Dispose()
        If fullscreen.Visible = False Then
            Me.TopMost = My.Settings.ontop
        Else
            Me.TopMost = True
        End If
    End Sub
    Private Sub pnlct_MouseMove(sender As Object, e As MouseEventArgs) Handles pnlct.MouseMove, pnlac.MouseMove, pnlsw.MouseMove
        If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
            Me.TopMost = False
            Dim posX, posY As Integer
            With mag
                If .Width > Cursor.Position.X Then
                    posX = Cursor.Position.X + 10
                Else
                    posX = Cursor.Position.X - .Width - 10
                End If
                If .Height > Cursor.Position.Y Then
                    posY = Cursor.Position.Y + 10
                Else
                    posY = Cursor.Position.Y - .Height - 10
                End If
                .Location = New Point(posX, posY)
                If .Visible = False Then .Show()
            End With
        End If
    End Sub
    Private Sub ctimermain_KeyUp(sender As Object, e As KeyEventArgs)
        ' Releasing a key, such as shift, ends the color-pick preview and restores on-top state.
        If mag.Visible = True Then
            mag.Close()
        End If
        If fullscreen.Visible = False Then
            Me.TopMost = My.Settings.ontop
        Else
            Me.TopMost = True
        End If
    End Sub
    ''' <summary>
    ''' Linear search over every KnownColor value for the smallest RGB distance to the sample.
    ''' System colors and Transparent are skipped, alpha is ignored, and on a tie the first color
    ''' found is kept.
    ''' </summary>
    Private Function FindClosestKnownColor(toColor As Color) As Color
        Dim bestDifference As Double = Double.MaxValue
        Dim bestColor As Color = Nothing
        Dim matchColors As New Generic.List(Of Color)
        Dim kc As KnownColor
        Dim c As Color

        For Each kc In [Enum].GetValues(GetType(KnownColor))
            c = Color.FromKnownColor(kc)
            matchColors.Add(Color.FromKnownColor(kc))
        Next
        For Each currentMatchColor In matchColors
            With currentMatchColor
                'Note that we prevent system or transparent colors from matching with the source color.
                If Not currentMatchColor.IsSystemColor Then
                    If Not currentMatchColor = Color.Transparent Then
                        Dim colorMatch As Color = currentMatchColor
                        Dim thisDifference As Double = GetColorSimilarity(toColor, colorMatch)
                        If thisDifference < bestDifference Then
                            bestDifference = thisDifference
                            bestColor = colorMatch
                        End If
                    End If
                End If
            End With
        Next
        Return bestColor
    End Function
    Private Function GetColorSimilarity(color1 As Color, color2 As Color) As Double
        ' Euclidean distance in RGB space; for example, (255,0,0) against (250,10,0) is sqrt(25 +
        ' 100), about 11.18.
        Return Math.Sqrt(Math.Pow(Math.Abs(CDbl(color1.R) - CDbl(color2.R)), 2) + Math.Pow(Math.Abs(CDbl(color1.G) - CDbl(color2.G)), 2) + Math.Pow(Math.Abs(CDbl(color1.B) - CDbl(color2.B)), 2))
    End Function
    Private Sub wakeup()
        ' Creates a manual-reset waitable timer named after the assembly and sets it once (period
        ' 0) with mwaketime as the due time. The last argument True asks the system to resume from
        ' sleep when it fires.
        Dim waketime As Long = mwaketime
        Using waitHandle As SafeWaitHandle = CreateWaitableTimer(IntPtr.Zero, True, Me.GetType.Assembly.GetName.Name.ToString & "Timer")
            'Set the waitable timer.
            Dim timerSet As Boolean = SetWaitableTimer(waitHandle, waketime, 0, IntPtr.Zero, IntPtr.Zero, True)
            'Get an EventWaitHandle from the WaitHandle.
            If Not timerSet = False Then
                ' The timer handle is attached to an EventWaitHandle so WaitOne can block this
                ' thread until the timer signals; the wait is skipped if setting the timer failed.
                Using wakeEvent As EventWaitHandle = New EventWaitHandle(False, EventResetMode.AutoReset)
                    wakeEvent.SafeWaitHandle = waitHandle
                    wakeEvent.WaitOne()
                End Using ' The wakeup event object.
            End If
        End Using ' The waithandle.
    End Sub
    Private Sub bgwdone(sender As Object, e As RunWorkerCompletedEventArgs)
        ' The worker is disposed as soon as it reports completion.
        bgw.Dispose()
    End Sub
    Private Sub mnulabel_Click(sender As Object, e As EventArgs)
        Me.TopMost = False
        visualization.TopMost = False
        ' InputBox returns an empty string on Cancel as well as on blank input; either case resets
        ' the title and saves nothing.
        Dim label As String = InputBox("Enter text for the label below.", "Label this timer...")
        If label <> "" Then
            Me.Text = label
            addlabel(label, True)
        Else
            Me.Text = "Cool Timer"
        End If
        If fullscreen.Visible = False Then
            Me.TopMost = My.Settings.ontop
            ' The fullscreen form's load routine is rerun on this path so it picks up the new
            ' title.
            fullscreen.fullscreen_Load(Me, EventArgs.Empty)
        Else
            Me.TopMost = True
        End If
        visualization.TopMost = visualization.mnuontop.Checked
    End Sub
    Private Sub addlabel(lbl As String, Optional fromclick As Boolean = False)
        ' The label collection is created on first use, since a fresh settings file may hold none.
        If IsNothing(My.Settings.labels) Then
            My.Settings.labels = New System.Collections.Specialized.StringCollection()
        End If
        With My.Settings.labels

            ' Newest labels go to the front; a label already present is left where it is, not
            ' moved.
            If .Contains(lbl) = False Then
                .Insert(0, lbl)

                Dim maxNum As Integer = 20 'only keep last 20 labels
                ' Only one item is removed because at most one is added per call, so the list
                ' never exceeds 20.
                If .Count > maxNum Then
                    .RemoveAt(.Count - 1)
                End If
            End If

        End With
        ' Settings are saved on every call, even when the label was a duplicate.
        My.Settings.Save()
    End Sub
    Private Sub label_mouseup(sender As Object, e As MouseEventArgs)
        ' Right-clicking a label item asks to delete it; the dropdown is closed first so the
        ' message box is not hidden behind it.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            tsbpref.HideDropDown()
            Dim msgq As MsgBoxResult = MsgBox("Delete the selected label?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete")
            If msgq = MsgBoxResult.Yes Then
                Dim itemtodel As String = DirectCast(sender, ToolStripMenuItem).Text
                With My.Settings.labels
                    .RemoveAt(.IndexOf(itemtodel))
                End With
                My.Settings.Save()
            End If
        End If
        ' Once no labels remain, the submenu shows a single disabled None entry.
        If My.Settings.labels.Count = 0 Then
            mnulabels.DropDownItems.Clear()
            mnulabels.DropDownItems.Add("None")
            mnulabels.DropDownItems(0).Enabled = False
        End If
    End Sub
    Private Sub loadlabel(sender As Object, e As EventArgs)
        ' Choosing a saved label makes its text the window title.
        Me.Text = DirectCast(sender, ToolStripMenuItem).Text
    End Sub
    Private Sub cdtimer_TimesOut(sender As Object, e As EventArgs)
        ' On timeout the countdown's current hours, minutes and seconds are passed to
        ' timercbt.UpdateUI with the flag set to True.
        timercbt.UpdateUI(CInt(cdtimer.Hours), cdtimer.Minutes, cdtimer.Seconds, True)
    End Sub
    Private Sub ToolStripMenuItem2_Click(sender As Object, e As EventArgs)
        Me.TopMost = False
        visualization.TopMost = False
        ' Reuses the same message dialog as the alarm limit, with text for unavailable features.
        ctddlg.lblmsg.Text = "We're sorry. That feature is not available in the free version of the program. To take advantage of this and many more awesome features, please check out Cool Timer Deluxe."
        ctddlg.ShowDialog(Me)
        visualization.TopMost = visualization.mnuontop.Checked
        If fullscreen.Visible = False Then
            Me.TopMost = My.Settings.ontop
        Else
            Me.TopMost = True
        End If
    End Sub
    Private Sub HelpToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles HelpToolStripMenuItem2.Click
        Help.ShowHelp(Me, IO.Path.GetDirectoryName(Application.ExecutablePath) & "\" & "ctc.chm")
    End Sub
    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs)
        ' The preset is built like the tray tooltip from the up-downs' displayed text; for
        ' example, texts 1, 30 and 0 give "1:30:0".
        Dim preset As String = ctudhour.Controls.Item(1).Text & ":" & ctudmin.Controls.Item(1).Text & ":" & ctudsec.Controls.Item(1).Text
        addpresets(preset, True)
    End Sub
End Class
