Namespace EntityObjects

    ''' <summary>
    ''' A calculation concept: its key and description, its place in the calculation order of a
    ''' calculation type, and the stored procedure that computes it.
    ''' </summary>
    Public Class CLS_ConceptosCalculoInfo

        Public Class FieldNames
            Public Const Id As String = "NUM_DOC"
            Public Const Clave As String = "Clave"
            Public Const Descripcion As String = "Descripcion"
            Public Const Orden As String = "Orden"
            Public Const TipoCalculo As String = "TipoCalculo"
            Public Const IdProcedimiento As String = "IdProcedimiento"
        End Class

        ' Propiedades
        Public Property Id As Integer
        Public Property Clave As String
        Public Property Descripcion As String
        Public Property Orden As Integer
        Public Property TipoCalculo As Integer
        Public Property IdProcedimiento As Integer

    End Class

End Namespace
