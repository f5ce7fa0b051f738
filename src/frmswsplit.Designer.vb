<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmswsplit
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
        Me.lvsplit = New System.Windows.Forms.ListView()
        Me.colblank = New System.Windows.Forms.ColumnHeader()
        Me.colsplit = New System.Windows.Forms.ColumnHeader()
        Me.colsplittime = New System.Windows.Forms.ColumnHeader()
        Me.coltotaltime = New System.Windows.Forms.ColumnHeader()
        Me.SuspendLayout()
        '
        'lvsplit
        '
        Me.lvsplit.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colblank, Me.colsplit, Me.colsplittime, Me.coltotaltime})
        Me.lvsplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvsplit.FullRowSelect = True
        Me.lvsplit.GridLines = True
        Me.lvsplit.Location = New System.Drawing.Point(0, 0)
        Me.lvsplit.Name = "lvsplit"
        Me.lvsplit.Size = New System.Drawing.Size(284, 211)
        Me.lvsplit.TabIndex = 0
        Me.lvsplit.UseCompatibleStateImageBehavior = False
        Me.lvsplit.View = System.Windows.Forms.View.Details
        '
        'colblank
        '
        Me.colblank.Text = ""
        Me.colblank.Width = 10
        '
        'colsplit
        '
        Me.colsplit.Text = "Split"
        Me.colsplit.Width = 40
        '
        'colsplittime
        '
        Me.colsplittime.Text = "Split Time"
        Me.colsplittime.Width = 110
        '
        'coltotaltime
        '
        Me.coltotaltime.Text = "Total Time"
        Me.coltotaltime.Width = 110
        '
        'frmswsplit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 211)
        Me.Controls.Add(Me.lvsplit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmswsplit"
        Me.ShowInTaskbar = False
        Me.Text = "Splits"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvsplit As System.Windows.Forms.ListView
    Friend WithEvents colblank As System.Windows.Forms.ColumnHeader
    Friend WithEvents colsplit As System.Windows.Forms.ColumnHeader
    Friend WithEvents colsplittime As System.Windows.Forms.ColumnHeader
    Friend WithEvents coltotaltime As System.Windows.Forms.ColumnHeader
End Class
