Partial Class ctimermain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditOpt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pictip As System.Windows.Forms.ToolTip
    Friend WithEvents pnlct As System.Windows.Forms.Panel
    Friend WithEvents HelpToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FeedbackToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OptionsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuswcopy As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents helpp As System.Windows.Forms.HelpProvider
    Friend WithEvents tray As System.Windows.Forms.NotifyIcon
    Friend WithEvents traymenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnutraypref As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnutrayabout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents traymnuexit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblhr As System.Windows.Forms.Label
    Friend WithEvents lblmin As System.Windows.Forms.Label
    Friend WithEvents lblsec As System.Windows.Forms.Label
    Friend WithEvents ToolStripct As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbstart As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbpause As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbcdreset As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbalarmoff As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlac As System.Windows.Forms.Panel
    Friend WithEvents ToolStripac As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbcreatealarm As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbalarmoff2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblcurrtm As System.Windows.Forms.Label
    Friend WithEvents lblcurrtime As System.Windows.Forms.Label
    Friend WithEvents tmralarmclock As System.Windows.Forms.Timer
    Friend WithEvents tsbsnooze As System.Windows.Forms.ToolStripButton
    Friend WithEvents pnlsw As System.Windows.Forms.Panel
    Friend WithEvents lblswtime As System.Windows.Forms.Label
    Friend WithEvents tmrstopwatch As System.Windows.Forms.Timer
    Friend WithEvents tmrshake As System.Windows.Forms.Timer
    Friend WithEvents sb As System.Windows.Forms.StatusBar
    Friend WithEvents sbstatus As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbmode As System.Windows.Forms.StatusBarPanel
    Friend WithEvents ToolStripsw As System.Windows.Forms.ToolStrip

End Class
