Imports System.Text.RegularExpressions
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer
Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>
    ''' Runs the payroll report texts on the tables the XML import fills: {LineasNomina} takes the
    ''' query of the imported payroll lines, and any other {Book} the header table of that book, as
    ''' the platform names it. The values go as parameters.
    ''' </summary>
    Public NotInheritable Class CLS_ConsultaNomina_DAL

        Public Shared Function GetTexto(ByVal Texto As String) As String
            Return Regex.Replace(Texto.Replace("{LineasNomina}", My.Resources.LineasNomina), "\{(\w+)\}",
                                 Function(m) Functions.GetHeaderTableName(m.Groups(1).Value, CONFIG.SystemConnectionString))
        End Function

        Public Shared Function Consulta(ByVal Texto As String, ByVal args As Hashtable) As DataTable
            Return SqlHelper.ExecuteDatatable(GetTexto(Texto), args, CONFIG.SystemConnectionString)
        End Function

        ''' <summary>The parameters of a query over a company's receipts paid in a year.</summary>
        Public Shared Function ArgsAnio(ByVal RFC As String, ByVal Anio As Integer) As Hashtable
            Return New Hashtable From {{"@RFC", RFC}, {"@Anio", Anio}, {"@Desde", New Date(Anio, 1, 1)}, {"@Hasta", New Date(Anio, 12, 31)}}
        End Function

    End Class

End Namespace
