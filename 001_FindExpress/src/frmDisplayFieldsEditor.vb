''' <summary>
''' Lets the user pick, order and describe the fields shown for a data source. The constructor
''' parses the saved text into _SelectedFields, and Load then builds tempFieldsArrayList and the
''' checked list box together: saved fields come first and checked, then every other field of
''' AllFieldsArrayList unchecked. Selecting a row loads its caption, width and alignment into the
''' boxes, and each box's Validating writes into CurrentFieldArrayListItem, which UpdateFieldItem
''' copies back into tempFieldsArrayList by FieldName. The arrows reorder only the list box, and OK
''' rebuilds _SelectedFields from the checked names in on-screen order for the type editor to read.
''' </summary>
Public Class frmDisplayFieldsEditor
    Dim tempFieldsArrayList As New ArrayList
    Dim CurrentFieldArrayListItem As FieldsArrayListItem
    Dim ErrMsg As String = ""

    Private _SelectedFields As ArrayList
    Public Property SelectedFields() As ArrayList
        Get
            Return _SelectedFields
        End Get
        Set(ByVal value As ArrayList)
            _SelectedFields.Clear()
            _SelectedFields = value
        End Set
    End Property


    Public Sub New(ByVal CurrentFields As String)
        InitializeComponent()
        ' A parse problem is only recorded in ErrMsg here; Load reports it and closes the form
        ' before it is shown.
        _SelectedFields = ConvertStringToArrayList(CurrentFields, ErrMsg)
    End Sub

    ''' <summary>
    ''' Each check closes the dialog before it is shown: no fields to offer, unreadable saved text
    ''' from the constructor, or a failed list build.
    ''' </summary>
    Private Sub frmDisplayFieldsEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If AllFieldsArrayList Is Nothing OrElse AllFieldsArrayList.Count = 0 Then
            MsgBox("Η λίστα πεδίων είναι κενή. Ίσως δεν έχει οριστεί η ιδιότητα DataTableSource", MsgBoxStyle.Exclamation, "Κενή λίστα")
            Me.Close()
            Exit Sub
        End If
        If ErrMsg.Length > 0 Then
            MsgBox(ErrMsg, MsgBoxStyle.Exclamation, "DisplayFieldsEditor")
            Me.Close()
            Exit Sub
        End If
        If Not CreateTempFieldsArrayListAndListBox() Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    Private Function CreateTempFieldsArrayListAndListBox() As Boolean
        Dim FieldsArrayListItem As New FieldsArrayListItem
        Dim SrcFieldsArrayListItem As New FieldsArrayListItem
        Dim i As Integer
        Dim j As Integer
        Dim FieldFound As Boolean
        Try
            ' Nothing here means no saved fields, so below every field is added unchecked.
            If _SelectedFields Is Nothing Then
                _SelectedFields = New ArrayList
            Else
                For i = 0 To _SelectedFields.Count - 1
                    FieldsArrayListItem = _SelectedFields.Item(i)
                    tempFieldsArrayList.Add(FieldsArrayListItem)
                    chkListFields.Items.Add(FieldsArrayListItem.FieldName, True)
                Next
            End If
            ' Example: fields A, B, C with B saved give the rows B (checked), A, C, and
            ' tempFieldsArrayList in the same order. Matching is by FieldName, so a saved field
            ' appears once, with its saved settings.
            For i = 0 To AllFieldsArrayList.Count - 1
                FieldsArrayListItem = AllFieldsArrayList.Item(i)
                FieldFound = False
                For j = 0 To _SelectedFields.Count - 1
                    SrcFieldsArrayListItem = _SelectedFields.Item(j)
                    If FieldsArrayListItem.FieldName = SrcFieldsArrayListItem.FieldName Then
                        FieldFound = True
                        Exit For
                    End If
                Next
                If Not FieldFound Then
                    tempFieldsArrayList.Add(FieldsArrayListItem)
                    chkListFields.Items.Add(FieldsArrayListItem.FieldName, False)
                End If
            Next
            Return True
        Catch ex As Exception
            MsgBox("Πρόβλημα στη δημιουργία του CheckListBox" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Σφάλμα")
            Return False
        End Try
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim CheckedItems As System.Windows.Forms.CheckedListBox.CheckedItemCollection = chkListFields.CheckedItems
        Dim FieldsArrayListItem As New FieldsArrayListItem
        Dim CheckedItemsCount As Integer
        Dim Z As Integer
        If _SelectedFields Is Nothing Then _SelectedFields = New ArrayList
        ' The list is cleared before being refilled, so with nothing checked the result is an
        ' empty list.
        _SelectedFields.Clear()
        ' The checked rows are walked in on-screen order, and for each one the item with that
        ' FieldName is taken from tempFieldsArrayList, so the arrows decide the saved order.
        ' Moving C to the top of B, A, C and checking C and B gives [C, B].
        For CheckedItemsCount = 0 To CheckedItems.Count - 1
            For Z = 0 To tempFieldsArrayList.Count - 1
                FieldsArrayListItem = tempFieldsArrayList.Item(Z)
                If FieldsArrayListItem.FieldName = CheckedItems.Item(CheckedItemsCount) Then
                    _SelectedFields.Add(FieldsArrayListItem)
                    Exit For
                End If
            Next
        Next CheckedItemsCount
        Me.Close()
    End Sub

    Private Sub txtWidth_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtWidth.Validating
        ' An empty box is accepted and leaves ColWidth as it was.
        If txtWidth.Text.Length = 0 Then
            e.Cancel = False
            Exit Sub
        End If
        Try
            'Κανει ελεγχο εγκυροτητας σε πραγματο αριθμο !!!!!!!! 
            Dim myint As Integer = CInt(txtWidth.Text)
            CurrentFieldArrayListItem.ColWidth = myint
            UpdateFieldItem()
            e.Cancel = False
        Catch
            MsgBox("Πρέπει να δώσετε ακέραιο αριθμό στο Width", MsgBoxStyle.Information, "Λάθος Width")
            txtWidth.Select()
            ' Cancelling keeps the focus in the box until a whole number or empty text is given.
            e.Cancel = True
        End Try
    End Sub

    Private Sub btnUpArrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpArrow.Click
        Dim i As Integer = chkListFields.SelectedIndex
        ' An index of -1 (no selection) or 0 (already at the top) cannot move up.
        If i <= 0 Then Exit Sub
        Dim ChkVal1 As Boolean = chkListFields.GetItemChecked(i - 1)
        Dim ChkVal2 As Boolean = chkListFields.GetItemChecked(i)
        Dim movedItem As Object = chkListFields.Items(i - 1)
        chkListFields.Items(i - 1) = chkListFields.Items(i)
        chkListFields.Items(i) = movedItem
        ' Check states are read before the swap and set again afterwards, so each one stays with
        ' its field name.
        chkListFields.SetItemChecked(i - 1, ChkVal2)
        chkListFields.SetItemChecked(i, ChkVal1)
        ' Reselecting the moved row lets repeated clicks keep moving it, and it raises
        ' SelectedIndexChanged, which reloads the boxes.
        chkListFields.SelectedIndex = i - 1
    End Sub

    Private Sub BtnDownArrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDownArrow.Click
        Dim i As Integer = chkListFields.SelectedIndex
        ' No selection, or the last row, cannot move down.
        If i < 0 OrElse i >= chkListFields.Items.Count - 1 Then Exit Sub
        Dim ChkVal1 As Boolean = chkListFields.GetItemChecked(i + 1)
        Dim ChkVal2 As Boolean = chkListFields.GetItemChecked(i)
        Dim movedItem As Object = chkListFields.Items(i)
        chkListFields.Items(i) = chkListFields.Items(i + 1)
        chkListFields.Items(i + 1) = movedItem
        chkListFields.SetItemChecked(i + 1, ChkVal2)
        chkListFields.SetItemChecked(i, ChkVal1)
        chkListFields.SelectedIndex = i + 1
    End Sub

    Private Sub chkListFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkListFields.SelectedIndexChanged
        Try
            ' Pending edits of the previously shown field are stored before the boxes are refilled
            ' for the new one.
            UpdateFieldItem()
            Dim selObj As FieldsArrayListItem
            Dim i As Integer
            For i = 0 To tempFieldsArrayList.Count - 1
                selObj = tempFieldsArrayList.Item(i)
                If selObj.FieldName = chkListFields.SelectedItem Then
                    txtCaption.Text = selObj.Caption
                    txtWidth.Text = selObj.ColWidth
                    ' Combo indexes map as 0 Left, 1 Center, 2 Right, the same mapping that
                    ' cboAlignment_Validating uses in reverse.
                    Select Case selObj.Alignment
                        Case HorizontalAlignment.Left
                            cboAlignment.SelectedIndex = 0
                        Case HorizontalAlignment.Center
                            cboAlignment.SelectedIndex = 1
                        Case HorizontalAlignment.Right
                            cboAlignment.SelectedIndex = 2
                    End Select
                    Exit For
                End If
            Next
            ' Later Validating events edit this item until another row is selected.
            CurrentFieldArrayListItem = selObj
        Catch ex As Exception
            MsgBox("Δεν μπορώ να παρουσιάσω τα στοιχεία του ListItem" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Πληροφορίες πεδίου")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the tempFieldsArrayList entry whose FieldName matches the current item with the
    ''' current item, so the edits reach the list that OK reads.
    ''' </summary>
    Private Sub UpdateFieldItem()
        Dim i As Integer
        Dim FieldsArrayListItem As FieldsArrayListItem
        For i = 0 To tempFieldsArrayList.Count - 1
            FieldsArrayListItem = tempFieldsArrayList.Item(i)
            If FieldsArrayListItem.FieldName = CurrentFieldArrayListItem.FieldName Then
                tempFieldsArrayList.Item(i) = CurrentFieldArrayListItem
            End If
        Next
    End Sub

    Private Sub txtCaption_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCaption.Validating
        ' ":" separates the values of the saved DisplayFields text, so a caption with it is
        ' refused: the box gets back the caption the field has, and keeps the focus.
        If txtCaption.Text.Contains(":") Then
            MsgBox("Το Caption δεν μπορεί να περιέχει ':'", MsgBoxStyle.Information, "Λάθος Caption")
            txtCaption.Text = CurrentFieldArrayListItem.Caption
            txtCaption.Select()
            e.Cancel = True
            Exit Sub
        End If
        CurrentFieldArrayListItem.Caption = txtCaption.Text
        UpdateFieldItem()
    End Sub

    Private Sub cboAlignment_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboAlignment.Validating
        ' Index -1 (nothing chosen) matches no case and leaves the alignment as it was, but the
        ' item is still written back.
        Select Case cboAlignment.SelectedIndex
            Case 0
                CurrentFieldArrayListItem.Alignment = HorizontalAlignment.Left
            Case 1
                CurrentFieldArrayListItem.Alignment = HorizontalAlignment.Center
            Case 2
                CurrentFieldArrayListItem.Alignment = HorizontalAlignment.Right
        End Select
        UpdateFieldItem()
    End Sub
End Class
