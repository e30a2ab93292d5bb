Namespace EntityObjects

    ''' <summary>
    ''' A company of the platform's book "Datos de Empresas" (header table dbENC102): its key, name
    ''' and RFC.
    ''' </summary>
    Public Class CLS_DatosEmpresasInfo

        Public Class FieldNames
            ' Encabezados
            Public Const Id As String = "NUM_DOC"
            Public Const Clave As String = "cve153"
            Public Const Nombre As String = "txt204"
            Public Const RFC As String = "RFC"
        End Class

        ' Propiedades
        Public Property Id As Integer
        Public Property Clave As String
        Public Property Nombre As String
        Public Property RFC As String

    End Class

End Namespace
