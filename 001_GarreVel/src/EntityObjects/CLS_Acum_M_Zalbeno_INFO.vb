Namespace EntityObjects

    ''' <summary>
    ''' One row of the monthly accumulated book: a worker's amounts of one concept for each month of
    ''' a year.
    ''' </summary>
    Public Class CLS_Acum_M_Zalbeno_INFO

        ' Propiedades
        Public Property Id As Integer
        Public Property ClaveTrabajador As String
        Public Property ClaveConcepto As String
        Public Property ANIO As Integer
        Public Property Enero As Decimal
        Public Property Febrero As Decimal
        Public Property Marzo As Decimal
        Public Property Abril As Decimal
        Public Property Mayo As Decimal
        Public Property Junio As Decimal
        Public Property Julio As Decimal
        Public Property Agosto As Decimal
        Public Property Septiembre As Decimal
        Public Property Octubre As Decimal
        Public Property Noviembre As Decimal
        Public Property Diciembre As Decimal
        Public Property clave_empresa As String
        Public Property DESCRIPCION As String
        Public Property TIPO As String
        Public Property RFC_EMPRESA As String
        Public Property RFC_TRABAJADOR As String
        Public Property REFERENCIA_SAT As String

    End Class

    ''' <summary>
    ''' One conditional of the accumulated query: a concept key whose amounts are consulted.
    ''' </summary>
    Public Class CLS_CondicionalesAcum_M_Zalbeno_INFO

        ' Propiedades
        Public Property Id As Integer
        Public Property Condicional As String

    End Class

End Namespace
