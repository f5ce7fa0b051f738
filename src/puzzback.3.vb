''' <summary>
''' Opens the puzzle form modally, owned by this form, on load.
''' </summary>
Public Class puzzback

    Private Sub puzzback_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        puzzle.ShowDialog(Me)
    End Sub
End Class
