<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class visualization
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
        Me.components = New System.ComponentModel.Container()
        Me.piccircle = New System.Windows.Forms.PictureBox()
        Me.cmvis = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuontop = New System.Windows.Forms.ToolStripMenuItem()
        Me.BorderlessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.piccircle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmvis.SuspendLayout()
        Me.SuspendLayout()
        '
        'piccircle
        '
        Me.piccircle.ContextMenuStrip = Me.cmvis
        Me.piccircle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.piccircle.Location = New System.Drawing.Point(0, 0)
        Me.piccircle.Name = "piccircle"
        Me.piccircle.Size = New System.Drawing.Size(200, 200)
        Me.piccircle.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.piccircle.TabIndex = 0
        Me.piccircle.TabStop = False
        '
        'cmvis
        '
        Me.cmvis.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuontop, Me.BorderlessToolStripMenuItem})
        Me.cmvis.Name = "cmvis"
        Me.cmvis.Size = New System.Drawing.Size(153, 48)
        '
        'mnuontop
        '
        Me.mnuontop.Checked = True
        Me.mnuontop.CheckOnClick = True
        Me.mnuontop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuontop.Name = "mnuontop"
        Me.mnuontop.Size = New System.Drawing.Size(152, 22)
        Me.mnuontop.Text = "Always on Top"
        '
        'BorderlessToolStripMenuItem
        '
        Me.BorderlessToolStripMenuItem.CheckOnClick = True
        Me.BorderlessToolStripMenuItem.Name = "BorderlessToolStripMenuItem"
        Me.BorderlessToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.BorderlessToolStripMenuItem.Text = "Borderless"
        '
        'visualization
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(200, 200)
        Me.Controls.Add(Me.piccircle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "visualization"
        Me.ShowInTaskbar = False
        Me.Text = "Visualization"
        Me.TopMost = True
        CType(Me.piccircle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmvis.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents piccircle As System.Windows.Forms.PictureBox
    Friend WithEvents cmvis As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuontop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BorderlessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
