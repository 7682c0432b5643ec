Imports System.IO

''' <summary>
''' Handles everything that has something to do with the language
''' </summary>
Public Class MultiLanguage
    Public gLangFile As String = ""
    Public gLang As String = ""
    Dim boolFormControlsWritten As Boolean = False
    Dim form As New System.Windows.Forms.Form
    Dim combo As New System.Windows.Forms.ComboBox
    Dim tempLangFile As String = ""

    ''' <summary>
    ''' returns the saved Language of the textfile
    ''' </summary>
    ''' <param name="sFile">the language file</param>
    ''' <returns>the language</returns>
    Public Function getSavedLang(Optional sFile As String = "") As String
        If sFile = "" Then
            Return IO.File.ReadAllLines(gLangFile)(0)
        Else
            Return IO.File.ReadAllLines(sFile)(0)
        End If
    End Function

    ''' <summary>
    ''' returns all languages that are available in the file
    ''' </summary>
    ''' <param name="sFile">the language file</param>
    ''' <returns>List of all Languages</returns>
    Public Function getLangs(sFile As String) As List(Of String)
        Dim langList As New List(Of String)
        ' getLangCount returns -1 only for an empty file, so callers then get a one-item list
        ' holding "Error".
        If getLangCount(sFile) <= 0 Then
            langList.Add("Error")
            Return langList
        End If
        Dim tmpFile() As String = IO.File.ReadAllLines(sFile)
        For i = 0 To UBound(tmpFile)
            ' Every line starting with ";[" is a language header. "//" comments are cut off, and
            ' the rest of the line is kept as the name, with no trimming.
            If tmpFile(i).StartsWith(";[") Then
                'Get rid of bad chars
                tmpFile(i) = CStr(tmpFile(i).Substring(2))
                'Cuts comments
                Dim tmpInt As Integer = tmpFile(i).indexOf("//")
                If tmpInt <> -1 Then tmpFile(i) = tmpFile(i).Substring(0, tmpInt)
                langList.Add(tmpFile(i))
            End If
        Next
        Return langList
    End Function

    ''' <summary>
    ''' returns 1 if everyting is ok
    ''' </summary>
    ''' <param name="sLang"></param>
    ''' <returns>1 if everything is ok</returns>
    Public Function setLang(sLang As String)
        gLang = sLang
        Return 1
    End Function

    ''' <summary>
    ''' sets the Language file and if the boolean is true the current Language will be set to the default Language in the file
    ''' </summary>
    ''' <param name="sFile">the language file</param>
    ''' <param name="bSetSavedLang">if it is true the currentLanguage will be set to the Language in the file</param>
    ''' <returns></returns>
    Public Function setFile(sFile As String, Optional bSetSavedLang As Boolean = False)
        gLangFile = sFile
        If bSetSavedLang Then
            gLang = getSavedLang(sFile)
        End If
        Return 1
    End Function

    ''' <summary>
    ''' searches a language expression in the langfile and returns it
    ''' </summary>
    ''' <param name="sExpression">the expression</param>
    ''' <returns>the language expression</returns>
    Public Function getML(sExpression As String, ParamArray sVariables As String()) As String
        If sExpression = "" Then Return ""
        Try
            If gLang = "" Then Return "Error1"
            If gLangFile = "" Then Return "Error2"

            Dim textLangFile() As String = IO.File.ReadAllLines(gLangFile)
            Dim langposStart As Integer = -1
            For i = 1 To UBound(textLangFile)
                ' The header must name gLang exactly, optionally followed by a "//" comment.
                ' There is no Exit, so if a header appears twice the last one wins.
                If textLangFile(i) = ";[" & gLang OrElse textLangFile(i).StartsWith(";[" & gLang & "//") Then
                    langposStart = i
                End If
            Next
            If langposStart = -1 Then Return "Error3"

            For i = langposStart + 1 To UBound(textLangFile)
                ' "];" closes the block, so a key defined only after the block ends is never
                ' found.
                If textLangFile(i).EndsWith("];") Then Return "Text not found '" & sExpression & "'"
                If Not textLangFile(i).StartsWith("//") Then 'Ignoriert Kommentare
                    Dim tmpArr() As String = Split(textLangFile(i), "=", 2)
                    ' Everything after the first "=" is used. A matching line with
                    ' no "=" throws and comes back as "Error6".
                    If Trim(tmpArr(0)) = Trim(sExpression) Then
                        Dim tmpInt As Integer = tmpArr(1).indexOf("//")
                        ' Comments are cut first, so "//" text never takes part in the %var count
                        ' or replacement.
                        If tmpInt <> -1 Then tmpArr(1) = tmpArr(1).Substring(0, tmpInt) 'Cuts comments
                        If UBound(sVariables) >= 0 Then tmpArr(1) = replaceParameters(sVariables, tmpArr(1))
                        tmpArr(1) = tmpArr(1).Replace("%n", vbNewLine) '\n doesn't work for some reason
                        Return Trim(tmpArr(1))
                    End If
                End If
            Next
            Return "Error5"
        Catch ex As Exception
            Return "Error6"
        End Try
    End Function

    ''' <summary>
    ''' returns the number of languages in the file
    ''' </summary>
    ''' <param name="sFile">the language file</param>
    ''' <returns></returns>
    Public Function getLangCount(Optional sFile As String = "") As Integer
        Dim tmpString As String = ""
        If sFile = "" Then
            tmpString = IO.File.ReadAllText(gLangFile)
        Else
            tmpString = IO.File.ReadAllText(sFile)
        End If
        If tmpString.ToString = "" Then Return -1

        Dim fc As Integer = 0
        Dim fc2 As Integer = -1
        Dim gz As Integer = 0
        Do
            fc2 = tmpString.indexOf(";[", fc2 + 1)
            If fc2 <> -1 Then
                fc += 1
            Else
                Exit Do
            End If
            gz += 1
            If gz > 1000 Then Exit Do
        Loop
        Return fc
    End Function

    ''' <summary>
    ''' returns the number of variables in the textpart (of the file
    ''' </summary>
    ''' <param name="data">the specific textpart</param>
    ''' <returns></returns>
    Public Function getVarCount(data As String) As Integer
        Dim fc As Integer = 0
        Dim fc2 As Integer = 0
        Dim dataLen As Integer = Len(data)
        For i = 0 To dataLen
            fc2 = data.IndexOf("%var", fc2 + 1)
            If fc2 <> -1 Then
                fc += 1
            Else
                Exit For
            End If
        Next
        Return fc
    End Function

    ''' <summary>
    ''' returns a String with all parameters replace with their related value in the sVariables Array
    ''' </summary>
    ''' <param name="parameters">the values</param>
    ''' <param name="data">the scheme</param>
    ''' <returns>the language String</returns>
    Private Function replaceParameters(parameters As Array, data As String) As String
        Dim paramArr As String() = CType(parameters, System.String())
        Dim lang As New MultiLanguage
        ' This padding lets a leading "%var" be counted. It is removed again before returning.
        data = data.Insert(0, " ")
        'Is the Number of Variables specified right?
        If (UBound(paramArr) + 1) = lang.getVarCount(data) Then
            Dim tmp As Integer
            For i = 0 To lang.getVarCount(data) - 1
                tmp = data.IndexOf("%var")
                data = data.Remove(tmp, 4)
                data = data.Insert(tmp, paramArr(i))
            Next
            data = data.Remove(0, 1)
            Return data
        Else
            Return "Error"
        End If
    End Function

    ''' <summary>
    ''' opens a window to select Language out of file
    ''' </summary>
    ''' <param name="sFile">the language file</param>
    Public Sub formLangSelect(sFile As String)
        If sFile = "" Then Exit Sub

        If Not boolFormControlsWritten Then
            With form
                .Text = "Select Your Language"
                .FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
                .Size = New System.Drawing.Size(230, 115)
                .StartPosition = FormStartPosition.CenterScreen
            End With

            Dim lblDesc As New System.Windows.Forms.Label
            Dim btn As New System.Windows.Forms.Button
            With combo
                .Location = New System.Drawing.Point(70, 20)
                .Width += 10
            End With
            With lblDesc
                .Text = "Language"
                .Location = New System.Drawing.Point(8, 20)
            End With
            With btn
                .Text = "OK"
                .Location = New System.Drawing.Point((combo.Location.X + combo.Width) - btn.Width, 50)
            End With

            form.Controls.Add(combo)
            form.Controls.Add(lblDesc)
            form.Controls.Add(btn)

            boolFormControlsWritten = True

            AddHandler btn.Click, AddressOf button_Click
        End If

        ' button_Click writes to this file, not to gLangFile.
        tempLangFile = sFile
        combo.Items.Clear()
        Dim tmpLangList As New List(Of String)
        tmpLangList = getLangs(sFile)
        combo.Text = "Select your Language"
        For i = 0 To tmpLangList.Count - 1
            combo.Items.Add(tmpLangList(i))
        Next

        form.ShowDialog()
    End Sub

    Private Sub button_Click(sender As Object, e As EventArgs)
        Try
            If combo.SelectedIndex <> -1 Then
                form.Close()
                ' The dialog is closed before the file is read, so read or write errors show only
                ' as a message box.
                If combo.Items(combo.SelectedIndex) = getSavedLang(tempLangFile) Then
                    MessageBox.Show("You already have this Language saved!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    'Write File
                    Dim reader As New StreamReader(tempLangFile)
                    Dim content As New List(Of String)
                    While Not reader.EndOfStream
                        content.Add(reader.ReadLine())
                    End While
                    reader.Close()

                    content(0) = combo.Items(combo.SelectedIndex)

                    Dim writer As New StreamWriter(tempLangFile)
                    For Each line As String In content
                        writer.WriteLine(line)
                    Next
                    writer.Flush()
                    writer.Close()
                    ' Saving does not change gLang of this instance, so the texts on screen stay
                    ' in the old language until the restart.
                    If MessageBox.Show("Restart Application to change the Language to " & combo.Items(combo.SelectedIndex) & "?", "Restart", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        Application.Restart()
                    End If
                End If
            Else
                MessageBox.Show("You must select a Language", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Unknown Error. Try it again, please.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' opens the language file and sets the taken language name and writes it
    ''' </summary>
    ''' <param name="LanguageName">the language name</param>
    Public Sub SetLanguageinLangFile(LanguageName As String)
        Try
            Dim reader As New StreamReader(gLangFile)
            Dim content As New List(Of String)
            While Not reader.EndOfStream
                content.Add(reader.ReadLine())
            End While
            reader.Close()

            content(0) = LanguageName

            Dim writer As New StreamWriter(gLangFile)
            For Each line As String In content
                writer.WriteLine(line)
            Next
            writer.Flush()
            writer.Close()
        Catch ex As Exception
            MessageBox.Show(Init.ml.getML("message000", ex.Message), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'ContextMenu and MainMenu

    ''' <summary>
    ''' translates all controls and menus on a form under the Language settings of the Language file
    ''' </summary>
    ''' <param name="thing"></param>
    Public Sub Language_Set(thing As Object)
        If TypeOf thing Is Form Then
            If thing.Name = "frmMain" Then

                'Find all Contextmenustrips
                Dim menuList(1) As ContextMenuStrip
                Dim menuSubList As New List(Of ToolStripItem)
                ' Only these two context menus of frmMain are translated, and each item's Name is
                ' used as the key.
                menuList(0) = My.Forms.frmMain.cmnu_grid
                menuList(1) = My.Forms.frmMain.cmnu_grid2

                For Each x In menuList
                    For Each y In x.Items
                        GetMenues(y, menuSubList)
                    Next

                    Dim menuName As String = ""
                    For Each z In menuSubList
                        z.Text = ml.getML(z.Name.ToString())
                    Next

                Next
            End If
        Else
            thing.Text = ml.getML(thing.name.ToString())
        End If

        For Each c As Control In thing.controls
            'Labels 
            If c.GetType().Name = "Label" Then
                If c.Name.ToString.Contains("lbl_") Then
                    ' The key is the part after the first underscore: "lbl_Date" looks up "Date".
                    ' Anything after a second underscore is ignored.
                    Dim val() As String = c.Name.ToString.Split("_")
                    c.Text = ml.getML(val(1))
                End If
            End If

            'Buttons
            If c.GetType().Name = "Button" Then
                If c.Name.ToString.Contains("btn") Then
                    If c.Name.ToString.Contains("btn_") Then
                        Dim val() As String = c.Name.ToString.Split("_")
                        c.Text = ml.getML(val(1))
                    Else
                        c.Text = ""
                        Dim val() As String = c.Name.ToString.Split("_")
                        Dim retval As String = ml.getML(val(0).Substring(3))
                        retval = IIf(retval = "Error5" OrElse retval.StartsWith("Text not found '"), "", retval)
                        Dim toolTip1 As New ToolTip()
                        toolTip1.SetToolTip(c, retval)
                    End If
                End If
            End If

            'CheckBox
            If c.GetType().Name = "CheckBox" Then
                If c.Name.ToString.Contains("cb") Then
                    If c.Name.ToString.Contains("cb_") Then
                        Dim val() As String = c.Name.ToString.Split("_")
                        c.Text = ml.getML(val(1))
                    Else
                        c.Text = ""
                        Dim retval As String = ml.getML(c.Name.ToString.Substring(2))
                        retval = IIf(retval = "Error5" OrElse retval.StartsWith("Text not found '"), "", retval)
                        Dim toolTip1 As New ToolTip()
                        toolTip1.SetToolTip(c, retval)
                    End If
                End If
            End If

            'RadioButtons
            If c.GetType().Name = "RadioButton" Then
                If c.Name.ToString.Contains("rb") Then
                    If c.Name.ToString.Contains("rb_") Then
                        Dim val() As String = c.Name.ToString.Split("_")
                        c.Text = ml.getML(val(1))
                    Else
                        c.Text = ""
                        Dim retval As String = ml.getML(c.Name.ToString.Substring(2))
                        retval = IIf(retval = "Error5" OrElse retval.StartsWith("Text not found '"), "", retval)
                        Dim toolTip1 As New ToolTip()
                        toolTip1.SetToolTip(c, retval)
                    End If
                End If
            End If

            'GroupBoxes
            If c.GetType().Name = "GroupBox" Then
                'Call Recursive
                Language_Set(c)
                If c.Name.ToString.Contains("gb_") Then
                    Dim val() As String = c.Name.ToString.Split("_")
                    c.Text = ml.getML(val(1))
                End If
            End If

            'TabControls
            If c.GetType().Name = "TabControl" Then
                'TAbPages 
                Dim tmpTabControl As TabControl = CType(c, TabControl)
                For i = 0 To tmpTabControl.TabCount - 1
                    ' Only pages whose Text starts with "_" are translated and walked. For
                    ' example, "_Stock" splits into {"", "Stock"}, giving key "Stock".
                    If tmpTabControl.TabPages(i).Text.ToString.StartsWith("_") Then
                        Dim val() As String = tmpTabControl.TabPages(i).Text.ToString.Split("_")
                        tmpTabControl.TabPages(i).Text = ml.getML(val(1))
                        'call recursive 
                        Language_Set(tmpTabControl.TabPages(i))
                    End If
                Next
            End If

            'FlowLayoutPanels
            If c.GetType().Name = "FlowLayoutPanel" Then
                'Call Recursive
                Dim tmpFlowLayoutPanel As FlowLayoutPanel = CType(c, FlowLayoutPanel)
                Language_Set(tmpFlowLayoutPanel)
            End If

            'Panels
            If c.GetType().Name = "Panel" Then
                'Call Recursive
                Dim tmpPanel As Panel = CType(c, Panel)
                Language_Set(tmpPanel)
            End If

            'SplitContainer
            If c.GetType().Name = "SplitContainer" Then
                Dim tmpSplit As SplitContainer = CType(c, SplitContainer)
                'Call Recursive Panel 1
                Language_Set(tmpSplit.Panel1)
                'Call Recursive Panel 2
                Language_Set(tmpSplit.Panel2)
            End If

            'MainMenu
            If c.GetType().Name = "MenuStrip" Then
                Dim tmpMenu As MenuStrip = CType(c, MenuStrip)
                Dim tmpToolstripItem As New List(Of ToolStripItem)
                For Each x In tmpMenu.Items
                    GetMenues(x, tmpToolstripItem)
                Next

                Dim menuName As String = ""
                For Each y In tmpToolstripItem
                    ' "FileToolStripMenuItem" becomes "File," and then key "file". The replace is
                    ' case-sensitive, and the ToLower comes after it.
                    Dim tmpArr() As String = Split(y.Name.Replace("ToolStripMenuItem", ",").ToLower, ",")
                    y.Text = ml.getML(tmpArr(0))
                Next
            End If

        Next
    End Sub

    ''' <summary>
    ''' adds all items(ToolStripItems) of a ToolStripItem to the list
    ''' </summary>
    ''' <param name="Current">the ToolStripItem</param>
    ''' <param name="menues">the List</param>
    Private Sub GetMenues(Current As ToolStripItem, ByRef menues As List(Of ToolStripItem))
        menues.Add(Current)
        If TypeOf Current Is ToolStripMenuItem Then
            For Each x In CType(Current, ToolStripMenuItem).DropDownItems
                GetMenues(x, menues)
            Next
        End If
    End Sub

End Class
