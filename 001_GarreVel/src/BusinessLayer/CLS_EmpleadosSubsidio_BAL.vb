Imports GarreVel.DataLayer
Imports NASA.PROCNASA.BackgroundTask

Namespace BusinessLayer

    ''' <summary>The employment subsidy paid in the company's payroll receipts.</summary>
    Public Class CLS_EmpleadosSubsidio_BAL

        Private m_EntityObjectDAL As CLS_EmpleadosSubsidio_DAL

        Public Sub New()
            Me.m_EntityObjectDAL = New CLS_EmpleadosSubsidio_DAL
        End Sub

        ''' <summary>
        ''' Runs on the screen's thread: INIT, LOADDATA with one row per receipt that carries the
        ''' subsidy in the year (Ejercicio, Periodo, FechaPago, RFCEmisor, RFCReceptor, NumEmpleado,
        ''' TipoRegimen, Descripcion, MontosPe, Importe, UUID), FINISHED; or ERROR.
        ''' </summary>
        Public Sub GetImportSubsidio(ByVal CallBack As CLS_BackgroundCallBack, ByVal RFC As String, ByVal Anio As Integer)
            CLS_ConsultaFondo_BAL.Ejecuta(CallBack, "CLS_EmpleadosSubsidio_BAL.GetImportSubsidio",
                                          Function() New CLS_BackgroundResponseInfo With {.TableValue = m_EntityObjectDAL.GetImportSubsidio(RFC, Anio)})
        End Sub

    End Class

End Namespace
