Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports FindExpress

''' <summary>
''' The design-time editors, called as a property browser calls them: EditValue with a provider of
''' the editor service, which shows the dialog modally.
''' </summary>
Public Class EditorTests
    ''' <summary>
    ''' The provider returns itself only for IWindowsFormsEditorService. ShowDialog opens the
    ''' editor's dialog modally so that RunModal's timer can answer it. The drop-down members do
    ''' nothing.
    ''' </summary>
    Private Class EditorService
        Implements IServiceProvider, IWindowsFormsEditorService

        Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
            Return If(serviceType Is GetType(IWindowsFormsEditorService), Me, Nothing)
        End Function

        Public Function ShowDialog(ByVal dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
            Return dialog.ShowDialog()
        End Function

        Public Sub DropDownControl(ByVal control As Control) Implements IWindowsFormsEditorService.DropDownControl
        End Sub

        Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
        End Sub
    End Class

    ''' <summary>
    ''' The editors list the fields of the last DataTableSource given to a FindExpress.
    ''' </summary>
    Private ReadOnly source As New FindExpress.FindExpress With {.DataTableSource = StudentsTable()}

    ''' <summary>
    ''' The texts of the message boxes answered by Say, which closes each.
    ''' </summary>
    Private ReadOnly messages As New List(Of String)

    ''' <summary>
    ''' Say is an answer for a message box: it records the box's text and closes it, so the modal
    ''' call returns.
    ''' </summary>
    Private Sub Say(ByVal box As Form)
        messages.Add(MessageText(box))
        box.Close()
    End Sub

    ''' <summary>
    ''' The editor gets no context, and the answers handle the windows in the order they open. The
    ''' return value is whatever EditValue gave back.
    ''' </summary>
    Private Shared Function Edit(ByVal editor As UITypeEditor, ByVal value As Object, ByVal ParamArray answers() As Action(Of Form)) As Object
        Dim result As Object = Nothing
        RunModal(Sub() result = editor.EditValue(Nothing, New EditorService, value), answers)
        Return result
    End Function

    <Fact>
    Public Sub FieldEditor_ListsEveryField_OkOrDoubleClickSets_CancelKeeps()
        ' A caption set after DisplayFields has narrowed the display list loses no listed field.
        source.DisplayFields = "Surname:Surname:System.String:Left:90"
        ' The display list is narrowed to Surname and then Surname's caption is changed. The field
        ' list still shows every source field in table order.
        source.SetCaption("Surname", "Last name")
        Dim listed As New List(Of String)
        ' Index 1 of the listed fields is Surname, and OK returns that field's name.
        Dim picked = Edit(New FindBoundTypeEditor, "ID", Sub(dlg)
                                                            Dim lst = Part(Of ListBox)(dlg, "LstFields")
                                                            listed.AddRange(lst.Items.Cast(Of String))
                                                            lst.SelectedIndex = 1
                                                            Part(Of Button)(dlg, "btnOK").PerformClick()
                                                        End Sub)
        Assert.Equal({"ID", "Surname", "Enrolled", "Active"}, listed)
        Assert.Equal("Surname", picked)

        picked = Edit(New FindBoundTypeEditor, "ID", Sub(dlg)
                                                        Dim lst = Part(Of ListBox)(dlg, "LstFields")
                                                        lst.SelectedIndex = 2
                                                        ' A double-click on the list picks item 2, Enrolled,
                                                        ' without pressing OK.
                                                        Send(lst, "OnDoubleClick", EventArgs.Empty)
                                                    End Sub)
        Assert.Equal("Enrolled", picked)

        picked = Edit(New FindBoundTypeEditor, "ID", Sub(dlg)
                                                        Part(Of ListBox)(dlg, "LstFields").SelectedIndex = 3
                                                        ' Cancel returns the value passed in ("ID"), even
                                                        ' though another item was selected.
                                                        Part(Of Button)(dlg, "btnCancel").PerformClick()
                                                    End Sub)
        Assert.Equal("ID", picked)
    End Sub

    <Fact>
    Public Sub DisplayFieldsEditor_SavedFieldsFirst_MoveEditAndOkWriteTheCheckedInListOrder()
        ' The saved order is Surname then ID. The dialog lists those first and checked, then the
        ' remaining fields in table order, unchecked.
        Const saved As String = "Surname:Name:System.String:Left:90:ID:Code:System.Int32:Right:40"
        Dim listed As New List(Of String), checks As New List(Of Boolean)
        Dim captionKept As String = Nothing, widthRefused As Boolean
        ' The two Say answers take the two message boxes: one for the caption containing ':' and
        ' one for the width that is not an integer.
        Dim result = Edit(New DisplayFieldsTypeEditor, saved,
                          Sub(dlg)
                              Dim lst = Part(Of CheckedListBox)(dlg, "chkListFields")
                              For i = 0 To lst.Items.Count - 1
                                  listed.Add(CStr(lst.Items(i)))
                                  checks.Add(lst.GetItemChecked(i))
                              Next
                              ' Enrolled, checked, moves up above ID with its check mark.
                              lst.SelectedIndex = 2
                              ' Enrolled at index 2 is checked, then moves up to index 1, above
                              ' ID. The edits below go to Enrolled, as the result shows.
                              lst.SetItemChecked(2, True)
                              Part(Of Button)(dlg, "btnUpArrow").PerformClick()
                              Dim caption = Part(Of TextBox)(dlg, "txtCaption"), width = Part(Of TextBox)(dlg, "txtWidth")
                              Dim alignment = Part(Of ComboBox)(dlg, "cboAlignment")
                              ' A ':' would split the colon-separated text, so validation refuses
                              ' it and the caption goes back to "Enrolled".
                              caption.Text = "Joined:2004"
                              Send(caption, "OnValidating", New CancelEventArgs)
                              captionKept = caption.Text
                              caption.Text = "Joined"
                              Send(caption, "OnValidating", New CancelEventArgs)
                              width.Text = "abc"
                              Dim refusal As New CancelEventArgs
                              ' A width of "abc" sets Cancel, which keeps the focus in the box,
                              ' and shows the second message.
                              Send(width, "OnValidating", refusal)
                              widthRefused = refusal.Cancel
                              width.Text = "85"
                              Send(width, "OnValidating", New CancelEventArgs)
                              ' Alignment index 1 is written out as Center.
                              alignment.SelectedIndex = 1
                              Send(alignment, "OnValidating", New CancelEventArgs)
                              ' Surname moves down below Enrolled.
                              lst.SelectedIndex = 0
                              ' Surname at index 0 moves below Enrolled, so the list order becomes
                              ' Enrolled, Surname, ID, Active.
                              Part(Of Button)(dlg, "BtnDownArrow").PerformClick()
                              Part(Of Button)(dlg, "btnOK").PerformClick()
                          End Sub,
                          AddressOf Say, AddressOf Say)
        Assert.Equal({"Surname", "ID", "Enrolled", "Active"}, listed)
        Assert.Equal({True, True, False, False}, checks)
        Assert.Equal({"Το Caption δεν μπορεί να περιέχει ':'", "Πρέπει να δώσετε ακέραιο αριθμό στο Width"}, messages)
        Assert.Equal("Enrolled", captionKept)
        Assert.True(widthRefused)
        ' Only checked items are written, in list order. Active is unchecked, so it is left out.
        Assert.Equal("Enrolled:Joined:System.DateTime:Center:85:Surname:Name:System.String:Left:90:ID:Code:System.Int32:Right:40", result)

        result = Edit(New DisplayFieldsTypeEditor, saved, Sub(dlg)
                                                              Part(Of CheckedListBox)(dlg, "chkListFields").SetItemChecked(3, True)
                                                              Part(Of Button)(dlg, "btnCancel").PerformClick()
                                                          End Sub)
        ' Cancel returns the saved text unchanged, even after Active was checked.
        Assert.Equal(saved, result)
    End Sub

    <Fact>
    Public Sub Editors_WithNoDataTableSource_SayTheListIsEmptyAndClose()
        ' This control is created after source and has no DataTableSource. The test expects both
        ' editors to find no fields.
        Dim unsourced As New FindExpress.FindExpress
        ' Each editor shows one message and returns the value it was given.
        Assert.Equal("ID", Edit(New FindBoundTypeEditor, "ID", AddressOf Say))
        Assert.Equal("", Edit(New DisplayFieldsTypeEditor, "", AddressOf Say))
        Assert.StartsWith("Δεν βρίσκω πεδία για επιλογή", messages(0))
        Assert.StartsWith("Η λίστα πεδίων είναι κενή", messages(1))
    End Sub
End Class
