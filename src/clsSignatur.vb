''' <summary>
''' Holds the signature image and name for one bewegungen_kopf_key in the signaturen table. Load
''' fetches the signature by that head key. UpdateSignatur inserts, updates or deletes the row,
''' depending on whether an image is present and whether a signature key exists. EraseSignature
''' clears the image, so the next UpdateSignatur removes the stored row.
''' </summary>
Public Class clsSignatur
    Private _signatur_key As Long
    Private _signatur_kopf_key As Long
    Private _signaturimg As String
    Private _signaturname As String

    Public Property SignaturImg As String
        Get
            Return _signaturimg
        End Get
        Set(value As String)
            _signaturimg = value
        End Set
    End Property

    Public Property Signaturname As String
        Get
            Return _signaturname
        End Get
        Set(value As String)
            _signaturname = value
        End Set
    End Property

    Public Property SignaturKey As Long
        Get
            Return _signatur_key
        End Get
        Set(value As Long)
            _signatur_key = value
        End Set
    End Property

    Public Property SignaturKopf_key As Long
        Get
            Return _signatur_kopf_key
        End Get
        Set(value As Long)
            _signatur_kopf_key = value
        End Set
    End Property

    Public ReadOnly Property IsSigniert As Boolean
        Get
            ' An empty image means unsigned; Nothing compares equal to "" in VB, so an unset image
            ' also counts as unsigned.
            Return IIf(_signaturimg = "", False, True)
        End Get
    End Property

    Sub New()
        _signaturimg = ""
        _signaturname = ""
        _signatur_kopf_key = 0
        _signatur_key = 0
    End Sub

    ''' <summary>
    ''' The head key is kept so that UpdateSignatur can still delete the stored row for that head.
    ''' </summary>
    Public Sub EraseSignature()
        _signaturimg = ""
        _signaturname = ""
        _signatur_key = 0
    End Sub

    Public Function Load(Kopf_key As Long) As Boolean
        Dim sqlstr As String = "SELECT * FROM signaturen WHERE bewegungen_kopf_key = " & Kopf_key

        Return LoadSignature(sqlstr)

    End Function

    Private Function LoadSignature(sqlstr As String) As Boolean
        Try
            Dim ds As DataTable = Database.DBSpecial.GetDataset(sqlstr, False).Tables("table")

            ' Only exactly one matching row is accepted; none or several leave the fields
            ' unchanged and return False, while exceptions are rethrown to the caller of Load.
            If ds.Rows.Count = 1 Then
                _signaturimg = ds.Rows(0)("signatur").ToString
                _signaturname = ds.Rows(0)("signaturname").ToString
                _signatur_kopf_key = ds.Rows(0)("bewegungen_kopf_key")
                _signatur_key = ds.Rows(0)("key")

                Return True
            End If
        Catch
            Throw
        End Try

        Return False
    End Function

    Public Function UpdateSignatur(Optional ByVal InTransaction As Boolean = False) As Boolean

        Try
            Dim sqlstr As String

            If IsSigniert Then
                ' Key 0 marks a signature not yet stored, so it is inserted; otherwise the
                ' existing row is updated by its key.
                If _signatur_key = 0 Then 'neue Position bzw. Entity
                    sqlstr = "INSERT INTO signaturen (bewegungen_kopf_key, signatur, signaturname) VALUES (" & _signatur_kopf_key & ", '" & SQLConform(_signaturimg) & "', '" & SQLConform(_signaturname) & "')"
                Else 'Update
                    sqlstr = "UPDATE signaturen SET bewegungen_kopf_key = " & _signatur_kopf_key & ", signatur = '" & SQLConform(_signaturimg) & "', signaturname = '" & SQLConform(_signaturname) & "' WHERE key = " & _signatur_key
                End If

                If Not Database.DBSpecial.ExecuteNonQuery(sqlstr, _signatur_key, InTransaction, InTransaction) Then
                    ' Leaving here returns the default value False.
                    Exit Function 'Fehler --> Abbruch
                End If

            Else
                ' Without an image, every signature row for the head is deleted, and the result of
                ' the delete is ignored.
                sqlstr = "DELETE FROM signaturen WHERE bewegungen_kopf_key = " & _signatur_kopf_key
                Database.DBSpecial.ExecuteNonQuery(sqlstr, -1, InTransaction, InTransaction)
            End If

        Catch
            Return False
        End Try

        Return True

    End Function

End Class
