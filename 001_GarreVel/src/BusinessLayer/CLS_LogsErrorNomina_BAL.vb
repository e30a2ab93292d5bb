Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Book definition of the files that the XML import rejected (dbLogsErrorNomina).
    ''' </summary>
    Public Class CLS_LogsErrorNomina_BAL

        ''' <summary>
        ''' The book and its header table share the name "dbLogsErrorNomina", so the header table
        ''' name doubles as the book name passed to GetBookStructure.
        ''' </summary>
        Public Const BookName As String = "dbLogsErrorNomina"
        Public Const SubSetName As String = "SubSet-dbLogsErrorNomina"
        Public Const HeaderTableName As String = "dbLogsErrorNomina"
        Public Const DetailTableName As String = "dbLogsErrorNominaDet"
        Public Const TemplateVersion As String = "4.4.7.1"

        ''' <summary>
        ''' These are four header-section fields, each with BaseField 0, unlike the 1 and 2 that
        ''' CLS_RegimenDeduPerc_BAL gives its key and description. The date field carries length 0.
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            ' FieldName, Description, Type, Length, BaseField, Section
            Return CLS_BookTemplate_BAL.GetTemplateFieldCollection(New List(Of String) From {
                "Fecha,Fecha,Fecha,0,0,E",
                "UsuarioError,Usuario,Texto,50,0,E",
                "NombreArchivo,Archivo,Texto,500,0,E",
                "Causa,Causa,Texto,100,0,E"})
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookName, HeaderTableName, DetailTableName,
                                                             "Book de archivos rechazados por la importación de nómina", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                ' Only the message survives the rewrap; the inner exception and its stack trace
                ' are dropped, so the method prefix is what locates the failure.
                Throw New Exception(String.Format("CLS_LogsErrorNomina_BAL.GetBookStructure: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
