Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess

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

    End Class

End Namespace
