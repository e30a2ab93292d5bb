Imports System.Reflection
Imports System.Resources
Imports System.Text.RegularExpressions
Imports GarreVel.BusinessLayer
Imports GarreVel.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.PROCNASA.DataAccess

' The install's jobs on the fixed catalogues and its SQL scripts, through the module class.
Public Class CatalogosFijosTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder, because xUnit builds a new instance of the class for
    ''' every test, so one test's files never reach another.
    ''' </summary>
    Private ReadOnly m_Carpeta As String = Path.Combine(Path.GetTempPath(), "CatalogosFijos_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The constructor changes the process's current directory, so the old one is kept here for
    ''' Dispose to put back.
    ''' </summary>
    Private ReadOnly m_CarpetaAnterior As String = Environment.CurrentDirectory

    Public Sub New()
        SqlHelper.Reset()
        Directory.CreateDirectory(m_Carpeta)
        ' GetDataFijo is expected to work relative to the current directory: the unknown-name test
        ' looks for the folder's own path in the message, and the first test checks that nothing
        ' is left behind in it.
        Environment.CurrentDirectory = m_Carpeta
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The directory is restored before the delete, so the folder is no longer the process's
        ' current directory when it and its contents (recursive True) are removed.
        Environment.CurrentDirectory = m_CarpetaAnterior
        Directory.Delete(m_Carpeta, True)
    End Sub

    Private Shared Function Script(ByVal Nombre As String) As String
        ' Reads a script's text from the "GarreVel.Resources" resources in the module's assembly;
        ' ResourceManager.GetString gives Nothing for a name it lacks.
        Return New ResourceManager("GarreVel.Resources", GetType(CLS_PRILAZAVeltaRixBAL).Assembly).GetString(Nombre)
    End Function

    Private Shared Function SplitGO(ByVal Texto As String) As List(Of String)
        ' SplitGO is a private instance method, so it is reached by reflection. GetMethod finds it
        ' only while it stays non-public and non-Shared; otherwise oMetodo is Nothing and Invoke
        ' throws. The call passes the text and a new empty list, then casts the result.
        Dim oMetodo = GetType(CLS_PRILAZAVeltaRixBAL).GetMethod("SplitGO", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return CType(oMetodo.Invoke(New CLS_PRILAZAVeltaRixBAL(), New Object() {Texto, New List(Of String)}), List(Of String))
    End Function

    <Fact>
    Public Sub GetDataFijo_DevuelveLaPrimeraHojaDelLibroYNoDejaArchivo()
        Dim dt = New CLS_PRILAZAVeltaRixBAL().GetDataFijo("dbUMA")

        ' Assert.Equal on sequences also checks order, so the columns must come in exactly this
        ' order.
        Assert.Equal({"ANIO", "DIARIO", "MENSUAL", "ANUAL"}, dt.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))
        Assert.Contains(dt.Rows.Cast(Of DataRow)(), Function(r) CInt(r("ANIO")) = 2024 AndAlso CDec(r("DIARIO")) = 108.57D)
        ' The temp folder is the current directory, so any file GetDataFijo writes relative to it
        ' and leaves behind would show up here.
        Assert.Empty(Directory.GetFiles(m_Carpeta))
    End Sub

    <Fact>
    Public Sub GetDataFijo_ConUnNombreDesconocidoFallaConLaRuta()
        ' Assert.Throws(Of Exception) passes only for System.Exception itself, not for a derived
        ' type.
        Dim ex = Assert.Throws(Of Exception)(Sub() Call New CLS_PRILAZAVeltaRixBAL().GetDataFijo("dbNOEXISTE"))

        Assert.Contains(Path.Combine(m_Carpeta, "dbNOEXISTE.xlsx"), ex.Message)
    End Sub

    <Fact>
    Public Sub GetDataFijo_CadaCatalogoTraeLasColumnasDeSuTablaYAlMenosUnRegistro()
        Dim oModulo As New CLS_PRILAZAVeltaRixBAL()
        For Each oTabla In CLS_PRILAZAZalbenoDAL.TablasFijas
            Dim dt = oModulo.GetDataFijo(oTabla.Key)
            ' The expected names are the first space-separated word of each column definition in
            ' TablasFijas. A definition such as "ANIO int" would give "ANIO".
            Assert.Equal(oTabla.Value.Select(Function(c) c.Split(" "c)(0)), dt.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))
            Assert.NotEqual(0, dt.Rows.Count)
        Next
        Assert.Equal(32, oModulo.GetDataFijo("dtENTIDADES").Rows.Count)
    End Sub

    <Fact>
    Public Sub GetDataFijo_LosLibrosNumeradosTraenLasColumnasDeSuTablaYAlMenosUnRegistro()
        Dim oModulo As New CLS_PRILAZAVeltaRixBAL()
        ' Collects every concrete subclass of CLS_Libro_BAL that has a public parameterless
        ' constructor, which Activator.CreateInstance needs, and reads each one's structure for
        ' "VeltaRix".
        Dim libros = GetType(CLS_Libro_BAL).Assembly.GetTypes().
            Where(Function(t) t.IsSubclassOf(GetType(CLS_Libro_BAL)) AndAlso Not t.IsAbstract AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing).
            Select(Function(t) CType(Activator.CreateInstance(t), CLS_Libro_BAL).GetBookStructure("VeltaRix")).ToList()
        For Each sTabla In {"dbENC11", "dbENC14", "dbENC20", "dbENC47", "dbENC49", "dbENC63", "dbDET63", "dbENC64", "dbDET64", "dbENC65",
                            "dbENC71", "dbENC83", "dbENC96", "dbENC194", "dbDET194", "dbENC199", "dbENC200"}
            ' Single fails when no book, or more than one book, owns the table as its header or
            ' detail.
            Dim oLibro = libros.Single(Function(l) l.BookInfo.HeaderTableName = sTabla OrElse l.BookInfo.DetailTableName = sTabla)
            ' A dbENC table is a header, so it takes the fields of section "E". Every other table
            ' here takes the detail fields of section "D".
            Dim cSeccion As Char = If(sTabla.StartsWith("dbENC"), "E"c, "D"c)
            ' The expected columns are the common book columns first, then the template's fields
            ' of that section in template order.
            Dim esperadas = CLS_StructureBook_DAL.ColumnasLibro.Concat(oLibro.Template.Fields.Cast(Of CLS_Template_Fields)().
                                                                          Where(Function(f) f.SectionType = cSeccion).Select(Function(f) f.FieldName))
            Dim dt = oModulo.GetDataFijo(sTabla)
            Assert.Equal(esperadas, dt.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))
            Assert.NotEqual(0, dt.Rows.Count)
        Next
        Assert.Equal(12, oModulo.GetDataFijo("dbENC47").Rows.Count)
    End Sub

    <Fact>
    Public Sub SaveCatalogoFijo_ConNODejaIntactaUnaTablaConRegistros()
        ' The table already has a row, so with "NO" the existing data must stay. The only call
        ' expected is the select that found it, with no truncate and no copy.
        Dim dtExistente As New DataTable()
        dtExistente.Columns.Add("ANIO", GetType(Integer))
        dtExistente.Rows.Add(2020)
        SqlHelper.Answers("select * from [dbUMA]") = dtExistente

        Assert.Equal(1, New CLS_PRILAZAVeltaRixBAL().SaveCatalogoFijo("dbUMA", "NO"))

        Assert.Equal("select * from [dbUMA]", SqlHelper.Calls.Single().Text)
    End Sub

    <Fact>
    Public Sub SaveCatalogoFijo_ConSIVaciaLaTablaAntesDeCopiarElLibro()
        ' The copy itself runs through the first commit's SqlClient code, which needs a server.
        Dim ex = Assert.Throws(Of Exception)(Sub() Call New CLS_PRILAZAVeltaRixBAL().SaveCatalogoFijo("dbUMA", "SI"))

        Assert.StartsWith("SaveCatalogoFijo.Save dbUMA:", ex.Message)
        ' The truncate is the single recorded call, so it must run before the copy, and the copy's
        ' failure must not add another recorded call.
        Assert.Equal("Truncate table [dbUMA];", SqlHelper.Calls.Single().Text)
    End Sub

    <Fact>
    Public Sub Actualiza_FOL_ACT_PoneElFolioDelLibroNumeradoTrasSuUltimoDocumento()
        ' "47" names the table dbENC47, which is passed as @Tabla. The ISNULL makes FOL_ACT 1 on
        ' an empty table; after a last NUM_DOC of 12 it becomes 13.
        Call New CLS_PRILAZAVeltaRixBAL().Actualiza_FOL_ACT("47")

        Dim oCall = SqlHelper.Calls.Single()
        Assert.Equal("dbENC47", oCall.Parameters("@Tabla"))
        Assert.Contains("FOL_ACT = (SELECT ISNULL(MAX(NUM_DOC), 0) + 1 FROM [dbENC47])", oCall.Text)
    End Sub

    <Fact>
    Public Sub SplitGO_SeparaLosLotesEnCadaLineaGO()
        ' The text ends with a GO and an empty line. Trimming and dropping empty batches means the
        ' test does not fix the whitespace or any empty trailing batch SplitGO may return.
        Dim lotes = SplitGO(String.Join(vbCrLf, "SELECT 1", "GO", "CREATE PROCEDURE p AS SELECT 2", "GO", ""))

        Assert.Equal({"SELECT 1", "CREATE PROCEDURE p AS SELECT 2"}, lotes.Select(Function(l) l.Trim()).Where(Function(l) l <> String.Empty))
    End Sub

    <Fact>
    Public Sub CadaScriptDelInstalador_AbreCadaCreateProcedureEnSuPropioLote()
        For Each sNombre In {"sp_Create_Scrips_Tablas_Fijas_", "sps_MigraXML_AuditaNET_Zalbeno", "sp_Drop_Store_Procedures1", "sp_Drop_Store_Procedures2",
                             "sp_Create_Store_Procedures1", "sp_Create_Store_Procedures2", "sp_Create_Store_Procedures3", "sp_Create_Store_Procedures4", "sp_Create_Store_Procedures5"}
            For Each sLote In SplitGO(Script(sNombre))
                ' SQL Server requires CREATE PROCEDURE to open its batch. So, after removing
                ' whole-line "--" comments, a batch may hold at most one CREATE PROCEDURE, and
                ' that statement must open it. Comments that follow code on the same line are not
                ' removed. The count ignores case but StartsWith does not, so a lowercase "create
                ' procedure" is counted yet fails.
                Assert.DoesNotMatch("(?m)^GO\s*$", sLote)
                Dim sSinComentarios = Regex.Replace(sLote, "(?m)^\s*--.*$", "").Trim()
                Dim iCreates = Regex.Matches(sSinComentarios, "CREATE\s+PROCEDURE", RegexOptions.IgnoreCase).Count
                Assert.True(iCreates = 0 OrElse (iCreates = 1 AndAlso sSinComentarios.StartsWith("CREATE PROCEDURE")), sNombre & ": " & sLote)
            Next
        Next
    End Sub

End Class
