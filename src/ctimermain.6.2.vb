' Part of a timer window. A menu handler saves the chosen button style and applies it. Timer
' handlers fade the media player volume in and advance a count-up display; both use counters (c,
' us, um, uh) kept outside these handlers and carried between ticks. Small data holders, user32
' interop for posting a registered window message, and a renderer that draws no tool strip border
' complete the file.
Imports System.Timers
Imports System.Runtime.InteropServices
Partial Public Class ctimermain
    Inherits System.Windows.Forms.Form

    Private Delegate Sub ttickdelegate()

    Private Sub mnubttns_DropDownItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        Dim i As ToolStripMenuItem
        ' Only the other items are unchecked; the clicked item's checked state is left as it is.
        For Each i In mnubttns.DropDownItems
            If i Is e.ClickedItem Then
                ' The item's Tag must convert to an Integer, or CInt throws.
                My.Settings.buttonstyle = CInt(i.Tag)
                changebuttons(My.Settings.buttonstyle)
            Else
                i.Checked = False
            End If
        Next
    End Sub

    Class sndarg
        Public s As String
        Public lp As Boolean
        Public isres As Boolean
        Public isac As Boolean
    End Class
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure POINTAPI
        Dim x As Integer
        Dim y As Integer
    End Structure

    Private Structure snoozealarm
        Dim snsound As String
    End Structure

    Private Sub VisitSolriNorcomToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Try
            Process.Start("http://www.timer-site.example")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.timer-site.example.""", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub tmrfadein_Elapsed(sender As Object, e As ElapsedEventArgs)
        ' Each tick raises the volume by one. After 75 ticks the volume is 75, and c is reset so
        ' the next fade starts again from 1.
        c += 1
        mplayer.settings.volume = c
        If c = 75 Then
            c = 0
            tmrfadein.Stop()
        End If
    End Sub



    Private Sub tmrcountup_Tick(sender As Object, e As EventArgs)
        us += 1
        ' Seconds roll into minutes, so a tick at 59 seconds gives 0 seconds and one more minute.
        ' Hours have no upper limit.
        If us = 60 Then
            us = 0
            um += 1
        End If
        ' This is checked after the seconds rollover so that one tick can carry into both minutes
        ' and hours.
        If um = 60 Then
            um = 0
            uh += 1
        End If
        ctudsec.Value = us
        ctudmin.Value = um
        ctudhour.Value = uh
    End Sub

    Private Sub mnupresetshortcut_Click(sender As Object, e As EventArgs)
        ctddlg.ShowDialog()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        crplaylist.ShowDialog()
    End Sub

    Private Sub mnuvis_Click(sender As Object, e As EventArgs)

    End Sub
End Class

Friend Class NativeMethods
    Public Const HWND_BROADCAST As Integer = &HFFFF

    Declare Function PostMessage Lib "user32" (ByVal hwnd As IntPtr, ByVal msg As Integer, _
                                              ByVal wparam As IntPtr, ByVal lparam As IntPtr) As Boolean
    Declare Function RegisterWindowMessage Lib "user32" _
                                        (ByVal message As String) As Integer

    ''' <summary>
    ''' RegisterWindowMessage returns the same ID for the same string in every process, so separate
    ''' instances agree on this message.
    ''' </summary>
    Public Shared ReadOnly WM_SHOWME As Integer = RegisterWindowMessage("WM_SHOWME")
End Class

Public Class CustomRenderer
    Inherits ToolStripSystemRenderer
    ''' <summary>
    ''' The empty override stops the tool strip border from being drawn.
    ''' </summary>
    Protected Overrides Sub OnRenderToolStripBorder(ByVal e As ToolStripRenderEventArgs)
    End Sub
End Class
Public Class wakearg
    Public time As Long
End Class
