Namespace DataLayer

    ''' <summary>The employment subsidy in the imported payroll receipts.</summary>
    Public Class CLS_EmpleadosSubsidio_DAL

        Public Function GetImportSubsidio(ByVal RFC As String, ByVal Anio As Integer) As DataTable
            Try
                ' The query text is the SubsidioEmpleo resource, and ArgsAnio turns RFC and Anio
                ' into its parameters.
                Return CLS_ConsultaNomina_DAL.Consulta(My.Resources.SubsidioEmpleo, CLS_ConsultaNomina_DAL.ArgsAnio(RFC, Anio))
            Catch ex As Exception
                ' Only the message survives, with the class and method name in front of it.
                Throw New Exception(String.Format("CLS_EmpleadosSubsidio_DAL.GetImportSubsidio: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
