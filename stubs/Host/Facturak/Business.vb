' Stand-in for the host platform's CFDI business classes (NASA.CONSOFT.Satelites.Facturak.Business):
' reading a receipt's text, and the payroll complements 1.2 of a CFDI 3.3 receipt.
Imports System.IO
Imports System.Text
Imports System.Xml
Imports NASA.CFDLib.Entities.Complementos.Nomina12
Imports NASA.CONSOFT.Satelites.Facturak.EntityObjects.cfdv3_3

Namespace NASA.CONSOFT.Satelites.Facturak.Business

    Public NotInheritable Class CLS_ImportCFDBAL

        ''' <summary>The text of a file; without an encoding it is read as UTF-8 (a byte order mark decides otherwise).</summary>
        Public Shared Function ReadTextFile(ByVal path As String, ByVal encoding As Encoding) As String
            Return File.ReadAllText(path, If(encoding, Encoding.UTF8))
        End Function

    End Class

    Public Class CLS_ReciboBAL

        ''' <summary>Every nomina12:Nomina complement of the receipt, in the order they appear.</summary>
        Public Function CreateNomina12Object3_3_List(ByVal dsXml As DataSet, ByVal comprobante As Comprobante) As List(Of NominaEntity)
            Dim lista As New List(Of NominaEntity)
            If comprobante.Complemento Is Nothing Then Return lista
            For Each complemento In comprobante.Complemento
                If complemento.Any Is Nothing Then Continue For
                For Each elemento In complemento.Any
                    If elemento.LocalName = "Nomina" AndAlso elemento.NamespaceURI = NominaEntity.EspacioNomina Then
                        lista.Add(CType(NominaEntity.Serializer.Deserialize(New XmlNodeReader(elemento)), NominaEntity))
                    End If
                Next
            Next
            Return lista
        End Function

    End Class

End Namespace
