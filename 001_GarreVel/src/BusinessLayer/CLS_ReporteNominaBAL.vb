Imports GarreVel.DataLayer
Imports NASA.PROCNASA.BackgroundTask

Namespace BusinessLayer

    ''' <summary>Reports of the imported payroll by SAT key and by payroll concept.</summary>
    Public Class CLS_ReporteNominaBAL

        Private m_EntityObjectDAL As CLS_ReporteNominaDAL

        Public Sub New()
            Me.m_EntityObjectDAL = New CLS_ReporteNominaDAL
        End Sub

        ''' <summary>
        ''' Runs on the screen's thread: INIT, LOADDATA with a DataSet (Obj) whose first table holds
        ''' the year's totals by SAT key and whose relation "Level1" gives each key's payroll concepts,
        ''' FINISHED; or ERROR.
        ''' </summary>
        Public Sub GetImportCatalog(ByVal CallBack As CLS_BackgroundCallBack, ByVal RFC As String, ByVal Anio As Integer)
            CLS_ConsultaFondo_BAL.Ejecuta(CallBack, "CLS_ReporteNominaBAL.GetImportCatalog",
                Function()
                    Dim Desde As New Date(Anio, 1, 1)
                    Dim Hasta As New Date(Anio, 12, 31)
                    Dim Datos As New DataSet()
                    Dim Sat As DataTable = m_EntityObjectDAL.GetConceptosSat(RFC, Desde, Hasta)
                    Dim Nomina As DataTable = m_EntityObjectDAL.GetConceptosNomina(RFC, Desde, Hasta)
                    Datos.Tables.Add(Sat)
                    Datos.Tables.Add(Nomina)
                    Datos.Relations.Add("Level1", {Sat.Columns("Tipo"), Sat.Columns("ClaveSat")},
                                        {Nomina.Columns("TipoMovimiento"), Nomina.Columns("ClaveSAT")}, False)
                    Return New CLS_BackgroundResponseInfo With {.Obj = Datos}
                End Function)
        End Sub

        ''' <summary>
        ''' Runs on the screen's thread: INIT, LOADDATA with the totals of the payroll paid from Desde
        ''' to Hasta by payroll concept (VerPor 0) or by SAT key (VerPor 1), FINISHED; or ERROR.
        ''' </summary>
        Public Sub GetCatalogoSatORCatalogoN(ByVal CallBack As CLS_BackgroundCallBack, ByVal RFC As String, ByVal Desde As Date, ByVal Hasta As Date, ByVal VerPor As Integer)
            CLS_ConsultaFondo_BAL.Ejecuta(CallBack, "CLS_ReporteNominaBAL.GetCatalogoSatORCatalogoN",
                Function() New CLS_BackgroundResponseInfo With {
                    .TableValue = If(VerPor = 1, m_EntityObjectDAL.GetConceptosSat(RFC, Desde, Hasta), m_EntityObjectDAL.GetConceptosNomina(RFC, Desde, Hasta))})
        End Sub

    End Class

End Namespace
