''' <summary>
''' Test helpers: input as the controls receive it, and a person's answers to modal windows.
''' </summary>
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
Module UiHelpers
    ''' <summary>
    ''' Calls a control's protected On... method, as the window's input does.
    ''' </summary>
    Sub Send(ByVal ctl As Control, ByVal method As String, ByVal args As EventArgs)
        GetType(Control).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, New Object() {args})
    End Sub

    Sub PressKey(ByVal ctl As Control, ByVal key As Keys)
        Send(ctl, "OnKeyUp", New KeyEventArgs(key))
    End Sub

    ''' <summary>
    ''' Types text into the control's find box and presses Enter there.
    ''' </summary>
    Sub Search(ByVal fe As FindExpress.FindExpress, ByVal text As String)
        Part(Of TextBox)(fe, "txtFind").Text = text
        PressKey(Part(Of TextBox)(fe, "txtFind"), Keys.Enter)
    End Sub

    ''' <summary>
    ''' A mouse click on a grid cell: the grid takes the focus, then handles the button press.
    ''' </summary>
    Sub ClickCell(ByVal grid As DataGrid, ByVal row As Integer, ByVal column As Integer)
        Dim cell = grid.GetCellBounds(row, column)
        grid.Focus()
        Send(grid, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2, 0))
    End Sub

    ''' <summary>
    ''' The control that keys typed now would reach.
    ''' </summary>
    Function Focused(ByVal owner As Control) As Control
        For Each child As Control In owner.Controls
            If child.Focused Then Return child
            Dim inner = Focused(child)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    Function StudentsTable() As DataTable
        Dim tbl As New DataTable("Students")
        tbl.Columns.Add("ID", GetType(Integer))
        tbl.Columns.Add("Surname", GetType(String))
        tbl.Columns.Add("Enrolled", GetType(DateTime))
        tbl.Columns.Add("Active", GetType(Boolean))
        tbl.Rows.Add(1, "Papas", #9/10/2004#, True)
        tbl.Rows.Add(2, "O'Brien", #9/11/2004#, False)
        tbl.Rows.Add(3, "Papadakis", #9/12/2005#, True)
        tbl.Rows.Add(4, "Nikolaou", #9/10/2004#, False)
        Return tbl
    End Function

    Function Part(Of T As Control)(ByVal owner As Control, ByVal name As String) As T
        Return CType(owner.Controls.Find(name, True)(0), T)
    End Function

    Function GridIds(ByVal fe As FindExpress.FindExpress) As List(Of Integer)
        Dim view = CType(Part(Of DataGrid)(fe, "grdData").DataSource, DataView)
        If view Is Nothing Then Return Nothing
        Dim ids As New List(Of Integer)
        For Each row As DataRowView In view
            ids.Add(CInt(row("ID")))
        Next
        Return ids
    End Function

    ''' <summary>
    ''' Runs show, which opens modal windows (dialogs, message boxes), and answers each new one in
    ''' turn with the next answer, from a Forms timer. A window beyond the answers, an answer that
    ''' throws, and a window still open 5 s after the last answer are closed and fail the test.
    ''' </summary>
    Sub RunModal(ByVal show As Action, ByVal ParamArray answers() As Action(Of Form))
        Dim seen As New List(Of Form)
        Dim failure As Exception = Nothing
        Dim timers As New List(Of Timer)
        Dim sinceAnswer = Diagnostics.Stopwatch.StartNew()
        Dim watch As Action = Nothing
        watch = Sub()
                    ' A new timer for each window, so one fires again while an answer waits in a
                    ' window of its own.
                    Dim tmr As New Timer With {.Interval = 50}
                    timers.Add(tmr)
                    AddHandler tmr.Tick, Sub()
                                             ' The newest window: one that opens a message box while it loads is
                                             ' not answered before that message box.
                                             Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(w) w.Modal AndAlso w.Visible AndAlso Not seen.Contains(w))
                                             If f IsNot Nothing Then
                                                 tmr.Stop()
                                                 seen.Add(f)
                                                 watch()
                                                 Try
                                                     If seen.Count > answers.Length Then Throw New Exception("Unexpected window: " & f.Text & " " & MessageText(f))
                                                     answers(seen.Count - 1)(f)
                                                 Catch ex As Exception
                                                     If failure Is Nothing Then failure = ex
                                                     f.Close()
                                                 End Try
                                                 sinceAnswer.Restart()
                                                 Exit Sub
                                             End If
                                             If sinceAnswer.ElapsedMilliseconds < 5000 Then Exit Sub
                                             For Each f In seen
                                                 If Not f.IsDisposed AndAlso f.Visible Then
                                                     If failure Is Nothing Then failure = New Exception("Still open after its answer: " & f.Text)
                                                     f.Close()
                                                 End If
                                             Next
                                         End Sub
                    tmr.Start()
                End Sub
        watch()
        Try
            show()
        Finally
            For Each tmr In timers
                tmr.Dispose()
            Next
        End Try
        If failure IsNot Nothing Then Throw New Exception("A modal window's answer failed", failure)
        Assert.Equal(answers.Length, seen.Count)
    End Sub

    ''' <summary>
    ''' The text of a message box, which Mono's message box form keeps in a private field.
    ''' </summary>
    Function MessageText(ByVal box As Form) As String
        Dim fld = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(fld Is Nothing, "", CStr(fld.GetValue(box)))
    End Function
End Module
