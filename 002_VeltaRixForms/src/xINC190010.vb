' Lets the user pick a company and one of its imported years, then runs a payroll detail load for
' that company's RFC and year on a background thread. On load the form builds its business objects
' and callback, and fills the company combo from the logged-in user's profile. Selecting a company
' refills the year combo with that company's imported years. The click handler resolves the
' company from the combo text and hands the RFC and year to a worker, which reports back through
' CallBack. The INIT, FIN and ERROR steps of those reports drive the loading splash and the
' closing message.
Imports System.Threading
Imports NASA.CONSOFT.WinForms
Imports NASA.PROCNASA.BackgroundTask
Imports NASA.PROCNASA.Controls
Imports GarreVel
Imports GarreVel.BusinessLayer
Imports GarreVel.EntityObjects
Imports NASA.PROCNASA


Public Class xINC190010
    Inherits eBookGeneralRibbonForm
    'OBJETOS DE NEGOCIO
    Dim ProfileUserBAL As CLS_ProfileUser_BAL
    Dim EmpresaBAL As CLS_DatosEmpresasBAL
    'VARIABLES
    Dim CallBack As CLS_BackgroundCallBack
    Dim Splash As CTRL_LoadingSplash
    ''' <summary>
    ''' Set on each company selection; the click handler declares its own local of the same name and
    ''' fetches the entity again instead of reading this field.
    ''' </summary>
    Dim Empresa As CLS_DatosEmpresasInfo


#Region "Cargas"
    'CARGA EMPRESAS
    Private Sub LoadEmpresas()

        Try
            ' Each company item reads "key - name", and both handlers take the key as the text
            ' before the first hyphen, e.g. "A01 - Norte" gives "A01".
            Dim dtEmpresas As DataTable = ProfileUserBAL.GetBusiness([GLOBAL].gUsuario.Login)
            If dtEmpresas.Rows.Count > 0 Then

                For Each drEmpresa As DataRow In dtEmpresas.Rows
                    ComboBoxEditBusiness.Properties.Items.Add(String.Format("{0} - {1}", drEmpresa!cve153, drEmpresa!txt204))
                Next

                ' Only reached when the user has at least one company; with none the combo stays
                ' empty and no year list is built.
                ComboBoxEditBusiness.SelectedIndex = 0
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("{0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

#Region "Eventos Controles"

    'Load
    Private Sub xINC190010_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            CallBack = New CLS_BackgroundCallBack
            AddHandler CallBack.GralCallBack, AddressOf CallBack_GralCallBack
            ' The splash and callback are created before any click can start a run, since the
            ' callback handler shows and hides this splash.
            Splash = New CTRL_LoadingSplash(Me, CTRL_LoadingSplash.eLoadingType.Simple, DevExpress.Utils.HorzAlignment.Default)

            ProfileUserBAL = New CLS_ProfileUser_BAL
            EmpresaBAL = New CLS_DatosEmpresasBAL

            ' Defaults to the year before the current one, set before the company load so a
            ' company selection can replace it with that company's own years.
            ComboBoxEditYear.EditValue = Now.Year - 1
            LoadEmpresas()
            FormNameBarStaticItem.Caption = Me.Name

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        Try
            Dim FY As String
            Dim IDEmpresa As String = String.Empty
            FY = ComboBoxEditYear.Text
            IDEmpresa = ComboBoxEditBusiness.Text
            Dim cve153 As String = IDEmpresa.Split("-")(0).Trim
            Dim ConceptosVSBAL As New CLS_VISORSATNOMINA_BAL
            Dim Empresa As CLS_DatosEmpresasInfo = EmpresaBAL.GetEntity(cve153)

            ' The lambda captures this click's company and year, so the run keeps them even if the
            ' combos change while it works. Progress comes back only through CallBack events. Both
            ' are read here, so a missing company or the placeholder year of a company with no
            ' imports is shown below instead of failing on the worker thread.
            Dim RFC As String = Empresa.RFC
            Dim Anio As Integer = CInt(FY)
            CallBack.RunMethod(New Thread(Sub() ConceptosVSBAL.LoadDetalleVisorNomina(CallBack, RFC, Anio)))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


    End Sub
    Private Sub CallBack_GralCallBack(sender As Object, e As CLS_BackgroundResponse)
        Try
            ' Step names other than INIT, FIN and ERROR are ignored; FIN and ERROR both hide the
            ' splash only after their message box is dismissed.
            Select Case e.Response.StepCustom
                Case "INIT"
                    Splash.Show(e.Response.MssgGral, e.Response.MssgDet)
                    Exit Select
                Case "FIN"
                    MessageBox.Show("Información terminada", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Splash.Hide()
                    Exit Select
                Case "ERROR"
                    MessageBox.Show(String.Format("{0}", e.Response.MssgError), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Splash.Hide()
                    Exit Select
            End Select
        Catch ex As Exception
            ' Failures are rethrown with the handler name prefixed rather than shown, so they
            ' reach whatever raised the event.
            Throw New Exception(String.Format("CallBack_GralCallBack:{0}", ex.Message))
        End Try
    End Sub
    Private Sub ComboBoxEditBusiness_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEditBusiness.SelectedIndexChanged
        Try
            Dim IDEmpresa As String = String.Empty

            IDEmpresa = ComboBoxEditBusiness.Text
            Dim cve153 As String = IDEmpresa.Split("-")(0).Trim
            Empresa = EmpresaBAL.GetEntity(cve153)
            Dim ReciboNomina As New CLS_ReciboNomina_BAL

            Dim dtAnios As DataTable = ReciboNomina.GetYearImport(Empresa.RFC)

            ' The list is cleared first so years of the previously selected company do not linger.
            ComboBoxEditYear.Properties.Items.Clear()
            If dtAnios.Rows.Count > 0 Then
                For Each drS As DataRow In dtAnios.Rows
                    ComboBoxEditYear.Properties.Items.Add(drS!Anio)
                Next
            Else
                ComboBoxEditYear.Properties.Items.Add("No existe año de importación")
            End If

            ' Index 0 is either the first imported year or the placeholder text, so the year combo
            ' always has a selection after a company change.
            ComboBoxEditYear.SelectedIndex = 0
        Catch ex As Exception
            MessageBox.Show(String.Format("ComboBoxEditBusiness_SelectedValueChanged:{0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
