Imports NASA.CONSOFT
Imports NASA.PROCNASA.GLOBAL
Imports NASA.CONSOFT.CoreFoundation.Common.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer
Imports NASA.PROCNASA.DataAccess
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer.ModEnums

Namespace DataLayer

    ''' <summary>
    ''' Data access for the "Acumulados Mensual" book and its _TMP working table. It reads one
    ''' header row by document number, inserts and updates rows through the shared book functions,
    ''' clears the TMP table, and runs one of two embedded SQL scripts against that TMP table.
    ''' </summary>
    Public Class CLS_Acum_M_Zalbeno_DAL

#Region "Friends"
        ' Nombre del libro contable
        Public Const BookName As String = "Acumulados Mensual"
        ''' <summary>
        ''' Worked out at compile time as "Acumulados Mensual TMP Nomina". Nothing else in this
        ''' class refers to it.
        ''' </summary>
        Public Const BookNameNomina As String = BookName & " TMP Nomina"

        ' Nombre del subset (default=SubSetBookName)
        Public Const SubSetName As String = "SubSet-" & BookName

        ' Nombre del libro en la base de datos
        Public Const HeaderTableNameNomina As String = "dbTrabAcum_M_TMP"

        ' Nombre de la tabla detalle en la base de datos
        Public Const DetailTableNameNomina As String = "dbTrabAcum_M_det_TMP"

#End Region

#Region "Public"

        ''' <summary>
        ''' Backing field for ConnectionString. The data methods below take their connection from
        ''' CONFIG.SystemConnectionString, not from this field.
        ''' </summary>
        Private m_ConnectionString As String
        Public Property ConnectionString As String
            Get
                Return m_ConnectionString
            End Get
            Set(ByVal value As String)
                m_ConnectionString = value
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' The field is always Nothing when the object is first built, so the blank check always
        ''' passes. A new instance therefore always starts with the global system connection string.
        ''' </summary>
        Public Sub New()
            ' Se inicia el valor del ConnectionString con el de las variables institucionales (global)
            If String.IsNullOrWhiteSpace(Me.ConnectionString) Then
                Me.ConnectionString = CONFIG.SystemConnectionString
            End If
        End Sub

        ''' <summary>
        ''' Stores the given string exactly as received, with no blank check and no fallback to the
        ''' global value.
        ''' </summary>
        Public Sub New(ByVal Connection As String)
            Me.ConnectionString = Connection
        End Sub

#End Region

#Region "CRUD BASE"

        ''' <summary>
        ''' Finds the physical header table for BookName, selects every row whose num_doc equals Id,
        ''' and copies the first row's columns into a new INFO object. If no row matches, or the
        ''' table comes back as Nothing, the caller still gets a fresh object with its default
        ''' property values, never Nothing. A caller must check Id or another field to tell "not
        ''' found" from a real record.
        ''' </summary>
        Public Function GetEntityObject(ByVal Id As Integer) As EntityObjects.CLS_Acum_M_Zalbeno_INFO
            Try
                ' The book name is mapped to its real table name at run time, so the SQL never
                ' hard-codes the physical table.
                Dim HeaderName As String = CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName(BookName,
                                                                                                       CONFIG.
                                                                                                           SystemConnectionString)
                Dim DetailName As String = CoreFoundation.eBOOK.DataLayer.Functions.GetDetailTableName(BookName,
                                                                                                       CONFIG.
                                                                                                           SystemConnectionString)

                ' Id is an Integer, so it is formatted as plain digits. For example, Id = 42
                ' produces "... where num_doc = 42".
                Dim str As String = String.Format("Select * from {0} where num_doc = {1}", HeaderName, Id)
                Dim dt As DataTable = SqlHelper.ExecuteDatatable(str, NASA.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)

                Dim Entity As New EntityObjects.CLS_Acum_M_Zalbeno_INFO

                ' Both checks protect the row access below. A Nothing table and an empty result
                ' both fall through to returning the blank entity.
                If Not dt Is Nothing Then
                    ' Only row 0 is read. If several rows share the same num_doc, the others are
                    ' ignored.
                    If dt.Rows.Count > 0 Then
                        ' IIf evaluates both branches before choosing. A NULL column becomes ""
                        ' and a non-NULL value is passed through as an Object, so the property's
                        ' type decides the final conversion. The same pattern repeats for every
                        ' column below.
                        Entity.Id = IIf(IsDBNull(dt.Rows(0)("Num_Doc")) = True, "", dt.Rows(0)("Num_Doc"))
                        Entity.ClaveTrabajador = IIf(IsDBNull(dt.Rows(0)("CLAVE_TRABAJADOR")) = True, "",
                                                     dt.Rows(0)("CLAVE_TRABAJADOR"))
                        Entity.ClaveConcepto = IIf(IsDBNull(dt.Rows(0)("CLAVE_CONCEPTO")) = True, "",
                                                   dt.Rows(0)("CLAVE_CONCEPTO"))
                        Entity.ANIO = IIf(IsDBNull(dt.Rows(0)("ANIO")) = True, "", dt.Rows(0)("ANIO"))
                        Entity.Enero = IIf(IsDBNull(dt.Rows(0)("Enero")) = True, "", dt.Rows(0)("Enero"))
                        Entity.Febrero = IIf(IsDBNull(dt.Rows(0)("Febrero")) = True, "", dt.Rows(0)("Febrero"))
                        Entity.Marzo = IIf(IsDBNull(dt.Rows(0)("Marzo")) = True, "", dt.Rows(0)("Marzo"))
                        Entity.Abril = IIf(IsDBNull(dt.Rows(0)("Abril")) = True, "", dt.Rows(0)("Abril"))
                        Entity.Mayo = IIf(IsDBNull(dt.Rows(0)("Mayo")) = True, "", dt.Rows(0)("Mayo"))
                        Entity.Junio = IIf(IsDBNull(dt.Rows(0)("Junio")) = True, "", dt.Rows(0)("Junio"))
                        Entity.Julio = IIf(IsDBNull(dt.Rows(0)("Julio")) = True, "", dt.Rows(0)("Julio"))
                        Entity.Agosto = IIf(IsDBNull(dt.Rows(0)("Agosto")) = True, "", dt.Rows(0)("Agosto"))
                        Entity.Septiembre = IIf(IsDBNull(dt.Rows(0)("Septiembre")) = True, "", dt.Rows(0)("Septiembre"))
                        Entity.Octubre = IIf(IsDBNull(dt.Rows(0)("Octubre")) = True, "", dt.Rows(0)("Octubre"))
                        Entity.Noviembre = IIf(IsDBNull(dt.Rows(0)("Noviembre")) = True, "", dt.Rows(0)("Noviembre"))
                        Entity.Diciembre = IIf(IsDBNull(dt.Rows(0)("Diciembre")) = True, "", dt.Rows(0)("Diciembre"))
                        Entity.clave_empresa = IIf(IsDBNull(dt.Rows(0)("clave_empresa")) = True, "",
                                                   dt.Rows(0)("clave_empresa"))
                        Entity.DESCRIPCION = IIf(IsDBNull(dt.Rows(0)("DESCRIPCION")) = True, "",
                                                 dt.Rows(0)("DESCRIPCION"))
                        Entity.TIPO = IIf(IsDBNull(dt.Rows(0)("TIPO")) = True, "", dt.Rows(0)("TIPO"))
                        Entity.RFC_EMPRESA = IIf(IsDBNull(dt.Rows(0)("RFC_EMPRESA")) = True, "", dt.Rows(0)("RFC_EMPRESA"))
                        Entity.RFC_TRABAJADOR = IIf(IsDBNull(dt.Rows(0)("RFC_TRABAJADOR")) = True, "", dt.Rows(0)("RFC_TRABAJADOR"))
                        Entity.REFERENCIA_SAT = IIf(IsDBNull(dt.Rows(0)("REFERENCIA_SAT")) = True, "", dt.Rows(0)("REFERENCIA_SAT"))
                    End If
                End If

                ' Reached both when a row was mapped and when nothing was found.
                Return Entity
            Catch ex As Exception
                ' Only the inner message is carried forward. It is written to the console and
                ' rethrown as a new Exception, so callers see a prefixed text and not the original
                ' exception type.
                Dim Message As String = String.Format("CLS_AcumuladosMensualActualizadoDAL.GetEntityObject: {0}",
                                                      ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Function

        ''' <summary>
        ''' Builds a list of (column, value, type) entries from the entity and hands it to
        ''' InsertinBook for BookName. It returns whatever integer that call returns. Id is not in
        ''' the list, so the key of the new row is left to InsertinBook.
        ''' </summary>
        Public Function Insert(ByVal EntityObject As EntityObjects.CLS_Acum_M_Zalbeno_INFO) As Integer
            Try
                ' A Nothing argument throws inside the Try. The catch below then wraps it, so the
                ' caller receives "CLS_AcumuladosMensualActualizadoINFO.Insert: No recibí ...".
                If EntityObject IsNot Nothing Then
                    With EntityObject

                        ' Each entry's first argument must match a column name in the book's
                        ' table. Adding a column to the book means adding a matching entry here
                        ' and in Update.
                        Dim ListFields As New List(Of CLS_FieldValues)()
                        With EntityObject
                            ' CLAVE_TRABAJADOR is the only field tagged Varchar. ANIO and the
                            ' twelve month amounts are Number, and the remaining keys and texts
                            ' are Text.
                            ListFields.Add(New CLS_FieldValues("CLAVE_TRABAJADOR", .ClaveTrabajador,
                                                               FieldType.Varchar))
                            ListFields.Add(New CLS_FieldValues("CLAVE_CONCEPTO", .ClaveConcepto, FieldType.Text))
                            ListFields.Add(New CLS_FieldValues("ANIO", .ANIO, FieldType.Number))
                            ListFields.Add(New CLS_FieldValues("Enero", .Enero, FieldType.Number))
                            ListFields.Add(New CLS_FieldValues("Febrero", .Febrero, FieldType.Number))
                            ListFields.Add(New CLS_FieldValues("Marzo", .Marzo, FieldType.Number))
                            ListFields.Add(New CLS_FieldValues("Abril", .Abril, FieldType.Number))
                            ListFields.Add(New CLS_FieldValues("Mayo", .Mayo, FieldType.Number))
                            ListFields.Add(New CLS_FieldValues("Junio", .Junio, FieldType.Number))
                            ListFields.Add(New CLS_FieldValues("Julio", .Julio, FieldType.Number))
                            ListFields.Add(New CLS_FieldValues("Agosto", .Agosto, FieldType.Number))
                            ListFields.Add(New CLS_FieldValues("Septiembre", .Septiembre, FieldType.Number))
                            ListFields.Add(New CLS_FieldValues("Octubre", .Octubre, FieldType.Number))
                            ListFields.Add(New CLS_FieldValues("Noviembre", .Noviembre, FieldType.Number))
                            ListFields.Add(New CLS_FieldValues("Diciembre", .Diciembre, FieldType.Number))
                            ListFields.Add(New CLS_FieldValues("clave_empresa", .clave_empresa, FieldType.Text))
                            ListFields.Add(New CLS_FieldValues("DESCRIPCION", .DESCRIPCION, FieldType.Text))
                            ListFields.Add(New CLS_FieldValues("TIPO", .TIPO, FieldType.Text))
                        ListFields.Add(New CLS_FieldValues("RFC_EMPRESA", .RFC_EMPRESA, FieldType.Text))
                        ListFields.Add(New CLS_FieldValues("RFC_TRABAJADOR", .RFC_TRABAJADOR, FieldType.Text))
                        ListFields.Add(New CLS_FieldValues("REFERENCIA_SAT", .REFERENCIA_SAT, FieldType.Text))
                        End With

                    ' The third argument is passed as Nothing. The global connection is used, not
                    ' the instance's ConnectionString.
                    Return CoreFoundation.eBOOK.DataLayer.Functions.InsertinBook(BookName, ListFields, Nothing,
                                                                                     CONFIG.SystemConnectionString)
                    End With
                Else
                    Throw New Exception("No recibí un parámetro valido para Acumulados Mensual TMP.")
                End If
            Catch ex As Exception
                Dim Message As String = String.Format("CLS_AcumuladosMensualActualizadoINFO.Insert: {0}",
                                                      ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Function

        ''' <summary>
        ''' Sends the same field list as Insert to UpdateinBook, with the entity's Id selecting the
        ''' row to change. Insert and Update must stay in step: a column added to only one of them
        ''' would be written on insert but never changed on update, or the reverse.
        ''' </summary>
        Public Function Update(ByVal EntityObject As EntityObjects.CLS_Acum_M_Zalbeno_INFO) As Integer
            Try
                If EntityObject IsNot Nothing Then
                    With EntityObject

                        Dim ListFields As New List(Of CLS_FieldValues)()
                        With EntityObject
                            ListFields.Add(New CLS_FieldValues("CLAVE_TRABAJADOR", .ClaveTrabajador,
                                                               FieldType.Varchar))
                            ListFields.Add(New CLS_FieldValues("CLAVE_CONCEPTO", .ClaveConcepto, FieldType.Text))
                            ListFields.Add(New CLS_FieldValues("ANIO", .ANIO, FieldType.Number))
                            ListFields.Add(New CLS_FieldValues("Enero", .Enero, FieldType.Number))
                        ListFields.Add(New CLS_FieldValues("Febrero", .Febrero, FieldType.Number))
                        ListFields.Add(New CLS_FieldValues("Marzo", .Marzo, FieldType.Number))
                        ListFields.Add(New CLS_FieldValues("Abril", .Abril, FieldType.Number))
                        ListFields.Add(New CLS_FieldValues("Mayo", .Mayo, FieldType.Number))
                        ListFields.Add(New CLS_FieldValues("Junio", .Junio, FieldType.Number))
                        ListFields.Add(New CLS_FieldValues("Julio", .Julio, FieldType.Number))
                        ListFields.Add(New CLS_FieldValues("Agosto", .Agosto, FieldType.Number))
                        ListFields.Add(New CLS_FieldValues("Septiembre", .Septiembre, FieldType.Number))
                        ListFields.Add(New CLS_FieldValues("Octubre", .Octubre, FieldType.Number))
                        ListFields.Add(New CLS_FieldValues("Noviembre", .Noviembre, FieldType.Number))
                        ListFields.Add(New CLS_FieldValues("Diciembre", .Diciembre, FieldType.Number))
                        ListFields.Add(New CLS_FieldValues("clave_empresa", .clave_empresa, FieldType.Text))
                        ListFields.Add(New CLS_FieldValues("DESCRIPCION", .DESCRIPCION, FieldType.Text))
                        ListFields.Add(New CLS_FieldValues("TIPO", .TIPO, FieldType.Text))
                        ListFields.Add(New CLS_FieldValues("RFC_EMPRESA", .RFC_EMPRESA, FieldType.Text))
                        ListFields.Add(New CLS_FieldValues("RFC_TRABAJADOR", .RFC_TRABAJADOR, FieldType.Text))
                        ListFields.Add(New CLS_FieldValues("REFERENCIA_SAT", .REFERENCIA_SAT, FieldType.Text))
                        End With

                        ' .Id comes from the outer With block, so it is the record key handed to
                        ' the shared update routine. It returns that routine's integer result.
                        Return CoreFoundation.eBOOK.DataLayer.Functions.UpdateinBook(BookName, ListFields, Nothing,
                                                                                     .Id, NASA.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                    End With
                Else
                    Throw New Exception("No recibí un parámetro valido para Acumulados Mensual TMP.")
                End If
            Catch ex As Exception
                ' Same wrapping as Insert: the message is logged to the console and only its text
                ' reaches the caller.
                Dim Message As String = String.Format("CLS_AcumuladosMensualActualizadoDAL.Update: {0}",
                                                      ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Function

        ''' <summary>
        ''' Sends two statements as one batch: it empties the header table of the book named
        ''' "Acumulados Mensual_TMP", then sets FOL_ACT to 1 on the DBCONF_BLOQ row whose DES_BLOQ
        ''' has that same name. A failure in either statement is rethrown with a "TrucateBookAcum:"
        ''' prefix and is not written to the console.
        ''' </summary>
        Sub TruncateBookTmpAcum()
            Try
                ' CLS_MAESTRA is used only to resolve the TMP book's physical header table name.
                Dim objCLS_BOOK_DAL As New CLS_MAESTRA()
                objCLS_BOOK_DAL.ConnectionString = CONFIG.SystemConnectionString
                Dim strSQL As String = String.Empty
                ' The trailing space in this format string separates the TRUNCATE from the UPDATE
                ' appended next, because both go out in one string.
                strSQL += String.Format("TRUNCATE TABLE {0} ",
                                        objCLS_BOOK_DAL.GetHeaderTableName(String.Format("{0}_TMP", BookName)))
                ' The book name here must match the one used for the TRUNCATE above, so that
                ' clearing the table and resetting FOL_ACT refer to the same book.
                strSQL += String.Format("UPDATE DBCONF_BLOQ SET FOL_ACT= 1 WHERE DES_BLOQ IN ('{0}')",
                                        String.Format("{0}_TMP", BookName))
                SqlHelper.ExecuteNonQuery(strSQL, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("TrucateBookAcum:{0}", ex.Message))
            End Try
        End Sub
#End Region

#Region "CRUD SAT"

        Public Function GetAcumZalbeno(ByVal RFC As String, ByVal Year As Integer, ByVal Meses As String,
                                       ByVal TypeImport As String) As DataTable
            Try
                Dim HeaderName As String = CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName(
                    String.Format("{0}_TMP", BookName), CONFIG.SystemConnectionString)

                Dim HeaderNameCondicio As String = CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName(
                    "Condicionales para consultar", CONFIG.SystemConnectionString)
                Dim HeaderNameRC As String = CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName(
                    "Reglas conceptos", CONFIG.SystemConnectionString)
                Dim DetailNameRC As String = CoreFoundation.eBOOK.DataLayer.Functions.GetDetailTableName(
                    "Reglas conceptos", CONFIG.SystemConnectionString)

                Dim query As String = String.Empty

                ' The test trims and upper-cases TypeImport, so " catalogoSat " picks the SAT
                ' script. Any other text, including an empty string, picks the general script. A
                ' Nothing TypeImport fails here, and the error is rethrown with the
                ' "GetAcumZalbeno:" prefix.
                If Not TypeImport.Trim.ToUpper = "CATALOGOSAT" Then
                    ' RFC is trimmed and its single quotes are doubled, so "AB'C " becomes
                    ' "AB''C". Year goes in as its digits, and Meses is inserted exactly as
                    ' received. "dbRulesConcepts " keeps its trailing space and gets one back, so
                    ' that it cannot match the start of "dbRulesConceptsDet". That longer name is
                    ' then replaced separately with the detail table.
                    query = My.Resources.Acum_Mensual_Migracion_Zalbeno.ToString(). _
                        Replace("@CLAVE_EMPRESA", RFC.Trim().Replace("'", "''")). _
                        Replace("@YEAR", Year). _
                        Replace("dbRulesConcepts ", HeaderNameRC & " "). _
                        Replace("dbRulesConceptsDet", DetailNameRC). _
                        Replace("dbAcum_M_Zalbeno", HeaderName). _
                        Replace("TRABACUM_M_CONSULT", HeaderNameCondicio). _
                        Replace("@MESES", Meses)
                Else
                    ' This script gets only the TMP header and conditional table replacements. The
                    ' rules-concept names looked up above are not used on this branch.
                    query = My.Resources.Acum_Mensual_Migracion_Zalbeno_ConceptosSAT.ToString(). _
                        Replace("@CLAVE_EMPRESA", RFC.Trim().Replace("'", "''")). _
                        Replace("@YEAR", Year). _
                        Replace("dbAcum_M_Zalbeno", HeaderName). _
                        Replace("TRABACUM_M_CONSULT", HeaderNameCondicio). _
                        Replace("@MESES", Meses)
                End If

                ' The query is run with 9999 passed as the third argument to SqlHelper. The
                ' resulting DataTable is returned to the caller without changes.
                Return SqlHelper.ExecuteDatatable(query.ToString(), CONFIG.SystemConnectionString, 9999)

            Catch ex As Exception
                ' Any failure, from a name lookup, the substitutions or the query itself, reaches
                ' the caller with only its message, prefixed "GetAcumZalbeno:".
                Throw New Exception(String.Format("GetAcumZalbeno:{0}", ex.Message))
            End Try
        End Function

#End Region

    End Class

End Namespace
