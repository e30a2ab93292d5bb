Imports GarreVel.DataLayer

Namespace BusinessLayer

    ''' <summary>What the report screens ask of the imported payroll receipts.</summary>
    Partial Public Class CLS_ReciboNomina_BAL

        Private ReadOnly m_ReportesDAL As New CLS_ReciboNomina_DAL

        ''' <summary>The years (column Anio) in which the company (its RFC) paid imported receipts.</summary>
        Public Function GetYearImport(ByVal RFC As String) As DataTable
            Try
                Return m_ReportesDAL.GetYearImport(RFC)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ReciboNomina_BAL.GetYearImport: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' The receipt's XML as the SAT stamped it. Tipo 1 is the payroll receipt, the one kind of XML
        ''' the import keeps (book NominaXml).
        ''' </summary>
        Public Function GetXMLRecibo(ByVal UUID As String, ByVal Tipo As Integer) As String
            Try
                Return m_ReportesDAL.GetXMLRecibo(UUID)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ReciboNomina_BAL.GetXMLRecibo: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
