Imports System.IO
Imports System.Reflection

''' <summary>
''' The document browser as the main window opens it for a load carrier.
''' </summary>
Public Class DocBrowserTests

    Private Shared Function NewCarrierShown(ByVal main As frmMain) As Integer
        Dim lt As New clsLadungstraeger With {.kurzbez = "EUR"}
        Assert.True(lt.Update())
        ' Partner 0 and the new carrier are shown, so the carrier menus of the main window act on
        ' it.
        main.RefreshAll(0, lt.key)
        Return lt.key
    End Function

    ''' <summary>
    ''' The text of a message box: Mono's keeps it in a string field.
    ''' </summary>
    Private Shared Function MessageText(ByVal f As Form) As String
        ' Joins the values of every non-public string instance field found on the form's type,
        ' which is where the message text is kept.
        Return String.Join(" ", f.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic).
                           Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) x.GetValue(f)))
    End Function

    <Fact>
    Public Sub NoDocumentPath_OnlyTheMessage()
        Dim main As frmMain = OpenMain()
        NewCarrierShown(main)
        Dim texts As New List(Of String)
        Using New DialogAnswerer(Function(f)
                                     texts.Add(MessageText(f))
                                     f.Close()
                                     Return True
                                 End Function)
            main.mnultdocuments.PerformClick()
        End Using
        ' Exactly one message appears, and it contains the current language's text for message052.
        Assert.Contains(ml.getML("message052"), Assert.Single(texts))
        ' Mono keeps the closed form in OpenForms.
        Assert.All(Application.OpenForms.OfType(Of frmDocBrowser), Sub(f) Assert.True(f.IsDisposed))
    End Sub

    <Fact>
    Public Sub DeleteKey_AsksAndDeletesTheMarkedDocuments()
        Dim main As frmMain = OpenMain()
        Dim key As Integer = NewCarrierShown(main)
        Dim docs As String = Path.Combine(Folder, Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(docs, "lt", key.ToString))
        File.WriteAllText(Path.Combine(docs, "lt", key.ToString, "a.txt"), "")
        File.WriteAllText(Path.Combine(docs, "lt", key.ToString, "b.txt"), "")
        Database.SystemSet("DocPath", docs)
        main.mnultdocuments.PerformClick()
        ' Picks the one browser that is not disposed, since disposed ones stay in OpenForms.
        Dim fdb As frmDocBrowser = Application.OpenForms.OfType(Of frmDocBrowser).Single(Function(f) Not f.IsDisposed)
        Try
            fdb.lst_docs.SelectedItem = "a.txt"
            Dim frage As String = Nothing
            Using New DialogAnswerer(Function(f)
                                         frage = MessageText(f)
                                         f.DialogResult = DialogResult.Yes
                                         Return True
                                     End Function)
                ' OnKeyDown is protected, so it is called through reflection to deliver Delete as
                ' a keypress would.
                GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(fdb.lst_docs, {New KeyEventArgs(Keys.Delete)})
            End Using
            Assert.Contains("Die markierten Dokumente löschen?", frage)
            ' Only b.txt stays listed, and a.txt is gone from disk.
            Assert.Equal({"b.txt"}, fdb.lst_docs.Items.Cast(Of String))
            Assert.False(File.Exists(Path.Combine(docs, "lt", key.ToString, "a.txt")))
        Finally
            fdb.Close()
        End Try
    End Sub
End Class
