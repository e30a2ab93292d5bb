Imports GarreVel.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

''' <summary>
''' Stands in for the module's list of books (CLS_PRILAZAVeltaRixBAL.GetDefaultBookStruct) until
''' that class joins the build: the host stand-in learns from it the staging books of the payroll
''' imports, as it would from the installed module.
''' </summary>
Public Class LibrosImportacion
    Inherits CLS_AssemblyStructure

    Public Overrides Function GetDefaultBookStruct() As List(Of CLS_BookStructure)
        Return New List(Of CLS_BookStructure) From {
            New CLS_ReciboNomina_BAL().GetBookStructure("VeltaRix"),
            New CLS_ComplementoNomina_BAL().GetBookStructure("VeltaRix"),
            New CLS_DeduccionesNomina_BAL().GetBookStructure("VeltaRix"),
            New CLS_PercepcionesNomina_BAL().GetBookStructure("VeltaRix"),
            New CLS_OtrosPagosNomina_BAL().GetBookStructure("VeltaRix"),
            New CLS_IncapacidadesNomina_BAL().GetBookStructure("VeltaRix"),
            New CLS_LogsErrorNomina_BAL().GetBookStructure("VeltaRix"),
            New CLS_NominaXmlInvert_BAL().GetBookStructure("VeltaRix"),
            New CLS_TrabAcumuladosNomina_BAL().GetBookStructure("VeltaRix")}
    End Function

End Class
