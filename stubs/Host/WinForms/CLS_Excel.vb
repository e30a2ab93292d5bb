' Stand-in for the host platform's class NASA.CONSOFT.WinForms.Common.Classes.CLS_Excel: writes what a
' grid shows (its visible columns' captions and its rows, with each master row's detail rows when
' both views are given) to an .xlsx in the temporary folder through ClosedXML, then opens the file
' with the system's handler where there is one, without waiting for it.
Imports System.IO
Imports ClosedXML.Excel
Imports DevExpress.Data
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace NASA.CONSOFT.WinForms.Common.Classes

    Public NotInheritable Class CLS_Excel

        Public Shared Sub ExportAndOpenExcelFile(grid As GridControl)
            Dim view = DirectCast(grid.MainView, ColumnView)
            Export(grid, Sub(sheet)
                             Dim fila As Integer = WriteHeader(sheet, 1, 1, view)
                             For h As Integer = 0 To view.RowCount - 1
                                 fila = WriteRow(sheet, fila, 1, view, DirectCast(view.GetRow(h), DataRowView))
                             Next
                         End Sub)
        End Sub

        ''' <summary>Each master row is followed by its detail rows (relation of the grid's level), one column in.</summary>
        Public Shared Sub ExportAndOpenExcelFile(grid As GridControl, master As GridView, detail As GridView)
            Dim relation As String = If(grid.LevelTree.Nodes.Select(Function(n) n.RelationName).FirstOrDefault(), "Level1")
            Export(grid, Sub(sheet)
                             Dim fila As Integer = WriteHeader(sheet, 1, 1, master)
                             For h As Integer = 0 To master.RowCount - 1
                                 Dim row = DirectCast(master.GetRow(h), DataRowView)
                                 fila = WriteRow(sheet, fila, 1, master, row)
                                 Dim children As DataView = row.CreateChildView(relation)
                                 If children.Count = 0 Then Continue For
                                 fila = WriteHeader(sheet, fila, 2, detail)
                                 For Each child As DataRowView In children
                                     fila = WriteRow(sheet, fila, 2, detail, child)
                                 Next
                             Next
                         End Sub)
        End Sub

        Private Shared Sub Export(grid As GridControl, write As Action(Of IXLWorksheet))
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), String.Format("{0}_{1:yyyyMMdd_HHmmss_fff}.xlsx", grid.Name, Date.Now))
            Using book As New XLWorkbook()
                Dim sheet = book.Worksheets.Add("Datos")
                write(sheet)
                sheet.Columns().AdjustToContents()
                book.SaveAs(path)
            End Using
            OpenFile(path)
        End Sub

        Private Shared Function Columns(view As ColumnView) As IEnumerable(Of GridColumn)
            Return view.VisibleColumns.Where(Function(c) c.UnboundType = UnboundColumnType.Bound)
        End Function

        Private Shared Function WriteHeader(sheet As IXLWorksheet, fila As Integer, columna As Integer, view As ColumnView) As Integer
            For Each column In Columns(view)
                sheet.Cell(fila, columna).Value = column.GetCaption()
                sheet.Cell(fila, columna).Style.Font.Bold = True
                columna += 1
            Next
            Return fila + 1
        End Function

        Private Shared Function WriteRow(sheet As IXLWorksheet, fila As Integer, columna As Integer, view As ColumnView, row As DataRowView) As Integer
            For Each column In Columns(view)
                If row.Row.Table.Columns.Contains(column.FieldName) Then sheet.Cell(fila, columna).Value = XLCellValue.FromObject(If(IsDBNull(row(column.FieldName)), Nothing, row(column.FieldName)))
                columna += 1
            Next
            Return fila + 1
        End Function

        ''' <summary>Opens the file with the system's handler (shell on Windows, xdg-open elsewhere) when there is one.</summary>
        Private Shared Sub OpenFile(path As String)
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                Process.Start(New ProcessStartInfo(path) With {.UseShellExecute = True})
                Return
            End If
            Dim opener As String = Environment.GetEnvironmentVariable("PATH").Split(IO.Path.PathSeparator).
                Select(Function(d) IO.Path.Combine(d, "xdg-open")).FirstOrDefault(AddressOf File.Exists)
            If opener IsNot Nothing Then Process.Start(New ProcessStartInfo(opener, """" & path & """") With {.UseShellExecute = False})
        End Sub

    End Class

End Namespace
