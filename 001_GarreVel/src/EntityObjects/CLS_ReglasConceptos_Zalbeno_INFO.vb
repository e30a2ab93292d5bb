' Concept rules are held as a header object that keeps a list of detail rows. Each class has a
' nested FieldNames class of string constants that give the key name for each property. Lookup
' code should use these constants and not the property names, because Id maps to the key "Num_Doc"
' and not to "Id".
Imports System.Drawing.Design

Namespace EntityObjects

    Public Class CLS_ReglasConceptos_Zalbeno_Det_INFO


        Public Class FieldNames


            ' Encabezados
            Public Const Id As String = "Num_Doc"
            Public Const CLAVE_CONCEPTO As String = "CLAVE_CONCEPTO"
            Public Const CONCEPTO As String = "CONCEPTO"
            Public Const TIPO As String = "TIPO"
            Public Const OPERACION As String = "OPERACION"
            Public Const CONSERVAR As String = "CONSERVAR"
            Public Const EXISTCONCEPTO As String = "EXISTCONCEPTO"
        End Class

        ' Propiedades
        Public Property Id As Integer
        Public Property CLAVE_CONCEPTO As String
        Public Property CONCEPTO As String
        Public Property TIPO As String
        ''' <summary>
        ''' OPERACION and CONSERVAR are Boolean here, while the header class keeps its
        ''' EXCLUSIVO_TRABAJADOR and DOBLE_REFERENCIA values as String.
        ''' </summary>
        Public Property OPERACION As Boolean
        Public Property CONSERVAR As Boolean
        Public Property EXISTCONCEPTO As Boolean

    End Class

    Public Class CLS_ReglasConceptos_Zalbeno_INFO

        Public Class FieldNames


            ' Encabezados
            Public Const Id As String = "Num_Doc"
            Public Const CLAVE_CONCEPTO As String = "CLAVE_CONCEPTO"
            Public Const CONCEPTO As String = "CONCEPTO"
            Public Const TIPO As String = "TIPO"
            Public Const EXISTECONCEPTO As String = "EXISTECONCEPTO"
            Public Const EXCLUSIVO_TRABAJADOR As String = "EXCLUSIVO_TRABAJADOR"
            Public Const DOBLE_REFERENCIA As String = "DOBLE_REFERENCIA"
            Public Const CONSERVARTODO As String = "CONSERVARTODO"
        End Class

        ' Propiedades
        Public Property Id As Integer
        Public Property CLAVE_CONCEPTO As String
        Public Property CONCEPTO As String
        Public Property TIPO As String
        Public Property EXISTECONCEPTO As Boolean
        Public Property EXCLUSIVO_TRABAJADOR As String
        Public Property DOBLE_REFERENCIA As String
        Public Property CONSERVARTODO As Boolean
        ''' <summary>
        ''' Detalle has no FieldNames constant, so no key string addresses it. It stays Nothing
        ''' until a caller assigns a list.
        ''' </summary>
        Public Property Detalle As List(Of CLS_ReglasConceptos_Zalbeno_Det_INFO)

    End Class

End Namespace
