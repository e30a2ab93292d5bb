Namespace DataLayer

    ''' <summary>What the reports read of the imported payroll receipts (books ReciboNominaINV and NominaXmlINV).</summary>
    Partial Public Class CLS_ReciboNomina_DAL

        ''' <summary>The years (Anio) in which the company's imported receipts were paid, newest first.</summary>
        Public Function GetYearImport(ByVal RFC As String) As DataTable
            Try
                Dim args As New Hashtable From {{"@RFC", RFC}}
                Return CLS_ConsultaNomina_DAL.Consulta(
                    "SELECT DISTINCT YEAR(CONVERT(DATE, C.FechaPago)) AS Anio FROM {ReciboNominaINV} R " &
                    "INNER JOIN {ComplementoNominaINV} C ON C.IdReciboNomina = R.NUM_DOC " &
                    "WHERE R.EmisorRFC = @RFC ORDER BY Anio DESC", args)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ReciboNomina_DAL.GetYearImport: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>The SAT XML of the receipt with the UUID (the last one imported), "" when there is none.</summary>
        Public Function GetXMLRecibo(ByVal UUID As String) As String
            Try
                Dim args As New Hashtable From {{"@UUID", UUID}}
                Dim dt As DataTable = CLS_ConsultaNomina_DAL.Consulta("SELECT TOP 1 XmlSat FROM {NominaXmlINV} WHERE UUID = @UUID ORDER BY NUM_DOC DESC", args)
                If dt.Rows.Count = 0 Then Return String.Empty
                Return Convert.ToString(dt.Rows(0)("XmlSat"))
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ReciboNomina_DAL.GetXMLRecibo: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
