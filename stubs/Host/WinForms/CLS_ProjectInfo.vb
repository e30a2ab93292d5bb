' Stand-in for the host platform's class NASA.CONSOFT.CoreFoundation.PRILAZA_NET.EntityObjects.CLS_ProjectInfo:
' a project of the platform as the project picker (xCNC120011) returns it.

Namespace NASA.CONSOFT.CoreFoundation.PRILAZA_NET.EntityObjects

    Public Class CLS_ProjectInfo
        Public Property Id As Integer
        Public Property Descripcion As String = String.Empty
    End Class

End Namespace
