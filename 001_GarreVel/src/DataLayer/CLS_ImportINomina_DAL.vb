Imports System.Text
Imports System.Text.RegularExpressions
Imports GarreVel.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer
Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>
    ''' The database side of the payroll imports: the staging books that the XML receipts and the
    ''' accumulated payroll sheet fill, the imported receipts (the INV books), and the procedures that
    ''' move the staged rows, written in the library's SQL resources.
    ''' </summary>
    Public Class CLS_ImportINomina_DAL

        ''' <summary>The staging tables of one XML import. The error log is not among them: it is kept.</summary>
        Private Shared ReadOnly TablasRecibos As String() = {
            CLS_ReciboNomina_BAL.HeaderTableName, CLS_ComplementoNomina_BAL.HeaderTableName, CLS_DeduccionesNomina_BAL.HeaderTableName,
            CLS_PercepcionesNomina_BAL.HeaderTableName, CLS_OtrosPagosNomina_BAL.HeaderTableName, CLS_IncapacidadesNomina_BAL.HeaderTableName,
            CLS_NominaXmlInvert_BAL.HeaderTableName}

        ''' <summary>The tables of the imported receipts.</summary>
        Private Shared ReadOnly TablasRecibosINV As String() = {
            CLS_ReciboNomina_BAL.HeaderTableNameINV, CLS_ComplementoNomina_BAL.HeaderTableNameINV, CLS_DeduccionesNomina_BAL.HeaderTableNameINV,
            CLS_PercepcionesNomina_BAL.HeaderTableNameINV, CLS_OtrosPagosNomina_BAL.HeaderTableNameINV, CLS_IncapacidadesNomina_BAL.HeaderTableNameINV,
            CLS_NominaXmlInvert_BAL.HeaderTableNameINV}

        ''' <summary>The tables whose rows point at a complement (IdComplementoNomina).</summary>
        Private Shared ReadOnly TablasDetalle As String() = {
            CLS_DeduccionesNomina_BAL.HeaderTableName, CLS_PercepcionesNomina_BAL.HeaderTableName,
            CLS_OtrosPagosNomina_BAL.HeaderTableName, CLS_IncapacidadesNomina_BAL.HeaderTableName}

        ''' <summary>The name that the accumulated payroll procedures give the monthly accumulated book's table.</summary>
        Private Const TablaAcumuladosScript As String = "dbAcumuladosMensual"

