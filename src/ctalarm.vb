' Holds the serializable settings of one alarm, with a duplicate check between alarms and a
' shallow copy helper.
Imports System.Xml.Serialization

<Serializable()>
Public Class ctalarm
    Implements IComparer(Of ctalarm)

    Public enabled As Boolean
    Public name As String
    Public time As DateTime
    Public days() As String
    Public soundfromfile As Boolean
    Public recorded As Boolean
    Public asound As String
    Public loopsound As Boolean
    Public showmarquee As Boolean
    Public marqueetext As String
    Public marqueecolor As String
    Public snooze As Boolean
    Public snoozedur As Integer
    Public snoozing As Boolean
    Public newsnoozetime As DateTime
    Public volume As Integer
    Public snoozerep As Integer
    Public puzzle As Boolean
    Public puzzleimage As String
    ''' <summary>
    ''' Repeat and autovol default to on, and fadein to off, for new alarms.
    ''' </summary>
    Public repeat As Boolean = True
    Public tasks As List(Of taskstruct)
    Public tempidx As Integer
    Public autovol As Boolean = True
    Public fadein As Boolean = False

    ''' <summary>
    ''' Returns 1 when both alarms share enabled state, the same full DateTime (date included) and
    ''' at least one day string; otherwise it returns -1. It never returns 0, so it serves as a
    ''' duplicate test rather than a sort order. For example, two enabled alarms at the same time
    ''' with days {Mon} and {Mon, Tue} give 1.
    ''' </summary>
    Public Function Compare(x As ctalarm, y As ctalarm) As Integer Implements IComparer(Of ctalarm).Compare
        Dim dayfound As Boolean
        Dim isdup As Integer

        For Each sd As String In x.days
            If y.days.Contains(sd) Then
                dayfound = True
                Exit For
            End If
        Next

        If x.enabled = y.enabled And x.time = y.time And dayfound = True Then
            isdup = 1
        Else
            isdup = -1
        End If

        Return isdup
    End Function

    ''' <summary>
    ''' MemberwiseClone copies shallowly, so the copy shares the days array and tasks list with the
    ''' original.
    ''' </summary>
    Public Function Clone() As ctalarm
        Return CType(Me.MemberwiseClone, ctalarm)
    End Function

    Public Structure taskstruct
        Public name As String
        Public location As String
        Public type As String
    End Structure

End Class
