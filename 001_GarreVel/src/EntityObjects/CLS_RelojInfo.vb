Namespace EntityObjects

    ''' <summary>
    ''' A record of the Reloj book: how a worker's time clock is handled. The stored columns have
    ''' coded names, so map between them only through FieldNames.
    ''' </summary>
    Public Class CLS_RelojInfo

        Public Class FieldNames
            Public Const Id As String = "NUM_DOC"
            Public Const JefeTrabajador As String = "txt161"
            Public Const PermitirChecar As String = "cve122"
            Public Const RequiereChecar As String = "cve123"
            Public Const PagoHorasExtras As String = "cve124"
            Public Const HorarioFlexible As String = "cve125"
            Public Const PrimaDominical As String = "cve126"
            Public Const FestivosTrabajados As String = "cve127"
        End Class

        ' Propiedades
        Public Property Id As Integer
        Public Property JefeTrabajador As String
        Public Property PermitirChecar As String
        Public Property RequiereChecar As String
        Public Property PagoHorasExtras As String
        Public Property HorarioFlexible As String
        Public Property PrimaDominical As String
        Public Property FestivosTrabajados As String

    End Class

End Namespace
