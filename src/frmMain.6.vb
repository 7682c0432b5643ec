Imports System.Drawing.Printing
Imports PalettenKontoVersionManagement
Imports Npgsql
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

End Class
