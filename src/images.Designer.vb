<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class images
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(images))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RadioButton27 = New System.Windows.Forms.RadioButton()
        Me.RadioButton21 = New System.Windows.Forms.RadioButton()
        Me.RadioButton20 = New System.Windows.Forms.RadioButton()
        Me.b4 = New System.Windows.Forms.RadioButton()
        Me.openimage = New System.Windows.Forms.OpenFileDialog()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(457, 113)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(174, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(104, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.RadioButton27)
        Me.Panel1.Controls.Add(Me.RadioButton21)
        Me.Panel1.Controls.Add(Me.RadioButton20)
        Me.Panel1.Controls.Add(Me.b4)
        Me.Panel1.Location = New System.Drawing.Point(5, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(632, 88)
        Me.Panel1.TabIndex = 1
        '
        'RadioButton27
        '
        Me.RadioButton27.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButton27.BackColor = System.Drawing.SystemColors.Control
        Me.RadioButton27.BackgroundImage = CType(resources.GetObject("RadioButton27.BackgroundImage"), System.Drawing.Image)
        Me.RadioButton27.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RadioButton27.FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.RadioButton27.FlatAppearance.BorderSize = 0
        Me.RadioButton27.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RadioButton27.Location = New System.Drawing.Point(475, 7)
        Me.RadioButton27.Name = "RadioButton27"
        Me.RadioButton27.Size = New System.Drawing.Size(150, 73)
        Me.RadioButton27.TabIndex = 169
        Me.RadioButton27.TabStop = True
        Me.RadioButton27.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RadioButton27.UseVisualStyleBackColor = True
        '
        'RadioButton21
        '
        Me.RadioButton21.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButton21.BackColor = System.Drawing.SystemColors.Control
        Me.RadioButton21.BackgroundImage = CType(resources.GetObject("RadioButton21.BackgroundImage"), System.Drawing.Image)
        Me.RadioButton21.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RadioButton21.FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.RadioButton21.FlatAppearance.BorderSize = 0
        Me.RadioButton21.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RadioButton21.Location = New System.Drawing.Point(319, 7)
        Me.RadioButton21.Name = "RadioButton21"
        Me.RadioButton21.Size = New System.Drawing.Size(150, 73)
        Me.RadioButton21.TabIndex = 165
        Me.RadioButton21.TabStop = True
        Me.RadioButton21.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.RadioButton21.UseVisualStyleBackColor = True
        '
        'RadioButton20
        '
        Me.RadioButton20.Appearance = System.Windows.Forms.Appearance.Button
        Me.RadioButton20.BackgroundImage = CType(resources.GetObject("RadioButton20.BackgroundImage"), System.Drawing.Image)
        Me.RadioButton20.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.RadioButton20.FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.RadioButton20.FlatAppearance.BorderSize = 0
        Me.RadioButton20.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.RadioButton20.Location = New System.Drawing.Point(7, 7)
        Me.RadioButton20.Name = "RadioButton20"
        Me.RadioButton20.Size = New System.Drawing.Size(150, 73)
        Me.RadioButton20.TabIndex = 156
        Me.RadioButton20.TabStop = True
        Me.RadioButton20.UseVisualStyleBackColor = True
        '
        'b4
        '
        Me.b4.Appearance = System.Windows.Forms.Appearance.Button
        Me.b4.BackColor = System.Drawing.SystemColors.Control
        Me.b4.BackgroundImage = CType(resources.GetObject("b4.BackgroundImage"), System.Drawing.Image)
        Me.b4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.b4.FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.b4.FlatAppearance.BorderSize = 0
        Me.b4.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.b4.Location = New System.Drawing.Point(163, 7)
        Me.b4.Name = "b4"
        Me.b4.Size = New System.Drawing.Size(150, 73)
        Me.b4.TabIndex = 133
        Me.b4.TabStop = True
        Me.b4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.b4.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(14, 123)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(278, 13)
        Me.LinkLabel1.TabIndex = 2
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Purchase Cool Timer Deluxe for many more backgrounds."
        '
        'images
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(643, 154)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "images"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select an Image"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents b4 As System.Windows.Forms.RadioButton
    Friend WithEvents openimage As System.Windows.Forms.OpenFileDialog
    Friend WithEvents RadioButton21 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton20 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton27 As System.Windows.Forms.RadioButton
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel

End Class
