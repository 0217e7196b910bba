' Converts lists of field descriptions to and from a colon-delimited string, and supplies a modal
' property-grid editor for picking a field name. Module1 holds AllFieldsArrayList, the shared list
' of available fields that frmFindBoundEditor reads to build its choices. Each item becomes five
' tokens (name, caption, data type, alignment, width), so ConvertStringToArrayList can split
' ConvertArrayListToString's output back into items. FindBoundTypeEditor opens frmFindBoundEditor
' with the current value and returns the field chosen there.
Option Strict Off
Option Explicit On 
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports System.Reflection
Imports System.Windows.Forms.Design
Imports System.Windows.Forms.Control
Module Module1
  ''' <summary>
  ''' Shared source of selectable fields; frmFindBoundEditor lists the FieldName of each entry and
  ''' shows an error instead when this is Nothing or empty.
  ''' </summary>
  Public AllFieldsArrayList As New ArrayList
  Dim _FieldsArrayListItem As New FieldsArrayListItem
  Public Function ConvertArrayListToString(ByVal FieldsArrayList As ArrayList, ByRef ErrorMsg As String) As String
    Dim fields As String = ""
    Dim strAlignment As String
    Try
      If FieldsArrayList Is Nothing OrElse FieldsArrayList.Count = 0 Then Return ""
      For i As Integer = 0 To FieldsArrayList.Count - 1
        _FieldsArrayListItem = CType(FieldsArrayList.Item(i), FieldsArrayListItem)
        ' Items are joined with the same colon used between values, giving one flat token list:
        ' for example two items give "Id:Code:Int32:Right:60:Name:Title:String:Left:120", so a
        ' colon inside any value would shift every later token.
        If fields.Length > 0 Then fields &= ":"
        fields &= _FieldsArrayListItem.FieldName & ":" & _FieldsArrayListItem.Caption & ":" & _FieldsArrayListItem.DataTypeOfField & ":"
        Select Case _FieldsArrayListItem.Alignment
          Case HorizontalAlignment.Left
            strAlignment = "Left"
          Case HorizontalAlignment.Center
            strAlignment = "Center"
          Case HorizontalAlignment.Right
            strAlignment = "Right"
          Case Else
            strAlignment = "Left"
        End Select
        fields &= strAlignment & ":" & _FieldsArrayListItem.ColWidth.ToString
      Next i
      Return fields
    Catch
      ErrorMsg = "Δεν μπορώ να κάνω μετατροπή από ArrayList σε String"
      Return ""
    End Try
  End Function
  Public Function ConvertStringToArrayList(ByVal strFieldItems As String, ByRef ErrorMsg As String) As ArrayList
    Dim fillItems As New ArrayList
    Dim Alignment As HorizontalAlignment
    Try

      ' An empty string yields Nothing rather than an empty list, and a Nothing argument throws
      ' here and ends in the Catch.
      If strFieldItems.Length = 0 Then Return Nothing
      'separate each tab
      Dim myToks As String() = Split(strFieldItems, ":")
      Dim i As Integer
      ' Tokens are read in groups of five in the order ConvertArrayListToString writes them; a
      ' token count that is not a multiple of five, or a non-numeric width, throws and ends in the
      ' Catch with Nothing returned.
      For i = 0 To myToks.GetLength(0) - 1 Step 5
        Dim FieldName As String = myToks(i)
        Dim Caption = myToks(i + 1)
        Dim DataTypeOfField As String = myToks(i + 2)
        Dim strAlignment = myToks(i + 3)
        Dim ColWidth = myToks(i + 4)
        _FieldsArrayListItem.FieldName = FieldName
        _FieldsArrayListItem.Caption = Caption
        _FieldsArrayListItem.DataTypeOfField = DataTypeOfField
        Select Case strAlignment
          Case "Left"
            Alignment = HorizontalAlignment.Left
          Case "Center"
            Alignment = HorizontalAlignment.Center
          Case "Right"
            Alignment = HorizontalAlignment.Right
        End Select
        _FieldsArrayListItem.Alignment = Alignment
        _FieldsArrayListItem.ColWidth = CType(ColWidth, Integer)
        fillItems.Add(_FieldsArrayListItem)
      Next i
      Return fillItems

    Catch
      ErrorMsg = "Δεν μπορώ να κάνω μετατροπή από String se Arraylist"
      Return Nothing

    End Try
  End Function
  Public Function CopyToArrayList(ByVal ArrayFields() As FieldsArrayListItem) As ArrayList
    Dim FieldsArrayList As New ArrayList
    ' An empty array gives Nothing, not an empty list.
    If ArrayFields.GetLength(0) = 0 Then Return Nothing
    For i As Integer = 0 To ArrayFields.GetLength(0) - 1
      FieldsArrayList.Add(ArrayFields(i))
    Next i
    Return FieldsArrayList
  End Function
End Module
Public Class FindBoundTypeEditor
  Inherits UITypeEditor

  Public Sub New()
    MyBase.New()
  End Sub

  Public Overloads Overrides Function EditValue( _
   ByVal context As ITypeDescriptorContext, _
   ByVal provider As IServiceProvider, _
   ByVal value As Object) As Object

    Try
      ' access the property browser's UI display service, 
      ' which is how you display a custom UI for editing the property.
      Dim editorService As IWindowsFormsEditorService = _
       CType(provider.GetService( _
        GetType(IWindowsFormsEditorService)), _
         IWindowsFormsEditorService)
      ' The form is given the current value so Cancel can hand it back; FieldName is read before
      ' Using disposes the form.
      Using frm As New frmFindBoundEditor(CStr(value))
        editorService.ShowDialog(frm)
        Return frm.FieldName
      End Using
    Catch ex As Exception
      ' After the message is shown the property value is returned unchanged.
      MsgBox(ex.Message)
      Return value
    End Try

  End Function


  ''' <summary>
  ''' Modal makes the property grid show an ellipsis button whose click calls EditValue.
  ''' </summary>
  Public Overloads Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
    Return UITypeEditorEditStyle.Modal
  End Function

End Class
