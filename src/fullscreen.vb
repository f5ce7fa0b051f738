''' <summary>
''' A full-screen digit display that drives the main timer form ctimermain from the keyboard,
''' pressing its toolbar buttons or stepping its up/down controls according to My.Settings.mode.
''' KeyDown records whether M, S or H is held, and KeyUp clears those flags, so that in countdown
''' mode Up and Down change the field whose letter is held. PreviewKeyDown on the form and on both
''' buttons marks Enter, Space and the arrows as input keys. Load fits the digit font to the form
''' width, centres the label and then calls ctimermain.updatefs. Button1 shows or hides the main
''' window, and bttnexit closes this form and restores it.
''' </summary>
Public Class fullscreen
    ''' <summary>
    ''' Held-key flags that act as modifiers for Up and Down in countdown mode; set in KeyDown and
    ''' cleared in KeyUp.
    ''' </summary>
    Dim sdown As Boolean = False, mdown As Boolean = False, hdown As Boolean = False
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles bttnexit.Click

        ' This form is closed first; then the main window is restored and its full-screen menu
        ' item is unchecked so the two stay in step.
        Me.Close()
        With ctimermain
            .WindowState = FormWindowState.Normal
            .Show()
            .mnufs.Checked = False
        End With
    End Sub

    ''' <summary>
    ''' Brings the main window back without closing this form.
    ''' </summary>
    Private Sub fullscreen_DoubleClick(sender As Object, e As EventArgs) Handles Me.DoubleClick
        With ctimermain
            .Show()
            .WindowState = FormWindowState.Normal
        End With
    End Sub

    Private Sub fullscreen_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown


        ' The flags are set before the mode dispatch, so in alarmclock mode pressing M both sets
        ' mdown and clicks tsbmanagealarms.
        Select Case e.KeyCode

            Case Keys.M
                mdown = True
            Case Keys.H
                hdown = True

            Case Keys.S
                sdown = True

        End Select

        With ctimermain
            Select Case My.Settings.mode

                Case "countdown"
                    If e.KeyCode = Keys.Enter Then
                        .tsbstart.PerformClick()
                    End If

                    If e.KeyCode = Keys.Escape Then
                        .tsbalarmoff.PerformClick()
                    End If

                    If e.KeyCode = Keys.R Then
                        .tsbcdreset.PerformClick()
                    End If
                    If e.KeyCode = Keys.Space Then
                        .tsbpause.PerformClick()
                    End If

                    ' The checks are independent: holding S and M together and pressing Up steps
                    ' both seconds and minutes once.
                    If e.KeyCode = Keys.Up And sdown Then
                        .ctudsec.UpButton()

                    End If
                    If e.KeyCode = Keys.Down And sdown Then
                        .ctudsec.DownButton()

                    End If

                    If e.KeyCode = Keys.Up And mdown Then
                        .ctudmin.UpButton()

                    End If
                    If e.KeyCode = Keys.Down And mdown Then
                        .ctudmin.DownButton()

                    End If


                    If e.KeyCode = Keys.Up And hdown Then
                        .ctudhour.UpButton()

                    End If
                    If e.KeyCode = Keys.Down And hdown Then
                        .ctudhour.DownButton()

                    End If

                Case "alarmclock"
                    If e.KeyCode = Keys.S Then
                        .tsbcreatealarm.PerformClick()
                    End If
                    If e.KeyCode = Keys.Escape Then
                        .tsbalarmoff2.PerformClick()

                    End If

                    If e.KeyCode = Keys.Space Then
                        .tsbsnooze.PerformClick()

                    End If

                    If e.KeyCode = Keys.M Then
                        .tsbmanagealarms.PerformClick()

                    End If

                Case "stopwatch"
                    ' Enter and Space both click tsbswstart.
                    If e.KeyCode = Keys.Enter Then
                        .tsbswstart.PerformClick()
                    End If
                    If e.KeyCode = Keys.Space Then
                        .tsbswstart.PerformClick()
                    End If
                    If e.KeyCode = Keys.P Then
                        .tsbswpause.PerformClick()
                    End If
                    If e.KeyCode = Keys.R Then
                        .tsbswreset.PerformClick()
                    End If
                    If e.KeyCode = Keys.C Then
                        .mnuswclipcopy.PerformClick()
                    End If

            End Select

        End With


        ' Marked handled after every key, whether or not any mode used it.
        e.Handled = True

    End Sub

    Private Sub fullscreen_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Every typed character is swallowed, so no character input gets default handling.
        e.Handled = True

    End Sub

    Private Sub fullscreen_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.M Then
            mdown = False
        End If

        If e.KeyCode = Keys.S Then
            sdown = False
        End If

        If e.KeyCode = Keys.H Then
            hdown = False
        End If


        e.Handled = True
    End Sub

    Public Sub fullscreen_Load(sender As Object, e As EventArgs) Handles Me.Load
        lbldigits.ForeColor = My.Settings.digitcolor
        lbldigits.BackColor = My.Settings.digitbgcol
        lblalarmtime.BackColor = My.Settings.digitbgcol
        Me.BackColor = My.Settings.digitbgcol

        Me.buttons.Visible = My.Settings.fsbuttons

        ' The font starts at half the form height in pixels and shrinks by one pixel each pass
        ' until the mode's widest sample text measures narrower than the form. On a
        ' 1080-pixel-high form, the first try is 539 px. If the mode matches no case, digitsSizeF
        ' stays at zero width and the loop ends after one pass.
        Dim xcoord As Integer, ycoord As Integer, maxwid As Integer, digitsize As Single = (Me.Height / 2), digitsSizeF As SizeF
        Dim prevFont As Font = Nothing
        Do
            digitsize -= 1
            lbldigits.Font = New Font(lbldigits.Font.FontFamily, digitsize, GraphicsUnit.Pixel)
            ' The label's previous font is disposed only after the label already holds the new
            ' one.
            If prevFont IsNot Nothing Then prevFont.Dispose()
            prevFont = lbldigits.Font
            With lbldigits.CreateGraphics()
                Select Case My.Settings.mode
                    Case "stopwatch"
                        digitsSizeF = .MeasureString("00:00:00.000", lbldigits.Font)
                    Case "countdown"
                        digitsSizeF = .MeasureString("00:00:00", lbldigits.Font)
                    Case "alarmclock"
                        digitsSizeF = .MeasureString("00:00 AM", lbldigits.Font)

                End Select

                ' The Graphics from CreateGraphics is disposed on each pass, so none accumulate
                ' during the shrinking loop.
                .Dispose()
            End With
            maxwid = digitsSizeF.Width
        Loop Until maxwid < Me.Width
        ' Centres using the label's own size. For example, a 1920-wide form and a 1000-wide label
        ' give x = 460.
        xcoord = (Me.Width / 2) - (lbldigits.Width / 2)
        ycoord = (Me.Height / 2) - (lbldigits.Height / 2)

        lbldigits.Location = New Point(xcoord, ycoord)

        Me.Button1.Focus()
        ctimermain.updatefs()

    End Sub

    Private Sub bttnshowmain_KeyDown(sender As Object, e As KeyEventArgs)
    End Sub

    Private Sub bttnshowmain_KeyPress(sender As Object, e As KeyPressEventArgs)
    End Sub


    Private Sub Button1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles bttnexit.KeyPress
        ' The Enter character code 13 equals Keys.Enter, so an Enter keypress on the exit button
        ' is marked handled.
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
        End If


    End Sub

    Private Sub bttnshowmain_KeyUp(sender As Object, e As KeyEventArgs)
    End Sub

    Private Sub fullscreen_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        Select Case e.KeyCode
            ' Flagging these keys as input keys lets the form treat them as ordinary key input
            ' rather than as dialog or navigation keys.
            Case Keys.Enter, Keys.Space, Keys.Up, Keys.Down, Keys.Left, Keys.Right
                e.IsInputKey = True

        End Select

    End Sub

    Private Sub bttnshowmain_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs)

    End Sub

    ''' <summary>
    ''' Both buttons get the same treatment so these keys still work while one has focus.
    ''' </summary>
    Private Sub Button1_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bttnexit.PreviewKeyDown, Button1.PreviewKeyDown
        Select Case e.KeyCode
            Case Keys.Enter, Keys.Space, Keys.Up, Keys.Down, Keys.Left, Keys.Right
                e.IsInputKey = True

        End Select
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        ' The button's caption doubles as its toggle state. "Show main window" restores the main
        ' window and flips the caption; the other caption minimises the main window instead of
        ' hiding it.
        Select Case Button1.Text
            Case "Show main window"
                With ctimermain
                    .WindowState = FormWindowState.Normal
                    .Show()
                    Button1.Text = "Hide main window"
                End With
            Case "Hide main window"
                ctimermain.WindowState = FormWindowState.Minimized
                Button1.Text = "Show main window"
        End Select
    End Sub
End Class
