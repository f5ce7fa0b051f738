Partial Class ctimermain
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

    Friend WithEvents mnuswclipcopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts As System.Windows.Forms.ToolStrip
    Friend WithEvents mnucdalarm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnumode As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnubgimg As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuprefsep As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuaddpreset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnupresetshortcut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuprefsep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnulabel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnulabels As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VisitSolriNorcomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuprefexit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbshare As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnusharefb As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusharetwitter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusharepint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnusharegplus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnushareemail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbhelp As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuhelpcontents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuhints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuupdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnudonate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnufeedback As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuabout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnutb As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnubttns_s As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnubttns_r As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblnextalm As System.Windows.Forms.Label
    Friend WithEvents tsbmanagealarms As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTipalarmoff As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents tmrupdatecheck As System.Windows.Forms.Timer

End Class
