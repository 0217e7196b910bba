''' <summary>
''' Test helpers: key presses as the controls receive them, and a person's answer to a modal window.
''' </summary>
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
Module UiHelpers
    ''' <summary>
    ''' Raises the control's KeyUp, as a key released on it does.
    ''' </summary>
    Sub PressKey(ByVal ctl As Control, ByVal key As Keys)
        GetType(Control).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctl, New Object() {New KeyEventArgs(key)})
    End Sub

    Function Part(Of T As Control)(ByVal owner As Control, ByVal name As String) As T
        Return CType(owner.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Calls answer with each modal window that opens (a dialog or a message box), from a Forms
    ''' timer, so a test can go on past ShowDialog and MsgBox.
    ''' </summary>
    Function OnModal(ByVal answer As Action(Of Form)) As Timer
        Dim seen As New List(Of Form)
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     If f.Modal AndAlso f.Visible AndAlso Not seen.Contains(f) Then
                                         seen.Add(f)
                                         answer(f)
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    ''' <summary>
    ''' The text of a message box form, which Mono keeps in a private field.
    ''' </summary>
    Function MessageText(ByVal box As Form) As String
        Dim fld = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(fld Is Nothing, box.Text, CStr(fld.GetValue(box)))
    End Function
End Module
