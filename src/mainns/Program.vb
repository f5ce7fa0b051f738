Imports Microsoft.VisualBasic.ApplicationServices

Namespace mainns

Class Program
    Inherits WindowsFormsApplicationBase
    Shared Instance As Program

    Public Sub New()
        MyBase.EnableVisualStyles = True
        MyBase.MainForm = My.Forms.ctimermain 'The form for display: the default instance the other forms use
        MyBase.IsSingleInstance = True 'The next invocation will trigger OnStartupNextInstance
    End Sub

    ''' <summary>
    ''' Instance is kept so OnStartupNextInstance and disableSI can reach the running application
    ''' object.
    ''' </summary>
    Public Shared Shadows Sub Main(ByVal args As String())
        Instance = New Program
        Instance.Run(args)
    End Sub

    Protected Overrides Sub OnStartupNextInstance(ByVal eventArgs As StartupNextInstanceEventArgs)
        'If we end up here, then a second instance of the project has been invoked and we should call the first one
        Instance.MainForm.Show()
        ' Undo a minimize so the first instance's window comes back at normal size before it is
        ' activated.
        Instance.MainForm.WindowState = FormWindowState.Normal
        Instance.MainForm.Activate()
    End Sub

    Public Shared Sub disableSI()

            Instance.IsSingleInstance = False

            Dim p As New ProcessStartInfo(Application.ExecutablePath, "newtimer")
            Diagnostics.Process.Start(p)


    End Sub
End Class
End Namespace
