Public Class puzzback

    ''' <summary>
    ''' ShowDialog blocks Load until the puzzle closes; the puzzle is owned by this backdrop.
    ''' </summary>
    Private Sub puzzback_Load(sender As Object, e As EventArgs) Handles Me.Load
        puzzle.ShowDialog(Me)
    End Sub
End Class
