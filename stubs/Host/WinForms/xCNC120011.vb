' Stand-in for the host platform's class NASA.CONSOFT.WinForms.Prilaza_Net.Forms.xCNC120011: the
' project picker. It lists the platform's projects (dbProyectos); OK returns the selected one in
' ProjectInfo, which stays Nothing when none was picked.
Imports NASA.CONSOFT.CoreFoundation.PRILAZA_NET.EntityObjects

Namespace NASA.CONSOFT.WinForms.Prilaza_Net.Forms

    Public Class xCNC120011
        Inherits Form

        Private ReadOnly GridProjects As DataGridView
        Private ReadOnly ButtonOK As Button
        Private ReadOnly ButtonCancel As Button

        Public Sub New()
            Text = "Proyectos"
            Name = "xCNC120011"
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(420, 320)
            MinimizeBox = False
            MaximizeBox = False
            ShowInTaskbar = False
            GridProjects = New DataGridView() With {
                .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                .MultiSelect = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .RowHeadersVisible = False,
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, .BackgroundColor = SystemColors.Window}
            ButtonOK = New Button() With {.Text = "Aceptar", .DialogResult = DialogResult.OK, .Width = 90}
            ButtonCancel = New Button() With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel, .Width = 90}
            Dim buttons As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft, .Padding = New Padding(4)}
            buttons.Controls.Add(ButtonCancel)
            buttons.Controls.Add(ButtonOK)
            Controls.Add(GridProjects)
            Controls.Add(buttons)
            AcceptButton = ButtonOK
            CancelButton = ButtonCancel
            AddHandler ButtonOK.Click, Sub(s, e) PickSelected()
            AddHandler GridProjects.CellDoubleClick, Sub(s, e)
                                                          If e.RowIndex < 0 Then Return
                                                          PickSelected()
                                                          DialogResult = DialogResult.OK
                                                      End Sub
        End Sub

        ''' <summary>The picked project; Nothing when none was picked.</summary>
        Public Property ProjectInfo As CLS_ProjectInfo

        ''' <summary>The projects listed (columns Id and Descripcion).</summary>
        Public ReadOnly Property Projects As DataTable
            Get
                Return TryCast(GridProjects.DataSource, DataTable)
            End Get
        End Property

        Protected Overrides Sub OnLoad(e As EventArgs)
            LoadProjects()
            MyBase.OnLoad(e)
        End Sub

        Private Sub LoadProjects()
            Dim table As DataTable
            Try
                table = NASA.PROCNASA.DataAccess.SqlHelper.ExecuteDatatable("SELECT Id, Descripcion FROM dbProyectos", NASA.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
            Catch ex As Exception
                table = Nothing
            End Try
            If table Is Nothing Then table = New DataTable()
            If Not table.Columns.Contains("Id") Then table.Columns.Add("Id", GetType(Integer))
            If Not table.Columns.Contains("Descripcion") Then table.Columns.Add("Descripcion", GetType(String))
            GridProjects.DataSource = table
        End Sub

        Private Sub PickSelected()
            ProjectInfo = Nothing
            Dim row As DataGridViewRow = GridProjects.CurrentRow
            Dim view As DataRowView = If(row Is Nothing, Nothing, TryCast(row.DataBoundItem, DataRowView))
            If view Is Nothing OrElse view.Row.IsNull("Id") Then Return
            ProjectInfo = New CLS_ProjectInfo With {
                .Id = Convert.ToInt32(view.Row("Id")),
                .Descripcion = If(view.Row.IsNull("Descripcion"), String.Empty, Convert.ToString(view.Row("Descripcion")))}
        End Sub

    End Class

End Namespace
