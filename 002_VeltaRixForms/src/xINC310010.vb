' Loads the user's businesses into a combo box, takes a date range and a view mode, looks up the
' selected business's RFC and runs a report query on a background thread. Results come back
' through a callback event whose step codes drive the loading splash and the grid. The
' bEnableEvents flag guards the load and export handlers against re-entry. The Load handler must
' run first, since it creates the business objects, the callback and the splash, and reads the
' configuration that CheckTypeImport uses.
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports GarreVel.BusinessLayer
Imports GarreVel.EntityObjects
Imports NASA.CONSOFT.WinForms
Imports NASA.CONSOFT.WinForms.Common.Classes
Imports NASA.PROCNASA
Imports NASA.PROCNASA.BackgroundTask
Imports NASA.PROCNASA.Controls

Public Class xINC310010
#Region "Declaraciones"
    Private ProfileUserBAL As CLS_ProfileUser_BAL
    Private EmpresaBAL As CLS_DatosEmpresasBAL
    Private CallBack As CLS_BackgroundCallBack
    Private Splash As CTRL_LoadingSplash
    Dim ConfigBAL As New CLS_InvertConfig_BAL()
    Dim ConfigInfo As CLS_InvertConfig_INFO
#End Region

    ''' <summary>
    ''' StepCustom picks the action. INIT clears the grid and its columns so the next table's
    ''' columns are built fresh, LOADDATA binds the returned table, and FINISHED turns events back
    ''' on. Any exception is rethrown with the method name prepended.
    ''' </summary>
    Private Sub CallBack_GralCallBack(ByVal sender As Object, ByVal e As CLS_BackgroundResponse)
        Try
            Select Case e.Response.StepCustom
                Case "ERROR"
                    MessageBox.Show($"{e.Response.MssgError}")
                    Splash.Hide()
                Case "INIT"
                    ' Events stay off from INIT until FINISHED, so export does nothing while a
                    ' query is running.
                    bEnableEvents = False
                    GridControlReporte.DataSource = Nothing
                    GridViewReporte.Columns.Clear()
                    Splash.Show(e.Response.MssgGral, e.Response.MssgDet)
                Case "LOADDATA"
                    Splash.Hide()
                    GridControlReporte.DataSource = e.Response.TableValue
                Case "FINISHED"
                    Splash.Show(e.Response.MssgGral, e.Response.MssgDet)
                    bEnableEvents = True
                    Splash.Hide()
            End Select
        Catch ex As Exception
            Throw New Exception($"CallBack_GralCallBack:{ex.Message}")
        End Try
    End Sub

    Private Sub LoadBusiness()
        Try
            Dim dt As DataTable
            dt = ProfileUserBAL.GetBusiness([GLOBAL].gUsuario.Login)
            If dt.Rows.Count > 0 Then
                For Each Item As DataRow In dt.Rows
                    ' Each entry is built as "code - name", and GetData splits on the hyphen to
                    ' get the code back.
                    ComboBoxEditBusiness.Properties.Items.Add($"{Item("cve153")} - {Item("txt204")}")
                Next
                ' The first business is selected only when the user has at least one, so the combo
                ' can be left empty.
                ComboBoxEditBusiness.SelectedIndex = 0
            End If
        Catch ex As Exception
            MessageBox.Show($"{ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub GetData()
        Try
            ' The dates are converted from the editors' text, so text that is not a date ends in
            ' the catch below.
            Dim StartDate As Date = DateEditStart.Text
            Dim EndDate As Date = DateEditFin.Text
            Dim ViewBy As Integer = RadioGroupViewBy.SelectedIndex
            Dim StrBusiness As String = String.Empty
            Dim CodigosBusiness() As String
            Dim StrKeyBusiness As String = String.Empty
            'Nomnbre del Business
            StrBusiness = ComboBoxEditBusiness.Text
            'Rempla en todas las empresas y las separa
            CodigosBusiness = StrBusiness.Split("-"c)
            'Toma la primera que es el codigo
            StrKeyBusiness = CodigosBusiness(0).Trim
            'Obtiene Info de la empresa
            Dim EmpresasInfo As CLS_DatosEmpresasInfo
            EmpresasInfo = EmpresaBAL.GetEntity(StrKeyBusiness)
            Dim RFC As String = EmpresasInfo.RFC
            Dim ReporteNominaBAL As New CLS_ReporteNominaBAL()
            ' The query runs on a new thread started through CallBack, which reports progress back
            ' through CallBack_GralCallBack. It receives the RFC, both dates and the radio index.
            CallBack.RunMethod(New Threading.Thread(Sub() ReporteNominaBAL.GetCatalogoSatORCatalogoN(CallBack, RFC, StartDate, EndDate, ViewBy)))
        Catch ex As Exception
            MessageBox.Show($"GetData:{ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub xINC310010_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Events are turned off during setup and turned back on in Finally, even if setup fails.
        If bEnableEvents Then
            bEnableEvents = False
            Try
                ConfigInfo = ConfigBAL.GetConfig()
                Me.Cursor = Cursors.WaitCursor
                FormNameBarStaticItem.Caption = Me.Name
                ProfileUserBAL = New CLS_ProfileUser_BAL()
                EmpresaBAL = New CLS_DatosEmpresasBAL()
                CallBack = New CLS_BackgroundCallBack
                AddHandler CallBack.GralCallBack, AddressOf CallBack_GralCallBack
                Splash = New CTRL_LoadingSplash(Me)
                DateEditStart.EditValue = DateTime.Now
                ' Day 0 of the next month is the last day of the current one, so in March
                ' DateSerial(y, 4, 0) gives March 31. In December, month 13 rolls into January of
                ' the next year, and day 0 gives December 31.
                DateEditFin.EditValue = DateSerial(Now.Year, Now.Month + 1, 0)
                RadioGroupViewBy.SelectedIndex = 0
                LoadBusiness()
                ' Runs after the default index of 0 is set so it can override it. It also depends
                ' on ConfigInfo, which is read at the top of this block.
                CheckTypeImport()
            Catch ex As Exception
                MessageBox.Show($"ButtonEditIdProyect_ButtonClick: {ex.Message}")
            Finally
                SetProgramMessage("")
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Public Sub CheckTypeImport()
        ' For CATALOGOSAT the "Catalogo Nomina" option is disabled and index 1 is forced. First
        ' throws if no option has that description.
        If ConfigInfo.TypeImport.Equals("CATALOGOSAT") Then
            RadioGroupViewBy.Properties.Items.
                First(Function(x) x.Description = "Catalogo Nomina").
                Enabled = False
            RadioGroupViewBy.SelectedIndex = 1
        End If
    End Sub

    Private Sub BarButtonItemConsultar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemConsultar.ItemClick
        GetData()
    End Sub

    Private Sub BarButtonItemExportar_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemExportar.ItemClick
        If Not bEnableEvents Then Exit Sub
        Try
            If bEnableEvents Then
                ' The flag is turned off during the export to block a second click and turned back
                ' on in Finally.
                bEnableEvents = False
                Cursor = Cursors.WaitCursor
                ' An empty grid shows a message instead of creating a file.
                If GridViewReporte.RowCount > 0 Then
                    CLS_Excel.ExportAndOpenExcelFile(GridControlReporte)
                Else
                    MessageBox.Show("No hay registro para exportar", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show($"BarButtonItemExportar_ItemClick: {ex.Message}", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub
End Class
