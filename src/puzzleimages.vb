''' <summary>
''' Lets the user pick a puzzle image and stores the checked radio button's Name in the shared
''' createalarm.pimg, or "random" when none is checked. On show, that stored value re-checks the
''' matching button or the random box. Load adds a mouse-click handler to each radio button, and
''' unchecking random restores the stored button, falling back to pturtle.
''' </summary>
Public Class puzzleimages

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        ' Each unchecked button before the checked one resets pimg to "random". Exit For then
        ' keeps the checked button's Name. With nothing checked, pimg ends as "random".
        For Each ctl As RadioButton In GroupBox1.Controls
            If ctl.Checked Then
                createalarm.pimg = ctl.Name
                Exit For
            Else
                createalarm.pimg = "random"
            End If
        Next
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.visualpharm.com")
        Catch ex As Exception
            MsgBox("Could not open your Web browser. To visit the site please go to ""http://www.visualpharm.com.""", MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub chkrandom_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkrandom.CheckedChanged
        If chkrandom.Checked = True Then
            For Each ctl As RadioButton In GroupBox1.Controls
                ctl.Checked = False
            Next
        Else
            If createalarm.pimg <> "random" Then
                ' pimg holds a control Name, so it serves directly as the Controls key.
                CType(GroupBox1.Controls(createalarm.pimg), RadioButton).Checked = True
            Else
                CType(GroupBox1.Controls("pturtle"), RadioButton).Checked = True
            End If

        End If
    End Sub


    Private Sub puzzleimages_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose()
    End Sub

    Private Sub puzzleimages_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        For Each ctl As RadioButton In GroupBox1.Controls
            AddHandler ctl.MouseClick, AddressOf rbttn_mouseclick
        Next
    End Sub

    Private Sub rbttn_mouseclick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)
        ' Unchecking random first fires its handler, which re-checks the stored button. The next
        ' line then checks the clicked button, and radio grouping clears the other one.
        chkrandom.Checked = False
        CType(sender, RadioButton).Checked = True
    End Sub

    Private Sub puzzleimages_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        If (createalarm.pimg = "random") Then
            chkrandom.Checked = True
        Else
            CType(GroupBox1.Controls(createalarm.pimg), RadioButton).Checked = True
        End If
    End Sub
End Class
