Imports GarreVel.EntityObjects
Imports Campos = GarreVel.EntityObjects.CLS_ConceptosCalculoInfo.FieldNames
Imports NASA.CONSOFT.CoreFoundation.Common.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer.ModEnums
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports NASA.PROCNASA.[GLOBAL]
Imports NASA.PROCNASA.DataAccess

Namespace DataLayer

    ''' <summary>
    ''' Reads and writes the calculation concepts book. A concept points at the stored procedure
    ''' (a host procedure record) that computes it through IdProcedimiento.
    ''' </summary>
    Public Class CLS_ConseptosCalculoDAL

        ''' <summary>
        ''' The constant reuses the business layer's BookName, so both layers name the same book.
        ''' </summary>
        Public Const BookName As String = BusinessLayer.CLS_ConceptosCalculoBAL.BookName

        ''' <summary>
        ''' The physical header table is looked up again on every query; nothing is cached here.
        ''' </summary>
        Private Shared Function HeaderTableName() As String
            Return Functions.GetHeaderTableName(BookName, CONFIG.SystemConnectionString)
        End Function

        ''' <summary>The concepts that meet the condition, in calculation order.</summary>
        Private Function Consulta(ByVal Condicion As String, ByVal Parametros As Hashtable) As DataTable
            ' Condicion is inserted into the SQL text, while values travel in Parametros. Every
            ' caller in this class passes a fixed condition with @ placeholders. Sorting by
            ' TipoCalculo, then Orden, groups concepts by type and orders them within it: type 1
            ' with orders 1 and 2 comes before type 2 with order 1. ToEntity reads these columns
            ' back through the FieldNames constants.
            Dim sql As String = String.Format("SELECT NUM_DOC, Clave, Descripcion, Orden, TipoCalculo, IdProcedimiento FROM {0} WHERE {1} ORDER BY TipoCalculo, Orden", HeaderTableName(), Condicion)
            Return SqlHelper.ExecuteDatatable(sql, Parametros, CONFIG.SystemConnectionString)
        End Function

        ''' <summary>
        ''' Null Orden, TipoCalculo and IdProcedimiento become 0. Convert.ToString turns a null
        ''' Clave or Descripcion into an empty string. Id has no null guard, so every row needs
        ''' NUM_DOC.
        ''' </summary>
        Private Function ToEntity(ByVal dt As DataTable) As List(Of CLS_ConceptosCalculoInfo)
            Dim Lista As New List(Of CLS_ConceptosCalculoInfo)
            For Each row As DataRow In dt.Rows
                Lista.Add(New CLS_ConceptosCalculoInfo With {
                    .Id = Convert.ToInt32(row(Campos.Id)),
                    .Clave = Convert.ToString(row(Campos.Clave)),
                    .Descripcion = Convert.ToString(row(Campos.Descripcion)),
                    .Orden = If(IsDBNull(row(Campos.Orden)), 0, Convert.ToInt32(row(Campos.Orden))),
                    .TipoCalculo = If(IsDBNull(row(Campos.TipoCalculo)), 0, Convert.ToInt32(row(Campos.TipoCalculo))),
                    .IdProcedimiento = If(IsDBNull(row(Campos.IdProcedimiento)), 0, Convert.ToInt32(row(Campos.IdProcedimiento)))})
            Next
            Return Lista
        End Function

        ''' <summary>The concept with the key and calculation type of the one given; an empty one when none.</summary>
        Public Function GetEntityObject(ByVal EntityObject As CLS_ConceptosCalculoInfo) As CLS_ConceptosCalculoInfo
            Try
                Dim args As New Hashtable From {{"@Clave", EntityObject.Clave}, {"@TipoCalculo", EntityObject.TipoCalculo}}
                ' A key can exist under several calculation types, so both values are needed. If
                ' several rows still match, the first in TipoCalculo, Orden order wins, which is
                ' the lowest Orden. With no match, a new default instance is returned instead of
                ' Nothing.
                Return If(ToEntity(Consulta("Clave = @Clave AND TipoCalculo = @TipoCalculo", args)).FirstOrDefault(), New CLS_ConceptosCalculoInfo)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ConseptosCalculoDAL.GetEntityObject: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>The concept with the record number; an empty one when none.</summary>
        Public Function GetEntityObject(ByVal Id As Integer) As CLS_ConceptosCalculoInfo
            Try
                ' Like the key lookup, this returns a default instance rather than Nothing when
                ' the record number does not exist.
                Return If(ToEntity(Consulta("NUM_DOC = @Id", New Hashtable From {{"@Id", Id}})).FirstOrDefault(), New CLS_ConceptosCalculoInfo)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ConseptosCalculoDAL.GetEntityObject: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>The concepts of a calculation type, or of every type when it is 0.</summary>
        Public Function GetConceptosCalculo(ByVal TipoCalculo As Double) As List(Of CLS_ConceptosCalculoInfo)
            Try
                Return ToEntity(GetConceptosCalculoTabla(TipoCalculo))
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ConseptosCalculoDAL.GetConceptosCalculo: {0}", ex.Message))
            End Try
        End Function

        Private Function GetConceptosCalculoTabla(ByVal TipoCalculo As Double) As DataTable
            ' The "@TipoCalculo = 0 OR" makes 0 a wildcard. A value of 2 returns only type-2
            ' concepts; a value of 0 returns every type. The type arrives as Double, but ToEntity
            ' reads it back as Int32.
            Return Consulta("(@TipoCalculo = 0 OR TipoCalculo = @TipoCalculo)", New Hashtable From {{"@TipoCalculo", TipoCalculo}})
        End Function

        ''' <summary>
        ''' The concepts of a calculation type (every type when 0) with the text of each one's stored
        ''' procedure in the column StoredProcedure.
        ''' </summary>
        Public Function GetConceptosCalculoDT(ByVal TipoCalculo As Double) As DataTable
            Try
                Dim dt As DataTable = GetConceptosCalculoTabla(TipoCalculo)
                ' The column is added to the query result before the loop. It stays null in rows
                ' whose procedure is not found.
                dt.Columns.Add("StoredProcedure", GetType(String))
                Dim Procedimientos As New CLS_ProceduresDbBAL()
                For Each row As DataRow In dt.Rows
                    ' There is one procedure lookup per row. Unlike ToEntity, this line has no
                    ' null guard, so each row needs IdProcedimiento set.
                    Dim Procedimiento = Procedimientos.GetEntityObjects(Convert.ToInt32(row(Campos.IdProcedimiento)))
                    ' When the lookup returns Nothing, the row keeps a null StoredProcedure rather
                    ' than an empty string.
                    If Procedimiento IsNot Nothing Then row("StoredProcedure") = Procedimiento.StoredProcedure
                Next
                Return dt
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ConseptosCalculoDAL.GetConceptosCalculoDT: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>The highest calculation order of a calculation type, 0 when it has no concepts.</summary>
        Public Function GetMaxOrden(ByVal TipoCalculo As Double) As Integer
            Try
                ' ISNULL(MAX(Orden), 0) yields 0 for a type with no concepts, and orders 1, 2 and
                ' 5 yield 5. Here 0 is not a wildcard: unlike GetConceptosCalculoTabla, type 0
                ' matches only concepts stored with type 0.
                Dim sql As String = String.Format("SELECT ISNULL(MAX(Orden), 0) FROM {0} WHERE TipoCalculo = @TipoCalculo", HeaderTableName())
                Dim dt As DataTable = SqlHelper.ExecuteDatatable(sql, New Hashtable From {{"@TipoCalculo", TipoCalculo}}, CONFIG.SystemConnectionString)
                If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return 0
                Return Convert.ToInt32(dt.Rows(0)(0))
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ConseptosCalculoDAL.GetMaxOrden: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' GetFields lists five fields and leaves out NUM_DOC. Update passes Id separately.
        ''' </summary>
        Private Function GetFields(ByVal EntityObject As CLS_ConceptosCalculoInfo) As List(Of CLS_FieldValues)
            Dim Fields As New List(Of CLS_FieldValues)
            With EntityObject
                Fields.Add(New CLS_FieldValues(Campos.Clave, .Clave, FieldType.StringType))
                Fields.Add(New CLS_FieldValues(Campos.Descripcion, .Descripcion, FieldType.StringType))
                Fields.Add(New CLS_FieldValues(Campos.Orden, .Orden, FieldType.Number))
                Fields.Add(New CLS_FieldValues(Campos.TipoCalculo, .TipoCalculo, FieldType.Number))
                Fields.Add(New CLS_FieldValues(Campos.IdProcedimiento, .IdProcedimiento, FieldType.Number))
            End With
            Return Fields
        End Function

        ''' <summary>Adds the concept to the book and returns its record number.</summary>
        Public Function Insert(ByVal EntityObject As CLS_ConceptosCalculoInfo) As Integer
            Try
                Return Functions.InsertinBook(BookName, GetFields(EntityObject), Nothing, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ConseptosCalculoDAL.Insert: {0}", ex.Message))
            End Try
        End Function

        Public Sub Update(ByVal EntityObject As CLS_ConceptosCalculoInfo)
            Try
                ' The result of UpdateinBook is discarded. EntityObject.Id must name an existing
                ' record.
                Functions.UpdateinBook(BookName, GetFields(EntityObject), Nothing, EntityObject.Id, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ConseptosCalculoDAL.Update: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>Removes the concepts computed by the stored procedure IdProcedimiento.</summary>
        Public Sub Delete(ByVal IdProcedimiento As Integer)
            Try
                ' A single statement removes every concept linked to that procedure, however many.
                ' It does nothing when none is linked.
                Dim sql As String = String.Format("DELETE FROM {0} WHERE IdProcedimiento = @IdProcedimiento", HeaderTableName())
                SqlHelper.ExecuteNonQuery(sql, New Hashtable From {{"@IdProcedimiento", IdProcedimiento}}, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ConseptosCalculoDAL.Delete: {0}", ex.Message))
            End Try
        End Sub

        ''' <summary>Clears the results of the last calculation that every concept carries.</summary>
        Public Sub ResetCalculo()
            Try
                ' With no WHERE clause, every concept row is reset. An empty Hashtable is passed
                ' because the statement has no parameters. These six result columns appear neither
                ' in Consulta's column list nor in GetFields, so within this class only this
                ' method touches them.
                Dim sql As String = String.Format("UPDATE {0} SET Cap1 = 0, Cap2 = 0, Cap3 = 0, Total = 0, Exento = 0, Grabado = 0", HeaderTableName())
                SqlHelper.ExecuteNonQuery(sql, New Hashtable, CONFIG.SystemConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ConseptosCalculoDAL.ResetCalculo: {0}", ex.Message))
            End Try
        End Sub

    End Class

End Namespace
