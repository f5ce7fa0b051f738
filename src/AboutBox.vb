Public Class AboutBox

    Private Sub AboutBox_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Name, version and copyright come from the assembly's information.
        With My.Application.Info
            Me.Text = "About " & .Title
            LabelProductName.Text = .ProductName
            LabelVersion.Text = "Version " & .Version.ToString
            LabelCopyright.Text = .Copyright
        End With
    End Sub

End Class
