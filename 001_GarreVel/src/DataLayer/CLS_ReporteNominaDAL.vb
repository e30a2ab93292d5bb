Namespace DataLayer

    ''' <summary>Totals of the imported payroll by SAT key and by payroll concept.</summary>
    Public Class CLS_ReporteNominaDAL

        ''' <summary>By SAT key: Tipo, ClaveSat, DescripcionSat, ImporteExento, ImporteGravado, TotalImporte.</summary>
        Public Function GetConceptosSat(ByVal RFC As String, ByVal Desde As Date, ByVal Hasta As Date) As DataTable
            Return GetTotales(My.Resources.ConceptosSat, "GetConceptosSat", RFC, Desde, Hasta)
        End Function

        ''' <summary>
        ''' By payroll concept: TipoMovimiento, ClaveSAT, ClaveNomina, DescripcionNomina, ImporteExento,
        ''' ImporteGravado, TotalImporte.
        ''' </summary>
        Public Function GetConceptosNomina(ByVal RFC As String, ByVal Desde As Date, ByVal Hasta As Date) As DataTable
            Return GetTotales(My.Resources.ConceptosNomina, "GetConceptosNomina", RFC, Desde, Hasta)
        End Function

        Private Function GetTotales(ByVal Texto As String, ByVal Metodo As String, ByVal RFC As String, ByVal Desde As Date, ByVal Hasta As Date) As DataTable
            Try
                Return CLS_ConsultaNomina_DAL.Consulta(Texto, New Hashtable From {{"@RFC", RFC}, {"@Desde", Desde}, {"@Hasta", Hasta}})
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ReporteNominaDAL.{0}: {1}", Metodo, ex.Message))
            End Try
        End Function

    End Class

End Namespace
