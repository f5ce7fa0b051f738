''' <summary>
''' Starts the countdown and hands each of its updates to the form's UI thread: the countdown's
''' Tick and TimesOut may come from another thread.
''' </summary>
Public Class CallBackThread

    Private form As Form
    Private startcallback As Action
    Private updatecallback As Action(Of Decimal, Decimal, Decimal, Boolean)

    Public Sub New(ByVal form As Form, ByVal startcallback As Action, ByVal updatecallback As Action(Of Decimal, Decimal, Decimal, Boolean))
        Me.form = form
        Me.startcallback = startcallback
        Me.updatecallback = updatecallback
    End Sub

    Public Sub Start()
        startcallback()
    End Sub

    ''' <summary>
    ''' Calls the update callback on the form's thread; done is True once, when time has run out.
    ''' </summary>
    Public Sub UpdateUI(ByVal hours As Decimal, ByVal minutes As Decimal, ByVal seconds As Decimal, ByVal done As Boolean)
        If form.InvokeRequired Then
            form.BeginInvoke(updatecallback, hours, minutes, seconds, done)
        Else
            updatecallback(hours, minutes, seconds, done)
        End If
    End Sub

End Class
