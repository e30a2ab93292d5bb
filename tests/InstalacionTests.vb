Imports DevExpress.XtraSplashScreen
Imports GarreVel.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.PROCNASA.DataAccess
Imports VeltaRix.Forms

''' <summary>The module's install (PRILAZA_INVERT): its menu tree, its ribbon and its steps in one unit of work.</summary>
Public Class InstalacionTests

    Public Sub New()
        ' xUnit builds an instance per test, so the shared SQL record is reset and Pantalla's
        ' messages are cleared under a lock on the list. The message count asserted later then
        ' holds only this test's messages.
        SqlHelper.Reset()
        SyncLock Pantalla.Mensajes
            Pantalla.Mensajes.Clear()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Calls of the given kinds, in the order recorded.
    ''' </summary>
    Private Shared Function Llamadas(ParamArray kinds As String()) As List(Of SqlCall)
        Return SqlHelper.Calls.Where(Function(c) kinds.Contains(c.Kind)).ToList()
    End Function

    ''' <summary>The menu entries by their path of captions from the top module, e.g. "Nómina Invert/Fiscales/Resumen Anual".</summary>
    Private Shared Function Menu() As Dictionary(Of String, SqlCall)
        ' Menu items and options are indexed by Id; a duplicate Id makes ToDictionary throw.
        Dim entradas = Llamadas("CreateMenuItem", "CreateMenuOption")
        Dim porId = entradas.ToDictionary(Function(c) CInt(c.Parameters("Id")))
        ' The lambda is declared first and then assigned, so that it can call itself. It walks
        ' ParentId up to 0 and joins the captions with "/".
        Dim ruta As Func(Of SqlCall, String) = Nothing
        ruta = Function(c) If(CInt(c.Parameters("ParentId")) = 0, c.Text, ruta(porId(CInt(c.Parameters("ParentId")))) & "/" & c.Text)
        ' Keys start with the Kind, so an item and an option with the same path do not collide. A
        ' repeated path makes ToDictionary throw, which is how a second install that added entries
        ' would fail here.
        Return entradas.ToDictionary(Function(c) c.Kind & ":" & ruta(c))
    End Function

    <Fact>
    Public Sub MenuInvert_BuildsTheEightModulesWithTheirItemsAndOptionsOnce()
        Call New CLS_PRILAZAVeltaRixBAL().MenuInvert()
        ' A second install finds the menu and adds nothing.
        Call New CLS_PRILAZAVeltaRixBAL().MenuInvert()

        Dim arbol = Menu()
        ' Exactly the eight top-level items, in the order they were created.
        Assert.Equal({"Modulo Parametros Invert XML", "Modulo Importación Invert XML", "Configuración VeltaRix", "Modulo Admon. de Personal Invert",
                      "Modulo Recursos Humanos Invert", "Nómina Invert", "Modulo Visor SAT", "Modulo Utilerias Invert"},
                     Llamadas("CreateMenuItem").Where(Function(c) CInt(c.Parameters("ParentId")) = 0).Select(Function(c) c.Text))
        ' The 40 items include the eight top-level ones; 91 options hang below them.
        Assert.Equal(40, arbol.Keys.Where(Function(k) k.StartsWith("CreateMenuItem:")).Count())
        Assert.Equal(91, arbol.Keys.Where(Function(k) k.StartsWith("CreateMenuOption:")).Count())
        Assert.All(arbol.Values, Sub(c) Assert.Equal("VeltaRix", c.Parameters("ProgramCode")))

        ' The install option runs the program with the same process code that
        ' ModMain.EjecutaProceso takes, and it has no icon.
        Dim instala = arbol("CreateMenuOption:Modulo Parametros Invert XML/Verificación Tablas")
        Assert.Equal("EXE", instala.Parameters("Type"))
        Assert.Equal("VeltaRix.exe", instala.Parameters("Program"))
        Assert.Equal("&USR &PASS PRILAZA_INVERT", instala.Parameters("Arguments"))
        Assert.Null(instala.Parameters("Icon"))
        Assert.Equal("&USR &PASS AAG", arbol("CreateMenuOption:Modulo Importación Invert XML/Confronta Invert XML/Confronta XML vs Acumulados").Parameters("Arguments"))
        ' Placed by the parent it is given, not by where its line stands (after the Puestos submenu).
        Assert.Equal("&USR &PASS 52", arbol("CreateMenuOption:Configuración VeltaRix/Empresa/Frecuencias de Pago").Parameters("Arguments"))
        ' The trailing space after ABC is part of the expected arguments.
        Assert.Equal("&USR &PASS ABC ", arbol("CreateMenuOption:Modulo Admon. de Personal Invert/ABC Trabajadores").Parameters("Arguments"))
        ' The icon bytes are checked only by their first four.
        Assert.Equal(New Byte() {&H89, &H50, &H4E, &H47}, DirectCast(arbol("CreateMenuOption:Configuración VeltaRix/Empresa/Grupo Empresarial").Parameters("Icon"), Byte()).Take(4))

        ' A BOOK option carries the platform id of its book, found by book name. That name may
        ' differ from the caption, as "cuotas imss" does below.
        Dim incapacidad = arbol("CreateMenuOption:Configuración VeltaRix/Generales/Tipos de Incapacidad")
        Assert.Equal("BOOK", incapacidad.Parameters("Type"))
        Assert.NotEqual(0, incapacidad.Parameters("BookId"))
        Assert.Equal(New CLS_Book().GetId("Tipo de Incapacidad"), incapacidad.Parameters("BookId"))
        Assert.Equal(New CLS_Book().GetId("cuotas imss"), arbol("CreateMenuOption:Configuración VeltaRix/Seguro Social/Factores Cuotas IMSS/Porcentajes de Pagos").Parameters("BookId"))
    End Sub

    <Fact>
    Public Sub VerifyInvertRibbon_AddsItsSectionsOnlyWhileNoZalbenoRowExists()
        Dim modulo As New CLS_PRILAZAVeltaRixBAL()
        ' MenuInvert must run first: the ribbon sections look up the menu options it created.
        Pantalla.Ejecuta(Sub()
                             modulo.MenuInvert()
                             modulo.VerifyInvertRibbon()
                         End Sub)

        Dim ribbon = Llamadas("InsertParent", "InsertChild")
        ' ItemType 0 rows are the seven pages, in order.
        Assert.Equal({"Recursos Humanos", "Incidencias", "Calculo de Nomina", "Finiquitos", "Seguro Social", "Fiscales", "Utilerias"},
                     ribbon.Where(Function(c) CInt(c.Parameters("ItemType")) = 0).Select(Function(c) c.Text))
        ' A section's options are the menus' options of those names; one the menus lack stops the section with a message.
        Dim opciones = Llamadas("CreateMenuOption").ToDictionary(Function(c) c.Text, Function(c) c.Parameters("Id"))
        ' The Finiquitos group is the ItemType 1 parent; its children are found by that parent's
        ' Id.
        Dim finiquitos = ribbon.Single(Function(c) c.Kind = "InsertParent" AndAlso c.Text = "Finiquitos" AndAlso CInt(c.Parameters("ItemType")) = 1)
        Dim hijos = ribbon.Where(Function(c) c.Kind = "InsertChild" AndAlso c.Parameters("ParentId").Equals(finiquitos.Parameters("Id"))).ToList()
        Assert.Equal({"Tipos de Finiquito", "Cálculo de Finiquito", "Nómina Finiquitos", "Cierre de Finiquito", "Consulta Finiquito"}, hijos.Select(Function(c) c.Text))
        ' Each child points at the menu option with the same caption.
        Assert.All(hijos, Sub(c) Assert.Equal(opciones(c.Text), c.Parameters("MenuOptionId")))
        ' Pantalla collected exactly six messages during the run.
        Assert.Equal(6, Pantalla.Mensajes.Count)

        Dim antes = SqlHelper.Calls.Count
        ' Skip(antes) looks only at calls made after the first pass. A second pass, with rows
        ' already in place, must insert no parent and no child.
        Pantalla.Ejecuta(Sub() modulo.VerifyInvertRibbon())
        Assert.DoesNotContain(SqlHelper.Calls.Skip(antes), Function(c) c.Kind = "InsertParent" OrElse c.Kind = "InsertChild")
    End Sub

    <Fact>
    Public Sub PrilazaInvert_RunsItsStepsInOneUnitOfWorkAndRollsBackAtTheFirstThatNeedsSqlServer()
        Dim fallo As Exception = Nothing
        ' The exception is captured for assertion, and the splash form is closed in Finally, so a
        ' failing install leaves nothing open.
        Pantalla.Ejecuta(Sub()
                             Try
                                 ModMain.EjecutaProceso("PRILAZA_INVERT")
                             Catch ex As Exception
                                 fallo = ex
                             Finally
                                 SplashScreenManager.CloseForm()
                             End Try
                         End Sub)

        ' Each level prefixes its own name, so the message traces the path down to the first
        ' catalogue save.
        Assert.StartsWith("CLS_PRILAZAZalbenoBAL.ExecuteAssemblyBookStructure: CLS_PRILAZAZalbenoBAL.InsertProcessDefault: -- dbCATRESPALDOS -- SaveCatalogoFijo.Save dbCATRESPALDOS: ", fallo.Message)
        ' One transaction only: it is begun by the very first call and rolled back by the very
        ' last.
        Assert.Equal({"BEGIN TRANSACTION", "ROLLBACK TRANSACTION"}, Llamadas("Transaction").Select(Function(c) c.Text))
        Assert.Equal("BEGIN TRANSACTION", SqlHelper.Calls.First().Text)
        Assert.Equal("ROLLBACK TRANSACTION", SqlHelper.Calls.Last().Text)
        ' The steps in their order, up to the first catalogue that is loaded through SqlClient.
        Dim pasos = SqlHelper.Calls.Select(Function(c) c.Kind & ":" & c.Text).ToList()
        ' The indexes of the first InstallBook, the Meses id change, the Meses header restore, the
        ' dbCATRESPALDOS truncate and the last call. None may be -1, and they must already be in
        ' ascending order.
        Dim orden = {pasos.FindIndex(Function(p) p.StartsWith("InstallBook:")), pasos.IndexOf("ChangeBookId:Meses"), pasos.IndexOf("RestoreBookHeaderTableName:Meses"),
                     pasos.IndexOf("NonQuery:Truncate table [dbCATRESPALDOS];"), pasos.Count - 1}
        Assert.DoesNotContain(-1, orden)
        Assert.Equal(orden.OrderBy(Function(i) i), orden)
        ' After the rollback the book still reports id 47, the number ChangeBookId gave it.
        Assert.Equal(47, New CLS_Book().GetId("Meses"))
        ' The failure comes before any permissions, menu, ribbon or background image work.
        Assert.Empty(Llamadas("VerifyPermissions", "CreateMenuItem", "InsertParent", "InstallBackgroundImage"))
    End Sub

    <Fact>
    Public Sub ChangeColumns_MovesTheRenamedCategoriesTableIntoItsBookAfterTheRowsLoaded()
        Dim viejas As New DataTable()
        viejas.Columns.Add("CLAVE")
        viejas.Columns.Add("DESCRIPCION")
        viejas.Rows.Add("01", "Base")
        ' The same old rows answer both the sys.objects check (the _TMP table exists) and the read
        ' of its rows.
        SqlHelper.Answers("sys.objects") = viejas
        SqlHelper.Answers("FROM dbCATEGORIASNOMINA_TMP") = viejas

        Call New CLS_PRILAZAVeltaRixBAL().ChangeColumns()

        Dim sentencias = Llamadas("NonQuery").Select(Function(c) c.Text).ToList()
        ' CVE_BLOQ is the book's id, and FHA_ALTA is the current date.
        Assert.StartsWith(String.Format("INSERT INTO dbCATEGORIASNOMINA(CVE_BLOQ, FHA_ALTA, USUARIO,NUM_DOC,CLAVE,DESCRIPCION)SELECT {0},GETDATE(),", New CLS_Book().GetId("dbCATEGORIASNOMINA")), sentencias(0))
        ' NUM_DOC continues from the table's MAX (0 when the table is empty) plus ROW_NUMBER: with
        ' a max of 10, the one old row gets 11.
        Assert.Contains("(SELECT ISNULL(MAX(NUM_DOC), 0) FROM [dbCATEGORIASNOMINA]) + ROW_NUMBER() OVER (ORDER BY (SELECT NULL)),CLAVE,DESCRIPCION FROM dbCATEGORIASNOMINA_TMP", sentencias(0))
        ' The _TMP table is renamed to _TMPOLD only as the last statement, after its rows are
        ' copied.
        Assert.Equal("EXEC sp_rename 'dbCATEGORIASNOMINA_TMP', 'dbCATEGORIASNOMINA_TMPOLD'; ", sentencias.Last())
    End Sub

End Class
