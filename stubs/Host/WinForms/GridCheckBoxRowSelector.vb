' Stand-in for the host platform's class NASA.CONSOFT.WinForms.Common.GridCheckBoxRowSelector: adds a
' check-box column in front of a grid view's columns so the user can check rows, and tells which of
' the view's rows are checked.
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace NASA.CONSOFT.WinForms.Common

    Public Class GridCheckBoxRowSelector

        Private ReadOnly m_View As GridView
        Private ReadOnly m_Column As GridColumn
        Private ReadOnly m_Checked As New HashSet(Of DataRow)

        Public Sub New(view As GridView)
            m_View = view
            For Each column As GridColumn In view.Columns.Where(Function(c) c.Visible)
                column.VisibleIndex += 1
            Next
            m_Column = New GridColumn() With {.Name = "CheckMarkSelection", .FieldName = "CheckMarkSelection", .Caption = " ",
                                              .UnboundType = UnboundColumnType.Boolean, .Visible = True, .VisibleIndex = 0, .Width = 30}
            AddHandler view.CustomUnboundColumnData, AddressOf View_CustomUnboundColumnData
            view.Columns.Add(m_Column)
        End Sub

        ''' <summary>How many of the view's rows are checked.</summary>
        Public ReadOnly Property SelectedCount As Integer
            Get
                Return CheckedHandles().Count()
            End Get
        End Property

        ''' <summary>True when every row of a view of several rows is checked.</summary>
        Public ReadOnly Property IsSelectedAll As Boolean
            Get
                Return m_View.RowCount > 1 AndAlso SelectedCount = m_View.RowCount
            End Get
        End Property

        ''' <summary>The index-th checked row in the view's order, Nothing past the last.</summary>
        Public Function GetSelectedRow(index As Integer) As DataRowView
            Return CheckedHandles().Skip(index).Select(Function(h) DirectCast(m_View.GetRow(h), DataRowView)).FirstOrDefault()
        End Function

        Private Function CheckedHandles() As IEnumerable(Of Integer)
            Return Enumerable.Range(0, m_View.RowCount).Where(Function(h) m_Checked.Contains(m_View.GetDataRow(h)))
        End Function

        Private Sub View_CustomUnboundColumnData(sender As Object, e As CustomColumnDataEventArgs)
            If e.Column IsNot m_Column Then Return
            Dim row As DataRow = DirectCast(e.Row, DataRowView).Row
            If e.IsGetData Then
                e.Value = m_Checked.Contains(row)
            ElseIf Convert.ToBoolean(e.Value) Then
                m_Checked.Add(row)
            Else
                m_Checked.Remove(row)
            End If
        End Sub

    End Class

End Namespace
