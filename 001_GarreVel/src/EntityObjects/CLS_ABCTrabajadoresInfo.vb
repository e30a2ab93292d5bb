Namespace EntityObjects

    ''' <summary>A worker of the ABC de Trabajadores book, by its record number.</summary>
    Public Class CLS_ABCTrabajadoresInfo

        ' Propiedades
        Public Property Id As Integer

    End Class

End Namespace
