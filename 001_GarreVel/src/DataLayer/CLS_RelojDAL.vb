Imports GarreVel.EntityObjects
Imports Campos = GarreVel.EntityObjects.CLS_RelojInfo.FieldNames
Imports NASA.CONSOFT.CoreFoundation.Common.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer.ModEnums
Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>Reads and writes the records of the Reloj book.</summary>
    Public Class CLS_RelojDAL

        ''' <summary>
        ''' Taken from the business layer so both layers address the same book; it is the key for
        ''' the header-table lookup and for InsertinBook and UpdateinBook.
        ''' </summary>
        Public Const BookName As String = BusinessLayer.CLS_RelojBAL.BookName

        ''' <summary>The record with the number; an empty one when none.</summary>
        Public Function GetEntityObject(ByVal Id As Integer) As CLS_RelojInfo
            Try
                ' The header table's name is looked up from the book on each call and formatted
                ' into the SQL text; only the record number travels as the @Id parameter.
                Dim sql As String = String.Format("SELECT * FROM {0} WHERE NUM_DOC = @Id", Functions.GetHeaderTableName(BookName, CONFIG.SystemConnectionString))
                Dim dt As DataTable = SqlHelper.ExecuteDatatable(sql, New Hashtable From {{"@Id", Id}}, CONFIG.SystemConnectionString)
                ' Created before the row check so that a number with no record still returns an
                ' object: its Id stays 0 and every text property stays Nothing, which callers can
                ' test for.
                Dim Entity As New CLS_RelojInfo
                If dt.Rows.Count > 0 Then
                    ' Only the first row is read, since NUM_DOC is expected to match at most one
                    ' record.
                    Dim row As DataRow = dt.Rows(0)
                    Entity.Id = Convert.ToInt32(row(Campos.Id))
                    ' Convert.ToString turns a DBNull column into an empty string, so a stored
                    ' null comes back as "" here; a null NUM_DOC would instead make
                    ' Convert.ToInt32 throw.
                    Entity.JefeTrabajador = Convert.ToString(row(Campos.JefeTrabajador))
                    Entity.PermitirChecar = Convert.ToString(row(Campos.PermitirChecar))
                    Entity.RequiereChecar = Convert.ToString(row(Campos.RequiereChecar))
                    Entity.PagoHorasExtras = Convert.ToString(row(Campos.PagoHorasExtras))
                    Entity.HorarioFlexible = Convert.ToString(row(Campos.HorarioFlexible))
                    Entity.PrimaDominical = Convert.ToString(row(Campos.PrimaDominical))
                    Entity.FestivosTrabajados = Convert.ToString(row(Campos.FestivosTrabajados))
                End If
                Return Entity
            Catch ex As Exception
                ' Any failure is rethrown as a plain Exception that keeps only the message,
                ' prefixed with class and method, for example "CLS_RelojDAL.GetEntityObject:
                ' <original message>". Insert and Update wrap their errors the same way.
                Throw New Exception(String.Format("CLS_RelojDAL.GetEntityObject: {0}", ex.Message))
            End Try
        End Function

        Public Function Insert(ByVal EntityObject As CLS_RelojInfo) As Integer
            Try
                ' Returns whatever InsertinBook returns. The record number is not in the field
                ' list that GetFields builds.
                Return Functions.InsertinBook(BookName, GetFields(EntityObject), Nothing, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_RelojDAL.Insert: {0}", ex.Message))
            End Try
        End Function

        Public Sub Update(ByVal EntityObject As CLS_RelojInfo)
            Try
                ' The record is chosen by EntityObject.Id, passed apart from the field list, so
                ' the same GetFields output serves both Insert and Update.
                Functions.UpdateinBook(BookName, GetFields(EntityObject), Nothing, EntityObject.Id, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_RelojDAL.Update: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Builds the column/value pairs from FieldNames and leaves out Id. All seven values are
        ''' sent as Text, the cve flags included. A new CLS_RelojInfo property must be added both
        ''' here and in GetEntityObject's reads, or it will not round-trip.
        ''' </summary>
        Private Function GetFields(ByVal EntityObject As CLS_RelojInfo) As List(Of CLS_FieldValues)
            Dim ListFields As New List(Of CLS_FieldValues)()
            With EntityObject
                ListFields.Add(New CLS_FieldValues(Campos.JefeTrabajador, .JefeTrabajador, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.PermitirChecar, .PermitirChecar, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.RequiereChecar, .RequiereChecar, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.PagoHorasExtras, .PagoHorasExtras, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.HorarioFlexible, .HorarioFlexible, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.PrimaDominical, .PrimaDominical, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.FestivosTrabajados, .FestivosTrabajados, FieldType.Text))
            End With
            Return ListFields
        End Function

    End Class

End Namespace
