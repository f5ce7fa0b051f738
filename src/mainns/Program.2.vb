' Runs the program as a single-instance Windows Forms application with ctimermain as its main
' form, and brings that form back when the program is launched again. disableSI clears the
' single-instance flag and starts another copy of the executable with the "newtimer" argument.
Imports System
Imports Microsoft.VisualBasic.ApplicationServices


Namespace mainns
Class Program
    Inherits WindowsFormsApplicationBase
    Shared Instance As Program

    Public Sub New()
        MyBase.New()
        Me.EnableVisualStyles = True
        Me.MainForm = New ctimermain()
        Me.IsSingleInstance = True
    End Sub

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
    Public Shared Sub Main(ByVal args As String())
        ' Stored in the shared field so that OnStartupNextInstance and disableSI can reach the
        ' running application.
        Instance = New Program()
        Instance.Run(args)
    End Sub

    Protected Overrides Sub OnStartupNextInstance(ByVal eventArgs As StartupNextInstanceEventArgs)
        ' Show our form if the user tries to open a second instance.
        Instance.MainForm.Show()
        ' Restoring Normal state un-minimizes the form before Activate brings it forward.
        Instance.MainForm.WindowState = System.Windows.Forms.FormWindowState.Normal
        Instance.MainForm.Activate()

    End Sub

    Shared Sub disableSI()
        Instance.IsSingleInstance = False
        Dim cmdargs As System.Diagnostics.ProcessStartInfo = New System.Diagnostics.ProcessStartInfo(Application.ExecutablePath, "newtimer")
        System.Diagnostics.Process.Start(cmdargs)
    End Sub
End Class
End Namespace
