' Stand-in for the host platform's book data layer (NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer
' and Common.DataLayer): table names of the books it knows, and book rows written to the SQL
' Server stand-in, numbered with the book's next folio.
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.PROCNASA.DataAccess

Namespace NASA.CONSOFT.CoreFoundation.Common.DataLayer

    ''' <summary>A field of a book row with its value.</summary>
    Public Class CLS_FieldValues
        Public Property FieldName As String
        Public Property Value As Object
        Public Property Type As eBOOK.DataLayer.ModEnums.FieldType

        Public Sub New(fieldName As String, value As Object, type As eBOOK.DataLayer.ModEnums.FieldType)
            Me.FieldName = fieldName
            Me.Value = value
            Me.Type = type
        End Sub
    End Class

End Namespace

Namespace NASA.CONSOFT.CoreFoundation.eBOOK.DataLayer

    Public Module ModEnums
        Public Enum FieldType
            StringType
            Varchar
            Text
            Number
            DateType
        End Enum
    End Module

    Public NotInheritable Class Functions

        Private Shared ReadOnly m_Folios As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

        Public Shared Function GetHeaderTableName(bookName As String, connectionString As String) As String
            Dim book = CLS_Book.Find(bookName)
            Return If(book Is Nothing, String.Empty, book.HeaderTableName)
        End Function

        Public Shared Function GetDetailTableName(bookName As String, connectionString As String) As String
            Dim book = CLS_Book.Find(bookName)
            Return If(book Is Nothing, String.Empty, book.DetailTableName)
        End Function

        ''' <summary>Inserts a header row in the book and returns its number (the book's next folio).</summary>
        Public Shared Function InsertinBook(bookName As String, header As List(Of Common.DataLayer.CLS_FieldValues), detail As Object, connectionString As String) As Integer
            Dim id As Integer
            SyncLock m_Folios
                m_Folios.TryGetValue(bookName, id)
                id += 1
                m_Folios(bookName) = id
            End SyncLock
            Dim fields = ToDictionary(header)
            fields("NUM_DOC") = id
            SqlHelper.RecordBook("InsertinBook", bookName, fields)
            Return id
        End Function

        Public Shared Function UpdateinBook(bookName As String, header As List(Of Common.DataLayer.CLS_FieldValues), detail As Object, id As Integer, connectionString As String) As Integer
            Dim fields = ToDictionary(header)
            fields("NUM_DOC") = id
            SqlHelper.RecordBook("UpdateinBook", bookName, fields)
            Return id
        End Function

        Private Shared Function ToDictionary(header As List(Of Common.DataLayer.CLS_FieldValues)) As Dictionary(Of String, Object)
            Dim fields As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            If header IsNot Nothing Then
                For Each field In header
                    fields(field.FieldName) = field.Value
                Next
            End If
            Return fields
        End Function
    End Class

    ''' <summary>The platform's master of books (dbMaestra).</summary>
    Public Class CLS_MAESTRA
        Public Property ConnectionString As String

        Public Function GetHeaderTableName(bookName As String) As String
            Return Functions.GetHeaderTableName(bookName, ConnectionString)
        End Function

        ''' <summary>Gives a book a fixed id (nothing changes when no book has that name).</summary>
        Public Sub ChangeBookId(bookName As String, newId As Integer)
            Dim book = CLS_Book.Find(bookName)
            If book IsNot Nothing Then book.Id = newId
            SqlHelper.RecordBook("ChangeBookId", bookName, New Hashtable From {{"Id", newId}})
        End Sub

        ''' <summary>Gives a book's header table the platform's name for its id again: dbENC and the id.</summary>
        Public Sub RestoreBookHeaderTableName(bookName As String, id As Integer)
            Dim tableName = String.Format("dbENC{0}", id)
            Dim book = CLS_Book.Find(bookName)
            If book IsNot Nothing Then book.HeaderTableName = tableName
            SqlHelper.RecordBook("RestoreBookHeaderTableName", bookName, New Hashtable From {{"Id", id}, {"HeaderTableName", tableName}})
        End Sub

        Public Function GetBookIdbyTableName(tableName As String) As Integer
            Dim book = CLS_Book.FindByTable(tableName)
            Return If(book Is Nothing, 0, book.Id)
        End Function
    End Class

End Namespace
