Imports GarreVel.DataLayer
Imports GarreVel.EntityObjects

Namespace BusinessLayer

    ''' <summary>The platform's companies (book "Datos de Empresas").</summary>
    Public Class CLS_DatosEmpresasBAL

        Private m_EntityObjectDAL As CLS_DatosEmpresasDAL

        Public Sub New()
            Me.m_EntityObjectDAL = New CLS_DatosEmpresasDAL
        End Sub

        ''' <summary>The company of the key (cve153), or Nothing when there is none.</summary>
        Public Function GetEntity(ByVal Clave As String) As CLS_DatosEmpresasInfo
            Try
                Return m_EntityObjectDAL.GetEntity(Clave)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_DatosEmpresasBAL.GetEntity: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
