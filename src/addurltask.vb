''' <summary>
''' Asks for a Web address and adds it to the owner's task list (options or createalarm) the way
''' their Load shows a stored address task: Text and Tag the address, Name "url", the default
''' browser's icon in the list's image list.
''' </summary>
Public Class addurltask

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Dim url As String = txturl.Text.Trim
        If url = "" Then
            MessageBox.Show("You must enter a Web address.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim lv As ListView = DirectCast(Owner.Controls.Find("lvtasks", True)(0), ListView)
        Dim itm As ListViewItem = lv.Items.Add(url)
        itm.Tag = url
        itm.Name = "url"
        ' The icon is the last image added, so list order and image order stay paired.
        lv.SmallImageList.Images.Add(createalarm.fileicon(createalarm.defaultbrowser()))
        itm.ImageIndex = lv.SmallImageList.Images.Count - 1
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub addurltask_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' The default instance is dropped, so the box is empty the next time.
        MyBase.Dispose()
    End Sub

End Class
