' Records a sound through the Windows MCI string interface, saves it as a WAV file under the local
' application data folder, and lets the user play it back before confirming. brecord_Click opens
' an MCI device under the alias "capture". bstop_Click saves and closes that alias, and
' FormClosing closes it if the form shuts while recording. recfilename holds the saved path for
' code that opened the form, and it is emptied on any save failure. An empty value therefore means
' nothing usable was recorded.
Imports System.Text
Imports System.Runtime.InteropServices

Public Class recordalm
    <DllImport("winmm.dll")>
    Private Shared Function mciSendString(ByVal command As String, ByVal buffer As StringBuilder, ByVal bufferSize As Integer, ByVal hwndCallback As IntPtr) As Integer
    End Function
    ''' <summary>
    ''' Replaced by a new SoundPlayer on every play, so stopping affects only the latest playback.
    ''' </summary>
    Private WithEvents player As New Media.SoundPlayer
    ''' <summary>
    ''' If set before recording, the capture is saved to this path instead of a generated one.
    ''' </summary>
    Public recfilename As String = ""
    Private Sub brecord_Click(sender As Object, e As EventArgs) Handles brecord.Click
        bstop.Enabled = True
        bplay.Enabled = False
        Try
            ' A nonzero MCI result means the open failed, so controls are reset. Play stays
            ' enabled only if an earlier recording exists.
            If mciSendString("open new type waveaudio alias capture", Nothing, Nothing, Nothing) <> 0 Then
                Label1.Text = "Recording failed."
                bstop.Enabled = False
                bplay.Enabled = recfilename <> ""
                brecord.Checked = False
                Return
            End If
            mciSendString("record capture", Nothing, Nothing, Nothing)
            Label1.Text = "Recording..."
        Catch ex As Exception

        End Try
        ' Only a nonzero open result returns early, so the timer and progress bar also start after
        ' a caught exception.
        Timer1.Start()
        pb.Visible = True
    End Sub

    Private Sub bstop_Click(sender As Object, e As EventArgs) Handles bstop.Click
        bstop.Enabled = False
        ' A checked record toggle means this click ends a recording; otherwise it stops playback.
        If brecord.Checked Then
            bplay.Enabled = True
            bok.Enabled = True
            brecord.Checked = False
            Try
                If IO.Directory.Exists(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\") = False Then
                    IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\")
                End If
                If recfilename = "" Then
                    ' The name is built from the current time as a Windows file time, so each
                    ' recording normally gets its own file.
                    recfilename = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\CTSounds\" & Date.Now.ToFileTime.ToString & ".wav"
                End If
                ' Double quotes are stripped so the path cannot end the quoted MCI argument early.
                ' A failed save clears recfilename, which sets the label and blocks OK.
                If mciSendString("save capture """ & recfilename.Replace("""", "") & """", Nothing, Nothing, Nothing) <> 0 Then
                    recfilename = ""
                End If
                ' Closing after every save attempt releases the alias, so the next open with the
                ' same alias can succeed.
                mciSendString("close capture", Nothing, Nothing, Nothing)
                Label1.Text = If(recfilename = "", "Recording failed.", "Recording saved.")
            Catch ex As Exception
                mciSendString("close capture", Nothing, Nothing, Nothing)
                recfilename = ""
                Label1.Text = "Recording failed."
            End Try
            bplay.Enabled = recfilename <> ""
            Timer1.Stop()
            Timer1.Dispose()
            pb.Visible = False
        Else
            player.Stop()
        End If
    End Sub

    Private Sub bplay_Click(sender As Object, e As EventArgs) Handles bplay.Click
        bstop.Enabled = True
        player = New Media.SoundPlayer(recfilename)
        player.Play()
    End Sub

    Private Sub bok_Click(sender As Object, e As EventArgs) Handles bok.Click
        If recfilename <> "" Then
            ' OK is returned only when a saved file exists; otherwise a message is shown and the
            ' form closes without it.
            DialogResult = DialogResult.OK
        Else
            MessageBox.Show("Nothing was recorded", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Close()
    End Sub

    Private Sub bcancel_Click(sender As Object, e As EventArgs) Handles bcancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub recordalm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing while recording discards the capture without saving it.
        If brecord.Checked Then
            Timer1.Stop()
            mciSendString("close capture", Nothing, Nothing, Nothing)
            brecord.Checked = False
        End If
    End Sub
    Private Sub recordalm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ToolStripct.Renderer = New CustomRenderer
    End Sub

    ''' <summary>
    ''' Progress counter that moves the bar 10 per tick and wraps at pb.Maximum. For example, with a
    ''' maximum of 100 the bar shows 10, 20 … 100 and then restarts from 10.
    ''' </summary>
    Dim prc As Integer
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        prc += 10
        With pb
            .Value = prc
            If prc = .Maximum Then
                prc = 0
            End If
        End With
    End Sub
End Class
