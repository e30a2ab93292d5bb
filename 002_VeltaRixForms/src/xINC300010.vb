' Runs an automatic payroll import on a background thread and shows its progress in a grid of
' import log rows, with a tray icon while the window is minimized. Start sets a flag that lets a
' timer keep relaunching the worker, and Stop cancels it. Each run plans the log row (period,
' status, import type), saves it, imports receipts or XML, validates unique receipts, runs a
' stored procedure and saves the final status. The worker reports back only through callback
' events handled in CallBack_GralCallBack, which updates buttons, grid cells and progress. The
' fields below are shared between the screen thread and the worker.
Imports DevExpress.XtraBars
Imports System.Threading
Imports NASA.CONSOFT.WinForms
Imports NASA.PROCNASA
Imports NASA.PROCNASA.BackgroundTask
Imports GarreVel.BusinessLayer
Imports GarreVel.EntityObjects
Imports NASA.PROCNASA.GLOBAL
Imports System.IO

Public Class xINC300010
    Inherits eBookGeneralRibbonForm

#Region "Variables"
    ''' <summary>
    ''' Created in Load only after the configuration checks pass; it owns the worker thread, the
    ''' cancellation flag and the event that carries worker messages to the form.
    ''' </summary>
    Private CallBack As CLS_BackgroundCallBack
    ''' <summary>
    ''' Total item count sent by the worker's "Init" event, used as the divisor for progress
    ''' percentages.
    ''' </summary>
    Private CountRows As Integer = Nothing
    ''' <summary>
    ''' Set by Start and cleared by CanceThread; the timer relaunches the import only while this is
    ''' True.
    ''' </summary>
    Private Processing As Object = False
    ''' <summary>
    ''' Together with MesActual, lets a run on the configured current month happen once; when
    ''' VerifyBitacora finds this already set, it cancels the run.
    ''' </summary>
    Private ValidateMesActual As Object = False
    Private MesActual As Object = False
    ''' <summary>
    ''' Set when neither the configured year nor the logged year is the current year, or after the
    ''' log period was reset from the configuration; it stops VerifyBitacora from resetting the
    ''' period again.
    ''' </summary>
    Private ValidateFecha As Object = False
    ''' <summary>
    ''' Input folder remembered on the first XML run that finds subfolders, so later runs on the
    ''' same folder are cancelled.
    ''' </summary>
    Private PathTemp As String = String.Empty
    ''' <summary>
    ''' Window size captured at the end of Load and restored by ShowForm.
    ''' </summary>
    Private FormSize As Size
    Private ConfigInvertINFO As CLS_InvertConfig_INFO
    Private ConfigInvertBAL As CLS_InvertConfig_BAL
    ''' <summary>
    ''' Id of the log row saved by the current run, or -1 before the save; CanceThread and the
    ''' progress updates write to this row.
    ''' </summary>
    Private IdBitacora As Integer = -1
    ''' <summary>
    ''' Empty until the run stores its final status; CanceThread marks the row cancelled only while
    ''' this is empty.
    ''' </summary>
    Private EstatusBitacora As String = String.Empty
    Private BitacoraINFO As CLS_BitacoraImportacion_INFO
    Private BitacoraBAL As CLS_BitacoraImportacion_BAL
    Private ImportNominaBAL As CLS_ImportNomina_BAL
#End Region

