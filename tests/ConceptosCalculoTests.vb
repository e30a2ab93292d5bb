Imports GarreVel.BusinessLayer
Imports GarreVel.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports NASA.PROCNASA.DataAccess

''' <summary>Calculation concepts: their procedures, export and import, subset and calculation types.</summary>
Public Class ConceptosCalculoTests
    Implements IDisposable

    ''' <summary>
    ''' A unique folder per test holds the exported files; Dispose removes it with everything in it.
    ''' </summary>
    Private ReadOnly m_Carpeta As String = Path.Combine(Path.GetTempPath(), "vr_calc_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly m_BAL As New CLS_ConceptosCalculoBAL()

    Public Sub New()
        ' Conceptos and the desde marks count positions in SqlHelper.Calls, so every test starts
        ' from this reset.
        SqlHelper.Reset()
        Directory.CreateDirectory(m_Carpeta)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_Carpeta, True)
    End Sub

    ''' <summary>The concepts stored in the book since call number Desde, as the book's rows.</summary>
    Private Shared Function Conceptos(Optional ByVal Desde As Integer = 0) As DataTable
        Dim dt As New DataTable()
        dt.Columns.Add("NUM_DOC", GetType(Integer))
        dt.Columns.Add("Clave", GetType(String))
        dt.Columns.Add("Descripcion", GetType(String))
        dt.Columns.Add("Orden", GetType(Integer))
        dt.Columns.Add("TipoCalculo", GetType(Integer))
        dt.Columns.Add("IdProcedimiento", GetType(Integer))
        ' Rebuilds the book's rows from recorded InsertinBook calls on the concepts book. Calls
        ' before position Desde are skipped, so passing the count taken before an import yields
        ' only what that import inserted.
        For Each c In SqlHelper.Calls.Skip(Desde).Where(Function(x) x.Kind = "InsertinBook" AndAlso x.Text = CLS_ConceptosCalculoBAL.BookName)
            dt.Rows.Add(c.Parameters("NUM_DOC"), c.Parameters("Clave"), c.Parameters("Descripcion"), c.Parameters("Orden"), c.Parameters("TipoCalculo"), c.Parameters("IdProcedimiento"))
        Next
        Return dt
    End Function

    Private Shared Function Procedimiento(ByVal row As DataRow) As String
        Dim info = New CLS_ProceduresDbBAL().GetEntityObjects(CInt(row("IdProcedimiento")))
        ' Reads the in-memory procedure store. A deleted or unknown id gives Nothing, and
        ' String.Join in Datos turns that into an empty last field.
        Return If(info Is Nothing, Nothing, info.Name & ":" & info.StoredProcedure)
    End Function

    ''' <summary>Each concept with its procedure's name and text.</summary>
    Private Shared Function Datos(ByVal dt As DataTable) As List(Of String)
        ' Concepts are compared by key, description, order, type and procedure name:text, never by
        ' NUM_DOC or IdProcedimiento. The new ids an import assigns therefore still match.
        Return dt.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r("Clave"), r("Descripcion"), r("Orden"), r("TipoCalculo"), Procedimiento(r))).ToList()
    End Function

    ''' <summary>
    ''' Stores two concepts through NewConceptoCalculo (the book answers its query with them),
    ''' exports and imports them: the new concepts equal the old ones, each pointing at a new
    ''' procedure with the old text, and the old concepts and procedures are gone.
    ''' </summary>
    Private Sub AssertIdaYVuelta(ByVal exporta As Action, ByVal importa As Func(Of Boolean))
        m_BAL.NewConceptoCalculo(New CLS_ConceptosCalculoInfo With {.Clave = "P001", .Descripcion = "Sueldo", .Orden = 1, .TipoCalculo = 1}, "SET @TOTAL = @CAP1")
        ' The second procedure spans two lines, so the round trip must keep line breaks inside a
        ' procedure's text.
        m_BAL.NewConceptoCalculo(New CLS_ConceptosCalculoInfo With {.Clave = "D001", .Descripcion = "ISR", .Orden = 2, .TipoCalculo = 1}, "SET @TOTAL = @CAP1 * 0.1" & vbCrLf & "SET @GRAVADO = @TOTAL")
        Dim antes = Conceptos()
        ' The rows just inserted are registered as the answer under "ORDER BY TipoCalculo, Orden",
        ' which is what the export reads the concepts back from.
        SqlHelper.Answers("ORDER BY TipoCalculo, Orden") = antes
        Dim esperado = Datos(antes)
        exporta()

        ' Marks the end of the export's calls, so only what the import records is checked below.
        Dim desde = SqlHelper.Calls.Count
        Assert.True(importa())

        Assert.Equal(esperado, Datos(Conceptos(desde)))
        ' Each old concept must be deleted by its procedure id, in the same order as the old rows,
        ' and its procedure must be gone from the store.
        Dim Borrados = SqlHelper.Calls.Skip(desde).Where(Function(c) c.Kind = "NonQuery" AndAlso c.Text.StartsWith("DELETE FROM Nom_ConceptosCalculoENC")).Select(Function(c) CInt(c.Parameters("@IdProcedimiento")))
        Assert.Equal(antes.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("IdProcedimiento"))), Borrados)
        Assert.All(Borrados, Sub(id) Assert.Null(New CLS_ProceduresDbBAL().GetEntityObjects(id)))
    End Sub

    <Fact>
    Public Sub NewConceptoCalculo_StoresTheProcedureWithItsTenParametersThenTheConcept()
        ' The key " P001 " is trimmed and suffixed with the type: with TipoCalculo 2 the name
        ' becomes "P001_2", the code "Procedure_P001_2" and the description "Concepto: P001 TN:
        ' 2".
        Assert.True(m_BAL.NewConceptoCalculo(New CLS_ConceptosCalculoInfo With {.Clave = " P001 ", .Descripcion = "Sueldo", .Orden = 3, .TipoCalculo = 2}, "SET @TOTAL = @CAP1"))

        Dim concepto = Conceptos().Rows.Cast(Of DataRow).Single()
        Dim proc = New CLS_ProceduresDbBAL().GetEntityObjects(CInt(concepto("IdProcedimiento")))
        Assert.Equal({"P001_2", "Procedure_P001_2", "Concepto: P001 TN: 2", "SET @TOTAL = @CAP1"}, {proc.Name, proc.Code, proc.Description, proc.StoredProcedure})
        Dim parametros = New CLS_ProgramParametersBAL().GetEntityObjectsList(proc.Id)
        ' Parameters are listed by Id, which is save order: the four ENTRADA parameters come
        ' first, then the six SALIDA ones.
        Assert.Equal({"@E ENTRADA", "@T ENTRADA", "@P ENTRADA", "@ISCAP ENTRADA", "@CAP1 SALIDA", "@CAP2 SALIDA", "@CAP3 SALIDA", "@TOTAL SALIDA", "@EXENTO SALIDA", "@GRAVADO SALIDA"},
                     parametros.Select(Function(p) p.Name & " " & p.Type))
        Assert.Equal(3, concepto("Orden"))
        Assert.Equal(2, concepto("TipoCalculo"))
    End Sub

    <Fact>
    Public Sub ExportaThenImporta_RoundTripsThroughTheTextFiles()
        AssertIdaYVuelta(Sub()
                             m_BAL.Exporta(m_Carpeta)
                             ' The export writes Calculo.txt plus one file per concept named
                             ' key_type, so P001 with type 1 gives P001_1.txt. Ordinal sorting
                             ' puts the uppercase names C, D, P in that order.
                             Assert.Equal({"Calculo.txt", "D001_1.txt", "P001_1.txt"}, Directory.GetFiles(m_Carpeta).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal))
                         End Sub,
                         Function() m_BAL.Importa(m_Carpeta))
    End Sub

    <Fact>
    Public Sub Importa_RefusesAProcedureFileNamedOutsideItsFolderOrAMissingFileBeforeDeletingAnyConcept()
        m_BAL.NewConceptoCalculo(New CLS_ConceptosCalculoInfo With {.Clave = "P001", .Descripcion = "Sueldo", .Orden = 1, .TipoCalculo = 1}, "SET @TOTAL = @CAP1")
        SqlHelper.Answers("ORDER BY TipoCalculo, Orden") = Conceptos()
        Dim desde = SqlHelper.Calls.Count
        Dim dentro = Path.Combine(m_Carpeta, "imp")
        Directory.CreateDirectory(dentro)
        File.WriteAllText(Path.Combine(m_Carpeta, "fuera.txt"), "SELECT 1")
        ' The last field points to "..\fuera.txt", a real file one level above the import folder.
        ' The import must refuse it even though the file exists.
        File.WriteAllText(Path.Combine(dentro, "Calculo.txt"), "1|P001|Sueldo|1|1|5|..\fuera.txt" & vbCrLf)

        ' ThrowsAny accepts any exception type, including derived ones.
        Dim ex = Assert.ThrowsAny(Of Exception)(Function() m_BAL.Importa(dentro))
        ' A folder that does not exist, and so has no Calculo.txt, must also fail.
        Assert.ThrowsAny(Of Exception)(Function() m_BAL.Importa(Path.Combine(m_Carpeta, "sin_calculo")))

        Assert.Contains("no está dentro del directorio de importación", ex.Message)
        ' Neither refusal may record any call, so both checks happen before anything is deleted
        ' and the one stored concept survives.
        Assert.Empty(SqlHelper.Calls.Skip(desde))
        Assert.Equal(1, Conceptos().Rows.Count)
    End Sub

    <Fact>
    Public Sub ExportaToXMLThenImportaFromXML_RoundTrips()
        Dim archivo = Path.Combine(m_Carpeta, "conceptos.xml")
        AssertIdaYVuelta(Sub() m_BAL.ExportaToXML(archivo), Function() m_BAL.ImportaFromXML(archivo))
    End Sub

    <Fact>
    Public Sub GetOrCreateDefaultSubset_CreatesTheSubsetOnceFilteredByTipoCalculoWithItsHelp()
        ' The subset must use the concepts book as its source and the filter described with the
        ' book's template id. That filter's single detail carries the non-zero help of the
        ' calculation types, and a second call returns the same subset instead of creating
        ' another.
        Dim subconjunto = m_BAL.GetOrCreateDefaultSubset()

        Assert.Equal(New CLS_Book().GetId(CLS_ConceptosCalculoBAL.BookName), subconjunto.SourceId)
        Dim filtro = CLS_TemplateFilters.FindBy(New CLS_TemplateFilters With {.FilterDescription = "Conceptos por tipo de calculo Book: " & New CLS_Template(CLS_ConceptosCalculoBAL.BookName).Id}).Single()
        Assert.Equal(filtro.FilterId, subconjunto.FilterId)
        Assert.Equal(New CLS_TipoCalculoBAL().GetHelpId(), filtro.FilterCollection.Single().FieldHelpId)
        Assert.NotEqual(0, filtro.FilterCollection.Single().FieldHelpId)
        Assert.Equal(subconjunto.Id, m_BAL.GetOrCreateDefaultSubset().Id)
    End Sub

    <Fact>
    Public Sub SetHelpDefault_GivesTheTipoCalculoFieldTheHelpOfTheCalculationTypes()
        m_BAL.SetHelpDefault()

        Dim campo = New CLS_Template(CLS_ConceptosCalculoBAL.BookName).Fields.Single(Function(f) f.FieldName = "TipoCalculo")
        Assert.Equal(New CLS_TipoCalculoBAL().GetHelpId(), campo.HelpId)
        ' The non-zero check stops the test from passing when both help ids are 0.
        Assert.NotEqual(0, campo.HelpId)
    End Sub

    <Fact>
    Public Sub InsertaRegistrosDefault_AddsOnlyTheCalculationTypesTheBookLacks()
        Dim existentes As New DataTable()
        existentes.Columns.Add("Clave", GetType(Integer))
        ' With Clave 1 already in the book, only the type the book lacks, 2 "Finiquito", may be
        ' inserted.
        existentes.Rows.Add(1)
        SqlHelper.Answers("SELECT Clave FROM Nom_TipoCalculoENC") = existentes

        Call New CLS_TipoCalculoBAL().InsertaRegistrosDefault()

        Dim altas = SqlHelper.Calls.Where(Function(c) c.Kind = "InsertinBook").ToList()
        Assert.Equal({CLS_TipoCalculoBAL.BookName & " 2 Finiquito"}, altas.Select(Function(c) c.Text & " " & c.Parameters("Clave").ToString() & " " & c.Parameters("Descripcion").ToString()))
    End Sub

End Class
