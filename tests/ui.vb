Imports System.Reflection

''' <summary>
''' Drives the program's forms as a user would: answers the modal dialogs a job opens, raises the
''' events of controls, and lets the message loop run while the program's timers work.
''' </summary>
Public Module ui

    ''' <summary>
    ''' The program's default instances (the forms reached as ctimermain, options ... in its code).
    ''' </summary>
    Friend ReadOnly Property forms As Global.cooltimer.My.MyProject.MyForms
        Get
            Return Global.cooltimer.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>The main window the user sees (the default instance).</summary>
    Public ReadOnly Property main As ctimermain
        Get
            Return forms.ctimermain
        End Get
    End Property

    ''' <summary>The program's settings (My.Settings).</summary>
    Friend ReadOnly Property settings As Global.cooltimer.My.MySettings
        Get
            Return Global.cooltimer.My.MySettings.Default
        End Get
    End Property

    ''' <summary>The main window, shown first (the dialogs its start opens closed) when it is hidden.</summary>
    Public Function showmain() As ctimermain
        Dim m As ctimermain = main
        If Not m.Visible Then answer(Sub() m.Show())
        Return m
    End Function

    ''' <summary>Sets the countdown time of m as a user sets its three number boxes.</summary>
    Public Sub settime(ByVal m As ctimermain, ByVal h As Integer, ByVal mi As Integer, ByVal s As Integer)
        m.ctudhour.Value = h
        m.ctudmin.Value = mi
        m.ctudsec.Value = s
    End Sub

    ''' <summary>
    ''' Runs job; every modal dialog it opens is read (caption and label texts), given text in its
    ''' text box when text is given, and closed by clicking the button whose text is button, else
    ''' by Close. Returns what the dialogs said.
    ''' </summary>
    Public Function answer(ByVal job As Action, Optional ByVal button As String = Nothing, Optional ByVal text As String = Nothing) As List(Of String)
        Return ondialogs(job, Sub(f, said)
                                  said.Add(f.Text & ": " & texts(f))
                                  If text IsNot Nothing Then allcontrols(f).OfType(Of TextBox).First.Text = text
                                  Dim b As Button = findbutton(f, button)
                                  If b IsNot Nothing Then b.PerformClick() Else f.Close()
                              End Sub)
    End Function

    ''' <summary>
    ''' Runs job; the modal dialogs it opens get steps in turn (each run from the message loop, so a
    ''' step may open further dialogs); a dialog beyond the steps, or whose step threw, is closed.
    ''' Returns what the dialogs said (caption, a message box's own text and label texts), leaving
    ''' out the one the first step answers, and "threw ..." for a step that threw.
    ''' </summary>
    Public Function drive(ByVal job As Action, ByVal ParamArray steps() As Action(Of Form)) As List(Of String)
        Dim n As Integer
        Return ondialogs(job, Sub(f, said)
                                  n += 1
                                  Dim m As String = messagetext(f)
                                  If n > 1 OrElse steps.Length = 0 Then said.Add(f.Text & ": " & If(m Is Nothing, "", m & " ") & texts(f))
                                  If n > steps.Length Then f.Close() Else steps(n - 1)(f)
                              End Sub)
    End Function

    ''' <summary>
    ''' Runs job; each modal dialog it opens is handed to handle (with the list of what the dialogs
    ''' said) once each time it shows, from the message loop; one whose handle threw is closed and
    ''' listed as "threw ...". Returns the list.
    ''' </summary>
    Private Function ondialogs(ByVal job As Action, ByVal handle As Action(Of Form, List(Of String))) As List(Of String)
        Dim said As New List(Of String)
        Dim handled As New List(Of Form)
        Dim t As New Timer With {.Interval = 150}
        AddHandler t.Tick, Sub()
                               handled.RemoveAll(Function(f) Not f.Visible)
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                   If f.Modal AndAlso f.Visible AndAlso Not handled.Contains(f) Then
                                       handled.Add(f)
                                       f.BeginInvoke(Sub()
                                                         Try
                                                             handle(f, said)
                                                         Catch ex As Exception
                                                             said.Add("threw " & ex.ToString)
                                                             f.Close()
                                                         End Try
                                                         ' A dialog shown again before the next tick is a new one.
                                                         If Not f.Visible OrElse f.DialogResult <> DialogResult.None Then handled.Remove(f)
                                                     End Sub)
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
        Return said
    End Function

    ''' <summary>Answers a file dialog: types file as the file name and clicks Open.</summary>
    Public Sub choosefile(ByVal f As Form, ByVal file As String)
        allcontrols(f).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        press(f, "Open")
    End Sub

    ''' <summary>Clicks the button of f whose text (without its &amp;) is text.</summary>
    Public Sub press(ByVal f As Form, ByVal text As String)
        findbutton(f, text).PerformClick()
    End Sub

    ''' <summary>A message box's own text (Mono draws it without a Label); Nothing for other forms.</summary>
    Public Function messagetext(ByVal f As Form) As String
        Dim m As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(m Is Nothing, Nothing, m.GetValue(f))
    End Function

    ''' <summary>
    ''' Raises an event as the message loop does: calls target's non-public method name (its On...
    ''' method, or its handler) with args.
    ''' </summary>
    Public Sub raise(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object)
        target.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, args.Select(Function(a) a.GetType).ToArray, Nothing).Invoke(target, args)
    End Sub

    ''' <summary>Lets the message loop run for ms milliseconds.</summary>
    Public Sub pump(ByVal ms As Integer)
        Dim w As Stopwatch = Stopwatch.StartNew
        While w.ElapsedMilliseconds < ms
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Lets the message loop run until done holds, for at most ms milliseconds; returns done.</summary>
    Public Function waitfor(ByVal done As Func(Of Boolean), ByVal ms As Integer) As Boolean
        Dim w As Stopwatch = Stopwatch.StartNew
        While Not done() AndAlso w.ElapsedMilliseconds < ms
            pump(50)
        End While
        Return done()
    End Function

    ''' <summary>
    ''' Drags the piece named name with the mouse and drops it on the grid's cell col, row (-1, -1:
    ''' outside the grid), through the puzzle's own mouse handlers.
    ''' </summary>
    Public Sub drag(ByVal p As puzzle, ByVal name As String, ByVal col As Integer, ByVal row As Integer)
        Dim piece As Control = p.Controls.Find(name, True)(0)
        raise(piece, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
        Dim ws() As Integer = p.table.GetColumnWidths, hs() As Integer = p.table.GetRowHeights
        If col < 0 Then
            Cursor.Position = p.PointToScreen(Point.Empty)
        Else
            Cursor.Position = p.table.PointToScreen(New Point(ws.Take(col).Sum + ws(col) \ 2, hs.Take(row).Sum + hs(row) \ 2))
        End If
        raise(piece, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0))
    End Sub

    ''' <summary>The controls on c, and those on them, in order.</summary>
    Private Function allcontrols(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(allcontrols(x)))
    End Function

    Private Function texts(ByVal c As Control) As String
        Return String.Concat(allcontrols(c).OfType(Of Label).Select(Function(l) l.Text & " "))
    End Function

    Private Function findbutton(ByVal c As Control, ByVal text As String) As Button
        If text Is Nothing Then Return Nothing
        Return allcontrols(c).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = text)
    End Function

End Module
