Imports NASA.PROCNASA.DataAccess
Imports VeltaRix.Forms

''' <summary>
''' The payroll report and SAT viewer screens (AAQ, AAU, AAP, AAK, AAM and xINC240010): companies,
''' years, the background query with the company's RFC and the results shown; the Excel export and
''' the subsidy screen's XML viewer.
''' </summary>
Public Class ReportesNominaTests

    Private Const RFC As String = "EUN010101AB1"

    ''' <summary>
    ''' The answers give the logged-in user two companies, resolve a company to one row carrying the
    ''' RFC, and offer the years 2024 then 2023.
    ''' </summary>
    Public Sub New()
        SqlHelper.Reset()
        SyncLock Pantalla.Mensajes
            Pantalla.Mensajes.Clear()
        End SyncLock
        ' The login is global state; the user-profile query must send it as @Login.
        NASA.PROCNASA.[GLOBAL].gUsuario.Login = "ana"
        SqlHelper.Answers("dbPERFILES_USUARIO") = Tabla({"cve153", "txt204"}, {"E01", "Empresa Uno"}, {"E02", "Empresa Dos"})
        SqlHelper.Answers("FROM dbENC102 WHERE") = Tabla({"NUM_DOC", "cve153", "txt204", "RFC"}, {1, "E01", "Empresa Uno", RFC})
        SqlHelper.Answers("AS Anio") = Tabla({"Anio"}, {2024}, {2023})
    End Sub

    ''' <summary>A table with the columns and rows given, for the SQL Server stand-in to answer.</summary>
    Friend Shared Function Tabla(ByVal columnas As String(), ParamArray filas As Object()()) As DataTable
        ' Columns.Add with only a name creates String columns, so every value, numbers included,
        ' is stored as text. A row with more values than there are columns throws.
        Dim dt As New DataTable()
        For Each columna In columnas
            dt.Columns.Add(columna)
        Next
        For Each fila In filas
            dt.Rows.Add(fila)
        Next
        Return dt
    End Function

    ''' <summary>
    ''' The table holds two subsidy receipts for the same RFC, periods 1 and 2. The second one,
    ''' UUID-2, is the receipt the XML-view test leaves checked.
    ''' </summary>
    Private Shared Function Subsidio() As DataTable
        Return Tabla({"Ejercicio", "Periodo", "FechaPago", "RFCEmisor", "RFCReceptor", "NumEmpleado", "TipoRegimen", "Descripcion", "MontosPe", "Importe", "UUID"},
                     {2024, 1, "2024-01-15", RFC, "AAAA800101AAA", "7", "02", "Subsidio", 120.5, 4100, "UUID-1"},
                     {2024, 2, "2024-02-15", RFC, "BBBB800101BBB", "8", "02", "Subsidio", 80, 3900, "UUID-2"})
    End Function

    ''' <summary>
    ''' Taking the last match means that a query repeated after a change, such as a new company, is
    ''' the one checked. Last throws when nothing matches, which fails the test.
    ''' </summary>
    Private Shared Function Consulta(ByVal fragmento As String) As SqlCall
        Return SqlHelper.Calls.Last(Function(c) c.Text IsNot Nothing AndAlso c.Text.Contains(fragmento))
    End Function

    ''' <summary>
    ''' The list is copied under the same lock the closing timer uses, so the test reads a stable
    ''' snapshot while boxes may still be answered on the screen thread.
    ''' </summary>
    Private Shared Function Mensajes() As List(Of String)
        SyncLock Pantalla.Mensajes
            Return Pantalla.Mensajes.ToList()
        End SyncLock
    End Function

    Private Shared Function Items(ByVal combo As DevExpress.XtraEditors.ComboBoxEdit) As String()
        Return combo.Properties.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToArray()
    End Function

    <Fact>
    Public Sub AAQ_ListsTheUsersCompaniesAndShowsTheSubsidyOfTheCompanyAndYear()
        SqlHelper.Answers("TipoOtroPago = '002'") = Subsidio()
        Pantalla.Abre("AAQ", Sub(f)
                               Dim forma = DirectCast(f, xINC270010)
                               ' Items read "key - name", built from the profile answer.
                               Assert.Equal({"E01 - Empresa Uno", "E02 - Empresa Dos"}, Items(forma.ComboBoxEditBusiness))
                               forma.ComboBoxEditYear.Text = "2024"
                               forma.BarButtonItemConsultar.PerformClick()
                               ' The query runs in the background; the wait pumps events until
                               ' both rows reach the grid.
                               Pantalla.Espera(Function() forma.GridViewSubsidio.RowCount = 2)
                           End Sub)
        Assert.Equal("ana", Consulta("dbPERFILES_USUARIO").Parameters("@Login"))
        ' The first company's key selects its company row, and that row supplies the RFC.
        Assert.Equal("E01", Consulta("FROM dbENC102 WHERE").Parameters("@Clave"))
        Dim porAnio = Consulta("TipoOtroPago = '002'")
        Assert.Equal(RFC, porAnio.Parameters("@RFC"))
        ' The year entered as text must reach the query as the integer 2024.
        Assert.Equal(2024, porAnio.Parameters("@Anio"))
        ' An empty list means no error box was shown.
        Assert.Empty(Mensajes())
    End Sub

    <Fact>
    Public Sub AAK_RefillsTheYearsOfTheChosenCompanyAndComputesTheVisorOfTheYear()
        Pantalla.Abre("AAK", Sub(f)
                               Dim forma = DirectCast(f, xINC190010)
                               ' The years appear in the order the constructor's answer lists
                               ' them.
                               Assert.Equal({"2024", "2023"}, Items(forma.ComboBoxEditYear))
                               ' The answer is changed before the selection, so the refill can
                               ' only show 2022 if the years are queried again for the new
                               ' company.
                               SqlHelper.Answers("AS Anio") = Tabla({"Anio"}, {2022})
                               forma.ComboBoxEditBusiness.SelectedIndex = 1
                               ' Selecting index 1 sends the company lookup with E02 straight
                               ' away, without any event pumping.
                               Assert.Equal("E02", Consulta("FROM dbENC102 WHERE").Parameters("@Clave"))
                               Assert.Equal({"2022"}, Items(forma.ComboBoxEditYear))
                               forma.BarButtonItem1.PerformClick()
                               ' The screen signals the end of the computation with this message
                               ' box.
                               Pantalla.Espera(Function() Mensajes().Contains("Información terminada"))
                           End Sub)
        ' The last statement containing DELETE FROM belongs to the visor and must be a non-query.
        ' Its @Hasta is the last day of the chosen year: 2022 gives 2022-12-31.
        Dim visor = Consulta("DELETE FROM")
        Assert.Equal("NonQuery", visor.Kind)
        Assert.Equal(RFC, visor.Parameters("@RFC"))
        Assert.Equal(2022, visor.Parameters("@Anio"))
        Assert.Equal(New Date(2022, 12, 31), visor.Parameters("@Hasta"))
        Assert.Equal("ana", visor.Parameters("@Usuario"))
    End Sub

    <Fact>
    Public Sub AAM_ShowsTheYearsPayrollTotalWorkersAndIsr()
        ' One row with decimal totals and 3 workers answers the query that contains CROSS JOIN.
        SqlHelper.Answers("CROSS JOIN") = Tabla({"TotalNomina", "ISR", "NumTrab"}, {1500.5D, 200.25D, 3})
        Pantalla.Abre("AAM", Sub(f)
                               Dim forma = DirectCast(f, xINC210010)
                               ' Index 1 is 2023 in the list 2024, 2023, which is why @Desde is
                               ' 2023-01-01 below.
                               forma.ComboBoxEditYear.SelectedIndex = 1
                               forma.BarButtonItemVerificar.PerformClick()
                               Pantalla.Espera(Function() forma.TextEditNumTrab.Text = "3")
                               ' The texts are read back as decimals, so the check does not depend
                               ' on how the boxes format them.
                               Assert.Equal(1500.5D, CDec(forma.TextEditTotal.Text))
                               Assert.Equal(1500.5D, CDec(forma.TextEditTotal1.Text))
                               Assert.Equal(200.25D, CDec(forma.TextEditISR.Text))
                           End Sub)
        Dim cifras = Consulta("CROSS JOIN")
        Assert.Equal(RFC, cifras.Parameters("@RFC"))
        Assert.Equal(New Date(2023, 1, 1), cifras.Parameters("@Desde"))
        Assert.Empty(Mensajes())
    End Sub

    <Fact>
    Public Sub AAP_ShowsTheSatKeyTotalsWithTheirPayrollConceptsAndExportsBoth()
        ' There are two SAT-key total rows, and three detail rows, two of which fall under key
        ' 001.
        SqlHelper.Answers("AS DescripcionSat") = Tabla({"Tipo", "ClaveSat", "DescripcionSat", "ImporteExento", "ImporteGravado", "TotalImporte"},
                                                       {"P", "001", "Sueldo", 0, 9000, 9000}, {"D", "002", "ISR", 0, 700, 700})
        SqlHelper.Answers("GROUP BY L.TipoMovimiento, L.ClaveSAT, L.ClaveNomina") =
            Tabla({"TipoMovimiento", "ClaveSAT", "ClaveNomina", "DescripcionNomina", "ImporteExento", "ImporteGravado", "TotalImporte"},
                  {"P", "001", "P01", "Sueldo", 0, 8000, 8000}, {"P", "001", "P02", "Sueldo extra", 0, 1000, 1000}, {"D", "002", "D01", "ISR", 0, 700, 700})
        ' Files already in the temp folder are noted first, so the new export can be told apart
        ' from older ones.
        Dim antes = Directory.GetFiles(Path.GetTempPath(), "GridControlNomina_*.xlsx")
        Pantalla.Abre("AAP", Sub(f)
                               Dim forma = DirectCast(f, xINC250010)
                               Assert.Equal({"2024", "2023"}, Items(forma.ComboBoxEditProcessYear))
                               ' Exporting before any query must only produce the
                               ' nothing-to-export message.
                               forma.BarButtonItemExportExcelDetail.PerformClick()
                               Pantalla.Procesa()
                               Assert.Equal({"No hay registro para exportar"}, Mensajes())
                               forma.BarButtonItemVerify.PerformClick()
                               Pantalla.Espera(Function() forma.GridViewNomina.RowCount = 2)
                               ' Both grids must be filled before the second export is pressed.
                               Pantalla.Espera(Function() forma.GridViewDetalleNomina.RowCount = 2)
                               forma.BarButtonItemExportExcelDetail.PerformClick()
                               Pantalla.Procesa()
                           End Sub)
        Dim catalogo = Consulta("AS DescripcionSat")
        Assert.Equal(RFC, catalogo.Parameters("@RFC"))
        ' The query must select the perception type as ClaveSAT and keep no "{" placeholder.
        Assert.Contains("P.TipoPercepcion AS ClaveSAT", catalogo.Text)
        Assert.DoesNotContain("{", catalogo.Text)
        ' No year is chosen, and the expected @Hasta is the last day of 2024, the first year
        ' listed.
        Assert.Equal(New Date(2024, 12, 31), catalogo.Parameters("@Hasta"))
        ' Single requires exactly one new export file.
        Dim archivo = Directory.GetFiles(Path.GetTempPath(), "GridControlNomina_*.xlsx").Except(antes).Single()
        Dim hoja = NASA.PROCNASA.BusinessLayer.CLS_Excel.GetExcelData(archivo).Tables(0)
        File.Delete(archivo)
        ' Each sheet row becomes its non-empty cells joined with "|", so the first SAT row gives
        ' "P|001|Sueldo|0|9000|9000". Blank cells drop out, so gaps in the sheet layout don't
        ' matter.
        Dim textos = hoja.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) Convert.ToString(v)).Where(Function(v) v <> ""))).ToList()
        ' The sheet holds the SAT total row, then the detail headings, then that key's detail
        ' rows. Only the first four lines are compared, and the sheet must have 7 lines in all.
        Assert.Equal({"P|001|Sueldo|0|9000|9000", "Tipo Movimiento|Clave SAT|Clave Nomina|Descripción Nomina|Importe Exento|Importe Gravado",
                      "P|001|P01|Sueldo|0|8000", "P|001|P02|Sueldo extra|0|1000"}, textos.Take(4))
        Assert.Equal(7, textos.Count)
        ' The only message is the one from the empty export, so the successful export added none.
        Assert.Equal(1, Mensajes().Count)
    End Sub

    <Fact>
    Public Sub AAP_AFailedQueryShowsItsError()
        Pantalla.Abre("AAP", Sub(f)
                                 ' No answer is set for the catalog query, and the test expects
                                 ' exactly one message: the error, prefixed with the class and
                                 ' method name.
                                 DirectCast(f, xINC250010).BarButtonItemVerify.PerformClick()
                                 Pantalla.Espera(Function() Mensajes().Count = 1)
                             End Sub)
        ' The message keeps the class and method prefix, so the failing call can be identified.
        Assert.StartsWith("CLS_ReporteNominaBAL.GetImportCatalog: ", Mensajes().Single())
    End Sub

    <Fact>
    Public Sub ReportScreens_ShowWhyAQueryCannotStartInsteadOfDroppingItOrEndingTheProgram()
        ' An empty year table leaves the year-based screens with no year to query.
        SqlHelper.Answers("AS Anio") = Tabla({"Anio"})
        SqlHelper.Answers("FROM dbInvertConfig") = Tabla({"NUM_DOC", "Origin", "TypeImport"}, {1, "XML", "DETALLE"})
        Pantalla.Abre("AAP", Sub(f) DirectCast(f, xINC250010).BarButtonItemVerify.PerformClick())
        Pantalla.Abre("AAK", Sub(f) DirectCast(f, xINC190010).BarButtonItem1.PerformClick())
        Pantalla.Abre("AAM", Sub(f)
                                 Dim forma = DirectCast(f, xINC210010)
                                 forma.ComboBoxEditYear.SelectedIndex = 0
                                 forma.BarButtonItemVerificar.PerformClick()
                             End Sub)
        Pantalla.Abre("AAQ", Sub(f)
                                 Dim forma = DirectCast(f, xINC270010)
                                 ' "dos mil" is not a number, and the message must quote it.
                                 forma.ComboBoxEditYear.Text = "dos mil"
                                 forma.BarButtonItemConsultar.PerformClick()
                             End Sub)
        Pantalla.Abre("AAU", Sub(f)
                                 Dim forma = DirectCast(f, xINC310010)
                                 ' The start date is left empty.
                                 forma.DateEditStart.EditValue = Nothing
                                 forma.BarButtonItemConsultar.PerformClick()
                             End Sub)
        Dim vistos = Mensajes()
        ' Five screens give five messages, in this order: three no-year messages (AAP, AAK, AAM),
        ' the AAQ one quoting the bad year text, and the AAU one starting with GetData:.
        Assert.Equal(5, vistos.Count)
        Assert.All(vistos.Take(3), Sub(m) Assert.Contains("""No existe año de importación""", m))
        Assert.Contains("""dos mil""", vistos(3))
        Assert.StartsWith("GetData:", vistos(4))
    End Sub

    <Fact>
    Public Sub AAU_WithTheSatCatalogueConfiguredReportsBySatKeyForTheDates()
        ' With TypeImport CATALOGOSAT, the view option must open at index 1.
        Dim config = Tabla({"NUM_DOC", "Origin", "TypeImport"}, {1, "XML", "CATALOGOSAT"})
        SqlHelper.Answers("FROM dbInvertConfig") = config
        SqlHelper.Answers("AS DescripcionSat") = Tabla({"Tipo", "ClaveSat", "DescripcionSat", "TotalImporte"}, {"P", "001", "Sueldo", 9000})
        Pantalla.Abre("AAU", Sub(f)
                               Dim forma = DirectCast(f, xINC310010)
                               Assert.Equal(1, forma.RadioGroupViewBy.SelectedIndex)
                               forma.DateEditStart.EditValue = New Date(2024, 3, 1)
                               forma.DateEditFin.EditValue = New Date(2024, 3, 31)
                               forma.BarButtonItemConsultar.PerformClick()
                               Pantalla.Espera(Function() forma.GridViewReporte.RowCount = 1)
                               ' The grid must show four columns, one for each answered column.
                               Assert.Equal(4, forma.GridViewReporte.Columns.Count)
                           End Sub)
        Dim reporte = Consulta("AS DescripcionSat")
        Assert.Equal(RFC, reporte.Parameters("@RFC"))
        ' The chosen dates pass unchanged as @Desde and @Hasta.
        Assert.Equal(New Date(2024, 3, 1), reporte.Parameters("@Desde"))
        Assert.Equal(New Date(2024, 3, 31), reporte.Parameters("@Hasta"))
        Assert.Empty(Mensajes())
    End Sub

    <Fact>
    Public Sub XINC240010_ShowsTheConceptsOfTheSatKeyOrClosesWhenThereAreNone()
        SqlHelper.Answers("AS DESCRIPCION") = Tabla({"TIPO", "CLAVESAT", "DESCRIPCION", "EXENTO", "GRAVADO", "IMPORTE"}, {"P", "001", "Sueldo", 0, 8000, 8000})
        Pantalla.Abre("xINC240010", Sub(f)
                                      Dim forma = DirectCast(f, xINC240010)
                                      Pantalla.Espera(Function() forma.GridView1.RowCount = 1)
                                  End Sub, RFC, "2024", "1")
        Dim detalle = Consulta("AS DESCRIPCION")
        Assert.Equal(RFC, detalle.Parameters("@RFC"))
        Assert.Equal(New Date(2024, 1, 1), detalle.Parameters("@Desde"))
        Assert.Equal(1, detalle.Parameters("@Clave"))

        ' Without that answer there is no concept for key 5, so the screen must close itself; the
        ' wait ends once it is disposed or hidden.
        SqlHelper.Answers.Remove("AS DESCRIPCION")
        Pantalla.Abre("xINC240010", Sub(f) Pantalla.Espera(Function() f.IsDisposed OrElse Not f.Visible), RFC, "2024", "5")
    End Sub

    <Fact>
    Public Sub AAQ_ExportSaysThereIsNothingWithoutRowsAndWritesTheRowsOtherwise()
        SqlHelper.Answers("TipoOtroPago = '002'") = Subsidio()
        Dim antes = Directory.GetFiles(Path.GetTempPath(), "GridControlSubsidio_*.xlsx")
        Pantalla.Abre("AAQ", Sub(f)
                               Dim forma = DirectCast(f, xINC270010)
                               ' Exporting before any query must only warn.
                               forma.BarButtonItemExportarExcel.PerformClick()
                               Pantalla.Procesa()
                               Assert.Equal({"No hay registro para exportar"}, Mensajes())
                               forma.BarButtonItemConsultar.PerformClick()
                               Pantalla.Espera(Function() forma.GridViewSubsidio.RowCount = 2)
                               forma.BarButtonItemExportarExcel.PerformClick()
                               Pantalla.Procesa()
                           End Sub)
        Dim archivo = Directory.GetFiles(Path.GetTempPath(), "GridControlSubsidio_*.xlsx").Except(antes).Single()
        Dim hoja = NASA.PROCNASA.BusinessLayer.CLS_Excel.GetExcelData(archivo).Tables(0)
        File.Delete(archivo)
        ' The sheet's column names are the grid captions, not the field names.
        Assert.Equal({"Año Proceso", "Mes Proceso", "Fecha Pago", "RFC Emisor", "RFC Receptor", "ID Empleado", "Tipo Regimen", "Descripción", "SubsidioSAT", "Total Nomina"},
                     hoja.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.Equal(2, hoja.Rows.Count)
        ' Row order is kept, so the second row is the second receipt.
        Assert.Equal("BBBB800101BBB", hoja.Rows(1)("RFC Receptor"))
        Assert.Equal(1, Mensajes().Count)
    End Sub

    <Fact>
    Public Sub AAQ_VerXmlNeedsExactlyOneCheckedReceiptAndShowsItsXml()
        SqlHelper.Answers("TipoOtroPago = '002'") = Subsidio()
        SqlHelper.Answers("XmlSat") = Tabla({"XmlSat"}, {"<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/3"" Total=""3900""/>"})
        Dim mostrado As String = Nothing
        Pantalla.Abre("AAQ", Sub(f)
                               Dim forma = DirectCast(f, xINC270010)
                               forma.BarButtonItemConsultar.PerformClick()
                               Pantalla.Espera(Function() forma.GridViewSubsidio.RowCount = 2)
                               Dim marca = forma.GridViewSubsidio.Columns.ColumnByFieldName("CheckMarkSelection")
                               ' This first click comes with nothing checked, and the next comes
                               ' with both rows checked. Each must show the one-XML message, which
                               ' makes two messages.
                               forma.BarButtonItemVerxml.PerformClick()
                               forma.GridViewSubsidio.SetRowCellValue(0, marca, True)
                               forma.GridViewSubsidio.SetRowCellValue(1, marca, True)
                               forma.BarButtonItemVerxml.PerformClick()
                               Pantalla.Procesa()
                               Assert.Equal(2, Mensajes().Count)
                               Assert.All(Mensajes(), Sub(m) Assert.Equal("Solo debe seleccionar un Xml para poder visualizarlo.", m))

                               forma.GridViewSubsidio.SetRowCellValue(0, marca, False)
                               ' A timer on the same message loop reads the viewer once it is
                               ' visible and closes it, so the check works even while the click
                               ' that opened it has not yet returned.
                               Dim reloj As New Timer With {.Interval = 50}
                               AddHandler reloj.Tick, Sub()
                                                          Dim visor = Application.OpenForms.OfType(Of xINV100010)().FirstOrDefault()
                                                          If visor Is Nothing OrElse Not visor.Visible Then Return
                                                          reloj.Stop()
                                                          mostrado = visor.LabelUUID.Text & vbLf & visor.TextBoxXml.Text
                                                          visor.Close()
                                                      End Sub
                               reloj.Start()
                               ' Only row 1 is still checked at this point, so the viewer must
                               ' open for its receipt.
                               forma.BarButtonItemVerxml.PerformClick()
                               reloj.Dispose()
                           End Sub)
        ' Unchecking row 0 leaves row 1, so UUID-2 is the receipt requested.
        Assert.Equal("UUID-2", Consulta("XmlSat").Parameters("@UUID"))
        ' The viewer shows a "UUID: " label line followed by the XML text.
        Assert.StartsWith("UUID: UUID-2" & vbLf & "<cfdi:Comprobante", mostrado)
        Assert.Contains("Total=""3900""", mostrado)
        ' Still only the two earlier messages, so showing the XML added none.
        Assert.Equal(2, Mensajes().Count)
    End Sub

End Class
