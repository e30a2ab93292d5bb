Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer
Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>
    ''' The staging tables of a book: rows are built in memory with the book's columns and copied
    ''' in bulk into the book's table.
    ''' </summary>
    Public Class CLS_StructureBook_DAL

        ''' <summary>The columns every book row carries.</summary>
        Public Shared ReadOnly ColumnasLibro As String() = {"CVE_BLOQ", "NUM_DOC", "FHA_ALTA", "USUARIO"}

        ''' <summary>
        ''' An empty table with the columns of a book's header (Part 1) or detail (Part 2) rows: the
        ''' template fields of section E or D plus the columns every book row carries. Its name is
        ''' the book's table.
        ''' </summary>
        Public Function GetStructure(ByVal BookName As String, ByVal Part As Integer) As DataTable
            Try
                Dim oTemplate As New CLS_Template(BookName)
                Dim Seccion As Char = If(Part = 1, "E"c, "D"c)
                Dim dt As New DataTable(If(Part = 1, Functions.GetHeaderTableName(BookName, CONFIG.SystemConnectionString),
                                                    Functions.GetDetailTableName(BookName, CONFIG.SystemConnectionString)))
                dt.Columns.Add("CVE_BLOQ", GetType(Integer))
                dt.Columns.Add("NUM_DOC", GetType(Integer))
                dt.Columns.Add("FHA_ALTA", GetType(String))
                dt.Columns.Add("USUARIO", GetType(String))
                For Each Campo As CLS_Template_Fields In oTemplate.Fields
                    If Campo.SectionType <> Seccion OrElse dt.Columns.Contains(Campo.FieldName) Then Continue For
                    Select Case Campo.FieldType
                        Case "NUMERO"
                            dt.Columns.Add(Campo.FieldName, GetType(Decimal))
                        Case "SINO"
                            dt.Columns.Add(Campo.FieldName, GetType(Boolean))
                        Case Else
                            dt.Columns.Add(Campo.FieldName, GetType(String))
                    End Select
                Next
                Return dt
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_StructureBook_DAL.GetStructure: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>The next folio of a book (FOL_ACT of its block), 1 when it has none.</summary>
        Public Function GetFolAct(ByVal BookName As String) As Integer
            Try
                Dim args As New Hashtable From {{"@Libro", BookName}}
                Dim dt = SqlHelper.ExecuteDatatable("SELECT FOL_ACT FROM DBCONF_BLOQ WHERE DES_BLOQ = @Libro", args, CONFIG.SystemConnectionString)
                If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return 1
                Return Convert.ToInt32(dt.Rows(0)(0))
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_StructureBook_DAL.GetFolAct: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>Copies every row of the table into the book's table.</summary>
        Public Sub BulkIns(ByVal TableName As String, ByVal Data As DataTable)
            Try
                SqlHelper.BulkCopy(TableName, Data, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_StructureBook_DAL.BulkIns: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>Moves the folio of the book whose header table is TableName past the rows just inserted.</summary>
        Public Sub UpdateFolAct(ByVal TableName As String, ByVal Filas As Integer)
            Try
                Dim args As New Hashtable From {{"@Tabla", TableName}, {"@Filas", Filas}}
                SqlHelper.ExecuteNonQuery("UPDATE DBCONF_BLOQ SET FOL_ACT = FOL_ACT + @Filas WHERE CVE_BLOQ IN (SELECT CVE_BLOQ FROM DBMAESTRA WHERE TAB_ENC = @Tabla)", args, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_StructureBook_DAL.UpdateFolAct: {0}", ex.Message))
            End Try
        End Sub

    End Class

End Namespace