#Region "Staging and cleaning"

        Public Sub TruncateBooks()
            VaciaTablas("TruncateBooks", TablasRecibos)
        End Sub

        Public Sub TruncateBooksAcumuladosNOMINA()
            VaciaTablas("TruncateBooksAcumuladosNOMINA", CLS_TrabAcumuladosNomina_BAL.HeaderTableName)
        End Sub

        ''' <summary>Empties the imported receipts.</summary>
        Public Sub LimpiarTablasXML()
            VaciaTablas("LimpiarTablasXML", TablasRecibosINV)
        End Sub

        ''' <summary>Empties the imported accumulated payroll (the monthly accumulated book).</summary>
        Public Sub LimpiarAcumuladosNomina()
            VaciaTablas("LimpiarAcumuladosNomina", TablaAcumulados())
        End Sub

        ''' <summary>Empties every table that the payroll imports fill: staged and imported receipts, the error log and the staged sheet.</summary>
        Public Sub LimpiaTablas()
            VaciaTablas("LimpiaTablas", TablasRecibos.Concat(TablasRecibosINV).Concat({CLS_LogsErrorNomina_BAL.HeaderTableName, CLS_TrabAcumuladosNomina_BAL.HeaderTableName}).ToArray())
        End Sub

        ''' <summary>Removes the staged receipts (with their rows) whose UUID was already imported.</summary>
        Public Sub ValidaReciboUNICO()
            BorraRecibos("ValidaReciboUNICO", String.Format("EXISTS (SELECT 1 FROM {0} I WHERE I.UUID = R.UUID)", CLS_ReciboNomina_BAL.HeaderTableNameINV))
        End Sub

        ''' <summary>Removes the staged receipts (with their rows) whose UUID an earlier staged receipt has.</summary>
        Public Sub DropDuplicates()
            BorraRecibos("DropDuplicates", String.Format("EXISTS (SELECT 1 FROM {0} P WHERE P.UUID = R.UUID AND P.NUM_DOC < R.NUM_DOC)", CLS_ReciboNomina_BAL.HeaderTableName))
        End Sub

        ''' <summary>Adds the TIPO column to the monthly accumulated book's table when it lacks it.</summary>
        Public Sub AddColumnTipo()
            Try
                Dim Tabla As String = TablaAcumulados()
                Dim args As New Hashtable From {{"@Tabla", Tabla}}
                SqlHelper.ExecuteNonQuery(String.Format("IF COL_LENGTH(@Tabla, 'TIPO') IS NULL ALTER TABLE [{0}] ADD TIPO VARCHAR(1) NULL", Tabla), args, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ImportINomina_DAL.AddColumnTipo: {0}", ex.Message))
            End Try
        End Sub

#End Region

#Region "Queries"

        ''' <summary>The staged receipts: one row each (typeReporte True) or one per issuer and worker with their count and total.</summary>
        Public Function GetSummaryDetails(ByVal typeReporte As Boolean) As DataTable
            Try
                Dim sql As String
                If typeReporte Then
                    sql = "SELECT R.EmisorRFC, R.ReceptorRFC, R.Nombre, R.Serie, R.Folio, R.Fecha, R.UUID, R.Total FROM {0} R ORDER BY R.Nombre, R.Fecha"
                Else
                    sql = "SELECT R.EmisorRFC, R.ReceptorRFC, R.Nombre, COUNT(*) AS Recibos, SUM(R.Total) AS Total FROM {0} R GROUP BY R.EmisorRFC, R.ReceptorRFC, R.Nombre ORDER BY R.Nombre"
                End If
                Return SqlHelper.ExecuteDatatable(String.Format(sql, CLS_ReciboNomina_BAL.HeaderTableName), CONFIG.SystemConnectionString, 9999)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ImportINomina_DAL.GetSummaryDetails: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>The workers and the receipts staged: TotalTrabajadores then TotalComprobantes.</summary>
        Public Function GetTotals() As List(Of DictionaryEntry)
            Try
                Dim Totales As New List(Of DictionaryEntry)
                Dim dt As DataTable = SqlHelper.ExecuteDatatable(String.Format("SELECT COUNT(DISTINCT ReceptorRFC) AS TotalTrabajadores, COUNT(*) AS TotalComprobantes FROM {0}",
                                                                               CLS_ReciboNomina_BAL.HeaderTableName), CONFIG.SystemConnectionString)
                If dt.Rows.Count > 0 Then
                    For Each Columna As DataColumn In dt.Columns
                        Totales.Add(New DictionaryEntry(Columna.ColumnName, dt.Rows(0)(Columna)))
                    Next
                End If
                Return Totales
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ImportINomina_DAL.GetTotals: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' The staged sheet's rows with what keeps each from being imported in column Validacion
        ''' ("OK" when nothing does); the worker is its RFC (byRFC) or its key.
        ''' </summary>
        Public Function ValidaAcumuladosNomina(ByVal byRFC As Boolean) As DataTable
            Try
                Dim args As New Hashtable From {{"@PorRFC", If(byRFC, 1, 0)}}
                Dim sql As String = "SELECT NUM_DOC, CLAVE_TRABAJADOR, RFC_TRABAJADOR, EMPRESA, ANIO, CLAVE_CONCEPTO, TIPO, " &
                                    "CASE WHEN ISNULL(CASE WHEN @PorRFC = 1 THEN RFC_TRABAJADOR ELSE CLAVE_TRABAJADOR END, '') = '' THEN 'Falta el trabajador' " &
                                    "WHEN ISNULL(EMPRESA, '') = '' THEN 'Falta la empresa' " &
                                    "WHEN ISNULL(CLAVE_CONCEPTO, '') = '' THEN 'Falta el concepto' " &
                                    "WHEN TRY_CAST(ANIO AS INT) IS NULL THEN 'Año no válido' ELSE 'OK' END AS Validacion " &
                                    "FROM {0} ORDER BY NUM_DOC"
                Return SqlHelper.ExecuteDatatable(String.Format(sql, CLS_TrabAcumuladosNomina_BAL.HeaderTableName), args, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ImportINomina_DAL.ValidaAcumuladosNomina: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>Runs usp_RPT_VALIDAREVERTACUM: Res "1" when the staged sheet may replace the accumulated payroll.</summary>
        Public Function GetValidaRevertAcum() As DataTable
            Try
                Return SqlHelper.GetTableFromStoredProcedure("usp_RPT_VALIDAREVERTACUM", Nothing, CONFIG.SystemConnectionString, 9999)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ImportINomina_DAL.GetValidaRevertAcum: {0}", ex.Message))
            End Try
        End Function

#End Region

#Region "Procedures"

        Public Sub CreateProcedureImport()
            EjecutaScript("CreateProcedureImport", My.Resources.usp_RPT_IMPORTNOMINAMAX)
        End Sub

        Public Sub CreateProcedureImportAcumuladosNomina()
            EjecutaScript("CreateProcedureImportAcumuladosNomina", ConTablaAcumulados(My.Resources.usp_RPT_IMPORTACUMULADOSNOMINA))
        End Sub

        ''' <summary>The import by worker key (usp_RPT_IMPORTACUMULADOSNOMINASINRFC).</summary>
        Public Sub CreateProcedureImportAcumuladosNominaTMP()
            EjecutaScript("CreateProcedureImportAcumuladosNominaTMP", My.Resources.usp_RPT_IMPORTACUMULADOSNOMINASINRFC)
        End Sub

        Public Sub CreateStoreSustituirAcum()
            EjecutaScript("CreateStoreSustituirAcum", ConTablaAcumulados(My.Resources.usp_RPT_VALIDAREVERTACUM))
        End Sub

        Public Sub CreateProcedureCancelAcum()
            EjecutaScript("CreateProcedureCancelAcum", ConTablaAcumulados(My.Resources.usp_RPT_CANCELTRABACUM))
        End Sub

#End Region

#Region "Private"

        ''' <summary>Truncates the tables and sets their books' next number back to 1; errors name the calling method.</summary>
        Private Shared Sub VaciaTablas(ByVal Metodo As String, ByVal ParamArray Tablas As String())
            Try
                Dim sql As New StringBuilder
                Dim args As New Hashtable
                For i As Integer = 0 To Tablas.Length - 1
                    sql.AppendFormat("TRUNCATE TABLE [{0}]; ", Tablas(i))
                    args.Add("@Tabla" & i, Tablas(i))
                Next
                sql.AppendFormat("UPDATE DBCONF_BLOQ SET FOL_ACT = 1 WHERE CVE_BLOQ IN (SELECT CVE_BLOQ FROM DBMAESTRA WHERE TAB_ENC IN ({0}))",
                                 String.Join(", ", Enumerable.Range(0, Tablas.Length).Select(Function(i) "@Tabla" & i)))
                SqlHelper.ExecuteNonQuery(sql.ToString(), args, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ImportINomina_DAL.{0}: {1}", Metodo, ex.Message))
            End Try
        End Sub

        ''' <summary>Deletes the staged receipts R that meet the condition, with their complements, details and XML; errors name the calling method.</summary>
        Private Shared Sub BorraRecibos(ByVal Metodo As String, ByVal Condicion As String)
            Try
                Dim Recibos As String = String.Format("SELECT R.NUM_DOC FROM {0} R WHERE {1}", CLS_ReciboNomina_BAL.HeaderTableName, Condicion)
                Dim Complementos As String = String.Format("SELECT NUM_DOC FROM {0} WHERE IdReciboNomina IN ({1})", CLS_ComplementoNomina_BAL.HeaderTableName, Recibos)
                Dim sql As New StringBuilder
                For Each Tabla In TablasDetalle
                    sql.AppendFormat("DELETE FROM {0} WHERE IdComplementoNomina IN ({1}); ", Tabla, Complementos)
                Next
                sql.AppendFormat("DELETE FROM {0} WHERE IdReciboNomina IN ({1}); ", CLS_ComplementoNomina_BAL.HeaderTableName, Recibos)
                sql.AppendFormat("DELETE FROM {0} WHERE IdReciboNomina IN ({1}); ", CLS_NominaXmlInvert_BAL.HeaderTableName, Recibos)
                sql.AppendFormat("DELETE R FROM {0} R WHERE {1};", CLS_ReciboNomina_BAL.HeaderTableName, Condicion)
                SqlHelper.ExecuteNonQuery(sql.ToString(), CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ImportINomina_DAL.{0}: {1}", Metodo, ex.Message))
            End Try
        End Sub

        ''' <summary>Runs a script batch by batch (batches end at a line holding GO); errors name the calling method.</summary>
        Private Shared Sub EjecutaScript(ByVal Metodo As String, ByVal Script As String)
            Try
                For Each Lote As String In Regex.Split(Script, "^\s*GO\s*$", RegexOptions.Multiline)
                    If Lote.Trim <> String.Empty Then
                        SqlHelper.ExecuteNonQuery(Lote.Trim, CONFIG.SystemConnectionString)
                    End If
                Next
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ImportINomina_DAL.{0}: {1}", Metodo, ex.Message))
            End Try
        End Sub

        ''' <summary>The header table of the monthly accumulated book, where the accumulated payroll is imported.</summary>
        Private Shared Function TablaAcumulados() As String
            Return Functions.GetHeaderTableName(CLS_Acum_M_Zalbeno_DAL.BookName, CONFIG.SystemConnectionString)
        End Function

        Private Shared Function ConTablaAcumulados(ByVal Script As String) As String
            Return Script.Replace(TablaAcumuladosScript, TablaAcumulados())
        End Function

#End Region

    End Class

End Namespace
