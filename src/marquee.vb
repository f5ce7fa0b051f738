''' <summary>
''' A form that scrolls a label leftward across a panel by 5 pixels per timer tick, starting at
''' mid-panel. When it is owned by ctimermain, its text and colour come from saved settings in
''' countdown mode and from ctimermain's fields otherwise. On close it restores the owner's TopMost,
''' forcing it on while fullscreen is visible.
''' </summary>
Public Class marquee

    Public mtext As String
    Public mclr As Color

    Private Sub marquee_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        If Me.Owner Is ctimermain Then

            If Not fullscreen.Visible Then
                ctimermain.TopMost = My.Settings.ontop
            Else
                ctimermain.TopMost = True
            End If

        End If


        MyBase.Dispose()

    End Sub

    Private Sub tmrscroll_Elapsed(sender As Object, e As Timers.ElapsedEventArgs) Handles tmrscroll.Elapsed

        ' The label wraps only once it is entirely off the left edge. For example, with a 400-wide
        ' panel and the right edge at 0, Left becomes 400 and then 395 after the step.
        If Label1.Right <= 0 Then
            Label1.Left = Panel1.Width
        End If

        Label1.Left -= 5
    End Sub

    Private Sub marquee_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label1.Left = CInt(Panel1.Width / 2)

        If Me.Owner Is ctimermain Then

            Select Case My.Settings.mode
                Case "countdown"

                    Label1.ForeColor = My.Settings.marqueeclr
                    Label1.Text = My.Settings.marqueemsg

                Case Else

                    With ctimermain
                        Label1.ForeColor = .marqclr
                        Label1.Text = .marqtext
                    End With

            End Select

        End If

    End Sub
End Class
