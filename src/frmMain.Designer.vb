Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents grdTauschpartner As DataGridView
    Friend WithEvents cmnu_grid As ContextMenuStrip
    Friend WithEvents mnusavegridstate As ToolStripMenuItem
    Friend WithEvents mnucolumns As ToolStripMenuItem
    Friend WithEvents CreateanalysisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents gb_KontoFilter As GroupBox
    Friend WithEvents btnerasemain As Button
    Friend WithEvents btnmakestandardmain As Button
    Friend WithEvents tmrDBcheck As Timer
    Friend WithEvents cmnu_grid2 As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents mnuunlock As ToolStripMenuItem
    Friend WithEvents tmrDBstatusbar As Timer
    Friend WithEvents MnuinfoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ss_register As ToolStripStatusLabel
    Friend WithEvents tabSumgrids As TabControl
    Friend WithEvents Summe As TabPage
    Friend WithEvents grdKontoSumme As DataGridView
    Friend WithEvents ToolStripMenuItem2 As ToolStripSeparator
    Friend WithEvents MnuexitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lblKontoInfo As Label
    Friend WithEvents grdKonto As DataGridView
    Friend WithEvents tmrLicenseText As Timer
    Friend WithEvents ss_capsLock As ToolStripStatusLabel
    Friend WithEvents ss_numLock As ToolStripStatusLabel
    Friend WithEvents ss_LicenceNo As ToolStripStatusLabel
    Friend WithEvents HelpProvider1 As HelpProvider
    Friend WithEvents MnuhelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mnuresetgridstate As ToolStripMenuItem
    Friend WithEvents MnudatabaseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MnudbconnectToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MnudbuserchangeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MnudbdisconnectToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MnudbcreateToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MnudbsetupToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents Summebefore As TabPage
    Friend WithEvents grdKontosummebefore As DataGridView
    Friend WithEvents Summebetween As TabPage
    Friend WithEvents grdKontosummebetween As DataGridView
    Friend WithEvents MnudbtoolsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Mnudbtoolimportfromv2ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lbl_groupTP As Label
End Class
