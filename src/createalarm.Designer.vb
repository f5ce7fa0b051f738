<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class createalarm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(createalarm))
        Me.alarmtime = New System.Windows.Forms.DateTimePicker()
        Me.ts_days = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.bttnacbrowse = New System.Windows.Forms.Button()
        Me.bttnacstop = New System.Windows.Forms.Button()
        Me.bttnacplay = New System.Windows.Forms.Button()
        Me.comboacsounds = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbosnoozetime = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.bttnacprevmsg = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtmarqueemsg = New System.Windows.Forms.TextBox()
        Me.chkshowmarquee = New System.Windows.Forms.CheckBox()
        Me.chksnooze = New System.Windows.Forms.CheckBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.opendlg = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.bttntaskdelete = New System.Windows.Forms.Button()
        Me.bttntaskfile = New System.Windows.Forms.Button()
        Me.bttntaskurl = New System.Windows.Forms.Button()
        Me.bttnrec = New System.Windows.Forms.Button()
        Me.txtname = New System.Windows.Forms.TextBox()
        Me.bttnpuzzleprev = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.volcontrol = New System.Windows.Forms.TrackBar()
        Me.pnlmarquee = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbsnoozerep = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lvtasks = New System.Windows.Forms.ListView()
        Me.task = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.imglisttasks = New System.Windows.Forms.ImageList(Me.components)
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Chkloop = New System.Windows.Forms.CheckBox()
        Me.chkpuzzle = New System.Windows.Forms.CheckBox()
        Me.chkrepeat = New System.Windows.Forms.CheckBox()
        Me.cmboqs = New System.Windows.Forms.ComboBox()
        Me.pnldays = New System.Windows.Forms.Panel()
        Me.chktemp = New System.Windows.Forms.CheckBox()
        Me.chkautoadjvol = New System.Windows.Forms.CheckBox()
        Me.mplayer = New AxWMPLib.AxWindowsMediaPlayer()
        Me.chkenabled = New System.Windows.Forms.CheckBox()
        Me.chkfade = New System.Windows.Forms.CheckBox()
        Me.bttncrpl = New System.Windows.Forms.Button()
        Me.cpdigits = New cooltimer.ColorPicker()
        Me.ts_days.SuspendLayout()
        CType(Me.volcontrol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlmarquee.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnldays.SuspendLayout()
        CType(Me.mplayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'alarmtime
        '
        Me.alarmtime.CustomFormat = "h:mm tt"
        Me.alarmtime.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.alarmtime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.alarmtime.Location = New System.Drawing.Point(17, 26)
        Me.alarmtime.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.alarmtime.Name = "alarmtime"
        Me.alarmtime.ShowUpDown = True
        Me.alarmtime.Size = New System.Drawing.Size(114, 29)
        Me.alarmtime.TabIndex = 15
        Me.ToolTip2.SetToolTip(Me.alarmtime, "Set alarm time")
        '
        'ts_days
        '
        Me.ts_days.Dock = System.Windows.Forms.DockStyle.None
        Me.ts_days.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ts_days.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripButton7})
        Me.ts_days.Location = New System.Drawing.Point(5, 29)
        Me.ts_days.Name = "ts_days"
        Me.ts_days.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ts_days.Size = New System.Drawing.Size(219, 25)
        Me.ts_days.TabIndex = 16
        Me.ts_days.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.AutoToolTip = False
        Me.ToolStripButton1.CheckOnClick = True
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.ForeColor = System.Drawing.Color.Firebrick
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(31, 22)
        Me.ToolStripButton1.Tag = "0"
        Me.ToolStripButton1.Text = "Sun"
        Me.ToolStripButton1.ToolTipText = "Select days of the week"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.AutoToolTip = False
        Me.ToolStripButton2.Checked = True
        Me.ToolStripButton2.CheckOnClick = True
        Me.ToolStripButton2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(36, 22)
        Me.ToolStripButton2.Tag = "1"
        Me.ToolStripButton2.Text = "Mon"
        Me.ToolStripButton2.ToolTipText = "Select days of the week"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.AutoToolTip = False
        Me.ToolStripButton3.Checked = True
        Me.ToolStripButton3.CheckOnClick = True
        Me.ToolStripButton3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(31, 22)
        Me.ToolStripButton3.Tag = "2"
        Me.ToolStripButton3.Text = "Tue"
        Me.ToolStripButton3.ToolTipText = "Select days of the week"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.AutoToolTip = False
        Me.ToolStripButton4.Checked = True
        Me.ToolStripButton4.CheckOnClick = True
        Me.ToolStripButton4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(35, 22)
        Me.ToolStripButton4.Tag = "3"
        Me.ToolStripButton4.Text = "Wed"
        Me.ToolStripButton4.ToolTipText = "Select days of the week"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.AutoToolTip = False
        Me.ToolStripButton5.Checked = True
        Me.ToolStripButton5.CheckOnClick = True
        Me.ToolStripButton5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton5.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(32, 22)
        Me.ToolStripButton5.Tag = "4"
        Me.ToolStripButton5.Text = "Thu"
        Me.ToolStripButton5.ToolTipText = "Select days of the week"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.AutoToolTip = False
        Me.ToolStripButton6.Checked = True
        Me.ToolStripButton6.CheckOnClick = True
        Me.ToolStripButton6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton6.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(24, 22)
        Me.ToolStripButton6.Tag = "5"
        Me.ToolStripButton6.Text = "Fri"
        Me.ToolStripButton6.ToolTipText = "Select days of the week"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.AutoToolTip = False
        Me.ToolStripButton7.CheckOnClick = True
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton7.ForeColor = System.Drawing.Color.Firebrick
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(27, 22)
        Me.ToolStripButton7.Tag = "6"
        Me.ToolStripButton7.Text = "Sat"
        Me.ToolStripButton7.ToolTipText = "Select days of the week"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Time:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(2, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Days of the week:"
        '
        'bttnacbrowse
        '
        Me.bttnacbrowse.AutoSize = True
        Me.bttnacbrowse.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttnacbrowse.FlatAppearance.BorderSize = 0
        Me.bttnacbrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnacbrowse.Image = CType(resources.GetObject("bttnacbrowse.Image"), System.Drawing.Image)
        Me.bttnacbrowse.Location = New System.Drawing.Point(137, 130)
        Me.bttnacbrowse.Margin = New System.Windows.Forms.Padding(4)
        Me.bttnacbrowse.Name = "bttnacbrowse"
        Me.bttnacbrowse.Size = New System.Drawing.Size(22, 22)
        Me.bttnacbrowse.TabIndex = 32
        Me.ToolTip2.SetToolTip(Me.bttnacbrowse, "Browse for sound file or playlist file.")
        Me.bttnacbrowse.UseVisualStyleBackColor = True
        '
        'bttnacstop
        '
        Me.bttnacstop.AutoSize = True
        Me.bttnacstop.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttnacstop.FlatAppearance.BorderSize = 0
        Me.bttnacstop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnacstop.Image = CType(resources.GetObject("bttnacstop.Image"), System.Drawing.Image)
        Me.bttnacstop.Location = New System.Drawing.Point(260, 131)
        Me.bttnacstop.Margin = New System.Windows.Forms.Padding(4)
        Me.bttnacstop.Name = "bttnacstop"
        Me.bttnacstop.Size = New System.Drawing.Size(22, 22)
        Me.bttnacstop.TabIndex = 31
        Me.ToolTip2.SetToolTip(Me.bttnacstop, "Stop playing sound")
        Me.bttnacstop.UseVisualStyleBackColor = True
        '
        'bttnacplay
        '
        Me.bttnacplay.AutoSize = True
        Me.bttnacplay.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttnacplay.FlatAppearance.BorderSize = 0
        Me.bttnacplay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnacplay.Image = CType(resources.GetObject("bttnacplay.Image"), System.Drawing.Image)
        Me.bttnacplay.Location = New System.Drawing.Point(230, 131)
        Me.bttnacplay.Margin = New System.Windows.Forms.Padding(4)
        Me.bttnacplay.Name = "bttnacplay"
        Me.bttnacplay.Size = New System.Drawing.Size(22, 22)
        Me.bttnacplay.TabIndex = 30
        Me.ToolTip2.SetToolTip(Me.bttnacplay, "Play selected sound")
        Me.bttnacplay.UseVisualStyleBackColor = True
        '
        'comboacsounds
        '
        Me.comboacsounds.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboacsounds.FormattingEnabled = True
        Me.comboacsounds.Location = New System.Drawing.Point(16, 131)
        Me.comboacsounds.Margin = New System.Windows.Forms.Padding(4)
        Me.comboacsounds.Name = "comboacsounds"
        Me.comboacsounds.Size = New System.Drawing.Size(115, 21)
        Me.comboacsounds.TabIndex = 29
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Alarm Sound:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(168, 350)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(26, 13)
        Me.Label12.TabIndex = 44
        Me.Label12.Text = "min."
        '
        'cmbosnoozetime
        '
        Me.cmbosnoozetime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbosnoozetime.FormattingEnabled = True
        Me.cmbosnoozetime.Items.AddRange(New Object() {"1", "5", "10", "15", "20", "25", "30"})
        Me.cmbosnoozetime.Location = New System.Drawing.Point(129, 347)
        Me.cmbosnoozetime.Name = "cmbosnoozetime"
        Me.cmbosnoozetime.Size = New System.Drawing.Size(36, 21)
        Me.cmbosnoozetime.TabIndex = 43
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(81, 350)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(50, 13)
        Me.Label11.TabIndex = 42
        Me.Label11.Text = "Duration:"
        '
        'bttnacprevmsg
        '
        Me.bttnacprevmsg.AutoSize = True
        Me.bttnacprevmsg.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttnacprevmsg.FlatAppearance.BorderSize = 0
        Me.bttnacprevmsg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnacprevmsg.Image = CType(resources.GetObject("bttnacprevmsg.Image"), System.Drawing.Image)
        Me.bttnacprevmsg.Location = New System.Drawing.Point(240, 44)
        Me.bttnacprevmsg.Margin = New System.Windows.Forms.Padding(4)
        Me.bttnacprevmsg.Name = "bttnacprevmsg"
        Me.bttnacprevmsg.Size = New System.Drawing.Size(28, 28)
        Me.bttnacprevmsg.TabIndex = 41
        Me.ToolTip2.SetToolTip(Me.bttnacprevmsg, "Preview marquee message")
        Me.bttnacprevmsg.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 52)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 13)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Message font color:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 3)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(117, 13)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "Marquee message text:"
        '
        'txtmarqueemsg
        '
        Me.txtmarqueemsg.Location = New System.Drawing.Point(13, 20)
        Me.txtmarqueemsg.Margin = New System.Windows.Forms.Padding(4)
        Me.txtmarqueemsg.Name = "txtmarqueemsg"
        Me.txtmarqueemsg.Size = New System.Drawing.Size(289, 20)
        Me.txtmarqueemsg.TabIndex = 36
        Me.txtmarqueemsg.Text = "Time to get up!!"
        '
        'chkshowmarquee
        '
        Me.chkshowmarquee.Location = New System.Drawing.Point(17, 241)
        Me.chkshowmarquee.Margin = New System.Windows.Forms.Padding(4)
        Me.chkshowmarquee.Name = "chkshowmarquee"
        Me.chkshowmarquee.Size = New System.Drawing.Size(298, 17)
        Me.chkshowmarquee.TabIndex = 35
        Me.chkshowmarquee.Text = "Show scrolling marquee message when alarm sounds"
        Me.chkshowmarquee.UseVisualStyleBackColor = True
        '
        'chksnooze
        '
        Me.chksnooze.AutoSize = True
        Me.chksnooze.Checked = True
        Me.chksnooze.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chksnooze.Location = New System.Drawing.Point(18, 349)
        Me.chksnooze.Name = "chksnooze"
        Me.chksnooze.Size = New System.Drawing.Size(62, 17)
        Me.chksnooze.TabIndex = 45
        Me.chksnooze.Text = "Snooze"
        Me.chksnooze.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(81, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(72, 27)
        Me.Button1.TabIndex = 46
        Me.Button1.Text = "Save"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(2, 4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(72, 27)
        Me.Button2.TabIndex = 47
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'opendlg
        '
        Me.opendlg.DereferenceLinks = False
        Me.opendlg.Filter = "All files|*.*"
        Me.opendlg.Title = "Add task..."
        '
        'bttntaskdelete
        '
        Me.bttntaskdelete.AutoSize = True
        Me.bttntaskdelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttntaskdelete.FlatAppearance.BorderSize = 0
        Me.bttntaskdelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttntaskdelete.Image = CType(resources.GetObject("bttntaskdelete.Image"), System.Drawing.Image)
        Me.bttntaskdelete.Location = New System.Drawing.Point(282, 480)
        Me.bttntaskdelete.Margin = New System.Windows.Forms.Padding(4)
        Me.bttntaskdelete.Name = "bttntaskdelete"
        Me.bttntaskdelete.Size = New System.Drawing.Size(22, 22)
        Me.bttntaskdelete.TabIndex = 126
        Me.ToolTip2.SetToolTip(Me.bttntaskdelete, "Delete selected task")
        Me.bttntaskdelete.UseVisualStyleBackColor = True
        '
        'bttntaskfile
        '
        Me.bttntaskfile.AutoSize = True
        Me.bttntaskfile.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttntaskfile.FlatAppearance.BorderSize = 0
        Me.bttntaskfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttntaskfile.Image = CType(resources.GetObject("bttntaskfile.Image"), System.Drawing.Image)
        Me.bttntaskfile.Location = New System.Drawing.Point(282, 422)
        Me.bttntaskfile.Margin = New System.Windows.Forms.Padding(4)
        Me.bttntaskfile.Name = "bttntaskfile"
        Me.bttntaskfile.Size = New System.Drawing.Size(22, 22)
        Me.bttntaskfile.TabIndex = 127
        Me.ToolTip2.SetToolTip(Me.bttntaskfile, "Add program or document")
        Me.bttntaskfile.UseVisualStyleBackColor = True
        '
        'bttntaskurl
        '
        Me.bttntaskurl.AutoSize = True
        Me.bttntaskurl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttntaskurl.FlatAppearance.BorderSize = 0
        Me.bttntaskurl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttntaskurl.Image = CType(resources.GetObject("bttntaskurl.Image"), System.Drawing.Image)
        Me.bttntaskurl.Location = New System.Drawing.Point(282, 451)
        Me.bttntaskurl.Margin = New System.Windows.Forms.Padding(4)
        Me.bttntaskurl.Name = "bttntaskurl"
        Me.bttntaskurl.Size = New System.Drawing.Size(22, 22)
        Me.bttntaskurl.TabIndex = 128
        Me.ToolTip2.SetToolTip(Me.bttntaskurl, "Add Web address")
        Me.bttntaskurl.UseVisualStyleBackColor = True
        '
        'bttnrec
        '
        Me.bttnrec.AutoSize = True
        Me.bttnrec.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttnrec.FlatAppearance.BorderSize = 0
        Me.bttnrec.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnrec.Image = CType(resources.GetObject("bttnrec.Image"), System.Drawing.Image)
        Me.bttnrec.Location = New System.Drawing.Point(200, 132)
        Me.bttnrec.Margin = New System.Windows.Forms.Padding(4)
        Me.bttnrec.Name = "bttnrec"
        Me.bttnrec.Size = New System.Drawing.Size(22, 22)
        Me.bttnrec.TabIndex = 129
        Me.ToolTip2.SetToolTip(Me.bttnrec, "Record sound")
        Me.bttnrec.UseVisualStyleBackColor = True
        '
        'txtname
        '
        Me.txtname.Location = New System.Drawing.Point(137, 26)
        Me.txtname.Name = "txtname"
        Me.txtname.Size = New System.Drawing.Size(103, 20)
        Me.txtname.TabIndex = 49
        Me.txtname.Text = "Alarm"
        Me.ToolTip2.SetToolTip(Me.txtname, "Name this alarm")
        '
        'bttnpuzzleprev
        '
        Me.bttnpuzzleprev.AutoSize = True
        Me.bttnpuzzleprev.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttnpuzzleprev.FlatAppearance.BorderSize = 0
        Me.bttnpuzzleprev.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttnpuzzleprev.Image = CType(resources.GetObject("bttnpuzzleprev.Image"), System.Drawing.Image)
        Me.bttnpuzzleprev.Location = New System.Drawing.Point(190, 374)
        Me.bttnpuzzleprev.Margin = New System.Windows.Forms.Padding(4)
        Me.bttnpuzzleprev.Name = "bttnpuzzleprev"
        Me.bttnpuzzleprev.Size = New System.Drawing.Size(28, 28)
        Me.bttnpuzzleprev.TabIndex = 133
        Me.ToolTip2.SetToolTip(Me.bttnpuzzleprev, "Preview puzzle screen")
        Me.bttnpuzzleprev.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(135, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "Name:"
        '
        'ColorDialog1
        '
        Me.ColorDialog1.AnyColor = True
        Me.ColorDialog1.FullOpen = True
        Me.ColorDialog1.SolidColorOnly = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(84, 165)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(45, 13)
        Me.Label8.TabIndex = 53
        Me.Label8.Text = "Volume:"
        '
        'volcontrol
        '
        Me.volcontrol.AutoSize = False
        Me.volcontrol.Location = New System.Drawing.Point(138, 165)
        Me.volcontrol.Margin = New System.Windows.Forms.Padding(4)
        Me.volcontrol.Maximum = 100
        Me.volcontrol.Name = "volcontrol"
        Me.volcontrol.Size = New System.Drawing.Size(168, 21)
        Me.volcontrol.TabIndex = 52
        Me.volcontrol.TickFrequency = 10
        Me.volcontrol.Value = 75
        '
        'pnlmarquee
        '
        Me.pnlmarquee.Controls.Add(Me.Label5)
        Me.pnlmarquee.Controls.Add(Me.cpdigits)
        Me.pnlmarquee.Controls.Add(Me.txtmarqueemsg)
        Me.pnlmarquee.Controls.Add(Me.Label4)
        Me.pnlmarquee.Controls.Add(Me.bttnacprevmsg)
        Me.pnlmarquee.Location = New System.Drawing.Point(4, 263)
        Me.pnlmarquee.Name = "pnlmarquee"
        Me.pnlmarquee.Size = New System.Drawing.Size(315, 76)
        Me.pnlmarquee.TabIndex = 115
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(196, 350)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(45, 13)
        Me.Label7.TabIndex = 116
        Me.Label7.Text = "Repeat:"
        '
        'cmbsnoozerep
        '
        Me.cmbsnoozerep.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbsnoozerep.FormattingEnabled = True
        Me.cmbsnoozerep.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "10"})
        Me.cmbsnoozerep.Location = New System.Drawing.Point(239, 347)
        Me.cmbsnoozerep.Name = "cmbsnoozerep"
        Me.cmbsnoozerep.Size = New System.Drawing.Size(36, 21)
        Me.cmbsnoozerep.TabIndex = 117
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(277, 350)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 13)
        Me.Label9.TabIndex = 118
        Me.Label9.Text = "times"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Location = New System.Drawing.Point(154, 521)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(156, 32)
        Me.Panel1.TabIndex = 119
        '
        'lvtasks
        '
        Me.lvtasks.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.task})
        Me.lvtasks.FullRowSelect = True
        Me.lvtasks.GridLines = True
        Me.lvtasks.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvtasks.LargeImageList = Me.imglisttasks
        Me.lvtasks.Location = New System.Drawing.Point(17, 422)
        Me.lvtasks.MultiSelect = False
        Me.lvtasks.Name = "lvtasks"
        Me.lvtasks.Size = New System.Drawing.Size(258, 88)
        Me.lvtasks.SmallImageList = Me.imglisttasks
        Me.lvtasks.TabIndex = 120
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
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 406)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(58, 13)
        Me.Label10.TabIndex = 121
        Me.Label10.Text = "Run tasks:"
        '
        'Chkloop
        '
        Me.Chkloop.AutoSize = True
        Me.Chkloop.Location = New System.Drawing.Point(17, 164)
        Me.Chkloop.Name = "Chkloop"
        Me.Chkloop.Size = New System.Drawing.Size(50, 17)
        Me.Chkloop.TabIndex = 124
        Me.Chkloop.Text = "Loop"
        Me.Chkloop.UseVisualStyleBackColor = True
        '
        'chkpuzzle
        '
        Me.chkpuzzle.AutoSize = True
        Me.chkpuzzle.Location = New System.Drawing.Point(18, 381)
        Me.chkpuzzle.Name = "chkpuzzle"
        Me.chkpuzzle.Size = New System.Drawing.Size(165, 17)
        Me.chkpuzzle.TabIndex = 130
        Me.chkpuzzle.Text = "Solve puzzle to turn off alarm."
        Me.chkpuzzle.UseVisualStyleBackColor = True
        '
        'chkrepeat
        '
        Me.chkrepeat.Checked = True
        Me.chkrepeat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkrepeat.Location = New System.Drawing.Point(17, 60)
        Me.chkrepeat.Name = "chkrepeat"
        Me.chkrepeat.Size = New System.Drawing.Size(61, 37)
        Me.chkrepeat.TabIndex = 134
        Me.chkrepeat.Text = "Repeat weekly"
        Me.chkrepeat.UseVisualStyleBackColor = True
        '
        'cmboqs
        '
        Me.cmboqs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboqs.FormattingEnabled = True
        Me.cmboqs.Items.AddRange(New Object() {"Quick select...", "Just weekdays", "Just weekend"})
        Me.cmboqs.Location = New System.Drawing.Point(110, 2)
        Me.cmboqs.Name = "cmboqs"
        Me.cmboqs.Size = New System.Drawing.Size(110, 21)
        Me.cmboqs.TabIndex = 135
        '
        'pnldays
        '
        Me.pnldays.Controls.Add(Me.Label2)
        Me.pnldays.Controls.Add(Me.cmboqs)
        Me.pnldays.Controls.Add(Me.ts_days)
        Me.pnldays.Location = New System.Drawing.Point(87, 60)
        Me.pnldays.Name = "pnldays"
        Me.pnldays.Size = New System.Drawing.Size(227, 59)
        Me.pnldays.TabIndex = 136
        '
        'chktemp
        '
        Me.chktemp.Location = New System.Drawing.Point(18, 517)
        Me.chktemp.Name = "chktemp"
        Me.chktemp.Size = New System.Drawing.Size(130, 35)
        Me.chktemp.TabIndex = 139
        Me.chktemp.Text = "Apply changes only to next occurence."
        Me.chktemp.UseVisualStyleBackColor = True
        '
        'chkautoadjvol
        '
        Me.chkautoadjvol.AutoSize = True
        Me.chkautoadjvol.Checked = True
        Me.chkautoadjvol.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkautoadjvol.Location = New System.Drawing.Point(18, 215)
        Me.chkautoadjvol.Name = "chkautoadjvol"
        Me.chkautoadjvol.Size = New System.Drawing.Size(278, 17)
        Me.chkautoadjvol.TabIndex = 140
        Me.chkautoadjvol.Text = "Automatically adjust system volume when time expires"
        Me.chkautoadjvol.UseVisualStyleBackColor = True
        '
        'mplayer
        '
        Me.mplayer.Enabled = True
        Me.mplayer.Location = New System.Drawing.Point(239, 381)
        Me.mplayer.Margin = New System.Windows.Forms.Padding(4)
        Me.mplayer.Name = "mplayer"
        Me.mplayer.OcxState = CType(resources.GetObject("mplayer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mplayer.Size = New System.Drawing.Size(250, 45)
        Me.mplayer.TabIndex = 51
        Me.mplayer.Visible = False
        '
        'chkenabled
        '
        Me.chkenabled.AutoSize = True
        Me.chkenabled.Checked = True
        Me.chkenabled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkenabled.Location = New System.Drawing.Point(248, 29)
        Me.chkenabled.Name = "chkenabled"
        Me.chkenabled.Size = New System.Drawing.Size(65, 17)
        Me.chkenabled.TabIndex = 143
        Me.chkenabled.Text = "Enabled"
        Me.chkenabled.UseVisualStyleBackColor = True
        '
        'chkfade
        '
        Me.chkfade.AutoSize = True
        Me.chkfade.Checked = True
        Me.chkfade.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkfade.Location = New System.Drawing.Point(18, 194)
        Me.chkfade.Name = "chkfade"
        Me.chkfade.Size = New System.Drawing.Size(124, 17)
        Me.chkfade.TabIndex = 145
        Me.chkfade.Text = "Fade-in sound slowly"
        Me.chkfade.UseVisualStyleBackColor = True
        '
        'bttncrpl
        '
        Me.bttncrpl.AutoSize = True
        Me.bttncrpl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.bttncrpl.FlatAppearance.BorderSize = 0
        Me.bttncrpl.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bttncrpl.Image = CType(resources.GetObject("bttncrpl.Image"), System.Drawing.Image)
        Me.bttncrpl.Location = New System.Drawing.Point(167, 132)
        Me.bttncrpl.Margin = New System.Windows.Forms.Padding(4)
        Me.bttncrpl.Name = "bttncrpl"
        Me.bttncrpl.Size = New System.Drawing.Size(22, 22)
        Me.bttncrpl.TabIndex = 146
        Me.ToolTip2.SetToolTip(Me.bttncrpl, "Create/Edit Playlist")
        Me.bttncrpl.UseVisualStyleBackColor = True
        '
        'cpdigits
        '
        Me.cpdigits.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cpdigits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cpdigits.FormattingEnabled = True
        Me.cpdigits.Location = New System.Drawing.Point(113, 49)
        Me.cpdigits.Name = "cpdigits"
        Me.cpdigits.SelectedItem = Nothing
        Me.cpdigits.SelectedValue = System.Drawing.Color.White
        Me.cpdigits.Size = New System.Drawing.Size(116, 21)
        Me.cpdigits.TabIndex = 114
        '
        'createalarm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 560)
        Me.Controls.Add(Me.bttncrpl)
        Me.Controls.Add(Me.chkfade)
        Me.Controls.Add(Me.chkenabled)
        Me.Controls.Add(Me.chkautoadjvol)
        Me.Controls.Add(Me.chktemp)
        Me.Controls.Add(Me.pnldays)
        Me.Controls.Add(Me.chkrepeat)
        Me.Controls.Add(Me.bttnpuzzleprev)
        Me.Controls.Add(Me.chkpuzzle)
        Me.Controls.Add(Me.bttnrec)
        Me.Controls.Add(Me.bttntaskurl)
        Me.Controls.Add(Me.bttntaskfile)
        Me.Controls.Add(Me.bttntaskdelete)
        Me.Controls.Add(Me.Chkloop)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lvtasks)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmbsnoozerep)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.pnlmarquee)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.volcontrol)
        Me.Controls.Add(Me.mplayer)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtname)
        Me.Controls.Add(Me.chksnooze)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmbosnoozetime)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.chkshowmarquee)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.bttnacbrowse)
        Me.Controls.Add(Me.bttnacstop)
        Me.Controls.Add(Me.bttnacplay)
        Me.Controls.Add(Me.comboacsounds)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.alarmtime)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "createalarm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create Alarm"
        Me.ts_days.ResumeLayout(False)
        Me.ts_days.PerformLayout()
        CType(Me.volcontrol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlmarquee.ResumeLayout(False)
        Me.pnlmarquee.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.pnldays.ResumeLayout(False)
        Me.pnldays.PerformLayout()
        CType(Me.mplayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents alarmtime As System.Windows.Forms.DateTimePicker
    Friend WithEvents ts_days As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents bttnacbrowse As System.Windows.Forms.Button
    Friend WithEvents bttnacstop As System.Windows.Forms.Button
    Friend WithEvents bttnacplay As System.Windows.Forms.Button
    Friend WithEvents comboacsounds As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbosnoozetime As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents bttnacprevmsg As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtmarqueemsg As System.Windows.Forms.TextBox
    Friend WithEvents chkshowmarquee As System.Windows.Forms.CheckBox
    Friend WithEvents chksnooze As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents opendlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents txtname As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents mplayer As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents volcontrol As System.Windows.Forms.TrackBar
    Friend WithEvents cpdigits As cooltimer.ColorPicker
    Friend WithEvents pnlmarquee As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbsnoozerep As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lvtasks As System.Windows.Forms.ListView
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents task As System.Windows.Forms.ColumnHeader
    Friend WithEvents Chkloop As System.Windows.Forms.CheckBox
    Friend WithEvents bttntaskdelete As System.Windows.Forms.Button
    Friend WithEvents bttntaskfile As System.Windows.Forms.Button
    Friend WithEvents bttntaskurl As System.Windows.Forms.Button
    Friend WithEvents imglisttasks As System.Windows.Forms.ImageList
    Friend WithEvents bttnrec As System.Windows.Forms.Button
    Friend WithEvents chkpuzzle As System.Windows.Forms.CheckBox
    Friend WithEvents bttnpuzzleprev As System.Windows.Forms.Button
    Friend WithEvents chkrepeat As System.Windows.Forms.CheckBox
    Friend WithEvents cmboqs As System.Windows.Forms.ComboBox
    Friend WithEvents pnldays As System.Windows.Forms.Panel
    Friend WithEvents chktemp As System.Windows.Forms.CheckBox
    Friend WithEvents chkautoadjvol As System.Windows.Forms.CheckBox
    Friend WithEvents chkenabled As System.Windows.Forms.CheckBox
    Friend WithEvents chkfade As System.Windows.Forms.CheckBox
    Friend WithEvents bttncrpl As System.Windows.Forms.Button
End Class
