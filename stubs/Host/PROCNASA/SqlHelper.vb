' Stand-in for the host platform's SQL Server access (NASA.PROCNASA.DataAccess.SqlHelper).
' SQL Server can't be had here: every statement, procedure call and bulk copy is recorded in
' Calls with its parameters or rows, and answered with an empty table, 0 rows or False, unless a
' test gave an answer for it in Answers.

Namespace NASA.PROCNASA.DataAccess

    ''' <summary>One call that reached the database: its kind, text, parameters and rows.</summary>
    Public Class SqlCall
        Public Property Kind As String
        Public Property Text As String
        Public Property Parameters As New Dictionary(Of String, Object)
        Public Property Rows As DataTable
    End Class

    Public NotInheritable Class SqlHelper

        Private Shared ReadOnly m_Lock As New Object

        ''' <summary>Every call in the order it was made.</summary>
        Public Shared ReadOnly Property Calls As New List(Of SqlCall)

        ''' <summary>Answers a test gives: a query containing the key, or the procedure so named, gets a copy of the table.</summary>
        Public Shared ReadOnly Property Answers As New Dictionary(Of String, DataTable)(StringComparer.OrdinalIgnoreCase)

        Public Shared Sub Reset()
            SyncLock m_Lock
                Calls.Clear()
                Answers.Clear()
            End SyncLock
        End Sub

        Private Shared Function Record(kind As String, text As String, Optional params As IDictionary = Nothing, Optional rows As DataTable = Nothing) As DataTable
            Dim oCall As New SqlCall With {.Kind = kind, .Text = text, .Rows = rows}
            If params IsNot Nothing Then
                For Each key As Object In params.Keys
                    oCall.Parameters(CStr(key)) = params(key)
                Next
            End If
            SyncLock m_Lock
                Calls.Add(oCall)
                For Each answer In Answers
                    If String.Equals(text, answer.Key, StringComparison.OrdinalIgnoreCase) OrElse
                       (kind <> "Procedure" AndAlso text IsNot Nothing AndAlso text.IndexOf(answer.Key, StringComparison.OrdinalIgnoreCase) >= 0) Then
                        Return answer.Value.Copy()
                    End If
                Next
            End SyncLock
            Return Nothing
        End Function

        Public Shared Function ExecuteDatatable(sql As String, connectionString As String, Optional timeout As Integer = 0) As DataTable
            Return If(Record("Query", sql), New DataTable)
        End Function

        ''' <summary>A query whose values go as parameters.</summary>
        Public Shared Function ExecuteDatatable(sql As String, parameters As Hashtable, connectionString As String) As DataTable
            Return If(Record("Query", sql, parameters), New DataTable)
        End Function

        Public Shared Function ExecuteNonQuery(sql As String, connectionString As String, Optional timeout As Integer = 0) As Integer
            Dim answer = Record("NonQuery", sql)
            Return If(answer Is Nothing, 0, answer.Rows.Count)
        End Function

        ''' <summary>A statement whose values go as parameters.</summary>
        Public Shared Function ExecuteNonQuery(sql As String, parameters As Hashtable, connectionString As String) As Integer
            Dim answer = Record("NonQuery", sql, parameters)
            Return If(answer Is Nothing, 0, answer.Rows.Count)
        End Function

        Public Shared Function GetTableFromStoredProcedure(procedure As String, parameters As Hashtable, connectionString As String, Optional timeout As Integer = 0) As DataTable
            Return If(Record("Procedure", procedure, parameters), New DataTable)
        End Function

        Public Shared Function TableExists(tableName As String, connectionString As String) As Boolean
            Dim answer = Record("TableExists", tableName)
            Return answer IsNot Nothing AndAlso answer.Rows.Count > 0
        End Function

        ''' <summary>Copies the rows of a DataTable into a table (SqlBulkCopy on SQL Server).</summary>
        Public Shared Sub BulkCopy(tableName As String, data As DataTable, connectionString As String)
            Record("BulkCopy", tableName, Nothing, data.Copy())
        End Sub

        ''' <summary>Records a statement made inside the book machinery (insert or update of a book row).</summary>
        Friend Shared Function RecordBook(kind As String, bookName As String, fields As IDictionary) As DataTable
            Return Record(kind, bookName, fields)
        End Function
    End Class

End Namespace
