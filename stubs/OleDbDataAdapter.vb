' Stand-in for the Microsoft Jet OLE DB provider, which Mono does not have. It reads the database
' named by Data Source= in the connection string as a DataSet saved as XML with its schema (the
' form of ΜΑΘΗΤΕΣ.MDB here), and offers only what frmFindExpress calls.
Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb
    Public Class OleDbDataAdapter
        Private ReadOnly _selectCommandText As String
        Private ReadOnly _selectConnectionString As String

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            _selectCommandText = selectCommandText
            _selectConnectionString = selectConnectionString
        End Sub

        ''' <summary>
        ''' Copies the table named after FROM into dataSet under srcTable and returns its row count.
        ''' A missing file or table throws.
        ''' </summary>
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Dim conn As New DbConnectionStringBuilder With {.ConnectionString = _selectConnectionString}
            Dim database As New DataSet
            database.ReadXml(Path.GetFullPath(CStr(conn("Data Source"))), XmlReadMode.ReadSchema)
            Dim tableName As String = Regex.Match(_selectCommandText, "\bFROM\s+\[?([^\s\];]+)", RegexOptions.IgnoreCase).Groups(1).Value
            Dim source As DataTable = database.Tables(tableName)
            If source Is Nothing Then Throw New InvalidOperationException("No table " & tableName & " in " & CStr(conn("Data Source")))
            Dim copy As DataTable = source.Copy()
            copy.TableName = srcTable
            dataSet.Merge(copy)
            Return copy.Rows.Count
        End Function
    End Class
End Namespace
