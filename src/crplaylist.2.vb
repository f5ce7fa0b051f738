' Collects sound file paths in a ListView and saves them as a named Windows Media Player playlist
' through the embedded mplayer control. Paths come either from picking .wav/.mp3 files or from
' loading an existing .wpl playlist. Both pickers reuse the opendlg dialog and start in the
' lastmediafolder setting, or in My Music when it is empty. Saving hands the expected .wpl path to
' whichever owner form opened this one, then closes and disposes the form.
Imports System.IO
Public Class crplaylist

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsadd.Click
        If My.Settings.lastmediafolder <> "" Then
            opendlg.InitialDirectory = My.Settings.lastmediafolder
        Else
            opendlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)
        End If
        opendlg.Title = "Select a file..."
        opendlg.Filter = "Sound files|*.wav;*.mp3"
        opendlg.FileName = Nothing
        opendlg.Multiselect = True
        Dim res As DialogResult = opendlg.ShowDialog

        For Each f As String In opendlg.FileNames
            ' Each selected path becomes one item whose text is later used as the media URL when
            ' saving.
            Me.ListView1.Items.Add(f)
        Next
        ' A width of -1 sizes the column to its longest item text.
        Me.ColumnHeader1.Width = -1
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnsav.Click
        If String.IsNullOrEmpty(txtname.Text) Then
            MessageBox.Show("Please enter a name for the playlist.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtname.Focus()
            Exit Sub
        End If
        If ListView1.Items.Count <= 0 Then
            MessageBox.Show("Please add some sound files.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Entries are appended in ListView order, each path turned into a media object by the
        ' player.
        Dim pl As WMPLib.IWMPPlaylist = mplayer.playlistCollection.newPlaylist(txtname.Text)
        For Each item As ListViewItem In ListView1.Items
            pl.appendItem(mplayer.newMedia(item.Text))
        Next

        ' Only these two owners receive the path, which is built from the name: "Wake" gives My
        ' Music\Playlists\Wake.wpl.
        If Owner Is options Then
            options.plfname = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic) & "\Playlists\" & txtname.Text & ".wpl"
        ElseIf Owner Is createalarm Then
            createalarm.plfname = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic) & "\Playlists\" & txtname.Text & ".wpl"
        End If
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
        Dispose()
    End Sub

    Private Sub bttncan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttncan.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
        Dispose()
    End Sub

    Private Sub tsdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsdel.Click
        Dim res As DialogResult = MessageBox.Show("Are you sure you wish to delete the selected sound files?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If res = Windows.Forms.DialogResult.Yes Then
            For Each item As ListViewItem In ListView1.SelectedItems
                item.Remove()
            Next
        End If
    End Sub

    Private Sub ToolStripButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsopenpl.Click
        If My.Settings.lastmediafolder <> "" Then
            opendlg.InitialDirectory = My.Settings.lastmediafolder
        Else
            opendlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)
        End If
        opendlg.Title = "Select a file..."
        opendlg.Filter = "Playlist files|*.wpl"
        opendlg.FileName = Nothing
        opendlg.Multiselect = False
        Dim res As DialogResult = opendlg.ShowDialog
        ' Items are cleared and reloaded only when a file name was chosen.
        If Not String.IsNullOrEmpty(opendlg.FileName) Then
            ListView1.Items.Clear()
            ' Assigning URL loads the file as currentPlaylist; stopping right away keeps the load
            ' from playing sound while its entries are read.
            mplayer.URL = opendlg.FileName
            mplayer.Ctlcontrols.stop()
            txtname.Text = mplayer.currentPlaylist.name
            ' Walks indexes 0 to count-1, listing each entry's source path.
            For i As Integer = 0 To mplayer.currentPlaylist.count - 1
                ListView1.Items.Add(mplayer.currentPlaylist(i).sourceURL)
            Next
            Me.ColumnHeader1.Width = -1
        End If
    End Sub

End Class
