Imports System.Net
Imports System.ComponentModel

''' <summary>
''' Checks for a newer version. The address in the updateurl setting holds a small text: the
''' newest version on its first line (e.g. 2.1.0.0) and the installer's address on the second.
''' </summary>
Public Module Web_update

    ' The installer's address; newversion downloads it.
    Public Downuri As String

    ''' <summary>
    ''' Starts the check; the answer comes back on the calling (UI) thread, so a slow or
    ''' unreachable server does not hold up the window. silent is True for the checks at start-up
    ''' and every 5 hours: they speak only when there is a new version.
    ''' </summary>
    Public Sub Main(ByVal silent As Boolean)
        Try
            Dim client As New WebClient
            AddHandler client.DownloadStringCompleted, Sub(sender As Object, e As DownloadStringCompletedEventArgs) checkdone(e, silent)
            client.DownloadStringAsync(New Uri(My.Settings.updateurl))
        Catch ex As Exception
            If Not silent Then MsgBox("Could not check for an update. The error returned was """ & ex.Message & """.", MsgBoxStyle.Exclamation, "Check for Update")
        End Try
    End Sub

    Private Sub checkdone(ByVal e As DownloadStringCompletedEventArgs, ByVal silent As Boolean)
        Try
            If e.Error IsNot Nothing Then Throw e.Error
            Dim lines() As String = e.Result.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Dim newest As New Version(lines(0).Trim)
            If newest > My.Application.Info.Version Then
                Downuri = lines(1).Trim
                newversion.lbliversion.Text = "Installed version: " & My.Application.Info.Version.ToString
                newversion.lblnversion.Text = "New version: " & newest.ToString
                newversion.Show()
            ElseIf Not silent Then
                MsgBox("You have the latest version of the program.", MsgBoxStyle.Information, "Check for Update")
            End If
        Catch ex As Exception
            If Not silent Then MsgBox("Could not check for an update. The error returned was """ & ex.Message & """.", MsgBoxStyle.Exclamation, "Check for Update")
        End Try
    End Sub

End Module
