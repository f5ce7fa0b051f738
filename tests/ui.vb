''' <summary>
''' Drives the program's forms as a user would: answers the modal dialogs a job opens, and lets
''' the message loop run while the program's timers work.
''' </summary>
Public Module ui

    ''' <summary>
    ''' The program's default instances (the forms reached as ctimermain, options ... in its code).
    ''' </summary>
    Public ReadOnly Property forms As Object
        Get
            Return Global.cooltimer.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' Runs job; every modal dialog it opens is read (caption and texts) and closed by clicking
    ''' the button whose text is button, else by Close. Returns what the dialogs said.
    ''' </summary>
    Public Function answer(ByVal job As Action, Optional ByVal button As String = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If f.Modal AndAlso f.Visible Then
                                       seen.Add(f.Text & ": " & texts(f))
                                       Dim b As Button = find(f, button)
                                       If b IsNot Nothing Then b.PerformClick() Else f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            job()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>Lets the message loop run for ms milliseconds.</summary>
    Public Sub pump(ByVal ms As Integer)
        Dim w As Stopwatch = Stopwatch.StartNew
        While w.ElapsedMilliseconds < ms
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Private Function texts(ByVal c As Control) As String
        Dim s As String = ""
        For Each ch As Control In c.Controls
            If TypeOf ch Is Label Then s &= ch.Text & " "
            s &= texts(ch)
        Next
        Return s
    End Function

    Private Function find(ByVal c As Control, ByVal text As String) As Button
        If text Is Nothing Then Return Nothing
        For Each ch As Control In c.Controls
            If TypeOf ch Is Button AndAlso ch.Text.Replace("&", "") = text Then Return ch
            Dim b As Button = find(ch, text)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

End Module
