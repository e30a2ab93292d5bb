Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess
Imports NASA.PROCNASA.BackgroundTask

Namespace BusinessLayer

    ''' <summary>
    ''' The platform's master of projects (gMaestra): the satellites (payroll origins) installed in
    ''' each project.
    ''' </summary>
    Public Class CLS_gMaestra_BAL

        ''' <summary>The satellites of a project, one per row in column SATELITE.</summary>
        Public Function Satelites(ByVal IdProyecto As Integer) As DataTable
            Try
                Dim args As New Hashtable From {{"@IdProyecto", IdProyecto}}
                Return SqlHelper.ExecuteDatatable("SELECT SATELITE FROM gMaestra WHERE IdProyecto = @IdProyecto", args, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_gMaestra_BAL.Satelites: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Hands the receipts of the configured database origin and project for a year and month
        ''' (with the cancelled ones when Cancelados) on to the payroll import.
        ''' </summary>
        Public Sub InitGetReceipt(ByVal CallBack As CLS_BackgroundCallBack, ByVal Anio As Integer, ByVal Mes As Integer, ByVal Cancelados As Boolean)
            Try
                Dim Configuracion = New CLS_InvertConfig_BAL().GetConfig()
                Dim args As New Hashtable From {{"@Origen", Configuracion.Origin}, {"@IdProyecto", Configuracion.IdProject}, {"@Anio", Anio}, {"@Mes", Mes}, {"@Cancelados", Cancelados}}
                Dim Recibos As DataTable = SqlHelper.ExecuteDatatable("SELECT R.UUID AS Name, R.XML, '' AS FullName, R.CANCELADO, R.FECHACANCELADO FROM gRecibos R " &
                                                                      "WHERE R.SATELITE = @Origen AND R.IdProyecto = @IdProyecto AND YEAR(R.FechaPago) = @Anio AND MONTH(R.FechaPago) = @Mes " &
                                                                      "AND (@Cancelados = 1 OR ISNULL(R.CANCELADO, 0) = 0)", args, CONFIG.SystemConnectionString)
                Call New CLS_ImportNomina_BAL().GetRecibos(CallBack, Recibos)
            Catch ex As Exception
                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("CLS_gMaestra_BAL.InitGetReceipt: {0}", ex.Message)})
            End Try
        End Sub

    End Class

End Namespace
