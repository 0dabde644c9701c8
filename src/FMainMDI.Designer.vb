Partial Class FMainMDI
    Inherits System.Windows.Forms.Form

    Friend WithEvents ProfilbackupLadenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolTipMain As System.Windows.Forms.ToolTip
    Friend WithEvents ELDATIAViewToWEBStarten As System.Windows.Forms.ToolStripMenuItem
End Class
