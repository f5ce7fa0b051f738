Module Module1
    Private Structure FILETIME
        Dim dwLowDateTime As Integer
        Dim dwHighDateTime As Integer
    End Structure
    'API MAGIC! BIG BAD WOLF CRASH! NOTHING CAN EXPLAIN THIS SECTION OF CODE, IT'S JUST COOL!
    Const WAIT_ABANDONED As Int64 = &H80
    Const WAIT_ABANDONED_0 As Int64 = &H80
    Const WAIT_FAILED As Int64 = -1
    Const WAIT_IO_COMPLETION As Int64 = &HC0
    Const WAIT_OBJECT_0 As Int64 = 0
    Const WAIT_OBJECT_1 As Int64 = 1
    Const WAIT_TIMEOUT As Int64 = &H102
    Const INFINITE As Integer = &HFFFFFFFF                        '  Infinite timeout
    Const ERROR_ALREADY_EXISTS As Int64 = 183
    Const QS_HOTKEY As Int64 = &H80
    Const QS_KEY As Int64 = &H1
    Const QS_MOUSEBUTTON As Int64 = &H4
    Const QS_MOUSEMOVE As Int64 = &H2
    Const QS_PAINT As Int64 = &H20
    Const QS_POSTMESSAGE As Int64 = &H8
    Const QS_SENDMESSAGE As Int64 = &H40
    Const QS_TIMER As Int64 = &H10
    Const QS_MOUSE As Int64 = (QS_MOUSEMOVE Or QS_MOUSEBUTTON)
    Const QS_INPUT As Int64 = (QS_MOUSE Or QS_KEY)
    Const QS_ALLEVENTS As Int64 = (QS_INPUT Or QS_POSTMESSAGE Or QS_TIMER Or QS_PAINT Or QS_HOTKEY)
    Const QS_ALLINPUT As Int64 = (QS_SENDMESSAGE Or QS_PAINT Or QS_TIMER Or QS_POSTMESSAGE Or QS_MOUSEBUTTON Or QS_MOUSEMOVE Or QS_HOTKEY Or QS_KEY)
    Private Declare Function CreateWaitableTimer Lib "kernel32" Alias "CreateWaitableTimerA" (ByVal lpSemaphoreAttributes As Int64, ByVal bManualReset As Int64, ByVal lpName As String) As Int64
    Private Declare Function OpenWaitableTimer Lib "kernel32" Alias "OpenWaitableTimerA" (ByVal dwDesiredAccess As Int64, ByVal bInheritHandle As Int64, ByVal lpName As String) As Int64
    Private Declare Function SetWaitableTimer Lib "kernel32" (ByVal hTimer As Int64, ByRef lpDueTime As FILETIME, ByVal lPeriod As Int64, ByVal pfnCompletionRoutine As Int64, ByVal lpArgToCompletionRoutine As Int64, ByVal fResume As Int64) As Int64
    Private Declare Function CancelWaitableTimer Lib "kernel32" (ByVal hTimer As Int64) As Int64
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Int64) As Int64
    Private Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Int64, ByVal dwMilliseconds As Int64) As Int64
    Private Declare Function MsgWaitForMultipleObjects Lib "user32" (ByVal nCount As Int64, ByRef pHandles As Int64, ByVal fWaitAll As Int64, ByVal dwMilliseconds As Int64, ByVal dwWakeMask As Int64) As Int64
    ''' <summary>
    ''' Blocks for lNumberOfSeconds while still pumping window messages, so the interface keeps
    ''' responding. It returns only once the timer is signalled.
    ''' </summary>
    Public Sub Wait(ByVal lNumberOfSeconds As Int64)                                    'Make to a ten thousandth of a second
        Dim dReturn As Int64
        Dim lpSemaphoreAttributes As Int64 = 0
        Dim bManualReset As Int64 = &HFFFFFFFF
        Dim bInheritHandle As Int64 = 0
        Dim defFileTime As FILETIME
        Dim tmpVal1 As Double, tmpVal2 As Double
        Dim twoPower32 As Double = 256.0# * 256.0# * 256.0# * 256.0#
        Dim ftime As FILETIME
        Dim lName As String = System.Windows.Forms.Application.ProductName & "Timer" & System.Guid.NewGuid().ToString("N")         'Make this unique in case the program crashes and the Timer is still active.
        Dim lTimerHandle As Int64 = CreateWaitableTimer(lpSemaphoreAttributes, bManualReset, lName)
        ' Only a newly created timer gets this first setting. When the name already exists, the
        ' call opens that timer instead.
        If (Err.LastDllError <> ERROR_ALREADY_EXISTS) Then
            ' Because the timer hasn't been created yet, set an infinite timer, it will be used to initialize subsequent attempts, with our final timer value
            defFileTime.dwLowDateTime = -1              ' min time is -1
            defFileTime.dwHighDateTime = -1             ' lets be very lazy
            dReturn = SetWaitableTimer(lTimerHandle, defFileTime, 0, 0, 0, 0)
        End If
        twoPower32 = 256.0# * 256.0# * 256.0# * 256.0#
        ' Converts seconds to 100-nanosecond units. For example, 5 seconds gives 5 * 1000 * 10000
        ' = 50,000,000.
        tmpVal1 = CDbl(lNumberOfSeconds) * 1000 * 10000
        ' The count is negated and split into high and low 32-bit halves, because a negative due
        ' time is relative to now. For 5 seconds, the high half is -1 and the low half is
        ' -50,000,000.
        ftime.dwHighDateTime = -CLng(tmpVal1 / twoPower32) - 1
        tmpVal2 = -twoPower32 * (tmpVal1 / twoPower32 - Fix(tmpVal1 / twoPower32))
        ' CLng rounds rather than truncates, so the low half can fall below the signed 32-bit
        ' range. Adding 2^32 and taking one from the high half keeps the combined value.
        If tmpVal2 < &H80000000 Then
            tmpVal2 = twoPower32 + tmpVal2
            ftime.dwHighDateTime = ftime.dwHighDateTime + 1
        End If
        ftime.dwLowDateTime = tmpVal2
        dReturn = SetWaitableTimer(lTimerHandle, ftime, 0, 0, 0, 0) 'Keep doing DoEvents while the timer expires
        Do
            ' Any input wakes the wait so DoEvents can handle it. The loop ends only on
            ' WAIT_OBJECT_0, meaning the timer fired.
            dReturn = MsgWaitForMultipleObjects(1, lTimerHandle, 0, INFINITE, QS_ALLINPUT)
            System.Windows.Forms.Application.DoEvents()
        Loop While (dReturn <> WAIT_OBJECT_0)
        CloseHandle(lTimerHandle)                   'We are done with the Timer, close the handle to it
    End Sub
End Module
