' Declares a designer-generated Windows Forms options dialog, with native user32 and gdi32 entry
' points for sending a window message and reading a screen pixel, fields for sound, image and
' volume state, and the WithEvents controls the form exposes. The constructor runs
' InitializeComponent, so the control fields stay Nothing until it returns. Dispose releases the
' components container before the base form.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Media
Imports System.Drawing.SystemIcons
Imports System.Drawing.Drawing2D
Imports System.Drawing.Color
Imports System.Drawing
Imports ZylTimer.Timer
''' <summary>
''' Shows the options entry
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class options
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paired with WM_APPCOMMAND and APPCOMMAND_VOLUME_MUTE below, this can post an app-command
    ''' message to a window. The command code travels in the high word of lParam.
    ''' </summary>
    Public Declare Function SendMessageW Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    ''' <summary>
    ''' A device context obtained here must be handed back through ReleaseDC with the same window
    ''' handle, or the context leaks.
    ''' </summary>
    <DllImport("user32.dll")> _
    Private Shared Function GetDC(ByVal hwnd As System.IntPtr) As System.IntPtr
    End Function

    <DllImport("user32.dll")> _
    Private Shared Function ReleaseDC(ByVal hwnd As System.IntPtr, ByVal hdc As System.IntPtr) As Integer
    End Function

    ''' <summary>
    ''' The result is a COLORREF laid out as 0x00BBGGRR, so red sits in the lowest byte. Turning it
    ''' into a Color needs the bytes reordered.
    ''' </summary>
    <DllImport("gdi32.dll")> _
    Private Shared Function GetPixel(ByVal hdc As System.IntPtr, ByVal nXPos As Integer, ByVal nYPos As Integer) As UInteger
    End Function

    Public plfname As String
    Private moused, wasmuted As Boolean
    Private pvolume As Single
    ''' <summary>
    ''' Starts at -1 rather than 0, so a real choice of 0 can be told apart from the untouched
    ''' initial value.
    ''' </summary>
    Public newbgimg As Integer = -1
    Private player As New System.Media.SoundPlayer
    Private vSound As New Soundctl
    Private pt As Point
    Public imgfname As String
    Private wavfname As String
    Private soundarray As New ArrayList
    Private wsoundarr As New ArrayList
    ''' <summary>
    ''' &amp;H80000 is 8 shifted left by 16 bits, which places command 8 in the high word of lParam.
    ''' </summary>
    Const APPCOMMAND_VOLUME_MUTE As Integer = &H80000
    Const WM_APPCOMMAND As Integer = &H319&
    Public tasks() As Collections.Specialized.NameValueCollection

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind to these controls through Handles clauses. Being Friend, other
    ''' code in the assembly can reach them too.
    ''' </summary>
    Friend WithEvents rbhideimg As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cpvbg As ColorPicker
    Friend WithEvents pbvimg As System.Windows.Forms.PictureBox
    Friend WithEvents bttnselimg As System.Windows.Forms.Button
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents chkautoadjvol As System.Windows.Forms.CheckBox
    Friend WithEvents chkopacity As System.Windows.Forms.CheckBox
    Friend WithEvents chkshowpb As System.Windows.Forms.CheckBox
    Friend WithEvents chkautomarquee As System.Windows.Forms.CheckBox
    Friend WithEvents cmbobuttonstyle As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkautosilence As System.Windows.Forms.CheckBox
    Friend WithEvents chkfsbutt As System.Windows.Forms.CheckBox
    Friend WithEvents general As System.Windows.Forms.GroupBox
    Friend WithEvents pnlticksound As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbticksound As System.Windows.Forms.ComboBox
    Friend WithEvents chkticksound As System.Windows.Forms.CheckBox
    Friend WithEvents warntime As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbwsounds As System.Windows.Forms.ComboBox
    Friend WithEvents chkwsound As System.Windows.Forms.CheckBox
    Friend WithEvents pnlwsound As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cpdigitbg As ColorPicker
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents chkcountup As System.Windows.Forms.CheckBox
    Friend WithEvents bttncrpl As System.Windows.Forms.Button

End Class
