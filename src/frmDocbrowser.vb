''' <summary>
''' Manages the document folder of one load carrier, exchange partner or transaction, chosen by
''' DocType and DocKey, which Load reads and so must be set before the form loads. Load checks the
''' access right, sets a localized title and builds the folder from the database document root, a
''' type subfolder and the key, creating it when missing. Shown shows that folder in the embedded
''' browser or, under Mono, in a file list that the add and delete handlers refill. Other buttons
''' print a QR voucher report or copy a QR code image to the clipboard, and all handlers share
''' DocPath.
''' </summary>
Public Class frmDocBrowser
    Public DocType As EnumDoctype
    Public DocKey As Integer

    ''' <summary>
    ''' Holds the database document root until Load appends the type subfolder and key; every later
    ''' handler uses the finished record folder.
    ''' </summary>
    Private DocPath As String

    Private Sub frmDocbrowser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Berechtigung abfragen
        If CheckRight(rightGroups.rightGroupDocuments, rights.rightAccess, True, "") = False Then
            ' Return after Close keeps the rest of Load from running on a form that is being
            ' closed.
            Close()
            Return
        End If

        ' The two title placeholders are the localized document type and a label for the record.
        Dim tag(1) As String

        ML.Language_Set(Me)

        'Titel setzen
        tag(0) = ML.getML("DocTyp_" & DocType.ToString)
        Select Case DocType
            Case EnumDoctype.lt
                Dim lt As New clsLadungstraeger
                lt.Load(DocKey)
                tag(1) = lt.kurzbez
                lt = Nothing

            Case EnumDoctype.tp
                Dim tp As New clsTauschpartner
                tp.Load(DocKey)
                tag(1) = tp.kurzbez
                tp = Nothing

            Case EnumDoctype.bewegungen
                ' Transactions get no short name, so the key is shown in brackets, for example 123
                ' becomes "[123]".
                tag(1) = "[" & DocKey.ToString() & "]"

                SplitContainer3.Panel2Collapsed = False
        End Select

        Me.Text = ML.getML(Me.Name, tag)

        DocPath = CStr(Database.GetDocumentPath())

        'Wenn das abgeholte Verzeichnis nicht existiert, abbrechen und Meldung anzeigen
        If IO.Directory.Exists(DocPath) = False Then
            MessageBox.Show(ML.getML("message052"), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' There is no Return here; Shown checks IsDisposed so it does nothing after this
            ' Close.
            Close()
        Else
            'Pfad erstellen z.B. "\transaction\123" oder "\lt\456"
            Dim DirName As String = "\"

            ' A DocType other than these three leaves DirName as "\", so the folder becomes root
            ' plus key.
            Select Case DocType
                Case EnumDoctype.bewegungen
                    DirName = DirName & "transaction"
                Case EnumDoctype.lt
                    DirName = DirName & "lt"
                Case EnumDoctype.tp
                    DirName = DirName & "tp"
            End Select

            ' For root "D:\docs\", type lt and key 456, this gives "D:\docs\\lt\456", and the next
            ' step collapses the doubled backslash.
            DirName = DirName & "\" & DocKey
            DocPath = DocPath & DirName

            'doppelte Slashes entfernen
            DocPath = RemoveMultiplePathSlashes(DocPath)
            ' Separators are converted so the path also works where the separator is "/".
            DocPath = DocPath.Replace("\"c, IO.Path.DirectorySeparatorChar)

            'verzeichnis anlegen
            IO.Directory.CreateDirectory(DocPath)

            tb_DocPath.Text = DocPath

        End If
    End Sub

    Private Sub frmDocBrowser_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'Unter Mono kommt Shown auch nach Close in Load, dann nichts mehr tun
        If IsDisposed Then Exit Sub
        'Monos WebBrowser zeigt keine Ordner an, dort listet lst_docs die Dateien
        If IsNothing(Type.GetType("Mono.Runtime")) Then
            WebBrowser1.Navigate(DocPath)
        Else
            WebBrowser1.Visible = False
            lst_docs.Visible = True
            FillDocList()
        End If
    End Sub

    Private Sub FillDocList()
        lst_docs.Items.Clear()
        ' Only files are listed, without subfolders, and only their names, which the handlers
        ' combine with DocPath again.
        For Each Datei As String In IO.Directory.GetFiles(DocPath)
            lst_docs.Items.Add(IO.Path.GetFileName(Datei))
        Next
    End Sub

    'Doppelklick öffnet das Dokument, Entf löscht die markierten Dokumente
    Private Sub lst_docs_DoubleClick(sender As Object, e As EventArgs) Handles lst_docs.DoubleClick
        If IsNothing(lst_docs.SelectedItem) Then Exit Sub
        OpenDoc(IO.Path.Combine(DocPath, lst_docs.SelectedItem))
    End Sub

    Private Sub lst_docs_KeyDown(sender As Object, e As KeyEventArgs) Handles lst_docs.KeyDown
        ' Only the Delete key with at least one selected entry goes on to the confirmation.
        If e.KeyCode <> Keys.Delete Or lst_docs.SelectedItems.Count = 0 Then Exit Sub
        If MessageBox.Show(ML.getML("deletedocuments"), My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        ' Files are deleted from disk while the list stays unchanged, and FillDocList then
        ' rebuilds it from the folder.
        For Each Datei As String In lst_docs.SelectedItems
            IO.File.Delete(IO.Path.Combine(DocPath, Datei))
        Next
        FillDocList()
    End Sub

    Private Sub btnexplore_Click(sender As Object, e As EventArgs) Handles btnexplore.Click
        OpenDoc(DocPath)
    End Sub

    'Monos Process.Start findet xdg-open nicht selbst, dort wird es direkt aufgerufen
    Private Sub OpenDoc(ByVal Pfad As String)
        If IsNothing(Type.GetType("Mono.Runtime")) Then
            Process.Start(Pfad)
        Else
            ' The path is quoted so a path with spaces reaches xdg-open as one argument.
            Process.Start("xdg-open", ControlChars.Quote & Pfad & ControlChars.Quote)
        End If
    End Sub

    Private Sub btntagqr2doc_Click(sender As Object, e As EventArgs) Handles btntagqr2doc.Click
        Dim print As Boolean = True

        ' Only Ctrl alone counts: Ctrl+Shift still prints.
        If Control.ModifierKeys = Keys.Control Then
            print = False
        End If

        Select Case DocType
            Case EnumDoctype.lt
                ' The key goes into the third argument for load carriers and the second for
                ' exchange partners, with "-1" in the other.
                MakeAuswertung("-1", "-1", DocKey.ToString(), Nothing, False, My.Settings.qrcodebeleg, cbpreviewqrreport.Checked, MailType.null, Nothing, print)
            Case EnumDoctype.tp
                MakeAuswertung("-1", DocKey.ToString(), "-1", Nothing, False, My.Settings.qrcodebeleg, cbpreviewqrreport.Checked, MailType.null, Nothing, print)
            Case EnumDoctype.bewegungen
                Dim b As New clsBuchung("", New Date)
                b.Load(DocKey)

                'ladungsträgerliste bauen
                Dim ltids As String = ""
                ' Joins the load carrier keys of all movements, for example keys 4 and 7 give
                ' "4,7".
                For Each be As clsBewegung In b.bewegungen
                    If ltids <> "" Then
                        ltids = ltids & ","
                    End If
                    ltids = ltids & be.lt_key
                Next

                ' The filter limits the report to this booking's head key.
                Dim f As New clsFilter
                f.Buchungnr = b.kopf_key.ToString
                f.EnableFilterField(FilterFelder.buchungnr)

                MakeAuswertung(CStr(b.tp1.key), CStr(b.tp2.key), ltids, f, False, My.Settings.qrcodebeleg, cbpreviewqrreport.Checked, MailType.null, Nothing, print)
                b = Nothing

        End Select

    End Sub

    Private Sub btnqr2clpbrg_Click(sender As Object, e As EventArgs) Handles btnqr2clpbrg.Click
        Dim clipqrstring As String = "" 'Übergabeparameter ohne App-Key u Hash
        Dim create_time As Long

        Select Case DocType
            Case EnumDoctype.lt
                clipqrstring = "&typ=lt"
                Dim lt As New clsLadungstraeger
                lt.Load(DocKey)
                create_time = lt.create_time
                lt = Nothing
            Case EnumDoctype.tp
                clipqrstring = "&typ=tp"
                Dim tp As New clsTauschpartner
                tp.Load(DocKey)
                create_time = tp.create_time
                tp = Nothing
            Case EnumDoctype.bewegungen
                Dim b As New clsBuchung("", New Date)
                b.Load(DocKey)
                ' The booking's creation time is converted with GetTimestamp, while the other two
                ' types already hold it as a number.
                create_time = Allgemein.GetTimestamp(b.create_time)
                b = Nothing
        End Select

        ' For load carrier 456 with creation time 1234 this gives "&typ=lt&key=456&ct=1234";
        ' transactions get no typ part.
        clipqrstring = clipqrstring & "&key=" & DocKey.ToString & "&ct=" & create_time.ToString

        Dim qrimage As Bitmap = GetQRCode(clipqrstring)

        Clipboard.SetImage(qrimage)
        ' The beep is the only sign that the image was copied.
        Media.SystemSounds.Beep.Play()
    End Sub

    Private Sub btnadddoc_Click(sender As Object, e As EventArgs) Handles btnadddoc.Click
        Using dlg As New OpenFileDialog
            dlg.FileName = ""
            dlg.Filter = "Alles (*.*)|*.*"
            dlg.Multiselect = True
            ' The dialog result is ignored; cancelling leaves FileNames empty, which the next
            ' check handles.
            dlg.ShowDialog()

            If dlg.FileNames.Length = 0 Then
                Return
            End If

            For Each exfile As String In dlg.FileNames
                ' The target keeps the source file name inside the record folder.
                Dim nfile As String = DocPath & "\" & IO.Path.GetFileName(exfile)
                Try
                    If cbkillonadd.Checked Then
                        ' Move throws if a file with that name already exists; the catch reports it,
                        ' and the source file stays where it was.
                        IO.File.Move(exfile, nfile)
                    Else
                        ' Copy overwrites a file of the same name in the record folder.
                        IO.File.Copy(exfile, nfile, True)
                    End If
                Catch ex As Exception
                    ' A failing file is reported and the loop goes on with the next one.
                    MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Next
        End Using

        ' Refreshes whichever view Shown made visible.
        If lst_docs.Visible Then FillDocList() Else WebBrowser1.Refresh()
    End Sub
End Class
