Public Class mag

    ' Each screen pixel is drawn this many times as wide and high.
    Private Const zoom As Integer = 8

    ''' <summary>
    ''' Shows without taking the focus, so the window under the cursor keeps getting the Shift key.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowWithoutActivation() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Mono's X11 driver gives a shown window the focus all the same: it goes straight back to the
    ''' control that had it (message 7 is WM_SETFOCUS, whose WParam is the window that lost it).
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        Dim c As Control = If(m.Msg = &H7, Control.FromHandle(m.WParam), Nothing)
        If c IsNot Nothing Then c.Focus() Else MyBase.WndProc(m)
    End Sub

    ' The view follows the screen only while it is shown.
    Private Sub mag_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.VisibleChanged
        tmrmag.Enabled = Visible
    End Sub

    Private Sub tmrmag_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrmag.Tick
        Invalidate()
    End Sub

    ''' <summary>
    ''' Draws the screen around the cursor enlarged, the pixel under the cursor framed in the
    ''' middle. With 150 px and zoom 8 that is 18 x 18 screen pixels, so the magnifier, placed 10 px
    ''' away from the cursor, does not see itself.
    ''' </summary>
    Private Sub mag_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint
        Dim w As Integer = ClientSize.Width \ zoom
        Dim h As Integer = ClientSize.Height \ zoom
        If w = 0 Or h = 0 Then Exit Sub
        ' The copied area is kept on the screen; near an edge the cursor's pixel moves off centre.
        Dim scr As Rectangle = SystemInformation.VirtualScreen
        Dim c As Point = MousePosition
        Dim x As Integer = Math.Max(scr.Left, Math.Min(c.X - w \ 2, scr.Right - w))
        Dim y As Integer = Math.Max(scr.Top, Math.Min(c.Y - h \ 2, scr.Bottom - h))
        Using bmp As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.CopyFromScreen(x, y, 0, 0, bmp.Size)
            End Using
            e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.NearestNeighbor
            e.Graphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
            e.Graphics.DrawImage(bmp, 0, 0, w * zoom, h * zoom)
        End Using
        e.Graphics.DrawRectangle(Pens.Black, (c.X - x) * zoom, (c.Y - y) * zoom, zoom, zoom)
    End Sub

End Class
