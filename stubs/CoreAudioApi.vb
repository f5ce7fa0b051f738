' Stand-in for the CoreAudioApi library (the sound device): one output endpoint per process whose volume and mute hold what was set.
Namespace CoreAudioApi

    Public Enum EDataFlow
        eRender = 0
    End Enum

    Public Enum ERole
        eMultimedia = 1
    End Enum

    Public Delegate Sub AudioEndpointVolumeNotificationDelegate(ByVal data As AudioVolumeNotificationData)

    Public Class AudioVolumeNotificationData
        Public Sub New(ByVal masterVolume As Single)
            Me.MasterVolume = masterVolume
        End Sub

        Public ReadOnly Property MasterVolume As Single
    End Class

    Public Class AudioEndpointVolume
        Public Property Mute As Boolean

        ''' <summary>
        ''' The level from 0 to 1.
        ''' </summary>
        Public Property MasterVolumeLevelScalar As Single = 1
    End Class

    Public Class MMDevice
        Private Shared ReadOnly endpoint As New AudioEndpointVolume

        Public ReadOnly Property AudioEndpointVolume As AudioEndpointVolume
            Get
                Return endpoint
            End Get
        End Property
    End Class

    Public Class MMDeviceEnumerator
        Public Function GetDefaultAudioEndpoint(ByVal dataFlow As EDataFlow, ByVal role As ERole) As MMDevice
            Return New MMDevice
        End Function
    End Class

End Namespace
