Imports GarreVel.DataLayer
Imports GarreVel.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Book definition and persistence of the import configuration (InvertConfig).
    ''' </summary>
    Public Class CLS_InvertConfig_BAL

        ''' <summary>
        ''' Both names come from the DAL, so the book definition and the persistence code refer to
        ''' the same book and subset.
        ''' </summary>
        Public Const BookName As String = CLS_InvertConfig_DAL.BookName
        Public Const SubSetName As String = CLS_InvertConfig_DAL.SubSetName
        Public Const TemplateVersion As String = "4.4.7.1"
        ''' <summary>
        ''' One DAL object per BAL object, created in New and used by both GetConfig and Save.
        ''' </summary>
        Private m_EntityObjectDAL As CLS_InvertConfig_DAL

        Public Sub New()
            Me.m_EntityObjectDAL = New CLS_InvertConfig_DAL
        End Sub

        ''' <summary>
        ''' Each entry is formatted into FieldName, Description, Type, Length, BaseField, Section,
        ''' with the field name taken from CLS_InvertConfig_INFO.FieldNames so that the book columns
        ''' match the entity. For example, the Origin line becomes that field name followed by
        ''' ",Origen,Texto,50,0,E".
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            Dim lstCampos As New List(Of String)()

            ' FieldName, Description, Type, Length, BaseField, Section
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", CLS_InvertConfig_INFO.FieldNames.Origin, "Origen", "Texto", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", CLS_InvertConfig_INFO.FieldNames.TypeImport, "Tipo de importación", "Texto", "50", "0", "E"))
            ' SINO fields are given length 0, like Numero fields; the three path fields get text
            ' length 500, and the other text fields get 50.
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", CLS_InvertConfig_INFO.FieldNames.MoveFile, "Mover archivos", "SINO", "0", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", CLS_InvertConfig_INFO.FieldNames.InputPath, "Ruta de entrada", "Texto", "500", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", CLS_InvertConfig_INFO.FieldNames.OutputPath, "Ruta de salida", "Texto", "500", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", CLS_InvertConfig_INFO.FieldNames.IdProject, "Proyecto", "Numero", "0", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", CLS_InvertConfig_INFO.FieldNames.IdProyectoZalbeno, "Proyecto Zalbeno", "Texto", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", CLS_InvertConfig_INFO.FieldNames.ProcessAutomatic, "Importación automática", "SINO", "0", "0", "E"))
            ' Month and year are plain numbers; this definition sets no range for them.
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", CLS_InvertConfig_INFO.FieldNames.ProcessMonth, "Mes a procesar", "Numero", "0", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", CLS_InvertConfig_INFO.FieldNames.ProcessYear, "Año a procesar", "Numero", "0", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", CLS_InvertConfig_INFO.FieldNames.ComprobantePath, "Ruta de comprobantes", "Texto", "500", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", CLS_InvertConfig_INFO.FieldNames.TypeSummary, "Tipo de resumen", "Texto", "50", "0", "E"))

            Return CLS_BookTemplate_BAL.GetTemplateFieldCollection(lstCampos)
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                ' The tables come from the DAL constants, so the book structure and the DAL work
                ' on the same header and detail tables.
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookName, CLS_InvertConfig_DAL.HeaderTableName, CLS_InvertConfig_DAL.DetailTableName,
                                                             "Book para la configuración de la importación", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                ' The original exception is kept as InnerException, along with the prefixed
                ' message.
                Throw New Exception(String.Format("CLS_InvertConfig_BAL.GetBookStructure: {0}", ex.Message), ex)
            End Try
        End Function

        ''' <summary>The configuration in force, or Nothing when none was saved.</summary>
        Public Function GetConfig() As CLS_InvertConfig_INFO
            Try
                ' Returns whatever the DAL returns; a failure is rethrown with the method name
                ' before its message.
                Return m_EntityObjectDAL.GetConfig()
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_InvertConfig_BAL.GetConfig: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' An Id of 0 inserts and returns the new id; any other Id updates and returns it.
        ''' </summary>
        Public Function Save(ByVal EntityObject As CLS_InvertConfig_INFO) As Integer
            Try
                ' A Nothing argument throws here, and the Catch below wraps it again, so the
                ' caller sees "CLS_InvertConfig_BAL.Save: " before this message.
                If EntityObject Is Nothing Then Throw New Exception("No recibí el parámetro correcto para guardar los datos.")
                ' Only an Id of exactly 0 inserts, and the DAL's Insert result is returned. A
                ' negative Id goes to Update like any other nonzero one.
                If EntityObject.Id = 0 Then Return m_EntityObjectDAL.Insert(EntityObject)
                m_EntityObjectDAL.Update(EntityObject)
                ' For example, an entity with Id 7 is updated and 7 is returned unchanged.
                Return EntityObject.Id
            Catch ex As Exception
                ' Only the message is kept in the new exception; the caught exception is not
                ' attached to it.
                Throw New Exception(String.Format("CLS_InvertConfig_BAL.Save: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