#Region "Funciones Publicas"
    ''' <summary>
    ''' Muestra el formulario
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowForm()
        ' Restores the window from the tray with the size saved at load, and hides the tray icon
        ' so only one of the two is shown.
        Show()
        WindowState = FormWindowState.Normal
        Size = FormSize
        Activate()
        Focus()
        NotifyIconImport.Visible = False
    End Sub

    ''' <summary>
    ''' Oculta la ventana
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub HideForm()
        ' Takes the window off the taskbar; the balloon tip and icon appear only when the icon is
        ' not already visible, so repeated minimizing shows the tip once.
        Me.ShowInTaskbar = False
        Hide()
        If Not Me.NotifyIconImport.Visible Then
            Hide()
            Me.NotifyIconImport.BalloonTipTitle = Me.Text
            Me.NotifyIconImport.BalloonTipText = "La aplicación seguirá ejecutandose en segundo plano."
            Me.NotifyIconImport.ShowBalloonTip(2000)
            Me.NotifyIconImport.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Obteine el siguente renglon
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FocusedRowHandle() As Integer
        ' Finds the grid row of the log row for the configured origin and project, by re-reading
        ' the log months table and looking in grid column index 10 for that row's NUM_DOC text,
        ' starting from the focused row. Returns 0 when the table is missing or empty, and
        ' searches for the text 0 when no row matches. Called again for each grid update, so every
        ' call queries the log.
        Try
            Dim FocuseRowHandle As Integer = 0
            Dim FocuseDataRow As DataRow
            Dim Tabla As DataTable = BitacoraBAL.GetMonthsBitacora(ConfigInvertINFO.Origin, ConfigInvertINFO.IdProject)
            If Not Tabla Is Nothing Then
                If Tabla.Rows.Count > 0 Then
                    FocuseDataRow = Tabla.Select(String.Format("OrigenDato = '{0}' AND  IdProyecto = {1}", ConfigInvertINFO.Origin, ConfigInvertINFO.IdProject)).FirstOrDefault
                    Dim view As DevExpress.XtraGrid.Views.Base.ColumnView = GridControlImportAutomatic.FocusedView
                    Dim column As DevExpress.XtraGrid.Columns.GridColumn = view.Columns(10)
                    If column IsNot Nothing Then
                        FocuseRowHandle = view.LocateByDisplayText(GridViewImportAutomatic.FocusedRowHandle, column, If(FocuseDataRow Is Nothing, FocuseRowHandle, FocuseDataRow("NUM_DOC").ToString))
                    End If
                    Return FocuseRowHandle
                Else
                    Return FocuseRowHandle
                End If
            Else
                Return FocuseRowHandle
            End If
        Catch ex As Exception
            ' Errors are rethrown with the method name as a prefix; callers add their own prefix
            ' the same way.
            Throw New Exception(String.Format("FocusedSelect:{0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Obtiene la cantidad de filas a procesar
    ''' </summary>
    ''' <param name="ImportBLL"></param>
    ''' <param name="TypeSummary"></param>
    ''' <remarks></remarks>
    Private Sub TotalImport(ImportBLL As CLS_ImportNomina_BAL, TypeSummary As String)
        ' Only the exact text "Resumen" asks for a summary; any other value, including an empty
        ' one, asks for details.
        Dim Details As Boolean = False
        If Not TypeSummary.Equals("Resumen") Then
            Details = True
        End If
        ImportBLL.GetSummaryDetails(CallBack, Details)
    End Sub

    ''' <summary>
    ''' Verifica el estatus de la bitacora
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub VerifyBitacora()
        Try
            ' Switches the buttons to the running state (Stop on, Start off) before any check.
            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "DisableControl", .BoolValue = True})
            If Not CallBack.CancellationPending Then
                ' The configuration is read again on every run, so changes made while the monitor
                ' is open apply from the next run.
                ConfigInvertINFO = ConfigInvertBAL.GetConfig
                ' For non-XML sources set to the current year and month, the first run goes ahead
                ' and marks MesActual; a later run finds ValidateMesActual set and is cancelled.
                If Not ConfigInvertINFO.Origin.Equals("XML") AndAlso ConfigInvertINFO.ProcessYear = Now.Year AndAlso ConfigInvertINFO.ProcessMonth = Now.Month Then
                    If Not ValidateMesActual Then
                        MesActual = True
                        ValidateMesActual = True
                    Else
                        CanceThread()
                    End If
                End If
                BitacoraINFO = New CLS_BitacoraImportacion_INFO
                ' Reads the log rows and selects the one for the configured origin and project;
                ' its values decide which period the run imports.
                Dim TablaBitacora As DataTable = BitacoraBAL.GetMonthsBitacora(ConfigInvertINFO.Origin, ConfigInvertINFO.IdProject)
                If Not TablaBitacora Is Nothing AndAlso TablaBitacora.Rows.Count > 0 Then
                    Dim FocuseDataRow As DataRow
                    FocuseDataRow = TablaBitacora.Select(String.Format("OrigenDato = '{0}' AND  IdProyecto = {1}", ConfigInvertINFO.Origin, ConfigInvertINFO.IdProject)).FirstOrDefault
                    ' An XML source with no matching log row starts a new row; with no year or
                    ' month set.
                    If FocuseDataRow Is Nothing AndAlso ConfigInvertINFO.Origin.Equals("XML") Then
                        'Se genera el registro
                        BitacoraINFO.Id = 0
                        BitacoraINFO.UsuarioLogin = gUsuario.Login
                        BitacoraINFO.Origen = ConfigInvertINFO.Origin
                        BitacoraINFO.Fecha = DateTime.Now
                        BitacoraINFO.Proceso = "Automatico"
                    Else
                        ' Copies the stored row, replacing DB nulls with 0 or empty text, and
                        ' stamps it with the current user, the automatic process and the current
                        ' time.
                        BitacoraINFO.Id = IIf(IsDBNull(FocuseDataRow("NUM_DOC")), 0, FocuseDataRow("NUM_DOC"))
                        BitacoraINFO.Idproyecto = IIf(IsDBNull(FocuseDataRow("IdProyecto")), "", FocuseDataRow("IdProyecto"))
                        BitacoraINFO.Anio = IIf(IsDBNull(FocuseDataRow("anio")), "", FocuseDataRow("anio"))
                        BitacoraINFO.Meses = IIf(IsDBNull(FocuseDataRow("Meses")), "", FocuseDataRow("Meses"))
                        BitacoraINFO.Estatus = IIf(IsDBNull(FocuseDataRow("Estatus")), "", FocuseDataRow("Estatus"))
                        BitacoraINFO.Origen = IIf(IsDBNull(FocuseDataRow("OrigenDato")), "", FocuseDataRow("OrigenDato"))
                        BitacoraINFO.DiaImportMesActual = IIf(IsDBNull(FocuseDataRow("DiasImportacion")), 0, FocuseDataRow("DiasImportacion"))
                        'Se actualiza el registro
                        BitacoraINFO.UsuarioLogin = gUsuario.Login
                        BitacoraINFO.Proceso = "Automatico"
                        BitacoraINFO.Fecha = Now
                        If ConfigInvertINFO.ProcessYear <> Now.Year AndAlso BitacoraINFO.Anio <> Now.Year Then
                            ValidateFecha = True
                        End If
                        ' A finished ("OK") or partly done ("En proceso") period moves on to the
                        ' next one; any other status keeps the same Id, so the run reuses that log
                        ' row.
                        If BitacoraINFO.Estatus.Equals("OK") OrElse BitacoraINFO.Estatus.Equals("En proceso") Then
                            Dim MesTemp As Integer = 0
                            If Not BitacoraINFO.Origen.Equals("XML") Then
                                ' If the configured year is earlier than the logged one, the
                                ' period goes back to the configured year and month (current year
                                ' and month 1 when they are empty or 0); otherwise the month
                                ' advances by one and the old month is kept in MesTemp.
                                If Not ValidateFecha AndAlso ConfigInvertINFO.ProcessYear < BitacoraINFO.Anio Then
                                    BitacoraINFO.Anio = If(Not String.IsNullOrEmpty(ConfigInvertINFO.ProcessYear), ConfigInvertINFO.ProcessYear, Now.Year)
                                    BitacoraINFO.Meses = If(Not String.IsNullOrEmpty(ConfigInvertINFO.ProcessMonth) AndAlso ConfigInvertINFO.ProcessMonth <> 0, ConfigInvertINFO.ProcessMonth, 1)
                                    ValidateFecha = True
                                Else
                                    MesTemp = BitacoraINFO.Meses
                                    'Se aumenta en un mes la importacion.
                                    BitacoraINFO.Meses = BitacoraINFO.Meses + 1
                                End If
                                'Obtiene cuantas horas faltan para que sea las 00:00:00
                                Dim Difference As TimeSpan
                                ' Negative time left until midnight; at 22:30 it is -1:30, Hours
                                ' is -1, so the interval below becomes 1 hour (3,600,000 ms); at
                                ' 10:15 Hours is -13, giving 13 hours.
                                Difference = Now.Subtract(Now.Date.AddDays(1))
                                'En caso de que el dia de hoy este en el mes y año actual
                                'y el ultimo día de importacion coincida con la fecha se proceda a cancelar
                                'el hilo para importar
                                If BitacoraINFO.Anio = Now.Year AndAlso MesTemp = Now.Month AndAlso BitacoraINFO.DiaImportMesActual > 0 AndAlso BitacoraINFO.DiaImportMesActual = Now.Day Then
                                    TimerProcess.Interval = Math.Max(1, Math.Abs(Difference.Hours)) * 60 * 60 * 1000
                                    CanceThread()
                                End If
                                'Si es importación terminada,actualizara el siguente mes a importar.
                                If BitacoraINFO.Meses > 12 Then
                                    BitacoraINFO.Meses = 1
                                    BitacoraINFO.Anio = BitacoraINFO.Anio + 1
                                End If
                            End If
                            ' Id 0 makes the run save a new log row; InitData keeps the Id
                            ' returned by Save.
                            BitacoraINFO.Id = 0
                        Else
                            'se actualiza la bitacora a en proceso
                            BitacoraINFO.Estatus = "1._Procesando XML"
                        End If
                    End If
                Else
                    'Se genera el registro
                    BitacoraINFO.Id = 0
                    ' No log rows at all: a new row is made, and non-XML sources start from the
                    ' configured year and month, using the current year and month 1 when those are
                    ' empty or 0.
                    BitacoraINFO.UsuarioLogin = gUsuario.Login
                    BitacoraINFO.Origen = ConfigInvertINFO.Origin
                    BitacoraINFO.Fecha = DateTime.Now
                    BitacoraINFO.Proceso = "Automatico"
                    If Not ConfigInvertINFO.Origin.Equals("XML") Then
                        BitacoraINFO.Idproyecto = ConfigInvertINFO.IdProject
                        BitacoraINFO.Anio = If(Not String.IsNullOrEmpty(ConfigInvertINFO.ProcessYear), ConfigInvertINFO.ProcessYear, Now.Year)
                        BitacoraINFO.Meses = If(Not String.IsNullOrEmpty(ConfigInvertINFO.ProcessMonth) AndAlso ConfigInvertINFO.ProcessMonth <> 0, ConfigInvertINFO.ProcessMonth, 1)
                        ValidateFecha = False
                    End If
                End If
            Else
                ' Cancellation already requested: the task is aborted without reading the
                ' configuration.
                CallBack.Abort()
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("VerifyBitacora:{0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Hilo en segundo plano
    ''' </summary>
    ''' <param name="CallBack"></param>
    ''' <remarks></remarks>
    Public Sub InitData(CallBack As CLS_BackgroundCallBack)
        ' Worker body run on the thread made by ProcessInit; each stage runs only while no
        ' cancellation is pending, and messages to the grid go through CallBack events.
        Try
            VerifyBitacora()
            If Not CallBack.CancellationPending Then
                Dim ImportNominaBLL As New CLS_ImportNomina_BAL
                Dim ConfigInvert As New CLS_InvertConfig_BAL
                Dim infoConfigInvert As CLS_InvertConfig_INFO = ConfigInvert.GetConfig
                ' Reset before the log row is saved so that CanceThread does not mark a row from
                ' an earlier run.
                EstatusBitacora = String.Empty
                IdBitacora = -1
                ' When the log period is the current month, today's day is stored as the last
                ' import day; VerifyBitacora compares it with today to wait until midnight.
                ' MesActual is cleared in the other branch so it only affects one run.
                If Not infoConfigInvert.Origin.Equals("XML") AndAlso Not MesActual AndAlso Now.Year <= BitacoraINFO.Anio AndAlso Now.Month = BitacoraINFO.Meses Then
                    BitacoraINFO.DiaImportMesActual = Now.Day
                Else
                    If BitacoraINFO.Anio = Now.Year AndAlso BitacoraINFO.Meses = Now.Month Then
                        BitacoraINFO.DiaImportMesActual = Now.Day
                    End If
                    MesActual = False
                End If
                'Se valida la carpeta en cuestión se le aplica un control para que no se exceda de subcarpetas para no problemas de desempeño.
                If infoConfigInvert.Origin.Equals("XML") Then
                    ' Only the top level of the input folder is listed. With no subfolders, an
                    ' empty folder cancels the run. With subfolders, only the first run on a given
                    ' folder proceeds; later runs on the same folder are cancelled, and a changed
                    ' folder clears the memory so the next run records it.
                    Dim DirectoriesItems As String() = Directory.GetDirectories(infoConfigInvert.InputPath)
                    'Si solo el directorio no contiene subdirectorios se obtendra validara los archivos.
                    If DirectoriesItems.Count = 0 Then
                        Dim FilesItems As String() = Directory.GetFiles(infoConfigInvert.InputPath)
                        If FilesItems.Length = 0 Then
                            CanceThread()
                        End If
                    Else
                        If String.IsNullOrEmpty(PathTemp) Then
                            PathTemp = infoConfigInvert.InputPath
                        Else
                            If PathTemp = infoConfigInvert.InputPath Then
                                CanceThread()
                            Else
                                PathTemp = String.Empty
                            End If
                        End If
                    End If
                End If
                ' When GetBitacoraCI is true the type is "CO"; otherwise "CI", and the XML tables
                ' are cleared first.
                If BitacoraBAL.GetBitacoraCI Then
                    BitacoraINFO.TipoImportacion = "CO"
                Else
                    BitacoraINFO.TipoImportacion = "CI"
                    ImportNominaBLL.LimpiarTablasXML()
                End If
                If Not infoConfigInvert.Origin.Equals("XML") Then
                    ' The log row is saved before the import begins so that progress, totals and
                    ' cancellation can be written to it by Id.
                    BitacoraINFO.Id = BitacoraBAL.Save(BitacoraINFO)
                    IdBitacora = BitacoraINFO.Id
                    CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "LOADBITACORA", .TableValue = BitacoraBAL.GetBitacoraALL})
                    Dim gMaestraBAL As New CLS_gMaestra_BAL
                    CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "UPDATEROW", .MssgGral = "Consultando Recibos."})
                    ' Non-XML sources load receipts for the planned year and month; XML sources
                    ' import files.
                    gMaestraBAL.InitGetReceipt(CallBack, BitacoraINFO.Anio, BitacoraINFO.Meses, False)
                Else
                    BitacoraINFO.Id = BitacoraBAL.Save(BitacoraINFO)
                    IdBitacora = BitacoraINFO.Id
                    CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "LOADBITACORA", .TableValue = BitacoraBAL.GetBitacoraALL})
                    CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "UPDATEROW", .MssgGral = "Consultando Recibos."})
                    ImportNominaBLL.ImportXMl(CallBack)
                End If
                ' Asks for summary or detail totals according to the configured summary type.
                TotalImport(ImportNominaBLL, infoConfigInvert.TypeSummary)
            Else
                CallBack.Abort()
            End If
            If Not CallBack.CancellationPending Then
                ' The unique receipt check always runs, but its grid message is shown only for
                ' "CO" runs.
                If BitacoraINFO.TipoImportacion <> "CI" Then CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "UPDATEROW", .MssgGral = "Validando Recibos Unico."})
                ImportNominaBAL.ValidaReciboUNICO()
                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "UPDATEROW", .MssgGral = "Finalizacion validación"})
            Else
                CallBack.Abort()
            End If
            If Not CallBack.CancellationPending Then
                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "UPDATEROW", .MssgGral = "Realizando la importación"})
                ' The stored procedure's first row must hold a Res column; "1" means success.
                Dim TableResult As DataTable = DataAccess.SqlHelper.GetTableFromStoredProcedure("usp_RPT_IMPORTNOMINAMAX", Nothing, CONFIG.SystemConnectionString, 9999)
                Dim ResultProcess As String = TableResult.Rows(0)("Res")
                If ResultProcess.Equals("1") Then
                    ' A successful run on the current month stays "En proceso" unless today is the
                    ' month's last day; DateSerial with day 0 of the next month gives that last
                    ' day, for example 28 for February in a non-leap year.
                    If BitacoraINFO.Anio = Now.Year AndAlso BitacoraINFO.Meses = Now.Month AndAlso BitacoraINFO.DiaImportMesActual <> DateSerial(Now.Year, Now.Month + 1, 0).Day Then
                        BitacoraINFO.Estatus = "En proceso"
                    Else
                        BitacoraINFO.Estatus = "OK"
                    End If
                Else
                    BitacoraINFO.Estatus = "ERROR"
                End If
                ' Recording the final status stops CanceThread from later marking this row as
                ' cancelled.
                EstatusBitacora = BitacoraINFO.Estatus
                BitacoraBAL.Save(BitacoraINFO)
                ImportNominaBAL.TruncateBooks()
                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "UPDATEROW", .MssgGral = BitacoraINFO.Estatus})
            Else
                CallBack.Abort()
            End If
        Catch ex As Exception
            ' A failure while a cancellation is pending shows "Proceso Finalizando" instead of the
            ' exception text.
            If CallBack.CancellationPending Then
                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = "Proceso Finalizando"})
            Else
                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "ERROR", .MssgError = ex.Message})
            End If
        End Try
    End Sub

    ''' <summary>
    '''Hilo en segundo plano para la importación de la plantilla.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ProcessInit()
        ' A new worker starts only when none exists or the previous one has ended, so timer ticks
        ' during a run do not start a second import.
        If IsNothing(CallBack.ThreadToRun) OrElse CallBack.ThreadToRun.IsAlive = False Then
            CallBack.RunMethod(New Thread(Sub() InitData(CallBack)))
            CallBack.ThreadToRun.Name = "ImportProcess"
            ' As a background thread it does not keep the application running after the window
            ' closes.
            CallBack.ThreadToRun.IsBackground = True
            CallBack.ThreadToRun.Priority = ThreadPriority.Normal
        End If
    End Sub

    ''' <summary>
    ''' Manda la instrucción de cancelar el hilo de la instrucción asignada
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CanceThread()
        ' Nothing happens when no worker was ever started. Clearing Processing stops the timer
        ' from relaunching the import.
        If Not CallBack.ThreadToRun Is Nothing Then
            CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "DisableControl", .BoolValue = False})
            Processing = False
            CallBack.CancelTask()
            'Se actualiza el estatus a Cancelado.
            ' Only a log row saved by this run that has not ended yet is marked.
            If IdBitacora <> -1 AndAlso String.IsNullOrEmpty(EstatusBitacora) Then
                BitacoraINFO.Id = IdBitacora
                BitacoraINFO.Estatus = "Proceso cancelado por el usuario"
                BitacoraBAL.Save(BitacoraINFO)
                ' Through the callback, so the grid is set on the screen's thread.
                CallBack.FireEvent(New CLS_BackgroundResponseInfo With {.StepCustom = "LOADBITACORA", .TableValue = BitacoraBAL.GetBitacoraALL})
            End If
        End If
    End Sub

    ''' <summary>
    ''' Actualiza el estatus del Trabajador.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateRows(Percentage As Double)
        Try
            ' Writes progress into the grid row for the current log entry (the first row for XML
            ' sources when none is found) and saves it to the log row by IdBitacora. For example,
            ' 45 of 180 items gives 25; with CountRows 0 the divisor is 1.
            Dim FilaSeleccionada As DataRow = GridViewImportAutomatic.GetDataRow(FocusedRowHandle)
            If FilaSeleccionada Is Nothing AndAlso BitacoraINFO.Origen.Equals("XML") Then
                FilaSeleccionada = GridViewImportAutomatic.GetDataRow(0)
            End If
            Dim Percentageprocess As Double = (100 * Percentage / Math.Max(1, CountRows))
            FilaSeleccionada.BeginEdit()
            FilaSeleccionada("Progreso") = Convert.ToInt32(Math.Round(Percentageprocess))
            FilaSeleccionada.EndEdit()
            BitacoraINFO.Id = IdBitacora
            BitacoraINFO.Progreso = Percentageprocess
            BitacoraBAL.Save(BitacoraINFO)
            GridViewImportAutomatic.RefreshData()
        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region "CallBack"
    ''' <summary>
    ''' Dispatches worker messages by StepCustom; grid and button changes from the worker are made
    ''' here.
    ''' </summary>
    Private Sub CallBack_GralCallBack(sender As Object, e As CLS_BackgroundResponse)
        Try
            Select Case e.Response.StepCustom
                Case "DisableControl"
                    ' True means a run started (Stop on, Start off); False means it stopped, so
                    ' the buttons reset and the task is aborted.
                    If e.Response.BoolValue Then
                        Me.BarButtonItemStop.Enabled = True
                        Me.BarButtonItemStart.Enabled = False
                    Else
                        Me.BarButtonItemStop.Enabled = False
                        Me.BarButtonItemStart.Enabled = True
                        CallBack.Abort()
                    End If
                Case "ERROR"
                    MessageBox.Show(String.Format("{0}", e.Response.MssgError))
                    Me.BarButtonItemStop.Enabled = False
                    Me.BarButtonItemStart.Enabled = True
                Case "LOADBITACORA"
                    Me.GridControlImportAutomatic.DataSource = e.Response.TableValue
                    Me.GridControlImportAutomatic.RefreshDataSource()
                Case "UPDATEROW"
                    ' Focuses the grid row of the current log entry and writes the message into
                    ' its Estatus cell.
                    Me.GridViewImportAutomatic.FocusedRowHandle = FocusedRowHandle()
                    Me.GridViewImportAutomatic.SetRowCellValue(FocusedRowHandle(), Me.GridViewImportAutomatic.Columns.ColumnByFieldName("Estatus"), e.Response.MssgGral)
                    Me.GridViewImportAutomatic.RefreshData()
                Case "LOADDATA"
                    ' The list holds the worker total at index 0 and the receipt total at index 1;
                    ' both are saved to the log row and shown in the grid.
                    If e.Response.DictionaryList.Count > 0 Then
                        BitacoraINFO.Id = IdBitacora
                        BitacoraINFO.TotalTrabajadores = CInt(e.Response.DictionaryList(0).Value)
                        BitacoraINFO.TotalComprobantes = CInt(e.Response.DictionaryList(1).Value)
                        BitacoraBAL.Save(BitacoraINFO)
                        Dim Focuse As Integer = FocusedRowHandle()
                        Me.GridViewImportAutomatic.SetRowCellValue(FocusedRowHandle(), Me.GridViewImportAutomatic.Columns.ColumnByFieldName("TotalTrabajadores"), e.Response.DictionaryList(0).Value)
                        Me.GridViewImportAutomatic.SetRowCellValue(FocusedRowHandle(), Me.GridViewImportAutomatic.Columns.ColumnByFieldName("TotalComprobantes"), e.Response.DictionaryList(1).Value)
                        Me.GridViewImportAutomatic.RefreshData()
                    End If
                Case "Init"
                    ' Must arrive before "Process" events, otherwise percentages are divided by 1.
                    CountRows = e.Response.IntValue
                Case "Process"
                    UpdateRows(e.Response.IntValue)
            End Select
        Catch ex As Exception
            Throw New Exception(String.Format("CallBack_GralCallBack:{0}", ex.Message))
        End Try
    End Sub
#End Region
#Region "Eventos"
    Private Sub xINC300010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' bEnableEvents guards the setup against running while it is already in progress.
        If bEnableEvents Then
            bEnableEvents = False
            Dim SinConfiguracion As Boolean = False
            Cursor = Cursors.WaitCursor
            SetProgramMessage("Obteniendo informacion inicial...")
            'Mostrar el nombre de esta ventana en la barra de desarrollo al pie de la ventana
            FormNameBarStaticItem.Caption = Name
            Try
                ConfigInvertBAL = New CLS_InvertConfig_BAL
                BitacoraBAL = New CLS_BitacoraImportacion_BAL
                ImportNominaBAL = New CLS_ImportNomina_BAL
                BitacoraINFO = New CLS_BitacoraImportacion_INFO
                ConfigInvertINFO = ConfigInvertBAL.GetConfig
                ' A missing configuration or one not set to automatic ends the load with an
                ' information message, and Finally closes the form.
                If ConfigInvertINFO Is Nothing Then
                    SinConfiguracion = True
                    Throw New Exception("Favor de agregar la configuración")
                End If
                If Not ConfigInvertINFO.ProcessAutomatic Then
                    SinConfiguracion = True
                    Throw New Exception("Favor de configurar el proceso en automático")
                End If
                CallBack = New CLS_BackgroundCallBack
                ' Worker messages reach the form only through this handler.
                AddHandler CallBack.GralCallBack, AddressOf CallBack_GralCallBack
                Me.GridControlImportAutomatic.DataSource = BitacoraBAL.GetBitacoraALL
                FormSize = Me.Size
            Catch ex As Exception
                If SinConfiguracion Then
                    MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show(String.Format("xINC300010_Load:{0}", ex.Message))
                End If
            Finally
                SetProgramMessage("")
                bEnableEvents = True
                Cursor = Cursors.Default
                If SinConfiguracion Then
                    Me.Close()
                End If
            End Try
        End If
    End Sub

    Private Sub BarButtonItemStart_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemStart.ItemClick
        Try
            ' Processing stays True after the run ends, so the timer keeps starting new runs until
            ' Stop is pressed.
            Processing = True
            ProcessInit()
        Catch ex As Exception
            MessageBox.Show(String.Format("BarButtonItemStart_ItemClick:{0}", ex.Message))
        End Try
    End Sub

    Private Sub BarButtonItemStop_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemStop.ItemClick
        Try
            ' Cancels the worker and, when this run's log row has no final status yet, marks it
            ' cancelled.
            CanceThread()
        Catch ex As Exception
            MessageBox.Show(String.Format("BarButtonItemStop_ItemClick:{0}", ex.Message))
        End Try
    End Sub

    Private Sub xINC300010_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            ' Every activation restores the window and hides the tray icon.
            ShowForm()
        Catch ex As Exception
            MessageBox.Show(String.Format("xINC300010_Activated:{0}", ex.Message))
        End Try
    End Sub

    Private Sub NotifyIconImport_DoubleClick(sender As Object, e As EventArgs) Handles NotifyIconImport.DoubleClick
        Try
            ShowForm()
        Catch ex As Exception
            MessageBox.Show(String.Format("NotifyIconImport_DoubleClick:{0}", ex.Message))
        End Try
    End Sub

    Private Sub xINC300010_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            ' Minimizing sends the window to the tray while the import keeps running.
            If Me.WindowState = FormWindowState.Minimized Then
                HideForm()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("xINC300010_Resize:{0}", ex.Message))
        End Try
    End Sub

    Private Sub TimerProcess_Tick(sender As Object, e As EventArgs) Handles TimerProcess.Tick
        ' The interval may have been changed by VerifyBitacora to wait until midnight.
        If Processing Then
            ProcessInit()
        End If
    End Sub

    Private Sub NotifyIconImport_MouseMove(sender As Object, e As MouseEventArgs) Handles NotifyIconImport.MouseMove
        ' Sets the tray tooltip text shown on hover.
        NotifyIconImport.Text = "Monitor Importación-@LORVAVEX"
    End Sub
#End Region

End Class
