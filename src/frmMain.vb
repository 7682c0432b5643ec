' Declares the fields of a main Windows Forms window as one part of a partial class carrying the
' designer-generated attribute. A few plain fields hold state: a timer, a string, an
' integer-to-string map and a DataTable. The rest are the window's controls: a menu strip with
' nested menu items, a status strip with two labels, two file-open dialogs, nested split
' containers and group boxes, and two parallel sets of list controls. Nothing is initialised or
' wired here, so the controls stay Nothing until other code creates and places them.
#Region "imports"

Imports System.Security.Permissions
Imports System.Windows.Forms.ListBox

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "member"

    ''' <summary>
    ''' Declared without WithEvents, so its events can only be hooked with AddHandler, not with a
    ''' Handles clause.
    ''' </summary>
    Private FilterTimer As Timer
    Private OldNumValue As String
    ''' <summary>
    ''' Integer keys must be unique: Dictionary.Add throws on a duplicate, while the indexer
    ''' overwrites the old value.
    ''' </summary>
    Private lt_images As Dictionary(Of Integer, String)
    Private MeldeBestandAlarm As DataTable

#End Region

    ''' <summary>
    ''' Container typed as IContainer; it stays Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets other parts of this partial class handle control events with Handles
    ''' clauses, and Friend makes every control reachable from anywhere in the same assembly.
    ''' </summary>
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuprogramToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TauschpartnerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LadungstraegerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnutpadd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnutpedit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnultadd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnultedit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgDBopen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ss_palkto As System.Windows.Forms.StatusStrip
    Friend WithEvents ss_connectioninfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ss_dbuser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents dlgRPRTopen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents AnalysisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CallanalysisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditanalysisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents gb_kontosums As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents gb_konto As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer4 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer6 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer7 As System.Windows.Forms.SplitContainer
    Friend WithEvents gb_tauschpartner As System.Windows.Forms.GroupBox
    Friend WithEvents gb_ladungstraeger As System.Windows.Forms.GroupBox
    Friend WithEvents btntransact As System.Windows.Forms.Button
    Friend WithEvents SplitContainer8 As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' This checkbox, filter label, filter textbox, the two buttons and the grid below form one set
    ''' of controls, mirrored by the cb_tpstatus set that follows.
    ''' </summary>
    Friend WithEvents cb_ltstatus As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_filterLT As System.Windows.Forms.Label
    Friend WithEvents tbFilterLT As System.Windows.Forms.TextBox
    Friend WithEvents btnLadungstraegerNew As System.Windows.Forms.Button
    Friend WithEvents btnLadungstraegerEdit As System.Windows.Forms.Button
    Friend WithEvents grdLadungstraeger As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainer9 As System.Windows.Forms.SplitContainer
    Friend WithEvents cb_tpstatus As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_filterTP As System.Windows.Forms.Label
    Friend WithEvents tbFilterTP As System.Windows.Forms.TextBox
    Friend WithEvents btnTauschpartnerNew As System.Windows.Forms.Button
    Friend WithEvents btnTauschpartnerEdit As System.Windows.Forms.Button
    Friend WithEvents btnmakemain As System.Windows.Forms.Button
End Class
