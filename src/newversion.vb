Imports System.Net
Imports System.ComponentModel
Public Class newversion
    ''' <summary>
    ''' WithEvents lets Client_DownloadFileCompleted and Client_DownloadProgressChanged handle this
    ''' client's events, so every download started from this form reports back through those two
    ''' handlers.
    ''' </summary>
    Private WithEvents Client As New WebClient

    ''' <summary>
    ''' Cancel is disabled while a download runs, so this path only closes the dialog before or
    ''' after a transfer.
    ''' </summary>
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Client.Dispose()
        Me.Close()
    End Sub

    Private Sub bttnupdate_Click(sender As Object, e As EventArgs) Handles bttnupdate.Click
        ' The file is saved to the temp folder under the same path that
        ' Client_DownloadFileCompleted later starts, and both buttons stay disabled until that
        ' handler reports a failure.
        Client.DownloadFileAsync(New Uri(Web_update.Downuri), My.Computer.FileSystem.SpecialDirectories.Temp.ToString & "\ctimer.exe")
        Cancel_Button.Enabled = False
        bttnupdate.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        pnlprogress.Visible = True
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' Opens the page with the system's default handler; if that throws, the message shows
            ' the address instead.
            System.Diagnostics.Process.Start("http://www.timersoft.example/cool_timer.shtml")
        Catch exc As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.timersoft.example/cool_timer.shtml.""", MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    Private Sub Client_DownloadFileCompleted(sender As Object, e As AsyncCompletedEventArgs) Handles Client.DownloadFileCompleted
        ' A cancelled or failed download restores the cursor, the panel and both buttons so the
        ' user can retry.
        If e.Cancelled OrElse e.Error IsNot Nothing Then
            Me.Cursor = Cursors.Default
            pnlprogress.Visible = False
            Cancel_Button.Enabled = True
            bttnupdate.Enabled = True
            MessageBox.Show("The download could not be completed. Please try again later.", "Download Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        ProgressBar1.Value = 100
        Me.Cursor = Cursors.Default
        Dim result As Integer = MessageBox.Show("Click OK to close the program and install the new version.", "Download Complete", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)

        ' Choosing Cancel closes the dialog and leaves the downloaded file in temp without running
        ' it.
        If (result = vbCancel) Then
            Me.Close()
            Me.Dispose()
            Return
        End If
        ' Starts the downloaded program, hides the main form's tray icon so it is not left behind,
        ' then ends this process at once.
        Process.Start(My.Computer.FileSystem.SpecialDirectories.Temp.ToString & "\ctimer.exe")
        ctimermain.tray.Visible = False
        End
    End Sub

    Private Sub Client_DownloadProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs) Handles Client.DownloadProgressChanged
        ' Each progress event sets the bar to the reported percentage, from 0 to 100.
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.timersoft.example/cool_timer_deluxe.shtml")
        Catch exc As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.timersoft.example/cool_timer_deluxe.shtml.""", MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub
End Class
