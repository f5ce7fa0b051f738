<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class picprev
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pb = New System.Windows.Forms.PictureBox()
        CType(Me.pb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pb
        '
        Me.pb.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pb.BackColor = System.Drawing.Color.Black
        Me.pb.Location = New System.Drawing.Point(56, 19)
        Me.pb.Name = "pb"
        Me.pb.Size = New System.Drawing.Size(258, 241)
        Me.pb.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb.TabIndex = 0
        Me.pb.TabStop = False
        '
        'picprev
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(371, 279)
        Me.ControlBox = False
        Me.Controls.Add(Me.pb)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Name = "picprev"
        Me.ShowInTaskbar = False
        CType(Me.pb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
