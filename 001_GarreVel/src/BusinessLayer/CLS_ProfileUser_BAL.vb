Imports GarreVel.DataLayer

Namespace BusinessLayer

    ''' <summary>What the platform's user profiles allow a user.</summary>
    Public Class CLS_ProfileUser_BAL

        Private m_EntityObjectDAL As CLS_ProfileUser_DAL

        Public Sub New()
            Me.m_EntityObjectDAL = New CLS_ProfileUser_DAL
        End Sub

        ''' <summary>The companies the user may see: key (cve153) and name (txt204).</summary>
        Public Function GetBusiness(ByVal Login As String) As DataTable
            Try
                Return m_EntityObjectDAL.GetBusiness(Login)
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_ProfileUser_BAL.GetBusiness: {0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
