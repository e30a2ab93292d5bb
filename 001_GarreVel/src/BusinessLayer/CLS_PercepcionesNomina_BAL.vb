Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Book definitions of the perceptions of the payroll complements: PercepcionesNomina stages those of one import (dbPercepcionesNomina) and
    ''' PercepcionesNominaINV keeps those imported (dbPercepcionesNominaINV), with the same fields.
    ''' </summary>
    Public Class CLS_PercepcionesNomina_BAL

        ''' <summary>
        ''' The book and table names come in two sets that differ only by the INV suffix.
        ''' GetBookStructure reads the plain set and GetBookStructureINV reads the INV set, so each
        ''' book's names are changed here.
        ''' </summary>
        Public Const BookName As String = "PercepcionesNomina"
        Public Const SubSetName As String = "SubSet-PercepcionesNomina"
        Public Const HeaderTableName As String = "dbPercepcionesNomina"
        Public Const DetailTableName As String = "dbPercepcionesNominaDet"
        Public Const BookNameINV As String = "PercepcionesNominaINV"
        Public Const HeaderTableNameINV As String = "dbPercepcionesNominaINV"
        Public Const DetailTableNameINV As String = "dbPercepcionesNominaINVDet"
        ''' <summary>
        ''' One version serves both books. Both are built from the same field list, so changing that
        ''' list changes the staging book and the imported book together.
        ''' </summary>
        Public Const TemplateVersion As String = "4.4.7.1"

        ''' <summary>
        ''' Each string gives its six parts in the order of the comment below. Numeric fields carry
        ''' length 0 and text fields their maximum, so TipoPercepcion holds at most 5 characters and
        ''' Concepto 100. Every field has BaseField 0 and section E.
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            ' FieldName, Description, Type, Length, BaseField, Section
            Return CLS_BookTemplate_BAL.GetTemplateFieldCollection(New List(Of String) From {
                "IdComplementoNomina,Complemento,Numero,0,0,E",
                "TotalSueldos,Total de sueldos,Numero,0,0,E",
                "TotalGravado,Total gravado,Numero,0,0,E",
                "TotalExento,Total exento,Numero,0,0,E",
                "TipoPercepcion,Tipo de percepción,Texto,5,0,E",
                "Clave,Clave,Texto,15,0,E",
                "Concepto,Concepto,Texto,100,0,E",
                "ImporteGravado,Importe gravado,Numero,0,0,E",
                "ImporteExento,Importe exento,Numero,0,0,E"})
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                ' The plain name set and the description are the only arguments that differ from
                ' GetBookStructureINV.
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookName, HeaderTableName, DetailTableName,
                                                             "Book de los percepciones de nómina por importar", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                ' A failure is rethrown as a plain Exception carrying the original message
                ' prefixed with this method's name.
                Throw New Exception(String.Format("CLS_PercepcionesNomina_BAL.GetBookStructure: {0}", ex.Message))
            End Try
        End Function

        Public Function GetBookStructureINV(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                ' This is the same call as GetBookStructure, with the INV names and its own
                ' description, so the two books always share fields and version.
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookNameINV, HeaderTableNameINV, DetailTableNameINV,
                                                             "Book de los percepciones de nómina importados", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_PercepcionesNomina_BAL.GetBookStructureINV: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
