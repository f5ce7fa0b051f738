' Sets and restores the system output volume, and handles the option controls on this form.
' voladjust and volreturn both target the default multimedia render endpoint through CoreAudioApi,
' and fall back to vSound if that throws; any failure in the fallback is silently ignored.
' volreturn re-applies the shared pvolume and wasmuted values. Several option checkboxes show
' ctddlg and then clear themselves.
Partial Public Class options
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used by volreturn to post a mute app-command to this form's window.
    ''' </summary>
    Public Declare Function SendMessageW Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As Int32, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    Private Const WM_APPCOMMAND = &H319


    Private Sub voladjust(ByVal volume As Integer)
        Try
            Dim DevEnum As New CoreAudioApi.MMDeviceEnumerator()
            Dim device As CoreAudioApi.MMDevice = DevEnum.GetDefaultAudioEndpoint(CoreAudioApi.EDataFlow.eRender, CoreAudioApi.ERole.eMultimedia)
            ' Maps a 0–100 percent to the 0–1 scalar the endpoint expects, e.g. 50 gives 0.5.
            Dim vol As Single = volume / 100
            device.AudioEndpointVolume.MasterVolumeLevelScalar = vol
        Catch ex As Exception
            Try
                ' The fallback takes the original integer percent, not the scalar.
                vSound.SetVolume(volume)
            Catch ex2 As Exception

            End Try

        End Try
    End Sub

    Private Sub volreturn()
        Try
            Dim DevEnum As New CoreAudioApi.MMDeviceEnumerator()
            Dim device As CoreAudioApi.MMDevice = DevEnum.GetDefaultAudioEndpoint(CoreAudioApi.EDataFlow.eRender, CoreAudioApi.ERole.eMultimedia)
            ' The mute app-command toggles mute, so it is sent only when wasmuted is set.
            If wasmuted = True Then SendMessageW(Me.Handle, WM_APPCOMMAND, Me.Handle, APPCOMMAND_VOLUME_MUTE)
            ' pvolume is applied as a 0–1 scalar here.
            device.AudioEndpointVolume.MasterVolumeLevelScalar = pvolume
        Catch ex As Exception
            Try
                If wasmuted = True Then
                    vSound.SetMute(True)
                End If
                ' The fallback needs a percent, so the scalar is scaled, e.g. 0.35 becomes 35.
                vSound.SetVolume(CInt(pvolume * 100))
            Catch ex2 As Exception

            End Try

        End Try
    End Sub

    Private Sub chkticksound_CheckedChanged(sender As Object, e As EventArgs) Handles chkticksound.CheckedChanged
        pnlticksound.Enabled = chkticksound.Checked
    End Sub

    Private Sub chkwsound_CheckedChanged(sender As Object, e As EventArgs) Handles chkwsound.CheckedChanged
        pnlwsound.Enabled = chkwsound.Checked
    End Sub

    Private Sub cpdigitbg_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cpdigitbg.SelectedIndexChanged
        ' Previews the chosen digit background colour on the sample label.
        lblsample.BackColor = cpdigitbg.SelectedItem.Color
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles bttncrpl.Click
        ctddlg.ShowDialog()
    End Sub

    Private Sub chkpreventhib_Click(sender As Object, e As EventArgs) Handles chkpreventhib.Click
        ' The box is cleared after the dialog closes, so this option never stays checked.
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
