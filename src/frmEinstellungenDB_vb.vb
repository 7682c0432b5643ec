' Part of a form class that holds its fields and the Win32 tree view declarations, so tree node
' states can be set directly through SendMessage.
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports Npgsql

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEinstellungenDB
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Dim MUbindingSource As BindingSource 'BindingSource für die Mobildatengeräte
    Dim CloseWithOk As Boolean

    'Api für Treeview
    Public Const TV_FIRST As Integer = &H1100
    ''' <summary>
    ''' TV_FIRST plus 63 gives &amp;H113F.
    ''' </summary>
    Public Const TVM_SETITEM As Integer = (TV_FIRST + 63)
    Public Const TVIF_STATE As Integer = &H8
    ''' <summary>
    ''' ByRef passes the TVITEM structure as a pointer in lParam.
    ''' </summary>
    Declare Auto Function SendMessage Lib "User32.dll" (ByVal hwnd As IntPtr, ByVal msg As Int32, ByVal wParam As IntPtr, ByRef lParam As TVITEM) As Integer
End Class
