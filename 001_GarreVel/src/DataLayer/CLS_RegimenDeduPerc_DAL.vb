Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess

Namespace DataLayer
Public Class CLS_RegimenDeduPerc_DAL
    Public Function GetValidaXML(RFc As String, Periodo As Integer)
        Try

            Dim args = New Hashtable From {
                {"@RFC", RFc},
                {"@ANIO", Periodo}
                }

            Return SqlHelper.GetTableFromStoredProcedure("usp_RPT_VALIDAXMLREGIMEN", args, CONFIG.SystemConnectionString, 9999)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
End Namespace
