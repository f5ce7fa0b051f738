''' <summary>
''' Keeps the machine and the display awake while a countdown or an alarm runs.
''' </summary>
Public Class PowerManager

    Private Const ES_CONTINUOUS As UInteger = &H80000000UI
    Private Const ES_SYSTEM_REQUIRED As UInteger = &H1UI
    Private Const ES_DISPLAY_REQUIRED As UInteger = &H2UI

    Private Declare Function SetThreadExecutionState Lib "kernel32" (ByVal esFlags As UInteger) As UInteger

    ''' <summary>
    ''' Turns power saving off: neither sleep nor the display's power-off until PowerSaveOn.
    ''' </summary>
    Public Shared Sub PowerSaveOff()
        SetThreadExecutionState(ES_CONTINUOUS Or ES_SYSTEM_REQUIRED Or ES_DISPLAY_REQUIRED)
    End Sub

    ''' <summary>
    ''' Lets the system sleep and turn the display off again.
    ''' </summary>
    Public Shared Sub PowerSaveOn()
        SetThreadExecutionState(ES_CONTINUOUS)
    End Sub

End Class
