Public Class visualization

    ' The grab point while the borderless window is dragged.
    Private grab As Point

    ''' <summary>
    ''' Loads the picture (the picfile setting, else the built-in image named by picimg) and scales
    ''' it to fit piccircle with its proportions kept. It also puts the picture back after a wipe
    ''' has removed it.
    ''' </summary>
    Public Sub fixratio()
        Dim img As Image = Nothing
        If Not String.IsNullOrEmpty(My.Settings.picfile) Then
            Try
                img = Image.FromFile(My.Settings.picfile)
            Catch ex As Exception
            End Try
        End If
        If img Is Nothing Then img = My.Resources.ResourceManager.GetObject(My.Settings.picimg)
        If img Is Nothing Then Exit Sub
        ' Fits the width first, then shrinks both sides if the picture comes out too tall.
        Dim ratio As Double = CDbl(img.Height) / CDbl(img.Width)
        Dim newsize As Size
        newsize.Width = piccircle.Width
        newsize.Height = newsize.Width * ratio
        If newsize.Height > piccircle.Height Then
            ratio = CDbl(piccircle.Height) / CDbl(newsize.Height)
            newsize.Width = newsize.Width * ratio
            newsize.Height = newsize.Height * ratio
        End If
        If newsize.Width > 0 And newsize.Height > 0 Then piccircle.Image = New Bitmap(img, newsize)
        img.Dispose()
    End Sub

    Private Sub visualization_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        piccircle.BackColor = My.Settings.picbackcolor
        fixratio()
    End Sub

    Private Sub piccircle_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles piccircle.Resize
        ' Only a picture on show is rescaled; a finished wipe leaves none.
        If piccircle.Image IsNot Nothing Then fixratio()
    End Sub

    ''' <summary>
    ''' Covers the picture with a pie of the window's back colour from ctimermain.startangle,
    ''' newinc degrees clockwise. Without wipe the pie shrinks as the countdown runs and the picture
    ''' appears; with wipe it grows and the picture goes. The pie's circle runs through the
    ''' picture's corners, so a full turn covers all of it.
    ''' </summary>
    Private Sub piccircle_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles piccircle.Paint
        Dim r As Rectangle = piccircle.ClientRectangle
        If piccircle.Image IsNot Nothing Then
            ' The picture is centred (SizeMode CenterImage).
            r = New Rectangle((r.Width - piccircle.Image.Width) \ 2, (r.Height - piccircle.Image.Height) \ 2, piccircle.Image.Width, piccircle.Image.Height)
        End If
        Dim d As Single = CSng(Math.Sqrt(r.Width ^ 2 + r.Height ^ 2))
        If d > 0 And ctimermain.newinc <> 0 Then
            e.Graphics.SetClip(r)
            Using b As New SolidBrush(Me.BackColor)
                e.Graphics.FillPie(b, r.X + (r.Width - d) / 2, r.Y + (r.Height - d) / 2, d, d, ctimermain.startangle, ctimermain.newinc)
            End Using
        End If
    End Sub

    Private Sub mnuontop_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mnuontop.CheckedChanged
        TopMost = mnuontop.Checked
    End Sub

    ''' <summary>
    ''' Borderless shows only the picture: the window's back colour becomes transparent, so both
    ''' the area around the picture and the covered part let the desktop through.
    ''' </summary>
    Private Sub BorderlessToolStripMenuItem_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles BorderlessToolStripMenuItem.CheckedChanged
        If BorderlessToolStripMenuItem.Checked Then
            FormBorderStyle = Windows.Forms.FormBorderStyle.None
            TransparencyKey = BackColor
            piccircle.BackColor = BackColor
        Else
            FormBorderStyle = Windows.Forms.FormBorderStyle.SizableToolWindow
            TransparencyKey = Color.Empty
            piccircle.BackColor = My.Settings.picbackcolor
        End If
    End Sub

    ' Without a border the window is moved by dragging the picture.
    Private Sub piccircle_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles piccircle.MouseDown
        grab = e.Location
    End Sub

    Private Sub piccircle_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles piccircle.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left And BorderlessToolStripMenuItem.Checked Then
            Location = New Point(Location.X + e.X - grab.X, Location.Y + e.Y - grab.Y)
        End If
    End Sub

    ''' <summary>
    ''' The main window's Visualization item follows the window: ticked when it first shows (also
    ''' when the main window shows it at start-up), unticked when the user closes it, which only
    ''' hides it.
    ''' </summary>
    Private Sub visualization_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ctimermain.mnuvis.Checked = True
    End Sub

    Private Sub visualization_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
            ctimermain.mnuvis.Checked = False
        End If
    End Sub

End Class
