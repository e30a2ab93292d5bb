Imports GarreVel.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

''' <summary>
''' Makes the books of the module's book classes (CLS_Libro_BAL and the report classes' book
''' members) known to the host stand-in. It stands in for the module's list
''' (CLS_PRILAZAVeltaRixBAL.GetDefaultBookStruct) until the module class joins the build.
''' </summary>
Public Class LibrosModulo
    Inherits CLS_AssemblyStructure

    Public Overrides Function GetDefaultBookStruct() As List(Of CLS_BookStructure)
        Return LibrosModuloTests.LibrosDe(GetType(CLS_Libro_BAL).Assembly.GetTypes().Where(Function(t) t.IsSubclassOf(GetType(CLS_Libro_BAL))).
                                          Concat({GetType(CLS_DatosEmpresasBAL), GetType(CLS_VISORSATNOMINA_BAL), GetType(CLS_EmpleadosSubsidio_BAL)}))
    End Function

End Class
