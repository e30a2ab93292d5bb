Imports System.Text
Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer

Namespace DataLayer
''' <summary>
''' Every method runs against CONFIG.SystemConnectionString, and every method except QuoteName wraps
''' any failure in a new Exception whose message starts with the method's name.
''' </summary>
Public Class CLS_ExtraBook_DAL

    Public Function ExistTable(TableName As String) As Boolean
        Try
            Dim SqlStr As New StringBuilder
            ' Only user tables (type U) in the dbo schema count, and apostrophes are doubled so
            ' the name stays inside the N'...' literal.
            SqlStr.AppendFormat("SELECT * FROM sys.objects WHERE object_id = OBJECT_ID(N'[dbo].[{0}]') AND type in (N'U')", Replace(TableName, "'", "''"))
            Dim tempTable = SqlHelper.ExecuteDatatable(SqlStr.ToString, CONFIG.SystemConnectionString)

            If tempTable.Rows.Count > 0 Then Return True

            Return False
        Catch ex As Exception
            Throw New Exception($"ExistTable:{ex.Message}")
        End Try
    End Function
    Public Sub ValideExistBook(TableName As String)
        Try
            Dim SqlStr = String.Format("Select * from information_schema.tables where Table_Name = '{0}'", Replace(TableName, "'", "''"))
            Dim tempTable = SqlHelper.ExecuteDatatable(SqlStr, CONFIG.SystemConnectionString)

            ' The table is renamed to TableName_TMP only when it exists but no dbmaestra row
            ' points at it through TAB_ENC, so a table already registered as a book header keeps
            ' its name.
            If tempTable.Rows.Count > 0 Then
                If Not CheckExistBook(TableName) Then
                    ChangeNameTable(TableName, False)
                End If
            End If
        Catch ex As Exception
            Throw New Exception($"ValideExistBook:{ex.Message}")
        End Try
    End Sub
    Public Function CheckExistBook(TableName As String) As Boolean
        Try
            ' When the table does not exist, no Return runs and the function ends with its default
            ' value, False.
            If SqlHelper.TableExists(TableName, CONFIG.SystemConnectionString) Then
                Dim SqlStr = String.Format("select * from dbconf_bloq inner join dbmaestra on dbmaestra.cve_bloq = dbconf_bloq.cve_bloq where dbmaestra.TAB_ENC = '{0}' ", Replace(TableName, "'", "''"))
                Dim tempTable = SqlHelper.ExecuteDatatable(SqlStr, CONFIG.SystemConnectionString)

                If tempTable.Rows.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            Throw New Exception($"CheckExistBook:{ex.Message}")
        End Try
    End Function
    Public Sub ChangeNameTable(BookName As String, Optional OldTable As Boolean = False)
        Try
            ' OldTable False appends "_TMP" and True appends "OLD", so "Ventas" becomes
            ' "Ventas_TMP", and "Ventas_TMP" later becomes "Ventas_TMPOLD".
            Dim SqlStr As String = String.Format("EXEC sp_rename '{0}', '{0}{1}'; ", Replace(BookName, "'", "''"), IIf(OldTable, "OLD", "_TMP"))
            SqlHelper.ExecuteNonQuery(SqlStr.ToString, CONFIG.SystemConnectionString)

        Catch ex As Exception
            Throw New Exception($"ChangeNameTable:{ex.Message}")
        End Try
    End Sub
    Public Sub CopyEstructureData(TableName As String, FieldIdentity As String)
        Try
            ' Nothing happens unless a TableName_TMP table exists, and an empty one is left in
            ' place and not renamed.
            If ExistTable(String.Format("{0}_TMP", TableName)) Then
                Dim SqlStr As String = String.Format("SELECT * FROM {0}_TMP", TableName)
                Dim newTable = SqlHelper.ExecuteDatatable(SqlStr, CONFIG.SystemConnectionString)

                If newTable.Rows.Count = 0 Then Exit Sub
                Dim ColumnNames As String = String.Empty
                ' The column list comes from the temp table, so the header table must already have
                ' a column of the same name for each of them.
                For Each col As DataColumn In newTable.Columns
                    ColumnNames += IIf(ColumnNames.Length > 0, ",", "")
                    ColumnNames += col.ColumnName
                Next

                Dim BookClass As New CLS_MAESTRA With {.ConnectionString = CONFIG.SystemConnectionString}
                Dim TableHeaderName = BookClass.GetHeaderTableName(TableName)
                Dim IdBook = BookClass.GetBookIdbyTableName(TableName)
                'GET COLUMNS
                SqlStr = String.Empty
                SqlStr += String.Format("INSERT INTO {0}(CVE_BLOQ, FHA_ALTA, USUARIO,NUM_DOC,{1})", TableHeaderName, ColumnNames)
                ' Each copied row gets the book id, the current time and the logged-in user, while
                ' FieldIdentity is placed in the SELECT list as the NUM_DOC source.
                SqlStr += String.Format("SELECT {0},GETDATE(),'{1}', {3},{4} FROM {2}_TMP", IdBook, Replace(gUsuario.Login, "'", "''"), TableName, FieldIdentity, ColumnNames)
                Dim res = SqlHelper.ExecuteNonQuery(SqlStr.ToString, CONFIG.SystemConnectionString)

                If res > 0 Then
                    'EXECUTE QUERY
                    SqlStr = String.Format("DECLARE @NUM_DOC INT;  SELECT TOP 1@NUM_DOC = NUM_DOC FROM {0} ORDER BY NUM_DOC DESC; UPDATE DBCONF_BLOQ SET FOL_ACT = (@NUM_DOC + 1) WHERE CVE_BLOQ = {1}", TableHeaderName, IdBook)
                    SqlHelper.ExecuteNonQuery(SqlStr.ToString, CONFIG.SystemConnectionString)
                    ' Renaming X_TMP to X_TMPOLD takes it out of the ExistTable check, so a second
                    ' call does not insert the same rows again.
                    ChangeNameTable(String.Format("{0}_TMP", TableName), True)
                End If
            End If
        Catch ex As Exception
            Throw New Exception($"CopyEstructureData:{ex.Message}")
        End Try
    End Sub
    Public Sub AddColumnImage(iColumnName As String, iBookName As String)
        Try
            Dim TableName As String
            ' A registered book name is resolved to its header table, and any other name is used
            ' as the table name directly.
            If CheckExistBook(iBookName) Then
                TableName = Functions.GetHeaderTableName(iBookName, CONFIG.SystemConnectionString)
            Else
                TableName = iBookName
            End If

            Dim SqlStr As New StringBuilder
            ' The IF NOT EXISTS guard makes repeated calls harmless, and the column is added only
            ' the first time.
            SqlStr.AppendFormat("IF NOT EXISTS (SELECT column_name FROM information_schema.columns WHERE table_name = '{0}' AND column_name = '{1}') ", Replace(TableName, "'", "''"), Replace(iColumnName, "'", "''"))
            SqlStr.AppendFormat(" ALTER TABLE {0} ADD {1} IMAGE", QuoteName(TableName), QuoteName(iColumnName))
            SqlHelper.ExecuteNonQuery(SqlStr.ToString, CONFIG.SystemConnectionString)
        Catch ex As Exception
            Throw New Exception($"AddColumnImage:{ex.Message}")
        End Try
    End Sub
    Public Sub UpdateSingleColumn(ListImages As Dictionary(Of String, Byte()), BookName As String, KeyParam As Dictionary(Of String, String))
        Dim oSql As SqlClient.SqlConnection = Nothing
        Dim oCmd As SqlClient.SqlCommand = Nothing
        Try
            ' A null or empty image set returns before any query is built or any connection is
            ' opened.
            If ListImages Is Nothing OrElse ListImages.Count <= 0 Then Exit Sub
            Dim strCamposUpdate As StringBuilder = New StringBuilder()
            Dim Where As String = String.Empty
            'TABLE KEY CONDITIONS
            Dim _cntRecord As Integer = 0
            Dim _cntKey As Integer = 0
            ' KeyParam needs at least one entry for the WHERE clause to be complete.
            For Each item As KeyValuePair(Of String, String) In KeyParam
                Where += IIf(Where.Length > 0, " AND ", "")
                Where += String.Format("{0} = @KEY{1}", QuoteName(item.Key), _cntKey)
                _cntKey += 1
            Next
            'TABLE KEY CONDITIONS

            'CREATE SQLPARAMETERS
            For Each item As KeyValuePair(Of String, Byte()) In ListImages
                ' Each column after the first is preceded by a comma on its own line, giving for
                ' example "[FOTO] = @IMG0" and then ",[FIRMA] = @IMG1".
                strCamposUpdate.AppendLine(IIf(strCamposUpdate.ToString.Length > 0, ",", ""))
                strCamposUpdate.AppendFormat("{0} = @IMG{1}", QuoteName(item.Key), _cntRecord)
                _cntRecord += 1
            Next
            'CREATE SQLPARAMETERS
            'Actualizar el registro
            Dim NameTable As String = String.Empty
            If CheckExistBook(BookName) Then
                NameTable = Functions.GetHeaderTableName(BookName, CONFIG.SystemConnectionString)
            Else
                NameTable = BookName
            End If

            oSql = New SqlClient.SqlConnection(CONFIG.SystemConnectionString)
            oSql.Open()
            oCmd = New SqlClient.SqlCommand
            ' The counters restart at zero because each dictionary is enumerated again in the same
            ' order, so @IMGn and @KEYn line up with the names already written into the SQL text.
            _cntRecord = 0
            With oCmd
                .Connection = oSql
                .CommandType = CommandType.Text
                .CommandText = String.Format("UPDATE {0} SET {1}  WHERE {2}; select @@RowCount;", QuoteName(NameTable), strCamposUpdate.ToString(), Where)
                'VALORES
                For Each item As KeyValuePair(Of String, Byte()) In ListImages
                    ' The binary parameters have maximum size, so images of any length are sent
                    ' whole.
                    .Parameters.Add(New System.Data.SqlClient.SqlParameter(String.Format("@IMG{0}", _cntRecord), SqlDbType.VarBinary, Integer.MaxValue, item.Key))
                    .Parameters.Item(String.Format("@IMG{0}", _cntRecord)).Value = item.Value
                    _cntRecord += 1
                Next
                _cntKey = 0
                For Each item As KeyValuePair(Of String, String) In KeyParam
                    .Parameters.AddWithValue(String.Format("@KEY{0}", _cntKey), item.Value)
                    _cntKey += 1
                Next
                ' The row count selected after the UPDATE is read by ExecuteScalar and then
                ' discarded.
                .ExecuteScalar()
            End With
        Catch ex As Exception
            Dim sMsgEx As String = String.Format("{0}: {1}", "CLS_FilesAttach.UpdateAttachment", ex.Message)
            Console.WriteLine(sMsgEx)
            Throw New Exception(sMsgEx)
        Finally
            ' The connection is closed and disposed whether the update succeeds or throws.
            If oSql IsNot Nothing Then oSql.Close()
            If oCmd IsNot Nothing Then oCmd.Dispose()
            If oSql IsNot Nothing Then oSql.Dispose()
        End Try
    End Sub
    Friend Shared Function QuoteName(Name As String) As String
        ' Each dot-separated part is bracketed on its own, and any ']' is doubled, so "dbo.My]Tab"
        ' becomes "[dbo].[My]]Tab]".
        Dim Parts = Name.Split("."c)
        For i As Integer = 0 To Parts.Length - 1
            Parts(i) = "[" & Parts(i).Replace("]", "]]") & "]"
        Next
        Return String.Join(".", Parts)
    End Function
End Class
End Namespace
