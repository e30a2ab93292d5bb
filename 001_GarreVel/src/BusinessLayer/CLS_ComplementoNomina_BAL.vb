Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Book definitions of the payroll complements 1.2 of the receipts: ComplementoNomina stages those of one import (dbComplementoNomina) and
    ''' ComplementoNominaINV keeps those imported (dbComplementoNominaINV), with the same fields.
    ''' </summary>
    Public Class CLS_ComplementoNomina_BAL

        ''' <summary>
        ''' The staging book's names. Both books share the one field list below.
        ''' </summary>
        Public Const BookName As String = "ComplementoNomina"
        Public Const SubSetName As String = "SubSet-ComplementoNomina"
        Public Const HeaderTableName As String = "dbComplementoNomina"
        Public Const DetailTableName As String = "dbComplementoNominaDet"
        ''' <summary>
        ''' The imported book has its own header and detail tables, so staging rows and imported
        ''' rows are kept apart.
        ''' </summary>
        Public Const BookNameINV As String = "ComplementoNominaINV"
        Public Const HeaderTableNameINV As String = "dbComplementoNominaINV"
        Public Const DetailTableNameINV As String = "dbComplementoNominaINVDet"
        ''' <summary>
        ''' One template version covers both books, because they are built from the same fields.
        ''' </summary>
        Public Const TemplateVersion As String = "4.4.7.1"

        ''' <summary>
        ''' The book has 29 fields, all in the header. Each entry is a literal, so no description
        ''' may contain a comma. The last field lands at Y 585 with tab 145.
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            ' FieldName, Description, Type, Length, BaseField, Section
            Return CLS_BookTemplate_BAL.GetTemplateFieldCollection(New List(Of String) From {
                "IdReciboNomina,Recibo,Numero,0,0,E",
                "Version,Versión,Texto,5,0,E",
                "TipoNomina,Tipo de nómina,Texto,2,0,E",
                "FechaPago,Fecha de pago,Fecha,0,0,E",
                "FechaInicialPago,Fecha inicial de pago,Fecha,0,0,E",
                "FechaFinalPago,Fecha final de pago,Fecha,0,0,E",
                "NumDiasPagados,Días pagados,Numero,0,0,E",
                "TotalDeducciones,Total de deducciones,Numero,0,0,E",
                "TotalPercepciones,Total de percepciones,Numero,0,0,E",
                "TotalOtrosPagos,Total de otros pagos,Numero,0,0,E",
                "RegistroPatronal,Registro patronal,Texto,20,0,E",
                "Curp,CURP,Texto,18,0,E",
                "NumSeguridadSocial,Número de seguridad social,Texto,15,0,E",
                "FechaInicioRelLaboral,Inicio de la relación laboral,Fecha,0,0,E",
                "Antiguedad,Antigüedad,Texto,10,0,E",
                "TipoContrato,Tipo de contrato,Texto,5,0,E",
                "Sindicalizado,Sindicalizado,Texto,5,0,E",
                "TipoJornada,Tipo de jornada,Texto,5,0,E",
                "TipoRegimen,Tipo de régimen,Texto,5,0,E",
                "NumEmpleado,Número de empleado,Texto,15,0,E",
                "Departamento,Departamento,Texto,100,0,E",
                "Puesto,Puesto,Texto,100,0,E",
                "RiesgoPuesto,Riesgo del puesto,Texto,5,0,E",
                "SalarioBaseCotApor,Salario base de cotización,Numero,0,0,E",
                "SalarioDiarioIntegrado,Salario diario integrado,Numero,0,0,E",
                "PeriodicidadPago,Periodicidad de pago,Texto,5,0,E",
                "ClaveEntFed,Entidad federativa,Texto,5,0,E",
                "Banco,Banco,Texto,5,0,E",
                "CuentaBancaria,Cuenta bancaria,Texto,20,0,E"})
        End Function

        ''' <summary>
        ''' Each call rebuilds the field collection, so the staging book and the imported book get
        ''' identical but separate collections.
        ''' </summary>
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookName, HeaderTableName, DetailTableName,
                                                             "Book de los complementos de nómina 1.2 por importar", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                ' Only the message is carried, with the method name prefixed.
                Throw New Exception(String.Format("CLS_ComplementoNomina_BAL.GetBookStructure: {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' This differs from GetBookStructure only in the book name, the tables and the
        ''' description.
        ''' </summary>
        Public Function GetBookStructureInv(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookNameINV, HeaderTableNameINV, DetailTableNameINV,
                                                             "Book de los complementos de nómina 1.2 importados", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ComplementoNomina_BAL.GetBookStructureInv: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
