Imports FindExpress_Test

''' <summary>
''' The example program as a person uses it: frmMain's "..." opens frmFindExpress over ΜΑΘΗΤΕΣ.MDB.
''' </summary>
Public Class ProgramTests
    Implements IDisposable

    Private ReadOnly main As frmMain

    ''' <summary>
    ''' Module1.intCode is a shared field and lives for the whole test process. Setting it to -1 by
    ''' reflection gives each test the state of a newly started program.
    ''' </summary>
    Public Sub New()
        ' The program reads ΜΑΘΗΤΕΣ.MDB from its working directory, where the build puts it.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        ' A new process starts with no student chosen.
        GetType(frmMain).Assembly.GetType("FindExpress_Test.Module1").GetField("intCode").SetValue(Nothing, -1)
        main = New frmMain
        ' Show makes the "..." button selectable, so that PerformClick works.
        main.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        main.Dispose()
    End Sub

    ''' <summary>
    ''' The "..." button is clicked, and the dialog it opens is handed to the answer together with
    ''' its FindExpress1.
    ''' </summary>
    Private Sub OpenDialog(ByVal answer As Action(Of Form, FindExpress.FindExpress))
        RunModal(Sub() Part(Of Button)(main, "btnFindExpress").PerformClick(),
                 Sub(dlg) answer(dlg, Part(Of FindExpress.FindExpress)(dlg, "FindExpress1")))
    End Sub

    <Fact>
    Public Sub Start_TheProgramOpensFrmMain()
        Assert.Same(GetType(frmMain), GetType(frmMain).Assembly.EntryPoint.DeclaringType)
        Assert.True(Part(Of TextBox)(main, "txtCode").Visible)
    End Sub

    <Fact>
    Public Sub Pick_ClickedRowThenEnter_PutsThatStudentsIdInFrmMain()
        Dim ids As List(Of Integer) = Nothing, columns As Integer
        Dim offset As Size
        OpenDialog(Sub(dlg, fe)
                       ' The dialog's position relative to frmMain is expected to be 100 pixels
                       ' right and 100 pixels down.
                       offset = New Size(dlg.Location.X - main.Location.X, dlg.Location.Y - main.Location.Y)
                       ' The find box opens already holding "ΠΑΠ". Enter then searches with that
                       ' prefix, which finds students 1, 3 and 5.
                       Assert.Equal("ΠΑΠ", Part(Of TextBox)(fe, "txtFind").Text)
                       PressKey(Part(Of TextBox)(fe, "txtFind"), Keys.Enter)
                       ids = GridIds(fe)
                       Dim grid = Part(Of DataGrid)(fe, "grdData")
                       columns = CType(grid.DataSource, DataView).Table.Columns.Count
                       ' The click on row 1 makes student 3 current, and Enter on whatever control
                       ' has the focus picks that student for frmMain.
                       ClickCell(grid, 1, 1)
                       PressKey(Focused(dlg), Keys.Enter)
                   End Sub)
        Assert.Equal(New Size(100, 100), offset)
        Assert.Equal(New List(Of Integer) From {1, 3, 5}, ids)
        Assert.Equal(4, columns)
        Assert.Equal("3", Part(Of TextBox)(main, "txtCode").Text)
    End Sub

    <Fact>
    Public Sub SecondSearch_InTheSameDialog_ListsTheOtherPrefix()
        Dim first As List(Of Integer) = Nothing, second As List(Of Integer) = Nothing
        ' A second search in the same dialog replaces the first result. OK then returns the
        ' current row of the second result, student 4.
        OpenDialog(Sub(dlg, fe)
                       Search(fe, "ΓΙ")
                       first = GridIds(fe)
                       Search(fe, "Ν")
                       second = GridIds(fe)
                       Part(Of Button)(fe, "btnOK").PerformClick()
                   End Sub)
        Assert.Equal(New List(Of Integer) From {7}, first)
        Assert.Equal(New List(Of Integer) From {4}, second)
        Assert.Equal("4", Part(Of TextBox)(main, "txtCode").Text)
    End Sub

    <Fact>
    Public Sub Cancel_EscInTheGrid_ClosesAndKeepsTheCode()
        Dim stillOpen As Boolean
        OpenDialog(Sub(dlg, fe)
                       PressKey(Part(Of TextBox)(fe, "txtFind"), Keys.Enter)
                       ' Esc in the grid closes the dialog without a pick, so txtCode stays empty.
                       PressKey(Part(Of DataGrid)(fe, "grdData"), Keys.Escape)
                       stillOpen = dlg.Visible
                   End Sub)
        Assert.False(stillOpen)
        Assert.Equal("", Part(Of TextBox)(main, "txtCode").Text)
    End Sub

    <Fact>
    Public Sub ControlError_ShowsItsMessage_AndTheDialogStaysOpen()
        Dim shown As String = Nothing, stillOpen As Boolean
        ' The '*' makes the search fail. The error message box opens while the dialog's answer is
        ' still running, and the dialog stays open until that answer closes it.
        RunModal(Sub() Part(Of Button)(main, "btnFindExpress").PerformClick(),
                 Sub(dlg)
                     Search(Part(Of FindExpress.FindExpress)(dlg, "FindExpress1"), "Π*Α")
                     stillOpen = dlg.Visible
                     dlg.Close()
                 End Sub,
                 Sub(box)
                     shown = MessageText(box)
                     box.Close()
                 End Sub)
        Assert.StartsWith("Πρόβλημα στη FindData", shown)
        Assert.True(stillOpen)
    End Sub
End Class
