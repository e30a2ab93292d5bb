' Windows form that lists employee subsidy import data for a chosen business and year, exports the
' grid to Excel, and shows the XML of one checked receipt. On load it creates the business-layer
' objects, wires the background callback and splash, attaches a checkbox row selector to the grid
' and fills the business and year boxes. The query button resolves the business RFC and starts the
' import on a separate thread. That work reports back through CallBack_GralCallBack, which binds
' the grid and toggles the bEnableEvents flag. The export and XML buttons do nothing while that
' flag is off.
Imports NASA.PROCNASA.Controls
Imports NASA.PROCNASA.Interfaces
Imports NASA.CONSOFT.WinForms.Common

Imports GarreVel.EntityObjects
Imports GarreVel.BusinessLayer
Imports NASA.PROCNASA.BackgroundTask

Public Class xINC270010

    Private TempGridCheckMarksSelection As NASA.CONSOFT.WinForms.Common.GridCheckBoxRowSelector
    Private ProfileUserBAL As CLS_ProfileUser_BAL
    Private EmpresaBAL As CLS_DatosEmpresasBAL
    Private SubsidioEmpleadoBAL As CLS_EmpleadosSubsidio_BAL

    Private CallBack As CLS_BackgroundCallBack
    Private Splash As CTRL_LoadingSplash

    ''' <summary>
    ''' Dispatches on StepCustom. INIT clears the grid and turns bEnableEvents off so the export and
    ''' XML buttons are ignored during loading. LOADDATA binds the returned table. FINISHED briefly
    ''' shows the final message and turns the flag back on. Any other step value is ignored.
    ''' </summary>
    Private Sub CallBack_GralCallBack(sender As Object, e As CLS_BackgroundResponse)
        Try
            Select Case e.Response.StepCustom
                Case "ERROR"
                    MessageBox.Show($"{e.Response.MssgError}")
                    Splash.Hide()
                Case "INIT"
                    bEnableEvents = False
                    GridControlSubsidio.DataSource = Nothing
                    Splash.Show(e.Response.MssgGral, e.Response.MssgDet)
                Case "LOADDATA"
                    Splash.Hide()
                    GridControlSubsidio.DataSource = e.Response.TableValue
                Case "FINISHED"
                    Splash.Show(e.Response.MssgGral, e.Response.MssgDet)
                    bEnableEvents = True
                    Splash.Hide()
            End Select
        Catch ex As Exception
            ' The new exception carries only the prefixed message, not the original exception as
            ' its inner exception.
            Throw New Exception($"CallBack_GralCallBack:{ex.Message}")
        End Try

    End Sub

    Private Sub LoadBusiness()

        Try
            ' Each business the logged-in user has access to becomes an entry of the form "cve153
            ' - txt204". GetData later recovers the key from the text before the dash.
            Dim dtEmpresas = ProfileUserBAL.GetBusiness(NASA.PROCNASA.GLOBAL.gUsuario.Login)
            If dtEmpresas.Rows.Count > 0 Then
                For Each drv As DataRow In dtEmpresas.Rows
                    ComboBoxEditBusiness.Properties.Items.Add($"{drv("cve153")} - {drv("txt204")}")
                Next
                ' Selecting the first entry means a query can run without user input. If the table
                ' is empty, the combo stays blank.
                ComboBoxEditBusiness.SelectedIndex = 0
            End If
        Catch ex As Exception
            MessageBox.Show($"{ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub GetData()
        Try

            Dim Year As Integer
            Dim texto = String.Empty
            Dim listadoid() As String = {}
            Dim id = String.Empty

            ' The year text is converted implicitly to Integer. Non-numeric text throws and is
            ' reported by the handler below.
            Year = ComboBoxEditYear.Text
            texto = ComboBoxEditBusiness.Text
            ' For an entry such as "12 - Name", the split gives "12 " and " Name", and trimming
            ' the first part yields the id "12". Blank text yields an empty id.
            listadoid = texto.Split("-"c)
            id = listadoid(0).Trim
            Dim rfc = EmpresaBAL.GetEntity(id).RFC

            ' A fresh instance is created for each query, and the thread lambda below captures it.
            SubsidioEmpleadoBAL = New CLS_EmpleadosSubsidio_BAL

            ' This call only starts the work. The grid is filled later, when CallBack_GralCallBack
            ' receives LOADDATA.
            CallBack.RunMethod(New Threading.Thread(Sub() SubsidioEmpleadoBAL.GetImportSubsidio(CallBack, rfc, Year)))
        Catch ex As Exception
            MessageBox.Show($"GetData:{ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub xINC270010_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            FormNameBarStaticItem.Caption = Me.Name
            ProfileUserBAL = New CLS_ProfileUser_BAL
            EmpresaBAL = New CLS_DatosEmpresasBAL
            SubsidioEmpleadoBAL = New CLS_EmpleadosSubsidio_BAL
            CallBack = New CLS_BackgroundCallBack
            AddHandler CallBack.GralCallBack, AddressOf CallBack_GralCallBack
            Splash = New CTRL_LoadingSplash(Me, CTRL_LoadingSplash.eLoadingType.Custom)
            ' This selector adds checkbox selection to GridViewSubsidio. The XML button reads the
            ' checked rows from it.
            TempGridCheckMarksSelection = New NASA.CONSOFT.WinForms.Common.GridCheckBoxRowSelector(GridViewSubsidio)

            LoadBusiness()

            ' Defaults the year box to the current year.
            ComboBoxEditYear.Text = CStr(Now.Year)


        Catch ex As Exception
            MessageBox.Show($"xINC270010_Load:{ex.Message}")
        End Try
    End Sub

    Private Sub BarButtonItemConsultar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemConsultar.ItemClick
        GetData()
    End Sub

    Private Sub BarButtonItemExportarExcel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemExportarExcel.ItemClick
        ' Skips the click while a load or another button action is running.
        If Not bEnableEvents Then Exit Sub
        Try
            If bEnableEvents Then
                bEnableEvents = False
                Cursor = Cursors.WaitCursor
                ' With no rows, the user gets a message and no file is created.
                If GridViewSubsidio.RowCount > 0 Then
                    NASA.CONSOFT.WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(GridControlSubsidio)
                Else
                    MessageBox.Show("No hay registro para exportar", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If
        Catch ex As Exception
            MessageBox.Show($"BarButtonItemExportarExcel_ItemClick: {ex.Message}", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Runs on success and on failure, so the flag and cursor are always restored.
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BarButtonItemVerxml_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemVerxml.ItemClick
        If Not bEnableEvents Then Exit Sub
        Try
            If bEnableEvents Then
                bEnableEvents = False
                Cursor = Cursors.WaitCursor

                ' Requires exactly one checked row, and explicitly excludes the select-all state.
                If TempGridCheckMarksSelection IsNot Nothing AndAlso
                    TempGridCheckMarksSelection.SelectedCount = 1 AndAlso Not TempGridCheckMarksSelection.IsSelectedAll Then

                    Using Frm As New xINV100010

                        'Creamos un nuevo objeto de tipo DataTable
                        Dim dt As New DataTable()
                        'Agregamos las columnas a la Tabla
                        dt.Columns.Add("UUID")
                        dt.Columns.Add("XML")
                        'Obtenemos la "fila" vacia de la tabla
                        Dim dr As DataRow = dt.NewRow()
                        ' A two-column table is built with UUID and XML because that is the shape
                        ' this method passes to the viewer form.
                        Dim ReciboNominaBAL As New CLS_ReciboNomina_BAL
                        'Obtenemos nombre de la fila de la tabla
                        dr("UUID") = TempGridCheckMarksSelection.GetSelectedRow(0).Row("UUID")
                        ' The XML is fetched by the checked row's UUID. The second argument is
                        ' passed as 1.
                        dr("XML") = ReciboNominaBAL.GetXMLRecibo(CStr(TempGridCheckMarksSelection.GetSelectedRow(0).Row("UUID")), 1)
                        'Agregamos una fila a la tabla.
                        dt.Rows.Add(dr)
                        ' A row was just added, so the count is 1 at this point.
                        If dt.Rows.Count > 0 Then
                            Frm.Data = dt
                            ' The form is shown modally, and the Using block disposes it once the
                            ' dialog closes.
                            Frm.ShowDialog()
                        End If
                        dt.Dispose()


                    End Using

                Else
                    MessageBox.Show("Solo debe seleccionar un Xml para poder visualizarlo.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If
        Catch ex As Exception
            MessageBox.Show($"BarButtonItemVerxml_ItemClick: {ex.Message}", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
