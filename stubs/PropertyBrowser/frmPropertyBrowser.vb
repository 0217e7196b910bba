' Stand-in for a forms designer's property browser, which can't be had here: one form with a
' PropertyGrid over a FindExpress, so that the FindField, ReturnField and DisplayFields editors can
' be tried. The FindExpress gets the ΜΑΘΗΤΕΣ table of ΜΑΘΗΤΕΣ.MDB as its DataTableSource, read as
' the example program reads it, when that file is in the working directory, and none otherwise.
Imports System.Data.OleDb

Public Class frmPropertyBrowser
    Inherits Form

    Public Sub New()
        Dim fe As New FindExpress.FindExpress
        If IO.File.Exists("ΜΑΘΗΤΕΣ.MDB") Then
            Dim students As New DataSet
            Dim daStudents As New OleDbDataAdapter("Select * from ΜΑΘΗΤΕΣ", "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=ΜΑΘΗΤΕΣ.MDB")
            daStudents.Fill(students, "Students")
            fe.DataTableSource = students.Tables("Students")
        End If
        Controls.Add(New PropertyGrid With {.Dock = DockStyle.Fill, .SelectedObject = fe})
        ClientSize = New Size(360, 560)
        Text = "Property browser"
    End Sub
End Class
