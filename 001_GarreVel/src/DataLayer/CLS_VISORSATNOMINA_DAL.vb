Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>
    ''' The Visor SAT figures of the imported payroll: the book VISORSATNOMINA (one row per company,
    ''' year and SAT key, with the months' amounts) and the yearly figures.
    ''' </summary>
    Public Class CLS_VISORSATNOMINA_DAL

        Public Const BookName As String = "VISORSATNOMINA"

        ''' <summary>Replaces the book's rows of the company and year with the year's figures.</summary>
        Public Sub LoadDetalle(ByVal RFC As String, ByVal Anio As Integer)
            Try
                Dim args As Hashtable = CLS_ConsultaNomina_DAL.ArgsAnio(RFC, Anio)
                args.Add("@Libro", BookName)
                args.Add("@Usuario", gUsuario.Login)
                SqlHelper.ExecuteNonQuery(CLS_ConsultaNomina_DAL.GetTexto(My.Resources.VisorSatNomina), args, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_VISORSATNOMINA_DAL.LoadDetalle: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>TotalNomina, ISR and NumTrab of the company's payroll paid in the year.</summary>
        Public Function GetCifrasAnuales(ByVal RFC As String, ByVal Anio As Integer) As DataTable
            Try
                Return CLS_ConsultaNomina_DAL.Consulta(My.Resources.CifrasAnualesNomina, CLS_ConsultaNomina_DAL.ArgsAnio(RFC, Anio))
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_VISORSATNOMINA_DAL.GetCifrasAnuales: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>The payroll concepts of the SAT key in the year: TIPO, CLAVESAT, DESCRIPCION, EXENTO, GRAVADO, IMPORTE.</summary>
        Public Function GetDetalle(ByVal RFC As String, ByVal Anio As Integer, ByVal Clave As Integer) As DataTable
            Try
                Dim args As Hashtable = CLS_ConsultaNomina_DAL.ArgsAnio(RFC, Anio)
                args.Add("@Clave", Clave)
                Return CLS_ConsultaNomina_DAL.Consulta(My.Resources.DetalleVisorNomina, args)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_VISORSATNOMINA_DAL.GetDetalle: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
