Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>
    ''' The platform's user profiles: a user (dbPERFILES_USUARIO) has profiles, and a profile
    ''' (dbPERFILES) gives access to companies of the book "Datos de Empresas".
    ''' </summary>
    Public Class CLS_ProfileUser_DAL

        Public Function GetBusiness(ByVal Login As String) As DataTable
            Try
                Dim args As New Hashtable From {{"@Login", Login}}
                Return SqlHelper.ExecuteDatatable(String.Format(
                    "SELECT DISTINCT E.cve153, E.txt204 FROM {0} E " &
                    "INNER JOIN dbPERFILES P ON P.cve153 = E.cve153 " &
                    "INNER JOIN dbPERFILES_USUARIO U ON U.CVE_PERFIL = P.CVE_PERFIL " &
                    "WHERE U.USUARIO = @Login ORDER BY E.cve153", CLS_DatosEmpresasDAL.HeaderTableName), args, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ProfileUser_DAL.GetBusiness: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
