Partial Class ctimermain
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblelapsed As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sbctmenuitem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sbacmenuitem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sbswmenuitem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bg1 As System.ComponentModel.BackgroundWorker

End Class
