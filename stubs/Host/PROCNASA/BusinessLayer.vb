' Stand-in for the host platform's file and Excel helpers (NASA.PROCNASA.BusinessLayer). The
' Excel readers hand on to ExcelDataReader (.xls and .xlsx): one table per sheet, the first row
' giving the column names.
Imports System.IO
Imports ExcelDataReader

Namespace NASA.PROCNASA.BusinessLayer

    Public NotInheritable Class CLS_FileAccess
        Public Shared Sub WriteFile(path As String, data As Byte())
            File.WriteAllBytes(path, data)
        End Sub
    End Class

    Public NotInheritable Class CLS_Excel

        Public Shared Function GetExcelData(path As String) As DataSet
            Dim oData As New DataSet()
            Using stream = File.Open(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using reader = ExcelReaderFactory.CreateReader(stream)
                    Do
                        Dim table As New DataTable(reader.Name)
                        Dim first = True
                        While reader.Read()
                            If first Then
                                For i As Integer = 0 To reader.FieldCount - 1
                                    Dim name = Convert.ToString(reader.GetValue(i)).Trim()
                                    If name = String.Empty OrElse table.Columns.Contains(name) Then name = String.Format("Column{0}", i + 1)
                                    table.Columns.Add(name, GetType(Object))
                                Next
                                first = False
                            Else
                                Dim row = table.NewRow()
                                For i As Integer = 0 To Math.Min(reader.FieldCount, table.Columns.Count) - 1
                                    row(i) = If(reader.GetValue(i), DBNull.Value)
                                Next
                                table.Rows.Add(row)
                            End If
                        End While
                        oData.Tables.Add(table)
                    Loop While reader.NextResult()
                End Using
            End Using
            Return oData
        End Function

        Public Shared Function GetDataOfExcel(path As String) As DataSet
            Return GetExcelData(path)
        End Function

        Public Shared Function GetExcelDataXLSX(path As String) As DataSet
            Return GetExcelData(path)
        End Function

    End Class

End Namespace
