Imports GarreVel.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer
Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>Reads the workers of the ABC de Trabajadores book.</summary>
    Public Class CLS_ABCTrabajadoresDAL

        Public Const BookName As String = "ABC de Trabajadores"

        ''' <summary>The worker with the record number; an empty one when none.</summary>
        Public Function GetEntityObject(ByVal Id As Integer) As CLS_ABCTrabajadoresInfo
            Try
                ' Only NUM_DOC is selected, so the returned entity carries just its Id. The header
                ' table is looked up from BookName on every call.
                Dim sql As String = String.Format("SELECT NUM_DOC FROM {0} WHERE NUM_DOC = @Id", Functions.GetHeaderTableName(BookName, CONFIG.SystemConnectionString))
                Dim dt As DataTable = SqlHelper.ExecuteDatatable(sql, New Hashtable From {{"@Id", Id}}, CONFIG.SystemConnectionString)
                Dim Entity As New CLS_ABCTrabajadoresInfo
                ' When no row matches, the entity keeps the state given by New. Callers therefore
                ' detect a missing worker from its Id, not from Nothing.
                If dt.Rows.Count > 0 Then Entity.Id = Convert.ToInt32(dt.Rows(0)("NUM_DOC"))
                Return Entity
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ABCTrabajadoresDAL.GetEntityObject: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
