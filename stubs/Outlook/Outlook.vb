' Stand-in for Outlook's automation object (ProgId "Outlook.Application"), limited to what
' src/mdlAuswertung.vb NeueEmailMitOutlookVersenden calls: CreateItem(0) gives a mail item with
' Subject, To, CC, BCC, HTMLBody and Attachments.Add; Send and Display write the mail as an
' .eml file into the temp folder (Display also says where).
Imports System.Runtime.InteropServices

Namespace Global.OutlookStandIn

    <ComVisible(True), ProgId("Outlook.Application")>
    Public Class Application
        Public Const olMailItem As Integer = 0

        ''' <summary>Legt ein neues Element an; nur Mails (0) gibt es hier.</summary>
        Public Function CreateItem(itemType As Integer) As Object
            If itemType <> olMailItem Then Throw New ArgumentException("Nur E-Mails (olMailItem = 0) werden unterstützt.", NameOf(itemType))
            Return New MailItem()
        End Function
    End Class

    <ComVisible(True)>
    Public Class MailItem
        Public Property Subject As String = ""
        Public Property [To] As String = ""
        Public Property CC As String = ""
        Public Property BCC As String = ""
        Public Property HTMLBody As String = ""
        Public ReadOnly Property Attachments As New Attachments

        ''' <summary>Zeigt die Mail: hier als .eml-Datei abgelegt, deren Ort gemeldet wird.</summary>
        Public Sub Display()
            Dim datei As String = Ablegen()
            MessageBox.Show("Die E-Mail wurde zum Öffnen im Mailprogramm abgelegt:" & vbCrLf & datei,
                            "Outlook", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        ''' <summary>Versendet die Mail: hier als .eml-Datei im Temp-Ordner abgelegt.</summary>
        Public Sub Send()
            Ablegen()
        End Sub

        Private Function Ablegen() As String
            Return EmlAblage.EmlDatei.Schreibe(EmlAblage.EmlDatei.Liste([To]), EmlAblage.EmlDatei.Liste(CC), EmlAblage.EmlDatei.Liste(BCC),
                                               Subject, HTMLBody, True, Attachments.Pfade)
        End Function
    End Class

    <ComVisible(True)>
    Public Class Attachments
        Friend ReadOnly Pfade As New List(Of String)

        Public ReadOnly Property Count As Integer
            Get
                Return Pfade.Count
            End Get
        End Property

        ''' <summary>Hängt eine Datei an; wie Outlook scheitert es an einer fehlenden Datei.</summary>
        Public Function Add(source As String) As Object
            If Not File.Exists(source) Then Throw New FileNotFoundException("Die Anlage wurde nicht gefunden: " & source, source)
            Pfade.Add(source)
            Return source
        End Function
    End Class

End Namespace
