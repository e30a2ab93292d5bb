Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Book definitions of the disabilities of the payroll complements: IncapacidadesNomina stages those of one import (dbIncapacidadesNomina) and
    ''' IncapacidadesNominaINV keeps those imported (dbIncapacidadesNominaINV), with the same fields.
    ''' </summary>
    Public Class CLS_IncapacidadesNomina_BAL

        ''' <summary>
        ''' The book name; GetBookStructure pairs it with HeaderTableName and DetailTableName to
        ''' define the book of the payroll disabilities still to be imported.
        ''' </summary>
        Public Const BookName As String = "IncapacidadesNomina"
        Public Const SubSetName As String = "SubSet-IncapacidadesNomina"
        Public Const HeaderTableName As String = "dbIncapacidadesNomina"
        Public Const DetailTableName As String = "dbIncapacidadesNominaDet"
        ''' <summary>
        ''' The INV constants name the second book, which GetBookStructureINV builds from the same
        ''' field list as the first.
        ''' </summary>
        Public Const BookNameINV As String = "IncapacidadesNominaINV"
        Public Const HeaderTableNameINV As String = "dbIncapacidadesNominaINV"
        Public Const DetailTableNameINV As String = "dbIncapacidadesNominaINVDet"
        ''' <summary>
        ''' Both GetBookStructure and GetBookStructureINV pass this version, so the two books carry
        ''' the same template version.
        ''' </summary>
        Public Const TemplateVersion As String = "4.4.7.1"

        ''' <summary>
        ''' Each entry holds six comma-separated values in the order of the comment below.
        ''' TipoIncapacidad is text of length 5, and the other three fields are numbers with length
        ''' 0. A new collection is built on every call.
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            ' FieldName, Description, Type, Length, BaseField, Section
            Return CLS_BookTemplate_BAL.GetTemplateFieldCollection(New List(Of String) From {
                "IdComplementoNomina,Complemento,Numero,0,0,E",
                "TipoIncapacidad,Tipo de incapacidad,Texto,5,0,E",
                "DiasIncapacidad,Días de incapacidad,Numero,0,0,E",
                "ImporteMonetario,Importe monetario,Numero,0,0,E"})
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                ' For example, any AssemblyName yields a book named IncapacidadesNomina over the
                ' tables dbIncapacidadesNomina and dbIncapacidadesNominaDet, with the four fields
                ' of GetTemplateFieldCollection.
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookName, HeaderTableName, DetailTableName,
                                                             "Book de los incapacidades de nómina por importar", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                ' The new exception carries the method name and the inner message.
                Throw New Exception(String.Format("CLS_IncapacidadesNomina_BAL.GetBookStructure: {0}", ex.Message))
            End Try
        End Function

        Public Function GetBookStructureINV(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                ' The field collection is the same as in GetBookStructure; only the book name, the
                ' tables and the description differ.
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookNameINV, HeaderTableNameINV, DetailTableNameINV,
                                                             "Book de los incapacidades de nómina importados", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_IncapacidadesNomina_BAL.GetBookStructureINV: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
