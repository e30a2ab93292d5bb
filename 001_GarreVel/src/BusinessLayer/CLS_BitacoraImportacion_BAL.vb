Imports GarreVel.DataLayer
Imports GarreVel.EntityObjects
Imports Campos = GarreVel.EntityObjects.CLS_BitacoraImportacion_INFO.FieldNames
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Book definition and persistence of the import log (Bitacora Importacion).
    ''' </summary>
    Public Class CLS_BitacoraImportacion_BAL

        ''' <summary>
        ''' Book and subset names come from the DAL's constants, so the book definition and the
        ''' DAL's queries always use the same names.
        ''' </summary>
        Public Const BookName As String = CLS_BitacoraImportacion_DAL.BookName
        Public Const SubSetName As String = CLS_BitacoraImportacion_DAL.SubSetName
        Public Const TemplateVersion As String = "4.4.7.1"
        ''' <summary>
        ''' One DAL instance is created with each BAL object, and every data method of that object
        ''' uses it.
        ''' </summary>
        Private m_EntityObjectDAL As New CLS_BitacoraImportacion_DAL

        ''' <summary>
        ''' The log has 13 fields, all in the header section "E". The import date is stored as Texto
        ''' of length 50 rather than as a Fecha field.
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            Dim lstCampos As New List(Of String)()

            ' FieldName, Description, Type, Length, BaseField, Section
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", Campos.Fecha, "Fecha Importación", "Texto", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", Campos.UsuarioLogin, "Usuario", "Texto", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", Campos.Origen, "Origen de Importación", "Texto", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", Campos.Idproyecto, "Id Proyecto", "Numero", "0", "0", "E"))
            ' The import type is limited to 2 characters.
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", Campos.TipoImportacion, "Tipo Importación", "Texto", "2", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", Campos.Meses, "Mes de importación", "Numero", "0", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", Campos.Anio, "Año de importación", "Numero", "0", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", Campos.Estatus, "Estatus", "Texto", "100", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", Campos.Proceso, "Proceso", "Texto", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", Campos.Progreso, "Progreso", "Numero", "0", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", Campos.TotalComprobantes, "Total de Comprobantes", "Numero", "0", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", Campos.TotalTrabajadores, "Total de Trabajadores", "Numero", "0", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", Campos.DiaImportMesActual, "Día de importación", "Numero", "0", "0", "E"))

            Return CLS_BookTemplate_BAL.GetTemplateFieldCollection(lstCampos)
        End Function

        ''' <summary>
        ''' The header and detail tables are the DAL's, and the field list is rebuilt on every call.
        ''' </summary>
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookName, CLS_BitacoraImportacion_DAL.HeaderTableName, CLS_BitacoraImportacion_DAL.DetailTableName,
                                                             "Book para la bitácora de importación", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                ' The original exception is kept as the inner exception; the data methods below
                ' keep only its message.
                Throw New Exception(String.Format("CLS_BitacoraImportacion_BAL.GetBookStructure: {0}", ex.Message), ex)
            End Try
        End Function

        ''' <summary>
        ''' This passes the DAL's table straight through. On failure, only the message goes into the
        ''' new exception with the method prefix, so the original exception type and stack are not
        ''' carried.
        ''' </summary>
        Public Function GetBitacoraALL() As DataTable
            Try
                Return m_EntityObjectDAL.GetBitacoraALL()
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_BitacoraImportacion_BAL.GetBitacoraALL: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Origen and IdProyecto reach the DAL unchanged; any filtering by origin and project
        ''' happens there.
        ''' </summary>
        Public Function GetMonthsBitacora(ByVal Origen As String, ByVal IdProyecto As Integer) As DataTable
            Try
                Return m_EntityObjectDAL.GetMonthsBitacora(Origen, IdProyecto)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_BitacoraImportacion_BAL.GetMonthsBitacora: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' The Boolean is whatever the DAL returns. An error surfaces as an exception, never as
        ''' False.
        ''' </summary>
        Public Function GetBitacoraCI() As Boolean
            Try
                Return m_EntityObjectDAL.GetBitacoraCI()
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_BitacoraImportacion_BAL.GetBitacoraCI: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' An Id of 0 inserts and returns the new id; any other Id updates and returns it.
        ''' </summary>
        Public Function Save(ByVal EntityObject As CLS_BitacoraImportacion_INFO) As Integer
            ' Id decides the path. For example, Id 0 inserts and returns the id from Insert, while
            ' Id 15 updates that record and returns 15. Any non-zero Id, including a negative one,
            ' takes the update path.
            Try
                ' This exception is caught by the same Try, so the caller sees
                ' "CLS_BitacoraImportacion_BAL.Save: " followed by this message, and no DAL call
                ' is made.
                If EntityObject Is Nothing Then Throw New Exception("No recibí el parámetro correcto para guardar los datos.")
                If EntityObject.Id = 0 Then Return m_EntityObjectDAL.Insert(EntityObject)
                m_EntityObjectDAL.Update(EntityObject)
                Return EntityObject.Id
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_BitacoraImportacion_BAL.Save: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
