<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmshortcutname
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.bttnok = New System.Windows.Forms.Button()
        Me.bttncancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(15, 47)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(256, 20)
        Me.TextBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(222, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Enter a descriptive title for the shortcut below."
        '
        'bttnok
        '
        Me.bttnok.Location = New System.Drawing.Point(123, 80)
        Me.bttnok.Name = "bttnok"
        Me.bttnok.Size = New System.Drawing.Size(71, 23)
        Me.bttnok.TabIndex = 2
        Me.bttnok.Text = "OK"
        Me.bttnok.UseVisualStyleBackColor = True
        '
        'bttncancel
        '
        Me.bttncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bttncancel.Location = New System.Drawing.Point(200, 80)
        Me.bttncancel.Name = "bttncancel"
        Me.bttncancel.Size = New System.Drawing.Size(71, 23)
        Me.bttncancel.TabIndex = 3
        Me.bttncancel.Text = "Cancel"
        Me.bttncancel.UseVisualStyleBackColor = True
        '
        'frmshortcutname
        '
        Me.AcceptButton = Me.bttnok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.bttncancel
        Me.ClientSize = New System.Drawing.Size(286, 114)
        Me.Controls.Add(Me.bttncancel)
        Me.Controls.Add(Me.bttnok)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmshortcutname"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Shortcut Title"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents bttnok As System.Windows.Forms.Button
    Friend WithEvents bttncancel As System.Windows.Forms.Button
End Class
