Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Book definition of the accumulated payroll read from a sheet, staged before it is imported (dbTrabAcumuladosNomina).
    ''' </summary>
    Public Class CLS_TrabAcumuladosNomina_BAL

        ''' <summary>
        ''' BookName, HeaderTableName and DetailTableName are handed to
        ''' CLS_BookTemplate_BAL.GetBookStructure, so changing any of them points the book structure
        ''' at a different book or different tables.
        ''' </summary>
        Public Const BookName As String = "TrabAcumuladosNomina"
        Public Const SubSetName As String = "SubSet-TrabAcumuladosNomina"
        Public Const HeaderTableName As String = "dbTrabAcumuladosNomina"
        Public Const DetailTableName As String = "dbTrabAcumuladosNominaDet"
        ''' <summary>
        ''' TemplateVersion is passed to GetBookStructure together with the field collection.
        ''' </summary>
        Public Const TemplateVersion As String = "4.4.7.1"

        ''' <summary>
        ''' Every field here is in section E and has 0 in the base-field slot. The six key fields
        ''' are text, with lengths from 1 to 20; ANIO is also text, with length 4. The twelve month
        ''' columns are numbers with length 0.
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            ' FieldName, Description, Type, Length, BaseField, Section
            Return CLS_BookTemplate_BAL.GetTemplateFieldCollection(New List(Of String) From {
                "TIPO,Tipo,Texto,1,0,E",
                "CLAVE_TRABAJADOR,Clave del trabajador,Texto,20,0,E",
                "RFC_TRABAJADOR,RFC del trabajador,Texto,13,0,E",
                "EMPRESA,Empresa,Texto,20,0,E",
                "ANIO,Año,Texto,4,0,E",
                "CLAVE_CONCEPTO,Clave del concepto,Texto,10,0,E",
                "ENERO,Enero,Numero,0,0,E",
                "FEBRERO,Febrero,Numero,0,0,E",
                "MARZO,Marzo,Numero,0,0,E",
                "ABRIL,Abril,Numero,0,0,E",
                "MAYO,Mayo,Numero,0,0,E",
                "JUNIO,Junio,Numero,0,0,E",
                "JULIO,Julio,Numero,0,0,E",
                "AGOSTO,Agosto,Numero,0,0,E",
                "SEPTIEMBRE,Septiembre,Numero,0,0,E",
                "OCTUBRE,Octubre,Numero,0,0,E",
                "NOVIEMBRE,Noviembre,Numero,0,0,E",
                "DICIEMBRE,Diciembre,Numero,0,0,E"})
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                ' A new field collection is built on every call. The Spanish description becomes
                ' the book's description.
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookName, HeaderTableName, DetailTableName,
                                                             "Book de acumulados de nómina por importar", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                ' Only the message goes into the new exception, prefixed with the class and method
                ' name. The original exception is not attached as InnerException.
                Throw New Exception(String.Format("CLS_TrabAcumuladosNomina_BAL.GetBookStructure: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
