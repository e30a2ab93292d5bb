Imports GarreVel.DataLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Book of the monthly accumulated amounts brought from Zalbeno: a worker's amounts of one
    ''' concept for each month of a year. CLS_Acum_M_Zalbeno_DAL empties and queries it under the
    ''' name "Acumulados Mensual_TMP".
    ''' </summary>
    Public Class CLS_Acum_M_Zalbeno_BAL

        ''' <summary>
        ''' The name is the DAL's book name plus "_TMP", so this book never shares its name with
        ''' CLS_AcumuladosMensualBAL, which uses the DAL name without the suffix but takes its
        ''' fields from this class.
        ''' </summary>
        Public Const BookName As String = CLS_Acum_M_Zalbeno_DAL.BookName & "_TMP"
        ''' <summary>
        ''' The subset name includes the suffix, giving "SubSet-" followed by the full "_TMP" book
        ''' name.
        ''' </summary>
        Public Const SubSetName As String = "SubSet-" & BookName
        Public Const TemplateVersion As String = "1.0.0.0"

        ''' <summary>
        ''' The field list has 21 entries, all in the header section "E": worker key, concept key
        ''' and year, then the twelve months, then company key, description, type, the two RFCs and
        ''' the SAT reference.
        ''' </summary>
        Public Function GetTemplateFieldCollection() As CLS_Template_Field_Collection
            Dim lstCampos As New List(Of String)()

            ' FieldName, Description, Type, Length, BaseField, Section
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "CLAVE_TRABAJADOR", "Clave Trabajador", "Texto", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "CLAVE_CONCEPTO", "Clave Concepto", "Texto", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "ANIO", "Año", "Numero", "0", "0", "E"))
            ' Each month name serves as both field name and description. List order fixes each
            ' field's place on the form, since every entry sits 20 units below the previous one.
            For Each Mes As String In {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"}
                lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", Mes, Mes, "Numero", "0", "0", "E"))
            Next
            ' This field name is lower case, unlike the others. Names are passed on exactly as
            ' written.
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "clave_empresa", "Clave Empresa", "Texto", "50", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "DESCRIPCION", "Descripcion", "Texto", "200", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "TIPO", "Tipo", "Texto", "50", "0", "E"))
            ' Both RFC fields are limited to 13 characters.
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "RFC_EMPRESA", "RFC Empresa", "Texto", "13", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "RFC_TRABAJADOR", "RFC Trabajador", "Texto", "13", "0", "E"))
            lstCampos.Add(String.Format("{0},{1},{2},{3},{4},{5}", "REFERENCIA_SAT", "Referencia SAT", "Texto", "50", "0", "E"))

            Return CLS_BookTemplate_BAL.GetTemplateFieldCollection(lstCampos)
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Try
                ' The header and detail tables are the DAL's Nomina tables, not tables named after
                ' the "_TMP" book.
                Return CLS_BookTemplate_BAL.GetBookStructure(AssemblyName, BookName, CLS_Acum_M_Zalbeno_DAL.HeaderTableNameNomina, CLS_Acum_M_Zalbeno_DAL.DetailTableNameNomina,
                                                             "Book para el registro de Acumulados Mensuales de Zalbeno", TemplateVersion, GetTemplateFieldCollection())
            Catch ex As Exception
                ' The method name is prefixed to the message, and the original exception is kept
                ' as the inner exception.
                Throw New Exception(String.Format("CLS_Acum_M_Zalbeno_BAL.GetBookStructure: {0}", ex.Message), ex)
            End Try
        End Function

    End Class

End Namespace
