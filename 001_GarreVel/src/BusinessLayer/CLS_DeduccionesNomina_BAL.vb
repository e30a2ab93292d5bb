Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Book definitions of the deductions of the payroll complements: DeduccionesNomina stages those of one import (dbDeduccionesNomina) and
    ''' DeduccionesNominaINV keeps those imported (dbDeduccionesNominaINV), with the same fields.
    ''' </summary>
    Public Class CLS_DeduccionesNomina_BAL

        ''' <summary>
        ''' GetRecibos in CLS_ImportNomina_BAL names its deduction book with the literal
        ''' "DeduccionesNomina" text rather than this constant, so a rename here is not picked up
        ''' there.
        ''' </summary>
        Public Const BookName As String = "DeduccionesNomina"
        Public Const SubSetName As String = "SubSet-DeduccionesNomina"
        Public Const HeaderTableName As String = "dbDeduccionesNomina"
        Public Const DetailTableName As String = "dbDeduccionesNominaDet"
        Public Const BookNameINV As String = "DeduccionesNominaINV"
        Public Const HeaderTableNameINV As String = "dbDeduccionesNominaINV"
        Public Const DetailTableNameINV As String = "dbDeduccionesNominaINVDet"
        ''' <summary>
        ''' One version serves both books, since GetBookStructure and GetBookStructureINV pass the
        ''' same constant.
        ''' </summary>
        Public Const TemplateVersion As String = "4.4.7.1"

        ''' <summary>
        ''' Each entry packs the six values named below, comma-separated and in that order;
        ''' "Clave,Clave,Texto,15,0,E" is field Clave, description Clave, type Texto, length 15,
        ''' base field 0, section E. The field names match the deduction columns GetRecibos fills.
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            ' FieldName, Description, Type, Length, BaseField, Section
            Return CLS_BookTemplate_BAL.GetTemplateFieldCollection(New List(Of String) From {
                "IdComplementoNomina,Complemento,Numero,0,0,E",
                "TotalImpuestosRetenidos,Total de impuestos retenidos,Numero,0,0,E",
                "TotalOtrasDeducciones,Total de otras deducciones,Numero,0,0,E",
                "TipoDeduccion,Tipo de deducción,Texto,5,0,E",
                "Clave,Clave,Texto,15,0,E",
                "Concepto,Concepto,Texto,100,0,E",
                "Importe,Importe,Numero,0,0,E"})
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                ' Passes the staging names and description; GetBookStructureINV differs only in
                ' the INV names and its description.
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookName, HeaderTableName, DetailTableName,
                                                             "Book de los deducciones de nómina por importar", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                ' Only the message is kept, prefixed with this method's name; the caught exception
                ' is not attached as the inner exception.
                Throw New Exception(String.Format("CLS_DeduccionesNomina_BAL.GetBookStructure: {0}", ex.Message))
            End Try
        End Function

        Public Function GetBookStructureINV(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookNameINV, HeaderTableNameINV, DetailTableNameINV,
                                                             "Book de los deducciones de nómina importados", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                ' Same wrapping as GetBookStructure, with this method's name in the prefix.
                Throw New Exception(String.Format("CLS_DeduccionesNomina_BAL.GetBookStructureINV: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
