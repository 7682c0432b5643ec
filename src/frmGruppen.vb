''' <summary>
''' Lets the user move elements between two list boxes: the left one holds elements not assigned to
''' Parent, and the right one holds assigned elements. Moves work by buttons or by drag and drop. On
''' load, the element collection is chosen by Parent.ParentType. SelectElements then splits its
''' elements by whether their key is in Parent.colInKey, and each list is bound through its own
''' BindingSource. Every move changes Parent's keys at once, re-splits both lists and resets both
''' bindings, so OK and Cancel only set DialogResult.
''' </summary>
Public Class frmGruppen
    Public InfoText As String = ""
    Public Parent As clsParent

    ''' <summary>
    ''' Declared as Object, so Groupelements() is resolved at run time and must exist on whichever
    ''' class is chosen at load.
    ''' </summary>
    Private Elements As Object

    Private LeftElements As New List(Of clsGruppenelement)
    Private RightElements As New List(Of clsGruppenelement)
    Private LeftSource As BindingSource
    Private RightSource As BindingSource

    ''' <summary>
    ''' List box where the last drag started; the drop handlers compare its Name with the target so
    ''' that dropping onto the same list does nothing.
    ''' </summary>
    Private source As ListBox


    Private Sub frmGruppen_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Call ml.Language_Set(Me)

        lblInfo.Text = InfoText

        If Parent.ParentType = ParentTypes.group Then
            Elements = New clsCOLTPLTalsElements(Parent.ElementType)
        Else
            Elements = New clsCOLGruppenAlsElemente(Parent.ElementType)
        End If

        gbGroupInfo.Text = Parent.ParentName

        ' Filling the lists before binding lets the list boxes show the split on first display.
        Call SelectElements()


        LeftSource = New BindingSource()
        LeftSource.DataSource = LeftElements
        lsbGroupOut.DataSource = LeftSource
        lsbGroupOut.DisplayMember = "name"

        RightSource = New BindingSource()
        RightSource.DataSource = RightElements
        lsbGroupIn.DataSource = RightSource
        lsbGroupIn.DisplayMember = "name"


    End Sub


    ''' <summary>
    ''' Clears and refills the same list objects instead of creating new ones, so the BindingSources
    ''' keep pointing at them; callers must then reset the bindings.
    ''' </summary>
    Public Sub SelectElements()

        LeftElements.Clear()
        RightElements.Clear()

        For Each Element As clsGruppenelement In Elements.Groupelements()
            ' Membership test only: if colInKey holds key "A", the element with key "A" goes right
            ' and all others go left.
            If Parent.colInKey.IndexOf(Element.Key) > -1 Then
                RightElements.Add(Element)
            Else
                LeftElements.Add(Element)
            End If
        Next

    End Sub


    Private Sub btngroupin_Click(sender As Object, e As EventArgs) Handles btngroupin.Click
        AddElement()
    End Sub

    Private Sub btngroupout_Click(sender As Object, e As EventArgs) Handles btngroupout.Click

        RemoveElement()

    End Sub


    Private Sub btnexit_Click(sender As Object, e As EventArgs) Handles btnexit.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub btnok_Click(sender As Object, e As EventArgs) Handles btnok.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub AddElement()

        ' With an empty selection no key changes, and the lists are just rebuilt.
        For Each Item As clsGruppenelement In lsbGroupOut.SelectedItems
            Parent.AddKey(Item.Key)
        Next

        SelectElements()
        ' A List(Of T) raises no change events, so without these resets the list boxes would keep
        ' showing the old split.
        LeftSource.ResetBindings(False)
        RightSource.ResetBindings(False)
    End Sub

    Private Sub RemoveElement()

        For Each Item As clsGruppenelement In lsbGroupIn.SelectedItems
            Parent.RemoveKey(Item.Key)
        Next

        Call SelectElements()
        LeftSource.ResetBindings(False)
        RightSource.ResetBindings(False)

    End Sub

    Private Sub lsbGroupOut_MouseDown(sender As Object, e As MouseEventArgs) Handles lsbGroupOut.MouseDown

        Dim lsb As ListBox = CType(sender, ListBox)

        Dim pt As Point = New Point(e.X, e.Y)
        ' IndexFromPoint returns -1 when the click is not on an item, and then no drag starts.
        Dim index As Integer = lsb.IndexFromPoint(pt)

        If Not index < 0 Then
            source = lsb
            ' The dragged item only marks the drag; the drop handler moves whatever is selected in
            ' the source list.
            lsb.DoDragDrop(lsb.Items(index), DragDropEffects.Move)
        End If

    End Sub

    Private Sub lsbGroupIn_DragEnter(sender As Object, e As DragEventArgs) Handles lsbGroupIn.DragEnter

        ' Only data carrying a clsGruppenelement is accepted as a move; anything else is refused.
        If e.Data.GetDataPresent(GetType(clsGruppenelement)) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub lsbGroupIn_DragDrop(sender As Object, e As DragEventArgs) Handles lsbGroupIn.DragDrop

        Dim lsb As ListBox = CType(sender, ListBox)

        If Not source Is Nothing Then
            If Not source.Name = lsb.Name Then
                AddElement()
            End If
        End If

    End Sub

    Private Sub lsbGroupIn_MouseDown(sender As Object, e As MouseEventArgs) Handles lsbGroupIn.MouseDown

        Dim lsb As ListBox = CType(sender, ListBox)

        Dim pt As Point = New Point(e.X, e.Y)
        Dim index As Integer = lsb.IndexFromPoint(pt)

        If Not index < 0 Then
            source = lsb
            lsb.DoDragDrop(lsb.Items(index), DragDropEffects.Move)
        End If

    End Sub

    Private Sub lsbGroupOut_DragEnter(sender As Object, e As DragEventArgs) Handles lsbGroupOut.DragEnter

        If e.Data.GetDataPresent(GetType(clsGruppenelement)) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub lsbGroupOut_DragDrop(sender As Object, e As DragEventArgs) Handles lsbGroupOut.DragDrop

        Dim lsb As ListBox = CType(sender, ListBox)

        If Not source Is Nothing Then
            ' A drop onto the list it came from is ignored; otherwise the selection of the other
            ' list is removed from Parent.
            If Not source.Name = lsb.Name Then
                RemoveElement()
            End If
        End If

    End Sub
End Class
