' Windows form where the user picks a company and a year and sees the worker count, payroll total
' and ISR for that company's RFC. On load it creates the business-layer objects, attaches the
' background callback handler and fills the company list. Choosing a company refills the year list
' from that company's import years. The verify button finds the company's RFC and runs LoadData on
' a separate thread, which reports each stage through CallBack events. CallBack_GralCallBack uses
' the step name of each event to show or hide the splash and fill the text boxes. The other
' handlers use objects that only the Load handler creates, so Load must run first.
Imports System.Threading

Public Class xINC210010
    Dim ProfileUserBAL As GarreVel.BusinessLayer.CLS_ProfileUser_BAL
    Dim EmpresaBAL As GarreVel.BusinessLayer.CLS_DatosEmpresasBAL
    ''' <summary>
    ''' Set by the company selection handler and used there for its RFC. The verify button does its
    ''' own lookup instead.
    ''' </summary>
    Dim Empresa As GarreVel.EntityObjects.CLS_DatosEmpresasInfo
    Dim VisorNominaBLL As GarreVel.BusinessLayer.CLS_VISORSATNOMINA_BAL
    Dim CallBack As NASA.PROCNASA.BackgroundTask.CLS_BackgroundCallBack
    Dim Splash As NASA.PROCNASA.Controls.CTRL_LoadingSplash
    ''' <summary>
    ''' Each entry has the form "code - name", because later handlers read the company key back from
    ''' the text before the first hyphen.
    ''' </summary>
    Private Sub LoadEmpresas()
        Try
            Dim dt As DataTable = ProfileUserBAL.GetBusiness(NASA.PROCNASA.GLOBAL.gUsuario.Login)

            If dt.Rows.Count > 0 Then
                For Each dr As DataRow In dt.Rows
                    ComboBoxEditBusiness.Properties.Items.Add($"{dr!cve153} - {dr!txt204}")
                Next

                ' Selecting the first entry raises SelectedIndexChanged, which loads that
                ' company's years. With no rows nothing is selected, so the year list stays empty.
                ComboBoxEditBusiness.SelectedIndex = 0
            End If
        Catch ex As Exception
            MessageBox.Show($"{ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The three totals come from three separate queries and go back to
    ''' the handler as named entries.
    ''' </summary>
    Private Sub LoadData(RFC As String, Periodo As Integer)
        Try
            Me.CallBack.FireEvent(New NASA.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "INIT", .MssgGral = "Verificando", .MssgDet = "Consultando Datos"})

            Dim NumTrab As Integer = Me.VisorNominaBLL.GetNumTrab(RFC, Periodo)

            Dim TotalNomina As Decimal = Me.VisorNominaBLL.GetTotalNomina(RFC, Periodo)

            Dim ISR As Decimal = Me.VisorNominaBLL.GetISR(RFC, Periodo)

            Dim list As New List(Of DictionaryEntry)

            list.Add(New DictionaryEntry("ISR", ISR))
            list.Add(New DictionaryEntry("NOMINA", TotalNomina))
            ' These key strings must match the ones CallBack_GralCallBack compares against, or the
            ' text boxes stay unfilled.
            list.Add(New DictionaryEntry("NUMTRAB", NumTrab))

            Me.CallBack.FireEvent(New NASA.PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = "LOADDATA", .DictionaryList = list})
        Catch ex As Exception
            MessageBox.Show($"{ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub xINC210010_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.ProfileUserBAL = New GarreVel.BusinessLayer.CLS_ProfileUser_BAL
            Me.EmpresaBAL = New GarreVel.BusinessLayer.CLS_DatosEmpresasBAL
            Me.VisorNominaBLL = New GarreVel.BusinessLayer.CLS_VISORSATNOMINA_BAL
            Me.CallBack = New NASA.PROCNASA.BackgroundTask.CLS_BackgroundCallBack
            ' The handler is attached before any work can be started, so no INIT or LOADDATA event
            ' is missed.
            AddHandler Me.CallBack.GralCallBack, AddressOf Me.CallBack_GralCallBack
            Me.Splash = New NASA.PROCNASA.Controls.CTRL_LoadingSplash(Me, NASA.PROCNASA.Controls.CTRL_LoadingSplash.eLoadingType.Default, DevExpress.Utils.HorzAlignment.Default)

            Me.LoadEmpresas()

            ' This runs after LoadEmpresas, so the current year replaces the first import year
            ' picked by the selection handler.
            Me.ComboBoxEditYear.Text = CStr(Now.Year)
            Me.FormNameBarStaticItem.Caption = Me.Name
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub BarButtonItemVerificar_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemVerificar.ItemClick
        Dim Periodo As Integer = 0
        Dim Empresa As String = String.Empty
        Dim dEmpresa() As String
        Dim RFC As String = String.Empty
        Dim Bussines As String = String.Empty
        Try
            ' CInt throws when the text is not a number, such as the placeholder shown for a
            ' company with no import year; the message below shows it.
            Periodo = CInt(Me.ComboBoxEditYear.Text)
            Empresa = Me.ComboBoxEditBusiness.Text
            ' For example, "ABC - Company" splits into "ABC " and " Company", and the trim below
            ' gives the key "ABC".
            dEmpresa = Empresa.Split("-"c)
            Bussines = dEmpresa(0).Trim
            Dim EmpresaInfo As GarreVel.EntityObjects.CLS_DatosEmpresasInfo = Me.EmpresaBAL.GetEntity(Bussines)
            RFC = EmpresaInfo.RFC
            ' RFC and Periodo are read into locals before the thread starts, so the worker does
            ' not touch the form's controls.
            Me.CallBack.RunMethod(New Thread(Sub() Me.LoadData(RFC, Periodo)))
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Handles events by step name and ignores any name it does not know. An error is rethrown with
    ''' this method's name as a prefix.
    ''' </summary>
    Private Sub CallBack_GralCallBack(sender As Object, e As NASA.PROCNASA.BackgroundTask.CLS_BackgroundResponse)
        Try

            Select Case e.Response.StepCustom
                Case "ERROR"
                    MessageBox.Show($"{e.Response.MssgError}")
                    Me.Splash.Hide()

                Case "INIT"
                    bEnableEvents = False
                    Me.Splash.Show("Procesando", "Consultado Datos...")

                Case "LOADDATA"
                    Me.Splash.Hide()

                    ' Keys are compared as strings, so list order does not matter. Each value is
                    ' converted to text when assigned.
                    For Each item As DictionaryEntry In e.Response.DictionaryList
                        If item.Key = "NUMTRAB" Then
                            Me.TextEditNumTrab.Text = item.Value
                        End If
                        If item.Key = "NOMINA" Then
                            ' The payroll total goes into both total boxes.
                            Me.TextEditTotal1.Text = item.Value
                            Me.TextEditTotal.Text = item.Value
                        End If
                        If item.Key = "ISR" Then
                            Me.TextEditISR.Text = item.Value
                        End If
                    Next

                Case "FINISHED"
                    bEnableEvents = True
                    Me.Splash.Hide()
            End Select
        Catch ex As Exception
            Throw New Exception(String.Format("CallBack_GralCallBack:{0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the year list every time the company changes, using the RFC of the newly selected
    ''' company.
    ''' </summary>
    Private Sub ComboBoxEditBusiness_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEditBusiness.SelectedIndexChanged
        Try
            Dim Empresa As String = String.Empty
            Dim dEmpresa() As String
            Dim Bussines As String

            Empresa = Me.ComboBoxEditBusiness.Text
            dEmpresa = Empresa.Split("-"c)
            Bussines = dEmpresa(0).Trim
            Me.Empresa = Me.EmpresaBAL.GetEntity(Bussines)
            Dim rbll = New GarreVel.BusinessLayer.CLS_ReciboNomina_BAL
            Dim dtPeriodo As DataTable = rbll.GetYearImport(Me.Empresa.RFC)
            Me.ComboBoxEditYear.Properties.Items.Clear()

            If dtPeriodo.Rows.Count > 0 Then

                For Each dr As DataRow In dtPeriodo.Rows
                    Me.ComboBoxEditYear.Properties.Items.Add(dr("Anio"))
                Next
            Else
                ' The placeholder keeps the list from being empty, so selecting index 0 below is
                ' always valid.
                Me.ComboBoxEditYear.Properties.Items.Add("No existe año de importación")
            End If

            Me.ComboBoxEditYear.SelectedIndex = 0
        Catch ex As Exception
            MessageBox.Show($"ComboBoxEditBusiness_SelectedValueChanged:{ex.Message}", "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
