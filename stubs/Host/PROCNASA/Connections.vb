' Stand-in for the host platform's unit of work over SQL Server (NASA.PROCNASA.DataAccess:
' CLS_PRILAZAConnections and the SqlHelper members that publish it). SQL Server can't be had here:
' the unit of work is the SQL Server stand-in's record, where it begins, commits or rolls back. Its
' connection is a real SqlConnection on CONFIG.SystemConnectionString that is never opened, so
' code that reaches the server through it directly fails for want of a server.
Imports System.Data.SqlClient

Namespace NASA.PROCNASA.DataAccess

    ''' <summary>The connections and transactions of one unit of work (the module's install).</summary>
    Public Class CLS_PRILAZAConnections

        Public Property ConnectionEbook As SqlConnection
        Public Property TransactionEbook As SqlTransaction

        Public Sub StartConnectionsAndTransactions()
            ConnectionEbook = New SqlConnection(CONFIG.SystemConnectionString)
            SqlHelper.RecordBook("Transaction", "BEGIN TRANSACTION", Nothing)
        End Sub

        Public Sub CloseWithCommit()
            SqlHelper.RecordBook("Transaction", "COMMIT TRANSACTION", Nothing)
            Close()
        End Sub

        Public Sub CloseWithRollBack()
            SqlHelper.RecordBook("Transaction", "ROLLBACK TRANSACTION", Nothing)
            Close()
        End Sub

        Private Sub Close()
            If SqlHelper.PRILAZAConnections Is Me Then SqlHelper.PRILAZAConnections = Nothing
            ConnectionEbook.Dispose()
        End Sub
    End Class

    Partial Public NotInheritable Class SqlHelper

        ''' <summary>The unit of work in course, Nothing outside one.</summary>
        Public Shared Property PRILAZAConnections As CLS_PRILAZAConnections

        Public Shared Function GetPRILAZAConnections(connectionString As String) As Tuple(Of SqlConnection, SqlTransaction)
            Dim oConnections = PRILAZAConnections
            If oConnections Is Nothing Then Return Nothing
            Return Tuple.Create(oConnections.ConnectionEbook, oConnections.TransactionEbook)
        End Function

        ''' <summary>The calls of the given kinds recorded since the last Reset: what the platform was handed during this run.</summary>
        Friend Shared Function Recorded(ParamArray kinds As String()) As List(Of SqlCall)
            SyncLock m_Lock
                Return Calls.Where(Function(c) kinds.Contains(c.Kind)).ToList()
            End SyncLock
        End Function
    End Class

End Namespace
