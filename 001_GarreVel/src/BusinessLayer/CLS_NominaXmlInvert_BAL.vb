Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Book definitions of the receipts' XML texts: NominaXml stages those of one import (dbNominaXml) and
    ''' NominaXmlINV keeps those imported (dbNominaXmlINV), with the same fields.
    ''' </summary>
    Public Class CLS_NominaXmlInvert_BAL

        Public Const BookName As String = "NominaXml"
        Public Const SubSetName As String = "SubSet-NominaXml"
        Public Const HeaderTableName As String = "dbNominaXml"
        Public Const DetailTableName As String = "dbNominaXmlDet"
        ''' <summary>
        ''' Each INV name inserts INV into the staging one, before Det for the detail:
        ''' "dbNominaXmlDet" becomes "dbNominaXmlINVDet", not "dbNominaXmlDetINV".
        ''' </summary>
        Public Const BookNameINV As String = "NominaXmlINV"
        Public Const HeaderTableNameINV As String = "dbNominaXmlINV"
        Public Const DetailTableNameINV As String = "dbNominaXmlINVDet"
        ''' <summary>
        ''' One TemplateVersion serves both the staging and the INV structure.
        ''' </summary>
        Public Const TemplateVersion As String = "4.4.7.1"

        ''' <summary>
        ''' Both GetBookStructure and GetBookStructureINV take this list, so a field added or
        ''' resized here changes both tables alike. UUID allows 40 characters and EmisorRFC 13,
        ''' while XmlSat carries length 0.
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            ' FieldName, Description, Type, Length, BaseField, Section
            Return CLS_BookTemplate_BAL.GetTemplateFieldCollection(New List(Of String) From {
                "IdReciboNomina,Recibo,Numero,0,0,E",
                "EmisorRFC,RFC del emisor,Texto,13,0,E",
                "UUID,UUID,Texto,40,0,E",
                "XmlSat,XML,Texto,0,0,E",
                "Cancelado,Cancelado,Numero,0,0,E",
                "FechaCancelacion,Fecha de cancelación,Fecha,0,0,E"})
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                ' This builds the staging structure. It differs from the INV one only in its names
                ' and in the description, "por importar" against "importados".
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookName, HeaderTableName, DetailTableName,
                                                             "Book de los XML de los recibos de nómina por importar", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                ' The prefix names which of the two builders failed, since only the message of the
                ' inner exception is kept.
                Throw New Exception(String.Format("CLS_NominaXmlInvert_BAL.GetBookStructure: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' This can be called without the staging builder; it builds its own field list through
        ''' GetTemplateFieldCollection.
        ''' </summary>
        Public Function GetBookStructureINV(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookNameINV, HeaderTableNameINV, DetailTableNameINV,
                                                             "Book de los XML de los recibos de nómina importados", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_NominaXmlInvert_BAL.GetBookStructureINV: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
