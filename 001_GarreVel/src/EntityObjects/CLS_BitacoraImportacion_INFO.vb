Namespace EntityObjects

    ''' <summary>
    ''' One run of the payroll import in the import log: who ran it, from which origin, for which
    ''' year and month, its status, progress and totals.
    ''' </summary>
    Public Class CLS_BitacoraImportacion_INFO

        Public Class FieldNames
            ' Encabezados
            Public Const Id As String = "NUM_DOC"
            Public Const Fecha As String = "Fecha"
            Public Const UsuarioLogin As String = "UsuarioLogin"
            Public Const Origen As String = "OrigenDato"
            Public Const Idproyecto As String = "IdProyecto"
            Public Const TipoImportacion As String = "TipoImportacion"
            Public Const Meses As String = "Meses"
            Public Const Anio As String = "anio"
            Public Const Estatus As String = "Estatus"
            Public Const Proceso As String = "Proceso"
            Public Const Progreso As String = "Progreso"
            Public Const TotalComprobantes As String = "TotalComprobantes"
            Public Const TotalTrabajadores As String = "TotalTrabajadores"
            Public Const DiaImportMesActual As String = "DiasImportacion"
        End Class

        ' Propiedades
        Public Property Id As Integer
        Public Property UsuarioLogin As String
        Public Property Origen As String
        Public Property Fecha As Date
        Public Property Proceso As String
        Public Property Idproyecto As Integer
        Public Property Anio As Integer
        Public Property Meses As Integer
        Public Property Estatus As String
        Public Property DiaImportMesActual As Integer
        ''' <summary>CI for an initial load, CO for the later ones.</summary>
        Public Property TipoImportacion As String
        Public Property Progreso As Double
        Public Property TotalTrabajadores As Integer
        Public Property TotalComprobantes As Integer

    End Class

End Namespace
