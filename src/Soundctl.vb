' Controls the speaker output of the first Windows mixer device through winmm. It reads and sets
' the master volume as a percentage and reads or sets the mute switch. Each public get or set
' method opens mixer 0, finds the speakers destination line, asks for one control of a given type
' on that line, then reads or writes that control's single unsigned value and closes the mixer
' again. GetVolumeControl and GetVolumeControl2 turn a line and control type into a MIXERCONTROL
' whose dwControlID and lMaximum the callers use, and GetVolumeControl2 also reads the current
' value. No mixer handle outlives a single public call.
Imports System.Runtime.InteropServices
#Region "mixer"
Public Class Soundctl

    Public Declare Function mixerGetNumDevs Lib "winmm.dll" () As Long
    Private Declare Function mixerClose Lib "winmm.dll" (ByVal hmx As Int32) As Int32
    Private Declare Function mixerOpen Lib _
        "winmm.dll" (ByRef phmx As Int32, _
                    <MarshalAs(UnmanagedType.U4)> _
                  ByVal uMxId As Int32, _
                    ByVal dwCallback As Int32, _
                    ByVal dwInstance As Int32, _
                    ByVal fdwOpen As Int32) As Int32
    Private Declare Function mixerGetLineInfo _
        Lib "winmm.dll" Alias "mixerGetLineInfoA" (<MarshalAs(UnmanagedType.I4)> _
                   ByVal hmxobj As Int32, _
                   ByRef pmxl As MIXERLINE, _
                   ByVal fdwInfo As Int32) As Int32
    Private Declare Function mixerGetLineControls _
        Lib "winmm.dll" Alias "mixerGetLineControlsA" (<MarshalAs(UnmanagedType.I4)> _
                   ByVal hmxobj As Int32, _
                   ByRef pmxlc As MIXERLINECONTROLS, _
                   ByVal fdwControls As Int32) As Int32
    Private Declare Function mixerSetControlDetails _
          Lib "winmm.dll" (<MarshalAs(UnmanagedType.I4)> _
                     ByVal hmxobj As Int32, _
                     ByRef pmxcd As MIXERCONTROLDETAILS, _
                     ByVal fdwDetails As Int32) As Int32
    ''' <summary>
    ''' Managed layout of the control-details header: cbDetails and paDetails describe an unmanaged
    ''' buffer of per-channel items that the caller allocates and frees around the API call.
    ''' </summary>
    Private Structure MIXERCONTROLDETAILS
        Dim cbStruct As Int32
        Dim dwControlID As Int32
        Dim cChannels As Int32
        Dim item As Int32
        Dim cbDetails As Int32
        Dim paDetails As IntPtr
    End Structure

    ''' <summary>
    ''' One unsigned value per channel, the item type that paDetails points to for both the volume
    ''' and the mute controls here.
    ''' </summary>
    Private Structure MIXERCONTROLDETAILS_UNSIGNED
        Dim dwValue As Int32
    End Structure
    ''' <summary>
    ''' Request block for mixerGetLineControls: with the ONEBYTYPE flag, dwControl carries the
    ''' wanted control type, and pamxctrl must point to cbmxctrl bytes that receive one
    ''' MIXERCONTROL.
    ''' </summary>
    Private Structure MIXERLINECONTROLS
        Dim cbStruct As Int32
        Dim dwLineID As Int32
        Dim dwControl As Int32
        Dim cControls As Int32
        Dim cbmxctrl As Int32
        Dim pamxctrl As IntPtr
    End Structure

    ''' <summary>
    ''' These bind to the ANSI entry points by their own names; GetVolumeControl2 calls these, while
    ''' GetVolumeControl calls the aliased declarations above.
    ''' </summary>
    Private Declare Function mixerGetLineInfoA Lib "winmm.dll" (ByVal hmxobj As Int32, ByRef pmxl As MIXERLINE, ByVal fdwInfo As Int32) _
    As Int32
    Private Declare Function mixerGetLineControlsA Lib "winmm.dll" (ByVal hmxobj As Int32, ByRef pmxlc As MIXERLINECONTROLS, ByVal fdwControls As Int32) As Int32
    Private Declare Function mixerGetControlDetailsA Lib "winmm.dll" (ByVal hmxobj As Int32, ByRef pmxcd As MIXERCONTROLDETAILS, ByVal fdwDetails As Int32) As Int32

    Private Const MMSYSERR_NOERROR = 0
    Private Const MAXPNAMELEN = 32

    Private Const MIXER_LONG_NAME_CHARS = 64
    Private Const MIXER_SHORT_NAME_CHARS = 16

    ''' <summary>
    ''' Control type codes OR a class field with a units field and add an index, e.g. VOLUME is
    ''' (&amp;H50000000 Or &amp;H30000) + 1 = &amp;H50030001 and MUTE is (&amp;H20000000 Or
    ''' &amp;H10000) + 2 = &amp;H20010002.
    ''' </summary>
    Private Const MIXERCONTROL_CT_CLASS_FADER = &H50000000
    Private Const MIXERCONTROL_CT_UNITS_UNSIGNED = &H30000
    Private Const MIXERCONTROL_CT_UNITS_BOOLEAN = &H10000
    Private Const MIXERCONTROL_CT_CLASS_SWITCH = &H20000000

    Private Const MIXERLINE_COMPONENTTYPE_DST_FIRST = 0
    ''' <summary>
    ''' Destination component types count up from DST_FIRST, so the speakers line is selected with
    ''' the value 4.
    ''' </summary>
    Private Const MIXERLINE_COMPONENTTYPE_DST_SPEAKERS = (MIXERLINE_COMPONENTTYPE_DST_FIRST + 4)

    Private Const MIXERCONTROL_CONTROLTYPE_FADER = (MIXERCONTROL_CT_CLASS_FADER Or MIXERCONTROL_CT_UNITS_UNSIGNED)
    Private Const MIXERCONTROL_CONTROLTYPE_VOLUME = (MIXERCONTROL_CONTROLTYPE_FADER + 1)
    Private Const MIXER_GETLINEINFOF_COMPONENTTYPE = &H3
    Private Const MIXER_GETLINECONTROLSF_ONEBYTYPE = &H2
    Private Const MIXERCONTROL_CONTROLTYPE_BASS = (MIXERCONTROL_CONTROLTYPE_FADER + 2)
    Private Const MIXERCONTROL_CONTROLTYPE_TREBLE = (MIXERCONTROL_CONTROLTYPE_FADER + 3)
    Private Const MIXERCONTROL_CONTROLTYPE_EQUALIZER = _
        (MIXERCONTROL_CONTROLTYPE_FADER + 4)

    Private Const MIXERCONTROL_CONTROLTYPE_BOOLEAN = _
        (MIXERCONTROL_CT_CLASS_SWITCH Or MIXERCONTROL_CT_UNITS_BOOLEAN)
    Private Const MIXERCONTROL_CONTROLTYPE_MUTE = (MIXERCONTROL_CONTROLTYPE_BOOLEAN + 2)
    Private Const MIXER_GETCONTROLDETAILSF_VALUE As UInteger = &H0

    ''' <summary>
    ''' Returns the speaker volume as a share of 0 to 100 of the control's lMaximum; e.g. a raw
    ''' value of 32768 with lMaximum 65535 gives 3276800 / 65535, which becomes 50.
    ''' </summary>
    Public Function GetVolume() As Integer

        Dim lMixer As Int32
        Dim m_Volume As MIXERCONTROL = New MIXERCONTROL
        Dim CurrentVol As Int32

        mixerOpen(lMixer, 0, 0, 0, 0)
        Call GetVolumeControl2(lMixer, MIXERLINE_COMPONENTTYPE_DST_SPEAKERS, MIXERCONTROL_CONTROLTYPE_VOLUME, m_Volume, CurrentVol)
        ' The handle is only needed for the lookup and the read, so it is closed before the
        ' arithmetic.
        mixerClose(lMixer)
        Dim div As Int32 = m_Volume.lMaximum
        ' GetVolumeControl2 starts from a fresh MIXERCONTROL, so lMaximum stays 0 when no control
        ' was found, and 0 is returned instead of dividing by zero.
        If div = 0 Then Return 0
        Dim top As Int32 = CurrentVol * 100
        ' The / operator yields a Double, which is rounded when it is stored in the Int32.
        Dim result As Int32 = top / div
        Return result

    End Function

    ''' <summary>
    ''' Maps a 0 to 100 level onto the control's range by scaling lMaximum; e.g. Level 25 with
    ''' lMaximum 65535 gives 16383.75, which Convert.ToInt32 rounds to 16384.
    ''' </summary>
    Public Sub SetVolume(ByVal Level As Integer)

        Dim lMixer As Int32 = 0
        Dim m_Volume As MIXERCONTROL = New MIXERCONTROL
        Dim NewVolume As Integer = 0
        Dim ret As Int32

        ret = mixerOpen(lMixer, 0, 0, 0, 0)
        If (ret = 0) Then

            ' The write happens only when the volume control is found, but the handle is closed
            ' whenever the open succeeded.
            If GetVolumeControl(lMixer, MIXERLINE_COMPONENTTYPE_DST_SPEAKERS, MIXERCONTROL_CONTROLTYPE_VOLUME, m_Volume) Then
                NewVolume = Convert.ToInt32(m_Volume.lMaximum * (Level / 100))
                Call SetVolumeControl(lMixer, m_Volume, NewVolume)
            End If
            mixerClose(lMixer)

        End If


    End Sub
    ''' <summary>
    ''' Writes 1 to the speaker line's mute switch to mute it and 0 to unmute it, inside one open
    ''' and close of the mixer.
    ''' </summary>
    Public Sub SetSound(ByVal boolMute As Boolean)

        Dim lMixer As Int32 = 0
        Dim m_Volume As MIXERCONTROL = New MIXERCONTROL
        Dim NewVolume As Integer = 0
        Dim ret As Int32

        ret = mixerOpen(lMixer, 0, 0, 0, 0)
        If (ret = 0) Then

            GetVolumeControl(lMixer, MIXERLINE_COMPONENTTYPE_DST_SPEAKERS, MIXERCONTROL_CONTROLTYPE_MUTE, m_Volume)
            Dim btValue As Integer
            If boolMute = True Then
                btValue = 1
            Else
                btValue = 0
            End If
            Call SetVolumeControl(lMixer, m_Volume, btValue)
            mixerClose(lMixer)

        End If


    End Sub
    ''' <summary>
    ''' Looks up the line by component type to learn its dwLineID, then asks for the first control
    ''' of ctrlType on that line. The API writes that control into an unmanaged buffer, which is
    ''' copied into mxc. Returns False when either lookup fails.
    ''' </summary>
    Private Function GetVolumeControl(ByVal hmixer As Int32, _
                                     ByVal componentType As Integer, _
                                     ByVal ctrlType As Int32, _
                                     ByRef mxc As MIXERCONTROL) As Boolean

        Dim mxlc As MIXERLINECONTROLS = New MIXERLINECONTROLS
        Dim mxl As MIXERLINE = New MIXERLINE
        Dim hr As Int32

        ' cbStruct must hold the marshalled size so the API can tell which structure layout it is
        ' filling.
        mxl.cbStruct = Marshal.SizeOf(mxl)
        mxl.dwComponentType = componentType

        hr = mixerGetLineInfo(hmixer, _
                              mxl, _
                              MIXER_GETLINEINFOF_COMPONENTTYPE)

        If (hr = MMSYSERR_NOERROR) Then
            mxlc.cbStruct = Marshal.SizeOf(mxlc)
            mxlc.dwLineID = mxl.dwLineID

            mxlc.dwControl = ctrlType
            mxlc.cControls = 1
            mxlc.cbmxctrl = Marshal.SizeOf(mxc)

            ' The API fills this unmanaged block, not mxc itself; each path that allocates it
            ' frees it before returning.
            Dim pmxctrl As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(mxc))

            mxlc.pamxctrl = pmxctrl

            mxc.cbStruct = Marshal.SizeOf(mxc)

            hr = mixerGetLineControls(hmixer, _
                                      mxlc, _
                                      MIXER_GETLINECONTROLSF_ONEBYTYPE)


            If (hr = MMSYSERR_NOERROR) Then

                ' Copies the native control description, including dwControlID and lMaximum, back
                ' into the caller's ByRef structure.
                mxc = CType(Marshal.PtrToStructure(mxlc.pamxctrl, GetType(MIXERCONTROL)), MIXERCONTROL)

                Marshal.FreeHGlobal(pmxctrl)
                Return True
            Else

                Marshal.FreeHGlobal(pmxctrl)
                Return False
            End If

        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Writes one unsigned value to the control named by mxc.dwControlID. The value is marshalled
    ''' into a temporary unmanaged block that paDetails points to, with cChannels 1 so a single
    ''' value is passed. Returns whether the API reported no error.
    ''' </summary>
    Private Function SetVolumeControl(ByVal hmixer As Int32, _
                                  ByVal mxc As MIXERCONTROL, _
                                  ByVal volume As Integer) As Boolean


        Dim mxcd As MIXERCONTROLDETAILS = New MIXERCONTROLDETAILS
        Dim vol As MIXERCONTROLDETAILS_UNSIGNED = New MIXERCONTROLDETAILS_UNSIGNED
        Dim hr As Int32 = 0
        Dim ptrVolume As IntPtr = New IntPtr

        mxcd.item = 0
        mxcd.dwControlID = mxc.dwControlID
        mxcd.cbStruct = Marshal.SizeOf(mxcd)
        mxcd.cbDetails = Marshal.SizeOf(vol)

        ptrVolume = Marshal.AllocHGlobal(Marshal.SizeOf(vol))

        mxcd.paDetails = ptrVolume
        mxcd.cChannels = 1
        vol.dwValue = volume

        ' fDeleteOld is False because the newly allocated block holds no earlier structure to
        ' release.
        Marshal.StructureToPtr(vol, ptrVolume, False)

        hr = mixerSetControlDetails(hmixer, mxcd, MIXER_GETCONTROLDETAILSF_VALUE)

        ' Freed right after the call and before hr is checked, so the buffer is released on both
        ' success and failure.
        Marshal.FreeHGlobal(ptrVolume)

        If hr = MMSYSERR_NOERROR Then
            Return True
        Else
            Return False
        End If


    End Function

    ''' <summary>
    ''' Managed mirror of the API's control description: inline strings of 16 and 64 characters,
    ''' then the lMinimum and lMaximum range that the volume scaling uses, then an inline array of
    ''' 11 Int32 values.
    ''' </summary>
    Private Structure MIXERCONTROL
        Dim cbStruct As Int32
        Dim dwControlID As Int32
        Dim dwControlType As Int32
        Dim fdwControl As Int32
        Dim cMultipleItems As Int32
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=MIXER_SHORT_NAME_CHARS)> _
         Dim szShortName As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=MIXER_LONG_NAME_CHARS)> _
        Dim szName As String
        Dim lMinimum As Int32
        Dim lMaximum As Int32
        <MarshalAs(UnmanagedType.ByValArray, ArraySubType:=UnmanagedType.AsAny, sizeconst:=11)> _
        Dim reserved() As Int32
    End Structure
    ''' <summary>
    ''' Line description filled by mixerGetLineInfo; besides cbStruct, this class sets only
    ''' dwComponentType as input and reads only dwLineID as output.
    ''' </summary>
    Private Structure MIXERLINE
        Dim cbStruct As Int32
        Dim dwDestination As Int32
        Dim dwSource As Int32
        Dim dwLineID As Int32
        Dim fdwLine As Int32
        Dim dwUser As Int32
        Dim dwComponentType As Int32
        Dim cChannels As Int32
        Dim cConnections As Int32
        Dim cControls As Int32
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=MIXER_SHORT_NAME_CHARS)> _
        Dim szShortName As String
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=MIXER_LONG_NAME_CHARS)> _
        Dim szName As String
        Dim dwType As Int32
        Dim dwDeviceID As Int32
        Dim wMid As Int32
        Dim wPid As Int32
        Dim vDriverVersion As Int32
        <MarshalAs(UnmanagedType.ByValTStr, sizeconst:=MAXPNAMELEN)> _
        Dim szPname As String
    End Structure
    ''' <summary>
    ''' Opens the mixer, finds the speakers' mute control and writes the Boolean converted with
    ''' CInt; the handle is closed whenever the open succeeded.
    ''' </summary>
    Public Sub SetMute(ByVal boolMute As Boolean)


        Dim hMixer As Int32
        Dim ctlVol As New MIXERCONTROL
        Dim ctrlType As Integer = MIXERCONTROL_CONTROLTYPE_MUTE

        If mixerOpen(hMixer, 0, 0, 0, 0) = MMSYSERR_NOERROR Then

            If GetVolumeControl(hMixer, MIXERLINE_COMPONENTTYPE_DST_SPEAKERS, ctrlType, ctlVol) Then
                SetVolumeControl(hMixer, ctlVol, CInt(boolMute))
            End If
            mixerClose(hMixer)
        End If


    End Sub
    ''' <summary>
    ''' Reads the mute switch through GetVolumeControl2; CBool turns any nonzero value into True.
    ''' </summary>
    Public Function GetMute() As Boolean
        Dim hMixer As Int32
        Dim ctlVol As New MIXERCONTROL
        Dim CurrentVol As Int32

        mixerOpen(hMixer, 0, 0, 0, 0)
        Call GetVolumeControl2(hMixer, MIXERLINE_COMPONENTTYPE_DST_SPEAKERS, MIXERCONTROL_CONTROLTYPE_MUTE, ctlVol, CurrentVol)
        mixerClose(hMixer)
        Return CBool(CurrentVol)

    End Function
    ''' <summary>
    ''' Looks up a control as GetVolumeControl does, then reads its current value with
    ''' mixerGetControlDetailsA into vCurrentVol. mxc is reset and vCurrentVol set to -1 first, so
    ''' after any failure the caller sees a zeroed control and -1. The function's return variable
    ''' also acts as a success flag between the two steps.
    ''' </summary>
    Private Shared Function GetVolumeControl2(ByVal hmixer As Int32, _
                                     ByVal componentType As Integer, _
                                     ByVal ctrlType As Int32, _
                                     ByRef mxc As MIXERCONTROL, _
                                     ByRef vCurrentVol As Int32) As Boolean

        Dim mxlc As MIXERLINECONTROLS = New MIXERLINECONTROLS
        Dim mxl As MIXERLINE = New MIXERLINE
        Dim mxcd As MIXERCONTROLDETAILS = New MIXERCONTROLDETAILS
        Dim mxcdU As MIXERCONTROLDETAILS_UNSIGNED = New MIXERCONTROLDETAILS_UNSIGNED
        mxc = New MIXERCONTROL
        Dim lRtn As Int32
        vCurrentVol = -1

        mxl.cbStruct = Marshal.SizeOf(mxl)
        mxl.dwComponentType = componentType


        ' Uses the ANSI-named declarations, which take the same structures as the aliased ones.
        lRtn = mixerGetLineInfoA(hmixer, _
                                 mxl, _
                                 MIXER_GETLINEINFOF_COMPONENTTYPE)

        If (lRtn = MMSYSERR_NOERROR) Then
            ' Allocate memory for MIXERCONTROL structure

            Dim cbStruct As Int32 = 152 '152 = Marshal.SizeOf(mxc)

            Dim cbStruct2 As Int32 = Marshal.SizeOf(GetType(MIXERCONTROL)) '152 = Marshal.SizeOf(mxc)

            ' Allocate memory for the MIXERLINECONTROLS structure
            mxlc.pamxctrl = Marshal.AllocCoTaskMem(cbStruct)

            ' Fill MIXERLINECONTROLS structure 
            mxlc.cbStruct = Marshal.SizeOf(mxlc)
            mxlc.dwLineID = mxl.dwLineID
            mxlc.dwControl = ctrlType
            mxlc.cControls = 1
            mxlc.cbmxctrl = cbStruct

            ' Fill MIXERCONTROL SRUCTURE
            mxc.cbStruct = cbStruct

            'Get volume control value
            lRtn = mixerGetLineControlsA(hmixer, mxlc, MIXER_GETLINECONTROLSF_ONEBYTYPE)

            ' If succeeded, copy the control value.
            If (lRtn = MMSYSERR_NOERROR) Then
                ' Return True to the calling procedure 
                GetVolumeControl2 = True

                ' Copied out before the buffer is freed below, because the PtrToStructure source
                ' is that buffer.
                mxc = CType(Marshal.PtrToStructure(mxlc.pamxctrl, GetType(MIXERCONTROL)), MIXERCONTROL)
            Else
                GetVolumeControl2 = False

            End If
            ' Freed whether or not the lookup succeeded; after a failure the flag is False and the
            ' method stops before the value is read.
            Marshal.FreeCoTaskMem(mxlc.pamxctrl)
            If Not GetVolumeControl2 Then Return False
            Dim myDetailsSize As Int32 = Marshal.SizeOf(GetType(MIXERCONTROLDETAILS))
            Dim myUnsignedSize As Int32 = Marshal.SizeOf(GetType(MIXERCONTROLDETAILS_UNSIGNED))

            mxcd.cbStruct = myDetailsSize
            mxcd.dwControlID = mxc.dwControlID
            ' Room for the single channel's MIXERCONTROLDETAILS_UNSIGNED; cbDetails tells the API
            ' the size of each item.
            mxcd.paDetails = Marshal.AllocCoTaskMem(myUnsignedSize)
            mxcd.cChannels = 1
            mxcd.item = 0
            mxcd.cbDetails = myUnsignedSize

            lRtn = mixerGetControlDetailsA(hmixer, mxcd, MIXER_GETCONTROLDETAILSF_VALUE)
            If (lRtn = MMSYSERR_NOERROR) Then
                ' The API wrote the current value into the unmanaged item, so it is marshalled
                ' back before the block is freed.
                mxcdU = CType(Marshal.PtrToStructure(mxcd.paDetails, GetType(MIXERCONTROLDETAILS_UNSIGNED)), MIXERCONTROLDETAILS_UNSIGNED)

                vCurrentVol = mxcdU.dwValue
            Else
                GetVolumeControl2 = False
            End If
            Marshal.FreeCoTaskMem(mxcd.paDetails)

            Return GetVolumeControl2

        Else
            ' The line lookup failed, so mxc stays zeroed and vCurrentVol stays -1.
            GetVolumeControl2 = False
        End If

    End Function

End Class
#End Region
