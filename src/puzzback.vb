Public Class puzzback

    ''' <summary>
    ''' ShowDialog runs once the backdrop is shown and blocks until the puzzle closes; the puzzle is owned by this backdrop.
    ''' </summary>
    Private Sub puzzback_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        puzzle.ShowDialog(Me)
    End Sub
End Class
