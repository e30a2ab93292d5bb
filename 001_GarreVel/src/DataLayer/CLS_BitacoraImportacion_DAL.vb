Imports GarreVel.EntityObjects
Imports Campos = GarreVel.EntityObjects.CLS_BitacoraImportacion_INFO.FieldNames
Imports NASA.CONSOFT.CoreFoundation.Common.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer.ModEnums
Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>
    ''' Reads and writes the import log book; each run of the import is one record.
    ''' </summary>
    Public Class CLS_BitacoraImportacion_DAL

        ''' <summary>
        ''' The listing queries read HeaderTableName directly, while Insert and Update reach the
        ''' book through BookName. Reads see the written runs only while that book's header table is
        ''' dbBitacoraImportacion.
        ''' </summary>
        Public Const BookName As String = "Bitacora Importacion"
        Public Const SubSetName As String = "SubSet-Bitacora Importacion"
        Public Const HeaderTableName As String = "dbBitacoraImportacion"
        Public Const DetailTableName As String = "dbBitacoraImportacionDet"

        ''' <summary>
        ''' GetBitacoraALL and GetMonthsBitacora share this column list, so both return tables with
        ''' the same columns in the same order.
        ''' </summary>
        Private Const Columnas As String = "NUM_DOC, Fecha, UsuarioLogin, OrigenDato, IdProyecto, TipoImportacion, Meses, anio, Estatus, Proceso, Progreso, TotalComprobantes, TotalTrabajadores, DiasImportacion"

        ''' <summary>Every run of the log, newest first.</summary>
        Public Function GetBitacoraALL() As DataTable
            Try
                ' The query has no parameters. The table name is formatted in from a constant, not
                ' from input.
                Return SqlHelper.ExecuteDatatable(String.Format("SELECT {0} FROM {1} ORDER BY NUM_DOC DESC", Columnas, HeaderTableName), CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_BitacoraImportacion_DAL.GetBitacoraALL: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>The runs of an origin and project, newest first.</summary>
        Public Function GetMonthsBitacora(ByVal Origen As String, ByVal IdProyecto As Integer) As DataTable
            Try
                Dim args As New Hashtable From {{"@Origen", Origen}, {"@IdProyecto", IdProyecto}}
                ' ISNULL treats a run with no project as project 0. A call with IdProyecto 0
                ' returns runs stored with a null project as well as those stored with 0.
                Return SqlHelper.ExecuteDatatable(String.Format("SELECT {0} FROM {1} WHERE OrigenDato = @Origen AND ISNULL(IdProyecto, 0) = @IdProyecto ORDER BY NUM_DOC DESC", Columnas, HeaderTableName),
                                                  args, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_BitacoraImportacion_DAL.GetMonthsBitacora: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>True when an initial load (CI) was already recorded.</summary>
        Public Function GetBitacoraCI() As Boolean
            Try
                Dim args As New Hashtable From {{"@Tipo", "CI"}}
                ' TOP 1 is enough because only existence matters. The type code goes as a
                ' parameter.
                Dim dt = SqlHelper.ExecuteDatatable(String.Format("SELECT TOP 1 NUM_DOC FROM {0} WHERE TipoImportacion = @Tipo", HeaderTableName), args, CONFIG.SystemConnectionString)
                ' An empty result, meaning no CI run was recorded, gives False.
                Return dt.Rows.Count > 0
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_BitacoraImportacion_DAL.GetBitacoraCI: {0}", ex.Message))
            End Try
        End Function

        Public Function Insert(ByVal EntityObject As CLS_BitacoraImportacion_INFO) As Integer
            Try
                ' Insert and Update build their values with the same GetFields, so both write the
                ' same thirteen columns. Insert returns whatever InsertinBook returns.
                Return Functions.InsertinBook(BookName, GetFields(EntityObject), Nothing, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_BitacoraImportacion_DAL.Insert: {0}", ex.Message))
            End Try
        End Function

        Public Function Update(ByVal EntityObject As CLS_BitacoraImportacion_INFO) As Integer
            Try
                ' The record is chosen by EntityObject.Id, so Id must hold the record number of an
                ' existing run.
                Return Functions.UpdateinBook(BookName, GetFields(EntityObject), Nothing, EntityObject.Id, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_BitacoraImportacion_DAL.Update: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' NUM_DOC is not in the list. Update passes the record number separately.
        ''' </summary>
        Private Function GetFields(ByVal EntityObject As CLS_BitacoraImportacion_INFO) As List(Of CLS_FieldValues)
            Dim ListFields As New List(Of CLS_FieldValues)()
            With EntityObject
                ' Fecha is stored as text in a fixed year-month-day, 24-hour layout, not in the
                ' culture's default date format.
                ListFields.Add(New CLS_FieldValues(Campos.Fecha, .Fecha.ToString("yyyy-MM-dd HH:mm:ss"), FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.UsuarioLogin, .UsuarioLogin, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.Origen, .Origen, FieldType.Text))
                ' IdProyecto is written as a number. GetMonthsBitacora compares it numerically,
                ' with null read as 0.
                ListFields.Add(New CLS_FieldValues(Campos.Idproyecto, .Idproyecto, FieldType.Number))
                ListFields.Add(New CLS_FieldValues(Campos.TipoImportacion, .TipoImportacion, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.Meses, .Meses, FieldType.Number))
                ListFields.Add(New CLS_FieldValues(Campos.Anio, .Anio, FieldType.Number))
                ListFields.Add(New CLS_FieldValues(Campos.Estatus, .Estatus, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.Proceso, .Proceso, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.Progreso, .Progreso, FieldType.Number))
                ListFields.Add(New CLS_FieldValues(Campos.TotalComprobantes, .TotalComprobantes, FieldType.Number))
                ListFields.Add(New CLS_FieldValues(Campos.TotalTrabajadores, .TotalTrabajadores, FieldType.Number))
                ' This value is written under the FieldNames constant DiaImportMesActual.
                ListFields.Add(New CLS_FieldValues(Campos.DiaImportMesActual, .DiaImportMesActual, FieldType.Number))
            End With
            Return ListFields
        End Function

    End Class

End Namespace
