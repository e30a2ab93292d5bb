Imports GarreVel.BusinessLayer
Imports NASA.PROCNASA.BackgroundTask
Imports NASA.PROCNASA.DataAccess
Imports VeltaRix.Forms

''' <summary>The payroll imports: XML receipts from a folder and the accumulated payroll from a sheet.</summary>
Public Class ImportacionNominaTests
    Implements IDisposable

    ''' <summary>
    ''' The input and output folders are made unique per test instance by a GUID, so tests never see
    ''' each other's files; Dispose deletes both trees.
    ''' </summary>
    Private ReadOnly m_Entrada As String = Path.Combine(Path.GetTempPath(), "vr_nom_in_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly m_Salida As String = Path.Combine(Path.GetTempPath(), "vr_nom_out_" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' The month names in calendar order. Linea's month index 0 to 11 picks one of them, and the
    ''' accumulated-payroll sheet header ends with these twelve.
    ''' </summary>
    Private Shared ReadOnly Meses As String() = {"ENERO", "FEBRERO", "MARZO", "ABRIL", "MAYO", "JUNIO", "JULIO", "AGOSTO", "SEPTIEMBRE", "OCTUBRE", "NOVIEMBRE", "DICIEMBRE"}

    Public Sub New()
        SqlHelper.Reset()
        Directory.CreateDirectory(m_Entrada)
        Directory.CreateDirectory(m_Salida)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_Entrada, True)
        Directory.Delete(m_Salida, True)
    End Sub

    ''' <summary>The configuration in force: XML origin from the given folder, moving the files, interactive.</summary>
    Private Sub Configura(ByVal Entrada As String)
        Dim config As New DataTable()
        For Each columna In {"NUM_DOC", "Origin", "MoveFile", "InputPath", "OutputPath", "ProcessAutomatic"}
            config.Columns.Add(columna)
        Next
        ' One configuration row: origin XML, MoveFile 1 so staged files go to m_Salida, and
        ' ProcessAutomatic 0.
        config.Rows.Add(1, "XML", 1, Entrada, m_Salida, 0)
        ' Seeded under the text of the configuration query, so the import reads this row instead
        ' of an empty table.
        SqlHelper.Answers("FROM dbInvertConfig") = config
    End Sub

    ''' <summary>
    ''' Runs the action with a new callback and collects each Response raised through GralCallBack,
    ''' in the order raised. The list is read as soon as the action returns, so the tests rely on
    ''' every step being reported before the call returns.
    ''' </summary>
    Private Shared Function Eventos(ByVal accion As Action(Of CLS_BackgroundCallBack)) As List(Of CLS_BackgroundResponseInfo)
        Dim lista As New List(Of CLS_BackgroundResponseInfo)
        Dim CallBack As New CLS_BackgroundCallBack
        AddHandler CallBack.GralCallBack, Sub(s, e) lista.Add(e.Response)
        accion(CallBack)
        Return lista
    End Function

    ''' <summary>The rows bulk-copied into a table.</summary>
    Private Shared Function Copiados(ByVal Tabla As String) As DataRow()
        ' Joins the rows of every BulkCopy whose target is Tabla, so rows sent in several batches
        ' are counted together.
        Return SqlHelper.Calls.Where(Function(c) c.Kind = "BulkCopy" AndAlso c.Text = Tabla).SelectMany(Function(c) c.Rows.Rows.Cast(Of DataRow)).ToArray()
    End Function

    ''' <summary>
    ''' A one-row table with a single Res column, the form in which a procedure's answer is returned
    ''' here; "1" is the answer the tests treat as success.
    ''' </summary>
    Private Shared Function Respuesta(ByVal Res As String) As DataTable
        Dim dt As New DataTable()
        dt.Columns.Add("Res")
        dt.Rows.Add(Res)
        Return dt
    End Function

    ''' <summary>
    ''' Builds a version 3.3 payroll receipt. The employee number also fills Folio, the Sello suffix
    ''' and the end of the receiver RFC, so each staged row can be traced back to its file. Every
    ''' complement section holds exactly one entry, and the other payment carries SubsidioCausado 5.
    ''' </summary>
    Friend Shared Function Recibo(ByVal uuid As String, ByVal empleado As String, Optional ByVal tipo As String = "N", Optional ByVal emisor As String = "EMPRESA SA") As String
        Return $"<?xml version=""1.0"" encoding=""utf-8""?>
<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" xmlns:nomina12=""http://www.sat.gob.mx/nomina12"" xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" Version=""3.3"" Serie=""N"" Folio=""{empleado}"" Fecha=""2023-01-15T10:00:00"" Sello=""SELLO{empleado}"" SubTotal=""1000"" Descuento=""100"" Total=""900"" Moneda=""MXN"" TipoDeComprobante=""{tipo}"" MetodoPago=""PUE"" LugarExpedicion=""01000"">
  <cfdi:Emisor Rfc=""EMP010101AAA"" Nombre=""{emisor}"" RegimenFiscal=""601""/>
  <cfdi:Receptor Rfc=""GOCJ800101AA{empleado}"" Nombre=""GONZALEZ CRUZ JUAN"" UsoCFDI=""P01""/>
  <cfdi:Conceptos><cfdi:Concepto ClaveProdServ=""84111505"" Cantidad=""1"" ClaveUnidad=""ACT"" Descripcion=""Pago de nómina"" ValorUnitario=""1000"" Importe=""1000""/></cfdi:Conceptos>
  <cfdi:Complemento>
    <tfd:TimbreFiscalDigital Version=""1.1"" UUID=""{uuid}"" FechaTimbrado=""2023-01-15T10:05:00""/>
    <nomina12:Nomina Version=""1.2"" TipoNomina=""O"" FechaPago=""2023-01-15"" FechaInicialPago=""2023-01-01"" FechaFinalPago=""2023-01-15"" NumDiasPagados=""15"" TotalPercepciones=""1000"" TotalDeducciones=""100"" TotalOtrosPagos=""0"">
      <nomina12:Emisor RegistroPatronal=""A1234567890""/>
      <nomina12:Receptor Curp=""GOCJ800101HDFNRN01"" FechaInicioRelLaboral=""2020-01-01"" Antigüedad=""P156W"" TipoContrato=""01"" TipoRegimen=""02"" NumEmpleado=""{empleado}"" PeriodicidadPago=""04"" ClaveEntFed=""DIF""/>
      <nomina12:Percepciones TotalSueldos=""1000"" TotalGravado=""1000"" TotalExento=""0""><nomina12:Percepcion TipoPercepcion=""001"" Clave=""001"" Concepto=""Sueldo"" ImporteGravado=""1000"" ImporteExento=""0""/></nomina12:Percepciones>
      <nomina12:Deducciones TotalImpuestosRetenidos=""100""><nomina12:Deduccion TipoDeduccion=""002"" Clave=""002"" Concepto=""ISR"" Importe=""100""/></nomina12:Deducciones>
      <nomina12:OtrosPagos><nomina12:OtroPago TipoOtroPago=""002"" Clave=""003"" Concepto=""Subsidio"" Importe=""0""><nomina12:SubsidioAlEmpleo SubsidioCausado=""5""/></nomina12:OtroPago></nomina12:OtrosPagos>
      <nomina12:Incapacidades><nomina12:Incapacidad DiasIncapacidad=""2"" TipoIncapacidad=""02"" ImporteMonetario=""50""/></nomina12:Incapacidades>
    </nomina12:Nomina>
  </cfdi:Complemento>
</cfdi:Comprobante>"
    End Function

    <Fact>
    Public Sub ImportXMl_StagesEachPayrollReceiptWithItsRowsLogsTheRestAndMovesTheStagedFiles()
        ' Five files: two valid receipts, one of type I, one whose issuer name marks test mode,
        ' and one changed to version 3.2.
        File.WriteAllText(Path.Combine(m_Entrada, "r7.xml"), Recibo("UUID-7", "7"))
        File.WriteAllText(Path.Combine(m_Entrada, "r8.xml"), Recibo("UUID-8", "8"))
        File.WriteAllText(Path.Combine(m_Entrada, "factura.xml"), Recibo("UUID-F", "9", tipo:="I"))
        File.WriteAllText(Path.Combine(m_Entrada, "prueba.xml"), Recibo("UUID-P", "6", emisor:="EMPRESA_PRUEBA_"))
        File.WriteAllText(Path.Combine(m_Entrada, "v32.xml"), Recibo("UUID-V", "5").Replace("Version=""3.3""", "Version=""3.2"""))
        Configura(m_Entrada)

        Dim eventos = ImportacionNominaTests.Eventos(Sub(cb) Call New CLS_ImportNomina_BAL().ImportXMl(cb))

        ' Two load steps, then Init, one Process per file (five here) and FIN. Init's IntValue
        ' carries the file count.
        Assert.Equal({"LoadXMLBASE", "LoadXMLBASEHIDE", "Init", "Process", "Process", "Process", "Process", "Process", "FIN"}, eventos.Select(Function(e) e.StepCustom))
        Assert.Equal(5, eventos.Single(Function(e) e.StepCustom = "Init").IntValue)

        ' Only the two valid receipts reach the receipt table.
        Dim recibos = Copiados("dbReciboNomina")
        Assert.Equal({"UUID-7", "UUID-8"}, recibos.Select(Function(r) CStr(r("UUID"))).OrderBy(Function(u) u))
        Dim complementos = Copiados("dbComplementoNomina")
        Dim xmls = Copiados("dbNominaXml")
        For Each r In recibos
            Dim empleado = CStr(r("Folio"))
            Assert.Equal("SELLO" & empleado, r("SATSello"))
            ' Each complement is linked to its receipt through the receipt's NUM_DOC (as
            ' IdReciboNomina), so keys must already be set when the rows are bulk-copied.
            Dim complemento = complementos.Single(Function(c) c("IdReciboNomina") = r("NUM_DOC"))
            Assert.Equal(empleado, complemento("NumEmpleado"))
            ' The Antigüedad attribute lands in the Antiguedad column, which has no diaeresis.
            Assert.Equal("P156W", complemento("Antiguedad"))
            Assert.Equal("2023-01-15", complemento("FechaPago"))
            Assert.Equal(r("UUID"), xmls.Single(Function(x) x("IdReciboNomina") = r("NUM_DOC"))("UUID"))
            For Each Tabla In {"dbDeduccionesNomina", "dbPercepcionesNomina", "dbOtrosPagosNomina", "dbIncapacidadesNomina"}
                ' The single Deduccion, Percepcion, OtroPago and Incapacidad of each receipt give
                ' exactly one row per table, each linked through the complement's NUM_DOC.
                Assert.Single(Copiados(Tabla).Where(Function(d) d("IdComplementoNomina") = complemento("NUM_DOC")))
            Next
        Next
        ' The subsidy comes from the nested SubsidioAlEmpleo element and is stored on the
        ' other-payment row as the Decimal 5.
        Assert.Equal(5D, Copiados("dbOtrosPagosNomina").First()("SubsidioCausado"))

        Dim rechazados = Copiados("dbLogsErrorNomina")
        ' Each rejected file is logged once, with its cause text compared exactly.
        Assert.Equal({"factura.xml:TipoComprobante", "prueba.xml:Recino modo Prueba", "v32.xml:Version"}, rechazados.Select(Function(l) $"{l("NombreArchivo")}:{l("Causa")}").OrderBy(Function(t) t))

        ' Rejected files stay in the input folder. The staged ones were moved to the output
        ' folder, because MoveFile is 1.
        Assert.Equal({"factura.xml", "prueba.xml", "v32.xml"}, Directory.GetFiles(m_Entrada).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
        Assert.Equal({"r7.xml", "r8.xml"}, Directory.GetFiles(m_Salida).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f))
    End Sub

    <Fact>
    Public Sub ImportXMl_WithoutTheInputFolderReportsError()
        ' The configured input folder does not exist.
        Configura(Path.Combine(m_Entrada, "no"))

        Dim eventos = ImportacionNominaTests.Eventos(Sub(cb) Call New CLS_ImportNomina_BAL().ImportXMl(cb))

        Assert.Equal("ERROR", eventos.Last().StepCustom)
        Assert.False(String.IsNullOrEmpty(eventos.Last().MssgError))
        ' The run must stop with ERROR and a message before anything is bulk-copied.
        Assert.DoesNotContain(SqlHelper.Calls, Function(c) c.Kind = "BulkCopy")
    End Sub

    <Fact>
    Public Sub SeparaNombre_TakesPaternalThenMaternalSurnameThenTheGivenNames()
        Dim bal As New CLS_ImportNomina_BAL()
        ' Four words split into the first word, the second word and the rest. Two words give the
        ' first and second words, with "X" as the given name. A single word leaves the paternal
        ' surname empty, becomes the maternal one, and again gives "X".
        Assert.Equal({"GONZALEZ", "CRUZ", "JUAN CARLOS"}, {"P", "M", "N"}.Select(Function(p) bal.SeparaNombre("GONZALEZ CRUZ JUAN CARLOS", p)))
        Assert.Equal({"GONZALEZ", "JUAN", "X"}, {"P", "M", "N"}.Select(Function(p) bal.SeparaNombre("GONZALEZ JUAN", p)))
        Assert.Equal({"", "PEREZ", "X"}, {"P", "M", "N"}.Select(Function(p) bal.SeparaNombre("PEREZ", p)))
    End Sub

    Private Function Hoja(ByVal Encabezados As String(), ParamArray Lineas As String()()) As String
        ' The workbook goes into the input folder under a GUID name, so Dispose removes it; the
        ' header row is written first.
        Dim Ruta = Path.Combine(m_Entrada, Guid.NewGuid().ToString("N") & ".xlsx")
        LibroExcel.Escribe(Ruta, {Encabezados}.Concat(Lineas))
        Return Ruta
    End Function

    ''' <summary>A sheet line: worker, type, concept, then the months given as (month index, amount).</summary>
    Private Shared Function Linea(ByVal Trabajador As String, ByVal Tipo As String, ByVal Concepto As String, ParamArray Importes As Object()) As String()
        ' All twelve months start at "0". Importes is read in pairs (month index, amount), so it
        ' must have an even length. For example, (0, "-100.5", 1, "200") sets ENERO to -100.5 and
        ' FEBRERO to 200.
        Dim Montos = Enumerable.Repeat("0", 12).ToArray()
        For i = 0 To Importes.Length - 1 Step 2
            Montos(CInt(Importes(i))) = CStr(Importes(i + 1))
        Next
        ' The fixed cells, in Columnas order: worker, "RFC" plus the worker, company, year,
        ' concept, and then type.
        Return {Trabajador, "RFC" & Trabajador, "EMP01", "2023", Concepto, Tipo}.Concat(Montos).ToArray()
    End Function

    ''' <summary>
    ''' Six fixed columns plus the twelve months: 18 columns in all.
    ''' </summary>
    Private Shared ReadOnly Columnas As String() = {"CLAVE_TRABAJADOR", "RFC_TRABAJADOR", "EMPRESA", "ANIO", "CLAVE_CONCEPTO", "TIPO"}.Concat(Meses).ToArray()

    <Fact>
    Public Sub Prepare_StagesEachLineAndACounterEntryForNegativeMonths()
        Dim Ruta = Hoja(Columnas,
                        Linea("T1", "P", "12", 0, "-100.5", 1, "200"),
                        Linea("T2", "D", "020", 2, "-50"),
                        Linea("T3", "C", "030", 0, "-30", 3, "-10"),
                        Linea("T4", "N", "040", 0, "5"))

        ' Prepare gets the sheet path and True; its last argument is left Nothing.
        Dim eventos = ImportacionNominaTests.Eventos(Sub(cb) Call New CLS_ImportCatalogoNomina_BAL().Prepare(cb, Ruta, True, Nothing))

        Assert.Equal("FINISHED", eventos.Last().StepCustom)
        ' Each staged row is reduced to worker, type, concept and the first four months, formatted
        ' with the invariant culture and "0.##", so 100.50 reads "100.5".
        Dim filas = Copiados("dbTrabAcumuladosNomina").Select(Function(r) String.Join(" ", {r("CLAVE_TRABAJADOR"), r("TIPO"), r("CLAVE_CONCEPTO")}.Concat(Meses.Take(4).Select(Function(m) CDec(r(m)).ToString("0.##", Globalization.CultureInfo.InvariantCulture)))))
        ' A trace of the expected rows. For T1 (P), January's -100.5 moves to a new D row as
        ' 100.5, February's 200 stays, and concept "12" is padded to "012". For T2 (D), March's
        ' -50 becomes a P row of 50 and leaves the D row at zero. T3 (C) keeps one row, with its
        ' negatives turned positive. T4 (N) stays as given.
        Assert.Equal({"T1 P 012 0 200 0 0", "T1 D 012 100.5 0 0 0",
                      "T2 D 020 0 0 0 0", "T2 P 020 0 0 50 0",
                      "T3 C 030 30 0 0 10",
                      "T4 N 040 5 0 0 0"}, filas)
    End Sub

    <Fact>
    Public Sub Prepare_RefusesASheetOfOtherColumnsNamingTheMissingOne()
        ' Take(17) drops DICIEMBRE, leaving the sheet one column short of the 18 expected.
        Dim eventos = ImportacionNominaTests.Eventos(Sub(cb) Call New CLS_ImportCatalogoNomina_BAL().Prepare(cb, Hoja(Columnas.Take(17).ToArray(), Linea("T1", "P", "010").Take(17).ToArray()), True, Nothing))
        Assert.Equal("ERROR", eventos.Last().StepCustom)
        Assert.Contains("La estructura de la hoja no es correcta", eventos.Last().MssgError)

        ' All columns are still present, but ENERO is renamed ENE, so the error must name the
        ' missing ENERO. Neither bad sheet may reach a bulk copy.
        Dim renombradas = Columnas.Select(Function(c) If(c = "ENERO", "ENE", c)).ToArray()
        eventos = ImportacionNominaTests.Eventos(Sub(cb) Call New CLS_ImportCatalogoNomina_BAL().Prepare(cb, Hoja(renombradas, Linea("T1", "P", "010")), True, Nothing))
        Assert.Equal("ERROR", eventos.Last().StepCustom)
        Assert.Contains("Columna ENERO", eventos.Last().MssgError)
        Assert.DoesNotContain(SqlHelper.Calls, Function(c) c.Kind = "BulkCopy")
    End Sub

    <Fact>
    Public Sub ExecStoredMigration_Xml_FinishesWhenTheProcedureAnswersOne()
        Configura(m_Entrada)
        ' An answer of "1" finishes the run and empties the staging tables, starting with
        ' dbReciboNomina. Any other answer gives ERRORIMPORT, with that answer as the error
        ' message.
        SqlHelper.Answers("usp_RPT_IMPORTNOMINAMAX") = Respuesta("1")
        Dim eventos = ImportacionNominaTests.Eventos(Sub(cb) Call New CLS_ImportNomina_BAL().ExecStoredMigration(cb))
        Assert.Equal("FINISHED", eventos.Last().StepCustom)
        Assert.Contains(SqlHelper.Calls, Function(c) c.Kind = "NonQuery" AndAlso c.Text.StartsWith("TRUNCATE TABLE [dbReciboNomina];"))

        SqlHelper.Answers("usp_RPT_IMPORTNOMINAMAX") = Respuesta("Conversion failed")
        eventos = ImportacionNominaTests.Eventos(Sub(cb) Call New CLS_ImportNomina_BAL().ExecStoredMigration(cb))
        Assert.Equal("ERRORIMPORT", eventos.Last().StepCustom)
        Assert.Equal("Conversion failed", eventos.Last().MssgError)
    End Sub

    <Fact>
    Public Sub ExecStoredMigration_Acumulados_RunsTheProcedureOfTheChoiceAndReportsItsAnswer()
        SqlHelper.Answers("usp_RPT_IMPORTACUMULADOSNOMINA") = Respuesta("1")
        SqlHelper.Answers("usp_RPT_IMPORTACUMULADOSNOMINASINRFC") = Respuesta("No existe el trabajador")
        SqlHelper.Answers("usp_RPT_CANCELTRABACUM") = Respuesta("1")
        ' Clears the record on each run, so Single finds exactly the one procedure run. The result
        ' is "procedure:step:message", with an empty message on success.
        Dim Ejecuta = Function(PorRFC As Boolean, Cancela As Boolean)
                          SqlHelper.Calls.Clear()
                          Dim eventos = ImportacionNominaTests.Eventos(Sub(cb) Call New CLS_ImportCatalogoNomina_BAL().ExecStoredMigration(cb, PorRFC, Cancela))
                          Dim procedimiento = SqlHelper.Calls.Single(Function(c) c.Kind = "Procedure").Text
                          Return $"{procedimiento}:{eventos.Last().StepCustom}:{eventos.Last().MssgError}"
                      End Function

        ' With RFC matching, the procedure without the suffix runs, and the accumulations staging
        ' table is emptied once it answers "1".
        Assert.Equal("usp_RPT_IMPORTACUMULADOSNOMINA:FINISHED:", Ejecuta(True, False))
        Assert.Contains(SqlHelper.Calls, Function(c) c.Kind = "NonQuery" AndAlso c.Text.StartsWith("TRUNCATE TABLE [dbTrabAcumuladosNomina];"))
        ' Without RFC matching, the SINRFC procedure runs; its non-"1" answer becomes the error
        ' message.
        Assert.Equal("usp_RPT_IMPORTACUMULADOSNOMINASINRFC:ERRORIMPORT:No existe el trabajador", Ejecuta(False, False))
        ' Cancela picks the cancel procedure even when PorRFC is True.
        Assert.Equal("usp_RPT_CANCELTRABACUM:FINISHED:", Ejecuta(True, True))
    End Sub

    <Fact>
    Public Sub StoredMigrations_CreateEachProcedureFromItsScriptInSeparateBatches()
        Dim bal As New CLS_ImportNomina_BAL()
        bal.StoredMigration()
        bal.StoredMigrationAcumuladosNomina()
        bal.StoreSustituir()
        bal.StoreCancelAcum()

        ' The name is the third token of "CREATE PROCEDURE dbo.name" after splitting on spaces and
        ' line breaks. Each CREATE is a NonQuery of its own, as SQL Server requires CREATE
        ' PROCEDURE to start its batch.
        Dim creadas = SqlHelper.Calls.Where(Function(c) c.Kind = "NonQuery" AndAlso c.Text.StartsWith("CREATE PROCEDURE")).Select(Function(c) c.Text.Split({" ", vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)(2))
        ' Four calls give five procedures, in this order.
        Assert.Equal({"dbo.usp_RPT_IMPORTNOMINAMAX", "dbo.usp_RPT_IMPORTACUMULADOSNOMINA", "dbo.usp_RPT_IMPORTACUMULADOSNOMINASINRFC", "dbo.usp_RPT_VALIDAREVERTACUM", "dbo.usp_RPT_CANCELTRABACUM"}, creadas)
        ' One DROP per procedure.
        Assert.Equal(5, SqlHelper.Calls.Where(Function(c) c.Kind = "NonQuery" AndAlso c.Text.Contains("DROP PROCEDURE")).Count())
    End Sub

    <Fact>
    Public Sub AAC_EmptiesTheTablesOfThePayrollImports()
        ' "AAC" returns True after a single NonQuery that truncates all five tables; the unknown
        ' code "ZZZ" returns False.
        Assert.True(ModMain.EjecutaProceso("AAC"))

        Dim vaciado = SqlHelper.Calls.Single(Function(c) c.Kind = "NonQuery").Text
        For Each Tabla In {"dbReciboNomina", "dbReciboNominaINV", "dbNominaXmlINV", "dbLogsErrorNomina", "dbTrabAcumuladosNomina"}
            Assert.Contains($"TRUNCATE TABLE [{Tabla}];", vaciado)
        Next
        Assert.False(ModMain.EjecutaProceso("ZZZ"))
    End Sub

End Class
