' Opens the puzzle dialog, owned by this form, as it loads.
Imports System.Drawing.Drawing2D

Public Class puzzback
    Private Sub puzzback_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        puzzle.ShowDialog(Me)


    End Sub
End Class
