Namespace EntityObjects

    ''' <summary>
    ''' The import configuration: where the payroll comes from (XML folders or a database origin
    ''' of a project) and how the automatic import runs.
    ''' </summary>
    Public Class CLS_InvertConfig_INFO

        Public Class FieldNames
            ' Encabezados
            Public Const Id As String = "NUM_DOC"
            Public Const Origin As String = "Origin"
            Public Const TypeImport As String = "TypeImport"
            Public Const MoveFile As String = "MoveFile"
            Public Const InputPath As String = "InputPath"
            Public Const OutputPath As String = "OutputPath"
            Public Const IdProject As String = "IdProject"
            Public Const IdProyectoZalbeno As String = "IdProyectoZalbeno"
            Public Const ProcessAutomatic As String = "ProcessAutomatic"
            Public Const ProcessMonth As String = "ProcessMonth"
            Public Const ProcessYear As String = "ProcessYear"
            Public Const ComprobantePath As String = "ComprobantePath"
            Public Const TypeSummary As String = "TypeSummary"
        End Class

        ' Propiedades
        Public Property Id As Integer
        ''' <summary>XML, AUDITANET, GUARDATA or RECIBONET.</summary>
        Public Property Origin As String
        ''' <summary>DETALLE or CATALOGOSAT.</summary>
        Public Property TypeImport As String
        Public Property MoveFile As Boolean
        Public Property InputPath As String
        Public Property OutputPath As String
        Public Property IdProject As Integer
        Public Property IdProyectoZalbeno As String
        Public Property ProcessAutomatic As Boolean
        ''' <summary>0 for all the months, otherwise the month to import.</summary>
        Public Property ProcessMonth As Integer
        Public Property ProcessYear As Integer
        Public Property ComprobantePath As String
        ''' <summary>RESUMEN or DETALLE.</summary>
        Public Property TypeSummary As String

    End Class

End Namespace
