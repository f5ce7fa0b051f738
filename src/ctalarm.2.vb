''' <summary>
''' Class ctalarm.
''' </summary>
<Serializable()>
Public Class ctalarm
    Implements IComparer(Of ctalarm)

    ''' <summary>
    ''' Indicates whether this alarm is enabled.
    ''' </summary>
    ''' <value><c>true</c> if enabled; otherwise, <c>false</c>.</value>
    Public enabled As Boolean
    ''' <summary>
    ''' The name
    ''' </summary>
    Public name As String
    ''' <summary>
    ''' The time
    ''' </summary>
    Public time As DateTime
    ''' <summary>
    ''' The days
    ''' </summary>
    Public days() As String
    ''' <summary>
    ''' The soundfromfile
    ''' </summary>
    Public soundfromfile As Boolean
    ''' <summary>
    ''' The recorded
    ''' </summary>
    Public recorded As Boolean
    ''' <summary>
    ''' The asound
    ''' </summary>
    Public asound As String
    ''' <summary>
    ''' The loopsound
    ''' </summary>
    Public loopsound As Boolean
    ''' <summary>
    ''' The showmarquee
    ''' </summary>
    Public showmarquee As Boolean
    ''' <summary>
    ''' The marqueetext
    ''' </summary>
    Public marqueetext As String
    ''' <summary>
    ''' The marqueecolor
    ''' </summary>
    Public marqueecolor As String
    ''' <summary>
    ''' The snooze
    ''' </summary>
    Public snooze As Boolean
    ''' <summary>
    ''' The snoozedur
    ''' </summary>
    Public snoozedur As Integer
    ''' <summary>
    ''' The snoozing
    ''' </summary>
    Public snoozing As Boolean
    ''' <summary>
    ''' The newsnoozetime
    ''' </summary>
    Public newsnoozetime As DateTime
    ''' <summary>
    ''' The volume
    ''' </summary>
    Public volume As Integer
    ''' <summary>
    ''' The snooze reps
    ''' </summary>
    Public snoozerep As Integer
    ''' <summary>
    ''' The puzzle
    ''' </summary>
    Public puzzle As Boolean
    ''' <summary>
    ''' The puzzle image
    ''' </summary>
    Public puzzleimage As String
    ''' <summary>
    ''' The repeat
    ''' </summary>
    Public repeat As Boolean = True
    ''' <summary>
    ''' Structure taskstruct
    ''' </summary>
    Public Structure taskstruct
        ''' <summary>
        ''' The name
        ''' </summary>
        Public name As String
        ''' <summary>
        ''' The location
        ''' </summary>
        Public location As String
        ''' <summary>
        ''' The type
        ''' </summary>
        Public type As String
    End Structure
    ''' <summary>
    ''' The tasks
    ''' </summary>
    Public tasks As List(Of taskstruct)

    ''' <summary>
    ''' The tempidx
    ''' </summary>
    Public tempidx As Integer
    ''' <summary>
    ''' The automatic vol
    ''' </summary>
    Public autovol As Boolean = True
    ''' <summary>
    ''' The fade in
    ''' </summary>
    Public fadein As Boolean = False

    ''' <summary>
    ''' Compares the specified x.
    ''' </summary>
    ''' <param name="x">The x.</param>
    ''' <param name="y">The y.</param>
    ''' <returns>System.Int32.</returns>
    Public Function Compare(x As ctalarm, y As ctalarm) As Integer Implements IComparer(Of ctalarm).Compare
        ' Works as a match test: 1 when both alarms have the same enabled state, the same time and
        ' at least one common day, otherwise -1. Zero is never returned.
        Dim res As Boolean
        ' Both days arrays must be non-null; if either one is empty no day can match and the
        ' result is -1.
        For Each day As String In x.days
            If y.days.Contains(day) Then
                res = True
                Exit For
            End If
        Next
        ' DateTime equality compares the full value, so 07:00 today and 07:00 tomorrow count as
        ' different times, as do 07:00:00 and 07:00:30.
        If x.enabled = y.enabled And x.time = y.time And res = True Then
            Return 1
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Clones this instance.
    ''' </summary>
    ''' <returns>ctalarm.</returns>
    Public Function Clone() As ctalarm
        ' The copy is shallow: days and tasks still refer to the same array and list as the
        ' original, so changing an entry through one shows in the other.
        Return Me.MemberwiseClone
    End Function
End Class
''' <summary>
''' Class alist.
''' </summary>
Public Class alist
    ''' <summary>
    ''' The alarms
    ''' </summary>
    <Xml.Serialization.XmlElement(Type:=GetType(ctalarm))>
    Public alarms As List(Of ctalarm)

End Class
