' Lets the user view and save one import configuration record, which is loaded through
' CLS_InvertConfig_BAL on open and written back by the Save button. The Load handler fills the
' year list, copies the record into the controls in LoadConfig, and then applies
' EnableCtlAutomatic. From then on, event handlers enable or disable controls according to the
' origin (XML or another value), the automatic-processing check and the move check. Valida is
' called on save and when path or project fields lose focus. For XML it checks that the folders
' exist; for any other origin it checks the origin against the chosen project's satellites.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports NASA.CONSOFT.WinForms
Imports GarreVel.EntityObjects
Imports GarreVel.BusinessLayer
Imports System.IO
Imports System.Text

Public Class xINC100010
    ''' <summary>
    ''' The single configuration record edited by this form. Its Id stays 0 until the first save,
    ''' and Save uses that to choose between applying defaults and keeping stored values.
    ''' </summary>
    Dim InvertConfigInfo As CLS_InvertConfig_INFO
    Dim InvertConfigBAL As CLS_InvertConfig_BAL
    ''' <summary>
    ''' Default folder for the comprobante path, under the application's startup folder. It is
    ''' created on demand when automatic processing is switched on.
    ''' </summary>
    Dim PathFile As String
    Private Sub xINC100010_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            FormNameBarStaticItem.Caption = Me.Name

            InvertConfigBAL = New CLS_InvertConfig_BAL()
            ' GetConfig may return Nothing. A fresh object is then used so later members can
            ' dereference it, and LoadConfig fills controls from it only when its Origin is
            ' non-empty.
            InvertConfigInfo = InvertConfigBAL.GetConfig()

            If InvertConfigInfo Is Nothing Then
                InvertConfigInfo = New CLS_InvertConfig_INFO()
            End If
            PathFile = Application.StartupPath & "\IMPORTEDDATA"
            ' The years must be in the list before LoadConfig assigns ComboBoxEditYear.EditValue.
            ListYear()

            LoadConfig()
            ' LoadConfig's first-run branch does not call EnableCtlAutomatic, so this call sets
            ' the automatic-only controls in that case too.
            EnableCtlAutomatic()

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("xINC100010_Load:{0}", ex.Message))
        End Try
    End Sub

    Private Sub ComboBoxEditOrigin_SelectedValueChanged(sender As Object, e As EventArgs) Handles ComboBoxEditOrigin.SelectedValueChanged
        Try
            Dim Control As ComboBoxEdit = DirectCast(sender, ComboBoxEdit)
            Dim vOrigen As String = Control.Text
            ' LoadConfig disables the automatic check on first run; choosing any origin makes it
            ' available again.
            CheckEditProcessAutomatic.Enabled = True
            ' The comparison is exact and case-sensitive, as in LoadConfig and EnableCtlAutomatic,
            ' while Valida upper-cases the origin first.
            If vOrigen.Equals("XML") Then
                ButtonEditIdProyect.Enabled = False
                ButtonEditIn.Enabled = True
                ButtonEditOut.Enabled = True
                CheckEditMove.Enabled = True
                CheckEditMove.Checked = True
                ' With XML and automatic processing, month and year are locked and moving files is
                ' forced on.
                If CheckEditProcessAutomatic.Checked Then
                    RadioGroupMonth.Enabled = False
                    ComboBoxEditYear.Enabled = False
                    CheckEditMove.Enabled = False
                    CheckEditMove.Checked = True
                End If
            Else
                ' For non-XML origins the move check ends up unchecked and disabled whatever this
                ' block set. Unchecking it also disables the output folder through
                ' CheckEditMove_CheckedChanged.
                If CheckEditProcessAutomatic.Checked Then
                    RadioGroupMonth.Enabled = True
                    ComboBoxEditYear.Enabled = True
                    CheckEditMove.Checked = True
                End If
                ButtonEditIdProyect.Enabled = True
                ButtonEditIn.Enabled = False
                CheckEditMove.Enabled = False
                ButtonEditOut.Enabled = False
                CheckEditMove.Checked = False
                CheckEditMove.Enabled = False

            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("ComboBoxEditOrigin_SelectedValueChanged:{0}", ex.Message))
        End Try

    End Sub

    Private Sub ButtonEditIn_ButtonClick(sender As Object, e As Controls.ButtonPressedEventArgs) Handles ButtonEditIn.ButtonClick
        Try
            Dim control As ButtonEdit = DirectCast(sender, ButtonEdit)
            Dim dialog As New FolderBrowserDialog
            If dialog.ShowDialog() = DialogResult.OK Then
                control.Text = dialog.SelectedPath
            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("ButtonEditIn_ButtonClick:{0}", ex.Message))
        End Try
    End Sub


    Private Sub ButtonEditOut_ButtonClick(sender As Object, e As Controls.ButtonPressedEventArgs) Handles ButtonEditOut.ButtonClick
        Try
            Dim control As ButtonEdit = DirectCast(sender, ButtonEdit)
            Dim dialog As New FolderBrowserDialog
            If dialog.ShowDialog() = DialogResult.OK Then
                control.Text = dialog.SelectedPath
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("ButtonEditOut_ButtonClick:{0}", ex.Message))
        End Try

    End Sub

    Private Sub ButtonEditPathComprobante_ButtonClick(sender As Object, e As Controls.ButtonPressedEventArgs) Handles ButtonEditPathComprobante.ButtonClick
        Try
            Dim control As ButtonEdit = DirectCast(sender, ButtonEdit)
            Dim dialog As New FolderBrowserDialog
            If dialog.ShowDialog() = DialogResult.OK Then
                control.Text = dialog.SelectedPath
            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("ButtonEditPathComprobante_ButtonClick:{0}", ex.Message))

        End Try
    End Sub

    ''' <summary>
    ''' The output folder is only editable while files are to be moved.
    ''' </summary>
    Private Sub CheckEditMove_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEditMove.CheckedChanged
        Try
            Dim control As CheckEdit = DirectCast(sender, CheckEdit)
            If Not control.Checked Then
                ButtonEditOut.Enabled = False
            Else
                ButtonEditOut.Enabled = True
            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("ButtonEditOut_ButtonClick:{0}", ex.Message))

        End Try
    End Sub

    Private Sub CheckEditProcessAutomatic_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEditProcessAutomatic.CheckedChanged
        Try
            Dim control As CheckEdit = DirectCast(sender, CheckEdit)
            ' Turning automatic off disables every automatic-only field and unlocks the move
            ' check.
            If Not control.Checked Then
                ButtonEditPathComprobante.Enabled = False
                RadioGroupMonth.Enabled = False
                ComboBoxEditYear.Enabled = False
                RadioGroupTypeSummary.Enabled = False
                CheckEditMove.Enabled = True
            Else
                ' For XML, month and year are left as they were here, and moving is forced on and
                ' locked.
                If Not ComboBoxEditOrigin.Text.Equals("XML") Then
                    RadioGroupMonth.Enabled = True
                    ComboBoxEditYear.Enabled = True
                Else
                    CheckEditMove.Checked = True
                    CheckEditMove.Enabled = False
                End If
                ' Ensures the default comprobante folder exists, because Valida rejects a
                ' comprobante path that is not an existing directory.
                If Not Directory.Exists(PathFile) Then
                    Directory.CreateDirectory(PathFile)
                End If
                ButtonEditPathComprobante.Enabled = True
                RadioGroupTypeSummary.Enabled = True
            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("CheckEditProcessAutomatic_CheckedChanged:{0}", ex.Message))

        End Try
    End Sub

    Private Sub BarButtonItemSave_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemSave.ItemClick
        Try


            ' Valida reports failures in its own message box and returns False, so nothing is
            ' saved in that case.
            If Me.Valida(ComboBoxEditOrigin.Text) Then
                InvertConfigInfo.ProcessAutomatic = CheckEditProcessAutomatic.Checked
                If CheckEditProcessAutomatic.Checked Then
                    ' Index 0 stores month 0 and any other index stores the current month. For
                    ' example, index 1 chosen while Now.Month is 3 stores 3.
                    InvertConfigInfo.ProcessMonth = If(RadioGroupMonth.SelectedIndex = 0, 0, Now.Month)
                    ' Both branches give the selected year through implicit conversion of the
                    ' text. With 2021 selected, Now.Year - (Now.Year - 2021) is 2021.
                    InvertConfigInfo.ProcessYear = If(ComboBoxEditYear.Text = Now.Year, ComboBoxEditYear.Text, Now.Year - (Now.Year - ComboBoxEditYear.Text))
                    InvertConfigInfo.ComprobantePath = ButtonEditPathComprobante.Text
                    InvertConfigInfo.ProcessAutomatic = CheckEditProcessAutomatic.Checked
                    ' Stored upper-cased, for example "Resumen" becomes "RESUMEN". LoadConfig maps
                    ' "RESUMEN" back to index 0 and anything else to index 1.
                    InvertConfigInfo.TypeSummary = RadioGroupTypeSummary.Properties.Items(Me.RadioGroupTypeSummary.SelectedIndex).Description.Trim.ToUpper
                Else
                    ' Defaults are applied only to a record that was never saved. A saved record
                    ' keeps its earlier automatic-processing fields when automatic is off.
                    If InvertConfigInfo.Id = 0 Then
                        InvertConfigInfo.ComprobantePath = ""
                        InvertConfigInfo.TypeSummary = ""
                        InvertConfigInfo.ProcessYear = Now.Year

                    End If

                End If
                ' Must run before the With block, because MoveFile is read from CheckEditMove
                ' there.
                If Not ComboBoxEditOrigin.Text.Equals("XML") Then
                    ' By this point Valida has already converted this text with Convert.ToInt32
                    ' for non-XML origins, so it holds a number.
                    InvertConfigInfo.IdProject = ButtonEditIdProyect.Text
                    CheckEditMove.Checked = False
                End If
                With InvertConfigInfo

                    .Origin = ComboBoxEditOrigin.Text
                    ' Spaces are removed and the text upper-cased. LoadConfig treats "DETALLE" (or
                    ' an empty value) as index 0 and anything else as index 1.
                    .TypeImport = RadioGroupTypeImport.Properties.Items(Me.RadioGroupTypeImport.SelectedIndex).Description.Replace(" ", "").ToUpper
                    .MoveFile = CheckEditMove.Checked
                    .InputPath = Me.ButtonEditIn.Text
                    .OutputPath = Me.ButtonEditOut.Text
                    ' The ButtonEditIdZalbeno value is stored for every origin, unlike IdProject.
                    .IdProyectoZalbeno = ButtonEditIdZalbeno.Text
                End With

                ' The returned Id is kept, so a later save from this form takes the saved-record
                ' branch (Id <> 0) above.
                InvertConfigInfo.Id = InvertConfigBAL.Save(InvertConfigInfo)

                System.Windows.Forms.MessageBox.Show("Registro con éxito", "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("ButtonEditIn_ButtonClick:{0}", ex.Message))

        End Try

    End Sub

    Sub LoadConfig()
        Try

            ' A non-empty Origin marks a record that was saved before; otherwise the else branch
            ' applies first-run defaults.
            If Not String.IsNullOrEmpty(InvertConfigInfo.Origin) Then
                'Valor de origen
                ComboBoxEditOrigin.SelectedText = InvertConfigInfo.Origin

                'Valor de importación de detalle o catlogos
                RadioGroupTypeImport.SelectedIndex = If(String.IsNullOrEmpty(InvertConfigInfo.TypeImport), 0, If(InvertConfigInfo.TypeImport.Trim.ToUpper = "DETALLE", 0, 1))
                'Valor de año a porcesar
                ComboBoxEditYear.EditValue = InvertConfigInfo.ProcessYear
                'Valor de tipo de resumen
                RadioGroupTypeSummary.SelectedIndex = If(String.IsNullOrEmpty(InvertConfigInfo.TypeSummary), 0, If(InvertConfigInfo.TypeSummary.Trim.ToUpper = "RESUMEN", 0, 1))
                ' An empty stored path falls back to the default IMPORTEDDATA folder.
                ButtonEditPathComprobante.Text = If(String.IsNullOrEmpty(InvertConfigInfo.ComprobantePath), PathFile, InvertConfigInfo.ComprobantePath)
                ' Setting Checked raises CheckEditProcessAutomatic_CheckedChanged. That handler
                ' can create the PathFile folder and toggle controls before the rest of this
                ' method runs.
                CheckEditProcessAutomatic.Checked = InvertConfigInfo.ProcessAutomatic
                ButtonEditIdZalbeno.Text = InvertConfigInfo.IdProyectoZalbeno
                ' The project field is filled only for a positive id; otherwise it keeps its
                ' current text.
                If InvertConfigInfo.IdProject > 0 Then
                    ButtonEditIdProyect.Text = If(String.IsNullOrEmpty(InvertConfigInfo.IdProject), "Ingrese un proyecto", InvertConfigInfo.IdProject)
                End If
                ButtonEditIn.Text = InvertConfigInfo.InputPath
                ButtonEditOut.Text = InvertConfigInfo.OutputPath
                ' For non-XML origins the project picker is used and the folder fields are locked.
                If InvertConfigInfo.Origin.Equals("XML") Then
                    ButtonEditIdProyect.Enabled = False
                    ButtonEditIn.Enabled = True
                    ButtonEditOut.Enabled = True
                    CheckEditMove.Enabled = True
                Else
                    ButtonEditIdProyect.Enabled = True
                    ButtonEditIn.Enabled = False
                    ButtonEditOut.Enabled = False
                    CheckEditMove.Enabled = False
                End If
                ' This runs after the origin branch, so the stored MoveFile value finally decides
                ' whether the output folder is editable.
                ButtonEditOut.Enabled = InvertConfigInfo.MoveFile

                ' Re-applied because the origin and automatic values were just changed in code.
                EnableCtlAutomatic()

            Else
                ' The placeholder project text is recognised by Valida as no project.
                ButtonEditIdProyect.Text = "Debe de ingresa un proyecto"
                RadioGroupTypeImport.SelectedIndex = 0
                CheckEditMove.Checked = True
                CheckEditProcessAutomatic.Checked = False
                CheckEditProcessAutomatic.Enabled = False
                ' Index 1 is the month option that ComboBoxEditYear_SelectedIndexChanged ties to
                ' the current month.
                RadioGroupMonth.SelectedIndex = 1
                ComboBoxEditYear.EditValue = Now.Year
                ButtonEditPathComprobante.Text = PathFile

            End If


        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("LoadConfig:{0}", ex.Message))

        End Try

    End Sub

    ''' <summary>
    ''' Sets which automatic-processing controls are usable. Month and year are enabled only for a
    ''' non-XML origin with automatic on, and the comprobante path and summary type whenever
    ''' automatic is on.
    ''' </summary>
    Sub EnableCtlAutomatic()
        If Not CheckEditProcessAutomatic.Checked Then
            ButtonEditPathComprobante.Enabled = False
            RadioGroupMonth.Enabled = False
            ComboBoxEditYear.Enabled = False
            RadioGroupTypeSummary.Enabled = False
        Else
            If ComboBoxEditOrigin.Text.Equals("XML") Then
                RadioGroupMonth.Enabled = False
                ComboBoxEditYear.Enabled = False
            Else
                RadioGroupMonth.Enabled = True
                ComboBoxEditYear.Enabled = True

            End If
            ButtonEditPathComprobante.Enabled = True
            RadioGroupTypeSummary.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns True or False as an Object and never throws. Every failure is raised internally,
    ''' caught, and shown in an information box. TipoDir selects which field a focus-leave call is
    ''' about; an empty TipoDir, as on save, checks all XML paths that apply.
    ''' </summary>
    Function Valida(tipo As String, Optional obligatorio As Boolean = False, Optional TipoDir As String = "") As Object
        Try
            Dim path As String
            If String.IsNullOrEmpty(tipo) Then
                Throw New Exception("El Tipo Origen no debe estar vacio.")
            End If
            ' The upper-cased origin decides the rules: XML means folder checks, and any other
            ' value is treated as a satellite name to look up in the project.
            Select Case tipo.ToUpper

                Case "XML"
                    Dim ruta As New StringBuilder
                    If String.IsNullOrEmpty(TipoDir) Then
                        ' This only fills the generic error message; it matches none of the field
                        ' names below, so path stays Nothing.
                        TipoDir = " entrada o salida"
                    End If
                    ruta.AppendFormat("La ruta de {0} no existe.", TipoDir)
                    If TipoDir = "entrada" Then
                        path = ButtonEditIn.Text
                    End If
                    If TipoDir = "salida" Then
                        path = ButtonEditOut.Text
                    End If
                    If TipoDir = "Ruta De comprobante" Then
                        path = ButtonEditPathComprobante.Text
                    End If
                    ' An unset or blank path leads to the full check: input always, comprobante
                    ' only with automatic on, and output only with move on.
                    If String.IsNullOrEmpty(path) Or String.IsNullOrWhiteSpace(path) Then

                        If String.IsNullOrEmpty(ButtonEditIn.Text) Or String.IsNullOrWhiteSpace(ButtonEditIn.Text) Then
                            Throw New Exception("La ruta de entrada esta vacia.")
                        Else
                            ' Dir returns an empty string when no directory matches, which is read
                            ' as the folder not existing.
                            If Dir(ButtonEditIn.Text, vbDirectory) = "" Then
                                Throw New Exception("La ruta de entrada esta no existe.")
                            End If

                        End If

                        If CheckEditProcessAutomatic.Checked Then
                            ' The check also enables the field it validates, so the user can
                            ' correct it.
                            ButtonEditPathComprobante.Enabled = True
                            If String.IsNullOrEmpty(ButtonEditPathComprobante.Text) Or String.IsNullOrWhiteSpace(ButtonEditPathComprobante.Text) Then
                                Throw New Exception("La ruta de comprobante esta vacia.")
                            Else
                                If Dir(ButtonEditPathComprobante.Text, vbDirectory) = "" Then
                                    Throw New Exception("La ruta de comprobante esta no existe.")
                                End If
                            End If
                        End If

                        If CheckEditMove.Checked Then
                            ButtonEditOut.Enabled = True
                            If String.IsNullOrEmpty(ButtonEditOut.Text) Or String.IsNullOrWhiteSpace(ButtonEditOut.Text) Then
                                Throw New Exception("La ruta de salida esta vacia.")
                            Else
                                If Dir(ButtonEditOut.Text, vbDirectory) = "" Then
                                    Throw New Exception("La ruta de salida no existe.")
                                End If
                            End If

                        End If
                    Else
                        ' A specific non-blank field is checked on its own, and the message names
                        ' that field.
                        If Dir(path, vbDirectory) = "" Then
                            Throw New Exception(ruta.ToString)

                        End If
                    End If

                Case Else
                    ' The placeholder texts "Ingrese un proyecto" and "Debe de ingresa un proyecto"
                    ' count as no project.
                    If Not String.IsNullOrEmpty(ButtonEditIdProyect.Text) AndAlso ButtonEditIdProyect.Text <> "Ingrese un proyecto" AndAlso ButtonEditIdProyect.Text <> "Debe de ingresa un proyecto" Then
                        Dim gmaestra As New CLS_gMaestra_BAL
                        Dim dtMaestro As DataTable
                        Dim Existe As Boolean = False
                        ' A non-numeric project text makes Convert.ToInt32 throw, and that is
                        ' reported like any other validation failure.
                        dtMaestro = gmaestra.Satelites(Convert.ToInt32(ButtonEditIdProyect.Text))

                        ' Rows are compared case-insensitively on the SATELITE column and the loop
                        ' stops at the first match. An empty table leaves Existe False, so the
                        ' origin is rejected.
                        For Each linea In dtMaestro.Rows
                            If linea("SATELITE").ToString.ToUpper = tipo.ToUpper Then
                                Existe = True
                                Exit For
                            Else
                                Existe = False
                            End If
                        Next
                        If Not Existe Then
                            Throw New Exception(String.Format("{0} No se encuentra instalado en el proyecto.", tipo))

                        End If
                    Else
                        Throw New Exception(String.Format(" Ingrese un Proyecto."))
                    End If
            End Select


            ' This is reached only when no check threw.
            Valida = True
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("valida:{0}", ex.Message), "", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            Valida = False
        End Try

    End Function

    Sub ListYear()
        Try
            ' Adds six years, newest first: Now.Year = Y gives Y, Y-1, … Y-5.
            For i As Integer = 0 To 5
                ComboBoxEditYear.Properties.Items.Add(Now.Year - i)
            Next
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(String.Format("ListYear:{0}", ex.Message))

        End Try

    End Sub

    Private Sub ComboBoxEditOrigin_Properties_Leave(sender As Object, e As EventArgs) Handles ComboBoxEditOrigin.Properties.Leave
    End Sub

    Private Sub ButtonEditIdProyect_Properties_Leave(sender As Object, e As EventArgs) Handles ButtonEditIdProyect.Properties.Leave
        ' The result is ignored here; the message box is the only feedback, plus any controls that
        ' the XML checks enable.
        Valida(ComboBoxEditOrigin.Text)
    End Sub

    Private Sub ButtonEditIn_Properties_Leave(sender As Object, e As EventArgs) Handles ButtonEditIn.Properties.Leave
        ' The field name picks ButtonEditIn in Valida. If that field is blank, the full XML check
        ' runs instead.
        Valida(ComboBoxEditOrigin.Text, False, "entrada")
    End Sub

    Private Sub ButtonEditOut_Properties_Leave(sender As Object, e As EventArgs) Handles ButtonEditOut.Properties.Leave
        Valida(ComboBoxEditOrigin.Text, False, "salida")
    End Sub

    Private Sub ButtonEditPathComprobante_Properties_Leave(sender As Object, e As EventArgs) Handles ButtonEditPathComprobante.Properties.Leave
        Valida(ComboBoxEditOrigin.Text, False, "Ruta De comprobante")
    End Sub

    Private Sub ButtonEditIdZalbeno_DoubleClick(sender As Object, e As EventArgs) Handles ButtonEditIdZalbeno.DoubleClick
        ' bEnableEvents stops the picker from opening again while it is already open. The Finally
        ' block restores the flag and cursor even if the dialog fails.
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Try
                Try
                    Me.Cursor = Cursors.WaitCursor
                    ' The modal picker's ProjectInfo.Id is copied only on OK with a non-null
                    ' ProjectInfo; cancelling leaves the field unchanged.
                    Using projectFrm As New NASA.CONSOFT.WinForms.Prilaza_Net.Forms.xCNC120011
                        With projectFrm
                            If .ShowDialog() = DialogResult.OK Then
                                If Not .ProjectInfo Is Nothing Then
                                    ButtonEditIdZalbeno.Text = .ProjectInfo.Id
                                End If
                            End If
                        End With
                    End Using
                Catch ex As Exception
                    MessageBox.Show(String.Format("ButtonEditIdProyect_ButtonClick: {0}", ex.Message))
                End Try
            Finally
                'Invisible mensaje de proceso
                Me.SetProgramMessage("")
                Me.Cursor = Cursors.Default
                Me.bEnableEvents = True
            End Try
        End If
    End Sub


    Private Sub ComboBoxEditYear_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEditYear.SelectedIndexChanged
        ' The current-month option can be chosen only for the current year, and First throws if no
        ' item has that description. The stored month restores index 1 only when it equals
        ' Now.Month: saved as 3 and reopened in month 4, index 0 is selected.
        If ComboBoxEditYear.Text = Now.Year Then
            RadioGroupMonth.Properties.Items.First(Function(x) x.Description = "Mes actual").Enabled = True
            RadioGroupMonth.SelectedIndex = If(InvertConfigInfo.ProcessMonth = Now.Month, 1, 0)
        Else
            RadioGroupMonth.Properties.Items.First(Function(x) x.Description = "Mes actual").Enabled = False
            RadioGroupMonth.SelectedIndex = 0
        End If
    End Sub

    Private Sub ButtonEditIdProyect_Click(sender As Object, e As EventArgs) Handles ButtonEditIdProyect.Click
        If Me.bEnableEvents Then
            Me.bEnableEvents = False
            Try
                Try
                    Me.Cursor = Cursors.WaitCursor
                    ' Same picker as the Zalbeno field, but the Id fills the project field that
                    ' Valida checks for non-XML origins.
                    Using projectFrm As New NASA.CONSOFT.WinForms.Prilaza_Net.Forms.xCNC120011
                        With projectFrm
                            If .ShowDialog() = DialogResult.OK Then
                                If Not .ProjectInfo Is Nothing Then
                                    ' The chosen Id is later converted to an integer by Valida and
                                    ' stored as IdProject on save.
                                    ButtonEditIdProyect.Text = .ProjectInfo.Id
                                End If
                            End If
                        End With
                    End Using
                Catch ex As Exception
                    MessageBox.Show(String.Format("ButtonEditIdProyect_ButtonClick: {0}", ex.Message))
                End Try
            Finally
                'Invisible mensaje de proceso
                Me.SetProgramMessage("")
                Me.Cursor = Cursors.Default
                Me.bEnableEvents = True
            End Try
        End If
    End Sub
End Class
