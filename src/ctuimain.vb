' The partial form class keeps the chosen button style in settings through a menu. It fades player
' volume in from a shared counter and runs a count-up clock that carries seconds into minutes and
' hours. It also writes a desktop shortcut that relaunches the executable with a preset time
' argument. Small holder classes, a borderless toolstrip renderer and user32 declarations for
' posting a registered window message complete the file.
Imports System.ComponentModel
Imports ZylTimer
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports Microsoft.WindowsAPICodePack.Shell
Imports System.Timers
Imports System.Media
Imports CoreAudioApi

Partial Public Class ctimermain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnubttns As ToolStripMenuItem
    Friend WithEvents tmrfadein As System.Timers.Timer

    Public scname As String 'Shortcut name

    ''' <summary>
    ''' Current fade-in volume, shared with tmrfadein_Elapsed; it is set back to 0 when a fade
    ''' completes, so the next fade starts from silence.
    ''' </summary>
    Private b As Integer

#Region "Count Up Stuff"

    'STUFF FOR COUNT UP TIMER
#End Region

#Region "Misc Stuff"

    Private Delegate Sub ttickdelegate()

    ''' <summary>
    ''' Checks the item whose Tag equals the saved style but never unchecks the others; the click
    ''' handler does that. Every Tag must convert to Integer or CType throws.
    ''' </summary>
    Private Sub mnubttns_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs) Handles mnubttns.DropDownOpening

        For Each it As ToolStripMenuItem In mnubttns.DropDownItems
            If My.Settings.buttonstyle = CType(it.Tag, Integer) Then
                it.Checked = True
            End If
        Next

    End Sub

    ''' <summary>
    ''' The clicked item's Tag becomes the saved style and the buttons are redrawn through
    ''' changebuttons. All other items are unchecked; the clicked one is checked when the menu next
    ''' opens.
    ''' </summary>
    Private Sub mnubttns_DropDownItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles mnubttns.DropDownItemClicked

        For Each it As ToolStripMenuItem In mnubttns.DropDownItems

            If it Is CType(e.ClickedItem, ToolStripMenuItem) Then

                My.Settings.buttonstyle = CType(it.Tag, Integer)
                changebuttons(My.Settings.buttonstyle)

            Else

                it.Checked = False

            End If

        Next

    End Sub

    Private Sub VisitSolriNorcomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisitSolriNorcomToolStripMenuItem.Click

        Try
            Process.Start("http://www.solrinor.com")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.solrinor.com.""", MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    Public Structure POINTAPI
        Public x As Integer
        Public y As Integer
    End Structure

    Private Structure snoozealarm
        Public snsound As String
    End Structure

#End Region

    ''' <summary>
    ''' Each tick raises b by one and applies it as the volume, so a fade runs 1, 2, … 75 and then
    ''' stops and resets.
    ''' </summary>
    Private Sub tmrfadein_Elapsed(ByVal sender As System.Object, ByVal e As ElapsedEventArgs) Handles tmrfadein.Elapsed
        b += 1
        mplayer.settings.volume = b
        If b = 75 Then
            b = 0
            tmrfadein.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Carries at 60: from 0:59:59 one tick makes us 60→0, then um 60→0, then uh 1, giving 1:00:00.
    ''' Hours have no upper wrap here.
    ''' </summary>
    Private Sub tmrcountup_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrcountup.Tick

        us += 1
        If us = 60 Then
            us = 0
            um += 1
        End If
        If um = 60 Then
            um = 0
            uh += 1
        End If

        ctudsec.Value = us
        ctudmin.Value = um
        ctudhour.Value = uh

    End Sub

    Private Sub mnupresetshortcut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnupresetshortcut.Click

        ' A shortcut for a zero time is refused, since it would preset nothing.
        If ctudhour.Value = 0 And ctudmin.Value = 0 And ctudsec.Value = 0 Then
            MessageBox.Show("First set a time on the timer", "No Time Set", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            Dim res As DialogResult = frmshortcutname.ShowDialog()
            If res = DialogResult.OK Then
                Try
                    Dim Desktop As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
                    ' scname is expected to be filled in by frmshortcutname before it returns OK;
                    ' the link is named after it on the Desktop.
                    Dim filePath As String = Desktop & "\" & scname & ".lnk"
                    Dim WshSh As New IWshRuntimeLibrary.WshShellClass
                    Dim WshDesktopShortcut As IWshRuntimeLibrary.IWshShortcut = CType(WshSh.CreateShortcut(filePath), IWshRuntimeLibrary.IWshShortcut)
                    WshDesktopShortcut.TargetPath = Application.ExecutablePath
                    WshDesktopShortcut.Description = "Cool Timer (" & ctudhour.Value.ToString & ":" & ctudmin.Value.ToString & ":" & ctudsec.Value.ToString & ")"
                    ' Values are not zero-padded, so 1 h 5 min 0 s gives "/preset=1:5:0".
                    WshDesktopShortcut.Arguments = "/preset=" & ctudhour.Value.ToString & ":" & ctudmin.Value.ToString & ":" & ctudsec.Value.ToString
                    WshDesktopShortcut.Save()
                    MessageBox.Show("The shortcut has been saved to your Desktop.", "Success", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    MessageBox.Show("There was a problem saving the shortcut to your Desktop. The error returned was """ & ex.Message & """.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        crplaylist.ShowDialog()

    End Sub

    Public Class sndarg

        Public s As String
        Public lp As Boolean
        Public isres As Boolean
        Public isac As Boolean

    End Class

End Class

''' <summary>
''' Leaving the border override empty makes toolstrips using this renderer draw with no system
''' border.
''' </summary>
Public Class CustomRenderer
    Inherits ToolStripSystemRenderer
    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As System.Windows.Forms.ToolStripRenderEventArgs)
        ' do nothing
    End Sub
End Class

Public Class wakearg

    Public time As Long = 0

End Class


Friend Class NativeMethods
    ' Broadcast message to all windows
    Public Const HWND_BROADCAST As Integer = &HFFFF

    ''' <summary>
    ''' Registered once when the type initialises; every process registering the same string gets
    ''' the same ID, so instances can signal each other through HWND_BROADCAST and PostMessage.
    ''' </summary>
    Public Shared ReadOnly WM_SHOWME As Integer = RegisterWindowMessage("WM_SHOWME")

    <DllImport("user32")>
    Public Shared Function PostMessage(hwnd As IntPtr, msg As Integer, wparam As IntPtr, lparam As IntPtr) As Boolean
    End Function

    <DllImport("user32")>
    Public Shared Function RegisterWindowMessage(message As String) As Integer
    End Function
End Class
