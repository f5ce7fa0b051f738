' Runs the options form: the task list, colour previews, alarm-sound selection, and saving,
' changing and restoring the system volume. Several features are locked behind the ctddlg notice.
' The task buttons refuse to add anything once lvtasks holds an item. Each item keeps its target
' path in Tag and its icon in imglisttasks at the matching index. getvol records the master volume
' and mute state in pvolume and wasmuted. voladjust changes the level, and volreturn restores what
' getvol recorded, so getvol must run first. Each volume routine tries the Core Audio default
' render endpoint first and falls back to vSound when that throws.
Imports CoreAudioApi
Imports System.runtime.InteropServices
Imports System.Collections.Specialized
Imports System.IO
Imports System.Drawing
Imports System.Media
Imports System.Threading
Imports System.Windows.Forms
Partial Public Class options
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds a file task. For a .lnk shortcut the item shows the shortcut's name, but Tag and the
    ''' icon come from the shortcut's target. For any other file, text, Tag and icon all come from
    ''' the chosen file.
    ''' </summary>
    Private Sub bttntaskfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttntaskfile.Click
        ' Only one task is allowed, so any existing item stops the add and shows the notice dialog
        ' instead.
        If lvtasks.Items.Count > 0 Then
            ctddlg.lblmsg.Text = "We're sorry. The free version of the program only allows one task. To add unlimited tasks and take advantage many more awesome features, please check out Cool Timer Deluxe."
            ctddlg.ShowDialog()
            Return
        End If

        opendlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Programs)
        Dim dr As DialogResult = opendlg.ShowDialog()
        ' Cancelling leaves the list untouched because no item has been created yet.
        If dr = DialogResult.Cancel Then
            Exit Sub
        End If

        Dim i As Icon

        Dim it As ListViewItem = lvtasks.Items.Add("")
        Dim tinfo As FileInfo = New FileInfo(opendlg.FileName)
        If tinfo.Extension = ".lnk" Then
            it.Text = Path.GetFileNameWithoutExtension(opendlg.FileName)
            Dim ws As New IWshRuntimeLibrary.WshShell
            Dim wl As IWshRuntimeLibrary.WshShortcut = ws.CreateShortcut(opendlg.FileName)
            it.Tag = wl.TargetPath
            i = Icon.ExtractAssociatedIcon(wl.TargetPath)

        Else
            it.Text = Path.GetFileName(opendlg.FileName)
            i = Icon.ExtractAssociatedIcon(opendlg.FileName)
            it.Tag = opendlg.FileName
            it.Name = "file"

        End If
        ' The bitmap is appended last, so Count - 1 is its index. For example, with three images
        ' already stored, the new item gets ImageIndex 3.
        imglisttasks.Images.Add(i.ToBitmap)
        it.ImageIndex = imglisttasks.Images.Count - 1
        ' Set after both branches, so shortcut tasks are named "file" as well.
        it.Name = "file"

    End Sub
    Private Sub bttntaskurl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttntaskurl.Click
        ' Same one-task limit as the file button, checked before the URL dialog opens.
        If lvtasks.Items.Count > 0 Then
            ctddlg.lblmsg.Text = "We're sorry. The free version of the program only allows one task. To add unlimited tasks and take advantage many more awesome features, please check out Cool Timer Deluxe."
            ctddlg.ShowDialog()
            Return
        End If
        addurltask.ShowDialog(Me)

    End Sub
    Private Sub bttntaskdelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttntaskdelete.Click
        ' Confirmation is asked first. Only the first selected item is removed, and nothing
        ' happens when no item is selected.
        Dim dres As DialogResult = MessageBox.Show("Are you sure you want to delete the selected task?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If dres = DialogResult.Yes Then
            If lvtasks.SelectedItems.Count > 0 Then
                lvtasks.Items.Remove(lvtasks.SelectedItems(0))
            End If
        End If
    End Sub
    Private Sub bttnselimg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnselimg.Click
        ctddlg.lblmsg.Text = "We're sorry. That feature is not available in the free version of the program. To take advantage of this and many more awesome features, please check out Cool Timer Deluxe."
        ctddlg.ShowDialog()
    End Sub

    Private Sub cpvbg_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cpvbg.SelectedIndexChanged
        ' SelectedItem is typed Object, so Color is resolved by late binding at run time.
        pbvimg.BackColor = cpvbg.SelectedItem.Color
    End Sub
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            ' If the browser cannot be launched, the exception is caught and the address is shown
            ' in a message box instead.
            System.Diagnostics.Process.Start("http://www.vendor.example/cool_timer_deluxe.shtml")

        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to " & Chr(34) & "http://www.vendor.example/cool_timer_deluxe.shtml." & Chr(34), MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Saves the current level as a 0 to 1 scalar in pvolume and the mute flag in wasmuted. If the
    ''' device is muted, it is unmuted so an alarm can be heard.
    ''' </summary>
    Private Sub getvol()
        Try
            Dim DevEnum As New MMDeviceEnumerator
            Dim device As MMDevice = DevEnum.GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)
            pvolume = device.AudioEndpointVolume.MasterVolumeLevelScalar
            wasmuted = device.AudioEndpointVolume.Mute
            If wasmuted = True Then
                ' The volume-mute app command toggles mute, so sending it while muted unmutes the
                ' device.
                SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, APPCOMMAND_VOLUME_MUTE)
            End If
        Catch ex As Exception
            Try
                ' The fallback reports volume on a 0 to 100 scale, so dividing by 100 keeps
                ' pvolume on the same scale as the primary path. For example, 40 is stored as 0.4.
                pvolume = vSound.GetVolume / 100
                wasmuted = vSound.GetMute
                If wasmuted = True Then
                    vSound.SetMute(False)
                End If
            Catch ex2 As Exception

            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Takes volume as 0 to 100 and applies it to the default playback device, silently doing
    ''' nothing if both paths fail.
    ''' </summary>
    Private Sub voladjust(ByVal volume As Integer)
        Try
            Dim DevEnum As New MMDeviceEnumerator
            Dim device As MMDevice = DevEnum.GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)
            Dim adjvol As Single
            ' The / operator does floating-point division, so 75 becomes 0.75, the scalar form the
            ' endpoint uses.
            adjvol = volume / 100
            device.AudioEndpointVolume.MasterVolumeLevelScalar = adjvol
        Catch ex As Exception
            Try
                ' The fallback receives the unscaled 0 to 100 value.
                vSound.SetVolume(volume)
            Catch ex2 As Exception

            End Try

        End Try
    End Sub
    ''' <summary>
    ''' Undoes getvol: it re-mutes when the device had been muted, then restores the saved level.
    ''' </summary>
    Private Sub volreturn()
        Try
            Dim DevEnum As New MMDeviceEnumerator
            Dim device As MMDevice = DevEnum.GetDefaultAudioEndpoint(EDataFlow.eRender, ERole.eMultimedia)
            If wasmuted = True Then
                ' A second toggle re-mutes the device that getvol unmuted, which relies on nothing
                ' else having changed mute in between.
                SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, APPCOMMAND_VOLUME_MUTE)
            End If
            device.AudioEndpointVolume.MasterVolumeLevelScalar = pvolume

        Catch ex As Exception
            Try
                If wasmuted = True Then
                    vSound.SetMute(True)
                End If
                ' Converts the scalar back to 0 to 100. For example, 0.42 becomes 42.
                vSound.SetVolume(CInt(pvolume * 100))
            Catch ex2 As Exception

            End Try
        End Try
    End Sub

    Private Sub chkticksound_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkticksound.CheckedChanged
        ' The tick-sound settings panel is usable only while the checkbox is ticked.
        pnlticksound.Enabled = chkticksound.Checked
    End Sub

    Private Sub chkwsound_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkwsound.CheckedChanged
        pnlwsound.Enabled = chkwsound.Checked
    End Sub
    Private Sub cpdigitbg_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cpdigitbg.SelectedIndexChanged
        lblsample.BackColor = cpdigitbg.SelectedItem.Color
    End Sub

    ''' <summary>
    ''' Uses the playlist built by crplaylist, whose path is in plfname, as the single
    ''' "&lt;File&gt;" alarm entry, replacing any earlier one.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttncrpl.Click
        Dim dr As DialogResult = crplaylist.ShowDialog(Me)
        If dr = Windows.Forms.DialogResult.OK Then
            My.Settings.lastmediafolder = Path.GetDirectoryName(plfname)
            Dim sf As New soundlist("<File>", plfname)
            Dim psound As soundlist
            Dim fs As Integer = -1
            ' If several "<File>" entries exist, the last one's index wins and only that one is
            ' removed.
            For Each psound In soundarray
                If psound.Name = "<File>" Then
                    fs = soundarray.IndexOf(psound)
                End If
            Next
            If fs >= 0 Then
                soundarray.RemoveAt(fs)
            End If
            soundarray.Add(sf)
            ' Clearing DataSource before assigning the same list makes the combo rebind, so the
            ' newly added entry appears and can be selected.
            comboSounds.DataSource = Nothing
            comboSounds.DataSource = soundarray
            comboSounds.Refresh()
            comboSounds.SelectedItem = sf
            ' The tooltip shows the full path, while the message below shows only the file name.
            ToolTip2.SetToolTip(comboSounds, plfname)
            Dim c As String = Path.GetFileName(plfname)
            MessageBox.Show("""" & c & """" & " will be used as the alarm. Click the play button to test it.", "File Selected")
        End If
    End Sub

    ''' <summary>
    ''' These Click handlers show the notice and then uncheck the box, so a user's click never
    ''' leaves a locked option ticked.
    ''' </summary>
    Private Sub chkpreventhib_Click(sender As Object, e As EventArgs) Handles chkpreventhib.Click
        ctddlg.ShowDialog()
        chkpreventhib.Checked = False
    End Sub

    Private Sub chkstartwin_Click(sender As Object, e As EventArgs) Handles chkstartwin.Click
        ctddlg.ShowDialog()
        chkstartwin.Checked = False
    End Sub

    Private Sub chkshowmarquee_Click(sender As Object, e As EventArgs) Handles chkshowmarquee.Click
        ctddlg.ShowDialog()
        chkshowmarquee.Checked = False
    End Sub

    Private Sub chkautoadjvol_CheckedChanged(sender As Object, e As EventArgs) Handles chkautoadjvol.CheckedChanged

    End Sub

    Private Sub chkautoadjvol_Click(sender As Object, e As EventArgs) Handles chkautoadjvol.Click
        ctddlg.ShowDialog()
        chkautoadjvol.Checked = False
    End Sub

    Private Sub rbshowimg_CheckedChanged(sender As Object, e As EventArgs) Handles rbshowimg.CheckedChanged

    End Sub

    Private Sub rbhideimg_CheckedChanged(sender As Object, e As EventArgs) Handles rbhideimg.CheckedChanged

    End Sub
End Class
