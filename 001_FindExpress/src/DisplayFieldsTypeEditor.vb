' Provides a modal property-grid editor for a string property that lists display fields. It opens
' frmDisplayFieldsEditor with the current text and, on OK, turns the form's chosen field list back
' into text. Every failure path returns the value unchanged, so the property never ends up half
' edited.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Public Class DisplayFieldsTypeEditor
    Inherits UITypeEditor

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As System.IServiceProvider, ByVal value As Object) As Object
        Dim EdSvc As IWindowsFormsEditorService
        Dim ErrMsg As String = ""
        Try
            EdSvc = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
            Using F As New frmDisplayFieldsEditor(CType(value, String))
                EdSvc.ShowDialog(F)
                If F.DialogResult = DialogResult.OK Then
                    ' ErrMsg is read after the conversion: a non-empty message means the chosen
                    ' list could not become text, so the old value is kept.
                    Dim S As String = ConvertArrayListToString(F.SelectedFields, ErrMsg)
                    If ErrMsg.Length > 0 Then
                        MsgBox(ErrMsg, MsgBoxStyle.Exclamation, "DisplayFieldsEditor")
                        Return value
                    Else
                        Return S
                    End If
                Else
                    ' Any result other than OK, such as closing the dialog, leaves the property as
                    ' it was.
                    Return value
                End If
            End Using
        Catch ex As Exception
            ' After the message is shown the property value is returned unchanged.
            MsgBox(ex.Message)
            Return value
        End Try
    End Function

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        ' Modal makes the property grid show an ellipsis button whose click calls EditValue.
        Return UITypeEditorEditStyle.Modal
    End Function
End Class
