' Business layer for payroll calculation concepts: it describes their form template and book,
' wraps a data-layer object for lookup, save and delete, and sets up a filtered subset with six
' external-program buttons. The setup methods (GetOrCreateDefaultSubset, GetFilter_TipoCalculo,
' GetHelpId, SetHelpDefault) follow a find-or-create pattern keyed on fixed names, so repeated
' calls reuse what already exists. Export writes either a pipe-separated Calculo.txt plus one text
' file per stored procedure, or a schema-bearing XML table. The matching imports parse the whole
' input first, then call Delete for each existing concept, then rebuild each one through
' NewConceptoCalculo, which creates the stored procedure, its ten parameters and the concept row
' in that order.
Imports System.IO
Imports System.Text
Imports NASA.CONSOFT.CoreFoundation.eBook
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports NASA.CONSOFT.CoreFoundation.eBook.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports eBook = NASA.CONSOFT.CoreFoundation.eBook

Namespace BusinessLayer
    ''' <summary>
    ''' Holds no per-call state apart from the shared data-layer object used by Save; every other
    ''' data method builds its own data-layer instance, so callers can create instances freely, as
    ''' Importa and NewConceptoCalculo do.
    ''' </summary>
    Public Class CLS_ConceptosCalculoBAL

        ''' <summary>
        ''' Lookup key for the book: GetBookStructure names the book with it,
        ''' GetOrCreateDefaultSubset and GetHelpId find the book's id through it, and the help
        ''' entry's description is derived from it, so renaming it makes every find-or-create method
        ''' build new records.
        ''' </summary>
        Public Const BookName As String = "Nom_ConceptosCalculo"
        ''' <summary>
        ''' Code under which the subset is stored and looked up; GetOrCreateDefaultSubset only
        ''' creates a subset when no configuration with this code exists.
        ''' </summary>
        Public Const SubSetName As String = "SubSet-Nom_ConceptosCalculo"
        ''' <summary>
        ''' Shared by Save for both Insert and Update; no other method uses this instance.
        ''' </summary>
        Dim m_EntityObjectDAL As DataLayer.CLS_ConseptosCalculoDAL = New DataLayer.CLS_ConseptosCalculoDAL
        ''' <summary>
        ''' Stamped on the template built in GetBookStructure.
        ''' </summary>
        Public Const TemplateVersion As String = "4.4.6.2"

        ''' <summary>
        ''' Builds the eleven field definitions of the header section ("E") in a fixed order, each
        ''' placed one row below the previous one on the form.
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            Dim Lista As CLS_Template_Field_Collection = New CLS_Template_Field_Collection()
            Dim TEditor As CLS_Template_Fields = New CLS_Template_Fields()
            ' coorY is bumped by coorX (20) before each field and tabIndex by tabStep (5), so
            ' fields land at Y = 25, 45, 65 … 225 with tab indexes 5, 10 … 55.
            Dim coorY As Double = 5
            Dim coorX As Double = 20
            Dim tabIndex As Double = 0
            Dim tabStep As Double = 5
            Dim defaultValue As String = ""

            coorY += coorX
            tabIndex += tabStep
            'Agregar el campo CLAVE
            TEditor = New CLS_Template_Fields()
            TEditor.BaseField = 1
            TEditor.Coord_X = 5
            TEditor.Coord_Y = coorY
            TEditor.Description = "Clave"
            TEditor.FieldName = "Clave"
            TEditor.FieldType = "TEXTO"
            TEditor.isMandatory = False
            TEditor.TabIndex = tabIndex
            TEditor.Width = 112
            TEditor.Hide = False
            TEditor.Length = 50
            TEditor.Read_Only = False
            TEditor.DefaultValue = ""
            TEditor.SectionType = "E"c
            TEditor.ActualizaChecka = True

            Lista.Add(TEditor)
            'Agregar el campo Descripcion
            coorY += coorX
            tabIndex += tabStep
            TEditor = New CLS_Template_Fields()
            TEditor.BaseField = 2
            TEditor.Coord_X = 5
            TEditor.Coord_Y = coorY
            TEditor.Description = "Descripcion"
            TEditor.FieldName = "Descripcion"
            TEditor.FieldType = "TEXTO"
            TEditor.isMandatory = False
            TEditor.TabIndex = tabIndex
            TEditor.Width = 300
            TEditor.Hide = False
            TEditor.Length = 500
            TEditor.Read_Only = False
            TEditor.DefaultValue = ""
            TEditor.SectionType = "E"c
            TEditor.ActualizaChecka = True

            Lista.Add(TEditor)
            'Agrega el campo orden
            coorY += coorX
            tabIndex += tabStep
            ' Orden is the sort position per calculation type; GetMaxOrden returns the highest
            ' value through the data layer.
            TEditor = New CLS_Template_Fields()
            TEditor.Coord_X = 5
            TEditor.Coord_Y = coorY
            TEditor.Description = "Orden"
            TEditor.FieldName = "Orden"
            TEditor.FieldType = "NUMERO"
            TEditor.isMandatory = False
            TEditor.TabIndex = tabIndex
            TEditor.Width = 112
            TEditor.Hide = False
            TEditor.Read_Only = False
            TEditor.DefaultValue = ""
            TEditor.Letter = "A"
            TEditor.SectionType = "E"c
            TEditor.ActualizaChecka = True

            Lista.Add(TEditor)
            'Agrega Campo tipocalculo
            coorY += coorX
            tabIndex += tabStep
            TEditor = New CLS_Template_Fields()
            TEditor.Coord_X = 5
            TEditor.Coord_Y = coorY
            TEditor.Description = "TipoCalculo"
            TEditor.FieldName = "TipoCalculo"
            ' Declared with type "CLAVE", unlike the numeric fields; SetHelpDefault later finds
            ' this field by name and attaches the calculation-type help to it.
            TEditor.FieldType = "CLAVE"
            TEditor.isMandatory = False
            TEditor.TabIndex = tabIndex
            TEditor.Width = 112
            TEditor.Hide = False
            TEditor.Read_Only = False
            TEditor.DefaultValue = ""
            TEditor.Letter = "B"
            TEditor.SectionType = "E"c
            TEditor.ActualizaChecka = True

            Lista.Add(TEditor)

            'Agrega Campo tipoProcedimiento
            coorY += coorX
            tabIndex += tabStep
            TEditor = New CLS_Template_Fields()
            TEditor.Coord_X = 5
            TEditor.Coord_Y = coorY
            TEditor.Description = "IdProcedimiento"
            ' Links the concept to a stored procedure record; NewConceptoCalculo fills it with the
            ' procedure id it has just saved, and Exporta uses it to fetch the procedure text.
            TEditor.FieldName = "IdProcedimiento"
            TEditor.FieldType = "NUMERO"
            TEditor.isMandatory = False
            TEditor.TabIndex = tabIndex
            TEditor.Width = 112
            TEditor.Hide = False
            TEditor.Read_Only = False
            TEditor.DefaultValue = ""
            TEditor.Letter = "C"
            TEditor.SectionType = "E"c
            TEditor.ActualizaChecka = True

            Lista.Add(TEditor)

            'Agrega Campo Captu1
            coorY += coorX
            tabIndex += tabStep
            TEditor = New CLS_Template_Fields()
            TEditor.Coord_X = 5
            TEditor.Coord_Y = coorY
            TEditor.Description = "Cap1"
            TEditor.FieldName = "Cap1"
            TEditor.FieldType = "NUMERO"
            TEditor.isMandatory = False
            TEditor.TabIndex = tabIndex
            TEditor.Width = 112
            ' Cap1 and every field after it are created hidden; their descriptions echo the output
            ' parameters (@CAP1, @CAP2, @CAP3, @TOTAL, @EXENTO, @GRAVADO) that NewConceptoCalculo
            ' adds to each procedure.
            TEditor.Hide = True
            TEditor.Read_Only = False
            TEditor.DefaultValue = ""
            TEditor.Letter = "D"
            TEditor.SectionType = "E"c
            TEditor.ActualizaChecka = True

            Lista.Add(TEditor)
            'Agrega Campo Captu2
            coorY += coorX
            tabIndex += tabStep
            TEditor = New CLS_Template_Fields()
            TEditor.Coord_X = 5
            TEditor.Coord_Y = coorY
            TEditor.Description = "Cap2"
            TEditor.FieldName = "Cap2"
            TEditor.FieldType = "NUMERO"
            TEditor.isMandatory = False
            TEditor.TabIndex = tabIndex
            TEditor.Width = 112
            TEditor.Hide = True
            TEditor.Read_Only = False
            TEditor.DefaultValue = ""
            TEditor.Letter = "E"
            TEditor.SectionType = "E"c
            TEditor.ActualizaChecka = True

            Lista.Add(TEditor)
            'Agrega Campo Captu3
            coorY += coorX
            tabIndex += tabStep
            TEditor = New CLS_Template_Fields()
            TEditor.Coord_X = 5
            TEditor.Coord_Y = coorY
            TEditor.Description = "Cap3"
            TEditor.FieldName = "Cap3"
            TEditor.FieldType = "NUMERO"
            TEditor.isMandatory = False
            TEditor.TabIndex = tabIndex
            TEditor.Width = 112
            TEditor.Hide = True
            TEditor.Read_Only = False
            TEditor.DefaultValue = ""
            TEditor.Letter = "F"
            TEditor.SectionType = "E"c
            TEditor.ActualizaChecka = True

            Lista.Add(TEditor)

            coorY += coorX
            tabIndex += tabStep
            TEditor = New CLS_Template_Fields()
            TEditor.Coord_X = 5
            TEditor.Coord_Y = coorY
            TEditor.Description = "Total"
            TEditor.FieldName = "Total"
            TEditor.FieldType = "NUMERO"
            TEditor.isMandatory = False
            TEditor.TabIndex = tabIndex
            TEditor.Width = 112
            TEditor.Hide = True
            TEditor.Read_Only = False
            TEditor.DefaultValue = ""
            TEditor.Letter = "G"
            TEditor.SectionType = "E"c
            TEditor.ActualizaChecka = True

            Lista.Add(TEditor)

            coorY += coorX
            tabIndex += tabStep
            TEditor = New CLS_Template_Fields()
            TEditor.Coord_X = 5
            TEditor.Coord_Y = coorY
            TEditor.Description = "Exento"
            TEditor.FieldName = "Exento"
            TEditor.FieldType = "NUMERO"
            TEditor.isMandatory = False
            TEditor.TabIndex = tabIndex
            TEditor.Width = 112
            TEditor.Hide = True
            TEditor.Read_Only = False
            TEditor.DefaultValue = ""
            TEditor.Letter = "H"
            TEditor.SectionType = "E"c
            TEditor.ActualizaChecka = True

            Lista.Add(TEditor)

            coorY += coorX
            tabIndex += tabStep
            TEditor = New CLS_Template_Fields()
            TEditor.Coord_X = 5
            TEditor.Coord_Y = coorY
            TEditor.Description = "Grabado"
            TEditor.FieldName = "Grabado"
            TEditor.FieldType = "NUMERO"
            TEditor.isMandatory = False
            TEditor.TabIndex = tabIndex
            TEditor.Width = 112
            TEditor.Hide = True
            TEditor.Read_Only = False
            TEditor.DefaultValue = ""
            TEditor.Letter = "I"
            TEditor.SectionType = "E"c
            TEditor.ActualizaChecka = True

            Lista.Add(TEditor)
            ' The collection is new on each call, so callers may change it without affecting later
            ' calls.
            Return Lista
        End Function

        ''' <summary>
        ''' Combines book metadata (header and detail table names, module name) with a template
        ''' built from GetTemplateFieldCollection; AssemblyName fills both the module name and the
        ''' structure's first argument.
        ''' </summary>
        Public Function GetBookStructure(AssemblyName As String) As CLS_BookStructure
            Dim Template As CLS_Template
            Dim BookInfo As CLS_BookInfo
            Dim BookStructure As CLS_BookStructure = Nothing
            Try
                BookInfo = New CLS_BookInfo()
                With BookInfo
                    .Description = "Nomina Conceptos Para Calculo"
                    .HeaderTableName = "Nom_ConceptosCalculoENC"
                    .DetailTableName = "Nom_ConceptosCalculoDET"
                    .Name = BookName
                    .IsForModule = True
                    .ModuleName = AssemblyName
                End With
                Template = New CLS_Template()
                With Template
                    .Description = BookName
                    .Fields = GetTemplateFieldCollection()
                    .Version = TemplateVersion
                End With
                BookStructure = New CLS_BookStructure(AssemblyName, BookInfo, "Book para el registro de Conceptos pra el Calculo de Nomina", Template)
            Catch ex As Exception
                ' Unlike the data methods below, this wrap keeps the original exception as
                ' InnerException, so its stack trace stays available.
                Dim msg As String = String.Format("CLS_ConceptosCalculoBAL.GetBookStructure: {0}", ex.Message)
                Throw New Exception(msg, ex)
            End Try
            Return BookStructure
        End Function

        ''' <summary>
        ''' Thin wrapper over the data layer; on failure the message is written to the console and
        ''' rethrown in a new exception that carries only the message text.
        ''' </summary>
        Public Function GetEntityObject(ConceptoCalculoInfo As EntityObjects.CLS_ConceptosCalculoInfo) As EntityObjects.CLS_ConceptosCalculoInfo
            Try
                Dim DA As New DataLayer.CLS_ConseptosCalculoDAL()
                Return DA.GetEntityObject(ConceptoCalculoInfo)
            Catch ex As Exception
                Dim msg As String = String.Format("CLS_ConceptosCalculoBAL.GetEntityObject: {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' Same pattern as the overload above, looking the concept up by its numeric id instead of
        ''' by a filled info object.
        ''' </summary>
        Public Function GetEntityObject(Id As Integer) As EntityObjects.CLS_ConceptosCalculoInfo
            Try
                Dim DA As New DataLayer.CLS_ConseptosCalculoDAL()
                Return DA.GetEntityObject(Id)
            Catch ex As Exception
                Dim msg As String = String.Format("CLS_ConceptosCalculoBAL.GetEntityObject: {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' Returns the concepts for one calculation type; Exporta, Importa and ImportaFromXML all
        ''' pass 0 and work on whatever set the data layer returns for it.
        ''' </summary>
        Public Function GetConceptosCalculo(TipoCalculo As Double) As Generic.List(Of EntityObjects.CLS_ConceptosCalculoInfo)
            Try
                Dim DA As New DataLayer.CLS_ConseptosCalculoDAL()
                Return DA.GetConceptosCalculo(TipoCalculo)
            Catch ex As Exception
                Dim msg As String = String.Format("CLS_ConceptosCalculoBAL.GetEntityObject: {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' DataTable form of GetConceptosCalculo; ExportaToXML writes this table, so its columns
        ''' decide what an XML export contains.
        ''' </summary>
        Public Function GetConceptosCalculoDT(TipoCalculo As Double) As DataTable
            Try
                Dim DA As New DataLayer.CLS_ConseptosCalculoDAL()
                Return DA.GetConceptosCalculoDT(TipoCalculo)
            Catch ex As Exception
                Dim msg As String = String.Format("CLS_ConceptosCalculoBAL.GetEntityObject: {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' Delegates the whole computation to the data layer; failures are wrapped like the other
        ''' lookups.
        ''' </summary>
        Public Function GetMaxOrden(TipoCalculo As Double) As Integer
            Try
                Dim DA As New DataLayer.CLS_ConseptosCalculoDAL()
                Return DA.GetMaxOrden(TipoCalculo)
            Catch ex As Exception
                Dim msg As String = String.Format("CLS_ConceptosCalculoBAL.GetEntityObject: {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' Chooses insert or update from the Id: with Id = 0 the data layer inserts and its
        ''' returned value becomes the result; with any other Id it updates and the existing Id is
        ''' returned unchanged.
        ''' </summary>
        Public Function Save(EntityObject As EntityObjects.CLS_ConceptosCalculoInfo) As Integer
            Dim Id As Integer = 0
            Try
                If EntityObject IsNot Nothing Then
                    With EntityObject
                        ' With Id = 0 the record counts as new; an object whose Id is, for
                        ' example, 17 goes to Update and Save returns 17.
                        If EntityObject.Id = 0 Then
                            Id = m_EntityObjectDAL.Insert(EntityObject)
                        Else
                            m_EntityObjectDAL.Update(EntityObject)
                            Id = .Id
                        End If
                    End With
                    Return Id
                Else
                    ' A Nothing argument is turned into an exception, which the Catch below wraps
                    ' again, so the caller sees this message prefixed with the method name.
                    Throw New Exception("No recibí el parámetro correcto para guardar los datos.")
                End If
            Catch ex As Exception
                Dim msg As String = String.Format("CLS_ConceptosCalculoBAL.Save: {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' Removes the concept row first and then the stored procedure record, passing the same Id
        ''' value to both; the result is whatever the procedures layer's Delete returns.
        ''' </summary>
        Public Function Delete(Id As Integer) As Integer
            Try
                Dim Da As New DataLayer.CLS_ConseptosCalculoDAL
                Da.Delete(Id)
                'Ahora eliminar el procedimiento almacenado
                Dim DP As New CLS_ProceduresDbBAL()
                ' Runs only after the row delete succeeded; if it fails, the concept row is
                ' already gone while the procedure record remains.
                Return DP.Delete(Id)
            Catch ex As Exception
                Dim msg As String = String.Format("CLS_ConceptosCalculoBAL.Save: {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' No Return is reached on success, so the Integer result is the language default 0;
        ''' callers learn of failure only through the exception.
        ''' </summary>
        Public Function ResetCalculo() As Integer
            Try
                Dim DA As New DataLayer.CLS_ConseptosCalculoDAL()
                DA.ResetCalculo()
            Catch ex As Exception
                Dim msg As String = String.Format("CLS_ConceptosCalculoBAL.ResetCalculo: {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' Find-or-create: returns the stored subset when one exists under SubSetName; otherwise
        ''' builds it, its filter and six buttons, but only when the book already exists, returning
        ''' Nothing if it does not.
        ''' </summary>
        Public Function GetOrCreateDefaultSubset() As eBook.EntityObjects.InternalBooks.CLS_SubsetInfo
            Dim SubSetInfo As eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = Nothing
            Dim SubSetBal As New eBook.BusinessLayer.InternalBooks.CLS_SubSet()
            'Intento traer la configuración del subconjunto
            Dim sInfo As eBook.EntityObjects.InternalBooks.CLS_SubsetInfo = SubSetBal.GetSubSetConfiguration(SubSetName)
            ' An existing subset is returned as stored, so changes to the settings or buttons
            ' below reach only subsets created after the change.
            If sInfo IsNot Nothing Then
                SubSetInfo = sInfo
            Else
                'No hay subconjunto
                Dim B As New eBook.BusinessLayer.CLS_Book()
                ' The book must be registered before the subset can point at it; GetBookStructure
                ' supplies the structure used to register it.
                Dim HeaderId As Integer = B.GetId(BookName)
                ' A book id of 0 or less means the book is not registered yet, so nothing is
                ' created and the method returns Nothing.
                If HeaderId > 0 Then
                    sInfo = New eBook.EntityObjects.InternalBooks.CLS_SubsetInfo()
                    With sInfo
                        .AllowEdit = False
                        .AllowNew = False
                        .Code = SubSetName
                        .DisplayEmailButton = False
                        .DisplayExcelButton = True
                        .DisplayPreviewButton = True
                        .SourceId = HeaderId
                        .SourceType = eBook.EntityObjects.InternalBooks.CLS_SubsetInfo.eSubSetSourceType.Libro
                        ' The FilterId set next comes from GetFilter_TipoCalculo, which may itself
                        ' create and save a filter before the subset is saved.
                        .Title = "Conceptos para Calculo"
                        'Buscar el filtro para aplicar al calculo
                        .FilterId = GetFilter_TipoCalculo(BookName)

                    End With
                    'Guardar el subconjunto
                    sInfo.Id = SubSetBal.Save(sInfo)
                    '---- Recién creado el subconjunto podemos crear los botones
                    Dim Btn As New eBook.BusinessLayer.InternalBooks.CLS_Button()
                    ' The buttons are built only after the subset save, because each one takes the
                    ' new subset id through IdConfiguracion.
                    Dim BInfo As eBook.EntityObjects.InternalBooks.CLS_ButtonInfo
                    'Boton para crear el proceso
                    BInfo = New eBook.EntityObjects.InternalBooks.CLS_ButtonInfo()
                    With BInfo
                        .ProgramName = "Consoft"
                        .ProgramSectionName = "Subconjunto"
                        .Prompt = "Nuevo"
                        .Description = "Agregar cálculo a un concepto."
                        .ProcessType = eBook.EntityObjects.InternalBooks.CLS_ButtonInfo.eType.Programa
                        .ExeFullPath = "zalbeno1.exe"
                        ' Each button launches an external program with space-separated arguments;
                        ' the tokens starting with & are passed as written, and only the action
                        ' word after them differs between buttons.
                        .ExeParameters = "&USR &PASS CONCEPTONUEVO"
                        .IdConfiguracion = sInfo.Id
                    End With
                    'Guardar el botón
                    Btn.Save(BInfo)

                    '-- botón Editar
                    BInfo = New eBook.EntityObjects.InternalBooks.CLS_ButtonInfo()
                    With BInfo
                        .ProgramName = "Consoft"
                        .ProgramSectionName = "Subconjunto"
                        .Prompt = "Editar"
                        .Description = "Editar cálculo de un concepto."
                        .ProcessType = eBook.EntityObjects.InternalBooks.CLS_ButtonInfo.eType.Programa
                        .ExeFullPath = "Zalbeno1.exe"
                        ' Editar and Eliminar also pass &IDPROCEDIMIENTO, a token named after the
                        ' IdProcedimiento field of the template.
                        .ExeParameters = "&USR &PASS CONCEPTOEDITAR &IDPROCEDIMIENTO"
                        .IdConfiguracion = sInfo.Id
                    End With
                    'Guardar el botón
                    Btn.Save(BInfo)

                    '-- botón Eliminar
                    BInfo = New eBook.EntityObjects.InternalBooks.CLS_ButtonInfo()
                    With BInfo
                        .ProgramName = "Consoft"
                        .ProgramSectionName = "Subconjunto"
                        .Prompt = "Eliminar"
                        .Description = "Eliminar concepto del cálculo."
                        .ProcessType = eBook.EntityObjects.InternalBooks.CLS_ButtonInfo.eType.Programa
                        .ExeFullPath = "Zalbeno1.exe"
                        .ExeParameters = "&USR &PASS CONCEPTOELIMINAR &IDPROCEDIMIENTO"
                        .IdConfiguracion = sInfo.Id
                    End With
                    'Guardar el botón
                    Btn.Save(BInfo)
                    '--- botón Importar
                    BInfo = New eBook.EntityObjects.InternalBooks.CLS_ButtonInfo()
                    With BInfo
                        .ProgramName = "Consoft"
                        .ProgramSectionName = "Subconjunto"
                        .Prompt = "Importar"
                        .Description = "Importa Todos los conceptostomando de archivos preconfigurados."
                        .ProcessType = eBook.EntityObjects.InternalBooks.CLS_ButtonInfo.eType.Programa
                        .ExeFullPath = "Zalbeno1.exe"
                        .ExeParameters = "&USR &PASS CONCEPTOIMPORTAR"
                        .IdConfiguracion = sInfo.Id
                    End With
                    'Guardar el botón
                    Btn.Save(BInfo)
                    '-- botón Exportar
                    BInfo = New eBook.EntityObjects.InternalBooks.CLS_ButtonInfo()
                    With BInfo
                        .ProgramName = "Consoft"
                        .ProgramSectionName = "Subconjunto"
                        .Prompt = "Exportar"
                        .Description = "Exporta Todos los conceptos a archivos preconfigurados."
                        .ProcessType = eBook.EntityObjects.InternalBooks.CLS_ButtonInfo.eType.Programa
                        .ExeFullPath = "Zalbeno1.exe"
                        .ExeParameters = "&USR &PASS CONCEPTOEXPORTAR"
                        .IdConfiguracion = sInfo.Id
                    End With
                    'Guardar el botón
                    Btn.Save(BInfo)
                    '-- botón Ordenar
                    BInfo = New eBook.EntityObjects.InternalBooks.CLS_ButtonInfo()
                    With BInfo
                        .ProgramName = "Consoft"
                        .ProgramSectionName = "Subconjunto"
                        .Prompt = "Ordenar"
                        .Description = "Ordena Conceptos de un tipo de nomina para su calculo."
                        .ProcessType = eBook.EntityObjects.InternalBooks.CLS_ButtonInfo.eType.Programa
                        .ExeFullPath = "Zalbeno1.exe"
                        ' Ordenar passes &TIPOCALCULO, named after the TipoCalculo field, so the
                        ' ordering action gets the calculation type alongside the action word.
                        .ExeParameters = "&USR &PASS CONCEPTOORDENAR &TIPOCALCULO"
                        .IdConfiguracion = sInfo.Id
                    End With
                    'Guardar el botón
                    Btn.Save(BInfo)

                    ' Only a newly built subset with all six buttons saved reaches this
                    ' assignment; an exception from any Save leaves the subset saved without the
                    ' remaining buttons.
                    SubSetInfo = sInfo
                Else
                    '-- No se puede crear el subconjunto porque aún no hay libro.
                End If
            End If
            ' Nothing here means the book was not found; the caller must handle that case.
            Return SubSetInfo
        End Function

        ''' <summary>
        ''' Find-or-create for the filter that limits the subset to one calculation type; the
        ''' parameter shadows the BookName constant, and GetOrCreateDefaultSubset passes that
        ''' constant.
        ''' </summary>
        Public Function GetFilter_TipoCalculo(BookName As String) As Integer
            Try
                Dim TemplateBal As CLS_Template = New CLS_Template(BookName)
                ' The template id is both stored on a new filter and embedded in the description
                ' used to find it again.
                Dim TemplateID As Integer = TemplateBal.Id
                Dim Filter As eBook.BusinessLayer.InternalBooks.CLS_TemplateFilters = New eBook.BusinessLayer.InternalBooks.CLS_TemplateFilters()
                Dim Lista As List(Of eBook.BusinessLayer.InternalBooks.CLS_TemplateFilters)
                Dim IdFiltro As Integer
                ' With template id 42 the lookup key becomes "Conceptos por tipo de calculo Book:
                ' 42"; changing this format makes later calls miss existing filters and save a new
                ' one each time.
                Filter.FilterDescription = String.Format("Conceptos por tipo de calculo Book: {0}", TemplateID.ToString())
                Lista = eBook.BusinessLayer.InternalBooks.CLS_TemplateFilters.FindBy(Filter)
                ' Several filters may match the description; the first one returned is used.
                If Lista IsNot Nothing AndAlso Lista.Count > 0 Then
                    'ya existe el filtro
                    IdFiltro = Lista(0).FilterId
                Else
                    'No hay filtro, entonces hay que crearlo
                    Filter.TemplateId = TemplateID
                    ' The selection names the field in brackets and refers to the variable @ftro1,
                    ' which the detail below defines with the same name.
                    Filter.FilterSelection = "[TipoCalculo] = @ftro1"
                    Dim TFilter As CLS_TemplateFilters_Detail = New CLS_TemplateFilters_Detail()
                    TFilter.VariableName = "@ftro1"
                    TFilter.Concatena = "Y"
                    TFilter.FieldName = "TipoCalculo"
                    TFilter.FieldDescription = "TipoCalculo"
                    TFilter.FieldBookType = "NUMERO"
                    TFilter.SectionType = "E"
                    TFilter.Operator = "="
                    TFilter.DefValue = "@ftro1"
                    ' Ask = True together with the help id below lets the filter request the
                    ' calculation type, offering the help list for TipoCalculo.
                    TFilter.Ask = True
                    'Caargarle el Id de la ayuda
                    TFilter.FieldHelpId = New CLS_TipoCalculoBAL().GetHelpId()
                    Filter.FilterCollection = New Generic.List(Of CLS_TemplateFilters_Detail)
                    Filter.FilterCollection.Add(TFilter)
                    ' Save returns the new filter id, which becomes the subset's FilterId.
                    IdFiltro = Filter.Save()
                End If
                Return IdFiltro
            Catch ex As Exception
                Throw ex

            End Try
        End Function

        ''' <summary>
        ''' Find-or-create for the help list of this book, keyed on the description "AYUDA-" plus
        ''' the book name; if the book is not found, no Return is reached and the result is 0.
        ''' </summary>
        Public Function GetHelpId() As Integer
            Try
                Dim B As New CLS_Book
                Dim BInfo As CLS_BookInfo = B.GetBook(BookName)
                ' A missing book or one with id 0 skips both the lookup and the creation.
                If BInfo IsNot Nothing AndAlso BInfo.Id > 0 Then
                    Dim Tab As New CLS_TabEstInfo()
                    Dim Ayuda As CLS_HELP = New CLS_HELP
                    Tab.Description = String.Format("AYUDA-{0}", BookName)
                    Dim Lista As List(Of CLS_TabEstInfo) = Ayuda.FindBy(Tab)
                    ' Any match is reused, taking the first returned.
                    If Lista IsNot Nothing AndAlso Lista.Count > 0 Then
                        Return Lista(0).Id
                    Else
                        Tab.Field1 = "Clave"
                        Tab.Field2 = "Descripcion"
                        Tab.Header1 = "Clave"
                        Tab.Header2 = "Descripcion"
                        Tab.TableName = BInfo.HeaderTableName
                        ' The code joins "AF4-" with the book id, so book 12 produces "AF4-12";
                        ' the help lists the Clave and Descripcion columns of the header table.
                        Tab.Code = "AF4-" & BInfo.Id.ToString()
                        Tab.Status = CLS_TabEstInfo.eStatus.Activa
                        Return Ayuda.Save(Tab)
                    End If
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Attaches the calculation-type help to the TipoCalculo field of this book's template; it
        ''' does nothing when the field is not found.
        ''' </summary>
        Public Sub SetHelpDefault()
            Dim B As New CLS_Book()
            ' Runs outside the Try, and BInfo is used without a Nothing check, so an unregistered
            ' book surfaces as an exception when TemplateId is read below.
            Dim BInfo As CLS_BookInfo = B.GetBook(BookName)
            Try
                Dim TipoCalculoBAL As New CLS_TipoCalculoBAL()
                Dim TFInfo As CLS_Template_Fields = New CLS_Template_Fields()
                TFInfo.FieldName = "TipoCalculo"
                TFInfo.SectionType = "E"c
                TFInfo.ActualizaChecka = True
                TFInfo.TemplateId = BInfo.TemplateId
                ' The search matches on field name, header section and template id, so only this
                ' book's TipoCalculo field is changed, and only the first match is saved.
                Dim Lista As CLS_Template_Field_Collection = CLS_Template_Fields.FindBy(TFInfo)
                If Lista IsNot Nothing AndAlso Lista.Count > 0 Then
                    TFInfo = Lista(0)
                    ' The help id comes from CLS_TipoCalculoBAL.GetHelpId, which may create that
                    ' help first.
                    TFInfo.HelpId = TipoCalculoBAL.GetHelpId()
                    TFInfo.Save()
                End If
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' Writes Calculo.txt with one pipe-separated line per concept and, beside it, one text
        ''' file per concept holding its stored procedure SQL; returns 1 on success and rethrows on
        ''' failure.
        ''' </summary>
        Public Function Exporta(Directorio As String) As Integer
            Dim F As FileStream = Nothing
            Dim FS As FileStream = Nothing
            Try
                ' The target directory is created when missing, and an earlier Calculo.txt is
                ' deleted, so each export replaces the previous one.
                If Not System.IO.Directory.Exists(Directorio) Then
                    System.IO.Directory.CreateDirectory(Directorio)
                End If
                Dim FileName As String = [String].Format("{0}\Calculo.txt", Directorio)
                If System.IO.File.Exists(FileName) Then
                    System.IO.File.Delete(FileName)
                End If
                'Creamos el archivo de texto para la exportacion
                F = System.IO.File.Create(FileName)
                ' Its Directory gives the folder for the procedure files, keeping them next to
                ' Calculo.txt where Importa expects them.
                Dim FileInfo As FileInfo = New FileInfo(FileName)
                Dim ProcedureFileName As String
                Dim Data As String = ""
                Dim Lista As Generic.List(Of EntityObjects.CLS_ConceptosCalculoInfo) = New Generic.List(Of EntityObjects.CLS_ConceptosCalculoInfo)
                Dim ProcedimientoBAL As eBook.BusinessLayer.InternalBooks.CLS_ProceduresDbBAL = New eBook.BusinessLayer.InternalBooks.CLS_ProceduresDbBAL()
                Dim ProcedimientoInfo As eBook.EntityObjects.InternalBooks.CLS_ProceduresDbInfo
                'Traemos todos los conceptos
                Lista = GetConceptosCalculo(0)
                For Each Concepto As EntityObjects.CLS_ConceptosCalculoInfo In Lista
                    ProcedimientoInfo = New eBook.EntityObjects.InternalBooks.CLS_ProceduresDbInfo()
                    'Primero Formar el vector para salvar las propiedades del concepto de Calculo
                    With Concepto
                        ' Each concept needs a stored procedure record; its Name becomes both the
                        ' procedure file name and the seventh field of the line.
                        ProcedimientoInfo = ProcedimientoBAL.GetEntityObjects(.IdProcedimiento)
                        ProcedureFileName = String.Format("{0}\{1}.txt", FileInfo.Directory, ProcedimientoInfo.Name)
                        ' For concept 7 with Clave SUELDO, Descripcion "Sueldo base", Orden 1,
                        ' TipoCalculo 2, procedure 15 named SUELDO_2, the line is "7|SUELDO|Sueldo
                        ' base|1|2|15|SUELDO_2.txt" followed by CR LF; a "|" inside Clave or
                        ' Descripcion would shift every later field when the file is read back.
                        Data = String.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}.txt{7}", .Id, .Clave, .Descripcion, .Orden, .TipoCalculo, .IdProcedimiento, ProcedimientoInfo.Name, ControlChars.CrLf)
                    End With
                    ' GetBytes does not emit the UTF-8 byte-order mark, so neither file starts
                    ' with one despite the True argument.
                    Dim info As Byte() = New UTF8Encoding(True).GetBytes(Data)
                    F.Write(info, 0, info.Length)
                    ' Se creara el archivo con el procedimiento almacenado
                    If System.IO.File.Exists(ProcedureFileName) Then
                        System.IO.File.Delete(ProcedureFileName)
                    End If
                    ' A procedure file with the same name is overwritten; two concepts whose
                    ' procedures share a name leave only the last one's SQL.
                    FS = System.IO.File.Create(ProcedureFileName)
                    Dim fileInfo2 As Byte() = New UTF8Encoding(True).GetBytes(ProcedimientoInfo.StoredProcedure)
                    FS.Write(fileInfo2, 0, fileInfo2.Length)
                    FS.Close()
                    FS.Dispose()
                Next
                ' Closing here and disposing again in Finally is harmless, because disposing a
                ' closed stream does nothing.
                F.Close()
                F.Dispose()
                Return 1
            Catch ex As Exception
                Throw (ex)
            Finally
                ' Covers the exception path, where a stream may still be open after a failed
                ' write.
                If FS IsNot Nothing Then FS.Dispose()
                If F IsNot Nothing Then F.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Writes the concepts table as XML including its schema, so ImportaFromXML can read column
        ''' types back; returns 1 on success.
        ''' </summary>
        Public Function ExportaToXML(FileName As String) As Integer
            Try
                ' ImportaFromXML reads a StoredProcedure column, so this table must include one
                ' for its files to be importable.
                Dim DT As DataTable = GetConceptosCalculoDT(0)
                DT.TableName = "ConceptosCalculo"
                Dim SW As StringWriter = New StringWriter()
                ' WriteSchema puts the schema inline ahead of the data; the table name set above
                ' becomes the row element name.
                DT.WriteXml(SW, XmlWriteMode.WriteSchema, False)
                ' File.Create replaces an existing file of the same name.
                Dim F As FileStream = System.IO.File.Create(FileName)
                Dim info As Byte() = New UTF8Encoding(True).GetBytes(SW.ToString())
                F.Write(info, 0, info.Length)
                F.Close()
                F.Dispose()
                Return 1
            Catch ex As Exception
                Throw (ex)
            End Try
        End Function

        ''' <summary>
        ''' Rebuilds all concepts from a folder written by Exporta; returns True on success and
        ''' rethrows on any failure.
        ''' </summary>
        Public Function Importa(Directorio As String) As Boolean
            Dim inputfile As System.IO.StreamReader = Nothing
            Try
                Dim BAL As CLS_ConceptosCalculoBAL = New CLS_ConceptosCalculoBAL()
                Dim Conceptos As Generic.List(Of EntityObjects.CLS_ConceptosCalculoInfo) = New Generic.List(Of EntityObjects.CLS_ConceptosCalculoInfo)
                Dim SP As String
                Dim fields As String()
                Dim CalculoFileInfo As System.IO.FileInfo
                Dim inputline As String
                Dim Nuevos As New Generic.List(Of KeyValuePair(Of EntityObjects.CLS_ConceptosCalculoInfo, String))
                ' Names the file CALCULO.txt while Exporta writes Calculo.txt; they match only on
                ' a case-insensitive file system such as Windows'.
                SP = [String].Format("{0}\CALCULO.txt", Directorio)

                CalculoFileInfo = New System.IO.FileInfo(SP)
                inputfile = New System.IO.StreamReader(SP)
                ' Comparing a String to Nothing with <> treats Nothing as an empty string, so
                ' reading also stops at the first blank line and any lines after it are ignored.
                inputline = inputfile.ReadLine()
                'Empezamos a leer los registros para hacer la importacion
                While (inputline <> Nothing)
                    ' Each line needs at least seven fields, because index 6 holds the procedure
                    ' file name. A shorter line throws here, before any existing concept is
                    ' deleted.
                    fields = inputline.Split(New Char() {"|"c})
                    Dim ConceptoInfo As EntityObjects.CLS_ConceptosCalculoInfo = New EntityObjects.CLS_ConceptosCalculoInfo()
                    ' Field 0 (old Id) and field 5 (old procedure id) are skipped; new ids come
                    ' from the saves in NewConceptoCalculo.
                    ConceptoInfo.Clave = fields(1)
                    ConceptoInfo.Descripcion = fields(2)
                    ' Orden and TipoCalculo take the text through implicit conversion, so a value
                    ' that cannot be converted throws before any deletion.
                    ConceptoInfo.Orden = fields(3)
                    ConceptoInfo.TipoCalculo = fields(4)
                    ' The procedure file name read from the line is resolved inside the import
                    ' folder; a name that escapes it throws before any deletion.
                    Dim ProcedimientoFileName As String = GetPathInDirectory(CalculoFileInfo.Directory, fields(6))
                    Dim inputprocedimiento As System.IO.StreamReader = New System.IO.StreamReader(ProcedimientoFileName)
                    Dim SQLProcedimiento As String = inputprocedimiento.ReadToEnd()
                    inputprocedimiento.Close()
                    ' Each concept is paired with its SQL text so the delete-and-recreate phase
                    ' needs no further file reads.
                    Nuevos.Add(New KeyValuePair(Of EntityObjects.CLS_ConceptosCalculoInfo, String)(ConceptoInfo, SQLProcedimiento))
                    inputline = inputfile.ReadLine()
                End While
                'Antes de hacer la importacion, eliminar todos los conceptos y procedimientos almacenados
                'Pero primero hay que tomar en cuenta que ConceptosCalculo no chacan a sus procedimienttos porque son para la formula
                'Hay que vaciar los conceptos
                Conceptos = BAL.GetConceptosCalculo(0)
                ' Deletion and creation run as separate calls, so an error from here on leaves
                ' whatever was already deleted or created in place.
                For Each Co As EntityObjects.CLS_ConceptosCalculoInfo In Conceptos
                    BAL.Delete(Co.IdProcedimiento)
                Next
                ' Concepts are recreated in file order, each with a fresh stored procedure.
                For Each Nuevo In Nuevos
                    'Aqui se debe guardar el concepto y el procedimiento almacenado
                    BAL.NewConceptoCalculo(Nuevo.Key, Nuevo.Value)
                Next
                Return True
            Catch ex As Exception
                Throw (ex)
            Finally
                ' The procedure readers are closed inside the loop; this closes the main file on
                ' both paths.
                If inputfile IsNot Nothing Then inputfile.Close()
            End Try
        End Function

        ''' <summary>
        ''' Turns Name into a full path under BaseDirectory and throws when the result leaves that
        ''' folder.
        ''' </summary>
        Private Function GetPathInDirectory(BaseDirectory As System.IO.DirectoryInfo, Name As String) As String
            Dim BasePath As String = System.IO.Path.GetFullPath(BaseDirectory.FullName)
            ' The trailing separator keeps a sibling folder from passing the check: with base
            ' C:\imp, the path C:\imp2\a.txt does not start with C:\imp\.
            If Not BasePath.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then
                BasePath &= System.IO.Path.DirectorySeparatorChar
            End If
            ' GetFullPath collapses ".." segments, so with base C:\imp the name ..\x.txt becomes
            ' C:\x.txt and fails the check, while a.txt becomes C:\imp\a.txt and passes.
            Dim FullPath As String = System.IO.Path.GetFullPath([String].Format("{0}\{1}", BaseDirectory, Name))
            ' The comparison ignores case, which suits case-insensitive Windows paths.
            If Not FullPath.StartsWith(BasePath, StringComparison.OrdinalIgnoreCase) Then
                Throw New Exception([String].Format("El archivo {0} no está dentro del directorio de importación.", Name))
            End If
            Return FullPath
        End Function

        ''' <summary>
        ''' XML counterpart of Importa: reads the table written by ExportaToXML, then deletes and
        ''' recreates concepts in the same order; returns True on success.
        ''' </summary>
        Public Function ImportaFromXML(FileName As String) As Boolean
            Try
                Dim BAL As CLS_ConceptosCalculoBAL = New CLS_ConceptosCalculoBAL()
                Dim Conceptos As Generic.List(Of EntityObjects.CLS_ConceptosCalculoInfo) = New Generic.List(Of EntityObjects.CLS_ConceptosCalculoInfo)
                Dim Nuevos As New Generic.List(Of KeyValuePair(Of EntityObjects.CLS_ConceptosCalculoInfo, String))
                'Empezamos a leer los registros para hacer la importacion
                Dim DT As DataTable = New DataTable()
                ' Column types come from the schema that ExportaToXML embedded.
                DT.ReadXml(FileName)
                ' All rows are converted before any deletion, so a missing column or bad value
                ' stops the import with existing data untouched.
                For Each Row As DataRow In DT.Rows
                    Dim Concepto As EntityObjects.CLS_ConceptosCalculoInfo = New EntityObjects.CLS_ConceptosCalculoInfo()
                    ' These assignments rely on implicit conversion. A DBNull cell cannot be
                    ' converted to String and throws, which stops the import before any existing
                    ' concept is deleted.
                    Concepto.Clave = Row("Clave")
                    Concepto.Descripcion = Row("Descripcion")
                    Concepto.Orden = Row("Orden")
                    Concepto.TipoCalculo = Row("TipoCalculo")
                    ' The SQL travels inside the XML, so no side files are needed, unlike the text
                    ' import.
                    Dim SP As String = Row("StoredProcedure")
                    Nuevos.Add(New KeyValuePair(Of EntityObjects.CLS_ConceptosCalculoInfo, String)(Concepto, SP))
                Next
                'Antes de hacer la importacion, eliminar todos los conceptos y procedimientos almacenados
                'Pero primero hay que tomar en cuenta que ConceptosCalculo no chacan a sus procedimienttos porque son para la formula
                'Hay que vaciar los conceptos
                Conceptos = BAL.GetConceptosCalculo(0)
                ' Same delete pass as in Importa, with the same per-call behavior.
                For Each Co As EntityObjects.CLS_ConceptosCalculoInfo In Conceptos
                    BAL.Delete(Co.IdProcedimiento)
                Next
                For Each Nuevo In Nuevos
                    BAL.NewConceptoCalculo(Nuevo.Key, Nuevo.Value)
                Next
                Return True
            Catch ex As Exception
                Throw (ex)
            End Try
        End Function

        ''' <summary>
        ''' Creates the stored procedure record, its ten parameters and the concept row, in that
        ''' order; returns True when all succeed and False when the procedure save yields no
        ''' positive id, in which case no concept is saved.
        ''' </summary>
        Public Function NewConceptoCalculo(ConceptoCalculoInfo As EntityObjects.CLS_ConceptosCalculoInfo, sqlSP As String) As Boolean
            Try
                Dim ProcedimientoBAL As CLS_ProceduresDbBAL = New CLS_ProceduresDbBAL()
                Dim ParametrosBAL As New CLS_ProgramParametersBAL()
                Dim ProcedimientoInfo As CLS_ProceduresDbInfo = New CLS_ProceduresDbInfo()
                Dim ParameterList As List(Of CLS_ProgramParametersInfo) = New List(Of CLS_ProgramParametersInfo)()
                'Nuevo procedimiento almacenado
                With ProcedimientoInfo
                    ' Clave SUELDO with TipoCalculo 2 gives Name "SUELDO_2", Description
                    ' "Concepto: SUELDO TN: 2" and Code "Procedure_SUELDO_2"; Exporta uses this
                    ' Name for the procedure file.
                    .Name = [String].Format("{0}_{1}", ConceptoCalculoInfo.Clave.ToString().Trim(), ConceptoCalculoInfo.TipoCalculo.ToString().Trim())
                    .Description = [String].Format("Concepto: {0} TN: {1}", ConceptoCalculoInfo.Clave.ToString().Trim(), ConceptoCalculoInfo.TipoCalculo.ToString().Trim())
                    .Code = [String].Format("Procedure_{0}", .Name)
                    .StoredProcedure = sqlSP
                End With
                ' The id returned here gates the parameter saves and becomes the concept's
                ' IdProcedimiento.
                Dim ProcedimientoId As Integer = ProcedimientoBAL.Save(ProcedimientoInfo)
                Dim ParameterId As Integer = 0
                'Ahroa los parametros del procedimiento almacenado
                If ProcedimientoId > 0 Then
                    'Aqui guardamos los parametros obligatorios.
                    ParameterId = ParametrosBAL.Save(New eBook.EntityObjects.InternalBooks.CLS_ProgramParametersInfo() With {
                    .ProcedureId = ProcedimientoId, _
                    .Name = "@E", _
                    .Description = "Empresa", _
                    .FieldType = "TEXTO", _
                    .Comparator = "=", _
                    .DefaultValue = "", _
                    .Type = "ENTRADA", _
                    .EnvironmentVariable = 0, _
                    .Mandatory = False, _
                    .Read_Only = False _
                    })
                    ' The first four parameters (@E, @T, @P, @ISCAP) are inputs ("ENTRADA"); the
                    ' last six are outputs ("SALIDA"), all created with the same comparator and
                    ' flags.
                    ParameterId = ParametrosBAL.Save(New eBook.EntityObjects.InternalBooks.CLS_ProgramParametersInfo() With {
                    .ProcedureId = ProcedimientoId, _
                    .Name = "@T", _
                    .Description = "Trabajadores", _
                    .FieldType = "TEXTO", _
                    .Comparator = "=", _
                    .DefaultValue = "", _
                    .Type = "ENTRADA", _
                    .EnvironmentVariable = 0, _
                    .Mandatory = False, _
                    .Read_Only = False _
                    })
                    ParameterId = ParametrosBAL.Save(New eBook.EntityObjects.InternalBooks.CLS_ProgramParametersInfo() With {
                    .ProcedureId = ProcedimientoId, _
                    .Name = "@P", _
                    .Description = "Periodo", _
                    .FieldType = "TEXTO", _
                    .Comparator = "=", _
                    .DefaultValue = "", _
                    .Type = "ENTRADA", _
                    .EnvironmentVariable = 0, _
                    .Mandatory = False, _
                    .Read_Only = False _
                    })
                    ParameterId = ParametrosBAL.Save(New eBook.EntityObjects.InternalBooks.CLS_ProgramParametersInfo() With {
                    .ProcedureId = ProcedimientoId, _
                    .Name = "@ISCAP", _
                    .Description = "Capturado", _
                    .FieldType = "TEXTO", _
                    .Comparator = "=", _
                    .DefaultValue = "0", _
                    .Type = "ENTRADA", _
                    .EnvironmentVariable = 0, _
                    .Mandatory = False, _
                    .Read_Only = False _
                    })
                    ' Output parameters start at "0"; @CAP1 to @GRAVADO are numeric, unlike the
                    ' text-typed inputs.
                    ParameterId = ParametrosBAL.Save(New eBook.EntityObjects.InternalBooks.CLS_ProgramParametersInfo() With {
                    .ProcedureId = ProcedimientoId, _
                    .Name = "@CAP1", _
                    .Description = "Captura 1", _
                    .FieldType = "NUMERO", _
                    .Comparator = "=", _
                    .DefaultValue = "0", _
                    .Type = "SALIDA", _
                    .EnvironmentVariable = 0, _
                    .Mandatory = False, _
                    .Read_Only = False _
                    })
                    ParameterId = ParametrosBAL.Save(New eBook.EntityObjects.InternalBooks.CLS_ProgramParametersInfo() With {
                    .ProcedureId = ProcedimientoId, _
                    .Name = "@CAP2", _
                    .Description = "Captura 2", _
                    .FieldType = "NUMERO", _
                    .Comparator = "=", _
                    .DefaultValue = "0", _
                    .Type = "SALIDA", _
                    .EnvironmentVariable = 0, _
                    .Mandatory = False, _
                    .Read_Only = False _
                    })
                    ParameterId = ParametrosBAL.Save(New eBook.EntityObjects.InternalBooks.CLS_ProgramParametersInfo() With {
                    .ProcedureId = ProcedimientoId, _
                    .Name = "@CAP3", _
                    .Description = "Captura 3", _
                    .FieldType = "NUMERO", _
                    .Comparator = "=", _
                    .DefaultValue = "0", _
                    .Type = "SALIDA", _
                    .EnvironmentVariable = 0, _
                    .Mandatory = False, _
                    .Read_Only = False _
                    })
                    ParameterId = ParametrosBAL.Save(New eBook.EntityObjects.InternalBooks.CLS_ProgramParametersInfo() With {
                    .ProcedureId = ProcedimientoId, _
                    .Name = "@TOTAL", _
                    .Description = "Total", _
                    .FieldType = "NUMERO", _
                    .Comparator = "=", _
                    .DefaultValue = "0", _
                    .Type = "SALIDA", _
                    .EnvironmentVariable = 0, _
                    .Mandatory = False, _
                    .Read_Only = False _
                    })
                    ParameterId = ParametrosBAL.Save(New eBook.EntityObjects.InternalBooks.CLS_ProgramParametersInfo() With {
                    .ProcedureId = ProcedimientoId, _
                    .Name = "@EXENTO", _
                    .Description = "Exento", _
                    .FieldType = "NUMERO", _
                    .Comparator = "=", _
                    .DefaultValue = "0", _
                    .Type = "SALIDA", _
                    .EnvironmentVariable = 0, _
                    .Mandatory = False, _
                    .Read_Only = False _
                    })
                    ParameterId = ParametrosBAL.Save(New eBook.EntityObjects.InternalBooks.CLS_ProgramParametersInfo() With {
                    .ProcedureId = ProcedimientoId, _
                    .Name = "@GRAVADO", _
                    .Description = "Gravado", _
                    .FieldType = "NUMERO", _
                    .Comparator = "=", _
                    .DefaultValue = "0", _
                    .Type = "SALIDA", _
                    .EnvironmentVariable = 0, _
                    .Mandatory = False, _
                    .Read_Only = False _
                    })
                    'Ahroa retornamos los Id's de los parametros del procedimiento almacenado y 
                    'luego lo actualizamos_
                    ProcedimientoInfo = ProcedimientoBAL.GetEntityObjects(ProcedimientoId)
                    ' ParameterId holds the id from the last parameter save, @GRAVADO.
                    ParameterList = ParametrosBAL.GetEntityObjectsList(ParameterId)
                    ' Runs after every parameter is saved, so it works on the procedure reloaded
                    ' above together with all ten parameters.
                    ProcedimientoBAL.UpdateBaseStoredProcedure(ProcedimientoInfo)
                    If ProcedimientoId > 0 Then
                        Dim CBal As New CLS_ConceptosCalculoBAL()
                        ' The concept is linked to the new procedure before saving; Save inserts
                        ' when the concept's Id is 0 and updates otherwise.
                        ConceptoCalculoInfo.IdProcedimiento = ProcedimientoId
                        CBal.Save(ConceptoCalculoInfo)
                        Return True
                    End If
                End If
            Catch ex As Exception
                Throw (ex)
            End Try
        End Function

    End Class
End Namespace
