''' <summary>
''' Runs a donation dialog. OK sets an OK result, tries to open a web page in the default browser
''' and closes. Cancel sets a Cancel result and closes. The link opens another page. A double-click
''' on the picture thanks the user, sets the nnodonate setting and closes. Browser failures are
''' caught and shown in a message box instead of being raised.
''' </summary>
Public Class frmdonate
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The result is set before the page is opened, so a ShowDialog caller sees OK even if the
        ' browser fails to start.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Try
            ' Process.Start passes the URL to the shell's default handler; any exception falls
            ' through to the message below.
            Process.Start("http://www.melnorel.net/thanks.php?name=Cool Timer")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.melnorel.net/thanks.php?name=Cool Timer.""", MsgBoxStyle.Exclamation, "Error")
        End Try
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmdonate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The handler leaves e.Cancel untouched, so closing always goes ahead.
        Exit Sub
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Process.Start("http://www.melnorel.net/cool_timer_deluxe.shtml")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.melnorel.net/cool_timer_deluxe.shtml.""", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click

    End Sub

    Private Sub PictureBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick
        MessageBox.Show("Your donation is greatly appreciated. You won't see this message again.", "Thanks!", MessageBoxButtons.OK)
        ' The setting is changed before Close, so it is set when the dialog returns.
        My.Settings.nnodonate = True
        Me.Close()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub
End Class
