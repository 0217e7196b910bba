Module Module1
    Public intCode As Integer = -1 ' Ο κωδικός που επιστρέφει η φόρμα frmFindExpress
End Module
Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub btnFindExpress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindExpress.Click
        Dim frm As New frmFindExpress
        With frm
            .Location = New Point(Me.Location.X + 100, Me.Location.Y + 100)
        End With
        frm.ShowDialog()
        ' ShowDialog does not dispose the form when it closes, so it is released here.
        frm.Dispose()

        ' Only the dialog's OnSelected handler writes intCode, and -1 means no student was chosen.
        If intCode > -1 Then txtCode.Text = intCode ' Βάζει τον κωδικό που επέστρεψε η περιοχή
    End Sub
End Class
