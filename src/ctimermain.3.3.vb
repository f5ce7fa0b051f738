' Runs the main timer window: startup, keeping the full-screen view in step with the visible
' digits, and the input shortcuts. Load reads a "/preset=" argument and enforces a single running
' instance through a named mutex. It then upgrades or resets settings, writes the chosen built-in
' alarm sound to a local file, applies digit fonts and colors, and picks a mode by clicking its
' menu item. The countdown spinners feed two shared paths: ValueChanged recomputes the wheel step
' in inc and refreshes the full-screen form through updatefs, and the spin buttons restart a
' running countdown. Much of the state lives in My.Settings and in the fullscreen and
' visualization forms, which several methods read and write.
Imports System
Imports ZylTimer
Imports Microsoft.VisualBasic.ApplicationServices

Imports System.Drawing.Drawing2D
Imports System.Threading
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Runtime.InteropServices
Partial Public Class ctimermain
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Popup menu of presets; its items are rebuilt on every opening from the presets submenu.
    ''' </summary>
    Friend WithEvents mnupresetpop As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents presetpopheader As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents presetpopsep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnumodeac As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnumodesw As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblnext As System.Windows.Forms.Label
    Friend WithEvents mnuaddpresetpop As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Holds the named mutex for the life of the form once this instance acquires it; it is set to
    ''' Nothing when another instance already owns it.
    ''' </summary>
    Dim objMutex As Mutex
    ''' <summary>
    ''' When True, holding Shift in KeyDown shows the magnifier form near the cursor.
    ''' </summary>
    Dim overpanel As Boolean
    Private Sub ctimermain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim pvalue, pas, pv As String
        Dim os As OperatingSystem = Environment.OSVersion
        pvalue = "/preset="
        pas = ""
        ' Takes "/preset=h:m:s", matched case-insensitively, and loads the three fields into the
        ' countdown spinners; for example "/preset=1:30:0" sets 1 hour, 30 minutes, 0 seconds.
        For Each pv In My.Application.CommandLineArgs
            If pv.ToLower.StartsWith(pvalue) Then
                pas = pv.Remove(0, pvalue.Length)
                ' A bad or short value is swallowed, and parts already assigned stay: "/preset=2"
                ' sets the hour to 2 before the missing minute part throws.
                Try
                    Dim pp As String() = Split(pas, ":")
                    ctudhour.Value = pp(0)
                    ctudmin.Value = pp(1)
                    ctudsec.Value = pp(2)
                Catch
                End Try
            End If
        Next

        mplayer.settings.volume = 75
        ' WaitOne with a zero timeout returns at once; False means another process already holds
        ' the mutex.
        objMutex = New Mutex(False, "cool_timer_mutex")
        If objMutex.WaitOne(0, False) = False Then
            objMutex.Close()
            objMutex = Nothing
            ' Without the "newtimer" argument a second instance asks the user, and on either
            ' answer it broadcasts WM_SHOWME and ends the process. With "newtimer" it carries on
            ' without owning the mutex.
            If My.Application.CommandLineArgs.Contains("newtimer") = False Then
                Dim res As DialogResult = MessageBox.Show("An instance of Cool Timer is already running. Do you want to open a new instance?", "Already Running", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

                If res = Windows.Forms.DialogResult.Yes Then
                    ' Both forms drop TopMost so the dialog can appear above them. Afterwards
                    ' visualization takes its state back from its menu check, and the main form
                    ' takes it from settings unless full-screen mode is showing.
                    Me.TopMost = False
                    visualization.TopMost = False
                    ctddlg.lblmsg.Text = "We're sorry. That feature is not available in the free version of the program. To take advantage of this and many more awesome features, please check out Cool Timer Deluxe."
                    ctddlg.ShowDialog(Me)
                    visualization.TopMost = visualization.mnuontop.Checked
                    If fullscreen.Visible = False Then
                        Me.TopMost = My.Settings.ontop
                    Else
                        Me.TopMost = True
                    End If
                End If
                NativeMethods.PostMessage(CType(NativeMethods.HWND_BROADCAST, IntPtr), NativeMethods.WM_SHOWME, _
                New IntPtr(0), New IntPtr(0))
                End
            End If
        End If

        bgw.WorkerSupportsCancellation = True
        bgw.WorkerReportsProgress = True
        tray.Visible = True

        ' versionnew is True in a fresh settings file, so Upgrade copies the previous settings
        ' once and the flag is then cleared to stop it running again.
        If My.Settings.versionnew = True Then
            My.Settings.Upgrade()
            My.Settings.versionnew = False
        End If

        ' Command() returns the whole argument string, so the reset runs only when "/reset" is the
        ' entire command line.
        If Command() = LCase("/reset") Then
            My.Settings.Reset()
        End If

        Try
            ' A built-in sound is used only when the sound is not from a file or a recording and a
            ' resource name is set. That embedded stream is saved as alarm.wav in the CTSounds
            ' folder under local application data.
            If My.Settings.soundfromfile = False And Not My.Settings.asound = "" And My.Settings.recorded = False Then
                Dim sz As Byte() = New Byte(0) {}
                Dim obj As Object = My.Resources.ResourceManager.GetObject(My.Settings.asound)
                ' An unknown resource name falls back to "beepalarm", and the fallback is written
                ' back to settings.
                If IsNothing(obj) Then
                    My.Settings.asound = "beepalarm"
                    obj = My.Resources.ResourceManager.GetObject(My.Settings.asound)
                End If
                Dim strm As Stream = CType(obj, Stream)
                sz = stb(strm)
                If Not System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\CTSounds\") Then
                    System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\CTSounds\")
                End If
                File.WriteAllBytes(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\CTSounds\alarm.wav", sz)
            End If
        Catch ex As Exception
            ' On failure the error details go to the clipboard and a warning is shown, but startup
            ' still goes on, so the alarm may play a stale or missing file.
            Dim sb As New Text.StringBuilder
            sb.AppendLine("Source of error:" + ex.Source)
            sb.AppendLine("Stack trace: " + ex.StackTrace)
            sb.AppendLine("Message: " + ex.Message)
            sb.AppendLine("Alarm resource: " + My.Settings.asound)
            Clipboard.SetText(sb.ToString)
            MessageBox.Show("There was an error loading the selected alarm sound. The error returned was """ + ex.Message + """. Alarm sound may not play properly." + vbCrLf + vbCrLf + "Full error info has been copied to the Clipboard. Please paste into an email to MelnoRel.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        pnlct.Dock = DockStyle.Top
        pnlac.Dock = DockStyle.Top
        pnlsw.Dock = DockStyle.Top
        Dim ff As String
        ' "Digital LED" selects the Digit font family and every other style uses Arial; the main
        ' digits are set at 26 points and the full-screen digits at 21.
        If My.Settings.digitstyle = "Digital LED" Then
            ff = "Digit"
        Else
            ff = "Arial"
        End If
        ctudhour.Font = New Font(ff, 26)
        ctudmin.Font = New Font(ff, 26)
        ctudsec.Font = New Font(ff, 26)
        lblcurrtime.Font = New Font(ff, 26)
        lblswtime.Font = New Font(ff, 26)
        fullscreen.lbldigits.Font = New Font(ff, 21)

        With My.Settings
            ctudhour.BackColor = .digitbgcol
            ctudmin.BackColor = .digitbgcol
            ctudsec.BackColor = .digitbgcol
            lblcurrtime.BackColor = .digitbgcol
            lblswtime.BackColor = .digitbgcol
            lblnext.BackColor = .digitbgcol
            ctudhour.ForeColor = .digitcolor
            ctudmin.ForeColor = .digitcolor
            ctudsec.ForeColor = .digitcolor
            lblcurrtime.ForeColor = .digitcolor
            lblswtime.ForeColor = .digitcolor
            lblnext.ForeColor = .digitcolor
            pbct.Visible = .showpb
            changebuttons(.buttonstyle)
        End With
        lblcurrtime.Text = Format(Now, "h:mm tt")

        ' A startup mode of 1, 2 or 3 overrides the last saved mode; any other value keeps
        ' whatever mode was saved.
        If My.Settings.sumode = 1 Then
            My.Settings.mode = "countdown"
        ElseIf My.Settings.sumode = 2 Then
            My.Settings.mode = "alarmclock"
        ElseIf My.Settings.sumode = 3 Then
            My.Settings.mode = "stopwatch"
        End If
        ' PerformClick runs the mode menu item's own Click handler, so the mode switch goes
        ' through the same path as a user choice.
        Select Case My.Settings.mode
            Case "countdown"
                mnumodect.PerformClick()
            Case "alarmclock"
                mnumodeac.PerformClick()
            Case "stopwatch"
                mnumodesw.PerformClick()
        End Select
        If My.Settings.usebgimg = True Then
            ' bgimg names a control in the images form's Panel1, and that control's background
            ' image is shared by all three mode panels.
            pnlct.BackgroundImage = images.Panel1.Controls(My.Settings.bgimg).BackgroundImage
            pnlac.BackgroundImage = images.Panel1.Controls(My.Settings.bgimg).BackgroundImage
            pnlsw.BackgroundImage = images.Panel1.Controls(My.Settings.bgimg).BackgroundImage
        Else
            pnlct.BackgroundImage = Nothing
            pnlac.BackgroundImage = Nothing
            pnlsw.BackgroundImage = Nothing
        End If
        pnlct.BackColor = My.Settings.bgcolor
        ' Runs after the background color is set, since the other two panels then copy pnlct's
        ' color and image.
        brightcheck()
        ' The alarm and stopwatch panels take pnlct's location, size, anchor, color and image, so
        ' switching modes swaps panels that look the same.
        pnlac.Location = pnlct.Location
        pnlac.Size = pnlct.Size
        pnlac.Anchor = pnlct.Anchor
        pnlac.BackColor = pnlct.BackColor
        pnlsw.Location = pnlct.Location
        pnlsw.Size = pnlct.Size
        pnlsw.Anchor = pnlct.Anchor
        pnlsw.BackColor = pnlct.BackColor
        pnlsw.BackgroundImage = pnlct.BackgroundImage
        pnlac.BackgroundImage = pnlct.BackgroundImage
        ToolStripac.Location = ToolStripct.Location
        ToolStripsw.Location = ToolStripct.Location

        ' The saved location is used only when both coordinates are positive, so a saved 0 or
        ' negative value leaves the default position.
        If My.Settings.windowloc.X > 0 And My.Settings.windowloc.Y > 0 Then
            Me.Location = My.Settings.windowloc
        End If
        ToolStripct.Renderer = New CustomRenderer
        ToolStripac.Renderer = New CustomRenderer
        ToolStripsw.Renderer = New CustomRenderer
        Me.TopMost = My.Settings.ontop

        If Not My.Settings.timepresets Is Nothing Then
            Dim i As String

            ' Each saved preset string goes to addpresets; the False argument is passed for every
            ' entry loaded here at startup.
            For Each i In My.Settings.timepresets
                addpresets(i, False)
            Next
        End If

        If mnupresets.DropDownItems.Count = 0 Then
            mnupresets.Enabled = False
        End If
        ' The alarm timer reads the settings, so it starts only once Load has written them.
        tmralarmclock2.Start()

    End Sub
    ''' <summary>
    ''' Copies the current mode's time text, digit color and font style to the full-screen label and
    ''' centers it. In alarm-clock mode it also shows the alarm-time panel 20 pixels below the
    ''' digits.
    ''' </summary>
    Sub updatefs()
        With fullscreen.lbldigits
            Dim ff As String
            .ForeColor = My.Settings.digitcolor
            If My.Settings.digitstyle = "Digital LED" Then
                ff = "Digit"
            Else
                ff = "Arial"
            End If
            ' Keeps the current point size so that only the font family changes; fixfsfont sets
            ' the size.
            .Font = New Font(ff, .Font.SizeInPoints)

            Dim th, tm, ts As String
            Select Case My.Settings.mode
                Case "countdown"
                    ' Only minutes and seconds are padded to two digits, so 1 h 5 m 9 s shows as
                    ' "1:05:09" and 12 h shows as "12:00:00".
                    th = ctudhour.Value.ToString
                    If ctudmin.Value < 10 Then
                        tm = "0" + ctudmin.Value.ToString
                    Else
                        tm = ctudmin.Value.ToString
                    End If
                    If ctudsec.Value < 10 Then
                        ts = "0" + ctudsec.Value.ToString
                    Else
                        ts = ctudsec.Value.ToString
                    End If
                    .Text = th + ":" + tm + ":" + ts
                Case "alarmclock"
                    .Text = lblcurrtime.Text
                Case "stopwatch"
                    .Text = lblswtime.Text
            End Select
            Dim loc As New Point
            ' Centers the label: a form 800 wide with a label 300 wide gives X = 400 - 150 = 250.
            loc.X = fullscreen.Width / 2 - .Width / 2
            loc.Y = fullscreen.Height / 2 - .Height / 2
            .Location = loc
        End With
        fullscreen.pnlalarmtime.Visible = My.Settings.mode = "alarmclock"
        fullscreen.pnlalarmtime.Left = (fullscreen.ClientSize.Width - fullscreen.pnlalarmtime.Width) / 2
        fullscreen.pnlalarmtime.Top = fullscreen.lbldigits.Bottom + 20
    End Sub
    ''' <summary>
    ''' Each change of the clock or stopwatch text is pushed to the full-screen view.
    ''' </summary>
    Private Sub lblcurrtime_TextChanged(sender As System.Object, e As System.EventArgs) Handles lblcurrtime.TextChanged
        updatefs()
    End Sub
    Private Sub lblswtime_TextChanged(sender As System.Object, e As System.EventArgs) Handles lblswtime.TextChanged
        updatefs()
    End Sub
    ''' <summary>
    ''' Runs only while full screen is visible. It picks the largest pixel font whose sample string
    ''' for the current mode, such as "00:00:00.00" for the stopwatch, is narrower than the form,
    ''' then centers the label.
    ''' </summary>
    Sub fixfsfont()
        If fullscreen.Visible = True Then
            Try
                With fullscreen
                    ' Starts at half the form height and steps down 1 pixel per pass; a form 600
                    ' high tries 299 px first, then 298, and so on.
                    Dim i As Single = .Height / 2

                    Dim newfont As Font = Nothing
                    Dim w As Integer
                    Do
                        i -= 1
                        Dim prevfont As Font = newfont
                        newfont = New Font(.lbldigits.Font.FontFamily, i, GraphicsUnit.Pixel)
                        .lbldigits.Font = newfont
                        ' Only fonts made by this loop are disposed; the label's original font is
                        ' replaced without disposal.
                        If prevfont IsNot Nothing Then prevfont.Dispose()
                        Dim gg As Graphics = .lbldigits.CreateGraphics()
                        Dim sizeMyString As SizeF

                        Select Case My.Settings.mode
                            Case "stopwatch"
                                sizeMyString = gg.MeasureString("00:00:00.00", .lbldigits.Font)
                            Case "countdown"
                                sizeMyString = gg.MeasureString("00:00:00", .lbldigits.Font)
                            Case "alarmclock"
                                sizeMyString = gg.MeasureString("10:00 AM", .lbldigits.Font)
                        End Select
                        gg.Dispose()
                        w = sizeMyString.Width
                    Loop Until w < .Width

                    Dim loc As New Point
                    loc.X = .Width / 2 - .lbldigits.Width / 2
                    loc.Y = .Height / 2 - .lbldigits.Height / 2

                    .lbldigits.Location = loc

                End With
            Catch
            End Try
        End If
    End Sub
    ''' <summary>
    ''' These menu items just forward to the mode menu items so that all mode switches share one
    ''' handler.
    ''' </summary>
    Private Sub sbctmenuitem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles sbctmenuitem.Click
        mnumodect.PerformClick()
    End Sub
    Private Sub sbacmenuitem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles sbacmenuitem.Click
        mnumodeac.PerformClick()
    End Sub
    Private Sub sbswmenuitem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles sbswmenuitem.Click
        mnumodesw.PerformClick()
    End Sub

    ''' <summary>
    ''' inc is the wheel step in degrees per tenth of a second: the remaining sweep divided by total
    ''' seconds times 10. For example, with wipeimg False and startangle 30, curang is 120, so a
    ''' one-minute countdown gives (360 - 120) / 600 = 0.4.
    ''' </summary>
    Private Sub ctudsec_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctudsec.ValueChanged
        Dim wipe As Boolean = True
        ' wipe is always True, so the second case is the branch taken when wipeimg is True; it
        ' measures the sweep from newinc instead of startangle.
        Select Case My.Settings.wipeimg

            Case False
                Dim curang As Single
                ' For a negative startangle the angle is negated after subtracting; startangle -90
                ' gives curang 0, and so the full 360 degrees.
                If startangle < 0 Then
                    curang = -90 - startangle
                    curang *= -1
                Else
                    curang = 90 + startangle
                End If
                inc = (360 - curang) / (((ctudhour.Value * 3600) + (ctudmin.Value * 60) + (ctudsec.Value)) * 10)

            Case wipe
                inc = (360 - newinc) / (((ctudhour.Value * 3600) + (ctudmin.Value * 60) + (ctudsec.Value)) * 10)
        End Select
        updatefs()
    End Sub

    ''' <summary>
    ''' Runs only while a countdown exists. It restarts the countdown from the spinners' current
    ''' total: 0:02:30 gives 150 seconds, so pmax is 1500 tenths and the alarm is set to now plus
    ''' 150 s.
    ''' </summary>
    Private Sub ctudmin_buttonclick() Handles ctudmin.buttonclick
        If Not IsNothing(cdtimer) Then
            prog = 0
            pmax = CInt((ctudhour.Value * 3600) + (ctudmin.Value * 60) + (ctudsec.Value)) * 10
            pbct.Maximum = pmax
            pbct.Value = 0
            cdalarmtime = Now.AddSeconds(CInt((ctudhour.Value * 3600) + (ctudmin.Value * 60) + (ctudsec.Value)))
            cdtimer.SetTime(((ctudhour.Value * 3600) + (ctudmin.Value * 60) + (ctudsec.Value)))
            ' The wake time is the alarm minus 30 seconds, stored as a Windows file time.
            mwaketime = cdalarmtime.AddSeconds(-30).ToFileTime
            ' A live wakeup thread is aborted and a new one started so that it picks up the new
            ' mwaketime; if no thread is alive, none is started here.
            If Not IsNothing(thr) Then
                If thr.IsAlive Then
                    thr.Abort()
                    If mwaketime >= 30 Then
                        thr = New Threading.Thread(AddressOf wakeup)
                        thr.IsBackground = True
                        thr.Start()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same restart as the minute button, run when the seconds spinner's button is clicked.
    ''' </summary>
    Private Sub ctudsec_buttonclick() Handles ctudsec.buttonclick
        If Not IsNothing(cdtimer) Then
            prog = 0
            pmax = CInt((ctudhour.Value * 3600) + (ctudmin.Value * 60) + (ctudsec.Value)) * 10
            pbct.Maximum = pmax
            pbct.Value = 0
            cdalarmtime = Now.AddSeconds(CInt((ctudhour.Value * 3600) + (ctudmin.Value * 60) + (ctudsec.Value)))
            cdtimer.SetTime(((ctudhour.Value * 3600) + (ctudmin.Value * 60) + (ctudsec.Value)))
            mwaketime = cdalarmtime.AddSeconds(-30).ToFileTime
            If Not IsNothing(thr) Then
                If thr.IsAlive Then
                    thr.Abort()
                    If mwaketime >= 30 Then
                        thr = New Threading.Thread(AddressOf wakeup)
                        thr.IsBackground = True
                        thr.Start()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same restart as the minute button, run when the hour spinner's button is clicked.
    ''' </summary>
    Private Sub ctudhour_buttonclick() Handles ctudhour.buttonclick
        If Not IsNothing(cdtimer) Then
            prog = 0
            pmax = CInt((ctudhour.Value * 3600) + (ctudmin.Value * 60) + (ctudsec.Value)) * 10
            pbct.Maximum = pmax
            pbct.Value = 0
            cdalarmtime = Now.AddSeconds(CInt((ctudhour.Value * 3600) + (ctudmin.Value * 60) + (ctudsec.Value)))
            cdtimer.SetTime(((ctudhour.Value * 3600) + (ctudmin.Value * 60) + (ctudsec.Value)))
            mwaketime = cdalarmtime.AddSeconds(-30).ToFileTime
            If Not IsNothing(thr) Then
                If thr.IsAlive Then
                    thr.Abort()
                    If mwaketime >= 30 Then
                        thr = New Threading.Thread(AddressOf wakeup)
                        thr.IsBackground = True
                        thr.Start()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same step calculation as the seconds handler, rerun when the minutes change.
    ''' </summary>
    Private Sub ctudmin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctudmin.ValueChanged
        Dim wipe As Boolean = True
        Select Case My.Settings.wipeimg
            Case False
                Dim curang As Single
                If startangle < 0 Then
                    curang = -90 - startangle
                    curang *= -1
                Else
                    curang = 90 + startangle
                End If
                inc = (360 - curang) / (((ctudhour.Value * 3600) + (ctudmin.Value * 60) + (ctudsec.Value)) * 10)
            Case wipe
                inc = (360 - newinc) / (((ctudhour.Value * 3600) + (ctudmin.Value * 60) + (ctudsec.Value)) * 10)
        End Select
        updatefs()
    End Sub

    ''' <summary>
    ''' Same step calculation as the seconds handler, rerun when the hours change.
    ''' </summary>
    Private Sub ctudhour_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctudhour.ValueChanged
        Dim wipe As Boolean = True
        Select Case My.Settings.wipeimg
            Case False
                Dim curang As Single
                If startangle < 0 Then
                    curang = -90 - startangle
                    curang *= -1
                Else
                    curang = 90 + startangle
                End If
                inc = (360 - curang) / (((ctudhour.Value * 3600) + (ctudmin.Value * 60) + (ctudsec.Value)) * 10)
            Case wipe
                inc = (360 - newinc) / (((ctudhour.Value * 3600) + (ctudmin.Value * 60) + (ctudsec.Value)) * 10)
        End Select
        updatefs()
    End Sub


    Private Sub ctimermain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' With auto update on, this runs once the window is first shown, after Load has finished.
        If My.Settings.autoupdatecheck = True Then
            Web_update.Main(True)
        End If
        With Me
            ' Started with "/winstart" as the whole command line, the window hides to the tray
            ' icon, which takes the form's title as its tooltip; otherwise the visualization opens
            ' if its setting is on.
            If Command() = LCase("/winstart") Then
                .Hide()
                .tray.Text = .Text

                .tray.Visible = True
            ElseIf My.Settings.visual = True Then
                visualization.Show()
            End If
        End With
        ' Tips open only when hints are on and tips.txt exists, resolved against the current
        ' directory; the same TopMost steps as in Load keep the dialog in front.
        If My.Settings.hints = True AndAlso File.Exists("tips.txt") Then
            Me.TopMost = False
            visualization.TopMost = False
            hints.ShowDialog(Me)
            visualization.TopMost = visualization.mnuontop.Checked
            If fullscreen.Visible = False Then
                Me.TopMost = My.Settings.ontop
            Else
                Me.TopMost = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Popup entries are plain text copies, so the click is routed to the first presets-submenu
    ''' item with the same text; with duplicate texts, the first one wins.
    ''' </summary>
    Private Sub mnupresetpop_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnupresetpop.ItemClicked
        For Each it As ToolStripItem In mnupresets.DropDownItems
            If it.Text = e.ClickedItem.Text Then
                it.PerformClick()
                Exit For
            End If
        Next
    End Sub

    Private Sub mnupresetpop_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles mnupresetpop.Opening
        ' A preset can be added only when some part of the time is nonzero.
        If ctudhour.Value > 0 Or ctudmin.Value > 0 Or ctudsec.Value > 0 Then

            mnuaddpresetpop.Enabled = True
        Else
            mnuaddpresetpop.Enabled = False
        End If
        ' Clear drops the items without disposing them, so the three fixed items are put back
        ' before the preset entries.
        mnupresetpop.Items.Clear()

        mnupresetpop.Items.AddRange(New ToolStripItem() {presetpopheader, mnuaddpresetpop, presetpopsep})
        ' Each preset is added as a new text-only item rather than moved, so the submenu keeps its
        ' own items and their handlers.
        If mnupresets.DropDownItems.Count > 0 Then
            Dim mpo As ToolStripMenuItem
            For Each mpo In mnupresets.DropDownItems
                mnupresetpop.Items.Add(mpo.Text)
            Next
        Else
            ' With no presets a disabled placeholder is shown so the menu is never empty below the
            ' separator.
            Dim np As ToolStripItem = mnupresetpop.Items.Add("No presets added")
            np.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the whole stream into an array sized from its Length, so the stream must report a
    ''' length under Int32 range, and then closes it.
    ''' </summary>
    Function stb(ByRef strm As System.IO.Stream) As Byte()

        Dim byte_array_length As Integer = Convert.ToInt32(strm.Length)
        Dim byte_array As Byte() = New Byte(byte_array_length - 1) {}
        strm.Read(byte_array, 0, byte_array_length)
        strm.Close()
        Return byte_array
    End Function

    Sub ctimermain_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = True AndAlso My.Settings.opacity = True Then
            Select Case e.KeyCode
                Case Keys.OemMinus
                    ' Ctrl+minus lowers opacity in steps of 0.05 but stops once it is at or below
                    ' 0.2; for example 0.25 goes to 0.2 and then further presses do nothing.
                    If Me.Opacity <= 0.2 Then
                        Exit Sub
                    End If
                    Me.Opacity = Me.Opacity - 0.05
                Case Keys.Oemplus
                    Me.Opacity = Me.Opacity + 0.05
            End Select
        End If
        ' Holding Shift while overpanel is set shows the magnifier next to the cursor, after
        ' dropping the main form's TopMost.
        If e.Shift = True AndAlso overpanel = True Then
            If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                Me.TopMost = False
                With mag
                    Dim mpt As Point
                    Dim mpx, mpy As Integer
                    ' The magnifier goes 10 px right of the cursor when the cursor is closer to
                    ' the left edge than the magnifier's width, and otherwise 10 px to its left.
                    ' With a magnifier 200 wide, cursor X 150 gives 160 and cursor X 500 gives
                    ' 290; Y follows the same rule.
                    If mag.Width > Cursor.Position.X Then
                        mpx = Cursor.Position.X + 10
                    Else
                        mpx = Cursor.Position.X - mag.Width - 10
                    End If
                    If mag.Height > Cursor.Position.Y Then
                        mpy = Cursor.Position.Y + 10
                    Else
                        mpy = Cursor.Position.Y - mag.Height - 10
                    End If
                    mpt.X = mpx
                    mpt.Y = mpy
                    mag.Location = mpt
                    If mag.Visible = False Then
                        mag.Show()
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Wheel up raises opacity by 0.05 and wheel down lowers it with the same 0.2 floor as the
    ''' keyboard shortcut; both need the opacity setting on.
    ''' </summary>
    Private Sub ctimermain_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If My.Settings.opacity = True Then

            If e.Delta > 0 Then
                Me.Opacity = Me.Opacity + 0.05
            Else
                If Me.Opacity <= 0.2 Then
                    Exit Sub
                End If
                Me.Opacity = Me.Opacity - 0.05
            End If
        End If
    End Sub


End Class
