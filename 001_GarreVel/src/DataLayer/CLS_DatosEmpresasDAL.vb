Imports GarreVel.EntityObjects
Imports Campos = GarreVel.EntityObjects.CLS_DatosEmpresasInfo.FieldNames
Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>
    ''' Reads the platform's companies: book "Datos de Empresas", which ChangeBookId numbers 102.
    ''' </summary>
    Public Class CLS_DatosEmpresasDAL

        Public Const BookName As String = "Datos de Empresas"
        ''' <summary>
        ''' The table name is fixed here rather than looked up from BookName at run time, as the
        ''' other readers do.
        ''' </summary>
        Public Const HeaderTableName As String = "dbENC102"

        ''' <summary>The company of the key (cve153), or Nothing when there is none.</summary>
        Public Function GetEntity(ByVal Clave As String) As CLS_DatosEmpresasInfo
            Try
                Dim args As New Hashtable From {{"@Clave", Clave}}
                ' The column name is inserted into the SQL text, while the key travels as a
                ' parameter. Without an ORDER BY, TOP 1 does not fix which company is returned
                ' when several share the key.
                Dim dt As DataTable = SqlHelper.ExecuteDatatable(String.Format("SELECT TOP 1 * FROM {0} WHERE {1} = @Clave", HeaderTableName, Campos.Clave), args, CONFIG.SystemConnectionString)
                ' Unlike the readers that return an empty entity, this method returns Nothing, so
                ' callers must check for Nothing before using the result.
                If dt.Rows.Count = 0 Then Return Nothing

                Dim row As DataRow = dt.Rows(0)
                Dim Entity As New CLS_DatosEmpresasInfo
                ' CInt requires a non-null Id. Convert.ToString turns a null key, name or RFC into
                ' an empty string.
                Entity.Id = CInt(row(Campos.Id))
                Entity.Clave = Convert.ToString(row(Campos.Clave))
                Entity.Nombre = Convert.ToString(row(Campos.Nombre))
                Entity.RFC = Convert.ToString(row(Campos.RFC))
                Return Entity
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_DatosEmpresasDAL.GetEntity: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
