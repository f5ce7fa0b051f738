Partial Class options
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(options))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.openimage = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.comboSounds = New System.Windows.Forms.ComboBox()
        Me.bttnplay = New System.Windows.Forms.Button()
        Me.bttnstop = New System.Windows.Forms.Button()
        Me.bttnbrowse = New System.Windows.Forms.Button()
        Me.bttnmarqueeclr = New System.Windows.Forms.Button()
        Me.bttnmarqueeprev = New System.Windows.Forms.Button()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.cmbwsounds = New System.Windows.Forms.ComboBox()
        Me.bttncrpl = New System.Windows.Forms.Button()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.bttnrec = New System.Windows.Forms.Button()
        Me.bttntaskurl = New System.Windows.Forms.Button()
        Me.bttntaskfile = New System.Windows.Forms.Button()
        Me.bttntaskdelete = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.tabctoptions = New System.Windows.Forms.TabPage()
        Me.chkwsound = New System.Windows.Forms.CheckBox()
        Me.general = New System.Windows.Forms.GroupBox()
        Me.pnlwsound = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.warntime = New System.Windows.Forms.DateTimePicker()
        Me.pnlticksound = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbticksound = New System.Windows.Forms.ComboBox()
        Me.chkticksound = New System.Windows.Forms.CheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.chkshowpb = New System.Windows.Forms.CheckBox()
        Me.bttnselimg = New System.Windows.Forms.Button()
        Me.pbvimg = New System.Windows.Forms.PictureBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.rbshowimg = New System.Windows.Forms.RadioButton()
        Me.rbhideimg = New System.Windows.Forms.RadioButton()
        Me.gbAlarm = New System.Windows.Forms.GroupBox()
        Me.chkcountup = New System.Windows.Forms.CheckBox()
        Me.chkautosilence = New System.Windows.Forms.CheckBox()
        Me.chkautomarquee = New System.Windows.Forms.CheckBox()
        Me.chkautoadjvol = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lvtasks = New System.Windows.Forms.ListView()
        Me.task = New System.Windows.Forms.ColumnHeader()
        Me.imglisttasks = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbttnbutton = New System.Windows.Forms.RadioButton()
        Me.rbttnexpire = New System.Windows.Forms.RadioButton()
        Me.chkautorestart = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.volcontrolct = New System.Windows.Forms.TrackBar()
        Me.pnlmarqueeclr = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtmarqmsg = New System.Windows.Forms.TextBox()
        Me.chkshowmarquee = New System.Windows.Forms.CheckBox()
        Me.chkloop = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mplayer = New AxWMPLib.AxWindowsMediaPlayer()
        Me.tabgeneraloptions = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chktraywhenex = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.chkhints = New System.Windows.Forms.CheckBox()
        Me.chkstartwin = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbosumode = New System.Windows.Forms.ComboBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.chkopacity = New System.Windows.Forms.CheckBox()
        Me.chkfront = New System.Windows.Forms.CheckBox()
        Me.chkpreventhib = New System.Windows.Forms.CheckBox()
        Me.chkontop = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbttntaskbar = New System.Windows.Forms.RadioButton()
        Me.rbttntray = New System.Windows.Forms.RadioButton()
        Me.chkautoupdate = New System.Windows.Forms.CheckBox()
        Me.chknospace = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkfsbutt = New System.Windows.Forms.CheckBox()
        Me.cmbobuttonstyle = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlsample = New System.Windows.Forms.Panel()
        Me.lblsample = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.rbuttonbgcolor = New System.Windows.Forms.RadioButton()
        Me.rbuttonbgimg = New System.Windows.Forms.RadioButton()
        Me.bttnselbgimg = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbofontstyle = New System.Windows.Forms.ComboBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.opendlg = New System.Windows.Forms.OpenFileDialog()
        Me.cpdigitbg = New cooltimer.ColorPicker()
        Me.cpbg = New cooltimer.ColorPicker()
        Me.cpdigits = New cooltimer.ColorPicker()
        Me.cpvbg = New cooltimer.ColorPicker()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tabctoptions.SuspendLayout()
        Me.general.SuspendLayout()
        Me.pnlwsound.SuspendLayout()
        Me.pnlticksound.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.pbvimg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.gbAlarm.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.volcontrolct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mplayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabgeneraloptions.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.pnlsample.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(529, 575)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(195, 49)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(4, 8)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 32)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(101, 8)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 32)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'ColorDialog1
        '
        Me.ColorDialog1.AnyColor = True
        Me.ColorDialog1.FullOpen = True
        Me.ColorDialog1.SolidColorOnly = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel1.Location = New System.Drawing.Point(466, 591)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(52, 16)
        Me.LinkLabel1.TabIndex = 20
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Donate"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.LinkLabel1, "Please consider donating whatever you can to help further develop the program.")
        '
        'comboSounds
        '
        Me.comboSounds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboSounds.FormattingEnabled = True
        Me.comboSounds.Location = New System.Drawing.Point(19, 72)
        Me.comboSounds.Margin = New System.Windows.Forms.Padding(4)
        Me.comboSounds.Name = "comboSounds"
        Me.comboSounds.Size = New System.Drawing.Size(114, 21)
        Me.comboSounds.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.comboSounds, "Select a built-in sound or click the folder button at right to choose a sound fil" & _
        "e to use as the alarm.")
        '
        'bttnplay
        '
        Me.bttnplay.AutoSize = True
        Me.bttnplay.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttnplay.FlatAppearance.BorderSize = 0
        Me.bttnplay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnplay.Image = CType(resources.GetObject("bttnplay.Image"), System.Drawing.Image)
        Me.bttnplay.Location = New System.Drawing.Point(237, 72)
        Me.bttnplay.Margin = New System.Windows.Forms.Padding(4)
        Me.bttnplay.Name = "bttnplay"
        Me.bttnplay.Size = New System.Drawing.Size(22, 22)
        Me.bttnplay.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.bttnplay, "Play selected sound.")
        Me.bttnplay.UseVisualStyleBackColor = True
        '
        'bttnstop
        '
        Me.bttnstop.AutoSize = True
        Me.bttnstop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttnstop.FlatAppearance.BorderSize = 0
        Me.bttnstop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnstop.Image = CType(resources.GetObject("bttnstop.Image"), System.Drawing.Image)
        Me.bttnstop.Location = New System.Drawing.Point(268, 72)
        Me.bttnstop.Margin = New System.Windows.Forms.Padding(4)
        Me.bttnstop.Name = "bttnstop"
        Me.bttnstop.Size = New System.Drawing.Size(22, 22)
        Me.bttnstop.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.bttnstop, "Stop playing sound")
        Me.bttnstop.UseVisualStyleBackColor = True
        '
        'bttnbrowse
        '
        Me.bttnbrowse.AutoSize = True
        Me.bttnbrowse.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttnbrowse.FlatAppearance.BorderSize = 0
        Me.bttnbrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnbrowse.Image = CType(resources.GetObject("bttnbrowse.Image"), System.Drawing.Image)
        Me.bttnbrowse.Location = New System.Drawing.Point(143, 71)
        Me.bttnbrowse.Margin = New System.Windows.Forms.Padding(4)
        Me.bttnbrowse.Name = "bttnbrowse"
        Me.bttnbrowse.Size = New System.Drawing.Size(22, 22)
        Me.bttnbrowse.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.bttnbrowse, "Select a sound file to use as alarm.")
        Me.bttnbrowse.UseVisualStyleBackColor = True
        '
        'bttnmarqueeclr
        '
        Me.bttnmarqueeclr.AutoSize = True
        Me.bttnmarqueeclr.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttnmarqueeclr.FlatAppearance.BorderSize = 0
        Me.bttnmarqueeclr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnmarqueeclr.Image = CType(resources.GetObject("bttnmarqueeclr.Image"), System.Drawing.Image)
        Me.bttnmarqueeclr.Location = New System.Drawing.Point(196, 314)
        Me.bttnmarqueeclr.Margin = New System.Windows.Forms.Padding(4)
        Me.bttnmarqueeclr.Name = "bttnmarqueeclr"
        Me.bttnmarqueeclr.Size = New System.Drawing.Size(28, 28)
        Me.bttnmarqueeclr.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.bttnmarqueeclr, "Select a color for the marquee text.")
        Me.bttnmarqueeclr.UseVisualStyleBackColor = True
        '
        'bttnmarqueeprev
        '
        Me.bttnmarqueeprev.AutoSize = True
        Me.bttnmarqueeprev.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttnmarqueeprev.FlatAppearance.BorderSize = 0
        Me.bttnmarqueeprev.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnmarqueeprev.Image = CType(resources.GetObject("bttnmarqueeprev.Image"), System.Drawing.Image)
        Me.bttnmarqueeprev.Location = New System.Drawing.Point(232, 315)
        Me.bttnmarqueeprev.Margin = New System.Windows.Forms.Padding(4)
        Me.bttnmarqueeprev.Name = "bttnmarqueeprev"
        Me.bttnmarqueeprev.Size = New System.Drawing.Size(28, 28)
        Me.bttnmarqueeprev.TabIndex = 19
        Me.ToolTip1.SetToolTip(Me.bttnmarqueeprev, "Preview the scrolling marquee message.")
        Me.bttnmarqueeprev.UseVisualStyleBackColor = True
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLabel2.Location = New System.Drawing.Point(244, 591)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(181, 16)
        Me.LinkLabel2.TabIndex = 21
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Check out Cool Timer Deluxe"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.LinkLabel2, "Please consider donating whatever you can to help further develop the program.")
        '
        'cmbwsounds
        '
        Me.cmbwsounds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbwsounds.FormattingEnabled = True
        Me.cmbwsounds.Location = New System.Drawing.Point(181, 9)
        Me.cmbwsounds.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbwsounds.Name = "cmbwsounds"
        Me.cmbwsounds.Size = New System.Drawing.Size(114, 21)
        Me.cmbwsounds.TabIndex = 130
        Me.ToolTip1.SetToolTip(Me.cmbwsounds, "Select a built-in sound or click the folder button at right to choose a sound fil" & _
        "e to use as the alarm.")
        '
        'bttncrpl
        '
        Me.bttncrpl.AutoSize = True
        Me.bttncrpl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttncrpl.FlatAppearance.BorderSize = 0
        Me.bttncrpl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttncrpl.Image = CType(resources.GetObject("bttncrpl.Image"), System.Drawing.Image)
        Me.bttncrpl.Location = New System.Drawing.Point(175, 72)
        Me.bttncrpl.Margin = New System.Windows.Forms.Padding(4)
        Me.bttncrpl.Name = "bttncrpl"
        Me.bttncrpl.Size = New System.Drawing.Size(22, 22)
        Me.bttncrpl.TabIndex = 140
        Me.ToolTip1.SetToolTip(Me.bttncrpl, "Create/Edit Playlist")
        Me.bttncrpl.UseVisualStyleBackColor = True
        '
        'bttnrec
        '
        Me.bttnrec.AutoSize = True
        Me.bttnrec.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttnrec.FlatAppearance.BorderSize = 0
        Me.bttnrec.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnrec.Image = CType(resources.GetObject("bttnrec.Image"), System.Drawing.Image)
        Me.bttnrec.Location = New System.Drawing.Point(207, 73)
        Me.bttnrec.Margin = New System.Windows.Forms.Padding(4)
        Me.bttnrec.Name = "bttnrec"
        Me.bttnrec.Size = New System.Drawing.Size(22, 22)
        Me.bttnrec.TabIndex = 130
        Me.ToolTip2.SetToolTip(Me.bttnrec, "Record sound")
        Me.bttnrec.UseVisualStyleBackColor = True
        '
        'bttntaskurl
        '
        Me.bttntaskurl.AutoSize = True
        Me.bttntaskurl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttntaskurl.FlatAppearance.BorderSize = 0
        Me.bttntaskurl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttntaskurl.Image = CType(resources.GetObject("bttntaskurl.Image"), System.Drawing.Image)
        Me.bttntaskurl.Location = New System.Drawing.Point(296, 441)
        Me.bttntaskurl.Margin = New System.Windows.Forms.Padding(4)
        Me.bttntaskurl.Name = "bttntaskurl"
        Me.bttntaskurl.Size = New System.Drawing.Size(22, 22)
        Me.bttntaskurl.TabIndex = 135
        Me.ToolTip2.SetToolTip(Me.bttntaskurl, "Add Web address")
        Me.bttntaskurl.UseVisualStyleBackColor = True
        '
        'bttntaskfile
        '
        Me.bttntaskfile.AutoSize = True
        Me.bttntaskfile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttntaskfile.FlatAppearance.BorderSize = 0
        Me.bttntaskfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttntaskfile.Image = CType(resources.GetObject("bttntaskfile.Image"), System.Drawing.Image)
        Me.bttntaskfile.Location = New System.Drawing.Point(296, 412)
        Me.bttntaskfile.Margin = New System.Windows.Forms.Padding(4)
        Me.bttntaskfile.Name = "bttntaskfile"
        Me.bttntaskfile.Size = New System.Drawing.Size(22, 22)
        Me.bttntaskfile.TabIndex = 134
        Me.ToolTip2.SetToolTip(Me.bttntaskfile, "Add program or document")
        Me.bttntaskfile.UseVisualStyleBackColor = True
        '
        'bttntaskdelete
        '
        Me.bttntaskdelete.AutoSize = True
        Me.bttntaskdelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttntaskdelete.FlatAppearance.BorderSize = 0
        Me.bttntaskdelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttntaskdelete.Image = CType(resources.GetObject("bttntaskdelete.Image"), System.Drawing.Image)
        Me.bttntaskdelete.Location = New System.Drawing.Point(296, 470)
        Me.bttntaskdelete.Margin = New System.Windows.Forms.Padding(4)
        Me.bttntaskdelete.Name = "bttntaskdelete"
        Me.bttntaskdelete.Size = New System.Drawing.Size(22, 22)
        Me.bttntaskdelete.TabIndex = 133
        Me.ToolTip2.SetToolTip(Me.bttntaskdelete, "Delete selected task")
        Me.bttntaskdelete.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(9, 583)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(211, 32)
        Me.Button2.TabIndex = 20
        Me.Button2.Text = "Reset all to default"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'tabctoptions
        '
        Me.tabctoptions.AutoScroll = True
        Me.tabctoptions.BackColor = System.Drawing.SystemColors.Control
        Me.tabctoptions.Controls.Add(Me.chkwsound)
        Me.tabctoptions.Controls.Add(Me.general)
        Me.tabctoptions.Controls.Add(Me.GroupBox5)
        Me.tabctoptions.Controls.Add(Me.gbAlarm)
        Me.tabctoptions.Controls.Add(Me.mplayer)
        Me.tabctoptions.Location = New System.Drawing.Point(4, 22)
        Me.tabctoptions.Margin = New System.Windows.Forms.Padding(4)
        Me.tabctoptions.Name = "tabctoptions"
        Me.tabctoptions.Padding = New System.Windows.Forms.Padding(4)
        Me.tabctoptions.Size = New System.Drawing.Size(709, 534)
        Me.tabctoptions.TabIndex = 0
        Me.tabctoptions.Text = "Countdown Timer"
        '
        'chkwsound
        '
        Me.chkwsound.AutoSize = True
        Me.chkwsound.Location = New System.Drawing.Point(382, 379)
        Me.chkwsound.Name = "chkwsound"
        Me.chkwsound.Size = New System.Drawing.Size(247, 17)
        Me.chkwsound.TabIndex = 131
        Me.chkwsound.Text = "Play warning sound when this much time is left:"
        Me.chkwsound.UseVisualStyleBackColor = True
        '
        'general
        '
        Me.general.Controls.Add(Me.pnlwsound)
        Me.general.Controls.Add(Me.pnlticksound)
        Me.general.Controls.Add(Me.chkticksound)
        Me.general.Location = New System.Drawing.Point(360, 285)
        Me.general.Name = "general"
        Me.general.Size = New System.Drawing.Size(329, 241)
        Me.general.TabIndex = 128
        Me.general.TabStop = False
        Me.general.Text = "General:"
        '
        'pnlwsound
        '
        Me.pnlwsound.Controls.Add(Me.Label12)
        Me.pnlwsound.Controls.Add(Me.warntime)
        Me.pnlwsound.Controls.Add(Me.cmbwsounds)
        Me.pnlwsound.Location = New System.Drawing.Point(14, 117)
        Me.pnlwsound.Name = "pnlwsound"
        Me.pnlwsound.Size = New System.Drawing.Size(303, 40)
        Me.pnlwsound.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(104, 14)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 13)
        Me.Label12.TabIndex = 131
        Me.Label12.Text = "Select sound:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'warntime
        '
        Me.warntime.CustomFormat = "HH:mm:ss"
        Me.warntime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.warntime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.warntime.Location = New System.Drawing.Point(7, 6)
        Me.warntime.Name = "warntime"
        Me.warntime.ShowUpDown = True
        Me.warntime.Size = New System.Drawing.Size(90, 26)
        Me.warntime.TabIndex = 129
        Me.warntime.Value = New Date(2014, 9, 15, 0, 0, 0, 0)
        '
        'pnlticksound
        '
        Me.pnlticksound.Controls.Add(Me.Label11)
        Me.pnlticksound.Controls.Add(Me.cmbticksound)
        Me.pnlticksound.Location = New System.Drawing.Point(14, 48)
        Me.pnlticksound.Name = "pnlticksound"
        Me.pnlticksound.Size = New System.Drawing.Size(230, 27)
        Me.pnlticksound.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(5, 6)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Select sound:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbticksound
        '
        Me.cmbticksound.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbticksound.FormattingEnabled = True
        Me.cmbticksound.Items.AddRange(New Object() {"Tick Tock", "Thinking Music"})
        Me.cmbticksound.Location = New System.Drawing.Point(78, 3)
        Me.cmbticksound.Name = "cmbticksound"
        Me.cmbticksound.Size = New System.Drawing.Size(129, 21)
        Me.cmbticksound.TabIndex = 1
        '
        'chkticksound
        '
        Me.chkticksound.AutoSize = True
        Me.chkticksound.Location = New System.Drawing.Point(22, 24)
        Me.chkticksound.Name = "chkticksound"
        Me.chkticksound.Size = New System.Drawing.Size(178, 17)
        Me.chkticksound.TabIndex = 0
        Me.chkticksound.Text = "Play sound while counting down"
        Me.chkticksound.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkshowpb)
        Me.GroupBox5.Controls.Add(Me.bttnselimg)
        Me.GroupBox5.Controls.Add(Me.pbvimg)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.cpvbg)
        Me.GroupBox5.Controls.Add(Me.GroupBox9)
        Me.GroupBox5.Location = New System.Drawing.Point(360, 8)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(330, 267)
        Me.GroupBox5.TabIndex = 127
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Visualization:"
        '
        'chkshowpb
        '
        Me.chkshowpb.AutoSize = True
        Me.chkshowpb.Location = New System.Drawing.Point(25, 237)
        Me.chkshowpb.Name = "chkshowpb"
        Me.chkshowpb.Size = New System.Drawing.Size(292, 17)
        Me.chkshowpb.TabIndex = 124
        Me.chkshowpb.Text = "Show progress bar on main window in countdown mode."
        Me.chkshowpb.UseVisualStyleBackColor = True
        '
        'bttnselimg
        '
        Me.bttnselimg.Location = New System.Drawing.Point(184, 24)
        Me.bttnselimg.Name = "bttnselimg"
        Me.bttnselimg.Size = New System.Drawing.Size(116, 22)
        Me.bttnselimg.TabIndex = 117
        Me.bttnselimg.Text = "Select image"
        Me.bttnselimg.UseVisualStyleBackColor = True
        '
        'pbvimg
        '
        Me.pbvimg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbvimg.Location = New System.Drawing.Point(25, 24)
        Me.pbvimg.Name = "pbvimg"
        Me.pbvimg.Size = New System.Drawing.Size(128, 128)
        Me.pbvimg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbvimg.TabIndex = 116
        Me.pbvimg.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(181, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 115
        Me.Label6.Text = "Background color:"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.rbshowimg)
        Me.GroupBox9.Controls.Add(Me.rbhideimg)
        Me.GroupBox9.Location = New System.Drawing.Point(21, 161)
        Me.GroupBox9.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox9.Size = New System.Drawing.Size(293, 69)
        Me.GroupBox9.TabIndex = 20
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Wipe action:"
        '
        'rbshowimg
        '
        Me.rbshowimg.AutoSize = True
        Me.rbshowimg.Checked = True
        Me.rbshowimg.Location = New System.Drawing.Point(23, 19)
        Me.rbshowimg.Margin = New System.Windows.Forms.Padding(4)
        Me.rbshowimg.Name = "rbshowimg"
        Me.rbshowimg.Size = New System.Drawing.Size(200, 17)
        Me.rbshowimg.TabIndex = 28
        Me.rbshowimg.TabStop = True
        Me.rbshowimg.Text = "Reveal graphic as time counts down."
        Me.rbshowimg.UseVisualStyleBackColor = True
        '
        'rbhideimg
        '
        Me.rbhideimg.AutoSize = True
        Me.rbhideimg.Location = New System.Drawing.Point(23, 40)
        Me.rbhideimg.Margin = New System.Windows.Forms.Padding(4)
        Me.rbhideimg.Name = "rbhideimg"
        Me.rbhideimg.Size = New System.Drawing.Size(193, 17)
        Me.rbhideimg.TabIndex = 27
        Me.rbhideimg.Text = "Erase graphic as time counts down."
        Me.rbhideimg.UseVisualStyleBackColor = True
        '
        'gbAlarm
        '
        Me.gbAlarm.Controls.Add(Me.bttncrpl)
        Me.gbAlarm.Controls.Add(Me.chkcountup)
        Me.gbAlarm.Controls.Add(Me.chkautosilence)
        Me.gbAlarm.Controls.Add(Me.chkautomarquee)
        Me.gbAlarm.Controls.Add(Me.chkautoadjvol)
        Me.gbAlarm.Controls.Add(Me.bttntaskurl)
        Me.gbAlarm.Controls.Add(Me.bttntaskfile)
        Me.gbAlarm.Controls.Add(Me.bttntaskdelete)
        Me.gbAlarm.Controls.Add(Me.Label5)
        Me.gbAlarm.Controls.Add(Me.lvtasks)
        Me.gbAlarm.Controls.Add(Me.bttnrec)
        Me.gbAlarm.Controls.Add(Me.GroupBox2)
        Me.gbAlarm.Controls.Add(Me.chkautorestart)
        Me.gbAlarm.Controls.Add(Me.Label7)
        Me.gbAlarm.Controls.Add(Me.volcontrolct)
        Me.gbAlarm.Controls.Add(Me.bttnmarqueeprev)
        Me.gbAlarm.Controls.Add(Me.bttnmarqueeclr)
        Me.gbAlarm.Controls.Add(Me.pnlmarqueeclr)
        Me.gbAlarm.Controls.Add(Me.Label3)
        Me.gbAlarm.Controls.Add(Me.Label2)
        Me.gbAlarm.Controls.Add(Me.txtmarqmsg)
        Me.gbAlarm.Controls.Add(Me.chkshowmarquee)
        Me.gbAlarm.Controls.Add(Me.bttnbrowse)
        Me.gbAlarm.Controls.Add(Me.chkloop)
        Me.gbAlarm.Controls.Add(Me.Label1)
        Me.gbAlarm.Controls.Add(Me.bttnstop)
        Me.gbAlarm.Controls.Add(Me.bttnplay)
        Me.gbAlarm.Controls.Add(Me.comboSounds)
        Me.gbAlarm.Location = New System.Drawing.Point(8, 8)
        Me.gbAlarm.Margin = New System.Windows.Forms.Padding(4)
        Me.gbAlarm.Name = "gbAlarm"
        Me.gbAlarm.Padding = New System.Windows.Forms.Padding(4)
        Me.gbAlarm.Size = New System.Drawing.Size(339, 518)
        Me.gbAlarm.TabIndex = 14
        Me.gbAlarm.TabStop = False
        Me.gbAlarm.Text = "Alarm options:"
        '
        'chkcountup
        '
        Me.chkcountup.AutoSize = True
        Me.chkcountup.Location = New System.Drawing.Point(19, 220)
        Me.chkcountup.Name = "chkcountup"
        Me.chkcountup.Size = New System.Drawing.Size(205, 17)
        Me.chkcountup.TabIndex = 139
        Me.chkcountup.Text = "Start count-up timer when time expires"
        Me.chkcountup.UseVisualStyleBackColor = True
        '
        'chkautosilence
        '
        Me.chkautosilence.AutoSize = True
        Me.chkautosilence.Location = New System.Drawing.Point(19, 372)
        Me.chkautosilence.Name = "chkautosilence"
        Me.chkautosilence.Size = New System.Drawing.Size(234, 17)
        Me.chkautosilence.TabIndex = 138
        Me.chkautosilence.Text = "Automatically silence alarm after 30 seconds"
        Me.chkautosilence.UseVisualStyleBackColor = True
        '
        'chkautomarquee
        '
        Me.chkautomarquee.AutoSize = True
        Me.chkautomarquee.Enabled = False
        Me.chkautomarquee.Location = New System.Drawing.Point(19, 349)
        Me.chkautomarquee.Name = "chkautomarquee"
        Me.chkautomarquee.Size = New System.Drawing.Size(317, 17)
        Me.chkautomarquee.TabIndex = 137
        Me.chkautomarquee.Text = "Automatically turn off alarm when marquee message is closed."
        Me.chkautomarquee.UseVisualStyleBackColor = True
        '
        'chkautoadjvol
        '
        Me.chkautoadjvol.AutoSize = True
        Me.chkautoadjvol.Location = New System.Drawing.Point(19, 137)
        Me.chkautoadjvol.Name = "chkautoadjvol"
        Me.chkautoadjvol.Size = New System.Drawing.Size(278, 17)
        Me.chkautoadjvol.TabIndex = 136
        Me.chkautoadjvol.Text = "Automatically adjust system volume when time expires"
        Me.chkautoadjvol.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 396)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 132
        Me.Label5.Text = "Run tasks:"
        '
        'lvtasks
        '
        Me.lvtasks.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.task})
        Me.lvtasks.FullRowSelect = True
        Me.lvtasks.GridLines = True
        Me.lvtasks.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvtasks.Location = New System.Drawing.Point(24, 412)
        Me.lvtasks.MultiSelect = False
        Me.lvtasks.Name = "lvtasks"
        Me.lvtasks.Size = New System.Drawing.Size(259, 88)
        Me.lvtasks.SmallImageList = Me.imglisttasks
        Me.lvtasks.TabIndex = 131
        Me.lvtasks.UseCompatibleStateImageBehavior = False
        Me.lvtasks.View = System.Windows.Forms.View.Details
        '
        'task
        '
        Me.task.Text = "Task"
        Me.task.Width = 253
        '
        'imglisttasks
        '
        Me.imglisttasks.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imglisttasks.ImageSize = New System.Drawing.Size(16, 16)
        Me.imglisttasks.TransparentColor = System.Drawing.Color.Transparent
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbttnbutton)
        Me.GroupBox2.Controls.Add(Me.rbttnexpire)
        Me.GroupBox2.Location = New System.Drawing.Point(105, 159)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(216, 58)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        '
        'rbttnbutton
        '
        Me.rbttnbutton.AutoSize = True
        Me.rbttnbutton.Checked = True
        Me.rbttnbutton.Location = New System.Drawing.Point(10, 12)
        Me.rbttnbutton.Name = "rbttnbutton"
        Me.rbttnbutton.Size = New System.Drawing.Size(188, 17)
        Me.rbttnbutton.TabIndex = 1
        Me.rbttnbutton.TabStop = True
        Me.rbttnbutton.Text = "When ""Alarm off"" button is clicked"
        Me.rbttnbutton.UseVisualStyleBackColor = True
        '
        'rbttnexpire
        '
        Me.rbttnexpire.AutoSize = True
        Me.rbttnexpire.Location = New System.Drawing.Point(10, 33)
        Me.rbttnexpire.Name = "rbttnexpire"
        Me.rbttnexpire.Size = New System.Drawing.Size(135, 17)
        Me.rbttnexpire.TabIndex = 0
        Me.rbttnexpire.Text = "As soon as time expires"
        Me.rbttnexpire.UseVisualStyleBackColor = True
        '
        'chkautorestart
        '
        Me.chkautorestart.AutoSize = True
        Me.chkautorestart.Location = New System.Drawing.Point(19, 168)
        Me.chkautorestart.Name = "chkautorestart"
        Me.chkautorestart.Size = New System.Drawing.Size(80, 17)
        Me.chkautorestart.TabIndex = 22
        Me.chkautorestart.Text = "Auto restart"
        Me.chkautorestart.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(78, 110)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Volume:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'volcontrolct
        '
        Me.volcontrolct.AutoSize = False
        Me.volcontrolct.Location = New System.Drawing.Point(129, 105)
        Me.volcontrolct.Margin = New System.Windows.Forms.Padding(4)
        Me.volcontrolct.Maximum = 100
        Me.volcontrolct.Name = "volcontrolct"
        Me.volcontrolct.Size = New System.Drawing.Size(192, 30)
        Me.volcontrolct.TabIndex = 20
        Me.volcontrolct.TickFrequency = 10
        '
        'pnlmarqueeclr
        '
        Me.pnlmarqueeclr.BackColor = System.Drawing.Color.Red
        Me.pnlmarqueeclr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlmarqueeclr.Location = New System.Drawing.Point(143, 319)
        Me.pnlmarqueeclr.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlmarqueeclr.Name = "pnlmarqueeclr"
        Me.pnlmarqueeclr.Size = New System.Drawing.Size(39, 24)
        Me.pnlmarqueeclr.TabIndex = 17
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 323)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Message font color:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 270)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Marquee message text:"
        '
        'txtmarqmsg
        '
        Me.txtmarqmsg.Location = New System.Drawing.Point(19, 289)
        Me.txtmarqmsg.Margin = New System.Windows.Forms.Padding(4)
        Me.txtmarqmsg.Name = "txtmarqmsg"
        Me.txtmarqmsg.Size = New System.Drawing.Size(302, 20)
        Me.txtmarqmsg.TabIndex = 14
        '
        'chkshowmarquee
        '
        Me.chkshowmarquee.Location = New System.Drawing.Point(19, 247)
        Me.chkshowmarquee.Margin = New System.Windows.Forms.Padding(4)
        Me.chkshowmarquee.Name = "chkshowmarquee"
        Me.chkshowmarquee.Size = New System.Drawing.Size(360, 17)
        Me.chkshowmarquee.TabIndex = 13
        Me.chkshowmarquee.Text = "Show scrolling marquee message when time expires"
        Me.chkshowmarquee.UseVisualStyleBackColor = True
        '
        'chkloop
        '
        Me.chkloop.AutoSize = True
        Me.chkloop.Checked = True
        Me.chkloop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkloop.Location = New System.Drawing.Point(18, 108)
        Me.chkloop.Margin = New System.Windows.Forms.Padding(4)
        Me.chkloop.Name = "chkloop"
        Me.chkloop.Size = New System.Drawing.Size(50, 17)
        Me.chkloop.TabIndex = 10
        Me.chkloop.Text = "Loop"
        Me.chkloop.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 21)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(306, 42)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Select a built-in sound from the drop-down menu below, click the folder button to" & _
    " select a sound file, or click the red record button to record your own sound us" & _
    "ing a mic."
        '
        'mplayer
        '
        Me.mplayer.Enabled = True
        Me.mplayer.Location = New System.Drawing.Point(455, 468)
        Me.mplayer.Margin = New System.Windows.Forms.Padding(4)
        Me.mplayer.Name = "mplayer"
        Me.mplayer.OcxState = CType(resources.GetObject("mplayer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mplayer.Size = New System.Drawing.Size(250, 45)
        Me.mplayer.TabIndex = 19
        Me.mplayer.Visible = False
        '
        'tabgeneraloptions
        '
        Me.tabgeneraloptions.AutoScroll = True
        Me.tabgeneraloptions.BackColor = System.Drawing.SystemColors.Control
        Me.tabgeneraloptions.Controls.Add(Me.GroupBox4)
        Me.tabgeneraloptions.Controls.Add(Me.GroupBox7)
        Me.tabgeneraloptions.Controls.Add(Me.GroupBox6)
        Me.tabgeneraloptions.Controls.Add(Me.GroupBox3)
        Me.tabgeneraloptions.Location = New System.Drawing.Point(4, 22)
        Me.tabgeneraloptions.Margin = New System.Windows.Forms.Padding(4)
        Me.tabgeneraloptions.Name = "tabgeneraloptions"
        Me.tabgeneraloptions.Size = New System.Drawing.Size(709, 534)
        Me.tabgeneraloptions.TabIndex = 2
        Me.tabgeneraloptions.Text = "General"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chktraywhenex)
        Me.GroupBox4.Location = New System.Drawing.Point(15, 394)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(383, 55)
        Me.GroupBox4.TabIndex = 126
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Shut-down:"
        '
        'chktraywhenex
        '
        Me.chktraywhenex.AutoSize = True
        Me.chktraywhenex.Location = New System.Drawing.Point(18, 29)
        Me.chktraywhenex.Name = "chktraywhenex"
        Me.chktraywhenex.Size = New System.Drawing.Size(254, 17)
        Me.chktraywhenex.TabIndex = 111
        Me.chktraywhenex.Text = "Send to System Tray when ""x"" button is clicked."
        Me.chktraywhenex.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.chkhints)
        Me.GroupBox7.Controls.Add(Me.chkstartwin)
        Me.GroupBox7.Controls.Add(Me.Label10)
        Me.GroupBox7.Controls.Add(Me.cmbosumode)
        Me.GroupBox7.Location = New System.Drawing.Point(15, 261)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(383, 127)
        Me.GroupBox7.TabIndex = 124
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Start-up:"
        '
        'chkhints
        '
        Me.chkhints.AutoSize = True
        Me.chkhints.Location = New System.Drawing.Point(17, 98)
        Me.chkhints.Name = "chkhints"
        Me.chkhints.Size = New System.Drawing.Size(227, 17)
        Me.chkhints.TabIndex = 112
        Me.chkhints.Text = "Show ""Helpful Hints"" when program starts."
        Me.chkhints.UseVisualStyleBackColor = True
        '
        'chkstartwin
        '
        Me.chkstartwin.AutoSize = True
        Me.chkstartwin.Location = New System.Drawing.Point(17, 74)
        Me.chkstartwin.Name = "chkstartwin"
        Me.chkstartwin.Size = New System.Drawing.Size(155, 17)
        Me.chkstartwin.TabIndex = 111
        Me.chkstartwin.Text = "Start when Windows starts."
        Me.chkstartwin.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(14, 21)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(108, 13)
        Me.Label10.TabIndex = 110
        Me.Label10.Text = "Default startup mode:"
        '
        'cmbosumode
        '
        Me.cmbosumode.FormattingEnabled = True
        Me.cmbosumode.Items.AddRange(New Object() {"Last used", "Countdown timer", "Alarm clock", "Stopwatch"})
        Me.cmbosumode.Location = New System.Drawing.Point(15, 40)
        Me.cmbosumode.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbosumode.Name = "cmbosumode"
        Me.cmbosumode.Size = New System.Drawing.Size(200, 21)
        Me.cmbosumode.TabIndex = 109
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chkopacity)
        Me.GroupBox6.Controls.Add(Me.chkfront)
        Me.GroupBox6.Controls.Add(Me.chkpreventhib)
        Me.GroupBox6.Controls.Add(Me.chkontop)
        Me.GroupBox6.Controls.Add(Me.GroupBox1)
        Me.GroupBox6.Controls.Add(Me.chkautoupdate)
        Me.GroupBox6.Controls.Add(Me.chknospace)
        Me.GroupBox6.Location = New System.Drawing.Point(15, 7)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(383, 248)
        Me.GroupBox6.TabIndex = 123
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Behavior:"
        '
        'chkopacity
        '
        Me.chkopacity.AutoSize = True
        Me.chkopacity.Location = New System.Drawing.Point(15, 132)
        Me.chkopacity.Name = "chkopacity"
        Me.chkopacity.Size = New System.Drawing.Size(266, 17)
        Me.chkopacity.TabIndex = 121
        Me.chkopacity.Text = "Main window opacity adjustable with mouse wheel."
        Me.chkopacity.UseVisualStyleBackColor = True
        '
        'chkfront
        '
        Me.chkfront.AutoSize = True
        Me.chkfront.Location = New System.Drawing.Point(15, 111)
        Me.chkfront.Name = "chkfront"
        Me.chkfront.Size = New System.Drawing.Size(252, 17)
        Me.chkfront.TabIndex = 120
        Me.chkfront.Text = "Bring window to foreground when alarm sounds."
        Me.chkfront.UseVisualStyleBackColor = True
        '
        'chkpreventhib
        '
        Me.chkpreventhib.AutoSize = True
        Me.chkpreventhib.Location = New System.Drawing.Point(15, 27)
        Me.chkpreventhib.Name = "chkpreventhib"
        Me.chkpreventhib.Size = New System.Drawing.Size(364, 17)
        Me.chkpreventhib.TabIndex = 114
        Me.chkpreventhib.Text = "Prevent hibernation when countdown and alarm clock timers are active."
        Me.chkpreventhib.UseVisualStyleBackColor = True
        '
        'chkontop
        '
        Me.chkontop.AutoSize = True
        Me.chkontop.Location = New System.Drawing.Point(15, 69)
        Me.chkontop.Margin = New System.Windows.Forms.Padding(4)
        Me.chkontop.Name = "chkontop"
        Me.chkontop.Size = New System.Drawing.Size(183, 17)
        Me.chkontop.TabIndex = 1
        Me.chkontop.Text = "Keep window on top of all others."
        Me.chkontop.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbttntaskbar)
        Me.GroupBox1.Controls.Add(Me.rbttntray)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 184)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(324, 46)
        Me.GroupBox1.TabIndex = 111
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "When main window is minimized:"
        '
        'rbttntaskbar
        '
        Me.rbttntaskbar.AutoSize = True
        Me.rbttntaskbar.Location = New System.Drawing.Point(147, 19)
        Me.rbttntaskbar.Margin = New System.Windows.Forms.Padding(4)
        Me.rbttntaskbar.Name = "rbttntaskbar"
        Me.rbttntaskbar.Size = New System.Drawing.Size(104, 17)
        Me.rbttntaskbar.TabIndex = 1
        Me.rbttntaskbar.Text = "Send to Taskbar"
        Me.rbttntaskbar.UseVisualStyleBackColor = True
        '
        'rbttntray
        '
        Me.rbttntray.AutoSize = True
        Me.rbttntray.Checked = True
        Me.rbttntray.Location = New System.Drawing.Point(16, 19)
        Me.rbttntray.Margin = New System.Windows.Forms.Padding(4)
        Me.rbttntray.Name = "rbttntray"
        Me.rbttntray.Size = New System.Drawing.Size(123, 17)
        Me.rbttntray.TabIndex = 0
        Me.rbttntray.TabStop = True
        Me.rbttntray.Text = "Send to System Tray"
        Me.rbttntray.UseVisualStyleBackColor = True
        '
        'chkautoupdate
        '
        Me.chkautoupdate.AutoSize = True
        Me.chkautoupdate.Location = New System.Drawing.Point(15, 48)
        Me.chkautoupdate.Name = "chkautoupdate"
        Me.chkautoupdate.Size = New System.Drawing.Size(180, 17)
        Me.chkautoupdate.TabIndex = 112
        Me.chkautoupdate.Text = "Automatically check for updates."
        Me.chkautoupdate.UseVisualStyleBackColor = True
        '
        'chknospace
        '
        Me.chknospace.AutoSize = True
        Me.chknospace.Location = New System.Drawing.Point(15, 90)
        Me.chknospace.Name = "chknospace"
        Me.chknospace.Size = New System.Drawing.Size(193, 17)
        Me.chknospace.TabIndex = 117
        Me.chknospace.Text = "Don't use spacebar as shortcut key"
        Me.chknospace.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cpdigitbg)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.chkfsbutt)
        Me.GroupBox3.Controls.Add(Me.cmbobuttonstyle)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.pnlsample)
        Me.GroupBox3.Controls.Add(Me.GroupBox8)
        Me.GroupBox3.Controls.Add(Me.cpdigits)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.cmbofontstyle)
        Me.GroupBox3.Location = New System.Drawing.Point(414, 7)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(274, 442)
        Me.GroupBox3.TabIndex = 122
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Appearance:"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(19, 62)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(117, 13)
        Me.Label14.TabIndex = 130
        Me.Label14.Text = "Digit background color:"
        '
        'chkfsbutt
        '
        Me.chkfsbutt.AutoSize = True
        Me.chkfsbutt.Location = New System.Drawing.Point(19, 411)
        Me.chkfsbutt.Name = "chkfsbutt"
        Me.chkfsbutt.Size = New System.Drawing.Size(156, 17)
        Me.chkfsbutt.TabIndex = 129
        Me.chkfsbutt.Text = "Show buttons in full-screen "
        Me.chkfsbutt.UseVisualStyleBackColor = True
        '
        'cmbobuttonstyle
        '
        Me.cmbobuttonstyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbobuttonstyle.FormattingEnabled = True
        Me.cmbobuttonstyle.Items.AddRange(New Object() {"Square flat simple", "Round flat simple"})
        Me.cmbobuttonstyle.Location = New System.Drawing.Point(19, 378)
        Me.cmbobuttonstyle.Name = "cmbobuttonstyle"
        Me.cmbobuttonstyle.Size = New System.Drawing.Size(234, 21)
        Me.cmbobuttonstyle.TabIndex = 128
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(16, 362)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(103, 13)
        Me.Label8.TabIndex = 127
        Me.Label8.Text = "Toolbar button style:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 302)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(242, 47)
        Me.Label4.TabIndex = 124
        Me.Label4.Text = "Click anywhere on the background in the image above to set digit color to color u" & _
    "nder the cursor. (You can move the digits around.)"
        '
        'pnlsample
        '
        Me.pnlsample.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlsample.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlsample.Controls.Add(Me.lblsample)
        Me.pnlsample.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.pnlsample.Location = New System.Drawing.Point(46, 209)
        Me.pnlsample.Name = "pnlsample"
        Me.pnlsample.Size = New System.Drawing.Size(180, 88)
        Me.pnlsample.TabIndex = 123
        '
        'lblsample
        '
        Me.lblsample.AutoSize = True
        Me.lblsample.BackColor = System.Drawing.Color.Black
        Me.lblsample.Font = New System.Drawing.Font("Digit", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsample.ForeColor = System.Drawing.Color.White
        Me.lblsample.Location = New System.Drawing.Point(20, 14)
        Me.lblsample.Name = "lblsample"
        Me.lblsample.Padding = New System.Windows.Forms.Padding(0, 2, 2, 4)
        Me.lblsample.Size = New System.Drawing.Size(66, 32)
        Me.lblsample.TabIndex = 0
        Me.lblsample.Text = "2:00"
        Me.lblsample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.cpbg)
        Me.GroupBox8.Controls.Add(Me.rbuttonbgcolor)
        Me.GroupBox8.Controls.Add(Me.rbuttonbgimg)
        Me.GroupBox8.Controls.Add(Me.bttnselbgimg)
        Me.GroupBox8.Location = New System.Drawing.Point(19, 113)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(236, 87)
        Me.GroupBox8.TabIndex = 122
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Window background:"
        '
        'rbuttonbgcolor
        '
        Me.rbuttonbgcolor.AutoSize = True
        Me.rbuttonbgcolor.Location = New System.Drawing.Point(17, 54)
        Me.rbuttonbgcolor.Name = "rbuttonbgcolor"
        Me.rbuttonbgcolor.Size = New System.Drawing.Size(49, 17)
        Me.rbuttonbgcolor.TabIndex = 123
        Me.rbuttonbgcolor.Text = "Color"
        Me.rbuttonbgcolor.UseVisualStyleBackColor = True
        '
        'rbuttonbgimg
        '
        Me.rbuttonbgimg.AutoSize = True
        Me.rbuttonbgimg.Checked = True
        Me.rbuttonbgimg.Location = New System.Drawing.Point(17, 22)
        Me.rbuttonbgimg.Name = "rbuttonbgimg"
        Me.rbuttonbgimg.Size = New System.Drawing.Size(54, 17)
        Me.rbuttonbgimg.TabIndex = 122
        Me.rbuttonbgimg.TabStop = True
        Me.rbuttonbgimg.Text = "Image"
        Me.rbuttonbgimg.UseVisualStyleBackColor = True
        '
        'bttnselbgimg
        '
        Me.bttnselbgimg.Location = New System.Drawing.Point(77, 22)
        Me.bttnselbgimg.Name = "bttnselbgimg"
        Me.bttnselbgimg.Size = New System.Drawing.Size(73, 20)
        Me.bttnselbgimg.TabIndex = 121
        Me.bttnselbgimg.Text = "Select"
        Me.bttnselbgimg.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(19, 19)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 13)
        Me.Label9.TabIndex = 108
        Me.Label9.Text = "Digit color:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(149, 19)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(57, 13)
        Me.Label13.TabIndex = 115
        Me.Label13.Text = "Digit Style:"
        '
        'cmbofontstyle
        '
        Me.cmbofontstyle.FormattingEnabled = True
        Me.cmbofontstyle.Items.AddRange(New Object() {"Digital LED", "Regular"})
        Me.cmbofontstyle.Location = New System.Drawing.Point(148, 36)
        Me.cmbofontstyle.Name = "cmbofontstyle"
        Me.cmbofontstyle.Size = New System.Drawing.Size(107, 21)
        Me.cmbofontstyle.TabIndex = 116
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tabgeneraloptions)
        Me.TabControl1.Controls.Add(Me.tabctoptions)
        Me.TabControl1.Location = New System.Drawing.Point(9, 7)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(717, 560)
        Me.TabControl1.TabIndex = 19
        '
        'opendlg
        '
        Me.opendlg.DereferenceLinks = False
        Me.opendlg.Filter = "All files|*.*"
        Me.opendlg.Title = "Add task..."
        '
        'cpdigitbg
        '
        Me.cpdigitbg.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cpdigitbg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cpdigitbg.FormattingEnabled = True
        Me.cpdigitbg.Location = New System.Drawing.Point(19, 79)
        Me.cpdigitbg.Name = "cpdigitbg"
        Me.cpdigitbg.SelectedItem = Nothing
        Me.cpdigitbg.SelectedValue = System.Drawing.Color.White
        Me.cpdigitbg.Size = New System.Drawing.Size(116, 21)
        Me.cpdigitbg.TabIndex = 131
        '
        'cpbg
        '
        Me.cpbg.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cpbg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cpbg.FormattingEnabled = True
        Me.cpbg.Location = New System.Drawing.Point(72, 52)
        Me.cpbg.Name = "cpbg"
        Me.cpbg.SelectedItem = Nothing
        Me.cpbg.SelectedValue = System.Drawing.Color.White
        Me.cpbg.Size = New System.Drawing.Size(142, 21)
        Me.cpbg.TabIndex = 124
        '
        'cpdigits
        '
        Me.cpdigits.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cpdigits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cpdigits.FormattingEnabled = True
        Me.cpdigits.Location = New System.Drawing.Point(19, 36)
        Me.cpdigits.Name = "cpdigits"
        Me.cpdigits.SelectedItem = Nothing
        Me.cpdigits.SelectedValue = System.Drawing.Color.White
        Me.cpdigits.Size = New System.Drawing.Size(116, 21)
        Me.cpdigits.TabIndex = 113
        '
        'cpvbg
        '
        Me.cpvbg.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cpvbg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cpvbg.FormattingEnabled = True
        Me.cpvbg.Location = New System.Drawing.Point(184, 78)
        Me.cpvbg.Name = "cpvbg"
        Me.cpvbg.SelectedItem = Nothing
        Me.cpvbg.SelectedValue = System.Drawing.Color.White
        Me.cpvbg.Size = New System.Drawing.Size(116, 21)
        Me.cpvbg.TabIndex = 114
        '
        'options
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(734, 627)
        Me.ControlBox = False
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "options"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Preferences"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tabctoptions.ResumeLayout(False)
        Me.tabctoptions.PerformLayout()
        Me.general.ResumeLayout(False)
        Me.general.PerformLayout()
        Me.pnlwsound.ResumeLayout(False)
        Me.pnlwsound.PerformLayout()
        Me.pnlticksound.ResumeLayout(False)
        Me.pnlticksound.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.pbvimg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.gbAlarm.ResumeLayout(False)
        Me.gbAlarm.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.volcontrolct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mplayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabgeneraloptions.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.pnlsample.ResumeLayout(False)
        Me.pnlsample.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
