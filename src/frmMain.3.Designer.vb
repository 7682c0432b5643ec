Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnu_autorefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TargetanalysisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tmrAnimateTransaction As Timer
    Friend WithEvents MnudbusereditToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OptionanalysisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SeperatetpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DefaultanalysisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MnuPluginToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MnuloadpluginToolStripMenuItem As ToolStripMenuItem
End Class
