''' <summary>
''' Tells the user that closing the main window only hides it in the tray. Ticking the box turns
''' the showexitmsg setting off, so the message is not shown again.
''' </summary>
Public Class exitdlg

    Private Sub exitdlg_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        My.Settings.showexitmsg = Not chkdontshow.Checked
    End Sub

End Class
