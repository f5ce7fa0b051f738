''' <summary>
''' Offers two web pages: OK tries to open a store page in the default browser and then closes the
''' dialog, the link label opens a product page and leaves the dialog open, and Cancel closes it
''' with a Cancel result.
''' </summary>
Public Class ctddlg

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' If the browser launch throws, the message gives the address so the user can enter it by
        ' hand.
        Try
            Process.Start("https://store.example/ctdeluxe")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""https://store.example/ctdeluxe""", MsgBoxStyle.Exclamation, "Error")
        End Try

        ' The dialog closes whether or not the browser opened.
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Set before closing so a caller of ShowDialog sees Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Process.Start("http://www.vendor.example/cool_timer_deluxe.shtml")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.vendor.example/cool_timer_deluxe.shtml.""", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
End Class
