Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Book definitions of the other payments of the payroll complements: OtrosPagosNomina stages those of one import (dbOtrosPagosNomina) and
    ''' OtrosPagosNominaINV keeps those imported (dbOtrosPagosNominaINV), with the same fields.
    ''' </summary>
    Public Class CLS_OtrosPagosNomina_BAL

        Public Const BookName As String = "OtrosPagosNomina"
        Public Const SubSetName As String = "SubSet-OtrosPagosNomina"
        Public Const HeaderTableName As String = "dbOtrosPagosNomina"
        Public Const DetailTableName As String = "dbOtrosPagosNominaDet"
        ''' <summary>
        ''' Same INV pattern as the staging names: "OtrosPagosNomina" becomes "OtrosPagosNominaINV",
        ''' and the detail "dbOtrosPagosNominaDet" becomes "dbOtrosPagosNominaINVDet".
        ''' </summary>
        Public Const BookNameINV As String = "OtrosPagosNominaINV"
        Public Const HeaderTableNameINV As String = "dbOtrosPagosNominaINV"
        Public Const DetailTableNameINV As String = "dbOtrosPagosNominaINVDet"
        ''' <summary>
        ''' Shared by both structures, so the staging and INV tables are described at the same
        ''' version.
        ''' </summary>
        Public Const TemplateVersion As String = "4.4.7.1"

        ''' <summary>
        ''' These six header fields are shared by both books. The text fields give lengths 5, 15 and
        ''' 100, while the Numero fields, IdComplementoNomina among them, give 0.
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            ' FieldName, Description, Type, Length, BaseField, Section
            Return CLS_BookTemplate_BAL.GetTemplateFieldCollection(New List(Of String) From {
                "IdComplementoNomina,Complemento,Numero,0,0,E",
                "TipoOtroPago,Tipo de otro pago,Texto,5,0,E",
                "Clave,Clave,Texto,15,0,E",
                "Concepto,Concepto,Texto,100,0,E",
                "Importe,Importe,Numero,0,0,E",
                "SubsidioCausado,Subsidio causado,Numero,0,0,E"})
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                ' This builds the staging structure, described as "por importar". The INV builder
                ' below uses "importados" with otherwise the same call shape.
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookName, HeaderTableName, DetailTableName,
                                                             "Book de los otros pagos de nómina por importar", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                ' Only ex.Message is carried into the new exception. It is prefixed with the class
                ' and method so that staging and INV failures can be told apart.
                Throw New Exception(String.Format("CLS_OtrosPagosNomina_BAL.GetBookStructure: {0}", ex.Message))
            End Try
        End Function

        Public Function GetBookStructureINV(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                ' This differs from GetBookStructure only in the three INV names and the
                ' description. Both pass GetTemplateFieldCollection() and TemplateVersion.
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookNameINV, HeaderTableNameINV, DetailTableNameINV,
                                                             "Book de los otros pagos de nómina importados", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_OtrosPagosNomina_BAL.GetBookStructureINV: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
