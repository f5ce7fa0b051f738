' Sets up the main timer window and keeps its countdown, alarm-clock and stopwatch displays in
' step. The Load handler reads a command-line preset and uses a named mutex to limit the app to
' one running instance. It then extracts the chosen alarm sound to a WAV file under local
' application data, and applies the saved fonts, colours, mode, background and presets to the
' three stacked panels. Changes to the countdown digits, the clock label or the stopwatch label
' call updatefs, which copies the active mode's text into the fullscreen window and centres it,
' while fixfsfont shrinks that text to fit. The digit button handlers reset the progress bar,
' alarm time and wake-up thread from the same hours, minutes and seconds total.
Imports System.Media
Imports System.Threading
Imports ZylSoft.Windows.Timers
Imports System.Runtime.InteropServices
Imports System.Text
Imports Microsoft.WindowsAPICodePack.Taskbar
Partial Public Class ctimermain
    Inherits System.Windows.Forms.Form

#Region " ctimermain_Load "

    ''' <summary>
    ''' The order here matters: the preset and single-instance checks run before any settings are
    ''' applied, and the panels are docked and styled before the mode menu item is clicked.
    ''' </summary>
    Private Sub ctimermain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim op As OperatingSystem = System.Environment.OSVersion
        Dim prefix As String = "/preset="
        ' A /preset=H:M:S argument, matched case-insensitively, fills the three digit boxes, so
        ' /preset=0:5:30 sets 0 hours, 5 minutes and 30 seconds. The argument needs all three
        ' colon-separated parts, because opts(1) and opts(2) are read by index.
        For Each arg As String In My.Application.CommandLineArgs
            If arg.ToLower.StartsWith(prefix) Then
                Dim opts() As String = Split(arg.Remove(0, prefix.Length), ":")
                ctudhour.Value = opts(0)
                ctudmin.Value = opts(1)
                ctudsec.Value = opts(2)
            End If
        Next
        mplayer.settings.volume = 75 'Reset mplayer volume level

        ' The named mutex is seen by every process that opens the same name. WaitOne(0) tests for
        ' ownership without blocking, so a second instance gets False at once.
        objMutex = New Mutex(False, "cool_timer_mutex")
        'obtain the mutex
        If objMutex.WaitOne(0, False) = False Then
            ' The second instance closes and clears its handle so that it does not keep the mutex
            ' open.
            objMutex.Close()
            objMutex = Nothing
            ' Without the newtimer argument, the second instance may show an informational dialog.
            ' It then posts WM_SHOWME so the running instance shows itself, and ends this process.
            If My.Application.CommandLineArgs.Contains("newtimer") = False Then
                If MessageBox.Show("An instance of Cool Timer is already running. Do you want to open a new instance?", "Already Running", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) = Windows.Forms.DialogResult.Yes Then
                    ' TopMost is turned off on this form and on the visualization window so the
                    ' modal dialog can appear above them. Afterwards it is restored from the menu
                    ' check, from the saved setting, or forced on while fullscreen is visible.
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
                'Sends SHOW command to already running instance
                NativeMethods.PostMessage(CType(&HFFFF, IntPtr), NativeMethods.WM_SHOWME, IntPtr.Zero, IntPtr.Zero)
                End
            End If
        End If

        ''Lines added here for adding in tray timer
        bgw.WorkerSupportsCancellation = True
        ' The background worker used for the tray timer can report progress and be cancelled.
        bgw.WorkerReportsProgress = True
        tray.Visible = True
        ''Till here

        Dim strfs As System.IO.Stream
        ' When versionnew is set, the previous version's saved settings are copied forward and the
        ' flag is cleared, so the upgrade happens only once.
        If My.Settings.versionnew = True Then
            My.Settings.Upgrade()
            My.Settings.versionnew = False
        End If
        ' Command() returns the whole raw argument string, so settings are reset only when /reset,
        ' in lower case, is the sole argument.
        If Command() = LCase("/reset") Then
            My.Settings.Reset()
        End If

        Try 'Prevent app crash when user attempts to alter soundfile and source file is voided
            ' Only a built-in resource sound is extracted. Sounds chosen from a file, recorded
            ' sounds, and an empty asound setting all skip this block.
            If My.Settings.soundfromfile = False And My.Settings.asound <> "" And My.Settings.recorded = False Then
                Dim aa(0) As Byte
                ' If the stored resource name no longer exists, the setting falls back to
                ' beepalarm so that later loads find a valid resource.
                Dim alrm As Object = My.Resources.ResourceManager.GetObject(My.Settings.asound)
                If IsNothing(alrm) Then
                    My.Settings.asound = "beepalarm"
                    alrm = My.Resources.ResourceManager.GetObject(My.Settings.asound) 'beepalarm res is WAV
                End If
                ' The resource object is used as a stream, and stb reads it to the end and closes
                ' it.
                strfs = alrm
                aa = stb(strfs)
                ' The bytes overwrite alarm.wav in the CTSounds folder on every load; the folder
                ' is created the first time.
                If System.IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\") = False Then
                    'Folder doesn't exist, use createDirectory method to create one
                    System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\")
                End If
                IO.File.WriteAllBytes(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\alarm.wav", aa)
            End If
        Catch ex As Exception
            ' On any failure, the source, stack trace, message and resource name are copied to the
            ' clipboard and the user is warned. Loading then continues with the rest of the setup.
            Dim sblog As New StringBuilder
            sblog.AppendLine("Source of error:" & ex.Source)
            sblog.AppendLine("Stack trace: " & ex.StackTrace)
            sblog.AppendLine("Message: " & ex.Message)
            sblog.AppendLine("Alarm resource: " & My.Settings.asound)
            Clipboard.SetText(sblog.ToString)
            MessageBox.Show("There was an error loading the selected alarm sound. The error returned was """ & ex.Message & """. Alarm sound may not play properly." & vbNewLine & vbNewLine & "Full error info has been copied to the Clipboard. Please paste into an email to MelnoRel.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        ' Docking all three mode panels to the top places them in the same band of the form.
        pnlct.Dock = DockStyle.Top
        pnlac.Dock = DockStyle.Top
        pnlsw.Dock = DockStyle.Top

        Dim digistyle As String
        ' The Digital LED style selects the font family named Digit, and any other style uses
        ' Arial. The main digits use 26 points and the fullscreen label starts at 21.
        If My.Settings.digitstyle = "Digital LED" Then
            digistyle = "Digit"
        Else
            digistyle = "Arial"
        End If

        ctudhour.Font = New Font(digistyle, 26)
        ctudmin.Font = New Font(digistyle, 26)
        ctudsec.Font = New Font(digistyle, 26)
        lblcurrtime.Font = New Font(digistyle, 26)
        lblswtime.Font = New Font(digistyle, 26)

        fullscreen.lbldigits.Font = New Font(digistyle, 21)

        'Set form colors, alt visibility, etc
        With My.Settings
            ' All digit displays share one background colour and one foreground colour taken from
            ' settings.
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

            ' The progress bar is shown according to showpb, and the saved button style is passed
            ' to changebuttons.
            pbct.Visible = .showpb
            Call changebuttons(.buttonstyle)

        End With

        ' The h:mm tt format gives, for example, 9:05 PM, with no leading zero on the hour.
        lblcurrtime.Text = Format(Now, "h:mm tt") 'Set current time
        'set modes
        Select Case My.Settings.sumode
            ' A startup mode in sumode overrides the last-used mode: 1 means countdown, 2 alarm
            ' clock and 3 stopwatch. Any other value keeps the saved mode.
            Case 1
                My.Settings.mode = "countdown"
            Case 2
                My.Settings.mode = "alarmclock"
            Case 3
                My.Settings.mode = "stopwatch"
        End Select
        Select Case My.Settings.mode
            Case "countdown"
                ' Clicking the mode menu item runs its handler, so startup goes through the same
                ' switching code as the user. An unknown mode string clicks nothing.
                mnumodect.PerformClick()
            Case "alarmclock"
                mnumodeac.PerformClick()
            Case "stopwatch"
                mnumodesw.PerformClick()
        End Select

        'Set background
        If My.Settings.usebgimg = True Then
            ' bgimg is the name of a child control of images.Panel1, and that control's
            ' BackgroundImage is shared by all three panels.
            pnlct.BackgroundImage = images.Panel1.Controls(My.Settings.bgimg).BackgroundImage
            pnlac.BackgroundImage = images.Panel1.Controls(My.Settings.bgimg).BackgroundImage
            pnlsw.BackgroundImage = images.Panel1.Controls(My.Settings.bgimg).BackgroundImage
        Else
            pnlct.BackgroundImage = Nothing
            pnlac.BackgroundImage = Nothing
            pnlsw.BackgroundImage = Nothing
        End If
        ' pnlct acts as the template: after brightcheck, pnlac and pnlsw copy its location, size,
        ' anchor, colour and image.
        pnlct.BackColor = My.Settings.bgcolor
        Call brightcheck()
        'Other Panels, Copy it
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

        ' The other two toolstrips are placed where the countdown toolstrip sits.
        ToolStripac.Location = ToolStripct.Location
        ToolStripsw.Location = ToolStripct.Location

        'Show previous window location
        If My.Settings.windowloc.X > 0 And My.Settings.windowloc.Y > 0 Then
            ' The saved position is used only when both coordinates are positive. The default 0,0,
            ' or any position at or above or left of the origin, keeps the designer location.
            Me.Location = My.Settings.windowloc
        End If

        ''Dark toolstrips
        Dim dt As New CustomRenderer()
        ' Each toolstrip gets its own CustomRenderer instance.
        ToolStripct.Renderer = dt
        ''
        ''Dark toolstrip
        Dim dt2 As New CustomRenderer()
        ToolStripac.Renderer = dt2
        ''
        ''Dark toolstrip
        Dim dt3 As New CustomRenderer()
        ToolStripsw.Renderer = dt3
        ''
        TopMost = My.Settings.ontop

        ' Each saved preset string is passed to addpresets with False. A null preset collection
        ' skips this step.
        If Not My.Settings.timepresets Is Nothing Then
            For Each s As String In My.Settings.timepresets
                Call addpresets(s, False)
            Next
        End If

        ' With no presets, the menu item is disabled instead of showing an empty drop-down.
        If mnupresets.DropDownItems.Count = 0 Then
            mnupresets.Enabled = False
        End If
    End Sub


#End Region


#Region " Sub updatefs (update fullscreen) "
    ''' <summary>
    ''' Copies the current mode's time text and digit style into the fullscreen label, then centres
    ''' the label. It is called after every digit, clock or stopwatch change.
    ''' </summary>
    Public Sub updatefs()
        With fullscreen.lbldigits
            .ForeColor = My.Settings.digitcolor

            Dim digistyle As String
            If My.Settings.digitstyle = "Digital LED" Then
                digistyle = "Digit"
            Else
                digistyle = "Arial"
            End If
            ' The font family is swapped but the current size is kept, so a size fitted by
            ' fixfsfont carries over.
            .Font = New Font(digistyle, .Font.SizeInPoints)

            Select Case My.Settings.mode
                Case "countdown"
                    ' Hours are not padded, while minutes and seconds are padded to two digits, so
                    ' 1 hour, 5 minutes and 9 seconds shows as 1:05:09.
                    Dim hr As String = ctudhour.Value.ToString
                    Dim mn As String
                    Dim sc As String
                    If ctudmin.Value < 10 Then 'we need to account for numbers less than 10 for 00:0Z:00
                        mn = "0" & ctudmin.Value.ToString
                    Else
                        mn = ctudmin.Value.ToString
                    End If
                    If ctudsec.Value < 10 Then 'we need to account for numbers less than 10 for 00:00:0Z
                        sc = "0" & ctudsec.Value.ToString
                    Else
                        sc = ctudsec.Value.ToString
                    End If
                    .Text = hr & ":" & mn & ":" & sc
                Case "alarmclock"
                    .Text = lblcurrtime.Text
                Case "stopwatch"
                    .Text = lblswtime.Text
            End Select
            Dim l As New Point()
            ' Centring uses the label's current size: in a window 1920 wide with a label 800 wide,
            ' X is 960 - 400 = 560.
            l.X = ((fullscreen.Width / 2) - (.Width / 2))
            l.Y = ((fullscreen.Height / 2) - (.Height / 2))
            .Location = l
        End With

        'Check if in alarm clock mode then set icon to visible
        fullscreen.pnlalarmtime.Visible = My.Settings.mode = "alarmclock"
        ' The alarm-time panel is centred horizontally and placed 20 pixels below the digits,
        ' whether or not it is visible.
        fullscreen.pnlalarmtime.Left = (fullscreen.ClientSize.Width - fullscreen.pnlalarmtime.Width) / 2
        fullscreen.pnlalarmtime.Top = fullscreen.lbldigits.Bottom + 20
    End Sub
#End Region

    ''' <summary>
    ''' Every change to the clock text is copied to the fullscreen view immediately.
    ''' </summary>
    Private Sub lblcurrtime_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblcurrtime.TextChanged
        Call updatefs()
    End Sub

    ''' <summary>
    ''' Every change to the stopwatch text is copied to the fullscreen view immediately.
    ''' </summary>
    Private Sub lblswtime_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblswtime.TextChanged
        Call updatefs()
    End Sub

    ''' <summary>
    ''' Starts from half the fullscreen height in pixels and shrinks the font by one pixel per pass.
    ''' It stops when a fixed sample string for the current mode measures narrower than the window,
    ''' then centres the label. With a window 1080 high, the first size tried is 539 pixels.
    ''' </summary>
    Sub fixfsfont()
        If fullscreen.Visible = True Then 'if fs not visible do nothing, don't waste resources
            Try
                With fullscreen
                    Dim s As New SizeF 'initialize
                    Dim pix As Integer

                    'run until digit texts align with screen and reduce size by 1 every time
                    Dim size As Single = .Height / 2
                    Dim prevfl As Font = Nothing
                    Do
                        size -= 1
                        Dim fl As New Font(.lbldigits.Font.FontFamily, size, GraphicsUnit.Pixel)
                        .lbldigits.Font = fl
                        ' Each pass disposes the font from the previous pass, so only the font
                        ' currently in use stays alive.
                        If Not IsNothing(prevfl) Then prevfl.Dispose()
                        prevfl = fl
                        Dim g As Graphics = .lbldigits.CreateGraphics

                        ' The sample strings are 00:00:00.00 for stopwatch, 00:00:00 for countdown
                        ' and 10:00 AM for alarm clock. For any other mode, s keeps zero width and
                        ' the loop ends after one pass.
                        Select Case My.Settings.mode
                            Case "stopwatch"
                                s = g.MeasureString("00:00:00.00", .lbldigits.Font)
                            Case "countdown"
                                s = g.MeasureString("00:00:00", .lbldigits.Font)
                            Case "alarmclock"
                                s = g.MeasureString("10:00 AM", .lbldigits.Font)
                        End Select
                        g.Dispose()
                        ' The measured width is converted to whole pixels before it is compared
                        ' with the window width.
                        pix = s.Width
                    Loop Until pix < .Width
                    'set text to center
                    Dim l As New Point()
                    l.X = ((.Width / 2) - (.lbldigits.Width / 2))
                    l.Y = ((.Height / 2) - (.lbldigits.Height / 2))
                    .lbldigits.Location = l
                End With
            Catch ex As Exception
                'OK not to catch - "cannot build the font" - whatever, doesn't matter
            End Try
        End If
    End Sub
#Region " Context menu users clicks to select button "

    ''' <summary>
    ''' These context menu handlers click the mode menu items, so both menus share one switching
    ''' path.
    ''' </summary>
    Private Sub sbctmenuitem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        mnumodect.PerformClick()
    End Sub

    Private Sub sbacmenuitem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        mnumodeac.PerformClick()
    End Sub

    Private Sub sbswmenuitem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        mnumodesw.PerformClick()
    End Sub

#End Region

    ''' <summary>
    ''' Recomputes inc, the angle step for the wipe, by dividing the remaining degrees by the total
    ''' seconds times ten. With wipeimg True, newinc 0 and one minute set, inc is 360 / 600 = 0.6.
    ''' Otherwise, a startangle of -30 gives newangle 60 and inc 300 / 600 = 0.5, and a startangle
    ''' of 30 gives 120 and inc 0.4. When all three values are zero, the Single division gives
    ''' infinity instead of throwing.
    ''' </summary>
    Private Sub ctudsec_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim clsangle As Boolean = True
        Select Case My.Settings.wipeimg
            Case Is = clsangle
                inc = ((360 - newinc) / Convert.ToSingle(((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value) * 10))
            Case Else
                Dim newangle As Single
                If startangle < 0 Then
                    newangle = -90.0! - startangle
                    newangle *= -1
                Else
                    newangle = 90.0! + startangle
                End If
                inc = ((360 - newangle) / Convert.ToSingle(((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value) * 10))

        End Select
        updatefs()
    End Sub

    ''' <summary>
    ''' Restarts a running countdown from the current digits, and does nothing before cdtimer
    ''' exists. Progress goes to 0, the bar maximum becomes total seconds times ten (90 seconds
    ''' gives 900), the alarm moment becomes now plus the total, and cdtimer gets the total in
    ''' seconds. mwaketime is set 30 seconds before the alarm, as a file time. A live wake-up thread
    ''' is stopped and, when the mwaketime check passes, started again so that wakeup uses the new
    ''' time.
    ''' </summary>
    Private Sub ctudmin_buttonclick()
        If Not IsNothing(cdtimer) Then
            prog = 0
            pmax = Convert.ToInt32((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value) * 10 ''make progress bar pass thru the timer smoothly
            pbct.Maximum = pmax
            pbct.Value = 0
            cdalarmtime = (Now.AddSeconds(Convert.ToInt32((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value)))
            cdtimer.SetTime(Convert.ToInt32((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value))
            mwaketime = (cdalarmtime.AddSeconds(-30)).ToFileTime
            If Not IsNothing(thr) AndAlso thr.IsAlive Then
                thr.Abort()
                If mwaketime >= 30 Then ''interference from other thread (thr) using cpu cycles while reloading value
                    thr = New Thread(AddressOf wakeup)
                    thr.IsBackground = True
                    thr.Start()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Performs the same countdown reset as ctudmin_buttonclick, for the seconds box.
    ''' </summary>
    Private Sub ctudsec_buttonclick()
        If Not IsNothing(cdtimer) Then
            prog = 0
            pmax = Convert.ToInt32((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value) * 10 ''make progress bar pass thru the timer smoothly
            pbct.Maximum = pmax
            pbct.Value = 0
            cdalarmtime = (Now.AddSeconds(Convert.ToInt32((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value)))
            cdtimer.SetTime(Convert.ToInt32((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value))
            mwaketime = (cdalarmtime.AddSeconds(-30)).ToFileTime
            If Not IsNothing(thr) AndAlso thr.IsAlive Then
                thr.Abort()
                If mwaketime >= 30 Then ''interference from other thread (thr) using cpu cycles while reloading value
                    thr = New Thread(AddressOf wakeup)
                    thr.IsBackground = True
                    thr.Start()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Performs the same countdown reset as ctudmin_buttonclick, for the hours box.
    ''' </summary>
    Private Sub ctudhour_buttonclick()
        If Not IsNothing(cdtimer) Then
            prog = 0
            pmax = Convert.ToInt32((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value) * 10 ''make progress bar pass thru the timer smoothly
            pbct.Maximum = pmax
            pbct.Value = 0
            cdalarmtime = (Now.AddSeconds(Convert.ToInt32((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value)))
            cdtimer.SetTime(Convert.ToInt32((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value))
            mwaketime = (cdalarmtime.AddSeconds(-30)).ToFileTime
            If Not IsNothing(thr) AndAlso thr.IsAlive Then
                thr.Abort()
                If mwaketime >= 30 Then ''interference from other thread (thr) using cpu cycles while reloading value
                    thr = New Thread(AddressOf wakeup)
                    thr.IsBackground = True
                    thr.Start()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Performs the same inc recalculation and fullscreen update as ctudsec_ValueChanged, for the
    ''' minutes box.
    ''' </summary>
    Private Sub ctudmin_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim clsangle As Boolean = True
        Select Case My.Settings.wipeimg
            Case Is = clsangle
                inc = ((360 - newinc) / Convert.ToSingle(((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value) * 10))
            Case Else
                Dim newangle As Single
                If startangle < 0 Then
                    newangle = -90.0! - startangle
                    newangle *= -1
                Else
                    newangle = 90.0! + startangle
                End If
                inc = ((360 - newangle) / Convert.ToSingle(((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value) * 10))

        End Select
        updatefs()
    End Sub

    ''' <summary>
    ''' Performs the same inc recalculation and fullscreen update as ctudsec_ValueChanged, for the
    ''' hours box.
    ''' </summary>
    Private Sub ctudhour_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim clsangle As Boolean = True
        Select Case My.Settings.wipeimg
            Case Is = clsangle
                inc = ((360 - newinc) / Convert.ToSingle(((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value) * 10))
            Case Else
                Dim newangle As Single
                If startangle < 0 Then
                    newangle = -90.0! - startangle
                    newangle *= -1
                Else
                    newangle = 90.0! + startangle
                End If
                inc = ((360 - newangle) / Convert.ToSingle(((ctudhour.Value * 3600) + (ctudmin.Value * 60) + ctudsec.Value) * 10))

        End Select

        updatefs()
    End Sub

#Region " Form 'Shown' Event "

    ''' <summary>
    ''' Runs after the form first appears, in this order: the optional call to Web_update.Main, then
    ''' either starting hidden in the tray or showing the visualization window, then the hints
    ''' dialog.
    ''' </summary>
    Private Sub ctimermain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown


        'Check for update
        If My.Settings.autoupdatecheck = True Then
            Web_update.Main(True)
        End If

        'Get our arguments
        If Command() = LCase("/winstart") Then 'hide timer & set text of tray icon
            ' When /winstart is the whole argument string, the window is hidden and only the tray
            ' icon remains, labelled with the form title.
            Me.Hide()
            tray.Text = Me.Text
            tray.Visible = True
        ElseIf My.Settings.visual = True Then
            'show visualization if enabled
            visualization.Show()
        End If

        'Check for our hints
        If My.Settings.hints = True Then
            'Are there any more hints?
            If System.IO.File.Exists("tips.txt") = True Then
                ' Hints appear only when tips.txt exists in the current directory. TopMost is
                ' lowered and restored around the dialog in the same way as in the Load handler.
                TopMost = False
                visualization.TopMost = False
                hints.ShowDialog(Me)
                visualization.TopMost = visualization.mnuontop.Checked
                If fullscreen.Visible = False Then
                    TopMost = My.Settings.ontop
                Else
                    TopMost = True
                End If

            End If
        End If
    End Sub
#End Region

#Region "Preset pop and keyboard input "

    ''' <summary>
    ''' A click on a popup preset is passed to the main menu item with the same text, so both menus
    ''' run one handler. If several items share a text, the first match wins.
    ''' </summary>
    Private Sub mnupresetpop_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        For Each o As System.Windows.Forms.ToolStripItem In mnupresets.DropDownItems
            If o.Text = e.ClickedItem.Text Then
                o.PerformClick()
                Exit For
            End If
        Next
    End Sub

    Private Sub mnupresetpop_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        'Need to disable 'add preset' item if all values are zero
        If ctudhour.Value > 0 Or ctudmin.Value > 0 Or ctudsec.Value > 0 Then
            ' The add-preset item is enabled only when at least one of hours, minutes or seconds
            ' is above zero.
            mnuaddpresetpop.Enabled = True
        Else
            mnuaddpresetpop.Enabled = False
        End If

        'Copy timebar items from main menu to popup
        Dim tmp As New ContextMenuStrip
        ' The three fixed items are moved to a temporary strip so that clearing the popup leaves
        ' them intact. They are then added back first, so they stay at the top, and tmp is empty
        ' when it is disposed.
        tmp.Items.AddRange(New ToolStripItem() {presetpopheader, mnuaddpresetpop, presetpopsep})
        mnupresetpop.Items.Clear()
        mnupresetpop.Items.AddRange(New ToolStripItem() {presetpopheader, mnuaddpresetpop, presetpopsep})
        tmp.Dispose()

        If mnupresets.DropDownItems.Count > 0 Then
            Dim tsmi As Windows.Forms.ToolStripMenuItem
            For Each tsmi In mnupresets.DropDownItems
                ' Presets are copied as plain text items, and mnupresetpop_ItemClicked matches
                ' them back to the real items by their text.
                mnupresetpop.Items.Add(tsmi.Text)
            Next
        Else
            ' With no presets, a disabled placeholder item is shown instead.
            mnupresetpop.Items.Add("No presets added").Enabled = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Reads the whole stream into a byte array sized from its Length, then closes the stream, so
    ''' the caller cannot use the stream afterwards.
    ''' </summary>
    Function stb(ByRef strm As System.IO.Stream) As Byte()
        Dim nStrmLen As Integer = Convert.ToInt32(strm.Length)
        Dim Buf(nStrmLen) As Byte
        strm.Read(Buf, 0, nStrmLen)
        strm.Close()
        Return Buf
    End Function
    Private Sub ctimermain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' With opacity control enabled, Ctrl+minus lowers opacity by 0.05 and Ctrl+plus raises it
        ' by 0.05. Lowering stops once opacity is 0.2 or below, so 0.25 drops to 0.2 and then
        ' stays there.
        If e.Control = True And My.Settings.opacity = True Then

            Select Case e.KeyCode
                Case Keys.OemMinus
                    If MyBase.Opacity <= 0.2 Then
                        Exit Sub
                    Else
                        MyBase.Opacity -= 0.05
                    End If
                Case Keys.Oemplus
                    MyBase.Opacity += 0.05
            End Select
        End If


        'Show color if overcontrol pnlcolor
        If e.Shift = True Then
            'fetch our color

            If overpanel = True Then
                ' With Shift held over the colour panel, the mag preview is placed 10 pixels from
                ' the cursor. It goes right of or below the cursor when the cursor is closer to
                ' the edge than the preview's size, and left of or above it otherwise. For a
                ' preview 100 wide, a cursor at X 50 gives X 60, and a cursor at X 500 gives X
                ' 390.
                If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                    'The shift key is being pressed
                    'Set color preview location
                    Dim x As New Point()
                    Dim p As Control = mag

                    MyBase.TopMost = False

                    If p.Width > Cursor.Position.X Then
                        x.X = Cursor.Position.X + 10
                    Else
                        x.X = Cursor.Position.X - p.Width - 10
                    End If
                    If p.Height > Cursor.Position.Y Then
                        x.Y = Cursor.Position.Y + 10
                    Else
                        x.Y = Cursor.Position.Y - p.Height - 10
                    End If

                    p.Location = x
                    'Show color preview
                    If p.Visible = False Then p.Show()
                End If
            End If
        End If
    End Sub



#Region " Form 'MouseWheel' Event "
    Private Sub ctimermain_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        If My.Settings.opacity = True Then
            ' The mouse wheel follows the same opacity steps: scrolling up adds 0.05, and
            ' scrolling down subtracts 0.05 until opacity reaches the 0.2 floor.
            If e.Delta > 0 Then
                MyBase.Opacity += 0.05
            Else
                If MyBase.Opacity <= 0.2 Then
                    Exit Sub
                Else
                    MyBase.Opacity -= 0.05
                End If
            End If
        End If
    End Sub
#End Region

#Region "Set tray text on mouse over"
    Private Sub tray_MouseMove(sender As Object, e As MouseEventArgs) Handles tray.MouseMove
        Select Case My.Settings.mode
            Case "countdown"
                ' In countdown mode only, the tray tooltip joins the text of each digit box's
                ' second child control, so it shows the digits as currently displayed. In other
                ' modes the tooltip keeps its earlier text.
                tray.Text = ctudhour.Controls(1).Text & ":" & ctudmin.Controls(1).Text & ":" & ctudsec.Controls(1).Text
        End Select
    End Sub
#End Region

End Class
