Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Book definitions of the payroll receipts (CFDI 3.3): ReciboNomina stages those of one import (dbReciboNomina) and
    ''' ReciboNominaINV keeps those imported (dbReciboNominaINV), with the same fields.
    ''' </summary>
    Partial Public Class CLS_ReciboNomina_BAL

        ''' <summary>
        ''' There are two name sets: the plain one used by GetBookStructure and the INV one used by
        ''' GetBookStructureINV. Each call takes its book, header and detail table names only from
        ''' these constants.
        ''' </summary>
        Public Const BookName As String = "ReciboNomina"
        Public Const SubSetName As String = "SubSet-ReciboNomina"
        Public Const HeaderTableName As String = "dbReciboNomina"
        Public Const DetailTableName As String = "dbReciboNominaDet"
        Public Const BookNameINV As String = "ReciboNominaINV"
        Public Const HeaderTableNameINV As String = "dbReciboNominaINV"
        Public Const DetailTableNameINV As String = "dbReciboNominaINVDet"
        ''' <summary>
        ''' Both books are built with this version and the same field list, so a field change
        ''' reaches the staging and the imported book at once.
        ''' </summary>
        Public Const TemplateVersion As String = "4.4.7.1"

        ''' <summary>
        ''' Fields follow the list's order. Text fields give their maximum length, such as Version
        ''' 10, EmisorRFC 13 and Descripcion 1000. Numero and Fecha fields carry length 0.
        ''' CfdiRelacionadoUUID is described as several UUIDs but is a single text field of up to
        ''' 500 characters.
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            ' FieldName, Description, Type, Length, BaseField, Section
            Return CLS_BookTemplate_BAL.GetTemplateFieldCollection(New List(Of String) From {
                "Version,Versión,Texto,10,0,E",
                "Serie,Serie,Texto,25,0,E",
                "Folio,Folio,Texto,40,0,E",
                "Fecha,Fecha,Fecha,0,0,E",
                "UUID,UUID,Texto,40,0,E",
                "SATSello,Sello SAT,Texto,500,0,E",
                "NoCertificado,Número de certificado,Texto,20,0,E",
                "FechaTimbrado,Fecha de timbrado,Fecha,0,0,E",
                "Subtotal,Subtotal,Numero,0,0,E",
                "Descuento,Descuento,Numero,0,0,E",
                "Total,Total,Numero,0,0,E",
                "Moneda,Moneda,Texto,5,0,E",
                "TipodeCambio,Tipo de cambio,Numero,0,0,E",
                "TipoComprobante,Tipo de comprobante,Texto,5,0,E",
                "MetodoPago,Método de pago,Texto,5,0,E",
                "LugarExpedicion,Lugar de expedición,Texto,10,0,E",
                "TipoRelacion,Tipo de relación,Texto,5,0,E",
                "CfdiRelacionadoUUID,UUID relacionados,Texto,500,0,E",
                "EmisorRFC,RFC del emisor,Texto,13,0,E",
                "EmisorRazonSocial,Razón social del emisor,Texto,300,0,E",
                "RegimenFiscal,Régimen fiscal,Texto,5,0,E",
                "ReceptorRFC,RFC del receptor,Texto,13,0,E",
                "Nombre,Nombre del receptor,Texto,300,0,E",
                "UsoCFDI,Uso CFDI,Texto,5,0,E",
                "SNombre,Nombre(s),Texto,150,0,E",
                "ApellidoP,Apellido paterno,Texto,100,0,E",
                "ApellidoM,Apellido materno,Texto,100,0,E",
                "ClaveProdServ,Clave de producto o servicio,Texto,10,0,E",
                "Cantidad,Cantidad,Numero,0,0,E",
                "ClaveUnidad,Clave de unidad,Texto,5,0,E",
                "Descripcion,Descripción,Texto,1000,0,E",
                "ValorUnitario,Valor unitario,Numero,0,0,E",
                "Importe,Importe,Numero,0,0,E",
                "Cancelado,Cancelado,Numero,0,0,E",
                "FechaCancelacion,Fecha de cancelación,Fecha,0,0,E"})
        End Function

        ''' <summary>
        ''' This builds the staging book, whose description names the receipts still to import.
        ''' </summary>
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                ' The field collection is built anew on each call from the list above.
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookName, HeaderTableName, DetailTableName,
                                                             "Book de los recibos de nómina por importar", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                ' A failure comes back as a plain Exception whose message is the original text
                ' prefixed with this method's name.
                Throw New Exception(String.Format("CLS_ReciboNomina_BAL.GetBookStructure: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' This builds the book of receipts already imported, with the same fields as the staging
        ''' book.
        ''' </summary>
        Public Function GetBookStructureINV(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                ' Only the INV names and the description differ from GetBookStructure.
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookNameINV, HeaderTableNameINV, DetailTableNameINV,
                                                             "Book de los recibos de nómina importados", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                ' The prefix names GetBookStructureINV, so a caller can tell which of the two
                ' books failed.
                Throw New Exception(String.Format("CLS_ReciboNomina_BAL.GetBookStructureINV: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
