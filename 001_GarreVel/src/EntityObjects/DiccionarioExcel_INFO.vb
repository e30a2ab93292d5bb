' Key-name dictionaries for several record kinds are defined here, each as a nested FieldNames
' class holding string constants. Lookup code can then name a column through a member instead of a
' literal. Three of the classes carry only these constants and no properties, so they name keys
' without holding row values. CLS_ABCTrabajadoresDETInfo also has typed properties, and its stored
' key names are codes that do not match those property names.
Imports System.Drawing.Design

Namespace EntityObjects

    Public Class CLS_VISORSATNOMINA_INFO

        Public Class FieldNames
            ' Encabezados
            Public Class Header
                ''' <summary>
                ''' The Id key here is upper case "NUM_DOC", unlike the "Num_Doc" used by
                ''' CLS_ABCTrabajadoresDETInfo. A case-sensitive lookup treats these as two
                ''' different keys.
                ''' </summary>
                Public Const Id As String = "NUM_DOC"


                Public Const Concepto As String = "Concepto"
                ''' <summary>
                ''' Total sits beside twelve month keys, Enero through Diciembre, so one row can
                ''' carry a value for each month plus a total.
                ''' </summary>
                Public Const Total As String = "Total"
                Public Const Enero As String = "Enero"
                Public Const Febrero As String = "Febrero"
                Public Const Marzo As String = "Marzo"
                Public Const Abril As String = "Abril"
                Public Const Mayo As String = "Mayo"
                Public Const Junio As String = "Junio"
                Public Const Julio As String = "Julio"
                Public Const Agosto As String = "Agosto"
                Public Const Septiembre As String = "Septiembre"
                Public Const Octubre As String = "Octubre"
                Public Const Noviembre As String = "Noviembre"
                Public Const Diciembre As String = "Diciembre"
                Public Const RFC As String = "RFC"
                Public Const Periodo As String = "Periodo"

                Public Const Bitacora As String = "Bitacora"
                Public Const Clave As String = "Clave"
                Public Const Dependencia As String = "Dependencia"
            End Class

        End Class
    End Class
    Public Class CLS_RegimenDeduPerc_INFO
        Public Class FieldNames
            ' Encabezados
            Public Class Header
                Public Const Id As String = "NUM_DOC"
                Public Const Clave As String = "Clave"
                Public Const Concepto As String = "Concepto"
                Public Const Tipo As String = "Tipo"
                Public Const Regimen As String = "Regimen"
                Public Const Descripcion As String = "Descripcion"
            End Class
        End Class
    End Class
    Public Class CLS_EmpleadosSubsidio_INFO
        Public Class FieldNames
            ' Encabezados
            Public Class Header
                Public Const Id As String = "NUM_DOC"

                Public Const RFCEmisor As String = "RFCEmisor"
                Public Const RFCReceptor As String = "RFCReceptor"
                Public Const Ejercicio As String = "Ejercicio"
                Public Const Periodo As String = "Periodo"
                Public Const MontosPe As String = "MontosPe"

            End Class
        End Class
    End Class

    Public Class CLS_ABCTrabajadoresDETInfo

        Public Class FieldNames
            ' Encabezados
            Public Const Id As String = "Num_Doc"
            ''' <summary>
            ''' From here down, each constant maps a readable member name to a coded key. Code that
            ''' reads a row must look up these codes, because the property names themselves are
            ''' never used as keys.
            ''' </summary>
            Public Const Fecha As String = "fha251"
            Public Const Observaciones As String = "txt252"
            Public Const Percepciones As String = "num123"
            Public Const DatosBase As String = "num124"
            Public Const Periodo As String = "cve232"
        End Class


        ' Propiedades
        Public Property Id As Integer
        ''' <summary>
        ''' The typed properties mirror the constants one for one, so a row's values go into Date,
        ''' String or Double as each key's type requires.
        ''' </summary>
        Public Property Fecha As Date
        Public Property Observaciones As String
        Public Property Percepciones As Double
        Public Property DatosBase As Double
        Public Property Periodo As String
    End Class



End Namespace
