Imports NASA.PROCNASA.DataAccess
Imports VeltaRix.Forms

''' <summary>The automatic import monitor (code AAT) and the import history screen.</summary>
Public Class MonitorImportacionTests
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets a new folder under the temp path, so repeated or parallel runs never see
    ''' each other's receipts. The constructor creates it and Dispose deletes it with its contents.
    ''' </summary>
    Private ReadOnly m_Entrada As String = Path.Combine(Path.GetTempPath(), "vr_mon_in_" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' xUnit builds a new instance for each test, so resetting the recorded SQL and clearing the
    ''' shared message list gives every test an empty start. The lock is the same one the
    ''' message-closing timer takes when it adds a text.
    ''' </summary>
    Public Sub New()
        SqlHelper.Reset()
        SyncLock Pantalla.Mensajes
            Pantalla.Mensajes.Clear()
        End SyncLock
        Directory.CreateDirectory(m_Entrada)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_Entrada, True)
    End Sub

    ''' <summary>
    ''' The config query is answered with one row that points the input folder at this test's
    ''' folder. automatico becomes ProcessAutomatic: the tests pass 1 to let the automatic run start
    ''' and 0 to have it refused.
    ''' </summary>
    Private Sub Configura(ByVal automatico As Integer)
        SqlHelper.Answers("FROM dbInvertConfig") = ReportesNominaTests.Tabla({"NUM_DOC", "Origin", "MoveFile", "InputPath", "ProcessAutomatic", "ProcessYear", "TypeSummary"},
                                                         {1, "XML", 0, m_Entrada, automatico, Now.Year, "RESUMEN"})
    End Sub

    ''' <summary>
    ''' These are the inserts and updates against the "Bitacora Importacion" book, kept in call
    ''' order, so First is the row the run opened and Last is its final status.
    ''' </summary>
    Private Shared Function Bitacora() As List(Of SqlCall)
        Return SqlHelper.Calls.Where(Function(c) (c.Kind = "InsertinBook" OrElse c.Kind = "UpdateinBook") AndAlso c.Text = "Bitacora Importacion").ToList()
    End Function

    <Fact>
    Public Sub AAT_StartImportsTheReceiptsIntoALogRowThatStopLeavesAsTheRunEndedIt()
        Configura(1)
        File.WriteAllText(Path.Combine(m_Entrada, "r1.xml"), ImportacionNominaTests.Recibo("UUID-1", "1"))
        File.WriteAllText(Path.Combine(m_Entrada, "r2.xml"), ImportacionNominaTests.Recibo("UUID-2", "2"))
        ' Answers are keyed by a SQL fragment. These report 2 workers and 2 receipts, matching the
        ' two files written above, and make the report procedure return "0".
        SqlHelper.Answers("AS TotalTrabajadores") = ReportesNominaTests.Tabla({"TotalTrabajadores", "TotalComprobantes"}, {2, 2})
        SqlHelper.Answers("usp_RPT_IMPORTNOMINAMAX") = ReportesNominaTests.Tabla({"Res"}, {"0"})

        Pantalla.Abre("AAT", Sub(f)
                                 Dim forma = DirectCast(f, xINC300010)
                                 forma.BarButtonItemStart.PerformClick()
                                 ' The run works in the background, so the test pumps the message
                                 ' loop until some log write carries Estatus ERROR.
                                 Pantalla.Espera(Function() Bitacora().Any(Function(c) "ERROR".Equals(c.Parameters("Estatus"))))
                                 Pantalla.Procesa()
                                 ' Pressing Stop after the run has already ended must leave Start
                                 ' enabled again.
                                 forma.BarButtonItemStop.PerformClick()
                                 Pantalla.Procesa()
                                 Assert.True(forma.BarButtonItemStart.Enabled)
                             End Sub)

        Dim registro = Bitacora().First()
        Assert.Equal("InsertinBook", registro.Kind)
        Assert.Equal("XML", registro.Parameters("OrigenDato"))
        Assert.Equal("CI", registro.Parameters("TipoImportacion"))
        Dim id = registro.Parameters("NUM_DOC")
        Dim orden = SqlHelper.Calls.ToList()
        Dim recibos = orden.FindIndex(Function(c) c.Kind = "BulkCopy" AndAlso c.Text = "dbReciboNomina")
        ' Order check: the bulk copy of the 2 receipts must come before the log update that
        ' carries the totals, and that update must come before the report procedure call.
        Dim totales = orden.FindIndex(Function(c) c.Text = "Bitacora Importacion" AndAlso 2.Equals(c.Parameters("TotalComprobantes")))
        Dim proceso = orden.FindIndex(Function(c) c.Kind = "Procedure" AndAlso c.Text = "usp_RPT_IMPORTNOMINAMAX")
        Assert.Equal(2, orden(recibos).Rows.Rows.Count)
        Assert.True(recibos < totales AndAlso totales < proceso)
        Assert.Equal(2, orden(totales).Parameters("TotalTrabajadores"))
        Dim ultimo = Bitacora().Last()
        Assert.Equal("ERROR", ultimo.Parameters("Estatus"))
        ' The closing ERROR status must update the same NUM_DOC that the first insert created
        ' rather than open a new log row.
        Assert.Equal(id, ultimo.Parameters("NUM_DOC"))
    End Sub

    <Fact>
    Public Sub AAT_AnEmptyInputFolderCancelsTheRunBeforeItHasALogRowToMark()
        Configura(1)

        Pantalla.Abre("AAT", Sub(f)
                                 Dim forma = DirectCast(f, xINC300010)
                                 forma.BarButtonItemStart.PerformClick()
                                 ' With no files the run ends by itself; the wait lasts until a
                                 ' log row exists and Start is enabled again.
                                 Pantalla.Espera(Function() Bitacora().Any() AndAlso forma.BarButtonItemStart.Enabled)
                                 Pantalla.Procesa()
                             End Sub)

        ' The run must not mark a row with NUM_DOC -1 and must not write the cancel status, since
        ' it never got a log row of its own.
        Assert.DoesNotContain(Bitacora(), Function(c) (-1).Equals(c.Parameters("NUM_DOC")) OrElse "Proceso cancelado por el usuario".Equals(c.Parameters("Estatus")))
    End Sub

    <Fact>
    Public Sub AAT_WithoutConfigurationOrAutomaticProcessSaysSoAndCloses()
        Dim cerrada As Boolean
        ' First case: no config answer is set, and the screen must end up disposed or hidden as
        ' soon as it opens.
        Pantalla.Abre("AAT", Sub(f) cerrada = f.IsDisposed OrElse Not f.Visible)
        Assert.True(cerrada)
        Configura(0)
        Pantalla.Abre("AAT", Sub(f) cerrada = f.IsDisposed OrElse Not f.Visible)
        Assert.True(cerrada)
        ' Pantalla records the texts in the order the boxes appeared, one for each opening.
        Assert.Equal({"Favor de agregar la configuración", "Favor de configurar el proceso en automático"}, Pantalla.Mensajes)
    End Sub

    <Fact>
    Public Sub XINC280010_ListsTheImportLog()
        ' Rows are given newest first; the grid must keep that order, so row 1 is the older
        ' AUDITANET entry.
        SqlHelper.Answers("FROM dbBitacoraImportacion ORDER BY") = ReportesNominaTests.Tabla({"NUM_DOC", "Fecha", "OrigenDato", "Estatus", "anio", "Meses"},
                                                                         {2, "2024-02-01", "XML", "OK", 2024, 2}, {1, "2024-01-01", "AUDITANET", "ERROR", 2024, 1})
        Pantalla.Abre("xINC280010", Sub(f)
                                        Dim forma = DirectCast(f, xINC280010)
                                        Assert.Equal(2, forma.GridViewBitacora.RowCount)
                                        Assert.Equal("AUDITANET", forma.GridViewBitacora.GetDataRow(1)("OrigenDato"))
                                    End Sub)
    End Sub

End Class
