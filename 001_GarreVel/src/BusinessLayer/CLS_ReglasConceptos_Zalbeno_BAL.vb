' Defines the "Reglas conceptos" book and loads its rules from a spreadsheet. GetBookStructure
' combines a book description over the dbRulesConcepts header and dbRulesConceptsDet detail tables
' with the field template from GetTemplateFieldCollection. UpdateReglasConceptosZalbeno runs
' GetData and then SaveRegla. GetData fetches the spreadsheet from a shared folder, or falls back
' to an embedded copy. SaveRegla turns the first sheet into header and detail rows, empties the
' book and bulk-inserts both tables. Save and GetEntityObject handle single records through the
' data layer.
Imports GarreVel.DataLayer
Imports GarreVel.EntityObjects

Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer

Imports NASA.CONSOFT.CoreFoundation.eBook
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.EntityObjects
Imports NASA.PROCNASA.BusinessLayer
Imports NASA.PROCNASA.GLOBAL

Namespace BusinessLayer

    Public Class CLS_ReglasConceptos_Zalbeno_BAL

        ''' <summary>
        ''' Used as the book's name and description, and as the key SaveRegla passes to GetStructure
        ''' for both tables.
        ''' </summary>
        Public Const BookName As String = "Reglas conceptos"
        Public Const SubSetName As String = "SubSet-Reglas conceptos"
        ''' <summary>
        ''' Used by Save and built by either constructor, with the given connection string or with
        ''' none. SaveRegla and GetEntityObject create their own DAL instances instead.
        ''' </summary>
        Private m_EntityObjectDAL As CLS_ReglasConceptos_Zalbeno_DAL

        Private m_ConnectionString As String
        Public Const TemplateVersion As String = "1.0.0.3"

        Public Property ConnectionString() As String
            Get
                Return m_ConnectionString
            End Get
            Set(ByVal value As String)
                m_ConnectionString = value
            End Set
        End Property

        Public Sub New()
            Me.m_EntityObjectDAL = New CLS_ReglasConceptos_Zalbeno_DAL
        End Sub

        Public Sub New(ByVal Con As String)
            Me.m_ConnectionString = Con
            Me.m_EntityObjectDAL = New CLS_ReglasConceptos_Zalbeno_DAL(Con)
        End Sub

        ''' <summary>
        ''' Builds the fields from comma-separated specs: name, description, datatype, length, base
        ''' field and section. The E fields match the columns SaveRegla writes to header rows, and
        ''' the D fields match those of detail rows. CLAVE_CONCEPTO, CONCEPTO and TIPO appear in
        ''' both sections.
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            Dim lstCampos As New List(Of String)()

            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "CLAVE_CONCEPTO", "Clave Concepto", "Clave", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "CONCEPTO", " Concepto", "Texto", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "TIPO", "Tipo conceptos", "Texto", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "EXISTECONCEPTO", "Existe Concepto", "SINO", "1", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "EXCLUSIVO_TRABAJADOR", "Exclusivo trabajador", "Texto", "100", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "DOBLE_REFERENCIA", "Doble referencia", "Texto", "100", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "CONSERVARTODO", "Conservar todo", "SINO", "1", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "CLAVE_CONCEPTO", "Clave Concepto", "Clave", "50", "0", "D"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "CONCEPTO", " Concepto", "Texto", "50", "0", "D"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "TIPO", "Tipo conceptos", "Texto", "50", "0", "D"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "OPERACION", "Operacion", "SINO", "1", "0", "D"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "CONSERVAR", "Conservar", "SINO", "1", "0", "D"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "EXISTCONCEPTO", "Verificar Existe Concepto", "Texto", "50", "0", "D"))

            '''''Crear la colección de TemplateFields '''''
            Dim oTemplateFields As New CLS_Template_Field_Collection()
            ' Fields are stacked in one column, and Y and tab index grow before each field. The
            ' first field gets Y=25 and TabIndex=5, and the thirteenth gets Y=265 and TabIndex=65.
            Dim sRecord As String()
            Dim X As Double = 5
            Dim HeightSeparation As Double = 20
            Dim TAB As Double = 0
            Dim TABSeparation As Double = 5
            For Each sCampo As String In lstCampos
                Dim oTemplateField As New CLS_Template_Fields()

                ' Splitting on commas fixes the column positions, so a description that contains a
                ' comma would shift every later column.
                sRecord = sCampo.Split(","c)
                X += HeightSeparation
                TAB += TABSeparation

                oTemplateField.Coord_X = 5
                oTemplateField.Coord_Y = X
                oTemplateField.TabIndex = TAB
                oTemplateField.Hide = False
                oTemplateField.isMandatory = False
                oTemplateField.FieldName = sRecord(0)
                oTemplateField.Description = sRecord(1)
                ' A datatype not listed here leaves FieldType unset; only Numero also clears
                ' Letter.
                Select Case sRecord(2) 'Datatype
                    Case "Texto"
                        oTemplateField.FieldType = "TEXTO"
                    Case "Clave"
                        oTemplateField.FieldType = "CLAVE"
                    Case "Numero"
                        oTemplateField.FieldType = "NUMERO"
                        oTemplateField.Letter = "" 'mientras
                    Case "Fecha"
                        oTemplateField.FieldType = "FECHA"
                    Case "Archivo"
                        oTemplateField.FieldType = "ARCHIVO"
                    Case "SINO"
                        oTemplateField.FieldType = "SINO"
                End Select
                ' A "0" in the length or base-field column leaves that property at its default.
                If sRecord(3) <> "0" Then
                    oTemplateField.Length = sRecord(3) 'Length
                End If
                If sRecord(4) <> "0" Then
                    oTemplateField.BaseField = sRecord(4)
                End If

                oTemplateField.Width = 112
                oTemplateField.Read_Only = False
                oTemplateField.DefaultValue = ""

                ' Any section code other than E or D leaves SectionType and ActualizaChecka unset.
                If sRecord(5) = "E" Then
                    oTemplateField.SectionType = "E"c
                    oTemplateField.ActualizaChecka = True
                ElseIf sRecord(5) = "D" Then
                    oTemplateField.SectionType = "D"c
                    oTemplateField.ActualizaChecka = True
                End If

                oTemplateFields.Add(oTemplateField)
            Next

            Return oTemplateFields
        End Function


        ''' <summary>
        ''' Errors are rewrapped with the method name and keep the original as the inner exception.
        ''' </summary>
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure

            Dim oBookStructure As CLS_BookStructure = Nothing
            Try

                '''''''Creando el BookInfo del Libro '''''''
                Dim oBookInfo As New CLS_BookInfo()
                With oBookInfo
                    .Description = BookName
                    .HeaderTableName = "dbRulesConcepts"
                    .DetailTableName = "dbRulesConceptsDet"
                    .Name = BookName
                    .IsForModule = True
                    .ModuleName = AssemblyName
                End With

                '''''''Creando el Template de los Campos'''''''
                Dim oTemplate As New CLS_Template()
                With oTemplate
                    .Description = BookName
                    .Fields = GetTemplateFieldCollection()
                    .Version = TemplateVersion
                End With

                '''''''Creando el Book Structure '''''''
                oBookStructure = New CLS_BookStructure(AssemblyName, oBookInfo, "Book para el registro de ABCTrabajadores", oTemplate)

            Catch ex As Exception
                Dim Descripcion As String = String.Format("CLS_ReglasConceptos_Zalbeno_BAL.GetBookStructure: {0}", ex.Message)
                Throw New Exception(Descripcion, ex)
            End Try
            Return oBookStructure

        End Function

        ''' <summary>
        ''' Reads through a new CLS_ABCTrabajadoresDAL built without a connection string, not
        ''' through the instance held by this class. Failures are printed to the console and
        ''' rethrown with the message text only, without the original as the inner exception.
        ''' </summary>
        Public Function GetEntityObject(ByVal Id As Integer) As CLS_ABCTrabajadoresInfo
            Try
                Dim oDAL As New CLS_ABCTrabajadoresDAL
                Return oDAL.GetEntityObject(Id)
            Catch ex As Exception
                Dim Descripcion As String = String.Format("CLS_ReglasConceptos_Zalbeno_BAL.GetEntityObject: {0}", ex.Message)
                Console.WriteLine(Descripcion)
                Throw New Exception(Descripcion)
            End Try
        End Function

        Public Function Save(ByVal EntityObject As CLS_ReglasConceptos_Zalbeno_INFO) As Integer
            Dim Id As Integer = 0
            Try
                If Not EntityObject Is Nothing Then
                    With EntityObject
                        ' An Id of 0 inserts and returns the Id the DAL gives back; any other Id
                        ' updates and returns that same Id.
                        If EntityObject.Id = 0 Then
                            Id = m_EntityObjectDAL.Insert(EntityObject)

                        Else
                            m_EntityObjectDAL.Update(EntityObject)
                            Id = .Id
                        End If
                    End With
                    Return Id
                Else
                    ' This throw is caught by the Catch below, so the caller sees
                    ' "CLS_ReglasConceptos_Zalbeno_BAL.Save: " followed by this message.
                    Throw New Exception("No recibí el parámetro correcto para guardar los datos.")
                End If
            Catch ex As Exception
                Dim Descripcion As String = String.Format("CLS_ReglasConceptos_Zalbeno_BAL.Save: {0}", ex.Message)
                Console.WriteLine(Descripcion)
                Throw New Exception(Descripcion)
            End Try
        End Function

        ''' <summary>
        ''' GetData must run first, and SaveRegla reads only the first sheet of the data set it
        ''' returns.
        ''' </summary>
        Public Sub UpdateReglasConceptosZalbeno()
            Dim dataFile As DataSet = GetData()
            SaveRegla(dataFile)
        End Sub


        Friend Function GetData() As DataSet

            Dim fileName As String = "ReglasConceptosZalbeno.xls"
            Dim source As String = IO.Path.Combine(Environment.CurrentDirectory, fileName)
            ' The resource path and file name are joined by plain concatenation, so the resource
            ' must end with a separator.
            Dim shared_file As String = String.Format("{0}{1}", My.Resources.FolderCatalogueSAT, fileName)


            Dim clienteWeb As New System.Net.WebClient
            Dim descargado As Boolean = False
            ' Any failure, including a path that is not a valid URI, only leaves descargado False.
            ' The embedded copy is then written to the same staging path, so a file is in place
            ' unless that write fails.
            Try
                clienteWeb.DownloadFile(New Uri(shared_file), source)
                descargado = True
            Catch ex As Exception

            End Try
            clienteWeb.Dispose()

            If descargado = False Then
                CLS_FileAccess.WriteFile(source, My.Resources.ReglasConceptosZalbeno)
            End If
            Dim dsReglas As DataSet = CLS_Excel.GetExcelData(source)

            If (IO.File.Exists(source)) Then
                IO.File.Delete(source)
            End If

            Return dsReglas
        End Function


        ''' <summary>
        ''' Rebuilds the whole book from the first sheet. It makes one header row per top-level
        ''' concept and one detail row per keyed concept, then bulk-inserts both tables. Returns 1
        ''' on success; errors are rethrown with the class-name prefix and the message text only.
        ''' </summary>
        Public Function SaveRegla(ByVal Data As DataSet) As Integer

            Try

                Dim oStructureDAL As New CLS_StructureBook_DAL
                Dim dal_book As New CLS_ReglasConceptos_Zalbeno_DAL
                Dim mdal As New CLS_MAESTRA
                Dim cve_bloq As Integer
                Dim fecha As Date
                Dim str_fecha As String
                '''''''CREAR DATA TABLES CON ESTRUCTURA DE DETALLE Y ENCABEZADO '''''
                Dim dt_bal, dt_gen, dt_str, data_to_save As DataTable

                ' The book id is looked up by the header table name over the system connection,
                ' not over this instance's ConnectionString.
                mdal.ConnectionString = CONFIG.SystemConnectionString
                cve_bloq = mdal.GetBookIdbyTableName(dal_book.GetNameTableHeader)
                ' Today at midnight, whatever the culture's short date format.
                fecha = Date.Today
                str_fecha = fecha

                ' dt_bal takes the header layout (structure 1) and dt_str the detail layout
                ' (structure 2); the two passes below fill them.
                dt_gen = Data.Tables(0)
                '''''''Para el destino'''''
                dt_bal = oStructureDAL.GetStructure(BookName, 1)
                ''''' Para el Origen ''' 
                dt_str = oStructureDAL.GetStructure(BookName, 2)

                'Valida que la hoja tenga registros
                If (Not dt_gen Is Nothing AndAlso dt_gen.Rows.Count > 0) Then
                    ' The book is emptied only when the first sheet has rows, after both passes
                    ' below. With an empty sheet, the loop below still writes the two empty
                    ' structure tables and passes a row count of 0.
                    ' NUM_DOC counts header rows only, from 1 in sheet order. A sheet with headers
                    ' A, B and a child of A gives A=1, B=2, and the child gets 1.
                    Dim id = 1
                    For Each dr As DataRow In dt_gen.Rows
                        ' Rows with a blank key are skipped in both passes. A blank PADRE marks a
                        ' top-level concept, which becomes a header row.
                        If (Not String.IsNullOrEmpty(dr("CLAVE_CONCEPTO").ToString.Trim())) Then
                            If (String.IsNullOrEmpty(dr("PADRE").ToString.Trim())) Then
                                'Inserta cabecera
                                Dim NewRow As DataRow = dt_bal.NewRow()
                                NewRow("CVE_BLOQ") = cve_bloq
                                NewRow("NUM_DOC") = id
                                NewRow("FHA_ALTA") = str_fecha
                                NewRow("USUARIO") = gUsuario.Login
                                NewRow("CLAVE_CONCEPTO") = dr("CLAVE_CONCEPTO").ToString.Trim()
                                NewRow("CONCEPTO") = dr("CONCEPTO").ToString.Trim()
                                NewRow("TIPO") = dr("TIPO").ToString.Trim()
                                ' Flag cells hold integer text: 1 or any other non-zero number
                                ' gives True, 0 gives False, and a blank leaves the column unset.
                                ' Non-numeric text throws and aborts the whole import.
                                If Not String.IsNullOrWhiteSpace(dr("EXISTECONCEPTO").ToString) = True Then
                                    NewRow("EXISTECONCEPTO") = Convert.ToBoolean(Convert.ToInt32(dr("EXISTECONCEPTO")))
                                End If

                                NewRow("EXCLUSIVO_TRABAJADOR") = dr("EXCLUSIVO_TRABAJADOR").ToString.Trim()
                                NewRow("DOBLE_REFERENCIA") = dr("DOBLE_REFERENCIA").ToString.Trim()
                                If Not String.IsNullOrWhiteSpace(dr("CONSERVARTODO").ToString) = True Then
                                    NewRow("CONSERVARTODO") = Convert.ToBoolean(Convert.ToInt32(dr("CONSERVARTODO")))
                                End If
                                dt_bal.Rows.Add(NewRow)
                                id = id + 1

                            End If
                        End If
                    Next


                    Dim dr_search As DataRow()
                    dr_search = New DataRow(-1) {}
                    ' In the second pass, every keyed row becomes a detail row under its header's
                    ' NUM_DOC, top-level rows included. A top-level row finds itself by key,
                    ' concept and type, and a child finds the header whose CLAVE_CONCEPTO equals
                    ' its PADRE. Quotes are doubled for the Select filter, so a key such as A'B
                    ' still matches.
                    For Each dr As DataRow In dt_gen.Rows
                        If (Not String.IsNullOrEmpty(dr("CLAVE_CONCEPTO").ToString.Trim())) Then
                            Dim record As DataRow = dt_str.NewRow()

                            If (String.IsNullOrEmpty(dr("PADRE").ToString.Trim())) Then
                                dr_search = dt_bal.Select(String.Format("CLAVE_CONCEPTO = '{0}' and CONCEPTO = '{1}' and TIPO = '{2}'", dr("CLAVE_CONCEPTO").ToString.Trim().Replace("'", "''"), dr("CONCEPTO").ToString.Trim().Replace("'", "''"), dr("TIPO").ToString.Trim().Replace("'", "''")))
                            Else
                                dr_search = dt_bal.Select(String.Format("CLAVE_CONCEPTO = '{0}'", dr("PADRE").ToString.Trim().Replace("'", "''")))
                            End If
                            record("CVE_BLOQ") = cve_bloq
                            ' If PADRE names no top-level key, the search result is empty and this
                            ' index throws, which stops the import before the book is truncated.
                            ' With duplicate header keys, the first row Select returns is used.
                            record("NUM_DOC") = Convert.ToInt32(dr_search(0)("NUm_DOC"))
                            record("FHA_ALTA") = str_fecha
                            record("USUARIO") = gUsuario.Login
                            record("Num_Doc") = Convert.ToInt32(dr_search(0)("NUm_DOC"))
                            record("CLAVE_CONCEPTO") = dr("CLAVE_CONCEPTO").ToString.Trim()
                            record("CONCEPTO") = dr("CONCEPTO").ToString.Trim()
                            record("TIPO") = dr("TIPO").ToString.Trim()
                            ' Unlike CONSERVAR, a blank OPERACION is stored as False rather than
                            ' left unset.
                            record("OPERACION") = (Not String.IsNullOrEmpty(dr("OPERACION").ToString) AndAlso Convert.ToBoolean(Convert.ToInt32(dr("OPERACION"))))
                            If Not String.IsNullOrWhiteSpace(dr("CONSERVAR").ToString) = True Then
                                record("CONSERVAR") = Convert.ToBoolean(Convert.ToInt32(dr("CONSERVAR")))
                            End If

                            ' EXISTCONCEPTO is copied as read, without trimming or conversion.
                            record("EXISTCONCEPTO") = dr("EXISTCONCEPTO")
                            dt_str.Rows.Add(record)

                        End If
                    Next
                    ' Truncation comes only after both passes succeed, so a sheet that fails to
                    ' convert leaves the existing rules in place.
                    dal_book.TruncateBook()
                End If


                Dim lista_table As New List(Of String)()
                lista_table.Add(dal_book.GetNameTableHeader())
                lista_table.Add(dal_book.GetNameTableDet())
                For Each nom_table As String In lista_table


                    ' Only the literal detail table name selects dt_str, and any other name, the
                    ' header's included, gets dt_bal. GetNameTableDet must therefore return
                    ' exactly dbRulesConceptsDet.
                    If (nom_table = "dbRulesConceptsDet") Then
                        data_to_save = dt_str
                    Else
                        data_to_save = dt_bal
                    End If
                    ' Header rows are inserted before detail rows. UpdateFolAct then gets the
                    ' count just inserted: for example, 3 headers and 8 details give 3 and 8.
                    oStructureDAL.BulkIns(nom_table, data_to_save)
                    oStructureDAL.UpdateFolAct(nom_table, data_to_save.Rows.Count)

                Next
                Return 1

            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ReglasConceptos_Zalbeno_BAL:{0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
