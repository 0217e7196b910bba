' Dialog that lets the user pick one field name from Module1.AllFieldsArrayList and reports the
' choice through FieldName. The constructor stores the incoming name twice, so the working choice
' can change while the original stays available for Cancel. Selecting in the list, double-clicking
' it, or pressing OK all leave the working choice in place.
Option Strict Off
Option Explicit On 
Public Class frmFindBoundEditor

  Public Sub New(ByVal CurrentFieldName As String)
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
    _strCurrentField = CurrentFieldName
    _strField = CurrentFieldName
  End Sub

  Private _strField As String
  Private _strCurrentField As String
  Private _FieldArrayListItem As FieldsArrayListItem
  ''' <summary>
  ''' Stays True until the list is filled, so selection events raised while items are added do not
  ''' overwrite the current field.
  ''' </summary>
  Private _InLoad As Boolean = True
  Public Property FieldName() As String
    Get
      Return _strField
    End Get
    Set(ByVal Value As String)
      _strField = Value
    End Set
  End Property
  Private Sub frmFindBoundEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    If Module1.AllFieldsArrayList Is Nothing OrElse Module1.AllFieldsArrayList.Count = 0 Then
      MsgBox("Δεν βρίσκω πεδία για επιλογή. Ίσως δεν έχει οριστεί η ιδιότητα DataTableSource", MsgBoxStyle.OkOnly + vbExclamation, "Σφάλμα")
      ' Closing here ends ShowDialog at once, leaving FieldName at the value passed in.
      Me.Close()
      Exit Sub
    End If
    For i As Integer = 0 To AllFieldsArrayList.Count - 1
      _FieldArrayListItem = CType(AllFieldsArrayList.Item(i), FieldsArrayListItem)
      LstFields.Items.Add(_FieldArrayListItem.FieldName)

    Next
    _InLoad = False
  End Sub


  Private Sub LstFields_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstFields.SelectedIndexChanged
    If Not _InLoad Then
      _strField = CStr(LstFields.SelectedItem)
    End If
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    Me.Close()
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    ' Restores the name passed to the constructor so the caller gets its original value back.
    _strField = _strCurrentField
    Me.Close()
  End Sub

  Private Sub LstFields_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstFields.DoubleClick
    _strField = CStr(LstFields.SelectedItem)
    Me.Close()
  End Sub
End Class
