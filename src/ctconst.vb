''' <summary>
''' Window message numbers passed to the Windows API.
''' </summary>
Public Module ctconst

    ' The system command message; sent with SC_MONITORPOWER to switch the monitor on or off.
    Public Const WM_SYSCOMMAND As Integer = &H112

End Module
