''' <summary>
''' The FindExpress control on a form, over a small table of students.
''' </summary>
Public Class ControlTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with its own host form,
    ''' control and empty errors list.
    ''' </summary>
    Private ReadOnly host As New Form
    Private ReadOnly fe As New FindExpress.FindExpress
    ''' <summary>
    ''' Each raise of OnErrorFindExpress adds the control's ErrorMsg here. The tests count the
    ''' entries to check that each failing step raised exactly one error.
    ''' </summary>
    Private ReadOnly errors As New List(Of String)

    ''' <summary>
    ''' The error handler is attached after DataTableSource is set, so an error raised during that
    ''' assignment is not collected. Show makes the buttons selectable, and PerformClick does
    ''' nothing on a button that cannot be selected.
    ''' </summary>
    Public Sub New()
        host.Controls.Add(fe)
        fe.DataTableSource = StudentsTable()
        AddHandler fe.OnErrorFindExpress, Sub() errors.Add(fe.ErrorMsg)
        host.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        host.Dispose()
    End Sub

    ''' <summary>
    ''' The grid is looked up by name on each use, searching all nested child controls of the
    ''' FindExpress.
    ''' </summary>
    Private ReadOnly Property Grid As DataGrid
        Get
            Return Part(Of DataGrid)(fe, "grdData")
        End Get
    End Property

    ''' <summary>
    ''' The find button is clicked with the field and value just set. The result is the IDs of the
    ''' grid's DataView in order, or Nothing when the grid has no DataSource.
    ''' </summary>
    Private Function Find(ByVal field As String, ByVal value As String) As List(Of Integer)
        fe.FindField = field
        fe.FindValue = value
        Part(Of Button)(fe, "BtnFind").PerformClick()
        Return GridIds(fe)
    End Function

    <Fact>
    Public Sub Search_ByTextPrefix_ShowsMatchingRowsAndOnlyDisplayFields()
        ' Each display field takes five parts: field, caption, type, alignment and width. The
        ' first group here is ID captioned "Code", and the second is Surname captioned "Name".
        fe.DisplayFields = "ID:Code:System.Int32:Right:40:Surname:Name:System.String:Left:90"
        ' The prefix "Pap" matches Papas (1) and Papadakis (3), but not O'Brien or Nikolaou.
        Assert.Equal(New List(Of Integer) From {1, 3}, Find("Surname", "Pap"))
        ' The shown table holds only the two display columns, not all four columns of the source.
        Dim shown = CType(Grid.DataSource, DataView).Table.Columns
        Assert.Equal(2, shown.Count)
        Assert.Equal("Surname", shown(1).ColumnName)
        Dim style = Grid.TableStyles(0)
        ' The header comes from the caption part ("Name"), not from the field name. Column 0's
        ' alignment comes from its "Right" part.
        Assert.Equal("Name", style.GridColumnStyles(1).HeaderText)
        Assert.Equal(HorizontalAlignment.Right, style.GridColumnStyles(0).Alignment)

        ' Enter in the find box searches again, here with a quote that must stay literal.
        Search(fe, "O'B")
        ' "O'B" finds only O'Brien (2), and no error is raised, so the quote did not break the
        ' search.
        Assert.Equal(New List(Of Integer) From {2}, GridIds(fe))
        Assert.Empty(errors)
    End Sub

    <Fact>
    Public Sub Search_ColumnsWiderThanTheControl_WidenItAndItsForm()
        host.Width = 300
        fe.Width = 280
        ' The default widths of the four columns: 40 + 90 + 70 + 60 = 260, and 260 + 30 > 280.
        Find("Surname", "")
        ' After a search whose columns are wider than the control, the control is expected to grow
        ' to 310 and its form to 320.
        Assert.Equal(310, fe.Width)
        Assert.Equal(320, host.Width)
    End Sub

    <Fact>
    Public Sub TypedSearch_NumberDateAndBoolean_CompareWithEquals()
        ' For a number, date or boolean field the whole value is compared: "3" finds ID 3 alone.
        Assert.Equal(New List(Of Integer) From {3}, Find("ID", "3"))
        ' The literals #9/10/2004# are month-first, so Papas and Nikolaou share the date 10
        ' September 2004.
        Assert.Equal(New List(Of Integer) From {1, 4}, Find("Enrolled", "2004-09-10"))
        ' Only O'Brien and Nikolaou have Active set to False.
        Assert.Equal(New List(Of Integer) From {2, 4}, Find("Active", "False"))
        ' An empty box lists every row, and a date is read in the user's day-first culture.
        Assert.Equal(New List(Of Integer) From {1, 2, 3, 4}, Find("ID", ""))
        ' The culture is restored in Finally, so a failed assertion cannot leave el-GR in place
        ' for later tests.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("el-GR")
            ' Read day-first, "12/9/2005" is 12 September 2005, which is Papadakis. Read
            ' month-first it would be 9 December, which matches no row.
            Assert.Equal(New List(Of Integer) From {3}, Find("Enrolled", "12/9/2005"))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Empty(errors)
    End Sub

    ''' <summary>
    ''' Each case searches a field of a different type with "abc", which that type cannot parse.
    ''' </summary>
    <Theory>
    <InlineData("ID", "Θέλει αριθμό")>
    <InlineData("Enrolled", "Θέλει ημερομηνία")>
    <InlineData("Active", "Θέλει True ή False")>
    Public Sub TypedSearch_WrongValue_ShowsThatTypesMessageAndRefocusesTheFindBox(ByVal field As String, ByVal message As String)
        Dim shown As String = Nothing
        ' The grid takes the focus first, so the last assertion proves the focus moved back to the
        ' find box rather than stayed there.
        Grid.Select()
        ' The bad value must open exactly one message box. Its text is read and the box is closed,
        ' and RunModal fails if no box appears.
        RunModal(Sub() Find(field, "abc"), Sub(box)
                                               shown = MessageText(box)
                                               box.Close()
                                           End Sub)
        Assert.EndsWith(message, shown)
        ' No search result reaches the grid, so its DataSource stays Nothing.
        Assert.Null(Grid.DataSource)
        Assert.Same(Part(Of TextBox)(fe, "txtFind"), fe.ActiveControl)
    End Sub

    <Fact>
    Public Sub Errors_SetErrorMsgAndRaiseOnErrorFindExpress()
        ' The find button is clicked with no FindField set.
        Part(Of Button)(fe, "BtnFind").PerformClick()
        Assert.StartsWith("Δεν έχει καθοριστεί πεδίο εύρεσης", errors.Last())

        fe.DisplayFields = ""
        Find("Surname", "Pap")
        Assert.StartsWith("Δεν έχoυν καθοριστεί πεδία εμφάνισης", errors.Last())

        fe.DisplayFields = "ID:Code:System.Int32:Right:40"
        ' The '*' inside the value makes the search itself fail.
        Find("Surname", "P*a")
        Assert.StartsWith("Πρόβλημα στη FindData", errors.Last())

        Find("Surname", "Pap")
        ' A row is current, but OK fails because ReturnField is unset.
        Part(Of Button)(fe, "btnOK").PerformClick()
        Assert.StartsWith("Δεν έχει καθοριστεί το ReturnField", errors.Last())

        fe.ReturnField = "Surname"
        ' A double-click goes through the same ReturnField check as OK. Surname is not among the
        ' display fields, which now hold only ID.
        Send(Grid, "OnDoubleClick", EventArgs.Empty)
        Assert.StartsWith("Το ReturnField δεν είναι πεδίο εμφάνισης", errors.Last())

        ' The display field names a column that the source does not have.
        fe.DisplayFields = "Missing:Missing:System.String:Left:90"
        Find("Surname", "Pap")
        Assert.StartsWith("Δεν μπορώ να δημιουργήσω τον tbl", errors.Last())
        ' Six errors, one for each failing step. The successful search before OK adds none.
        Assert.Equal(6, errors.Count)
    End Sub

    <Fact>
    Public Sub Pick_SetsReturnValueFromTheCurrentRow_OrClearsItWithNoRow()
        Dim selected As Integer
        AddHandler fe.OnSelected, Sub() selected += 1
        fe.ReturnField = "ID"
        Find("Surname", "Pap")
        ' Row 1 of the "Pap" result is Papadakis, so ReturnValue is 3.
        Grid.CurrentRowIndex = 1
        Send(Grid, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal(3, fe.ReturnValue)

        ' "Zz" matches nothing, so OK with no current row clears ReturnValue. OnSelected was
        ' raised once in this test.
        Find("Surname", "Zz")
        Part(Of Button)(fe, "btnOK").PerformClick()
        Assert.Null(fe.ReturnValue)
        Assert.Equal(1, selected)
    End Sub

    <Fact>
    Public Sub Cancel_EscOnEachPartOrTheCancelButton_RaisesOnEscPressed()
        Dim escapes As Integer
        AddHandler fe.OnEscPressed, Sub() escapes += 1
        Find("Surname", "Pap")
        ' Esc on the find box, the find button, the grid and the control itself, plus the Cancel
        ' button, gives five raises, one for each.
        For Each target As Control In {Part(Of TextBox)(fe, "txtFind"), Part(Of Button)(fe, "BtnFind"), Grid, fe}
            PressKey(target, Keys.Escape)
        Next
        Part(Of Button)(fe, "btnCancel").PerformClick()
        Assert.Equal(5, escapes)
    End Sub

    <Fact>
    Public Sub DisplayFieldsText_RoundTrips_AndUnreadableTextRaisesError()
        ' The second group uses Center and 120 to show that alignment and width are parsed, not
        ' left at defaults.
        Const text As String = "ID:Code:System.Int32:Right:40:Surname:Name:System.String:Center:120"
        Dim items = fe.StringToArrayList(text)
        Dim second = CType(items(1), FindExpress.FindExpress.FieldsArrayListItem)
        Assert.Equal({"Surname", "Name", "System.String"}, {second.FieldName, second.Caption, second.DataTypeOfField})
        Assert.Equal(HorizontalAlignment.Center, second.Alignment)
        Assert.Equal(120, second.ColWidth)
        Assert.Equal(text, fe.ArrayListToString(items))

        ' Three parts are not a whole group of five, and "wide" is not an integer width. Both
        ' calls return Nothing.
        Assert.Null(fe.StringToArrayList("ID:Code:System.Int32"))
        Assert.Null(fe.StringToArrayList("ID:Code:System.Int32:Right:wide"))
        ' Unreadable text leaves no display fields, and readable text can be set after it.
        fe.DisplayFields = "ID:Code:System.Int32"
        Assert.Equal("", fe.DisplayFields)
        fe.DisplayFields = text
        Assert.Equal(text, fe.DisplayFields)
        ' Three errors: one from each unreadable conversion above, including the two direct
        ' StringToArrayList calls.
        Assert.Equal(3, errors.Count)
    End Sub

    <Fact>
    Public Sub SetCaption_RenamesColumnAndDisplayField_RefusesACaptionInUse()
        ' The caption is set before any search, and both the grid header and the source column's
        ' Caption take it.
        fe.SetCaption("Surname", "Last name")
        Find("Surname", "Pap")
        Assert.Equal("Last name", Grid.TableStyles(0).GridColumnStyles(1).HeaderText)
        Assert.Equal("Last name", fe.DataTableSource.Columns("Surname").Caption)

        ' "LAST NAME" differs from "Last name" only in case, yet it is refused with one error and
        ' the ID caption is left unchanged.
        fe.SetCaption("ID", "LAST NAME")
        Assert.Equal("ID", fe.DataTableSource.Columns("ID").Caption)
        Assert.Single(errors)
    End Sub

    <Fact>
    Public Sub Appearance_ReachesEachPartAndTheNextSearch()
        ' The first search gives the grid a table style before the appearance properties are set.
        ' The second search checks that a new style takes them too.
        Find("Surname", "Pap")
        Dim big As New Font(FontFamily.GenericSerif, 12)
        fe.ForeColorTextbox = Color.Red
        fe.FontTextbox = big
        fe.ForeColorButton = Color.Green
        fe.BackColorButton = Color.Yellow
        fe.FontButton = big
        fe.ForeColorHeaderGrid = Color.Navy
        fe.BackColorHeaderGrid = Color.Pink
        fe.FontHeaderGrid = big
        fe.ForeColorTextGrid = Color.Maroon
        fe.BackColorTextGrid = Color.Ivory
        fe.FontTextGrid = big
        fe.ForeColorSelectGrid = Color.Olive
        fe.BackColorSelectGrid = Color.Teal
        Assert.True(fe.VisibleGridHeaders)
        fe.VisibleGridHeaders = False
        Dim findBox = Part(Of TextBox)(fe, "txtFind"), btn = Part(Of Button)(fe, "BtnFind")
        Assert.Equal({Color.Red, Color.Green, Color.Yellow}, {findBox.ForeColor, btn.ForeColor, btn.BackColor})
        Assert.Equal({big, big, big}, {findBox.Font, btn.Font, Grid.HeaderFont})
        Assert.Equal({Color.Navy, Color.Pink, Color.Maroon, Color.Ivory, Color.Olive, Color.Teal},
                     {Grid.HeaderForeColor, Grid.HeaderBackColor, Grid.ForeColor, Grid.BackColor, Grid.SelectionForeColor, Grid.SelectionBackColor})
        Assert.False(Grid.ColumnHeadersVisible)
        Assert.Equal(big, Grid.Font)

        ' The next search builds a new table style, which carries the colours and header font set
        ' above.
        Find("Surname", "Pap")
        Dim style = Grid.TableStyles(0)
        Assert.Equal({Color.Navy, Color.Pink, Color.Maroon, Color.Ivory, Color.Olive, Color.Teal},
                     {style.HeaderForeColor, style.HeaderBackColor, style.ForeColor, style.BackColor, style.SelectionForeColor, style.SelectionBackColor})
        Assert.Equal(big, style.HeaderFont)
        Assert.Contains("FindExpress", fe.About)
    End Sub
End Class
