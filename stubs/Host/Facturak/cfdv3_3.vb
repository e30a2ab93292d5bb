' Stand-in for the host platform's CFDI 3.3 entities (NASA.CONSOFT.Satelites.Facturak.EntityObjects.cfdv3_3):
' the receipt (cfdi:Comprobante) read from its XML with XmlSerializer, with the members the module
' reads. The complements (timbre, nómina) stay as XML elements for the classes that read them.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Namespace NASA.CONSOFT.Satelites.Facturak.EntityObjects.cfdv3_3

    ''' <summary>
    ''' Unlike a CFDI 3.3 receipt, no property here takes the Certificado, FormaPago,
    ''' CondicionesDePago or Confirmacion attributes or the Impuestos element, and XmlSerializer
    ''' skips what it has no member for, so these are never read.
    ''' </summary>
    <XmlRoot("Comprobante", Namespace:=Comprobante.EspacioCfdi)>
    Public Class Comprobante

        Public Const EspacioCfdi As String = "http://www.sat.gob.mx/cfd/3"

        <XmlAttribute> Public Property Version As String
        <XmlAttribute> Public Property Serie As String
        <XmlAttribute> Public Property Folio As String
        <XmlAttribute> Public Property Fecha As String
        <XmlAttribute> Public Property Sello As String
        <XmlAttribute> Public Property NoCertificado As String
        <XmlAttribute> Public Property SubTotal As Decimal
        <XmlAttribute> Public Property Descuento As Decimal
        <XmlAttribute> Public Property Total As Decimal
        <XmlAttribute> Public Property Moneda As String
        <XmlAttribute> Public Property TipoCambio As Decimal
        <XmlAttribute> Public Property TipoDeComprobante As String
        <XmlAttribute> Public Property MetodoPago As String
        <XmlAttribute> Public Property LugarExpedicion As String

        Public Property CfdiRelacionados As ComprobanteCfdiRelacionados
        Public Property Emisor As ComprobanteEmisor
        Public Property Receptor As ComprobanteReceptor
        <XmlArrayItem("Concepto")> Public Property Conceptos As ComprobanteConcepto()
        <XmlElement("Complemento")> Public Property Complemento As ComprobanteComplemento()

        Private Shared ReadOnly m_Serializer As New XmlSerializer(GetType(Comprobante), EspacioCfdi)

        Public Shared Function LoadFromFile(ByVal fileName As String) As Comprobante
            Using lector = XmlReader.Create(fileName)
                Return CType(m_Serializer.Deserialize(lector), Comprobante)
            End Using
        End Function

        Public Shared Function Deserialize(ByVal xml As String) As Comprobante
            Using lector As New StringReader(xml)
                Return CType(m_Serializer.Deserialize(lector), Comprobante)
            End Using
        End Function

    End Class

    Public Class ComprobanteCfdiRelacionados
        <XmlAttribute> Public Property TipoRelacion As String
        <XmlElement("CfdiRelacionado")> Public Property CfdiRelacionado As ComprobanteCfdiRelacionadosCfdiRelacionado()
    End Class

    Public Class ComprobanteCfdiRelacionadosCfdiRelacionado
        <XmlAttribute> Public Property UUID As String
    End Class

    Public Class ComprobanteEmisor
        <XmlAttribute> Public Property Rfc As String
        <XmlAttribute> Public Property Nombre As String
        <XmlAttribute> Public Property RegimenFiscal As String
    End Class

    Public Class ComprobanteReceptor
        <XmlAttribute> Public Property Rfc As String
        <XmlAttribute> Public Property Nombre As String
        <XmlAttribute> Public Property UsoCFDI As String
    End Class

    ''' <summary>
    ''' Unlike the CFDI 3.3 Concepto, this one has no NoIdentificacion, Unidad or Descuento
    ''' attribute and no Impuestos element, so they are not read.
    ''' </summary>
    Public Class ComprobanteConcepto
        <XmlAttribute> Public Property ClaveProdServ As String
        <XmlAttribute> Public Property Cantidad As Decimal
        <XmlAttribute> Public Property ClaveUnidad As String
        <XmlAttribute> Public Property Descripcion As String
        <XmlAttribute> Public Property ValorUnitario As Decimal
        <XmlAttribute> Public Property Importe As Decimal
    End Class

    ''' <summary>The complements of the receipt, each kept as its XML element.</summary>
    Public Class ComprobanteComplemento
        <XmlAnyElement> Public Property Any As XmlElement()
    End Class

End Namespace
