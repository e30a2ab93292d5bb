' Stand-in for DevExpress written for this project (DevExpress.XtraGrid and its Columns and Views
' namespaces): a GridControl shows its DataSource rows (a DataTable, or a DataSet whose first table is
' the master and whose relation "Level1" gives the detail) in DataGridViews; row handles are the
' positions in the view's sorted rows.
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid

    Public Class GridSummaryItem
        Public Sub New()
        End Sub

        Public Sub New(summaryType As SummaryItemType, fieldName As String, displayFormat As String)
            Me.SummaryType = summaryType
            Me.FieldName = fieldName
            Me.DisplayFormat = displayFormat
        End Sub

        Public Property SummaryType As SummaryItemType = SummaryItemType.None
        Public Property FieldName As String = String.Empty
        Public Property DisplayFormat As String = String.Empty

        ''' <summary>The summary over the view's rows (Nothing for None or Custom).</summary>
        Friend Function Calculate(view As ColumnView, defaultField As String) As Object
            Dim field As String = If(String.IsNullOrEmpty(FieldName), defaultField, FieldName)
            If SummaryType = SummaryItemType.Count Then Return view.RowCount
            ' A Custom item gives Nothing here, whereas the real GridView raises its
            ' CustomSummaryCalculate event so that handler code can supply the value.
            If SummaryType = SummaryItemType.None OrElse SummaryType = SummaryItemType.Custom Then Return Nothing
            Dim values As New List(Of Decimal)
            For h As Integer = 0 To view.RowCount - 1
                Dim row As DataRow = view.GetDataRow(h)
                If row Is Nothing OrElse Not row.Table.Columns.Contains(field) OrElse row.IsNull(field) Then Continue For
                Dim d As Decimal
                If Decimal.TryParse(Convert.ToString(row(field)), d) Then values.Add(d)
            Next
            Select Case SummaryType
                Case SummaryItemType.Sum : Return values.Sum()
                Case SummaryItemType.Min : Return If(values.Count = 0, Nothing, CObj(values.Min()))
                Case SummaryItemType.Max : Return If(values.Count = 0, Nothing, CObj(values.Max()))
                Case SummaryItemType.Average : Return If(values.Count = 0, Nothing, CObj(values.Average()))
            End Select
            Return Nothing
        End Function

        Friend Function GetDisplayText(value As Object) As String
            If value Is Nothing Then Return String.Empty
            If String.IsNullOrEmpty(DisplayFormat) Then Return Convert.ToString(value)
            Try
                Return String.Format(DisplayFormat, value)
            Catch ex As FormatException
                Return Convert.ToString(value)
            End Try
        End Function
    End Class

    Public Class GridColumnSummaryItem
        Inherits GridSummaryItem

        Public Sub New()
        End Sub

        Public Sub New(summaryType As SummaryItemType, fieldName As String, displayFormat As String)
            MyBase.New(summaryType, fieldName, displayFormat)
        End Sub
    End Class

    Public Class GridGroupSummaryItem
        Inherits GridSummaryItem

        Public Sub New()
        End Sub

        Public Sub New(summaryType As SummaryItemType, fieldName As String, showInGroupColumnFooter As GridColumn, displayFormat As String)
            MyBase.New(summaryType, fieldName, displayFormat)
            Me.ShowInGroupColumnFooter = showInGroupColumnFooter
        End Sub

        Public Property ShowInGroupColumnFooter As GridColumn
    End Class

    ''' <summary>A detail level: the view that shows the child rows of RelationName.</summary>
    Public Class GridLevelNode
        Public Property LevelTemplate As BaseView
        Public Property RelationName As String = String.Empty
    End Class

    Public Class GridLevelTree
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Nodes As New OwnedCollection(Of GridLevelNode)
    End Class

    ''' <summary>
    ''' Shows DataSource through MainView. A DataSet gives its first table as master; the master's
    ''' child relation named by the first level node (or "Level1") gives the detail rows of the focused
    ''' master row, shown below through the node's LevelTemplate.
    ''' </summary>
    Public Class GridControl
        Inherits Control
        Implements ISupportInitialize

        Public Const InvalidRowHandle As Integer = Integer.MinValue

        Private m_MainView As BaseView
        Private m_DataSource As Object
        Private m_Detail As ColumnView
        Private m_Relation As DataRelation
        Private ReadOnly m_Splitter As New Splitter() With {.Dock = DockStyle.Bottom}
        Private m_Arranged As Control() = New Control() {}

        Public Sub New()
            Size = New Size(400, 200)
            ViewCollection.Added = Sub(v) v.GridControl = Me
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ViewCollection As New OwnedCollection(Of BaseView)

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property LevelTree As New GridLevelTree

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property RepositoryItems As New OwnedCollection(Of RepositoryItem)

        Public Property MenuManager As Object

        Public Property MainView As BaseView
            Get
                Return m_MainView
            End Get
            Set(value As BaseView)
                Dim old As ColumnView = TryCast(m_MainView, ColumnView)
                If old IsNot Nothing Then RemoveHandler old.FocusedRowMoved, AddressOf MasterRowMoved
                m_MainView = value
                If value IsNot Nothing Then
                    value.GridControl = Me
                    If Not ViewCollection.Contains(value) Then ViewCollection.Add(value)
                End If
                Dim master As ColumnView = TryCast(value, ColumnView)
                If master IsNot Nothing Then AddHandler master.FocusedRowMoved, AddressOf MasterRowMoved
                ArrangeViews()
            End Set
        End Property

        ''' <summary>The view with the focus; here always MainView.</summary>
        Public ReadOnly Property FocusedView As BaseView
            Get
                Return m_MainView
            End Get
        End Property

        Public Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(value As Object)
                If IsHandleCreated AndAlso InvokeRequired Then
                    Invoke(New Action(Sub() DataSource = value))
                    Return
                End If
                m_DataSource = value
                Bind()
            End Set
        End Property

        ''' <summary>Shows the rows of DataSource again.</summary>
        Public Sub RefreshDataSource()
            If IsHandleCreated AndAlso InvokeRequired Then
                Invoke(New Action(AddressOf RefreshDataSource))
                Return
            End If
            Dim master As ColumnView = TryCast(m_MainView, ColumnView)
            If master IsNot Nothing Then master.RefreshData()
            If m_Detail IsNot Nothing Then m_Detail.RefreshData()
        End Sub

        Private Sub Bind()
            Dim master As ColumnView = TryCast(m_MainView, ColumnView)
            If master Is Nothing Then Return
            Dim table As DataTable = Nothing
            Dim rows As DataView = Nothing
            If TypeOf m_DataSource Is DataSet Then
                Dim ds As DataSet = DirectCast(m_DataSource, DataSet)
                If ds.Tables.Count > 0 Then table = ds.Tables(0)
            ElseIf TypeOf m_DataSource Is DataTable Then
                table = DirectCast(m_DataSource, DataTable)
            ElseIf TypeOf m_DataSource Is DataView Then
                Dim dv As DataView = DirectCast(m_DataSource, DataView)
                table = dv.Table
                rows = New DataView(dv.Table, dv.RowFilter, dv.Sort, dv.RowStateFilter)
            End If
            If table IsNot Nothing AndAlso rows Is Nothing Then rows = New DataView(table)

            ' The detail level, when the master table has the relation.
            Dim node As GridLevelNode = LevelTree.Nodes.FirstOrDefault()
            ' Only one relation is looked up, named by the first level node or "Level1". The real
            ' GridControl can also show detail views for the other relations of the master table,
            ' including relations that no level node names.
            Dim relationName As String = If(node IsNot Nothing AndAlso Not String.IsNullOrEmpty(node.RelationName), node.RelationName, "Level1")
            m_Relation = Nothing
            m_Detail = Nothing
            If table IsNot Nothing AndAlso table.ChildRelations.Contains(relationName) Then
                m_Relation = table.ChildRelations(relationName)
                m_Detail = If(node IsNot Nothing, TryCast(node.LevelTemplate, ColumnView), Nothing)
                If m_Detail Is Nothing Then m_Detail = New GridView()
                m_Detail.GridControl = Me
            End If
            master.SetData(rows)
            ArrangeViews()
            UpdateDetail()
        End Sub

        Private Sub MasterRowMoved(sender As Object, e As EventArgs)
            UpdateDetail()
        End Sub

        Private Sub UpdateDetail()
            If m_Detail Is Nothing Then Return
            Dim master As ColumnView = DirectCast(m_MainView, ColumnView)
            Dim row As DataRowView = TryCast(master.GetRow(master.FocusedRowHandle), DataRowView)
            If row Is Nothing Then
                m_Detail.SetData(New DataView(m_Relation.ChildTable, "1 = 0", "", DataViewRowState.CurrentRows))
            Else
                m_Detail.SetData(row.CreateChildView(m_Relation))
            End If
        End Sub

        ' MainView fills the control; a detail view sits below it behind a splitter.
        Private Sub ArrangeViews()
            ' Unlike the real GridControl, which opens detail views inside expanded master rows,
            ' this stub docks a single detail view under the master. That view shows only the
            ' children of the focused master row.
            Dim master As ColumnView = TryCast(m_MainView, ColumnView)
            Dim wanted As New List(Of Control)
            If master IsNot Nothing Then wanted.Add(master.HostControl)
            If master IsNot Nothing AndAlso m_Detail IsNot Nothing Then
                wanted.Add(m_Splitter)
                Dim detailHost As Control = m_Detail.HostControl
                detailHost.Dock = DockStyle.Bottom
                detailHost.Height = Math.Max(80, Height * 2 \ 5)
                wanted.Add(detailHost)
            End If
            If wanted.SequenceEqual(m_Arranged) Then Return
            SuspendLayout()
            Controls.Clear()
            For Each c As Control In wanted
                Controls.Add(c)
            Next
            ResumeLayout()
            m_Arranged = wanted.ToArray()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ArrangeViews()
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Columns

    Public Class OptionsColumn
        Public Property [ReadOnly] As Boolean
        Public Property AllowEdit As Boolean = True
    End Class

    Public Class GridColumn
        Friend ViewOwner As ColumnView

        Public Property Caption As String = String.Empty
        Public Property FieldName As String = String.Empty
        Public Property Name As String = String.Empty
        ''' <summary>A column stays hidden unless Visible is set.</summary>
        Public Property Visible As Boolean
        Public Property VisibleIndex As Integer = -1
        Public Property Width As Integer = 75
        Public Property ColumnEdit As RepositoryItem
        ''' <summary>A column not bound to a field takes its values from the view's CustomUnboundColumnData.</summary>
        Public Property UnboundType As UnboundColumnType = UnboundColumnType.Bound

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property DisplayFormat As New FormatInfo

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property OptionsColumn As New OptionsColumn

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Summary As New OwnedCollection(Of GridSummaryItem)

        Public ReadOnly Property View As ColumnView
            Get
                Return ViewOwner
            End Get
        End Property

        Public ReadOnly Property AbsoluteIndex As Integer
            Get
                Return If(ViewOwner Is Nothing, -1, ViewOwner.Columns.IndexOf(Me))
            End Get
        End Property

        Public Function GetCaption() As String
            Return If(String.IsNullOrEmpty(Caption), FieldName, Caption)
        End Function

        Public Overrides Function ToString() As String
            Return GetCaption()
        End Function
    End Class

    Public Class GridColumnCollection
        Inherits OwnedCollection(Of GridColumn)

        ''' <summary>The column bound to the field, or Nothing.</summary>
        Public Function ColumnByFieldName(fieldName As String) As GridColumn
            Return Me.FirstOrDefault(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
        End Function

        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return ColumnByFieldName(fieldName)
            End Get
        End Property
    End Class

    Public Class GridColumnSortInfo
        Public Sub New(column As GridColumn, sortOrder As ColumnSortOrder)
            Me.Column = column
            Me.SortOrder = sortOrder
        End Sub

        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property SortOrder As ColumnSortOrder
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Base

    ''' <summary>Asks for (IsGetData) or hands on (IsSetData) the Value of an unbound column's cell in Row.</summary>
    Public Class CustomColumnDataEventArgs
        Inherits EventArgs

        Friend Sub New(column As GridColumn, row As Object, isGetData As Boolean, value As Object)
            Me.Column = column
            Me.Row = row
            Me.IsGetData = isGetData
            Me.Value = value
        End Sub

        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Row As Object
        Public ReadOnly Property IsGetData As Boolean
        Public ReadOnly Property IsSetData As Boolean
            Get
                Return Not IsGetData
            End Get
        End Property
        Public Property Value As Object
    End Class

    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Private m_InitCount As Integer

        Public Property Name As String = String.Empty
        Public Property GridControl As GridControl

        Protected ReadOnly Property IsInitializing As Boolean
            Get
                Return m_InitCount > 0
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_InitCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If m_InitCount > 0 Then m_InitCount -= 1
            If m_InitCount = 0 Then OnEndInit()
        End Sub

        Protected Overridable Sub OnEndInit()
        End Sub
    End Class

    Public Class ColumnViewOptionsBehavior
        Public Property Editable As Boolean = True
    End Class

    ''' <summary>Rows and columns of a view; the rows come from a DataView and show in a DataGridView.</summary>
    Public Class ColumnView
        Inherits BaseView

        Private Const InvalidHandle As Integer = Integer.MinValue

        Private m_Data As DataView
        Private m_Focused As Integer = InvalidHandle
        Private m_Host As Panel
        Private m_Grid As DataGridView
        Private m_Footer As Label

        Friend Event FocusedRowMoved As EventHandler
        Public Event CustomUnboundColumnData(sender As Object, e As CustomColumnDataEventArgs)

        Public Sub New()
            Columns.Added = Sub(c) c.ViewOwner = Me
            Columns.Changed = AddressOf OnColumnsChanged
            SortInfo.Changed = AddressOf ApplySort
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Columns As New GridColumnCollection

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property SortInfo As New OwnedCollection(Of GridColumnSortInfo)

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property OptionsBehavior As New ColumnViewOptionsBehavior

        ''' <summary>The visible columns in VisibleIndex order.</summary>
        Public ReadOnly Property VisibleColumns As IList(Of GridColumn)
            Get
                Return Columns.Where(Function(c) c.Visible).OrderBy(Function(c) If(c.VisibleIndex < 0, Integer.MaxValue, c.VisibleIndex)).ToList()
            End Get
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                Return If(m_Data Is Nothing, 0, m_Data.Count)
            End Get
        End Property

        Public Property FocusedRowHandle As Integer
            Get
                Return m_Focused
            End Get
            Set(value As Integer)
                If value = m_Focused Then Return
                m_Focused = value
                ShowFocusedRow()
                RaiseEvent FocusedRowMoved(Me, EventArgs.Empty)
            End Set
        End Property

        Public Function IsValidRowHandle(rowHandle As Integer) As Boolean
            Return rowHandle >= 0 AndAlso rowHandle < RowCount
        End Function

        ''' <summary>The row (a DataRowView) at the handle, or Nothing.</summary>
        Public Function GetRow(rowHandle As Integer) As Object
            If Not IsValidRowHandle(rowHandle) Then Return Nothing
            Return m_Data(rowHandle)
        End Function

        Public Function GetDataRow(rowHandle As Integer) As DataRow
            If Not IsValidRowHandle(rowHandle) Then Return Nothing
            Return m_Data(rowHandle).Row
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            Dim row As DataRow = GetDataRow(rowHandle)
            If row Is Nothing OrElse fieldName Is Nothing OrElse Not row.Table.Columns.Contains(fieldName) Then Return Nothing
            Return row(fieldName)
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
            If column Is Nothing Then Return Nothing
            If column.UnboundType <> UnboundColumnType.Bound Then
                If Not IsValidRowHandle(rowHandle) Then Return Nothing
                Dim e As New CustomColumnDataEventArgs(column, GetRow(rowHandle), True, Nothing)
                RaiseEvent CustomUnboundColumnData(Me, e)
                Return e.Value
            End If
            Return GetRowCellValue(rowHandle, column.FieldName)
        End Function

        Public Function GetRowCellDisplayText(rowHandle As Integer, column As GridColumn) As String
            If column Is Nothing Then Return String.Empty
            Return column.DisplayFormat.GetDisplayText(GetRowCellValue(rowHandle, column))
        End Function

        ''' <summary>Writes the value into the row's field; an invalid handle or column is ignored.</summary>
        Public Sub SetRowCellValue(rowHandle As Integer, column As GridColumn, value As Object)
            If column IsNot Nothing AndAlso column.UnboundType <> UnboundColumnType.Bound Then
                If Not IsValidRowHandle(rowHandle) Then Return
                RaiseEvent CustomUnboundColumnData(Me, New CustomColumnDataEventArgs(column, GetRow(rowHandle), False, value))
                If m_Grid IsNot Nothing Then m_Grid.Invalidate()
                Return
            End If
            Dim row As DataRow = GetDataRow(rowHandle)
            If row Is Nothing OrElse column Is Nothing OrElse Not row.Table.Columns.Contains(column.FieldName) Then Return
            ' No CellValueChanged event follows, unlike the real GridView, whose SetRowCellValue
            ' raises CellValueChanged.
            row(column.FieldName) = If(value, DBNull.Value)
            UpdateFooter()
        End Sub

        ''' <summary>The first row from startRowHandle on whose cell shows text; InvalidRowHandle when none.</summary>
        Public Function LocateByDisplayText(startRowHandle As Integer, column As GridColumn, text As String) As Integer
            If column Is Nothing Then Return InvalidHandle
            For h As Integer = Math.Max(0, startRowHandle) To RowCount - 1
                If String.Equals(GetRowCellDisplayText(h, column), text) Then Return h
            Next
            Return InvalidHandle
        End Function

        Public Sub RefreshData()
            If m_Grid IsNot Nothing Then m_Grid.Invalidate()
            UpdateFooter()
        End Sub

        ''' <summary>Creates a visible column for each field of the rows' table.</summary>
        Public Sub PopulateColumns()
            If m_Data Is Nothing Then Return
            Columns.Clear()
            Dim i As Integer = 0
            For Each dc As DataColumn In m_Data.Table.Columns
                Columns.Add(New GridColumn() With {.FieldName = dc.ColumnName, .Caption = dc.ColumnName, .Name = "col" & dc.ColumnName, .Visible = True, .VisibleIndex = i})
                i += 1
            Next
        End Sub

        ''' <summary>Shows these rows; a view without columns takes them from the rows' table.</summary>
        Friend Sub SetData(rows As DataView)
            m_Data = rows
            If rows IsNot Nothing AndAlso Columns.Count = 0 Then PopulateColumns()
            ApplySort()
            m_Focused = If(RowCount > 0, 0, InvalidHandle)
            If m_Grid IsNot Nothing Then
                m_Grid.DataSource = m_Data
                ShowFocusedRow()
            End If
            UpdateFooter()
            RaiseEvent FocusedRowMoved(Me, EventArgs.Empty)
        End Sub

        Private Sub ApplySort()
            If m_Data Is Nothing Then Return
            Dim parts As New List(Of String)
            For Each info As GridColumnSortInfo In SortInfo
                If info.Column Is Nothing OrElse info.SortOrder = ColumnSortOrder.None Then Continue For
                If Not m_Data.Table.Columns.Contains(info.Column.FieldName) Then Continue For
                parts.Add(String.Format("[{0}] {1}", info.Column.FieldName, If(info.SortOrder = ColumnSortOrder.Descending, "DESC", "ASC")))
            Next
            If parts.Count > 0 Then m_Data.Sort = String.Join(", ", parts)
        End Sub

        Private Sub OnColumnsChanged()
            If Not IsInitializing Then BuildGridColumns()
        End Sub

        Protected Overrides Sub OnEndInit()
            ApplySort()
            BuildGridColumns()
        End Sub

        ' Settings a GridView adds.
        Friend Overridable ReadOnly Property ShowFooter As Boolean
            Get
                Return False
            End Get
        End Property

        Friend Overridable ReadOnly Property ColumnAutoWidth As Boolean
            Get
                Return True
            End Get
        End Property

        Friend Overridable Function GetFooterSummaries() As IEnumerable(Of KeyValuePair(Of GridColumn, GridSummaryItem))
            Return VisibleColumns.SelectMany(Function(c) c.Summary.Select(Function(s) New KeyValuePair(Of GridColumn, GridSummaryItem)(c, s)))
        End Function

        ''' <summary>The view's control: the rows' grid with the footer below.</summary>
        Friend ReadOnly Property HostControl As Control
            Get
                If m_Host Is Nothing Then CreateHost()
                Return m_Host
            End Get
        End Property

        Private Sub CreateHost()
            m_Host = New Panel() With {.Dock = DockStyle.Fill}
            m_Grid = New DataGridView() With {
                .Dock = DockStyle.Fill, .AutoGenerateColumns = False, .AllowUserToAddRows = False,
                .AllowUserToDeleteRows = False, .MultiSelect = False, .RowHeadersWidth = 24,
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .BackgroundColor = SystemColors.Window}
            m_Footer = New Label() With {.Dock = DockStyle.Bottom, .Height = 20, .TextAlign = ContentAlignment.MiddleRight,
                                         .BorderStyle = BorderStyle.FixedSingle, .Visible = False}
            AddHandler m_Grid.CellFormatting, AddressOf GridCellFormatting
            AddHandler m_Grid.CellPainting, AddressOf GridCellPainting
            AddHandler m_Grid.CurrentCellChanged, AddressOf GridCurrentCellChanged
            AddHandler m_Grid.DataBindingComplete, Sub(s, e) ShowFocusedRow()
            AddHandler m_Grid.DataError, Sub(s, e) e.ThrowException = False
            ' An unbound (check) column: its cells ask the view, and a click is handed on at once.
            AddHandler m_Grid.CellValueNeeded, Sub(s, e) e.Value = GetRowCellValue(e.RowIndex, TryCast(m_Grid.Columns(e.ColumnIndex).Tag, GridColumn))
            AddHandler m_Grid.CellValuePushed, Sub(s, e) SetRowCellValue(e.RowIndex, TryCast(m_Grid.Columns(e.ColumnIndex).Tag, GridColumn), e.Value)
            AddHandler m_Grid.CurrentCellDirtyStateChanged, Sub(s, e) If TypeOf m_Grid.CurrentCell Is DataGridViewCheckBoxCell Then m_Grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
            m_Host.Controls.Add(m_Grid)
            m_Host.Controls.Add(m_Footer)
            BuildGridColumns()
            m_Grid.DataSource = m_Data
            UpdateFooter()
        End Sub

        Private Sub BuildGridColumns()
            If m_Grid Is Nothing Then Return
            m_Grid.ReadOnly = Not OptionsBehavior.Editable
            m_Grid.AutoSizeColumnsMode = If(ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.DisplayedCells)
            m_Grid.Columns.Clear()
            m_Grid.VirtualMode = Columns.Any(Function(c) c.UnboundType <> UnboundColumnType.Bound)
            For Each col As GridColumn In VisibleColumns
                If col.UnboundType = UnboundColumnType.Boolean Then
                    m_Grid.Columns.Add(New DataGridViewCheckBoxColumn() With {.Name = col.Name, .HeaderText = col.Caption, .Tag = col, .Width = col.Width,
                                                                              .AutoSizeMode = DataGridViewAutoSizeColumnMode.None})
                    Continue For
                End If
                m_Grid.Columns.Add(New DataGridViewTextBoxColumn() With {
                    .Name = If(String.IsNullOrEmpty(col.Name), col.FieldName, col.Name), .HeaderText = col.GetCaption(),
                    .DataPropertyName = col.FieldName, .Tag = col, .MinimumWidth = 20,
                    .ReadOnly = col.OptionsColumn.ReadOnly OrElse Not col.OptionsColumn.AllowEdit})
            Next
            UpdateFooter()
        End Sub

        Private Sub UpdateFooter()
            If m_Footer Is Nothing Then Return
            m_Footer.Visible = ShowFooter
            If Not ShowFooter Then Return
            Dim parts As New List(Of String)
            For Each pair In GetFooterSummaries()
                Dim value As Object = pair.Value.Calculate(Me, pair.Key.FieldName)
                If value IsNot Nothing Then parts.Add(pair.Key.GetCaption() & ": " & pair.Value.GetDisplayText(value))
            Next
            m_Footer.Text = String.Join("     ", parts)
        End Sub

        Private Sub ShowFocusedRow()
            If m_Grid Is Nothing OrElse Not IsValidRowHandle(m_Focused) OrElse m_Focused >= m_Grid.Rows.Count OrElse m_Grid.Columns.Count = 0 Then Return
            Try
                m_Grid.CurrentCell = m_Grid.Rows(m_Focused).Cells(0)
            Catch ex As Exception
            End Try
        End Sub

        ' Only the user moves the focus through the grid.
        Private Sub GridCurrentCellChanged(sender As Object, e As EventArgs)
            If m_Grid.CurrentCell Is Nothing OrElse Not m_Grid.ContainsFocus Then Return
            If m_Grid.CurrentCell.RowIndex <> m_Focused Then
                m_Focused = m_Grid.CurrentCell.RowIndex
                RaiseEvent FocusedRowMoved(Me, EventArgs.Empty)
            End If
        End Sub

        Private Sub GridCellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            If e.ColumnIndex < 0 Then Return
            Dim col As GridColumn = TryCast(m_Grid.Columns(e.ColumnIndex).Tag, GridColumn)
            If col Is Nothing OrElse col.DisplayFormat.IsEmpty OrElse e.Value Is Nothing OrElse TypeOf e.Value Is DBNull Then Return
            e.Value = col.DisplayFormat.GetDisplayText(e.Value)
            e.FormattingApplied = True
        End Sub

        ' A column whose ColumnEdit is a progress bar draws its value as a bar.
        Private Sub GridCellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim col As GridColumn = TryCast(m_Grid.Columns(e.ColumnIndex).Tag, GridColumn)
            Dim bar As RepositoryItemProgressBar = If(col Is Nothing, Nothing, TryCast(col.ColumnEdit, RepositoryItemProgressBar))
            If bar Is Nothing Then Return
            Dim v As Double = 0
            If e.Value IsNot Nothing AndAlso Not TypeOf e.Value Is DBNull Then Double.TryParse(Convert.ToString(e.Value), v)
            Dim range As Double = Math.Max(1, bar.Maximum - bar.Minimum)
            Dim pct As Double = Math.Max(0, Math.Min(100, (v - bar.Minimum) * 100 / range))
            e.PaintBackground(e.CellBounds, (e.State And DataGridViewElementStates.Selected) <> 0)
            Dim r As Rectangle = e.CellBounds
            r.Inflate(-3, -3)
            e.Graphics.FillRectangle(Brushes.White, r)
            e.Graphics.FillRectangle(Brushes.YellowGreen, New Rectangle(r.X, r.Y, CInt(r.Width * pct / 100), r.Height))
            e.Graphics.DrawRectangle(Pens.Gray, r)
            If bar.ShowTitle Then
                TextRenderer.DrawText(e.Graphics, pct.ToString("0") & "%", e.CellStyle.Font, r, Color.Black,
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            End If
            e.Handled = True
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid

    Public Class GridOptionsView
        Public Property ShowFooter As Boolean
        ''' <summary>
        ''' Ignored by this stub, which draws no group panel; the real GridView shows the group
        ''' panel above the column headers by default.
        ''' </summary>
        Public Property ShowGroupPanel As Boolean = True
        Public Property ColumnAutoWidth As Boolean = True
    End Class

    Public Class GridView
        Inherits ColumnView

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property OptionsView As New GridOptionsView

        ''' <summary>
        ''' Stored only: this stub never groups rows, so these items are never calculated or shown,
        ''' unlike the real GridView, which shows group summaries in group rows.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property GroupSummary As New OwnedCollection(Of GridSummaryItem)

        Friend Overrides ReadOnly Property ShowFooter As Boolean
            Get
                Return OptionsView.ShowFooter
            End Get
        End Property

        Friend Overrides ReadOnly Property ColumnAutoWidth As Boolean
            Get
                Return OptionsView.ColumnAutoWidth
            End Get
        End Property
    End Class

End Namespace
