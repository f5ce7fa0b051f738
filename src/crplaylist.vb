' Builds a playlist of .wav or .mp3 files in a list view, or loads one from a .wpl file, then
' saves it through the media player control's playlist collection. The add and open handlers share
' opendlg, starting in the last media folder setting or, when that is empty, the Music folder.
' Saving needs a name and at least one item. It passes the resulting .wpl path to the owning
' options or createalarm form and closes with OK.
Imports WMPLib

Public Class crplaylist
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles tsadd.Click
        ' add new files
        If My.Settings.lastmediafolder <> "" Then
            opendlg.InitialDirectory = My.Settings.lastmediafolder
        Else
            opendlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)
        End If

        opendlg.Title = "Select a file..."
        opendlg.Filter = "Sound files|*.wav;*.mp3"
        opendlg.FileName = Nothing
        opendlg.Multiselect = True

        opendlg.ShowDialog()

        ' FileName was cleared above, so a cancelled dialog leaves FileNames empty and nothing is
        ' added.
        For Each sf In opendlg.FileNames
            ListView1.Items.Add(sf)
        Next

        ' A width of -1 sizes the column to its longest item.
        ColumnHeader1.Width = -1
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles bttnsav.Click
        If String.IsNullOrEmpty(txtname.Text) Then
            MessageBox.Show("Please enter a name for the playlist.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtname.Focus()

            Return
        End If

        If ListView1.Items.Count <= 0 Then
            MessageBox.Show("Please add some sound files.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return
        End If

        ' Entries are appended in list view order, so the list order becomes the play order.
        Dim pl As IWMPPlaylist = mplayer.playlistCollection.newPlaylist(txtname.Text)

        For Each itm As ListViewItem In ListView1.Items
            pl.appendItem(mplayer.newMedia(itm.Text))
        Next

        ' The path is only handed back when the owner is one of these two forms. Any other owner
        ' gets the OK result but no path.
        If Me.Owner Is options Then
            options.plfname = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic) & "\Playlists\" & txtname.Text & ".wpl"
        ElseIf Me.Owner Is createalarm Then
            createalarm.plfname = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic) & "\Playlists\" & txtname.Text & ".wpl"
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub bttncan_Click(sender As Object, e As EventArgs) Handles bttncan.Click
        ' The Cancel result tells the caller that no playlist was saved.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub tsdel_Click(sender As Object, e As EventArgs) Handles tsdel.Click
        If MessageBox.Show("Are you sure you wish to delete the selected sound files?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            For Each itm As ListViewItem In ListView1.SelectedItems
                itm.Remove()
            Next
        End If
    End Sub

    Private Sub ToolStripButton1_Click_1(sender As Object, e As EventArgs) Handles tsopenpl.Click
        If My.Settings.lastmediafolder <> "" Then
            opendlg.InitialDirectory = My.Settings.lastmediafolder
        Else
            opendlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)
        End If

        opendlg.Title = "Select a file..."
        opendlg.Filter = "Playlist files|*.wpl"
        opendlg.FileName = Nothing
        opendlg.Multiselect = False

        opendlg.ShowDialog()

        ' FileName was reset before showing the dialog, so a cancel keeps the current list and
        ' name.
        If Not String.IsNullOrEmpty(opendlg.FileName) Then
            ListView1.Items.Clear()

            ' Loading the file makes it the player's current playlist, and stopping at once keeps
            ' it from playing while its entries are read.
            mplayer.URL = opendlg.FileName
            mplayer.Ctlcontrols.stop()

            txtname.Text = mplayer.currentPlaylist.name

            ' Each entry's source path is copied in playlist order, so saving again rebuilds the
            ' same sequence under the loaded name.
            For i As Integer = 0 To mplayer.currentPlaylist.count - 1
                ListView1.Items.Add(mplayer.currentPlaylist.Item(i).sourceURL)
            Next

            ColumnHeader1.Width = -1
        End If
    End Sub
End Class
