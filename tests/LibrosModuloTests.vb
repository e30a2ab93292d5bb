Imports System.Reflection
Imports GarreVel.BusinessLayer
Imports GarreVel.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.EntityObjects
Imports NASA.PROCNASA.DataAccess

''' <summary>The module's book classes and the install steps they carry.</summary>
Public Class LibrosModuloTests

    Public Sub New()
        ' Clears the shared SQL record before each test, since xUnit builds a new instance per
        ' test.
        SqlHelper.Reset()
    End Sub

    ''' <summary>Every book of the book classes among the types: GetBookStructure and its variants.</summary>
    Friend Shared Function LibrosDe(ByVal tipos As IEnumerable(Of Type)) As List(Of CLS_BookStructure)
        Dim lista As New List(Of CLS_BookStructure)
        ' Only concrete classes with a parameterless constructor can be created here.
        For Each tipo In tipos.Where(Function(t) t.IsClass AndAlso Not t.IsAbstract AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing)
            ' Every public instance method whose name starts with GetBookStructure and which takes
            ' one parameter counts, so one class can contribute several books.
            Dim metodos = tipo.GetMethods(BindingFlags.Public Or BindingFlags.Instance).Where(Function(m) m.Name.StartsWith("GetBookStructure") AndAlso m.GetParameters().Length = 1).ToList()
            If metodos.Count = 0 Then Continue For
            Dim objeto = Activator.CreateInstance(tipo)
            ' Each is called with "VeltaRix", and a result of any other type throws at the cast.
            lista.AddRange(metodos.Select(Function(m) DirectCast(m.Invoke(objeto, {"VeltaRix"}), CLS_BookStructure)))
        Next
        Return lista
    End Function

    <Fact>
    Public Sub Books_TakeChangeBookIdsNumbersAndAreDistinctWithTypedFieldsAndTheirEntitiesColumns()
        Dim libros = LibrosDe(GetType(CLS_Libro_BAL).Assembly.GetTypes())
        ' Pairs of book name and number. Each book's tables must be dbENC and dbDET followed by
        ' that number, so Meses gives dbENC47 and dbDET47. Single fails if a name is missing or
        ' repeated.
        Dim numerados = {("Meses", 47), ("centro de costos", 1), ("departamentos", 2), ("tipos de integracion", 4), ("puestos", 5), ("sucursal", 7),
                         ("tipos de bajas", 10), ("historial de minimos", 11), ("cuotas imss", 14), ("Escolaridad", 20), ("Tipo de Documento", 23),
                         ("parametros", 45), ("tipo de nomina", 46), ("Conceptos", 49), ("Tablas Art. 113 y 115", 63), ("Tabla Art. 114", 64),
                         ("Conceptos Excentos", 65), ("Imss e Infonavit", 70), ("Tipo de Pago", 71), ("Datos de Nomina", 73), ("Datos de Rec Humanos", 76),
                         ("ABC de Trabajadores", 77), ("Datos Extras", 78), ("Tipo de Movimiento", 83), ("Clasificacion Baja", 84), ("Mov Afiliatorios", 89),
                         ("Tipo de Incapacidad", 96), ("Ausentismo Trabajador", 97), ("Datos de Empresas", 102), ("Causas de Cambio de Puesto", 105),
                         ("Hist Trab Sucursales", 121), ("Hist Trab Puestos", 122), ("Hist Trab Depto", 123), ("registros patronales", 128),
                         ("Tipo de Ausentismo", 129), ("Entidad Federativa", 194), ("Horas Extra", 196), ("Tipos de Finiquitos", 199), ("Causas de separación", 200)}
        For Each numerado In numerados
            Dim libro = libros.Single(Function(l) l.BookInfo.Name = numerado.Item1).BookInfo
            Assert.Equal({"dbENC" & numerado.Item2, "dbDET" & numerado.Item2}, {libro.HeaderTableName, libro.DetailTableName})
        Next

        ' Book names and header tables must both be unique regardless of case.
        Assert.Equal(libros.Count, libros.Select(Function(l) l.BookInfo.Name.ToUpperInvariant()).Distinct().Count())
        Assert.Equal(libros.Count, libros.Select(Function(l) l.BookInfo.HeaderTableName.ToUpperInvariant()).Distinct().Count())
        For Each libro In libros
            Dim campos = libro.Template.Fields
            ' Every field has a type and belongs to section E or section D. A failure names the
            ' field as Book.Field.
            Assert.All(campos, Sub(c) Assert.True(c.FieldType IsNot Nothing AndAlso (c.SectionType = "E"c OrElse c.SectionType = "D"c), libro.BookInfo.Name & "." & c.FieldName))
            ' Within a section, no two field names may differ only in case.
            Assert.Equal(campos.Count, campos.Select(Function(c) c.SectionType & c.FieldName.ToUpperInvariant()).Distinct().Count())
        Next

        ' Each entity's FieldNames constants, except Id, must match the field names of one section
        ' of its book as a set; both VISORSATNOMINA books share the same header constants.
        For Each entidad In {("RegimenDeduPerc", GetType(CLS_RegimenDeduPerc_INFO.FieldNames.Header), "E"c),
                             ("VISORSATNOMINA", GetType(CLS_VISORSATNOMINA_INFO.FieldNames.Header), "E"c),
                             ("VISORSATNOMINA Nomina", GetType(CLS_VISORSATNOMINA_INFO.FieldNames.Header), "E"c),
                             ("EmpleadosSubsidio", GetType(CLS_EmpleadosSubsidio_INFO.FieldNames.Header), "E"c),
                             ("ABC de Trabajadores", GetType(CLS_ABCTrabajadoresDETInfo.FieldNames), "D"c)}
            Dim campos = libros.Single(Function(l) l.BookInfo.Name = entidad.Item1).Template.Fields.Where(Function(c) c.SectionType = entidad.Item3).Select(Function(c) c.FieldName)
            Dim columnas = entidad.Item2.GetFields().Where(Function(f) f.Name <> "Id").Select(Function(f) CStr(f.GetValue(Nothing)))
            Assert.Equal(columnas.OrderBy(Function(c) c), campos.OrderBy(Function(c) c))
        Next
    End Sub

    <Fact>
    Public Sub CreaFoto_AddsTheImageColumnToTheWorkersHeaderTableWhenMissing()
        Dim abc As New CLS_ABCTrabajadoresBAL()
        ' CreaFoto issues one statement that checks the schema for FOTO on dbENC77 and adds it as
        ' IMAGE.
        abc.CreaFoto()

        Dim sentencia = SqlHelper.Calls.Single(Function(c) c.Kind = "NonQuery").Text
        Assert.Contains("WHERE table_name = 'dbENC77' AND column_name = 'FOTO')", sentencia)
        Assert.EndsWith("ALTER TABLE [dbENC77] ADD [FOTO] IMAGE", sentencia)
    End Sub

    <Fact>
    Public Sub MonthAndYearHelps_AreMadeOnceOverTheMonthsAndTheAccumulationsYears()
        Dim meses As New CLS_MesesBAL()
        Dim idMeses = meses.GetHelpIdMeses()
        Dim idAnio = meses.GetHelpIdAnio()
        ' Repeated calls return the same ids, so each help is created only once.
        Assert.Equal(idMeses, meses.GetHelpIdMeses())
        Assert.Equal(idAnio, meses.GetHelpIdAnio())

        ' Single fails unless exactly one help row has this description. The Meses help reads
        ' dbENC47, and its code ends in the id of the Meses book.
        Dim ayuda = New CLS_HELP().FindBy(New CLS_TabEstInfo With {.Description = "AYUDA-Meses"}).Single()
        Assert.Equal({idMeses.ToString(), "dbENC47", "Clave", "Descripcion", "AF4-" & New CLS_Book().GetId("Meses")},
                     {ayuda.Id.ToString(), ayuda.TableName, ayuda.Field1, ayuda.Field2, ayuda.Code})
        ayuda = New CLS_HELP().FindBy(New CLS_TabEstInfo With {.Description = "AYUDA-Anio"}).Single()
        ' The year help reads ANIO from dbTrabAcum_M and is a row distinct from the month help.
        Assert.Equal({idAnio.ToString(), "dbTrabAcum_M", "ANIO"}, {ayuda.Id.ToString(), ayuda.TableName, ayuda.Field1})
        Assert.NotEqual(idMeses, idAnio)
    End Sub

    ''' <summary>Each catalogue reload empties its book and hands on its own workbook's rows, numbered from 1.</summary>
    <Theory>
    <InlineData(GetType(CLS_RegimenDeduPerc_BAL), "UpDateCatConceptVisorSAt", "dbRegimenDeduPerc", "001", 1)>
    <InlineData(GetType(ReglasConceptosVisor_BAL), "UpDateCatConceptVisorSAt", "dbReglasConceptosVisor", "001", 1)>
    <InlineData(GetType(CLS_dbCATEGORIASNOMINABAL), "UpDateConceptosSAT", "dbCATEGORIASNOMINA", "P", 3)>
    Public Sub CatalogueUpdate_ReplacesTheBooksRowsWithItsWorkbook(ByVal clase As Type, ByVal metodo As String, ByVal tabla As String, ByVal primeraClave As String, ByVal filas As Integer)
        ' The login set here is expected in every copied row's USUARIO column.
        NASA.PROCNASA.GLOBAL.gUsuario.Login = "usr"
        Dim libro = DirectCast(Activator.CreateInstance(clase), CLS_Libro_BAL)
        ' The reload method is found by name and called late-bound.
        CallByName(libro, metodo, CallType.Method)

        Dim vaciado = SqlHelper.Calls.FindIndex(Function(c) c.Kind = "NonQuery" AndAlso c.Text.StartsWith("TRUNCATE TABLE [" & tabla & "];"))
        Dim copia = SqlHelper.Calls.FindIndex(Function(c) c.Kind = "BulkCopy" AndAlso c.Text = tabla)
        ' InRange also fails when no truncate was found (-1) or when it came after the copy.
        Assert.InRange(vaciado, 0, copia - 1)
        Assert.Equal(tabla, SqlHelper.Calls(vaciado).Parameters("@Tabla"))

        Dim datos = SqlHelper.Calls(copia).Rows
        Dim campos = libro.GetTemplateFieldCollection().Select(Function(c) c.FieldName)
        ' The four fixed columns come first, followed by the book's template fields in template
        ' order.
        Assert.Equal({"CVE_BLOQ", "NUM_DOC", "FHA_ALTA", "USUARIO"}.Concat(campos), datos.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        ' NUM_DOC restarts at 1, because the table was emptied; with 3 rows it reads "1", "2",
        ' "3".
        Assert.Equal(Enumerable.Range(1, filas).Select(Function(n) n.ToString()), datos.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("NUM_DOC"))))
        Assert.Equal(primeraClave, datos.Rows(0)("Clave"))
        Assert.Equal("usr", datos.Rows(0)("USUARIO"))
        ' CVE_BLOQ holds the id of the book that owns the table.
        Assert.Equal(CLS_Book.FindByTable(tabla).Id, CInt(datos.Rows(0)("CVE_BLOQ")))

        Dim folio = SqlHelper.Calls.Last()
        ' The last call advances the book's folio by the number of rows copied, for example by 3
        ' after rows 1 to 3.
        Assert.Contains("SET FOL_ACT = FOL_ACT + @Filas", folio.Text)
        Assert.Equal(filas, folio.Parameters("@Filas"))
    End Sub

    <Fact>
    Public Sub GetDefaultBookStruct_GivesTheModulesBooksInOrderAndTestModeStopsAfterTheSubsidyBook()
        Dim modulo As New CLS_PRILAZAVeltaRixBAL()
        Dim nombres = modulo.GetDefaultBookStruct().Select(Function(b) b.BookInfo.Name).ToList()
        ' 81 books, none of them repeated.
        Assert.Equal(81, nombres.Distinct().Count())
        Assert.Equal(nombres.Count, nombres.Distinct().Count())
        Assert.Equal("InvertConfig", nombres.First())
        ' Each INV, TMP or second variant comes right after its base book.
        For Each par In {("ReciboNomina", "ReciboNominaINV"), ("ComplementoNomina", "ComplementoNominaINV"), ("DeduccionesNomina", "DeduccionesNominaINV"),
                         ("PercepcionesNomina", "PercepcionesNominaINV"), ("OtrosPagosNomina", "OtrosPagosNominaINV"), ("IncapacidadesNomina", "IncapacidadesNominaINV"),
                         ("ConceptosVisor", "CatConceptosVisor"), ("VISORSATNOMINA", "VISORSATNOMINA Nomina"), ("Acumulados Mensual", "Acumulados Mensual TMP Nomina"),
                         ("Acumulados Bimestral", "Acumulados Bimestral TMP Nomina"), ("Acumulados Anual", "Acumulados Anual TMP Nomina"), ("NominaXml", "NominaXmlINV")}
            Assert.Equal(nombres.IndexOf(par.Item1) + 1, nombres.IndexOf(par.Item2))
        Next
        ' Positions 76 to 81 hold these last six books.
        Assert.Equal({"dbCATEGORIASNOMINA", "Acumulados Mensual_TMP", "Condicionales para consultar", "Reglas conceptos", "NominaXml", "NominaXmlINV"}, nombres.Skip(75))

        ' TypePRILAZA 1 ends the list at EmpleadosSubsidio; the shorter list must be an exact
        ' prefix of the full one.
        modulo.TypePRILAZA = 1
        Dim prueba = modulo.GetDefaultBookStruct().Select(Function(b) b.BookInfo.Name).ToList()
        Assert.Equal("EmpleadosSubsidio", prueba.Last())
        Assert.Equal(nombres.Take(prueba.Count), prueba)
    End Sub

    <Fact>
    Public Sub Module_GivesThePlatformItsNameDescriptionAndUrl()
        ' The three values are read through the base type.
        Dim modulo As CLS_AssemblyStructure = New CLS_PRILAZAVeltaRixBAL()
        Assert.Equal({"VeltaRix", "Sistema de nómina Invert.", "http://www.payroll-core.example"}, {modulo.GetAssemblyName(), modulo.GetAssemblyDescription(), modulo.GetAssemblyUrl()})
    End Sub

End Class
