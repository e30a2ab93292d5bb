Imports GarreVel.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>The book of the employees with subsidy; its fields are CLS_EmpleadosSubsidio_INFO.FieldNames.</summary>
    Partial Public Class CLS_EmpleadosSubsidio_BAL

        ''' <summary>
        ''' Only the book name is a constant here; the header and detail table names are passed as
        ''' literals below.
        ''' </summary>
        Public Const BookName As String = "EmpleadosSubsidio"

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            ' The entries use the same six-value layout as the deduction book, with names taken
            ' from CLS_EmpleadosSubsidio_INFO.FieldNames.Header, so renaming a constant renames
            ' the book field. The two RFC fields are 13-character text and the other three are
            ' numbers of length 0. Exceptions are not wrapped here.
            Return CLS_Libro_BAL.GetBookStructure("CLS_EmpleadosSubsidio_BAL", AssemblyName, BookName, "dbEmpleadosSubsidio", "dbEmpleadosSubsidioDet", {
                                                  CLS_EmpleadosSubsidio_INFO.FieldNames.Header.RFCEmisor & ",RFC emisor,Texto,13,0,E",
                                                  CLS_EmpleadosSubsidio_INFO.FieldNames.Header.RFCReceptor & ",RFC receptor,Texto,13,0,E",
                                                  CLS_EmpleadosSubsidio_INFO.FieldNames.Header.Ejercicio & ",Ejercicio,Numero,0,0,E",
                                                  CLS_EmpleadosSubsidio_INFO.FieldNames.Header.Periodo & ",Periodo,Numero,0,0,E",
                                                  CLS_EmpleadosSubsidio_INFO.FieldNames.Header.MontosPe & ",Montos,Numero,0,0,E"})
        End Function

    End Class

End Namespace
