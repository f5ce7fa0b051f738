' Stand-in for the Windows API Code Pack's taskbar part (Microsoft.WindowsAPICodePack.Taskbar; the Windows taskbar is a host part): keeps the last progress state and value set for each window.
Namespace Microsoft.WindowsAPICodePack.Taskbar

    Public Enum TaskbarProgressBarState
        NoProgress = 0
        Normal = 2
        Paused = 8
    End Enum

    Public Class TaskbarManager
        Private Shared ReadOnly one As New TaskbarManager
        Private ReadOnly states As New Dictionary(Of IntPtr, TaskbarProgressBarState)
        Private ReadOnly values As New Dictionary(Of IntPtr, Integer())

        Public Shared ReadOnly Property IsPlatformSupported As Boolean
            Get
                Return True
            End Get
        End Property

        Public Shared ReadOnly Property Instance As TaskbarManager
            Get
                Return one
            End Get
        End Property

        Public Sub SetProgressState(ByVal state As TaskbarProgressBarState, ByVal windowHandle As IntPtr)
            states(windowHandle) = state
        End Sub

        Public Sub SetProgressValue(ByVal currentValue As Integer, ByVal maximumValue As Integer, ByVal windowHandle As IntPtr)
            values(windowHandle) = {currentValue, maximumValue}
        End Sub
    End Class

End Namespace
