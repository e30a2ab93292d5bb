Imports GarreVel.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

''' <summary>
''' Makes the books of the calculation concepts, Reloj, concept rules and conditionals known to the
''' host stand-in. It stands in for the module's list (CLS_PRILAZAVeltaRixBAL.GetDefaultBookStruct)
''' until the module class joins the build.
''' </summary>
Public Class LibrosReglas
    Inherits CLS_AssemblyStructure

    Public Overrides Function GetDefaultBookStruct() As List(Of CLS_BookStructure)
        Return New List(Of CLS_BookStructure) From {
            New CLS_TipoCalculoBAL().GetBookStructure("VeltaRix"),
            New CLS_ConceptosCalculoBAL().GetBookStructure("VeltaRix"),
            New CLS_RelojBAL().GetBookStructure("VeltaRix"),
            New CLS_Acum_M_Zalbeno_BAL().GetBookStructure("VeltaRix"),
            New CLS_CondicionalesAcum_M_Zalbeno_BAL().GetBookStructure("VeltaRix"),
            New CLS_ReglasConceptos_Zalbeno_BAL().GetBookStructure("VeltaRix")}
    End Function

End Class
