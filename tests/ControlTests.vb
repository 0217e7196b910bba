Imports FindExpress

Public Class ControlTests
    Implements IDisposable

    Private ReadOnly host As New Form
    Private ReadOnly fe As New FindExpress.FindExpress
    Private ReadOnly errors As New List(Of String)

    Public Sub New()
        Dim tbl As New DataTable("Students")
        tbl.Columns.Add("ID", GetType(Integer))
        tbl.Columns.Add("Surname", GetType(String))
        tbl.Columns.Add("Enrolled", GetType(DateTime))
        tbl.Columns.Add("Active", GetType(Boolean))
        tbl.Rows.Add(1, "Papas", #9/10/2004#, True)
        tbl.Rows.Add(2, "O'Brien", #9/11/2004#, False)
        tbl.Rows.Add(3, "Papadakis", #9/12/2005#, True)
        tbl.Rows.Add(4, "Nikolaou", #9/10/2004#, False)
        host.Controls.Add(fe)
        fe.DataTableSource = tbl
        AddHandler fe.OnErrorFindExpress, Sub() errors.Add(fe.ErrorMsg)
        host.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        host.Dispose()
    End Sub

    Private ReadOnly Property Grid As DataGrid
        Get
            Return Part(Of DataGrid)(fe, "grdData")
        End Get
    End Property

    <Fact>
    Public Sub Search_ByTextPrefix_ShowsMatchingRowsAndOnlyDisplayFields()
        fe.FindField = "Surname"
        fe.DisplayFields = "ID:Code:System.Int32:Right:40:Surname:Name:System.String:Left:90"
        fe.FindValue = "Pap"
        Part(Of Button)(fe, "BtnFind").PerformClick()

        Assert.Equal(New List(Of Integer) From {1, 3}, GridIds(fe))
        Dim shown = CType(Grid.DataSource, DataView).Table.Columns
        Assert.Equal(2, shown.Count)
        Assert.Equal("Surname", shown(1).ColumnName)
        Dim style = Grid.TableStyles(0)
        Assert.Equal("Name", style.GridColumnStyles(1).HeaderText)
        Assert.Equal(HorizontalAlignment.Right, style.GridColumnStyles(0).Alignment)

        ' Enter in the find box searches again, here with a quote that must stay literal.
        Part(Of TextBox)(fe, "txtFind").Text = "O'B"
        PressKey(Part(Of TextBox)(fe, "txtFind"), Keys.Enter)
        Assert.Equal(New List(Of Integer) From {2}, GridIds(fe))
        Assert.Empty(errors)
    End Sub
End Class
