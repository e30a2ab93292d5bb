' Stand-in for the host platform's globals (NASA.PROCNASA.GLOBAL): the connection string from
' the program's .config and the logged-in user.
Imports System.Configuration

Namespace NASA.PROCNASA

    Public Module [GLOBAL]

        Public Class CONFIG
            Public Shared Property SystemConnectionString As String = ConfigurationManager.AppSettings("SystemConnectionString")
        End Class

        ''' <summary>The platform's user.</summary>
        Public Class CLS_Usuario
            Public Property Login As String = String.Empty
        End Class

        Public gUsuario As New CLS_Usuario

    End Module

End Namespace
