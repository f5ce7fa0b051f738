' Loads one tip per line from tips.txt, shows a random tip, and slides in the following tip each
' time the next button is pressed. Two labels take turns: l1 is the visible one and l2 waits just
' left of the panel. The timer moves them, then swaps their roles so the next press repeats the
' slide.
Imports System.IO

Public Class hints
    Private l1 As New Label

    Private l2 As New Label

    Private tiplist As New ArrayList

    Dim tip1 As Integer

    Dim cnt As Integer

    Private Sub hints_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        My.Settings.hints = chkstartup.Checked

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' A missing file, or an empty one (Next(0, 0) gives 0 and index 0 then fails), ends in
            ' the Catch, which closes the form.
            Dim tipfile As New StreamReader("tips.txt")

            While Not tipfile.EndOfStream

                tiplist.Add(tipfile.ReadLine)

            End While

            tipfile.Close()
            tipfile.Dispose()

            l1 = Label1
            l2 = Label2

            Timer1.Interval = 50

            Dim generate As New Random

            tip1 = generate.Next(0, tiplist.Count)

            With Label1

                .Location = New Point(0, 0)
                .Size = Panel1.ClientSize
                .Text = CStr(tiplist(tip1))

            End With

            Dim tip2 As Integer = tip1 + 1

            ' Wraps around: with 3 tips and tip1 = 2, tip2 becomes 0.
            If tip2 > tiplist.Count - 1 Then tip2 = 0

            With Label2

                .Size = Panel1.ClientSize
                .Location = New Point(0 - Label2.Width, 0)
                .Text = CStr(tiplist(tip2))

            End With

            ' From here on tip1 is the index of the tip in the waiting label.
            tip1 = tip2

            chkstartup.Checked = My.Settings.hints
        Catch ex As Exception
            chkstartup.Checked = My.Settings.hints
            Close()
        End Try
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ' Each 50 ms tick moves 50 pixels: the shown label first exits right, then the waiting one
        ' enters.
        If l1.Left < Panel1.ClientSize.Width Then

            l1.Left += 50

        Else

            l2.Left += 50

        End If

        ' The last step can overshoot past 0, so it is snapped back before stopping.
        If l2.Left > 0 Then

            l2.Left = 0
            Timer1.Stop()
            tip1 += 1

            If tip1 > tiplist.Count - 1 Then tip1 = 0

            l1.Text = CStr(tiplist(tip1))
            l1.Left = 0 - l1.Width

            ' The label that just left gets the next tip, is parked at minus its width, and
            ' becomes l2.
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

    Private Sub bttnclose_Click(sender As Object, e As EventArgs) Handles bttnclose.Click

        Me.Close()
        Me.Dispose()
    End Sub
End Class
