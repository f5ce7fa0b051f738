<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class crplaylist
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(crplaylist))
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txtname = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tspl = New System.Windows.Forms.ToolStrip()
        Me.tsadd = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsdel = New System.Windows.Forms.ToolStripButton()
        Me.opendlg = New System.Windows.Forms.OpenFileDialog()
        Me.mplayer = New AxWMPLib.AxWindowsMediaPlayer()
        Me.bttnsav = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.bttncan = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.tsopenpl = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tspl.SuspendLayout()
        CType(Me.mplayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ListView1.GridLines = True
        Me.ListView1.Location = New System.Drawing.Point(15, 74)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(241, 268)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "File Name"
        Me.ColumnHeader1.Width = 237
        '
        'txtname
        '
        Me.txtname.Location = New System.Drawing.Point(15, 26)
        Me.txtname.Name = "txtname"
        Me.txtname.Size = New System.Drawing.Size(241, 20)
        Me.txtname.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Playlist Name"
        '
        'tspl
        '
        Me.tspl.Dock = System.Windows.Forms.DockStyle.None
        Me.tspl.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tspl.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsadd, Me.ToolStripSeparator1, Me.tsdel, Me.ToolStripSeparator2, Me.tsopenpl})
        Me.tspl.Location = New System.Drawing.Point(15, 345)
        Me.tspl.Name = "tspl"
        Me.tspl.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tspl.Size = New System.Drawing.Size(123, 39)
        Me.tspl.TabIndex = 3
        Me.tspl.Text = "ToolStrip1"
        '
        'tsadd
        '
        Me.tsadd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsadd.Image = CType(resources.GetObject("tsadd.Image"), System.Drawing.Image)
        Me.tsadd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsadd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsadd.Name = "tsadd"
        Me.tsadd.Size = New System.Drawing.Size(36, 36)
        Me.tsadd.Text = "ToolStripButton1"
        Me.tsadd.ToolTipText = "Add sound files..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 39)
        '
        'tsdel
        '
        Me.tsdel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsdel.Image = CType(resources.GetObject("tsdel.Image"), System.Drawing.Image)
        Me.tsdel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsdel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsdel.Name = "tsdel"
        Me.tsdel.Size = New System.Drawing.Size(36, 36)
        Me.tsdel.Text = "ToolStripButton2"
        Me.tsdel.ToolTipText = "Delete selected sound files"
        '
        'opendlg
        '
        '
        'mplayer
        '
        Me.mplayer.Enabled = True
        Me.mplayer.Location = New System.Drawing.Point(15, 235)
        Me.mplayer.Margin = New System.Windows.Forms.Padding(4)
        Me.mplayer.Name = "mplayer"
        Me.mplayer.OcxState = CType(resources.GetObject("mplayer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mplayer.Size = New System.Drawing.Size(250, 45)
        Me.mplayer.TabIndex = 20
        Me.mplayer.Visible = False
        '
        'bttnsav
        '
        Me.bttnsav.Location = New System.Drawing.Point(193, 388)
        Me.bttnsav.Name = "bttnsav"
        Me.bttnsav.Size = New System.Drawing.Size(63, 31)
        Me.bttnsav.TabIndex = 21
        Me.bttnsav.Text = "Save"
        Me.bttnsav.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Sound Files:"
        '
        'bttncan
        '
        Me.bttncan.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.bttncan.Location = New System.Drawing.Point(126, 388)
        Me.bttncan.Name = "bttncan"
        Me.bttncan.Size = New System.Drawing.Size(61, 31)
        Me.bttncan.TabIndex = 23
        Me.bttncan.Text = "Cancel"
        Me.bttncan.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(172, 353)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(84, 17)
        Me.CheckBox1.TabIndex = 24
        Me.CheckBox1.Text = "Set as alarm"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'tsopenpl
        '
        Me.tsopenpl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsopenpl.Image = CType(resources.GetObject("tsopenpl.Image"), System.Drawing.Image)
        Me.tsopenpl.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsopenpl.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsopenpl.Name = "tsopenpl"
        Me.tsopenpl.Size = New System.Drawing.Size(36, 36)
        Me.tsopenpl.Text = "Open playlist file..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 39)
        '
        'crplaylist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(273, 431)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.bttncan)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.bttnsav)
        Me.Controls.Add(Me.mplayer)
        Me.Controls.Add(Me.tspl)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtname)
        Me.Controls.Add(Me.ListView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "crplaylist"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create Playlist"
        Me.tspl.ResumeLayout(False)
        Me.tspl.PerformLayout()
        CType(Me.mplayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
