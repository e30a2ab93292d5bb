' Stand-in for the host platform's payroll complement 1.2 entities
' (NASA.CFDLib.Entities.Complementos.Nomina12): the nomina12:Nomina element of a receipt read
' with XmlSerializer, with the members the module reads.
Imports System.Xml.Serialization

Namespace NASA.CFDLib.Entities.Complementos.Nomina12

    <XmlRoot("Nomina", Namespace:=NominaEntity.EspacioNomina)>
    Public Class NominaEntity

        Public Const EspacioNomina As String = "http://www.sat.gob.mx/nomina12"

        <XmlAttribute> Public Property Version As String
        <XmlAttribute> Public Property TipoNomina As String
        <XmlAttribute(DataType:="date")> Public Property FechaPago As Date
        <XmlAttribute(DataType:="date")> Public Property FechaInicialPago As Date
        <XmlAttribute(DataType:="date")> Public Property FechaFinalPago As Date
        <XmlAttribute> Public Property NumDiasPagados As Decimal
        <XmlAttribute> Public Property TotalPercepciones As Decimal
        <XmlAttribute> Public Property TotalDeducciones As Decimal
        <XmlAttribute> Public Property TotalOtrosPagos As Decimal

        Public Property Emisor As NominaEmisorEntity
        Public Property Receptor As NominaReceptorEntity
        Public Property Percepciones As NominaPercepcionesEntity
        Public Property Deducciones As NominaDeduccionesEntity
        <XmlArrayItem("OtroPago")> Public Property OtrosPagos As NominaOtroPagoEntity()
        <XmlArrayItem("Incapacidad")> Public Property Incapacidades As NominaIncapacidadEntity()

        Public Shared ReadOnly Serializer As New XmlSerializer(GetType(NominaEntity), EspacioNomina)

    End Class

    Public Class NominaEmisorEntity
        <XmlAttribute> Public Property RegistroPatronal As String
    End Class

    Public Class NominaReceptorEntity
        <XmlAttribute> Public Property Curp As String
        <XmlAttribute> Public Property NumSeguridadSocial As String
        <XmlAttribute(DataType:="date")> Public Property FechaInicioRelLaboral As Date
        <XmlAttribute("Antigüedad")> Public Property Antigüedad As String
        <XmlAttribute> Public Property TipoContrato As String
        <XmlAttribute> Public Property Sindicalizado As String
        <XmlAttribute> Public Property TipoJornada As String
        <XmlAttribute> Public Property TipoRegimen As String
        <XmlAttribute> Public Property NumEmpleado As String
        <XmlAttribute> Public Property Departamento As String
        <XmlAttribute> Public Property Puesto As String
        <XmlAttribute> Public Property RiesgoPuesto As String
        <XmlAttribute> Public Property PeriodicidadPago As String
        <XmlAttribute> Public Property Banco As String
        <XmlAttribute> Public Property CuentaBancaria As String
        <XmlAttribute> Public Property SalarioBaseCotApor As Decimal
        <XmlAttribute> Public Property SalarioDiarioIntegrado As Decimal
        <XmlAttribute> Public Property ClaveEntFed As String
    End Class

    Public Class NominaPercepcionesEntity
        <XmlAttribute> Public Property TotalSueldos As Decimal
        <XmlAttribute> Public Property TotalGravado As Decimal
        <XmlAttribute> Public Property TotalExento As Decimal
        <XmlElement("Percepcion")> Public Property Percepciones As NominaPercepcionEntity()
    End Class

    Public Class NominaPercepcionEntity
        <XmlAttribute> Public Property TipoPercepcion As String
        <XmlAttribute> Public Property Clave As String
        <XmlAttribute> Public Property Concepto As String
        <XmlAttribute> Public Property ImporteGravado As Decimal
        <XmlAttribute> Public Property ImporteExento As Decimal
    End Class

    Public Class NominaDeduccionesEntity
        <XmlAttribute> Public Property TotalOtrasDeducciones As Decimal
        <XmlAttribute> Public Property TotalImpuestosRetenidos As Decimal
        <XmlElement("Deduccion")> Public Property Deducciones As NominaDeduccionEntity()
    End Class

    Public Class NominaDeduccionEntity
        <XmlAttribute> Public Property TipoDeduccion As String
        <XmlAttribute> Public Property Clave As String
        <XmlAttribute> Public Property Concepto As String
        <XmlAttribute> Public Property Importe As Decimal
    End Class

    Public Class NominaOtroPagoEntity
        <XmlAttribute> Public Property TipoOtroPago As String
        <XmlAttribute> Public Property Clave As String
        <XmlAttribute> Public Property Concepto As String
        <XmlAttribute> Public Property Importe As Decimal
        Public Property SubsidioAlEmpleo As NominaSubsidioAlEmpleoEntity
    End Class

    Public Class NominaSubsidioAlEmpleoEntity
        <XmlAttribute> Public Property SubsidioCausado As Decimal
    End Class

    Public Class NominaIncapacidadEntity
        <XmlAttribute> Public Property DiasIncapacidad As Integer
        <XmlAttribute> Public Property TipoIncapacidad As String
        <XmlAttribute> Public Property ImporteMonetario As Decimal
    End Class

End Namespace
