Imports GarreVel.DataLayer
Imports GarreVel.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The two books of the SAT payroll viewer, by SAT concept and by payroll concept; both have the
    ''' fields of CLS_VISORSATNOMINA_INFO.FieldNames: a line's key, concept and parent, the
    ''' company, year and import, and the amounts.
    ''' </summary>
    Partial Public Class CLS_VISORSATNOMINA_BAL

        ''' <summary>
        ''' BookName reuses the data layer's constant, so both layers name the same book. The second
        ''' book's name is always that name plus the suffix " Nomina".
        ''' </summary>
        Public Const BookName As String = CLS_VISORSATNOMINA_DAL.BookName
        Public Const BookNameNomina As String = BookName & " Nomina"
        ''' <summary>
        ''' Each book has its own header and detail tables. The tables of the payroll-concept book
        ''' add _Nomina to the names of the SAT-concept book's tables.
        ''' </summary>
        Private Const HeaderTableName As String = "dbVISORSATNOMINA"
        Private Const DetailTableName As String = "dbVISORSATNOMINADet"
        Private Const HeaderTableNameNomina As String = "dbVISORSATNOMINA_Nomina"
        Private Const DetailTableNameNomina As String = "dbVISORSATNOMINA_NominaDet"

        ''' <summary>
        ''' Both books share this array. It is built once per process, so their fields cannot
        ''' diverge. The field order is concept, total, the entries of CLS_Libro_BAL.CamposMeses,
        ''' then RFC, period, log, key and dependency. Among the entries written here, only Clave
        ''' has 1 in the base-field slot.
        ''' </summary>
        Private Shared ReadOnly CamposVisor As String() = {
            CLS_VISORSATNOMINA_INFO.FieldNames.Header.Concepto & ",Concepto,Texto,500,0,E",
            CLS_VISORSATNOMINA_INFO.FieldNames.Header.Total & ",Total,Numero,0,0,E"}.
            Concat(CLS_Libro_BAL.CamposMeses).
            Concat({CLS_VISORSATNOMINA_INFO.FieldNames.Header.RFC & ",RFC,Texto,13,0,E",
                    CLS_VISORSATNOMINA_INFO.FieldNames.Header.Periodo & ",Periodo,Numero,0,0,E",
                    CLS_VISORSATNOMINA_INFO.FieldNames.Header.Bitacora & ",Bitácora,Numero,0,0,E",
                    CLS_VISORSATNOMINA_INFO.FieldNames.Header.Clave & ",Clave,Texto,50,1,E",
                    CLS_VISORSATNOMINA_INFO.FieldNames.Header.Dependencia & ",Dependencia,Texto,50,0,E"}).ToArray()

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            ' Both structures pass the same class name and CamposVisor. They differ only in book
            ' name and tables.
            Return CLS_Libro_BAL.GetBookStructure("CLS_VISORSATNOMINA_BAL", AssemblyName, BookName, HeaderTableName, DetailTableName, CamposVisor)
        End Function

        Public Function GetBookStructureNomina(ByVal AssemblyName As String) As CLS_BookStructure
            Return CLS_Libro_BAL.GetBookStructure("CLS_VISORSATNOMINA_BAL", AssemblyName, BookNameNomina, HeaderTableNameNomina, DetailTableNameNomina, CamposVisor)
        End Function

    End Class

End Namespace
