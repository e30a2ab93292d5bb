Imports GarreVel.DataLayer
Imports GarreVel.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The companies' book (ChangeBookId 102): the company's key, name and RFC that
    ''' CLS_DatosEmpresasDAL reads (CLS_DatosEmpresasInfo.FieldNames).
    ''' </summary>
    Partial Public Class CLS_DatosEmpresasBAL

        ''' <summary>
        ''' The book name is the DAL's constant, so it matches the name CLS_DatosEmpresasDAL reads.
        ''' </summary>
        Public Const BookName As String = CLS_DatosEmpresasDAL.BookName

        ''' <summary>
        ''' The header table comes from the DAL, but the detail table is the literal "dbDET102".
        ''' </summary>
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            ' Clave and Nombre carry base fields 1 and 2. RFC has 0, so no base field is set; it
            ' keeps the 13-character length.
            Return CLS_Libro_BAL.GetBookStructure("CLS_DatosEmpresasBAL", AssemblyName, BookName, CLS_DatosEmpresasDAL.HeaderTableName, "dbDET102",
                                                  {CLS_DatosEmpresasInfo.FieldNames.Clave & ",Clave empresa,Clave,50,1,E",
                                                   CLS_DatosEmpresasInfo.FieldNames.Nombre & ",Nombre,Texto,500,2,E",
                                                   CLS_DatosEmpresasInfo.FieldNames.RFC & ",RFC,Texto,13,0,E"})
        End Function

    End Class

End Namespace
