' Creates the fiscal ribbon menu entries once, and reloads fixed catalog tables ("books") in bulk.
' The ribbon routine adds a "Fiscales" root, an "Interfaces SAT" group under it and four menu
' options under that group, linking each level by the id the previous insert returned.
' SaveCatalogoFijo gets source rows from GetDataFijo, empties the target with TruncateLista,
' copies the rows into a table shaped like the target and passes it to BulkIns, then runs
' Actualiza_FOL_ACT for certain book numbers. Reads and bulk writes join the shared PRILAZA
' connections and transactions when SqlHelper exposes them, and otherwise use the system
' connection string.
Imports System.Data.SqlClient
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.Estuder.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects
Imports NASA.PROCNASA.DataAccess
Imports NASA.PROCNASA.GLOBAL

Namespace BusinessLayer

    Partial Public Class CLS_PRILAZAVeltaRixBAL : Inherits CLS_AssemblyStructure

        ' no borrar
        Private Sub VerifyZalbeno_Fiscales_Ribbon()
            Dim row_names As Generic.List(Of String) = New Generic.List(Of String)
            Dim controller As CLS_RibbonConfiguration = New CLS_RibbonConfiguration
            Dim tableConfig As DataTable = controller.GetSimpleTable()
            Try
                Dim interfacesSATId As Integer
                Dim row As DataRow
                Dim parentId As Integer
                ' The whole tree is inserted only when no "Fiscales" root for this program code
                ' exists yet, so running this again adds no duplicates.
                Dim selectFiscales As Array = tableConfig.Select("Description = 'Fiscales' and ProgramCode = 'Zalbeno'")

                If selectFiscales.Length <= 0 Then
                    Dim parent As New NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo

                    With parent
                        .Descripcion = "Fiscales"
                        .ParentId = 0
                        .Order = 0
                        .ItemType = 0
                        .ProgramCode = "Zalbeno"
                    End With

                    ' InsertParent returns the new row's id, which becomes the ParentId of the
                    ' "Interfaces SAT" group inserted next.
                    parentId = controller.InsertParent(parent)

                    parent = New NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo

                    With parent
                        .Descripcion = "Interfaces SAT"
                        .ParentId = parentId
                        .Order = 0
                        .ItemType = 1
                        .ProgramCode = "Zalbeno"
                    End With

                    interfacesSATId = controller.InsertParent(parent)

                    row_names.Clear()


                    row_names.Add("Timbrado Recibos")
                    row_names.Add("Sincronizar UUID")
                    row_names.Add("Poliza Electronica")
                    row_names.Add("Resumen Anual")

                    Dim table_menu As DataTable

                    Dim child As NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo
                    Dim description As String
                    Dim menu_option_id As Integer

                    ' Menu options are looked up by their "Opcion" text, so each name in row_names
                    ' must match an existing option exactly.
                    table_menu = controller.GetOptionMenu()

                    For Each row_name As String In row_names
                        child = New NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects.CLS_RibbonConfigurationInfo
                        ' Takes the first matching option. If none matches, indexing the empty
                        ' result throws, and the catch below reports it after the root and group
                        ' rows are already inserted.
                        row = table_menu.Select(String.Format("Opcion = '{0}'", row_name))(0)

                        ' Reads by column position: column 0 is taken as the option id and column
                        ' 1 as its description.
                        menu_option_id = CInt(row(0))
                        description = CStr(row(1))

                        With child
                            .Descripcion = description
                            .ItemType = 2
                            .MenuOptionId = menu_option_id
                            .Order = 0
                            ' The id that InsertParent returned for "Interfaces SAT": all four
                            ' options hang under that group.
                            .ParentId = interfacesSATId
                            .ProgramCode = "Zalbeno"
                        End With

                        controller.InsertChild(child)
                    Next
                End If
            Catch ex As Exception
                ' Errors are shown to the user and not rethrown, so callers continue as if the
                ' call had succeeded.
                MessageBox.Show(ex.Message, "VerifyZalbeno_Fiscales_Ribbon : ", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End Try
        End Sub
        ''' <summary>
        ''' Actualizar "SI" forces a reload. "NO" reloads only when the target table is empty or its
        ''' query returns Nothing. Any other value skips the reload. Returns 1 when it completes;
        ''' failures are rethrown with the book name in the message.
        ''' </summary>
        Public Function SaveCatalogoFijo(BookName As String, Actualizar As String) As Integer
            Dim cn As SqlConnection = Nothing
            Dim cmd As SqlCommand = Nothing
            Dim da As SqlDataAdapter = Nothing
            Try
                Dim dt As DataTable = GetDataFijo(BookName)

                ' Only names starting with "dbENC" get a number: characters 6 to 9 are taken, so
                ' "dbENC11" yields "11". Every other name yields "0".
                Dim BookNumber As String = CStr(IIf(Mid(BookName, 1, 5) = "dbENC", Mid(BookName, 6, 4), "0"))



                ' The table name is bracket-quoted by QuoteTableName before it is placed into the
                ' SQL text.
                Dim sqlSearch_ As String = String.Format("select * from {0}", QuoteTableName(BookName))

                If Actualizar = "NO" Then
                    Dim dtV As DataTable = SqlHelper.ExecuteDatatable(sqlSearch_, CONFIG.SystemConnectionString)
                    ' Turns "NO" into "SI" when the table has no rows, so an empty catalog is
                    ' always filled.
                    Actualizar = CStr(IIf(dtV IsNot Nothing AndAlso dtV.Rows.Count > 0, "NO", "SI"))
                End If

                If (Actualizar = "SI") Then

                    ' The truncate runs on the system connection string, separately from any PRILAZA
                    ' transaction used below.
                    TruncateLista(BookName)

                    If SqlHelper.PRILAZAConnections IsNot Nothing Then
                        ' When shared PRILAZA connections exist, the command reuses their connection
                        ' and transaction so it sees the same transactional state.
                        Dim PRILAZAConnection As Tuple(Of SqlConnection, SqlTransaction) = SqlHelper.GetPRILAZAConnections(CONFIG.SystemConnectionString)

                        If PRILAZAConnection IsNot Nothing Then
                            cn = PRILAZAConnection.Item1
                            cmd = New SqlCommand(sqlSearch_, PRILAZAConnection.Item1, PRILAZAConnection.Item2)
                        End If
                    Else
                        cn = New SqlConnection(CONFIG.SystemConnectionString)

                        cn.Open()
                        cmd = New SqlCommand(sqlSearch_, cn)
                    End If

                    da = New SqlDataAdapter(cmd)

                    Using builder As SqlClient.SqlCommandBuilder = New SqlClient.SqlCommandBuilder(da)
                        da.InsertCommand = builder.GetInsertCommand(True).Clone
                        Dim dtBULK As DataTable = New DataTable("Search")
                        ' Filling gives dtBULK the target table's columns, so source rows can be
                        ' copied across by column name.
                        da.Fill(dtBULK)

                        For Each ord_row As DataRow In dt.Rows
                            Dim rowSearchInsert As DataRow = dtBULK.NewRow
                            For Each column As DataColumn In ord_row.Table.Columns
                                ' Each source column must also exist in the target table; an
                                ' unknown name makes the DataRow indexer throw, and the catch
                                ' rethrows that error.
                                rowSearchInsert(column.ColumnName) = ord_row(column.ColumnName)
                            Next
                            dtBULK.Rows.Add(rowSearchInsert)
                        Next
                        BulkIns(BookName, dtBULK)
                    End Using

                    ' Commas around both the list and the number make the match exact: "11"
                    ' matches ",11,", but "4" does not match inside "47".
                    If InStr(",11,14,20,47,49,63,64,65,71,83,96,194,199,200,", "," & BookNumber.Trim & ",") > 0 Then
                        Call Actualiza_FOL_ACT(BookNumber.Trim)
                    End If
                End If

                Return 1
            Catch ex As Exception
                ' The new exception carries the method and book name in front of the original
                ' message.
                Dim msg As String = $"SaveCatalogoFijo.Save {BookName}: {ex.Message}"
                Console.WriteLine(msg)
                Throw New Exception(msg)
            Finally
                ' Only the connection opened here is closed; the shared PRILAZA one stays open.
                If da IsNot Nothing Then da.Dispose()
                If cmd IsNot Nothing Then cmd.Dispose()
                If cn IsNot Nothing AndAlso SqlHelper.PRILAZAConnections Is Nothing Then cn.Close()
            End Try
        End Function
        ''' <summary>
        ''' Rebuilds the table name from the number, reversing the "dbENC" prefix split made in
        ''' SaveCatalogoFijo.
        ''' </summary>
        Public Sub Actualiza_FOL_ACT(BookNumber As String)
            Dim oDAL As New DataLayer.CLS_PRILAZAZalbenoDAL
            oDAL.ActualizaFolAct("dbENC" & BookNumber)
        End Sub

        Public Sub BulkIns(BookName As String, dt As DataTable)
            Try

                ' When the ebook connection is shared, the bulk copy runs inside TransactionEbook,
                ' so its rows commit or roll back with that transaction.
                If SqlHelper.PRILAZAConnections IsNot Nothing AndAlso SqlHelper.PRILAZAConnections.ConnectionEbook IsNot Nothing Then

                    Using bulkCopy As SqlBulkCopy = New SqlBulkCopy(SqlHelper.PRILAZAConnections.ConnectionEbook, SqlBulkCopyOptions.Default, SqlHelper.PRILAZAConnections.TransactionEbook)
                        bulkCopy.DestinationTableName = BookName
                        bulkCopy.WriteToServer(dt)
                        bulkCopy.Close()
                    End Using

                Else
                    ' Without shared connections, SqlBulkCopy opens and closes its own connection
                    ' from the connection string.
                    Using bulkCopy As SqlBulkCopy = New SqlBulkCopy(CONFIG.SystemConnectionString)
                        bulkCopy.DestinationTableName = BookName
                        bulkCopy.WriteToServer(dt)
                        bulkCopy.Close()
                    End Using
                End If
            Catch ex As Exception
                Dim msg As String = $"BulkIns {BookName} : {ex.Message}"
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Sub

        Public Sub TruncateLista(BookName As String)
            Try
                ' TRUNCATE empties the whole table; it runs on its own connection from the system
                ' connection string, not inside any shared transaction.
                Dim strQuery As String = String.Format("Truncate table {0};", QuoteTableName(BookName))

                SqlHelper.ExecuteNonQuery(strQuery, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Dim msg As String = $"TruncateLista {BookName} : {ex.Message}"
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Sub

        ''' <summary>
        ''' Splits on dots and brackets each part, doubling any "]" inside it: "dbo.my]tbl" becomes
        ''' "[dbo].[my]]tbl]". Null or empty names are returned unchanged.
        ''' </summary>
        Private Shared Function QuoteTableName(name As String) As String
            If String.IsNullOrEmpty(name) Then Return name
            Return String.Join(".", name.Split("."c).Select(Function(part) "[" & part.Replace("]", "]]") & "]"))
        End Function

    End Class
End Namespace
