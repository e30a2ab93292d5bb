Imports GarreVel.EntityObjects
Imports Campos = GarreVel.EntityObjects.CLS_InvertConfig_INFO.FieldNames
Imports NASA.CONSOFT.CoreFoundation.Common.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer.ModEnums
Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>
    ''' Reads and writes the import configuration book; the newest record is the configuration in
    ''' force.
    ''' </summary>
    Public Class CLS_InvertConfig_DAL

        ''' <summary>
        ''' BookName is how the library's InsertinBook and UpdateinBook find this book, while
        ''' GetConfig queries HeaderTableName directly.
        ''' </summary>
        Public Const BookName As String = "InvertConfig"
        Public Const SubSetName As String = "SubSet-InvertConfig"
        Public Const HeaderTableName As String = "dbInvertConfig"
        Public Const DetailTableName As String = "dbInvertConfigDet"

        ''' <summary>
        ''' The record with the highest NUM_DOC, the last one written, is taken as the
        ''' configuration; older records stay in the table but nothing here reads them.
        ''' </summary>
        Public Function GetConfig() As CLS_InvertConfig_INFO
            Try
                Dim dt As DataTable = SqlHelper.ExecuteDatatable(String.Format("SELECT TOP 1 * FROM {0} ORDER BY NUM_DOC DESC", HeaderTableName), CONFIG.SystemConnectionString)
                ' An empty or missing result gives Nothing, so callers must handle the case where
                ' no configuration has been saved yet.
                If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return Nothing

                Dim row As DataRow = dt.Rows(0)
                Dim Entity As New CLS_InvertConfig_INFO
                ' Id is read without Valor, so a missing column or a null makes this line throw,
                ' and the caller sees it as a GetConfig error.
                Entity.Id = CInt(row(Campos.Id))
                ' Text fields fall back to an empty string when the table lacks the column or
                ' holds null in it.
                Entity.Origin = Valor(row, Campos.Origin)
                Entity.TypeImport = Valor(row, Campos.TypeImport)
                ' Flags default to 0, so CBool gives False; GetFields stores them as 1 or 0.
                Entity.MoveFile = CBool(Valor(row, Campos.MoveFile, 0))
                Entity.InputPath = Valor(row, Campos.InputPath)
                Entity.OutputPath = Valor(row, Campos.OutputPath)
                Entity.IdProject = CInt(Valor(row, Campos.IdProject, 0))
                Entity.IdProyectoZalbeno = Valor(row, Campos.IdProyectoZalbeno)
                Entity.ProcessAutomatic = CBool(Valor(row, Campos.ProcessAutomatic, 0))
                ' Month and year default to 0 when absent or null, so a 0 here may mean either a
                ' stored 0 or no value at all.
                Entity.ProcessMonth = CInt(Valor(row, Campos.ProcessMonth, 0))
                Entity.ProcessYear = CInt(Valor(row, Campos.ProcessYear, 0))
                Entity.ComprobantePath = Valor(row, Campos.ComprobantePath)
                Entity.TypeSummary = Valor(row, Campos.TypeSummary)
                Return Entity
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_InvertConfig_DAL.GetConfig: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' The record is added with the fields from GetFields, and the integer returned is whatever
        ''' InsertinBook reports.
        ''' </summary>
        Public Function Insert(ByVal EntityObject As CLS_InvertConfig_INFO) As Integer
            Try
                Return Functions.InsertinBook(BookName, GetFields(EntityObject), Nothing, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_InvertConfig_DAL.Insert: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' EntityObject.Id picks the record to overwrite, so it must hold the Id of an existing
        ''' record, as GetConfig fills it.
        ''' </summary>
        Public Function Update(ByVal EntityObject As CLS_InvertConfig_INFO) As Integer
            Try
                Return Functions.UpdateinBook(BookName, GetFields(EntityObject), Nothing, EntityObject.Id, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_InvertConfig_DAL.Update: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Id is left out because Update passes it separately; each Boolean becomes a 1 or 0
        ''' number, which GetConfig turns back with CBool.
        ''' </summary>
        Private Function GetFields(ByVal EntityObject As CLS_InvertConfig_INFO) As List(Of CLS_FieldValues)
            Dim ListFields As New List(Of CLS_FieldValues)()
            With EntityObject
                ListFields.Add(New CLS_FieldValues(Campos.Origin, .Origin, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.TypeImport, .TypeImport, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.MoveFile, If(.MoveFile, 1, 0), FieldType.Number))
                ListFields.Add(New CLS_FieldValues(Campos.InputPath, .InputPath, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.OutputPath, .OutputPath, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.IdProject, .IdProject, FieldType.Number))
                ListFields.Add(New CLS_FieldValues(Campos.IdProyectoZalbeno, .IdProyectoZalbeno, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.ProcessAutomatic, If(.ProcessAutomatic, 1, 0), FieldType.Number))
                ListFields.Add(New CLS_FieldValues(Campos.ProcessMonth, .ProcessMonth, FieldType.Number))
                ListFields.Add(New CLS_FieldValues(Campos.ProcessYear, .ProcessYear, FieldType.Number))
                ListFields.Add(New CLS_FieldValues(Campos.ComprobantePath, .ComprobantePath, FieldType.Text))
                ListFields.Add(New CLS_FieldValues(Campos.TypeSummary, .TypeSummary, FieldType.Text))
            End With
            Return ListFields
        End Function

        ''' <summary>
        ''' For example, a row whose table lacks TypeSummary gives "", and a null MoveFile with
        ''' sinValor 0 gives 0; otherwise the stored value is returned unchanged.
        ''' </summary>
        Private Shared Function Valor(row As DataRow, column As String, Optional sinValor As Object = "") As Object
            If Not row.Table.Columns.Contains(column) OrElse IsDBNull(row(column)) Then Return sinValor
            Return row(column)
        End Function

    End Class

End Namespace
