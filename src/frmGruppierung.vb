''' <summary>
''' Dialog for choosing which elements belong to a clsParent2 group, shown as two list boxes:
''' elements outside the group and elements inside it. Parent must be assigned before the form
''' loads, because Load reads its labels and binds both lists from it. Buttons or drag and drop move
''' the selected items through the parent's AddElement and KillElement by key, then BindData
''' rebuilds both lists from the parent's collections. OK and Cancel only set DialogResult; changes
''' are made on the parent as they happen.
''' </summary>
Public Class frmGruppierung

    Private OutSource As New BindingSource
    Private InSource As New BindingSource
    Private _Parent As clsParent2


    Private Sub frmGruppierung_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Init.ml.Language_Set(Me)
        gbGroupInfo.Text = Parent.ParentBezeichnung()
        lblInfo.Text = Parent.ParentName
        BindData()
    End Sub

    Public Property Parent As clsParent2
        Get
            Return _Parent
        End Get
        Set(value As clsParent2)
            _Parent = value
        End Set
    End Property

    ''' <summary>
    ''' Rebinds both lists from scratch after every change, clearing DataSource first so the new
    ''' OutElements and InElements contents are shown.
    ''' </summary>
    Private Sub BindData()

        lsbGroupOut.DataSource = Nothing
        lsbGroupOut.Sorted = False
        OutSource.DataSource = _Parent.OutElements
        lsbGroupOut.DisplayMember = "Name"
        lsbGroupOut.DataSource = OutSource

        lsbGroupIn.DataSource = Nothing
        lsbGroupIn.Sorted = False
        InSource.DataSource = _Parent.InElements
        lsbGroupIn.DisplayMember = "Name"
        lsbGroupIn.DataSource = InSource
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

    ''' <summary>
    ''' Works on the selected items, not on dragged data, so a drop also moves every other item
    ''' selected in the out list.
    ''' </summary>
    Private Sub AddElement()
        For Each el As clsElement In lsbGroupOut.SelectedItems
            _Parent.AddElement(el.Key)
        Next
        BindData()
    End Sub

    Private Sub RemoveElement()
        For Each el As clsElement In lsbGroupIn.SelectedItems
            _Parent.KillElement(el.Key)
        Next
        BindData()
    End Sub

    ''' <summary>
    ''' List box a drag started from, set in the MouseDown handlers and read by the drop handlers;
    ''' it is not cleared afterwards.
    ''' </summary>
    Dim source As ListBox

    Private Sub lsbGroupIn_DragEnter(sender As Object, e As DragEventArgs) Handles lsbGroupIn.DragEnter
        If e.Data.GetDataPresent(GetType(clsElement)) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub lsbGroupIn_DragDrop(sender As Object, e As DragEventArgs) Handles lsbGroupIn.DragDrop
        Dim target As ListBox = sender

        If Not source Is Nothing Then
            ' Acts only when the drop lands on the other list, so dropping an item back on its own
            ' list does nothing.
            If (source.Name <> target.Name) Then
                AddElement()
            End If
        End If

    End Sub


    Private Sub lsbGroupIn_MouseDown(sender As Object, e As MouseEventArgs) Handles lsbGroupIn.MouseDown
        Dim lb As ListBox = sender
        Dim p As New Point(e.X, e.Y)
        Dim i As Integer = lb.IndexFromPoint(p)

        If i >= 0 Then
            source = lb
            ' DoDragDrop blocks until the drag ends, so the target's DragDrop handler runs before
            ' this call returns.
            lb.DoDragDrop(lb.Items(i), DragDropEffects.Move)
        End If

    End Sub


    Private Sub lsbGroupOut_DragEnter(sender As Object, e As DragEventArgs) Handles lsbGroupOut.DragEnter
        If e.Data.GetDataPresent(GetType(clsElement)) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub lsbGroupOut_DragDrop(sender As Object, e As DragEventArgs) Handles lsbGroupOut.DragDrop
        Dim target As ListBox = sender

        If Not source Is Nothing Then
            If (source.Name <> target.Name) Then
                RemoveElement()
            End If
        End If

    End Sub

    Private Sub lsbGroupOut_MouseDown(sender As Object, e As MouseEventArgs) Handles lsbGroupOut.MouseDown
        Dim lb As ListBox = sender
        Dim p As New Point(e.X, e.Y)
        Dim i As Integer = lb.IndexFromPoint(p)

        If i >= 0 Then
            source = lb
            lb.DoDragDrop(lb.Items(i), DragDropEffects.Move)
        End If

    End Sub

End Class
