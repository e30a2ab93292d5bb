' Edits one stored import configuration record. Load creates CLS_InvertConfig_BAL, and LoadConfig
' pulls the record through GetConfig and copies it into the controls. Saving reads the controls
' back into the record and passes it to Save. The origin combo decides which controls are usable:
' "XML" enables the input and output folder pickers and the move checkbox, while any other origin
' enables only the project box. Valida is the shared check; it runs when the project or folder
' boxes lose focus and again before saving, shows its own message, and returns False on failure.
Imports NASA.CONSOFT
Public Class xINC100011

    Inherits NASA.CONSOFT.WinForms.eBookGeneralRibbonForm

    '/*----------------------------------------------------------------------------
    '/* Fields
    '/*----------------------------------------------------------------------------	

    Private InvertConfigInfo As GarreVel.EntityObjects.CLS_InvertConfig_INFO
    Private InvertConfigBAL As GarreVel.BusinessLayer.CLS_InvertConfig_BAL
    '/*----------------------------------------------------------------------------
    '/* Constructor
    '/*----------------------------------------------------------------------------	
    Public Sub New()
        MyBase.New
        InitializeComponent
    End Sub

    Private Sub xINC100011_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The BAL must exist before LoadConfig runs, because LoadConfig calls GetConfig on it; in
        ' the reverse order the call would fail and only a message would be shown.
        Me.InvertConfigBAL = New GarreVel.BusinessLayer.CLS_InvertConfig_BAL
        LoadConfig()
        ' Covers a missing stored record or a failed LoadConfig, so the save handler's With block
        ' always has an object to fill.
        If IsNothing(Me.InvertConfigInfo) Then
            Me.InvertConfigInfo = New GarreVel.EntityObjects.CLS_InvertConfig_INFO
        End If
    End Sub

    Private Sub ComboBoxEditOrigin_SelectedValueChanged(sender As Object, e As EventArgs) Handles ComboBoxEditOrigin.SelectedValueChanged
        Try
            Dim comboBox As DevExpress.XtraEditors.ComboBoxEdit = DirectCast(sender, DevExpress.XtraEditors.ComboBoxEdit)
            Dim text As String = comboBox.Text
            ' This match is exact and case-sensitive, while Valida upper-cases the origin, so
            ' "xml" takes the Else branch here but is validated as XML.
            If text.Equals("XML") Then
                TextEditProyect.Enabled = False
                ButtonEditIn.Enabled = True
                ButtonEditOut.Enabled = True
                CheckEditMove.Enabled = True
                ' Checking the box also fires CheckEditMove_CheckedChanged, which re-enables the
                ' output picker.
                CheckEditMove.Checked = True
            Else
                TextEditProyect.Enabled = True
                ButtonEditIn.Enabled = False
                CheckEditMove.Enabled = False
                ButtonEditOut.Enabled = False
                ' Unchecking fires CheckedChanged, which disables the output picker again.
                CheckEditMove.Checked = False
                CheckEditMove.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show($"ComboBoxEditOrigin_SelectedValueChanged:{ex.Message}")
        End Try
    End Sub

    Private Sub ButtonEditIn_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ButtonEditIn.ButtonClick
        Try

            Dim buttonEdit As DevExpress.XtraEditors.ButtonEdit = DirectCast(sender, DevExpress.XtraEditors.ButtonEdit)
            Dim fbd As New FolderBrowserDialog
            ' Cancelling the dialog leaves the current path text unchanged.
            If fbd.ShowDialog() = DialogResult.OK Then
                buttonEdit.Text = fbd.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show($"ButtonEditIn_ButtonClick:{ex.Message}")
        End Try
    End Sub

    Private Sub ButtonEditOut_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ButtonEditOut.ButtonClick
        Try

            Dim buttonEdit As DevExpress.XtraEditors.ButtonEdit = DirectCast(sender, DevExpress.XtraEditors.ButtonEdit)
            Dim fbd As New FolderBrowserDialog
            If fbd.ShowDialog() = DialogResult.OK Then
                buttonEdit.Text = fbd.SelectedPath
            End If
        Catch ex As Exception
            MessageBox.Show($"ButtonEditOut_ButtonClick:{ex.Message}")
        End Try
    End Sub

    Private Sub CheckEditMove_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEditMove.CheckedChanged
        Try

            Dim checkEdit As DevExpress.XtraEditors.CheckEdit = DirectCast(sender, DevExpress.XtraEditors.CheckEdit)
            ' The output folder can be edited only while the move option is checked.
            If Not checkEdit.Checked Then
                ButtonEditOut.Enabled = False
            Else
                ButtonEditOut.Enabled = True

            End If

        Catch ex As Exception
            MessageBox.Show($"ButtonEditOut_ButtonClick:{ex.Message}")
        End Try
    End Sub

    Private Sub BarButtonItemSave_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemSave.ItemClick
        Try

            ' Valida has no declared return type, so its Boolean result comes back as Object and
            ' is converted here. Any validation failure skips the save entirely.
            If CBool(Valida(ComboBoxEditOrigin.Text, False)) Then
                If Not ComboBoxEditOrigin.Text.Equals("XML") Then
                    ' Valida has already rejected an empty project box for this origin, but CInt
                    ' still throws on non-numeric text; the Catch shows the message and nothing is
                    ' saved.
                    InvertConfigInfo.IdProject = CInt(TextEditProyect.Text)
                    ' Non-XML origins are always stored with MoveFile False, while the folder
                    ' texts are saved as they stand.
                    CheckEditMove.Checked = False
                End If
                With Me.InvertConfigInfo
                    .Origin = ComboBoxEditOrigin.Text
                    .TypeImport = ComboBoxEditTypeImport.Text
                    .MoveFile = CheckEditMove.Checked
                    .InputPath = ButtonEditIn.Text
                    .OutputPath = ButtonEditOut.Text
                End With
                ' Storing the returned Id means later saves in the same session carry that Id.
                Me.InvertConfigInfo.Id = Me.InvertConfigBAL.Save(Me.InvertConfigInfo)
                MessageBox.Show("Registro con éxito", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show($"ButtonEditIn_ButtonClick:{ex.Message}")
        End Try
    End Sub

    Public Sub LoadConfig()
        Try
            ' GetConfig may return Nothing, which leads to the default branch below.
            Me.InvertConfigInfo = Me.InvertConfigBAL.GetConfig()
            If Not IsNothing(Me.InvertConfigInfo) Then
                ComboBoxEditOrigin.SelectedText = Me.InvertConfigInfo.Origin
                ComboBoxEditTypeImport.SelectedText = Me.InvertConfigInfo.TypeImport
                CheckEditMove.Checked = Me.InvertConfigInfo.MoveFile
                ' An IdProject of 0 or less counts as no project, and the box keeps its current
                ' text.
                If Me.InvertConfigInfo.IdProject > 0 Then
                    TextEditProyect.Text = CStr(Me.InvertConfigInfo.IdProject)
                End If
                ButtonEditIn.Text = Me.InvertConfigInfo.InputPath
                ButtonEditOut.Text = Me.InvertConfigInfo.OutputPath
                ' These are the same enable rules as in the origin combo handler, applied here
                ' without waiting for a selection event.
                If Me.InvertConfigInfo.Origin.Equals("XML") Then
                    TextEditProyect.Enabled = False
                    ButtonEditIn.Enabled = True
                    ButtonEditOut.Enabled = True
                    CheckEditMove.Enabled = True
                Else
                    TextEditProyect.Enabled = True
                    ButtonEditIn.Enabled = False
                    ButtonEditOut.Enabled = False
                    CheckEditMove.Enabled = False
                End If
                ' This overrides the line above, so the output picker's state follows the stored
                ' MoveFile flag whatever the origin.
                ButtonEditOut.Enabled = Me.InvertConfigInfo.MoveFile
            Else
                ' With no stored record, the form starts with a blank project, the first import
                ' type and the move option checked.
                TextEditProyect.Text = String.Empty
                ComboBoxEditTypeImport.SelectedIndex = 0
                CheckEditMove.Checked = True
            End If
        Catch ex As Exception
            MessageBox.Show($"LoadConfig:{ex.Message}")
        End Try
    End Sub

    Private Sub ButtonEditIn_EditValueChanged(sender As Object, e As EventArgs) Handles ButtonEditIn.EditValueChanged

    End Sub

    ''' <summary>
    ''' tipo is the origin text. TipoDir selects the folder to check: "entrada" means input,
    ''' "salida" means output, and an empty value means both. The function shows the failure message
    ''' itself and returns False, or True when the checks pass.
    ''' </summary>
    Public Function Valida(ByVal tipo As String, Optional obligatorio As Boolean = False, Optional TipoDir As String = "")
        Try
            If String.IsNullOrEmpty(tipo) Then
                Throw New Exception("El Tipo Origen no debe estar vacio.")
            End If
            Select Case tipo.ToUpper
                Case "XML"
                    Dim mensaje As New Text.StringBuilder
                    Dim DirBusqueda As String
                    ' With no TipoDir, the message becomes generic and DirBusqueda stays unset, so
                    ' the full two-folder check below runs.
                    If String.IsNullOrEmpty(TipoDir) Then
                        TipoDir = " entrada o salida"
                    End If
                    mensaje.AppendFormat("La ruta de {0} no existe.", TipoDir)
                    If TipoDir = "entrada" Then
                        DirBusqueda = ButtonEditIn.Text
                    End If
                    If TipoDir = "salida" Then
                        DirBusqueda = ButtonEditOut.Text
                    End If
                    ' This branch runs when there is no TipoDir or the named box is blank. For
                    ' example, leaving an empty output box with "salida" lands here: the input
                    ' folder must be non-blank and must exist, and the output folder is checked
                    ' only when move is checked.
                    If String.IsNullOrEmpty(DirBusqueda) Or String.IsNullOrWhiteSpace(DirBusqueda) Then
                        If String.IsNullOrEmpty(ButtonEditIn.Text) Or String.IsNullOrWhiteSpace(ButtonEditIn.Text) Then

                            Throw New Exception("La ruta de entrada esta vacia.")
                        Else
                            ' Dir returns an empty string when no directory matches the path.
                            If Dir(ButtonEditIn.Text, FileAttribute.Directory) = "" Then
                                Throw New Exception("La ruta de entrada esta no existe.")
                            End If
                        End If
                        If CheckEditMove.Checked Then
                            ' As a side effect, the output picker is enabled whenever move is
                            ' checked.
                            ButtonEditOut.Enabled = True
                            If String.IsNullOrEmpty(ButtonEditOut.Text) Or String.IsNullOrWhiteSpace(ButtonEditOut.Text) Then
                                Throw New Exception("La ruta de salida esta vacia.")
                            Else
                                If Dir(ButtonEditOut.Text, FileAttribute.Directory) = "" Then
                                    Throw New Exception("La ruta de salida no existe.")
                                End If
                            End If

                        End If
                    Else
                        ' Only the one named folder is checked; for "salida" the message reads "La
                        ' ruta de salida no existe."
                        If Dir(DirBusqueda, FileAttribute.Directory) = "" Then
                            Throw New Exception(mensaje.ToString)
                        End If

                        Exit Select
                    End If

                Case Else
                    ' Non-XML origins need a project, and the origin must match a SATELITE value
                    ' for that project, ignoring case; for example, "abc" matches "ABC".
                    If Not String.IsNullOrEmpty(TextEditProyect.Text) Then
                        Dim bal As New GarreVel.BusinessLayer.CLS_gMaestra_BAL
                        Dim tbgMaestra As DataTable
                        Dim isExist As Boolean = False
                        tbgMaestra = bal.Satelites(TextEditProyect.Text)

                        ' An empty table leaves isExist False, so the origin is reported as not
                        ' installed.
                        For Each row In tbgMaestra.Rows
                            If row.Item("SATELITE").ToString.ToUpper = tipo.ToUpper Then
                                isExist = True
                                Exit For
                            Else
                                isExist = False
                            End If
                        Next
                        If Not isExist Then
                            Throw New Exception(tipo + " No se encuentra instalado en el proyecto.")
                        End If
                    Else
                        Throw New Exception(" Seleccione un Proyecto.")
                    End If
            End Select

            Return True
        Catch ex As Exception
                MessageBox.Show($"valida:{ex.Message}", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False

        End Try
    End Function

    Private Sub ComboBoxEditOrigin_Properties_Leave(sender As Object, e As EventArgs) Handles ComboBoxEditOrigin.Properties.Leave
    End Sub

    Private Sub TextEditProyect_Properties_Leave(sender As Object, e As EventArgs) Handles TextEditProyect.Properties.Leave
        ' The Leave handlers ignore Valida's result; the user sees only its message, and focus
        ' still moves on.
        Valida(ComboBoxEditOrigin.Text)
    End Sub

    Private Sub ButtonEditIn_Properties_Leave(sender As Object, e As EventArgs) Handles ButtonEditIn.Properties.Leave
        Valida(ComboBoxEditOrigin.Text, False, "entrada")
    End Sub

    Private Sub ButtonEditOut_Properties_Leave(sender As Object, e As EventArgs) Handles ButtonEditOut.Properties.Leave
        Valida(ComboBoxEditOrigin.Text, False, "salida")
    End Sub
End Class
