Imports GarreVel.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' A fixed catalogue of the install: CreaEstructura creates its tables (columns in
    ''' CLS_PRILAZAZalbenoDAL.TablasFijas) when they do not exist; the install then fills them from
    ''' the catalogue's workbook.
    ''' </summary>
    Public MustInherit Class CLS_CatalogoFijo_BAL

        Private ReadOnly m_Tablas As String()

        Protected Sub New(ByVal ParamArray Tablas As String())
            Me.m_Tablas = Tablas
        End Sub

        Public Sub CreaEstructura()
            Try
                Dim oDAL As New CLS_PRILAZAZalbenoDAL
                For Each sTabla As String In m_Tablas
                    oDAL.CreaTabla(sTabla)
                Next
            Catch ex As Exception
                Throw New Exception(String.Format("{0}.CreaEstructura: {1}", Me.GetType().Name, ex.Message))
            End Try
        End Sub

    End Class

End Namespace
