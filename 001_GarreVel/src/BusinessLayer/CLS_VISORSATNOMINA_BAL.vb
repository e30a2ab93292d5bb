Imports GarreVel.DataLayer
Imports NASA.PROCNASA.BackgroundTask

Namespace BusinessLayer

    ''' <summary>The Visor SAT of the imported payroll: control figures by SAT key and yearly totals.</summary>
    Public Class CLS_VISORSATNOMINA_BAL

        Private m_EntityObjectDAL As CLS_VISORSATNOMINA_DAL

        Public Sub New()
            Me.m_EntityObjectDAL = New CLS_VISORSATNOMINA_DAL
        End Sub

        ''' <summary>
        ''' Runs on the screen's thread: INIT, then computes the company's control figures of the year
        ''' into the Visor SAT book, then FIN; or ERROR.
        ''' </summary>
        Public Sub LoadDetalleVisorNomina(ByVal CallBack As CLS_BackgroundCallBack, ByVal RFC As String, ByVal Anio As Integer)
            Try
                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "INIT", .MssgGral = "Procesando", .MssgDet = "Calculando cifras control..."})
                m_EntityObjectDAL.LoadDetalle(RFC, Anio)
                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "FIN"})
            Catch ex As Exception
                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = String.Format("CLS_VISORSATNOMINA_BAL.LoadDetalleVisorNomina: {0}", ex.Message)})
            End Try
        End Sub

        ''' <summary>
        ''' Runs on the screen's thread: INIT, LOADDATA with the payroll concepts of the SAT key Clave
        ''' (its number) in the year Proceso, FINISHED; or ERROR.
        ''' </summary>
        Public Sub GetDetalleVisorNomina(ByVal CallBack As CLS_BackgroundCallBack, ByVal RFC As String, ByVal Proceso As Integer, ByVal Clave As Integer)
            CLS_ConsultaFondo_BAL.Ejecuta(CallBack, "CLS_VISORSATNOMINA_BAL.GetDetalleVisorNomina",
                                          Function() New CLS_BackgroundResponseInfo With {.TableValue = m_EntityObjectDAL.GetDetalle(RFC, Proceso, Clave)})
        End Sub

        ''' <summary>Workers paid by the company in the year.</summary>
        Public Function GetNumTrab(ByVal RFC As String, ByVal Periodo As Integer) As Integer
            Return CInt(GetCifra(RFC, Periodo, "NumTrab", "GetNumTrab"))
        End Function

        ''' <summary>The company's payroll total (perceptions) of the year.</summary>
        Public Function GetTotalNomina(ByVal RFC As String, ByVal Periodo As Integer) As Decimal
            Return GetCifra(RFC, Periodo, "TotalNomina", "GetTotalNomina")
        End Function

        ''' <summary>The ISR the company withheld in the year.</summary>
        Public Function GetISR(ByVal RFC As String, ByVal Periodo As Integer) As Decimal
            Return GetCifra(RFC, Periodo, "ISR", "GetISR")
        End Function

        Private Function GetCifra(ByVal RFC As String, ByVal Periodo As Integer, ByVal Columna As String, ByVal Metodo As String) As Decimal
            Try
                Dim dt As DataTable = m_EntityObjectDAL.GetCifrasAnuales(RFC, Periodo)
                If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(Columna)) Then Return 0
                Return Convert.ToDecimal(dt.Rows(0)(Columna))
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_VISORSATNOMINA_BAL.{0}: {1}", Metodo, ex.Message))
            End Try
        End Function

    End Class

End Namespace
