' A modal dialog that asks for a non-empty text, prefilled with "Cool Timer". It rejects
' characters that are invalid in file names as they are typed. On OK it copies the text into
' ctimermain.scname and closes with an OK result.
Imports System.IO

Public Class frmshortcutname

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

        ' Backspace is exempted so deletion still works. The exemption is needed because control
        ' characters count among the invalid file name characters.
        If Path.GetInvalidFileNameChars().Contains(e.KeyChar) And e.KeyChar <> System.Convert.ToChar(8) Then ' 8 = Backspace
            e.Handled = True
            Exit Sub
        End If

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub frmshortcutname_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        TextBox1.Text = "Cool Timer"
        ' Puts the caret after the default text so that typing appends to it.
        TextBox1.SelectionStart = TextBox1.Text.Length
        TextBox1.Focus()

    End Sub

    Private Sub bttnok_Click(sender As Object, e As EventArgs) Handles bttnok.Click

        With TextBox1
            If Not String.IsNullOrEmpty(.Text) Then
                ' Store the title only when it is non-empty; otherwise the previous scname stays and
                ' the dialog stays open.
                ctimermain.scname = .Text
                ' Setting DialogResult on a modal form closes it.
                DialogResult = Windows.Forms.DialogResult.OK
            Else
                MessageBox.Show("You must enter some text.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End With

    End Sub
End Class
