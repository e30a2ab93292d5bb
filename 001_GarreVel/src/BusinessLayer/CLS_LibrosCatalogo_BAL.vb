Namespace BusinessLayer

    ' The books of GetDefaultBookStruct whose columns the code names nowhere: each has a key and
    ' a description (CLS_Libro_BAL.CamposClaveDescripcion). A book that ChangeBookId numbers takes
    ' that number for its tables (dbENC/dbDET); the others name theirs.

    Public Class CLS_ComplementosError_BAL
        Inherits CLS_Libro_BAL
        ''' <summary>
        ''' BookName is a Const, so other assemblies that read CLS_ComplementosError_BAL.BookName
        ''' keep the value they were built with until they are rebuilt. The same holds for every
        ''' BookName in this file.
        ''' </summary>
        Public Const BookName As String = "ComplementosError"
        Public Sub New()
            ' These tables are named rather than numbered. The header is the book name with the db
            ' prefix and the detail also adds Det, so "ComplementosError" gives
            ' "dbComplementosError" and "dbComplementosErrorDet".
            MyBase.New(BookName, "dbComplementosError", "dbComplementosErrorDet")
        End Sub
    End Class

    Public Class CLS_TrabajadoresCalculoBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Nom_TrabajadoresCalculo"
        Public Sub New()
            ' This pair breaks that pattern: both tables keep the Nom_ prefix of the book name and
            ' end in ENC and DET, giving "Nom_TrabajadoresCalculoENC" and
            ' "Nom_TrabajadoresCalculoDET".
            MyBase.New(BookName, "Nom_TrabajadoresCalculoENC", "Nom_TrabajadoresCalculoDET")
        End Sub
    End Class

    Public Class CLS_TiposNominaBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "tipo de nomina"
        Public Sub New()
            ' A number takes the place of table names. By the note above, 46 gives this book the
            ' tables dbENC46 and dbDET46. 46 is not in SaveCatalogoFijo's list, so reloading
            ' dbENC46 there does not call Actualiza_FOL_ACT.
            MyBase.New(BookName, 46)
        End Sub
    End Class

    Public Class CLS_ConceptosBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Conceptos"
        Public Sub New()
            ' 49 is in SaveCatalogoFijo's list. Reloading dbENC49 with "SI", or with "NO" when
            ' that table is empty, therefore ends with Actualiza_FOL_ACT("49").
            MyBase.New(BookName, 49)
        End Sub
    End Class

    Public Class CLS_Departamentos_BAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "departamentos"
        Public Sub New()
            ' SaveCatalogoFijo takes the number back from the table name with Mid(name, 6, 4). For
            ' example, "dbENC2" yields "2", and at most four digits after dbENC are read.
            MyBase.New(BookName, 2)
        End Sub
    End Class

    Public Class CLS_TiposintegracionBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "tipos de integracion"
        Public Sub New()
            MyBase.New(BookName, 4)
        End Sub
    End Class

    Public Class CLS_HistorialMinimosBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "historial de minimos"
        Public Sub New()
            MyBase.New(BookName, 11)
        End Sub
    End Class

    Public Class CLS_TipoIncapacidadBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Tipo de Incapacidad"
        Public Sub New()
            MyBase.New(BookName, 96)
        End Sub
    End Class

    Public Class CLS_HistTrabTurnosBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Hist Trab Turnos"
        Public Sub New()
            ' The turn history names its tables, while Hist Trab Sucursales, Puestos and Depto
            ' take the numbers 121, 122 and 123.
            MyBase.New(BookName, "dbHistTrabTurnos", "dbHistTrabTurnosDet")
        End Sub
    End Class

    Public Class CLS_EscolaridadBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Escolaridad"
        Public Sub New()
            MyBase.New(BookName, 20)
        End Sub
    End Class

    Public Class CLS_CatalogoContratosBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "CatalogoContratos"
        Public Sub New()
            MyBase.New(BookName, "dbCatalogoContratos", "dbCatalogoContratosDet")
        End Sub
    End Class

    Public Class CLS_ParametrosBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "parametros"
        Public Sub New()
            ' 45 is not in the list. Reloading dbENC45 through SaveCatalogoFijo truncates and
            ' refills it but does not call Actualiza_FOL_ACT.
            MyBase.New(BookName, 45)
        End Sub
    End Class

    Public Class CLS_TablaArt114BAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Tabla Art. 114"
        Public Sub New()
            ' 64 is in SaveCatalogoFijo's list, like the 63 of CLS_TablasArt113Y115BAL and the 65
            ' of CLS_ConceptosExcentosBAL. A reload of dbENC64 therefore also runs
            ' Actualiza_FOL_ACT("64").
            MyBase.New(BookName, 64)
        End Sub
    End Class

    Public Class CLS_ImssEInfonavitBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Imss e Infonavit"
        Public Sub New()
            MyBase.New(BookName, 70)
        End Sub
    End Class

    Public Class CLS_DatosRecHumanosBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Datos de Rec Humanos"
        Public Sub New()
            MyBase.New(BookName, 76)
        End Sub
    End Class

    Public Class CLS_DatosNominaBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Datos de Nomina"
        Public Sub New()
            MyBase.New(BookName, 73)
        End Sub
    End Class

    Public Class CLS_DatosExtrasBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Datos Extras"
        Public Sub New()
            MyBase.New(BookName, 78)
        End Sub
    End Class

    Public Class CLS_ClasificacionBajaBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Clasificacion Baja"
        Public Sub New()
            MyBase.New(BookName, 84)
        End Sub
    End Class

    Public Class CLS_MovAfiliatoriosBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Mov Afiliatorios"
        Public Sub New()
            MyBase.New(BookName, 89)
        End Sub
    End Class

    Public Class CLS_HistTrabSucursalesBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Hist Trab Sucursales"
        Public Sub New()
            ' 121 is not in SaveCatalogoFijo's list, and neither are the 122 and 123 of the other
            ' worker histories, so none of these books calls Actualiza_FOL_ACT when reloaded
            ' there.
            MyBase.New(BookName, 121)
        End Sub
    End Class

    Public Class CLS_HistTrabDeptoBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Hist Trab Depto"
        Public Sub New()
            MyBase.New(BookName, 123)
        End Sub
    End Class

    Public Class CLS_TipoAusentismoBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Tipo de Ausentismo"
        Public Sub New()
            MyBase.New(BookName, 129)
        End Sub
    End Class

    Public Class CLS_TipoDocumentoBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Tipo de Documento"
        Public Sub New()
            MyBase.New(BookName, 23)
        End Sub
    End Class

    Public Class CLS_EntidadFederativaBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Entidad Federativa"
        Public Sub New()
            ' Three digits pass through Mid(name, 6, 4) whole: "dbENC194" gives "194". Since
            ' ",194," is found in the list, this book does reach Actualiza_FOL_ACT.
            MyBase.New(BookName, 194)
        End Sub
    End Class

    Public Class CLS_HorasExtraBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Horas Extra"
        Public Sub New()
            MyBase.New(BookName, 196)
        End Sub
    End Class

    Public Class CLS_TiposFiniquitosBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Tipos de Finiquitos"
        Public Sub New()
            MyBase.New(BookName, 199)
        End Sub
    End Class

    Public Class CLS_CentroCostosBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "centro de costos"
        Public Sub New()
            ' 1 gives dbENC1. The list is searched for ",1,", which does not occur inside ",11,",
            ' so this book skips Actualiza_FOL_ACT even though book 11 calls it.
            MyBase.New(BookName, 1)
        End Sub
    End Class

    Public Class CLS_PuestosBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "puestos"
        Public Sub New()
            MyBase.New(BookName, 5)
        End Sub
    End Class

    Public Class CLS_SucursalBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "sucursal"
        Public Sub New()
            MyBase.New(BookName, 7)
        End Sub
    End Class

    Public Class CLS_TiposBajasBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "tipos de bajas"
        Public Sub New()
            MyBase.New(BookName, 10)
        End Sub
    End Class

    Public Class CLS_CuotasImssBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "cuotas imss"
        Public Sub New()
            MyBase.New(BookName, 14)
        End Sub
    End Class

    Public Class CLS_TablasArt113Y115BAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Tablas Art. 113 y 115"
        Public Sub New()
            MyBase.New(BookName, 63)
        End Sub
    End Class

    Public Class CLS_ConceptosExcentosBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Conceptos Excentos"
        Public Sub New()
            MyBase.New(BookName, 65)
        End Sub
    End Class

    Public Class CLS_TipoPagoBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Tipo de Pago"
        Public Sub New()
            MyBase.New(BookName, 71)
        End Sub
    End Class

    Public Class CLS_TipoMovimientoBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Tipo de Movimiento"
        Public Sub New()
            ' 83 is in the list while the 84 of CLS_ClasificacionBajaBAL is not, so neighbouring
            ' numbers still behave differently on reload.
            MyBase.New(BookName, 83)
        End Sub
    End Class

    Public Class CLS_AusentismoTrabajadorBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Ausentismo Trabajador"
        Public Sub New()
            MyBase.New(BookName, 97)
        End Sub
    End Class

    Public Class CLS_CausaCambioPuestoBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Causas de Cambio de Puesto"
        Public Sub New()
            ' No two classes in this file pass the same number, and none passes CLS_MesesBAL's 47.
            ' Reusing a number would give two books the same dbENC/dbDET tables.
            MyBase.New(BookName, 105)
        End Sub
    End Class

    Public Class CLS_PeriodosBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Periodos"
        Public Sub New()
            ' Periodos is one of five books here that name their tables; the rest pass a number.
            ' As with CLS_ComplementosError_BAL, the names are the book name with db in front and
            ' Det added for the detail.
            MyBase.New(BookName, "dbPeriodos", "dbPeriodosDet")
        End Sub
    End Class

    Public Class CLS_HistTrabPuestosBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Hist Trab Puestos"
        Public Sub New()
            MyBase.New(BookName, 122)
        End Sub
    End Class

    Public Class CLS_RegistrosPatronalesBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "registros patronales"
        Public Sub New()
            MyBase.New(BookName, 128)
        End Sub
    End Class

    Public Class CLS_CausasSeparacionBAL
        Inherits CLS_Libro_BAL
        Public Const BookName As String = "Causas de separación"
        Public Sub New()
            ' 200 is the last entry in the list. The list also ends in a comma, so ",200," matches
            ' just as any inner entry does.
            MyBase.New(BookName, 200)
        End Sub
    End Class

End Namespace
