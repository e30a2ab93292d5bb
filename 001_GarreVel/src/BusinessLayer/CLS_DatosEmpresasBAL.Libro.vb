Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The companies' book (ChangeBookId 102): the company's key (cve153) and name (txt204) that the
    ''' screens list, and its RFC.
    ''' </summary>
    Partial Public Class CLS_DatosEmpresasBAL

        Public Const BookName As String = "Datos de Empresas"
        Public Const HeaderTableName As String = "dbENC102"
        Public Const DetailTableName As String = "dbDET102"

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return CLS_Libro_BAL.GetBookStructure("CLS_DatosEmpresasBAL", AssemblyName, BookName, HeaderTableName, DetailTableName,
                                                  {"cve153,Clave empresa,Clave,50,1,E", "txt204,Nombre,Texto,500,2,E", "RFC,RFC,Texto,13,0,E"})
        End Function

    End Class

End Namespace
