Partial Public Class ctimermain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctimermain))
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ContentsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FeedbackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuswcopy = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuswclipcopy = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlct = New System.Windows.Forms.Panel
        Me.mnupresetpop = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.presetpopheader = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuaddpresetpop = New System.Windows.Forms.ToolStripMenuItem
        Me.presetpopsep = New System.Windows.Forms.ToolStripSeparator
        Me.pbct = New System.Windows.Forms.ProgressBar
        Me.ts = New System.Windows.Forms.ToolStrip
        Me.tsbpref = New System.Windows.Forms.ToolStripDropDownButton
        Me.mnupref = New System.Windows.Forms.ToolStripMenuItem
        Me.mnucdalarm = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuvis = New System.Windows.Forms.ToolStripMenuItem
        Me.mnumode = New System.Windows.Forms.ToolStripMenuItem
        Me.mnumodect = New System.Windows.Forms.ToolStripMenuItem
        Me.mnumodeac = New System.Windows.Forms.ToolStripMenuItem
        Me.mnumodesw = New System.Windows.Forms.ToolStripMenuItem
        Me.mnubgimg = New System.Windows.Forms.ToolStripMenuItem
        Me.mnufs = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuprefsep = New System.Windows.Forms.ToolStripSeparator
        Me.mnupresets = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuaddpreset = New System.Windows.Forms.ToolStripMenuItem
        Me.mnupresetshortcut = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuprefsep2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnulabel = New System.Windows.Forms.ToolStripMenuItem
        Me.mnulabels = New System.Windows.Forms.ToolStripMenuItem
        Me.NoneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.VisitSolriNorcomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuprefexit = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbshare = New System.Windows.Forms.ToolStripDropDownButton
        Me.mnusharefb = New System.Windows.Forms.ToolStripMenuItem
        Me.mnusharetwitter = New System.Windows.Forms.ToolStripMenuItem
        Me.mnusharepint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnusharegplus = New System.Windows.Forms.ToolStripMenuItem
        Me.mnushareemail = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbhelp = New System.Windows.Forms.ToolStripDropDownButton
        Me.mnuhelpcontents = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuhints = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuupdate = New System.Windows.Forms.ToolStripMenuItem
        Me.mnudonate = New System.Windows.Forms.ToolStripMenuItem
        Me.mnufeedback = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuabout = New System.Windows.Forms.ToolStripMenuItem
        Me.ctudhour = New cooltimer.nud
        Me.ctudmin = New cooltimer.nud
        Me.ctudsec = New cooltimer.nud
        Me.ToolStripct = New System.Windows.Forms.ToolStrip
        Me.mnutb = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnubttns = New System.Windows.Forms.ToolStripMenuItem
        Me.mnubttns_s = New System.Windows.Forms.ToolStripMenuItem
        Me.mnubttns_r = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbstart = New System.Windows.Forms.ToolStripButton
        Me.tsbpause = New System.Windows.Forms.ToolStripButton
        Me.tsbcdreset = New System.Windows.Forms.ToolStripButton
        Me.tsbalarmoff = New System.Windows.Forms.ToolStripButton
        Me.lblmin = New System.Windows.Forms.Label
        Me.lblsec = New System.Windows.Forms.Label
        Me.lblhr = New System.Windows.Forms.Label
        Me.OptionsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.helpp = New System.Windows.Forms.HelpProvider
        Me.tray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.traymenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.mnutraypref = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.HelpToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnutrayabout = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.traymnuexit = New System.Windows.Forms.ToolStripMenuItem
        Me.pnlac = New System.Windows.Forms.Panel
        Me.lblnext = New System.Windows.Forms.Label
        Me.lblnextalm = New System.Windows.Forms.Label
        Me.ToolStripac = New System.Windows.Forms.ToolStrip
        Me.tsbcreatealarm = New System.Windows.Forms.ToolStripButton
        Me.tsbmanagealarms = New System.Windows.Forms.ToolStripButton
        Me.tsbalarmoff2 = New System.Windows.Forms.ToolStripButton
        Me.tsbsnooze = New System.Windows.Forms.ToolStripButton
        Me.lblcurrtm = New System.Windows.Forms.Label
        Me.lblcurrtime = New System.Windows.Forms.Label
        Me.tmralarmclock = New System.Windows.Forms.Timer(Me.components)
        Me.pnlsw = New System.Windows.Forms.Panel
        Me.lblelapsed = New System.Windows.Forms.Label
        Me.ToolStripsw = New System.Windows.Forms.ToolStrip
        Me.tsbswstart = New System.Windows.Forms.ToolStripButton
        Me.tsbswpause = New System.Windows.Forms.ToolStripButton
        Me.tsbswreset = New System.Windows.Forms.ToolStripButton
        Me.lblswtime = New System.Windows.Forms.Label
        Me.tmrstopwatch = New System.Windows.Forms.Timer(Me.components)
        Me.tmrshake = New System.Windows.Forms.Timer(Me.components)
        Me.sb = New System.Windows.Forms.StatusBar
        Me.sbstatus = New System.Windows.Forms.StatusBarPanel
        Me.sbmode = New System.Windows.Forms.StatusBarPanel
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.sbmodemenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.sbctmenuitem = New System.Windows.Forms.ToolStripMenuItem
        Me.sbacmenuitem = New System.Windows.Forms.ToolStripMenuItem
        Me.sbswmenuitem = New System.Windows.Forms.ToolStripMenuItem
        Me.bg1 = New System.ComponentModel.BackgroundWorker
        Me.ToolTipalarmoff = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmralarmclock2 = New System.Timers.Timer
        Me.tmrupdatecheck = New System.Windows.Forms.Timer(Me.components)
        Me.tmrautosilence = New System.Timers.Timer
        Me.tmrfadein = New System.Timers.Timer
        Me.tmrcountup = New System.Windows.Forms.Timer(Me.components)
        Me.mplayer = New AxWMPLib.AxWindowsMediaPlayer
        Me.mnuswcopy.SuspendLayout()
        Me.pnlct.SuspendLayout()
        Me.mnupresetpop.SuspendLayout()
        Me.ts.SuspendLayout()
        CType(Me.ctudhour, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctudmin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctudsec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripct.SuspendLayout()
        Me.mnutb.SuspendLayout()
        Me.traymenu.SuspendLayout()
        Me.pnlac.SuspendLayout()
        Me.ToolStripac.SuspendLayout()
        Me.pnlsw.SuspendLayout()
        Me.ToolStripsw.SuspendLayout()
        CType(Me.sbstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbmode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbmodemenu.SuspendLayout()
        CType(Me.tmralarmclock2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrautosilence, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tmrfadein, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mplayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem1, Me.ToolStripMenuItem1, Me.AboutToolStripMenuItem, Me.FeedbackToolStripMenuItem})
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem1.Text = "Help"
        '
        'ContentsToolStripMenuItem1
        '
        Me.ContentsToolStripMenuItem1.Name = "ContentsToolStripMenuItem1"
        Me.ContentsToolStripMenuItem1.Size = New System.Drawing.Size(124, 22)
        Me.ContentsToolStripMenuItem1.Text = "Contents"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(121, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'FeedbackToolStripMenuItem
        '
        Me.FeedbackToolStripMenuItem.Name = "FeedbackToolStripMenuItem"
        Me.FeedbackToolStripMenuItem.Size = New System.Drawing.Size(124, 22)
        Me.FeedbackToolStripMenuItem.Text = "Feedback"
        '
        'mnuswcopy
        '
        Me.mnuswcopy.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuswclipcopy})
        Me.mnuswcopy.Name = "ContextMenuStrip2"
        Me.mnuswcopy.Size = New System.Drawing.Size(103, 26)
        '
        'mnuswclipcopy
        '
        Me.mnuswclipcopy.Name = "mnuswclipcopy"
        Me.mnuswclipcopy.Size = New System.Drawing.Size(102, 22)
        Me.mnuswclipcopy.Text = "Copy"
        '
        'pnlct
        '
        Me.pnlct.BackColor = System.Drawing.Color.FromArgb(CType(CType(151, Byte), Integer), CType(CType(89, Byte), Integer), CType(CType(219, Byte), Integer))
        Me.pnlct.BackgroundImage = CType(resources.GetObject("pnlct.BackgroundImage"), System.Drawing.Image)
        Me.pnlct.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlct.ContextMenuStrip = Me.mnupresetpop
        Me.pnlct.Controls.Add(Me.pbct)
        Me.pnlct.Controls.Add(Me.ts)
        Me.pnlct.Controls.Add(Me.ctudhour)
        Me.pnlct.Controls.Add(Me.ctudmin)
        Me.pnlct.Controls.Add(Me.ctudsec)
        Me.pnlct.Controls.Add(Me.ToolStripct)
        Me.pnlct.Controls.Add(Me.lblmin)
        Me.pnlct.Controls.Add(Me.lblsec)
        Me.pnlct.Controls.Add(Me.lblhr)
        Me.pnlct.Location = New System.Drawing.Point(0, 0)
        Me.pnlct.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlct.Name = "pnlct"
        Me.pnlct.Size = New System.Drawing.Size(267, 132)
        Me.pnlct.TabIndex = 99
        '
        'mnupresetpop
        '
        Me.mnupresetpop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.presetpopheader, Me.mnuaddpresetpop, Me.presetpopsep})
        Me.mnupresetpop.Name = "presetpop"
        Me.mnupresetpop.ShowImageMargin = False
        Me.mnupresetpop.Size = New System.Drawing.Size(216, 54)
        '
        'presetpopheader
        '
        Me.presetpopheader.DoubleClickEnabled = True
        Me.presetpopheader.Name = "presetpopheader"
        Me.presetpopheader.Size = New System.Drawing.Size(215, 22)
        Me.presetpopheader.Text = "Presets"
        '
        'mnuaddpresetpop
        '
        Me.mnuaddpresetpop.Name = "mnuaddpresetpop"
        Me.mnuaddpresetpop.Size = New System.Drawing.Size(215, 22)
        Me.mnuaddpresetpop.Text = "Add currently set time as preset"
        '
        'presetpopsep
        '
        Me.presetpopsep.Name = "presetpopsep"
        Me.presetpopsep.Size = New System.Drawing.Size(212, 6)
        '
        'pbct
        '
        Me.pbct.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.pbct.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pbct.ForeColor = System.Drawing.Color.DodgerBlue
        Me.pbct.Location = New System.Drawing.Point(0, 120)
        Me.pbct.MarqueeAnimationSpeed = 0
        Me.pbct.Name = "pbct"
        Me.pbct.Size = New System.Drawing.Size(267, 12)
        Me.pbct.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbct.TabIndex = 111
        '
        'ts
        '
        Me.ts.Dock = System.Windows.Forms.DockStyle.None
        Me.ts.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbpref, Me.tsbshare, Me.tsbhelp})
        Me.ts.Location = New System.Drawing.Point(30, 9)
        Me.ts.Name = "ts"
        Me.ts.Size = New System.Drawing.Size(120, 39)
        Me.ts.TabIndex = 110
        Me.ts.Text = "ToolStrip1"
        Me.ts.Visible = False
        '
        'tsbpref
        '
        Me.tsbpref.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbpref.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnupref, Me.mnucdalarm, Me.mnuvis, Me.mnumode, Me.mnubgimg, Me.mnufs, Me.ToolStripMenuItem2, Me.mnuprefsep, Me.mnupresets, Me.mnuaddpreset, Me.mnupresetshortcut, Me.mnuprefsep2, Me.mnulabel, Me.mnulabels, Me.ToolStripSeparator1, Me.VisitSolriNorcomToolStripMenuItem, Me.ToolStripMenuItem4, Me.ToolStripSeparator2, Me.mnuprefexit})
        Me.tsbpref.Image = CType(resources.GetObject("tsbpref.Image"), System.Drawing.Image)
        Me.tsbpref.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbpref.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbpref.MergeIndex = 4
        Me.tsbpref.Name = "tsbpref"
        Me.tsbpref.ShowDropDownArrow = False
        Me.tsbpref.Size = New System.Drawing.Size(36, 36)
        Me.tsbpref.Text = "Options"
        Me.tsbpref.ToolTipText = "Tools"
        '
        'mnupref
        '
        Me.mnupref.AutoSize = False
        Me.mnupref.Image = CType(resources.GetObject("mnupref.Image"), System.Drawing.Image)
        Me.mnupref.Name = "mnupref"
        Me.mnupref.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnupref.Size = New System.Drawing.Size(285, 22)
        Me.mnupref.Text = "Preferences..."
        '
        'mnucdalarm
        '
        Me.mnucdalarm.Name = "mnucdalarm"
        Me.mnucdalarm.Size = New System.Drawing.Size(277, 22)
        Me.mnucdalarm.Text = "Countdown alarm..."
        '
        'mnuvis
        '
        Me.mnuvis.CheckOnClick = True
        Me.mnuvis.Name = "mnuvis"
        Me.mnuvis.Size = New System.Drawing.Size(277, 22)
        Me.mnuvis.Text = "Visualization"
        '
        'mnumode
        '
        Me.mnumode.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnumodect, Me.mnumodeac, Me.mnumodesw})
        Me.mnumode.Name = "mnumode"
        Me.mnumode.Size = New System.Drawing.Size(277, 22)
        Me.mnumode.Text = "Mode"
        '
        'mnumodect
        '
        Me.mnumodect.CheckOnClick = True
        Me.mnumodect.Name = "mnumodect"
        Me.mnumodect.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.mnumodect.Size = New System.Drawing.Size(212, 22)
        Me.mnumodect.Text = "Countdown Timer"
        '
        'mnumodeac
        '
        Me.mnumodeac.CheckOnClick = True
        Me.mnumodeac.Name = "mnumodeac"
        Me.mnumodeac.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnumodeac.Size = New System.Drawing.Size(212, 22)
        Me.mnumodeac.Text = "Alarm Clock"
        '
        'mnumodesw
        '
        Me.mnumodesw.CheckOnClick = True
        Me.mnumodesw.Name = "mnumodesw"
        Me.mnumodesw.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnumodesw.Size = New System.Drawing.Size(212, 22)
        Me.mnumodesw.Text = "Stopwatch"
        '
        'mnubgimg
        '
        Me.mnubgimg.Name = "mnubgimg"
        Me.mnubgimg.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.mnubgimg.Size = New System.Drawing.Size(277, 22)
        Me.mnubgimg.Text = "Window background image..."
        '
        'mnufs
        '
        Me.mnufs.AutoSize = False
        Me.mnufs.CheckOnClick = True
        Me.mnufs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnufs.Image = CType(resources.GetObject("mnufs.Image"), System.Drawing.Image)
        Me.mnufs.Name = "mnufs"
        Me.mnufs.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnufs.Size = New System.Drawing.Size(285, 22)
        Me.mnufs.Text = "Full screen digits"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(277, 22)
        Me.ToolStripMenuItem2.Text = "Open new timer "
        '
        'mnuprefsep
        '
        Me.mnuprefsep.Name = "mnuprefsep"
        Me.mnuprefsep.Size = New System.Drawing.Size(274, 6)
        '
        'mnupresets
        '
        Me.mnupresets.AutoSize = False
        Me.mnupresets.Image = CType(resources.GetObject("mnupresets.Image"), System.Drawing.Image)
        Me.mnupresets.Name = "mnupresets"
        Me.mnupresets.Size = New System.Drawing.Size(285, 22)
        Me.mnupresets.Text = "Preset times"
        '
        'mnuaddpreset
        '
        Me.mnuaddpreset.AutoSize = False
        Me.mnuaddpreset.Image = CType(resources.GetObject("mnuaddpreset.Image"), System.Drawing.Image)
        Me.mnuaddpreset.Name = "mnuaddpreset"
        Me.mnuaddpreset.ShortcutKeyDisplayString = ""
        Me.mnuaddpreset.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuaddpreset.Size = New System.Drawing.Size(285, 22)
        Me.mnuaddpreset.Text = "Add currently set time as preset"
        '
        'mnupresetshortcut
        '
        Me.mnupresetshortcut.Name = "mnupresetshortcut"
        Me.mnupresetshortcut.Size = New System.Drawing.Size(277, 22)
        Me.mnupresetshortcut.Text = "Create preset shortcut on Desktop"
        '
        'mnuprefsep2
        '
        Me.mnuprefsep2.Name = "mnuprefsep2"
        Me.mnuprefsep2.Size = New System.Drawing.Size(274, 6)
        '
        'mnulabel
        '
        Me.mnulabel.Name = "mnulabel"
        Me.mnulabel.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnulabel.Size = New System.Drawing.Size(277, 22)
        Me.mnulabel.Text = "Label..."
        '
        'mnulabels
        '
        Me.mnulabels.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NoneToolStripMenuItem})
        Me.mnulabels.Name = "mnulabels"
        Me.mnulabels.Size = New System.Drawing.Size(277, 22)
        Me.mnulabels.Text = "Previously used labels"
        '
        'NoneToolStripMenuItem
        '
        Me.NoneToolStripMenuItem.Enabled = False
        Me.NoneToolStripMenuItem.Name = "NoneToolStripMenuItem"
        Me.NoneToolStripMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.NoneToolStripMenuItem.Text = "None"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(274, 6)
        '
        'VisitSolriNorcomToolStripMenuItem
        '
        Me.VisitSolriNorcomToolStripMenuItem.Image = CType(resources.GetObject("VisitSolriNorcomToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VisitSolriNorcomToolStripMenuItem.Name = "VisitSolriNorcomToolStripMenuItem"
        Me.VisitSolriNorcomToolStripMenuItem.Size = New System.Drawing.Size(277, 22)
        Me.VisitSolriNorcomToolStripMenuItem.Text = "Visit SolriNor.com"
        Me.VisitSolriNorcomToolStripMenuItem.ToolTipText = "Thousands of free downloads for Windows, Mac, and Linux"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(277, 22)
        Me.ToolStripMenuItem4.Text = "Get Cool Timer Deluxe!"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(274, 6)
        '
        'mnuprefexit
        '
        Me.mnuprefexit.Name = "mnuprefexit"
        Me.mnuprefexit.Size = New System.Drawing.Size(277, 22)
        Me.mnuprefexit.Text = "Exit"
        '
        'tsbshare
        '
        Me.tsbshare.AutoSize = False
        Me.tsbshare.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbshare.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusharefb, Me.mnusharetwitter, Me.mnusharepint, Me.mnusharegplus, Me.mnushareemail})
        Me.tsbshare.Image = CType(resources.GetObject("tsbshare.Image"), System.Drawing.Image)
        Me.tsbshare.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbshare.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbshare.MergeIndex = 4
        Me.tsbshare.Name = "tsbshare"
        Me.tsbshare.ShowDropDownArrow = False
        Me.tsbshare.Size = New System.Drawing.Size(36, 35)
        Me.tsbshare.Text = "Share"
        '
        'mnusharefb
        '
        Me.mnusharefb.AutoSize = False
        Me.mnusharefb.Image = CType(resources.GetObject("mnusharefb.Image"), System.Drawing.Image)
        Me.mnusharefb.Name = "mnusharefb"
        Me.mnusharefb.Size = New System.Drawing.Size(160, 22)
        Me.mnusharefb.Text = "Facebook"
        '
        'mnusharetwitter
        '
        Me.mnusharetwitter.AutoSize = False
        Me.mnusharetwitter.Image = CType(resources.GetObject("mnusharetwitter.Image"), System.Drawing.Image)
        Me.mnusharetwitter.Name = "mnusharetwitter"
        Me.mnusharetwitter.Size = New System.Drawing.Size(160, 22)
        Me.mnusharetwitter.Text = "Twitter"
        '
        'mnusharepint
        '
        Me.mnusharepint.AutoSize = False
        Me.mnusharepint.Image = CType(resources.GetObject("mnusharepint.Image"), System.Drawing.Image)
        Me.mnusharepint.Name = "mnusharepint"
        Me.mnusharepint.Size = New System.Drawing.Size(160, 22)
        Me.mnusharepint.Text = "Pinterest"
        '
        'mnusharegplus
        '
        Me.mnusharegplus.AutoSize = False
        Me.mnusharegplus.Image = CType(resources.GetObject("mnusharegplus.Image"), System.Drawing.Image)
        Me.mnusharegplus.Name = "mnusharegplus"
        Me.mnusharegplus.Size = New System.Drawing.Size(160, 22)
        Me.mnusharegplus.Text = "Google+"
        '
        'mnushareemail
        '
        Me.mnushareemail.AutoSize = False
        Me.mnushareemail.Image = CType(resources.GetObject("mnushareemail.Image"), System.Drawing.Image)
        Me.mnushareemail.Name = "mnushareemail"
        Me.mnushareemail.Size = New System.Drawing.Size(160, 22)
        Me.mnushareemail.Text = "Email"
        '
        'tsbhelp
        '
        Me.tsbhelp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbhelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuhelpcontents, Me.mnuhints, Me.ToolStripSeparator4, Me.mnuupdate, Me.mnudonate, Me.mnufeedback, Me.ToolStripSeparator5, Me.mnuabout})
        Me.tsbhelp.Image = CType(resources.GetObject("tsbhelp.Image"), System.Drawing.Image)
        Me.tsbhelp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbhelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbhelp.MergeIndex = 4
        Me.tsbhelp.Name = "tsbhelp"
        Me.tsbhelp.ShowDropDownArrow = False
        Me.tsbhelp.Size = New System.Drawing.Size(36, 36)
        Me.tsbhelp.Text = "Help"
        '
        'mnuhelpcontents
        '
        Me.mnuhelpcontents.Image = CType(resources.GetObject("mnuhelpcontents.Image"), System.Drawing.Image)
        Me.mnuhelpcontents.Name = "mnuhelpcontents"
        Me.mnuhelpcontents.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuhelpcontents.Size = New System.Drawing.Size(174, 22)
        Me.mnuhelpcontents.Text = "Contents"
        '
        'mnuhints
        '
        Me.mnuhints.Name = "mnuhints"
        Me.mnuhints.Size = New System.Drawing.Size(174, 22)
        Me.mnuhints.Text = "Helpful hints..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(171, 6)
        '
        'mnuupdate
        '
        Me.mnuupdate.Image = CType(resources.GetObject("mnuupdate.Image"), System.Drawing.Image)
        Me.mnuupdate.Name = "mnuupdate"
        Me.mnuupdate.Size = New System.Drawing.Size(174, 22)
        Me.mnuupdate.Text = "Check for update..."
        '
        'mnudonate
        '
        Me.mnudonate.Image = CType(resources.GetObject("mnudonate.Image"), System.Drawing.Image)
        Me.mnudonate.Name = "mnudonate"
        Me.mnudonate.Size = New System.Drawing.Size(174, 22)
        Me.mnudonate.Text = "Donate"
        '
        'mnufeedback
        '
        Me.mnufeedback.Image = CType(resources.GetObject("mnufeedback.Image"), System.Drawing.Image)
        Me.mnufeedback.Name = "mnufeedback"
        Me.mnufeedback.Size = New System.Drawing.Size(174, 22)
        Me.mnufeedback.Text = "Feedback"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(171, 6)
        '
        'mnuabout
        '
        Me.mnuabout.Image = CType(resources.GetObject("mnuabout.Image"), System.Drawing.Image)
        Me.mnuabout.Name = "mnuabout"
        Me.mnuabout.Size = New System.Drawing.Size(174, 22)
        Me.mnuabout.Text = "About..."
        '
        'ctudhour
        '
        Me.ctudhour.BackColor = System.Drawing.Color.Black
        Me.ctudhour.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ctudhour.ContextMenuStrip = Me.mnupresetpop
        Me.ctudhour.Font = New System.Drawing.Font("Digit", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctudhour.ForeColor = System.Drawing.Color.White
        Me.ctudhour.Location = New System.Drawing.Point(9, 25)
        Me.ctudhour.Margin = New System.Windows.Forms.Padding(7)
        Me.ctudhour.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.ctudhour.maxlength = 3
        Me.ctudhour.Name = "ctudhour"
        Me.ctudhour.nozero = True
        Me.ctudhour.Size = New System.Drawing.Size(96, 38)
        Me.ctudhour.TabIndex = 1
        '
        'ctudmin
        '
        Me.ctudmin.BackColor = System.Drawing.Color.Black
        Me.ctudmin.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ctudmin.ContextMenuStrip = Me.mnupresetpop
        Me.ctudmin.Font = New System.Drawing.Font("Digit", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctudmin.ForeColor = System.Drawing.Color.White
        Me.ctudmin.Location = New System.Drawing.Point(111, 25)
        Me.ctudmin.Margin = New System.Windows.Forms.Padding(7)
        Me.ctudmin.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.ctudmin.maxlength = 2
        Me.ctudmin.Name = "ctudmin"
        Me.ctudmin.nozero = False
        Me.ctudmin.Size = New System.Drawing.Size(69, 38)
        Me.ctudmin.TabIndex = 2
        '
        'ctudsec
        '
        Me.ctudsec.BackColor = System.Drawing.Color.Black
        Me.ctudsec.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ctudsec.ContextMenuStrip = Me.mnupresetpop
        Me.ctudsec.Font = New System.Drawing.Font("Digit", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctudsec.ForeColor = System.Drawing.Color.White
        Me.ctudsec.Location = New System.Drawing.Point(187, 25)
        Me.ctudsec.Margin = New System.Windows.Forms.Padding(7)
        Me.ctudsec.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.ctudsec.maxlength = 2
        Me.ctudsec.Name = "ctudsec"
        Me.ctudsec.nozero = False
        Me.ctudsec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ctudsec.Size = New System.Drawing.Size(69, 38)
        Me.ctudsec.TabIndex = 3
        '
        'ToolStripct
        '
        Me.ToolStripct.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripct.ContextMenuStrip = Me.mnutb
        Me.ToolStripct.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripct.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStripct.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripct.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbstart, Me.tsbpause, Me.tsbcdreset, Me.tsbalarmoff})
        Me.ToolStripct.Location = New System.Drawing.Point(7, 78)
        Me.ToolStripct.Name = "ToolStripct"
        Me.ToolStripct.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStripct.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStripct.Size = New System.Drawing.Size(146, 39)
        Me.ToolStripct.TabIndex = 0
        Me.ToolStripct.TabStop = True
        Me.ToolStripct.Text = "ToolStrip1"
        '
        'mnutb
        '
        Me.mnutb.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnubttns})
        Me.mnutb.Name = "mnutb"
        Me.mnutb.Size = New System.Drawing.Size(138, 26)
        '
        'mnubttns
        '
        Me.mnubttns.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnubttns_s, Me.mnubttns_r})
        Me.mnubttns.Name = "mnubttns"
        Me.mnubttns.Size = New System.Drawing.Size(137, 22)
        Me.mnubttns.Text = "Button style"
        '
        'mnubttns_s
        '
        Me.mnubttns_s.CheckOnClick = True
        Me.mnubttns_s.Name = "mnubttns_s"
        Me.mnubttns_s.Size = New System.Drawing.Size(110, 22)
        Me.mnubttns_s.Tag = "0"
        Me.mnubttns_s.Text = "Square"
        '
        'mnubttns_r
        '
        Me.mnubttns_r.CheckOnClick = True
        Me.mnubttns_r.Name = "mnubttns_r"
        Me.mnubttns_r.Size = New System.Drawing.Size(110, 22)
        Me.mnubttns_r.Tag = "1"
        Me.mnubttns_r.Text = "Round"
        '
        'tsbstart
        '
        Me.tsbstart.BackColor = System.Drawing.Color.Transparent
        Me.tsbstart.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbstart.Image = CType(resources.GetObject("tsbstart.Image"), System.Drawing.Image)
        Me.tsbstart.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbstart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbstart.Name = "tsbstart"
        Me.tsbstart.Size = New System.Drawing.Size(36, 36)
        Me.tsbstart.Text = "tsbstart"
        Me.tsbstart.ToolTipText = "Start timer"
        '
        'tsbpause
        '
        Me.tsbpause.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbpause.Image = CType(resources.GetObject("tsbpause.Image"), System.Drawing.Image)
        Me.tsbpause.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbpause.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbpause.Name = "tsbpause"
        Me.tsbpause.Size = New System.Drawing.Size(36, 36)
        Me.tsbpause.Text = "tsbpause"
        Me.tsbpause.ToolTipText = "Pause timer"
        '
        'tsbcdreset
        '
        Me.tsbcdreset.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbcdreset.Image = CType(resources.GetObject("tsbcdreset.Image"), System.Drawing.Image)
        Me.tsbcdreset.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbcdreset.ImageTransparentColor = System.Drawing.SystemColors.ButtonFace
        Me.tsbcdreset.Name = "tsbcdreset"
        Me.tsbcdreset.Size = New System.Drawing.Size(36, 36)
        Me.tsbcdreset.Text = "rte4t"
        Me.tsbcdreset.ToolTipText = "Reset timer"
        '
        'tsbalarmoff
        '
        Me.tsbalarmoff.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbalarmoff.Image = CType(resources.GetObject("tsbalarmoff.Image"), System.Drawing.Image)
        Me.tsbalarmoff.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbalarmoff.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbalarmoff.Name = "tsbalarmoff"
        Me.tsbalarmoff.Size = New System.Drawing.Size(36, 36)
        Me.tsbalarmoff.Text = "Silence alarm"
        Me.tsbalarmoff.ToolTipText = "Silence alarm"
        '
        'lblmin
        '
        Me.lblmin.AutoSize = True
        Me.lblmin.BackColor = System.Drawing.Color.Transparent
        Me.lblmin.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblmin.Location = New System.Drawing.Point(108, 9)
        Me.lblmin.Name = "lblmin"
        Me.lblmin.Size = New System.Drawing.Size(44, 13)
        Me.lblmin.TabIndex = 10
        Me.lblmin.Text = "Minutes"
        '
        'lblsec
        '
        Me.lblsec.AutoSize = True
        Me.lblsec.BackColor = System.Drawing.Color.Transparent
        Me.lblsec.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblsec.Location = New System.Drawing.Point(184, 9)
        Me.lblsec.Name = "lblsec"
        Me.lblsec.Size = New System.Drawing.Size(49, 13)
        Me.lblsec.TabIndex = 11
        Me.lblsec.Text = "Seconds"
        '
        'lblhr
        '
        Me.lblhr.AutoSize = True
        Me.lblhr.BackColor = System.Drawing.Color.Transparent
        Me.lblhr.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblhr.Location = New System.Drawing.Point(7, 9)
        Me.lblhr.Name = "lblhr"
        Me.lblhr.Size = New System.Drawing.Size(35, 13)
        Me.lblhr.TabIndex = 9
        Me.lblhr.Text = "Hours"
        '
        'OptionsToolStripMenuItem1
        '
        Me.OptionsToolStripMenuItem1.Name = "OptionsToolStripMenuItem1"
        Me.OptionsToolStripMenuItem1.Size = New System.Drawing.Size(125, 22)
        Me.OptionsToolStripMenuItem1.Text = "Options..."
        '
        'AboutToolStripMenuItem2
        '
        Me.AboutToolStripMenuItem2.Name = "AboutToolStripMenuItem2"
        Me.AboutToolStripMenuItem2.Size = New System.Drawing.Size(125, 22)
        Me.AboutToolStripMenuItem2.Text = "About..."
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(122, 6)
        '
        'helpp
        '
        Me.helpp.HelpNamespace = "vt.chm"
        '
        'tray
        '
        Me.tray.ContextMenuStrip = Me.traymenu
        Me.tray.Icon = CType(resources.GetObject("tray.Icon"), System.Drawing.Icon)
        '
        'traymenu
        '
        Me.traymenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenToolStripMenuItem, Me.mnutraypref, Me.ToolStripMenuItem6, Me.HelpToolStripMenuItem2, Me.mnutrayabout, Me.ToolStripMenuItem7, Me.traymnuexit})
        Me.traymenu.Name = "traymenu"
        Me.traymenu.Size = New System.Drawing.Size(145, 126)
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'mnutraypref
        '
        Me.mnutraypref.Name = "mnutraypref"
        Me.mnutraypref.Size = New System.Drawing.Size(144, 22)
        Me.mnutraypref.Text = "Preferences..."
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(141, 6)
        '
        'HelpToolStripMenuItem2
        '
        Me.HelpToolStripMenuItem2.Name = "HelpToolStripMenuItem2"
        Me.HelpToolStripMenuItem2.Size = New System.Drawing.Size(144, 22)
        Me.HelpToolStripMenuItem2.Text = "Help"
        '
        'mnutrayabout
        '
        Me.mnutrayabout.Name = "mnutrayabout"
        Me.mnutrayabout.Size = New System.Drawing.Size(144, 22)
        Me.mnutrayabout.Text = "About.."
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(141, 6)
        '
        'traymnuexit
        '
        Me.traymnuexit.Name = "traymnuexit"
        Me.traymnuexit.Size = New System.Drawing.Size(144, 22)
        Me.traymnuexit.Text = "Exit"
        '
        'pnlac
        '
        Me.pnlac.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.pnlac.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlac.Controls.Add(Me.lblnext)
        Me.pnlac.Controls.Add(Me.lblnextalm)
        Me.pnlac.Controls.Add(Me.ToolStripac)
        Me.pnlac.Controls.Add(Me.lblcurrtm)
        Me.pnlac.Controls.Add(Me.lblcurrtime)
        Me.pnlac.Location = New System.Drawing.Point(280, 0)
        Me.pnlac.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlac.Name = "pnlac"
        Me.pnlac.Size = New System.Drawing.Size(275, 132)
        Me.pnlac.TabIndex = 101
        Me.pnlac.Visible = False
        '
        'lblnext
        '
        Me.lblnext.BackColor = System.Drawing.Color.Black
        Me.lblnext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnext.ForeColor = System.Drawing.Color.White
        Me.lblnext.Location = New System.Drawing.Point(168, 25)
        Me.lblnext.Name = "lblnext"
        Me.lblnext.Size = New System.Drawing.Size(79, 38)
        Me.lblnext.TabIndex = 15
        Me.lblnext.Text = "7:00 AM Tue"
        '
        'lblnextalm
        '
        Me.lblnextalm.AutoSize = True
        Me.lblnextalm.BackColor = System.Drawing.Color.Transparent
        Me.lblnextalm.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblnextalm.Location = New System.Drawing.Point(164, 9)
        Me.lblnextalm.Name = "lblnextalm"
        Me.lblnextalm.Size = New System.Drawing.Size(58, 13)
        Me.lblnextalm.TabIndex = 14
        Me.lblnextalm.Text = "Next Alarm"
        '
        'ToolStripac
        '
        Me.ToolStripac.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripac.ContextMenuStrip = Me.mnutb
        Me.ToolStripac.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripac.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripac.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbcreatealarm, Me.tsbmanagealarms, Me.tsbalarmoff2, Me.tsbsnooze})
        Me.ToolStripac.Location = New System.Drawing.Point(7, 79)
        Me.ToolStripac.Name = "ToolStripac"
        Me.ToolStripac.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStripac.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStripac.Size = New System.Drawing.Size(146, 39)
        Me.ToolStripac.TabIndex = 13
        Me.ToolStripac.Text = "ToolStrip2"
        '
        'tsbcreatealarm
        '
        Me.tsbcreatealarm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbcreatealarm.Image = CType(resources.GetObject("tsbcreatealarm.Image"), System.Drawing.Image)
        Me.tsbcreatealarm.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbcreatealarm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbcreatealarm.Name = "tsbcreatealarm"
        Me.tsbcreatealarm.Size = New System.Drawing.Size(36, 36)
        Me.tsbcreatealarm.Text = "Activate/Deactivate alarm"
        Me.tsbcreatealarm.ToolTipText = "Create alarm"
        '
        'tsbmanagealarms
        '
        Me.tsbmanagealarms.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbmanagealarms.Image = CType(resources.GetObject("tsbmanagealarms.Image"), System.Drawing.Image)
        Me.tsbmanagealarms.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbmanagealarms.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbmanagealarms.Name = "tsbmanagealarms"
        Me.tsbmanagealarms.Size = New System.Drawing.Size(36, 36)
        Me.tsbmanagealarms.Text = "ToolStripButton1"
        Me.tsbmanagealarms.ToolTipText = "Manage alarms"
        '
        'tsbalarmoff2
        '
        Me.tsbalarmoff2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbalarmoff2.Enabled = False
        Me.tsbalarmoff2.Image = CType(resources.GetObject("tsbalarmoff2.Image"), System.Drawing.Image)
        Me.tsbalarmoff2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbalarmoff2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbalarmoff2.Name = "tsbalarmoff2"
        Me.tsbalarmoff2.Size = New System.Drawing.Size(36, 36)
        Me.tsbalarmoff2.Text = "Stop alarm sound"
        Me.tsbalarmoff2.ToolTipText = "Silence alarm"
        '
        'tsbsnooze
        '
        Me.tsbsnooze.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbsnooze.Enabled = False
        Me.tsbsnooze.Image = CType(resources.GetObject("tsbsnooze.Image"), System.Drawing.Image)
        Me.tsbsnooze.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbsnooze.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbsnooze.MergeIndex = 4
        Me.tsbsnooze.Name = "tsbsnooze"
        Me.tsbsnooze.Size = New System.Drawing.Size(36, 36)
        Me.tsbsnooze.Text = "Snooze"
        '
        'lblcurrtm
        '
        Me.lblcurrtm.AutoSize = True
        Me.lblcurrtm.BackColor = System.Drawing.Color.Transparent
        Me.lblcurrtm.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblcurrtm.Location = New System.Drawing.Point(10, 9)
        Me.lblcurrtm.Name = "lblcurrtm"
        Me.lblcurrtm.Size = New System.Drawing.Size(67, 13)
        Me.lblcurrtm.TabIndex = 11
        Me.lblcurrtm.Text = "Current Time"
        '
        'lblcurrtime
        '
        Me.lblcurrtime.BackColor = System.Drawing.Color.Black
        Me.lblcurrtime.Font = New System.Drawing.Font("Digit", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcurrtime.ForeColor = System.Drawing.Color.White
        Me.lblcurrtime.Location = New System.Drawing.Point(10, 25)
        Me.lblcurrtime.Name = "lblcurrtime"
        Me.lblcurrtime.Size = New System.Drawing.Size(151, 38)
        Me.lblcurrtime.TabIndex = 10
        Me.lblcurrtime.Text = "12:00 AM"
        '
        'tmralarmclock
        '
        Me.tmralarmclock.Enabled = True
        Me.tmralarmclock.Interval = 500
        '
        'pnlsw
        '
        Me.pnlsw.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(185, Byte), Integer))
        Me.pnlsw.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pnlsw.Controls.Add(Me.lblelapsed)
        Me.pnlsw.Controls.Add(Me.ToolStripsw)
        Me.pnlsw.Controls.Add(Me.lblswtime)
        Me.pnlsw.Location = New System.Drawing.Point(586, 0)
        Me.pnlsw.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.pnlsw.Name = "pnlsw"
        Me.pnlsw.Size = New System.Drawing.Size(274, 128)
        Me.pnlsw.TabIndex = 103
        Me.pnlsw.Visible = False
        '
        'lblelapsed
        '
        Me.lblelapsed.AutoSize = True
        Me.lblelapsed.BackColor = System.Drawing.Color.Transparent
        Me.lblelapsed.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblelapsed.Location = New System.Drawing.Point(7, 9)
        Me.lblelapsed.Name = "lblelapsed"
        Me.lblelapsed.Size = New System.Drawing.Size(71, 13)
        Me.lblelapsed.TabIndex = 15
        Me.lblelapsed.Text = "Elapsed Time"
        '
        'ToolStripsw
        '
        Me.ToolStripsw.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripsw.ContextMenuStrip = Me.mnutb
        Me.ToolStripsw.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStripsw.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripsw.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbswstart, Me.tsbswpause, Me.tsbswreset})
        Me.ToolStripsw.Location = New System.Drawing.Point(7, 77)
        Me.ToolStripsw.Name = "ToolStripsw"
        Me.ToolStripsw.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStripsw.Size = New System.Drawing.Size(111, 39)
        Me.ToolStripsw.TabIndex = 14
        Me.ToolStripsw.Text = "ToolStrip3"
        '
        'tsbswstart
        '
        Me.tsbswstart.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbswstart.Image = CType(resources.GetObject("tsbswstart.Image"), System.Drawing.Image)
        Me.tsbswstart.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbswstart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbswstart.Name = "tsbswstart"
        Me.tsbswstart.Size = New System.Drawing.Size(36, 36)
        Me.tsbswstart.Text = "ToolStripButton1"
        Me.tsbswstart.ToolTipText = "Start stopwatch"
        '
        'tsbswpause
        '
        Me.tsbswpause.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbswpause.Enabled = False
        Me.tsbswpause.Image = My.Resources.Resources.split_s
        Me.tsbswpause.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbswpause.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbswpause.Name = "tsbswpause"
        Me.tsbswpause.Size = New System.Drawing.Size(36, 36)
        Me.tsbswpause.Text = "ToolStripButton2"
        Me.tsbswpause.ToolTipText = "Split time (lap time)"
        '
        'tsbswreset
        '
        Me.tsbswreset.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbswreset.Enabled = False
        Me.tsbswreset.Image = CType(resources.GetObject("tsbswreset.Image"), System.Drawing.Image)
        Me.tsbswreset.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.tsbswreset.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbswreset.Name = "tsbswreset"
        Me.tsbswreset.Size = New System.Drawing.Size(36, 36)
        Me.tsbswreset.Text = "ToolStripButton4"
        Me.tsbswreset.ToolTipText = "Reset to zero"
        '
        'lblswtime
        '
        Me.lblswtime.BackColor = System.Drawing.Color.Black
        Me.lblswtime.ContextMenuStrip = Me.mnuswcopy
        Me.lblswtime.Font = New System.Drawing.Font("Digit", 26.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblswtime.ForeColor = System.Drawing.Color.White
        Me.lblswtime.Location = New System.Drawing.Point(10, 25)
        Me.lblswtime.Name = "lblswtime"
        Me.lblswtime.Size = New System.Drawing.Size(219, 38)
        Me.lblswtime.TabIndex = 11
        Me.lblswtime.Text = "00:00:00.000"
        '
        'tmrshake
        '
        Me.tmrshake.Interval = 50
        '
        'sb
        '
        Me.sb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sb.Location = New System.Drawing.Point(0, 131)
        Me.sb.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.sb.Name = "sb"
        Me.sb.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbstatus, Me.sbmode})
        Me.sb.ShowPanels = True
        Me.sb.Size = New System.Drawing.Size(266, 18)
        Me.sb.SizingGrip = False
        Me.sb.TabIndex = 104
        '
        'sbstatus
        '
        Me.sbstatus.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.sbstatus.Name = "sbstatus"
        Me.sbstatus.Text = "Idle"
        Me.sbstatus.Width = 163
        '
        'sbmode
        '
        Me.sbmode.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sbmode.Name = "sbmode"
        Me.sbmode.Style = System.Windows.Forms.StatusBarPanelStyle.OwnerDraw
        Me.sbmode.Text = "Countdown Timer"
        Me.sbmode.Width = 103
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(152, 22)
        '
        'sbmodemenu
        '
        Me.sbmodemenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbctmenuitem, Me.sbacmenuitem, Me.sbswmenuitem})
        Me.sbmodemenu.Name = "sbmodemenu"
        Me.sbmodemenu.Size = New System.Drawing.Size(172, 70)
        '
        'sbctmenuitem
        '
        Me.sbctmenuitem.Image = CType(resources.GetObject("sbctmenuitem.Image"), System.Drawing.Image)
        Me.sbctmenuitem.Name = "sbctmenuitem"
        Me.sbctmenuitem.Size = New System.Drawing.Size(171, 22)
        Me.sbctmenuitem.Text = "Countdown Timer"
        '
        'sbacmenuitem
        '
        Me.sbacmenuitem.Image = CType(resources.GetObject("sbacmenuitem.Image"), System.Drawing.Image)
        Me.sbacmenuitem.Name = "sbacmenuitem"
        Me.sbacmenuitem.Size = New System.Drawing.Size(171, 22)
        Me.sbacmenuitem.Text = "Alarm Clock"
        '
        'sbswmenuitem
        '
        Me.sbswmenuitem.Image = CType(resources.GetObject("sbswmenuitem.Image"), System.Drawing.Image)
        Me.sbswmenuitem.Name = "sbswmenuitem"
        Me.sbswmenuitem.Size = New System.Drawing.Size(171, 22)
        Me.sbswmenuitem.Text = "Stopwatch"
        '
        'ToolTipalarmoff
        '
        Me.ToolTipalarmoff.IsBalloon = True
        '
        'tmralarmclock2
        '
        Me.tmralarmclock2.Enabled = False
        Me.tmralarmclock2.SynchronizingObject = Me
        '
        'tmrupdatecheck
        '
        Me.tmrupdatecheck.Enabled = True
        Me.tmrupdatecheck.Interval = 18000000
        '
        'tmrautosilence
        '
        Me.tmrautosilence.Interval = 30000
        Me.tmrautosilence.SynchronizingObject = Me
        '
        'tmrfadein
        '
        Me.tmrfadein.Interval = 500
        Me.tmrfadein.SynchronizingObject = Me
        '
        'tmrcountup
        '
        Me.tmrcountup.Interval = 1000
        '
        'mplayer
        '
        Me.mplayer.Enabled = True
        Me.mplayer.Location = New System.Drawing.Point(308, 190)
        Me.mplayer.Margin = New System.Windows.Forms.Padding(4)
        Me.mplayer.Name = "mplayer"
        Me.mplayer.OcxState = CType(resources.GetObject("mplayer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.mplayer.Size = New System.Drawing.Size(250, 45)
        Me.mplayer.TabIndex = 109
        Me.mplayer.Visible = False
        '
        'ctimermain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(266, 149)
        Me.Controls.Add(Me.sb)
        Me.Controls.Add(Me.mplayer)
        Me.Controls.Add(Me.pnlac)
        Me.Controls.Add(Me.pnlsw)
        Me.Controls.Add(Me.pnlct)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "ctimermain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cool Timer"
        Me.ToolTip1.SetToolTip(Me, "poop")
        Me.mnuswcopy.ResumeLayout(False)
        Me.pnlct.ResumeLayout(False)
        Me.pnlct.PerformLayout()
        Me.mnupresetpop.ResumeLayout(False)
        Me.ts.ResumeLayout(False)
        Me.ts.PerformLayout()
        CType(Me.ctudhour, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctudmin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctudsec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripct.ResumeLayout(False)
        Me.ToolStripct.PerformLayout()
        Me.mnutb.ResumeLayout(False)
        Me.traymenu.ResumeLayout(False)
        Me.pnlac.ResumeLayout(False)
        Me.pnlac.PerformLayout()
        Me.ToolStripac.ResumeLayout(False)
        Me.ToolStripac.PerformLayout()
        Me.pnlsw.ResumeLayout(False)
        Me.pnlsw.PerformLayout()
        Me.ToolStripsw.ResumeLayout(False)
        Me.ToolStripsw.PerformLayout()
        CType(Me.sbstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbmode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbmodemenu.ResumeLayout(False)
        CType(Me.tmralarmclock2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrautosilence, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tmrfadein, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mplayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
