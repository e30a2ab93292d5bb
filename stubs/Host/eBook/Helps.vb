' Stand-in for the host platform's lookup helps (NASA.CONSOFT.CoreFoundation.eBook CLS_HELP and
' CLS_TabEstInfo): the helps the module saves are kept in memory during one run, with
' increasing ids.

Namespace NASA.CONSOFT.CoreFoundation.eBook.EntityObjects

    Public Class CLS_TabEstInfo
        Public Enum eStatus
            Activa
        End Enum

        Public Property Id As Integer
        Public Property Description As String
        Public Property Code As String
        Public Property TableName As String
        Public Property Field1 As String
        Public Property Field2 As String
        Public Property Header1 As String
        Public Property Header2 As String
        Public Property Status As eStatus
    End Class

End Namespace

Namespace NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

    Public Class CLS_HELP
        Private Shared ReadOnly Registros As New CLS_Registros(Of EntityObjects.CLS_TabEstInfo)

        ''' <summary>The helps with the description of the one given.</summary>
        Public Function FindBy(info As EntityObjects.CLS_TabEstInfo) As List(Of EntityObjects.CLS_TabEstInfo)
            Return Registros.Busca(Function(h) String.Equals(h.Description, info.Description, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function Save(info As EntityObjects.CLS_TabEstInfo) As Integer
            info.Id = Registros.Guarda(info.Id, info)
            Return info.Id
        End Function
    End Class

End Namespace
