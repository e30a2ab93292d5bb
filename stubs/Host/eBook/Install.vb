' Stand-in for what the host platform does for a module's install besides its books and menus
' (NASA.CONSOFT.CoreFoundation.eBook and .Estuder): the permissions of its programs, the
' background image of the client, and the look-ups of reports and integrator settings. What the
' module hands it is recorded by the SQL Server stand-in; it knows no reports or integrator
' settings, since the module creates none.
Imports NASA.PROCNASA.DataAccess

Namespace NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer

    Public Class CLS_PermissionBAL
        Public Sub VerifyZalbenoPermissions()
            SqlHelper.RecordBook("VerifyPermissions", "Zalbeno", Nothing)
        End Sub

        Public Sub VerifyEstuderPermissions()
            SqlHelper.RecordBook("VerifyPermissions", "Estuder", Nothing)
        End Sub
    End Class

    Public Class CLS_ReportBAL
        ''' <summary>The id of a report, 0 when the platform has none of that name.</summary>
        Public Function GetId(reportName As String) As Integer
            Return 0
        End Function
    End Class

End Namespace

Namespace NASA.CONSOFT.CoreFoundation.eBook.EntityObjects.InternalBooks

    Public Class CLS_IntegradorConfigInfo
    End Class

End Namespace

Namespace NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.InternalBooks

    Public Class CLS_IntegradorConfigBAL
        ''' <summary>The integrator settings of a code, Nothing when there are none.</summary>
        Public Function GetEntityObject(code As String) As EntityObjects.InternalBooks.CLS_IntegradorConfigInfo
            Return Nothing
        End Function
    End Class

End Namespace

Namespace NASA.CONSOFT.CoreFoundation.Estuder.BusinessLayer

    ''' <summary>The platform's settings on the client.</summary>
    Public Class CLS_ClientConfiguration
        Public Sub InstallBackgroundImage(imagePath As String)
            SqlHelper.RecordBook("InstallBackgroundImage", imagePath, Nothing)
        End Sub
    End Class

End Namespace
