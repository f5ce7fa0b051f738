''' <summary>
''' Shows the main timer's digits in a full-screen form and lets the keyboard drive the main window.
''' Load shrinks the digit font one pixel at a time until a sample string for the current mode fits
''' the form's width, then centres the label and calls the main window's updatefs. KeyDown clicks
''' the main window's toolbar buttons or steps its up/down fields, chosen by My.Settings.mode. The
''' S, M and H flags are set on KeyDown and cleared on KeyUp, so they record which letters are held
''' while an arrow is pressed.
''' </summary>
Public Class fullscreen
    Dim sdown As Boolean = False
    Dim mdown As Boolean = False
    Dim hdown As Boolean = False

    ''' <summary>
    ''' Unchecks the main window's full-screen menu item so it matches the form that was just
    ''' closed.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles bttnexit.Click
        Me.Close()
        With ctimermain
            .WindowState = FormWindowState.Normal
            .Show()
            .mnufs.Checked = False
        End With
    End Sub

    Private Sub fullscreen_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        With ctimermain
            .Show()
            .WindowState = FormWindowState.Normal
        End With
    End Sub

    Private Sub fullscreen_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' The flags are set before the mode switch, so in alarm-clock mode S and M also set them
        ' while clicking create and manage alarms.
        If e.KeyCode = Keys.S Then sdown = True
        If e.KeyCode = Keys.M Then mdown = True
        If e.KeyCode = Keys.H Then hdown = True
        With ctimermain
            Select Case My.Settings.mode
                Case "countdown"
                    If e.KeyCode = Keys.Enter Then .tsbstart.PerformClick()
                    If e.KeyCode = Keys.Escape Then .tsbalarmoff.PerformClick()
                    If e.KeyCode = Keys.R Then .tsbcdreset.PerformClick()
                    If e.KeyCode = Keys.Space Then .tsbpause.PerformClick()
                    ' Each arrow line tests its own flag, so holding S and M and pressing Up steps
                    ' both the seconds and the minutes fields.
                    If e.KeyCode = Keys.Up And sdown Then .ctudsec.UpButton()
                    If e.KeyCode = Keys.Down And sdown Then .ctudsec.DownButton()
                    If e.KeyCode = Keys.Up And mdown Then .ctudmin.UpButton()
                    If e.KeyCode = Keys.Down And mdown Then .ctudmin.DownButton()
                    If e.KeyCode = Keys.Up And hdown Then .ctudhour.UpButton()
                    If e.KeyCode = Keys.Down And hdown Then .ctudhour.DownButton()
                Case "alarmclock"
                    If e.KeyCode = Keys.S Then .tsbcreatealarm.PerformClick()
                    If e.KeyCode = Keys.Escape Then .tsbalarmoff2.PerformClick()
                    If e.KeyCode = Keys.Space Then .tsbsnooze.PerformClick()
                    If e.KeyCode = Keys.M Then .tsbmanagealarms.PerformClick()
                Case "stopwatch"
                    If e.KeyCode = Keys.Enter Then .tsbswstart.PerformClick()
                    If e.KeyCode = Keys.Space Then .tsbswstart.PerformClick()
                    If e.KeyCode = Keys.P Then .tsbswpause.PerformClick()
                    If e.KeyCode = Keys.R Then .tsbswreset.PerformClick()
                    If e.KeyCode = Keys.C Then .mnuswclipcopy.PerformClick()
            End Select
        End With
        ' The key is marked handled so it is not processed further as ordinary input after being
        ' forwarded.
        e.Handled = True
    End Sub

    Private Sub fullscreen_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        ' All typed characters are swallowed, so none reach a focused control.
        e.Handled = True
    End Sub

    Private Sub fullscreen_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.M Then mdown = False
        If e.KeyCode = Keys.S Then sdown = False
        If e.KeyCode = Keys.H Then hdown = False
        e.Handled = True
    End Sub

    Public Sub fullscreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ptloc As Point
        ' The font starts at half the form height in pixels. With a form 1920 wide and 1080 tall
        ' it starts at 540 and drops by 1 each pass. The first measured size is 539, and it keeps
        ' falling until the sample string is narrower than 1920.
        Dim fontsize As Single = Me.Height / 2
        lbldigits.ForeColor = My.Settings.digitcolor
        lbldigits.BackColor = My.Settings.digitbgcol
        lblalarmtime.BackColor = My.Settings.digitbgcol
        Me.BackColor = My.Settings.digitbgcol
        buttons.Visible = My.Settings.fsbuttons

        Dim ftime As Font = Nothing

        Dim gfx As Graphics
        Dim lblsize As SizeF

        Dim k As Integer
        Do
            fontsize -= 1
            ' The old font is disposed only after the label holds the new one, so the label never
            ' points at a disposed font.
            Dim prevfont As Font = ftime
            ftime = New Font(lbldigits.Font.FontFamily, fontsize, GraphicsUnit.Pixel)
            lbldigits.Font = ftime
            If prevfont IsNot Nothing Then prevfont.Dispose()
            gfx = lbldigits.CreateGraphics()

            ' If the mode matches none of these cases, lblsize keeps its zero default on the first
            ' pass, so the loop stops after one step.
            Select Case My.Settings.mode
                Case "stopwatch"
                    lblsize = gfx.MeasureString("00:00:00.00", lbldigits.Font)
                Case "countdown"
                    lblsize = gfx.MeasureString("00:00:00", lbldigits.Font)
                Case "alarmclock"
                    lblsize = gfx.MeasureString("00:00 AM", lbldigits.Font)
            End Select

            k = lblsize.Width
            gfx.Dispose()
        Loop Until k < Me.Width
        ' The label is centred using its size after the last font change.
        ptloc.X = Me.Width / 2 - lbldigits.Width / 2
        ptloc.Y = Me.Height / 2 - lbldigits.Height / 2
        lbldigits.Location = ptloc

        Button1.Focus()
        ctimermain.updatefs()
    End Sub

    Private Sub bttnshowmain_KeyDown(sender As Object, e As KeyEventArgs)

    End Sub

    Private Sub bttnshowmain_KeyPress(sender As Object, e As KeyPressEventArgs)

    End Sub

    Private Sub Button1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles bttnexit.KeyPress
        ' Enter, character code 13, is swallowed on the exit button, because the form's own key
        ' handling uses Enter.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
        End If
    End Sub

    Private Sub bttnshowmain_KeyUp(sender As Object, e As KeyEventArgs)

    End Sub

    ''' <summary>
    ''' Marking these keys as input keys sends Enter, Space and the arrows to KeyDown instead of
    ''' letting them navigate or click.
    ''' </summary>
    Private Sub fullscreen_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles MyBase.PreviewKeyDown
        Select Case e.KeyCode
            Case Keys.Enter, Keys.Space, Keys.Left, Keys.Up, _
                 Keys.Right, Keys.Down
                e.IsInputKey = True
        End Select
    End Sub

    Private Sub bttnshowmain_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs)

    End Sub

    ''' <summary>
    ''' The same is done for the buttons, so arrows and Space reach the forwarding logic instead of
    ''' moving focus or pressing the focused button.
    ''' </summary>
    Private Sub Button1_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bttnexit.PreviewKeyDown, Button1.PreviewKeyDown
        Select Case e.KeyCode
            Case Keys.Enter, Keys.Space, Keys.Left, Keys.Up, _
                 Keys.Right, Keys.Down
                e.IsInputKey = True
        End Select
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        ' The button's caption is its state, so these strings must match the captions set below
        ' exactly.
        Select Case Button1.Text
            Case "Show main window"
                With ctimermain
                    .WindowState = FormWindowState.Normal
                    .Show()
                    Button1.Text = "Hide main window"
                End With
            Case "Hide main window"
                ' Hiding only minimizes the main window, which keeps it running for the digits
                ' shown here.
                ctimermain.WindowState = FormWindowState.Minimized
                Button1.Text = "Show main window"
        End Select
    End Sub
End Class
