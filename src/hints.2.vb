''' <summary>
''' Shows tips read from tips.txt, one line per tip, starting at a random one. Clicking Next starts
''' a timer that slides the current label out to the right and the next one in from the left.
''' Afterwards the two labels swap roles, and the one that left is loaded with the following tip.
''' Any failure during loading closes the form. The startup checkbox is saved to My.Settings on
''' close.
''' </summary>
Public Class hints
    Dim l1 As Label = New Label
    Dim l2 As Label = New Label
    Dim tiplist As New ArrayList
    Dim tip1 As Integer
    Dim cnt As Integer

    Private Sub hints_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.hints = chkstartup.Checked
    End Sub

    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            Dim tips As New IO.StreamReader("tips.txt")
            Dim i As Integer
            ' An empty file makes r.Next(0, 0) return 0. Then tiplist(0) throws, and the Catch
            ' closes the form.
            Do While (tips.EndOfStream = False)
                tiplist.Add(tips.ReadLine())
            Loop
            tips.Close()
            tips.Dispose()
            l1 = Label1 : l2 = Label2
            Timer1.Interval = 50
            Dim r As New Random
            ' The upper bound is exclusive, so the first tip is 0 to Count minus 1; with 5 tips, 0
            ' to 4.
            tip1 = r.Next(0, tiplist.Count)

            With Label1
                .Location = New Point(0, 0)
                .Size = Panel1.ClientSize
                .Text = tiplist(tip1)
            End With

            ' The index wraps to the start, so with 5 tips and tip1 at 4 the next one is 0.
            i = tip1 + 1
            If i > tiplist.Count - 1 Then i = 0

            With Label2
                .Size = Panel1.ClientSize
                ' Label2 waits just left of the panel, ready to slide in.
                .Location = New Point(-Label2.Width, 0)
                .Text = tiplist(i)
            End With
            tip1 = i

            chkstartup.Checked = My.Settings.hints
        Catch ex As Exception
            Me.Close()
        End Try
    End Sub


    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' Each 50 ms tick moves a label 50 px. In a 300 px panel the outgoing label needs 6 ticks
        ' to leave. The incoming one then goes from -300 to 50 in 7 more ticks, where it is
        ' snapped back to 0.
        If l1.Left < Panel1.ClientSize.Width Then
            l1.Left += 50
        Else
            l2.Left += 50
        End If
        If l2.Left > 0 Then
            l2.Left = 0
            Timer1.Stop()
            ' The label that slid out gets the next tip and is parked off the left edge, then the
            ' two roles swap.
            tip1 += 1
            If tip1 > tiplist.Count - 1 Then tip1 = 0
            l1.Text = tiplist(tip1)
            l1.Left = -l1.Width
            If l1 Is Label1 Then
                l1 = Label2
            Else
                l1 = Label1
            End If

            If l2 Is Label2 Then
                l2 = Label1
            Else
                l2 = Label2
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles bttnnext.Click
        Timer1.Start()
    End Sub

    Private Sub bttnclose_Click(sender As System.Object, e As System.EventArgs) Handles bttnclose.Click
        Me.Close()
        Me.Dispose()
    End Sub
End Class
