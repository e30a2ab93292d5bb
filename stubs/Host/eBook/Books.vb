' Stand-in for the host platform's books (NASA.CONSOFT.CoreFoundation.eBook): the platform knows
' the books of the modules it installed; this one knows those of the modules in the process.
' On first use it asks each CLS_AssemblyStructure subclass of the loaded assemblies for
' GetDefaultBookStruct and keeps each book in memory, numbered in that order.
Imports System.Reflection

Namespace NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

    ''' <summary>A module that installs books in the platform.</summary>
    Public MustInherit Class CLS_AssemblyStructure
        Public MustOverride Function GetDefaultBookStruct() As List(Of CLS_BookStructure)
    End Class

    Public Class CLS_BookInfo
        Public Property Id As Integer
        Public Property Name As String
        Public Property Description As String
        Public Property HeaderTableName As String
        Public Property DetailTableName As String
        Public Property ModuleName As String
        Public Property IsForModule As Boolean
        Public Property TemplateId As Integer
    End Class

    Public Class CLS_Template_Fields
        Public Property FieldName As String
        Public Property Description As String
        Public Property FieldType As String
        Public Property Letter As String
        Public Property Coord_X As Double
        Public Property Coord_Y As Double
        Public Property TabIndex As Double
        Public Property Hide As Boolean
        Public Property isMandatory As Boolean
        Public Property Width As Integer
        Public Property Length As Integer
        Public Property BaseField As Integer
        Public Property Read_Only As Boolean
        Public Property DefaultValue As String
        Public Property SectionType As Char
        Public Property ActualizaChecka As Boolean
        Public Property TemplateId As Integer
        Public Property HelpId As Integer

        ''' <summary>The fields of the template TemplateId with this field's name and section, as copies.</summary>
        Public Shared Function FindBy(field As CLS_Template_Fields) As CLS_Template_Field_Collection
            Dim found As New CLS_Template_Field_Collection()
            For Each book In CLS_Book.Books.Where(Function(b) b.Template IsNot Nothing AndAlso b.Template.Id = field.TemplateId)
                For Each stored In book.Template.Fields.Where(Function(f) f.SectionType = field.SectionType AndAlso String.Equals(f.FieldName, field.FieldName, StringComparison.OrdinalIgnoreCase))
                    Dim copy = DirectCast(stored.MemberwiseClone(), CLS_Template_Fields)
                    copy.TemplateId = book.Template.Id
                    found.Add(copy)
                Next
            Next
            Return found
        End Function

        ''' <summary>Stores this field in place of the one of its template with the same name and section.</summary>
        Public Sub Save()
            For Each book In CLS_Book.Books.Where(Function(b) b.Template IsNot Nothing AndAlso b.Template.Id = TemplateId)
                Dim i = book.Template.Fields.FindIndex(Function(f) f.SectionType = SectionType AndAlso String.Equals(f.FieldName, FieldName, StringComparison.OrdinalIgnoreCase))
                If i >= 0 Then book.Template.Fields(i) = Me
            Next
        End Sub
    End Class

    Public Class CLS_Template_Field_Collection
        Inherits List(Of CLS_Template_Fields)
    End Class

    Public Class CLS_Template
        Public Sub New()
        End Sub

        ''' <summary>The template of an installed book.</summary>
        Public Sub New(bookName As String)
            Dim book = CLS_Book.Books.FirstOrDefault(Function(b) String.Equals(b.BookInfo.Name, bookName, StringComparison.OrdinalIgnoreCase))
            If book Is Nothing OrElse book.Template Is Nothing Then Throw New Exception(String.Format("No existe el libro {0}.", bookName))
            Id = book.Template.Id
            Description = book.Template.Description
            Version = book.Template.Version
            Fields = book.Template.Fields
        End Sub

        Public Property Id As Integer
        Public Property Description As String
        Public Property Version As String
        Public Property Fields As CLS_Template_Field_Collection
    End Class

    Public Class CLS_BookStructure
        Public Property AssemblyName As String
        Public Property BookInfo As CLS_BookInfo
        Public Property Description As String
        Public Property Template As CLS_Template

        Public Sub New(assemblyName As String, bookInfo As CLS_BookInfo, description As String, template As CLS_Template)
            Me.AssemblyName = assemblyName
            Me.BookInfo = bookInfo
            Me.Description = description
            Me.Template = template
        End Sub
    End Class

    Public Class CLS_Book

        Private Shared m_Books As List(Of CLS_BookStructure)
        Private Shared ReadOnly m_Lock As New Object

        ''' <summary>The books of the modules in the process, numbered in GetDefaultBookStruct order.</summary>
        Public Shared ReadOnly Property Books As List(Of CLS_BookStructure)
            Get
                SyncLock m_Lock
                    If m_Books Is Nothing Then
                        m_Books = New List(Of CLS_BookStructure)
                        For Each oAssembly In AppDomain.CurrentDomain.GetAssemblies()
                            Dim types As Type()
                            Try
                                types = oAssembly.GetTypes()
                            Catch ex As ReflectionTypeLoadException
                                types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
                            End Try
                            For Each oType In types.Where(Function(t) t.IsSubclassOf(GetType(CLS_AssemblyStructure)) AndAlso Not t.IsAbstract)
                                Dim oModule = CType(Activator.CreateInstance(oType), CLS_AssemblyStructure)
                                For Each oBook In oModule.GetDefaultBookStruct()
                                    Register(oBook)
                                Next
                            Next
                        Next
                    End If
                    Return m_Books
                End SyncLock
            End Get
        End Property

        Friend Shared Sub Register(book As CLS_BookStructure)
            If book Is Nothing OrElse book.BookInfo Is Nothing Then Exit Sub
            m_Books.Add(book)
            book.BookInfo.Id = m_Books.Count
            If book.Template IsNot Nothing Then book.Template.Id = m_Books.Count
            book.BookInfo.TemplateId = m_Books.Count
        End Sub

        Public Shared Function Find(bookName As String) As CLS_BookInfo
            Return Books.Select(Function(b) b.BookInfo).FirstOrDefault(Function(b) String.Equals(b.Name, bookName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function GetId(bookName As String) As Integer
            Dim book = Find(bookName)
            Return If(book Is Nothing, 0, book.Id)
        End Function

        Public Function GetBook(bookName As String) As CLS_BookInfo
            Return Find(bookName)
        End Function

        Public Shared Function FindByTable(tableName As String) As CLS_BookInfo
            Return Books.Select(Function(b) b.BookInfo).FirstOrDefault(Function(b) String.Equals(b.HeaderTableName, tableName, StringComparison.OrdinalIgnoreCase))
        End Function

    End Class

End Namespace
