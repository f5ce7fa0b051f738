Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Threading

''' <summary>
''' The visualization window, full screen, the window background image, the look (magnifier,
''' colour pick, opacity, button style), hints and the update check, each driven through the main
''' window as a user drives it; and the countdown the ring rests on.
''' </summary>
Public Class lookjobtests

    ''' <summary>The main window, shown (its hints at start answered), in countdown mode, idle.</summary>
    Private Shared Function main() As ctimermain
        ' Each test starts from here, so a mode or a running countdown left by an earlier test is
        ' cleared before the test's own steps.
        Dim m As ctimermain = showmain()
        m.mnumodect.PerformClick()
        If m.tsbstart.Checked Then m.tsbcdreset.PerformClick()
        pump(200)
        Return m
    End Function

    ''' <summary>
    ''' Ends the program the way the main window's close does (with minexit off it saves the
    ''' settings) and starts it again: a new main window and visualization window are shown.
    ''' </summary>
    Private Shared Sub restart(ByVal atstart As Action(Of Form))
        ' minexit is turned off only for the close, because with it off the close ends the program
        ' and saves the settings; the user's value is put back in memory right after.
        Dim minexit As Boolean = settings.minexit
        settings.minexit = False
        answer(Sub() forms.ctimermain.Close(), "Yes")
        settings.minexit = minexit
        forms.visualization.Dispose()
        ' Showing the main window again plays the program's start; atstart is handed the form that
        ' start opens, as the hints test shows by checking its type.
        drive(Sub() forms.ctimermain.Show(), atstart)
    End Sub

    ''' <summary>Holds Shift down or lets it go, as Mono's X keyboard reports it to ModifierKeys.</summary>
    Private Shared Sub shift(ByVal down As Boolean)
        ' The keyboard object is private to the X11 driver and is reached by reflection. Where
        ' that driver type is absent, GetType returns Nothing and the chained call throws, so this
        ' helper only works when the forms run on Mono under X.
        Dim kb As Object = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", BindingFlags.Static Or BindingFlags.NonPublic).GetValue(Nothing)
        Dim table As Byte() = kb.GetType.GetField("key_state_table", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(kb)
        ' The state table is indexed by the Keys value, so Keys.ShiftKey (16) picks the Shift
        ' entry; releasing writes 0 there.
        table(Keys.ShiftKey) = If(down, &H80, 0)
    End Sub

    ''' <summary>
    ''' Taps a key: KeyDown and then KeyUp on the form, so a handler on either event sees the press
    ''' and the form is not left with the key held.
    ''' </summary>
    Private Shared Sub key(ByVal f As Form, ByVal k As Keys)
        raise(f, "OnKeyDown", New KeyEventArgs(k))
        raise(f, "OnKeyUp", New KeyEventArgs(k))
    End Sub

    <Fact>
    Public Sub VisualizationShowsTheRingOfARunningCountdownAndComesBackAtTheNextStart()
        Dim m As ctimermain = main(), visual As Boolean = settings.visual
        If m.mnuvis.Checked Then m.mnuvis.PerformClick()
        m.mnuvis.PerformClick()
        Dim vis As visualization = forms.visualization
        Assert.True(vis.Visible)
        ' The main window's key press toggles the visualization window in either case: a
        ' lower-case v hides it and an upper-case V shows it again.
        raise(m, "OnKeyPress", New KeyPressEventArgs("v"c))
        Assert.False(vis.Visible)
        raise(m, "OnKeyPress", New KeyPressEventArgs("V"c))
        Assert.True(vis.Visible)

        ' newinc is read as the 5-second countdown starts and again 1.5 s later; a running
        ' countdown must have changed it.
        settime(m, 0, 0, 5)
        m.tsbstart.PerformClick()
        Dim ring As Single = m.newinc
        pump(1500)
        Assert.NotEqual(ring, m.newinc)
        ' Reset puts back the set 5 seconds, so the seconds box is cleared by hand to leave the
        ' main window at zero for later tests.
        m.tsbcdreset.PerformClick()
        m.ctudsec.Value = 0

        ' Each toggle is clicked twice, off and back on, so the window ends as it began: on top
        ' and with its border.
        vis.mnuontop.PerformClick()
        Assert.False(vis.TopMost)
        vis.mnuontop.PerformClick()
        Assert.True(vis.TopMost)
        vis.BorderlessToolStripMenuItem.PerformClick()
        Assert.Equal(FormBorderStyle.None, vis.FormBorderStyle)
        vis.BorderlessToolStripMenuItem.PerformClick()

        restart(Sub(f) f.Close())
        ' A new MySettings reads the stored file, so this checks what the close saved rather than
        ' the value held in memory.
        Assert.True(New Global.cooltimer.My.MySettings().visual)
        Assert.True(forms.visualization.Visible)
        Assert.True(forms.ctimermain.mnuvis.Checked)
        forms.ctimermain.mnuvis.PerformClick()
        settings.visual = visual
        settings.Save()
    End Sub

    ''' <summary>The digits fill the full-screen window and fit in it.</summary>
    Private Shared Sub big(ByVal fs As fullscreen)
        Assert.True(fs.Visible)
        ' The right edge must fall in the right half of the client area and not past it: with a
        ' client width of 1000 it must lie between 500 and 1000, so the digits are wide yet whole.
        Assert.InRange(fs.lbldigits.Right, fs.ClientSize.Width \ 2, fs.ClientSize.Width)
        ' With integer division, a 600-pixel-high client needs a label taller than 120 pixels.
        Assert.True(fs.lbldigits.Height > fs.ClientSize.Height \ 5)
    End Sub

    <Fact>
    Public Sub FullScreenShowsBigDigitsInEveryModeItsKeysDriveTheToolbarAndExitReturns()
        Dim m As ctimermain = main()
        settime(m, 0, 0, 7)
        m.mnufs.PerformClick()
        Dim fs As fullscreen = forms.fullscreen
        big(fs)
        Assert.Equal("0:00:07", fs.lbldigits.Text)
        ' The button must mark Enter as an input key in PreviewKeyDown, so Enter reaches the key
        ' handlers instead of being taken as the button's click.
        Dim enter As New PreviewKeyDownEventArgs(Keys.Enter)
        raise(fs.Button1, "OnPreviewKeyDown", enter)
        Assert.True(enter.IsInputKey)
        ' S is held around the Up tap; with it held, Up adds one second, turning 0:00:07 into
        ' 0:00:08.
        raise(fs, "OnKeyDown", New KeyEventArgs(Keys.S))
        key(fs, Keys.Up)
        raise(fs, "OnKeyUp", New KeyEventArgs(Keys.S))
        Assert.Equal("0:00:08", fs.lbldigits.Text)
        key(fs, Keys.Enter)
        Assert.True(m.tsbstart.Checked)
        key(fs, Keys.Space)
        Assert.True(m.tsbpause.Checked)
        key(fs, Keys.R)
        Assert.False(m.tsbstart.Checked)
        m.ctudsec.Value = 0
        fs.bttnexit.PerformClick()
        Assert.False(fs.Visible)
        Assert.False(m.mnufs.Checked)
        Assert.True(m.Visible)

        m.mnumodesw.PerformClick()
        m.mnufs.PerformClick()
        fs = forms.fullscreen
        big(fs)
        key(fs, Keys.Enter)
        pump(300)
        Assert.NotEqual("00:00:00.000", fs.lbldigits.Text)
        ' The second Enter stops the stopwatch first, since reset is disabled while it runs; only
        ' then can R bring the digits back to zero.
        key(fs, Keys.Enter)
        key(fs, Keys.R)
        Assert.Equal("00:00:00.000", fs.lbldigits.Text)
        fs.bttnexit.PerformClick()

        ' In alarm-clock mode the full-screen digits show the same text as the main window's
        ' clock. Clicking the menu again closes the window, and countdown mode is restored for
        ' later tests.
        m.mnumodeac.PerformClick()
        m.mnufs.PerformClick()
        big(forms.fullscreen)
        Assert.Equal(m.lblcurrtime.Text, forms.fullscreen.lbldigits.Text)
        m.mnufs.PerformClick()
        Assert.False(forms.fullscreen.Visible)
        m.mnumodect.PerformClick()
    End Sub

    <Fact>
    Public Sub BackgroundImageIsPreviewedOnHoverAppliedAndSavedOnClick()
        Dim m As ctimermain = main()
        Dim bgimg As Integer = settings.bgimg, usebgimg As Boolean = settings.usebgimg
        settings.usebgimg = False
        Dim bg As Image = m.pnlct.BackgroundImage
        m.lblhr.ForeColor = Color.White
        Dim rb As RadioButton = Nothing, previewed As Boolean
        drive(Sub() raise(m.pnlct, "OnDoubleClick", EventArgs.Empty),
              Sub(f)
                  ' The second control of the dialog's panel is the entry used here; its index is
                  ' the one the saved settings later show as 1.
                  rb = CType(f, images).Panel1.Controls(1)
                  raise(rb, "OnMouseHover", EventArgs.Empty)
                  ' the preview is the window with its panel on it, not only the window's back colour
                  Dim p As Point = m.pnlct.PointToScreen(New Point(m.pnlct.Width - 4, 4)) - New Size(m.Location)
                  ' All three must hold during the hover: the preview window is up, the panel
                  ' already shows the hovered picture, and the preview's pixel there differs from
                  ' the window's back colour.
                  previewed = forms.picprev.Visible AndAlso m.pnlct.BackgroundImage Is rb.BackgroundImage AndAlso
                      CType(forms.picprev.pb.Image, Bitmap).GetPixel(p.X, p.Y).ToArgb <> m.BackColor.ToArgb
                  raise(rb, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
              End Sub)
        Assert.True(previewed)
        Assert.Same(rb.BackgroundImage, m.pnlct.BackgroundImage)
        Assert.Same(rb.BackgroundImage, m.pnlsw.BackgroundImage)
        Assert.Equal(1, New Global.cooltimer.My.MySettings().bgimg)
        Assert.True(New Global.cooltimer.My.MySettings().usebgimg)
        ' brightcheck: dark captions on the light picture, white ones on a dark background
        Assert.Equal(Color.Black, m.lblhr.ForeColor)
        m.pnlct.BackgroundImage = Nothing
        m.pnlct.BackColor = Color.Black
        m.brightcheck()
        Assert.Equal(Color.White, m.lblhr.ForeColor)
        ' The panel's own colour and picture are put back and brightcheck is run again, so the
        ' captions match them.
        m.pnlct.BackColor = settings.bgcolor
        m.pnlct.BackgroundImage = bg
        m.brightcheck()

        settings.bgimg = bgimg
        settings.usebgimg = usebgimg
        settings.Save()
    End Sub

    <Fact>
    Public Sub ShiftShowsTheMagnifierAndPicksTheDigitColourCtrlKeysAndWheelSetOpacityButtonStyleSwitches()
        Dim m As ctimermain = main()
        Dim digitcolor As Color = settings.digitcolor, bg As Image = m.pnlct.BackgroundImage, loc As Point = m.Location
        ' The window is placed at a known spot and activated, and the pointer is put at (5, 5),
        ' off the window, before Shift is pressed.
        m.Location = New Point(300, 200)
        m.Activate()
        Cursor.Position = New Point(5, 5)
        m.pnlct.BackgroundImage = Nothing
        m.pnlct.BackColor = Color.FromArgb(250, 5, 5)
        m.ctudsec.Focus()
        pump(500)
        ' Shift is released in Finally, so a failed assert does not leave it held in the keyboard
        ' table for later tests.
        shift(True)
        Try
            raise(m.pnlct, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 10, 10, 0))
            pump(200)
            Assert.True(forms.mag.Visible)
            ' the window keeps the keys, so letting Shift go closes the magnifier
            Assert.True(m.ContainsFocus)
            raise(m.pnlct, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, m.pnlct.Width - 4, 4, 0))
        Finally
            shift(False)
        End Try
        ' Letting Shift go has closed the magnifier; the picked colour is saved as the digit
        ' colour and shown on the seconds box, both as pure red.
        Assert.False(forms.mag.Visible)
        Assert.Equal(Color.Red.ToArgb, settings.digitcolor.ToArgb)
        Assert.Equal(Color.Red.ToArgb, m.ctudsec.ForeColor.ToArgb)
        ' The pick recoloured every digit control, so each one gets the kept colour back before
        ' the panel and position are restored.
        settings.digitcolor = digitcolor
        For Each c As Control In {m.ctudhour, m.ctudmin, m.ctudsec, m.lblcurrtime, m.lblswtime, m.lblnext}
            c.ForeColor = digitcolor
        Next
        m.pnlct.BackColor = settings.bgcolor
        m.pnlct.BackgroundImage = bg
        m.Location = loc

        ' With opacity on, Ctrl with minus takes 0.05 off, Ctrl with plus brings it back to 1.0,
        ' and one wheel step down (delta -120) takes 0.05 off again.
        settings.opacity = True
        raise(m, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.OemMinus))
        Assert.Equal(0.95, m.Opacity, 2)
        raise(m, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.Oemplus))
        Assert.Equal(1.0, m.Opacity, 2)
        raise(m, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, -120))
        Assert.Equal(0.95, m.Opacity, 2)
        ' With opacity off the wheel is ignored: a step up leaves 0.95, so the window is set back
        ' to 1 by hand.
        settings.opacity = False
        raise(m, "OnMouseWheel", New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120))
        Assert.Equal(0.95, m.Opacity, 2)
        m.Opacity = 1

        Dim style As Integer = settings.buttonstyle, img As Image = m.tsbstart.Image
        m.ToolStripct.ContextMenuStrip.Show(m.ToolStripct, Point.Empty)
        m.mnubttns.ShowDropDown()
        ' Choosing one style stores 1 and gives the start button a new picture; choosing the other
        ' stores 0 and unchecks the first.
        m.mnubttns_r.PerformClick()
        Assert.Equal(1, settings.buttonstyle)
        Assert.NotSame(img, m.tsbstart.Image)
        m.ToolStripct.ContextMenuStrip.Show(m.ToolStripct, Point.Empty)
        m.mnubttns.ShowDropDown()
        m.mnubttns_s.PerformClick()
        Assert.Equal(0, settings.buttonstyle)
        Assert.False(m.mnubttns_r.Checked)
        settings.buttonstyle = style
        m.changebuttons(style)
    End Sub

    <Fact>
    Public Sub HintsShowAtStartAndFromTheHelpMenuWithNextHintAndTheStartBox()
        Dim showhints As Boolean = settings.hints
        settings.hints = True
        Dim atstart As Boolean
        restart(Sub(f)
                    atstart = TypeOf f Is hints
                    f.Close()
                End Sub)
        Assert.True(atstart)

        Dim first As String = Nothing, after As String = Nothing
        drive(Sub() forms.ctimermain.mnuhints.PerformClick(),
              Sub(f)
                  Dim h As hints = f
                  first = h.Label1.Text
                  h.bttnnext.PerformClick()
                  pump(1500)
                  ' The hint on show sits at Left 0 in either of the two labels, so the text is
                  ' read from whichever label is there.
                  after = If(h.Label1.Left = 0, h.Label1, h.Label2).Text
                  h.chkstartup.Checked = False
                  h.bttnclose.PerformClick()
              End Sub)
        Assert.NotEqual(first, after)
        Assert.False(settings.hints)
        settings.hints = showhints
    End Sub

    <Fact>
    Public Sub UpdateCheckShowsNewVersionOnlyWhenNewerAndItsUpdateDownloadsTheInstaller()
        ' Listening on port 0 lets the system pick a free port; the listener is stopped at once so
        ' HttpListener can take that port.
        Dim port As Integer
        Dim l As New Sockets.TcpListener(IPAddress.Loopback, 0)
        l.Start()
        port = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Dim url As String = "http://127.0.0.1:" & port & "/"
        Dim served As String = GetType(ctimermain).Assembly.GetName.Version.ToString
        Dim http As New HttpListener
        http.Prefixes.Add(url)
        http.Start()
        Dim server As New Thread(Sub()
                                     Try
                                         ' The loop ends when http.Stop in Finally makes
                                         ' GetContext throw. The catch swallows that, and as a
                                         ' background thread it never keeps the process alive.
                                         While True
                                             Dim c As HttpListenerContext = http.GetContext
                                             ' New Byte(199999) has 200000 zero bytes, the
                                             ' installer size checked at the end; every other path
                                             ' gets the served text.
                                             Dim body As Byte() = If(c.Request.Url.AbsolutePath = "/setup.exe", New Byte(199999) {}, Text.Encoding.ASCII.GetBytes(served))
                                             If c.Request.Url.AbsolutePath = "/missing.exe" Then c.Response.StatusCode = 404
                                             c.Response.ContentLength64 = body.Length
                                             c.Response.OutputStream.Write(body, 0, body.Length)
                                             c.Response.Close()
                                         End While
                                     Catch ex As Exception
                                     End Try
                                 End Sub) With {.IsBackground = True}
        server.Start()
        Dim m As ctimermain = main()
        Dim updateurl As String = settings.updateurl
        settings("updateurl") = url & "version.txt"
        ' the answer comes back on the window's thread, as in the program's message loop
        Dim context As SynchronizationContext = SynchronizationContext.Current
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Try
            Assert.Empty(answer(Sub()
                                    Web_update.Main(True)
                                    pump(1500)
                                End Sub))
            Dim msg As String = Nothing
            drive(Sub()
                      m.mnuupdate.PerformClick()
                      pump(1500)
                  End Sub, Sub(f)
                               msg = messagetext(f)
                               f.Close()
                           End Sub)
            Assert.Contains("latest version", msg)
            Assert.False(forms.newversion.Visible)

            ' The served text is now a version line and an address line; the check then opens the
            ' new-version window showing that version, with the second line as Downuri.
            served = "99.0.0.0" & vbLf & url & "setup.exe"
            Web_update.Main(True)
            pump(1500)
            Dim nv As newversion = forms.newversion
            Assert.True(nv.Visible)
            Assert.Equal(url & "setup.exe", Web_update.Downuri)
            Assert.Contains("99.0.0.0", nv.lblnversion.Text)
            File.Delete(Path.Combine(Path.GetTempPath, "ctimer.exe"))

            ' A failed download says so and leaves the dialog to try again.
            Web_update.Downuri = url & "missing.exe"
            ' The failure message is answered with Cancel, and the update button is enabled again
            ' so the user can retry.
            Dim failed As List(Of String) = answer(Sub()
                                                       nv.bttnupdate.PerformClick()
                                                       pump(3000)
                                                   End Sub, "Cancel")
            Assert.Contains(failed, Function(s) s.StartsWith("Download Failed"))
            Assert.True(nv.bttnupdate.Enabled)
            Web_update.Downuri = url & "setup.exe"

            Dim said As List(Of String) = answer(Sub()
                                                     nv.bttnupdate.PerformClick()
                                                     Assert.True(nv.pnlprogress.Visible)
                                                     pump(3000)
                                                 End Sub, "Cancel")
            Assert.Contains(said, Function(s) s.StartsWith("Download Complete"))
            Assert.Equal(100, nv.ProgressBar1.Value)
            Assert.Equal(200000, New FileInfo(Path.Combine(Path.GetTempPath, "ctimer.exe")).Length)
        Finally
            SynchronizationContext.SetSynchronizationContext(context)
            settings("updateurl") = updateurl
            http.Stop()
            File.Delete(Path.Combine(Path.GetTempPath, "ctimer.exe"))
        End Try
    End Sub

    <Fact>
    Public Sub CountDownRaisesTimesOutWhenItsTimeHasRunOut()
        Dim done As New ManualResetEventSlim
        Using cd As New ZylTimer.CountDown
            AddHandler cd.TimesOut, Sub() done.Set()
            ' Two seconds are set, so TimesOut must arrive between 1.9 and 3 seconds after Start
            ' and leave TotalSeconds at 0.
            cd.SetTime(2)
            Dim w As Stopwatch = Stopwatch.StartNew
            cd.Start()
            Assert.True(done.Wait(4000))
            Assert.InRange(w.ElapsedMilliseconds, 1900, 3000)
            Assert.Equal(0, cd.TotalSeconds)
        End Using
    End Sub

End Class
