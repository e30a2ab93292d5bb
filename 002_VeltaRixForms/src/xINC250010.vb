''' <summary>
''' A form where the user picks a company and an import year, loads a payroll import catalog through
''' a background callback into a grid, and exports the grid to Excel. Load builds the business
''' objects and the callback, then fills the company list. Selecting a company fills the year list.
''' The Verify button calls GetData, which starts the background work. The callback's step names
''' then drive the splash and the grid. The shared flag bEnableEvents is False from INIT until
''' FINISHED, and the export handlers ignore clicks while it is False.
''' </summary>
Public Class xINC250010
    Private ProfileUserBAL As GarreVel.BusinessLayer.CLS_ProfileUser_BAL
    Private EmpresaBAL As GarreVel.BusinessLayer.CLS_DatosEmpresasBAL
    Private CallBack As NASA.PROCNASA.BackgroundTask.CLS_BackgroundCallBack
    Private Splash As NASA.PROCNASA.Controls.CTRL_LoadingSplash


    ''' <summary>
    ''' Each response carries a step name. INIT clears the grid and blocks exports, LOADDATA binds
    ''' e.Response.Obj, and FINISHED unblocks exports. ERROR only hides the splash and leaves
    ''' bEnableEvents as it was, so after an INIT the exports stay blocked until a FINISHED arrives.
    ''' </summary>
    Private Sub CallBack_GralCallBack(ByVal sender As Object, ByVal e As NASA.PROCNASA.BackgroundTask.CLS_BackgroundResponse)
        Try
            Select Case e.Response.StepCustom
                Case "ERROR"
                    MessageBox.Show($"{e.Response.MssgError}")
                    Splash.Hide()
                Case "INIT"
                    bEnableEvents = False
                    GridControlNomina.DataSource = Nothing
                    Splash.Show(e.Response.MssgGral, e.Response.MssgDet)
                Case "LOADDATA"
                    Splash.Hide()
                    GridControlNomina.DataSource = e.Response.Obj
                Case "FINISHED"
                    Splash.Show(e.Response.MssgGral, e.Response.MssgDet)
                    bEnableEvents = True
                    Splash.Hide()
            End Select
        Catch ex As Exception
            ' Only the message is carried into the new exception, prefixed with the method name.
            Throw New Exception($"CallBack_GralCallBack:{ex.Message}")
        End Try
    End Sub

    Private Sub LoadBusiness()
        Dim dtEmpresas As DataTable
        Try
            ' Rows come per user login, and each row is shown as "cve153 - txt204". The text
            ' before the first hyphen is the key that later handlers split back out, so "ABC1 -
            ' Foo" gives "ABC1 " and, after Trim, "ABC1".
            dtEmpresas = ProfileUserBAL.GetBusiness(NASA.PROCNASA.GLOBAL.gUsuario.Login)
            If dtEmpresas.Rows.Count > 0 Then
                For Each dr As DataRow In dtEmpresas.Rows
                    ComboBoxEditBusiness.Properties.Items.Add($"{dr("cve153")} - {dr("txt204")}")
                Next
                ' Setting SelectedIndex raises SelectedValueChanged, which fills the year list.
                ' With no companies this is skipped and the year list stays empty.
                ComboBoxEditBusiness.SelectedIndex = 0
            End If
        Catch ex As Exception
            MessageBox.Show($"{ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub GetData()
        Try
            Dim Year As Integer
            Dim Business As String = String.Empty
            Dim Business2() As String
            Dim RFC As String = String.Empty
            Dim EmpresaInfo As GarreVel.EntityObjects.CLS_DatosEmpresasInfo
            Dim ReporteNominaBAL As GarreVel.BusinessLayer.CLS_ReporteNominaBAL

            ' CInt throws if the year text is not numeric, for example the placeholder added when
            ' a company has no import years. The Catch below shows that error as a message.
            Year = CInt(ComboBoxEditProcessYear.Text)
            Business = ComboBoxEditBusiness.Text
            'Obtenes Id Empresa
            Business2 = Business.Split("-")
            RFC = Business2(0).Trim
            EmpresaInfo = EmpresaBAL.GetEntity(RFC)
            ' The RFC stored on the entity replaces the parsed text, so the background call
            ' receives the company's recorded value.
            RFC = EmpresaInfo.RFC

            ReporteNominaBAL = New GarreVel.BusinessLayer.CLS_ReporteNominaBAL
            ' The lambda captures RFC and Year, and the thread is handed to CallBack.RunMethod.
            ' Results come back only through CallBack_GralCallBack steps, not from this method.
            CallBack.RunMethod(New System.Threading.Thread(Sub() ReporteNominaBAL.GetImportCatalog(CallBack, RFC, Year)))

        Catch ex As Exception
            MessageBox.Show($"GetData:{ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub xINC250010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            'Definición  de la variable a cador de texto  a ocupar
            FormNameBarStaticItem.Caption = Name

            ProfileUserBAL = New GarreVel.BusinessLayer.CLS_ProfileUser_BAL
            EmpresaBAL = New GarreVel.BusinessLayer.CLS_DatosEmpresasBAL
            CallBack = New NASA.PROCNASA.BackgroundTask.CLS_BackgroundCallBack
            AddHandler CallBack.GralCallBack, AddressOf CallBack_GralCallBack
            'Splash de carga
            Splash = New NASA.PROCNASA.Controls.CTRL_LoadingSplash(Me, NASA.PROCNASA.Controls.CTRL_LoadingSplash.eLoadingType.AutoLoading, DevExpress.Utils.HorzAlignment.Default)
            ' EmpresaBAL must already exist here, because LoadBusiness selects the first company
            ' and that handler looks it up.
            LoadBusiness()
        Catch ex As Exception
            MessageBox.Show($"xINC250010_Load:{ex.Message}")
        End Try
    End Sub

    Private Sub BarButtonItemVerify_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemVerify.ItemClick
        GetData()
    End Sub

    Private Sub BarButtonItemExportExcel_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemExportExcel.ItemClick
        ' The early exit skips clicks while data is loading or another export is running. The flag
        ' is set False for the duration and restored in Finally.
        If Not bEnableEvents Then Exit Sub
        Try
            If bEnableEvents Then
                bEnableEvents = False
                Cursor = Cursors.WaitCursor
                ' RowCount is checked on the view, so an empty or unbound grid shows a message
                ' instead of exporting.
                If GridViewNomina.RowCount > 0 Then
                    NASA.CONSOFT.WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(GridControlNomina)
                Else
                    MessageBox.Show("No hay registro para exportar", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show($"BarButtonItemExportExcel_ItemClick: {ex.Message}", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Finally restores the flag and the cursor even when the export throws.
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BarButtonItemExportExcelDetail_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemExportExcelDetail.ItemClick
        If Not bEnableEvents Then Exit Sub
        Try
            If bEnableEvents Then
                bEnableEvents = False
                Cursor = Cursors.WaitCursor
                If GridViewNomina.RowCount > 0 Then
                    ' Same flow as the plain export, but the master view and the detail view are
                    ' also passed.
                    NASA.CONSOFT.WinForms.Common.Classes.CLS_Excel.ExportAndOpenExcelFile(GridControlNomina, GridViewNomina, GridViewDetalleNomina)
                Else
                    MessageBox.Show("No hay registro para exportar", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show($"BarButtonItemExportExcelDetail_ItemClick: {ex.Message}", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ComboBoxEditBusiness_SelectedValueChanged(sender As Object, e As EventArgs) Handles ComboBoxEditBusiness.SelectedValueChanged
        Try
            Dim EmpresaInfo As GarreVel.EntityObjects.CLS_DatosEmpresasInfo
            Dim Business As String = String.Empty
            Dim Business2() As String
            Dim RFC As String = String.Empty
            Dim ReciboNomina_BAL As GarreVel.BusinessLayer.CLS_ReciboNomina_BAL
            Dim DTanio As DataTable

            Business = ComboBoxEditBusiness.Text
            Business2 = Business.Split("-")
            RFC = Business2(0).Trim
            EmpresaInfo = EmpresaBAL.GetEntity(RFC)
            ReciboNomina_BAL = New GarreVel.BusinessLayer.CLS_ReciboNomina_BAL
            DTanio = ReciboNomina_BAL.GetYearImport(EmpresaInfo.RFC)
            ' The list is cleared first so that years from the previously selected company do not
            ' stay in it.
            ComboBoxEditProcessYear.Properties.Items.Clear()

            If DTanio.Rows.Count > 0 Then

                For Each dr As DataRow In DTanio.Rows
                    ComboBoxEditProcessYear.Properties.Items.Add(dr("Anio"))
                Next
            Else
                ' The placeholder keeps index 0 valid for the next line.
                ComboBoxEditProcessYear.Properties.Items.Add("No existe año de importación")
            End If
            ' At least one item always exists here, so selecting index 0 cannot go out of range.
            ComboBoxEditProcessYear.SelectedIndex = 0
        Catch ex As Exception
            MessageBox.Show($"ComboBoxEditBusiness_SelectedValueChanged:{ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
