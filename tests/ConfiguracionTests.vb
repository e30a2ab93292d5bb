Imports NASA.PROCNASA.DataAccess
Imports VeltaRix.Forms

''' <summary>The import configuration screen (code AAA) and the older one opened by name.</summary>
Public Class ConfiguracionTests
    Implements IDisposable

    ''' <summary>
    ''' Two unique folders serve as an existing input path and output path for the screen's checks;
    ''' Dispose deletes both.
    ''' </summary>
    Private ReadOnly m_Entrada As String = Path.Combine(Path.GetTempPath(), "vr_in_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly m_Salida As String = Path.Combine(Path.GetTempPath(), "vr_out_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        SqlHelper.Reset()
        ' The clear takes a lock on the same list object, so it cannot interleave with other code
        ' that locks Mensajes.
        SyncLock Pantalla.Mensajes
            Pantalla.Mensajes.Clear()
        End SyncLock
        Directory.CreateDirectory(m_Entrada)
        Directory.CreateDirectory(m_Salida)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_Entrada, True)
        Directory.Delete(m_Salida, True)
    End Sub

    Private Shared Function Guardados() As List(Of SqlCall)
        ' Only book inserts and updates count as saves. A refused save leaves this empty, and an
        ' accepted one leaves exactly one.
        Return SqlHelper.Calls.Where(Function(c) c.Kind = "InsertinBook" OrElse c.Kind = "UpdateinBook").ToList()
    End Function

    <Fact>
    Public Sub AAA_OpensTheConfigurationScreenWithItsOriginsAndDefaults()
        ' Code "AAA" must open an xINC100010. The lambda checks the origins in order, the current
        ' year as the default and the automatic option disabled, and no message may be shown at
        ' all.
        Pantalla.Abre("AAA", Sub(f)
                               Dim forma = DirectCast(f, xINC100010)
                               Assert.True(forma.Visible)
                               Assert.Equal({"XML", "AUDITANET", "GUARDATA", "RECIBONET"}, forma.ComboBoxEditOrigin.Properties.Items.Cast(Of Object).Select(Function(i) i.ToString()))
                               Assert.Equal(Now.Year.ToString(), forma.ComboBoxEditYear.Text)
                               Assert.False(forma.CheckEditProcessAutomatic.Enabled)
                           End Sub)
        Assert.Empty(Pantalla.Mensajes)
    End Sub

    <Fact>
    Public Sub UnknownCode_HasNoScreen()
        ' A code with no screen gives Nothing rather than an error.
        Assert.Null(ModMain.GetScreen("ZZZ", New String() {}))
    End Sub

    <Fact>
    Public Sub Save_RefusesAnEmptyOriginAndAMissingInputFolder()
        Pantalla.Abre("AAA", Sub(f)
                               Dim forma = DirectCast(f, xINC100010)
                               ' The first click has no origin selected. The second selects XML
                               ' (index 0) but names an input folder that does not exist, so each
                               ' click must produce its own validation message and neither may
                               ' save.
                               forma.BarButtonItemSave.PerformClick()
                               Pantalla.Procesa()

                               forma.ComboBoxEditOrigin.SelectedIndex = 0
                               forma.ButtonEditIn.Text = Path.Combine(m_Entrada, "no")
                               forma.ButtonEditOut.Text = m_Salida
                               forma.BarButtonItemSave.PerformClick()
                               Pantalla.Procesa()
                           End Sub)
        Assert.Contains("valida:El Tipo Origen no debe estar vacio.", Pantalla.Mensajes)
        Assert.Contains("valida:La ruta de entrada esta no existe.", Pantalla.Mensajes)
        Assert.Empty(Guardados())
    End Sub

    <Fact>
    Public Sub Save_XmlWithExistingFoldersHandsTheValuesOnToTheBook()
        Pantalla.Abre("AAA", Sub(f)
                               Dim forma = DirectCast(f, xINC100010)
                               forma.ComboBoxEditOrigin.SelectedIndex = 0
                               forma.ButtonEditIn.Text = m_Entrada
                               forma.ButtonEditOut.Text = m_Salida
                               forma.ButtonEditIdZalbeno.Text = "12"
                               forma.BarButtonItemSave.PerformClick()
                               Pantalla.Procesa()
                           End Sub)
        Assert.Contains("Registro con éxito", Pantalla.Mensajes)
        Dim guardado = Guardados().Single()
        Assert.Equal("InsertinBook", guardado.Kind)
        Assert.Equal("InvertConfig", guardado.Text)
        Assert.Equal("XML", guardado.Parameters("Origin"))
        Assert.Equal("DETALLE", guardado.Parameters("TypeImport"))
        Assert.Equal(m_Entrada, guardado.Parameters("InputPath"))
        Assert.Equal(m_Salida, guardado.Parameters("OutputPath"))
        ' MoveFile was never touched in the test, so 1 is the screen's default. The project id
        ' stays the text "12" as typed.
        Assert.Equal(1, guardado.Parameters("MoveFile"))
        Assert.Equal("12", guardado.Parameters("IdProyectoZalbeno"))
    End Sub

    <Fact>
    Public Sub Load_ShowsTheSavedConfigurationAndSaveUpdatesIt()
        Dim guardada As New DataTable()
        For Each columna In {"NUM_DOC", "Origin", "TypeImport", "MoveFile", "InputPath", "OutputPath", "IdProject", "ProcessAutomatic", "ProcessYear", "TypeSummary"}
            ' Columns added by name alone are typed String, so every value loads as text. The
            ' update must still carry NUM_DOC as the Integer 5, because comparing boxed 5 with "5"
            ' fails.
            guardada.Columns.Add(columna)
        Next
        guardada.Rows.Add(5, "XML", "CATALOGOSAT", 0, m_Entrada, m_Salida, 0, 0, Now.Year, "DETALLE")
        SqlHelper.Answers("FROM dbInvertConfig") = guardada

        Pantalla.Abre("AAA", Sub(f)
                               Dim forma = DirectCast(f, xINC100010)
                               Assert.Equal("XML", forma.ComboBoxEditOrigin.Text)
                               ' The saved "CATALOGOSAT" must load as radio index 1. Because the
                               ' row has NUM_DOC 5, saving must update that row rather than insert
                               ' a new one.
                               Assert.Equal(1, forma.RadioGroupTypeImport.SelectedIndex)
                               Assert.Equal(m_Entrada, forma.ButtonEditIn.Text)
                               forma.BarButtonItemSave.PerformClick()
                               Pantalla.Procesa()
                           End Sub)
        Dim guardado = Guardados().Single()
        Assert.Equal("UpdateinBook", guardado.Kind)
        Assert.Equal(5, guardado.Parameters("NUM_DOC"))
        Assert.Equal("CATALOGOSAT", guardado.Parameters("TypeImport"))
    End Sub

    <Fact>
    Public Sub OlderScreen_ChecksTheProjectSatellitesForADatabaseOrigin()
        Dim satelites As New DataTable()
        satelites.Columns.Add("SATELITE")
        ' The satellite is answered in lowercase, while the saved origin must be "AUDITANET". The
        ' project text "3" must reach both the gMaestra query and the saved row as the Integer 3.
        satelites.Rows.Add("auditanet")
        SqlHelper.Answers("FROM gMaestra") = satelites

        ' The older screen is opened by its form name rather than by a code.
        Pantalla.Abre("xINC100011", Sub(f)
                                      Dim forma = DirectCast(f, xINC100011)
                                      forma.ComboBoxEditOrigin.SelectedIndex = 1
                                      forma.TextEditProyect.Text = "3"
                                      forma.BarButtonItemSave.PerformClick()
                                      Pantalla.Procesa()
                                  End Sub)
        Dim consulta = SqlHelper.Calls.First(Function(c) c.Text.Contains("gMaestra"))
        Assert.Equal(3, consulta.Parameters("@IdProyecto"))
        Dim guardado = Guardados().Single()
        Assert.Equal("AUDITANET", guardado.Parameters("Origin"))
        Assert.Equal(3, guardado.Parameters("IdProject"))
    End Sub

End Class
