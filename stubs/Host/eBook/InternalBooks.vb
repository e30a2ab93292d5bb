' Stand-in for the host platform's internal books (NASA.CONSOFT.CoreFoundation.eBook
' BusinessLayer.InternalBooks and EntityObjects.InternalBooks): subsets, their buttons, template
' filters, stored procedures and their parameters. It keeps in memory what the module hands it
' during one run, with increasing ids, so a later call sees an earlier one.

Namespace NASA.CONSOFT.CoreFoundation.eBook

    ''' <summary>The records of one kind that the platform keeps during the run, by id.</summary>
    Friend NotInheritable Class CLS_Registros(Of T As Class)
        Private ReadOnly m_Items As New Dictionary(Of Integer, T)
        Private m_Ultimo As Integer

        ''' <summary>Keeps the record under its id, or under a new one when the id is 0, and returns the id.</summary>
        Public Function Guarda(id As Integer, item As T) As Integer
            SyncLock m_Items
                If id = 0 Then
                    m_Ultimo += 1
                    id = m_Ultimo
                End If
                m_Items(id) = item
                Return id
            End SyncLock
        End Function

        Public Function Obtiene(id As Integer) As T
            SyncLock m_Items
                Dim item As T = Nothing
                m_Items.TryGetValue(id, item)
                Return item
            End SyncLock
        End Function

        Public Function Busca(condicion As Func(Of T, Boolean)) As List(Of T)
            SyncLock m_Items
                Return m_Items.Values.Where(condicion).ToList()
            End SyncLock
        End Function

        Public Function Quita(id As Integer) As Integer
            SyncLock m_Items
                Return If(m_Items.Remove(id), 1, 0)
            End SyncLock
        End Function
    End Class

End Namespace

Namespace NASA.CONSOFT.CoreFoundation.eBook.EntityObjects.InternalBooks

    Public Class CLS_SubsetInfo
        Public Enum eSubSetSourceType
            Libro
        End Enum

        Public Property Id As Integer
        Public Property Code As String
        Public Property Title As String
        Public Property AllowEdit As Boolean
        Public Property AllowNew As Boolean
        Public Property DisplayEmailButton As Boolean
        Public Property DisplayExcelButton As Boolean
        Public Property DisplayPreviewButton As Boolean
        Public Property SourceId As Integer
        Public Property SourceType As eSubSetSourceType
        Public Property FilterId As Integer
    End Class

    Public Class CLS_ButtonInfo
        Public Enum eType
            Programa
        End Enum

        Public Property Id As Integer
        Public Property ProgramName As String
        Public Property ProgramSectionName As String
        Public Property Prompt As String
        Public Property Description As String
        Public Property ProcessType As eType
        Public Property ExeFullPath As String
        Public Property ExeParameters As String
        Public Property IdConfiguracion As Integer
    End Class

    Public Class CLS_ProceduresDbInfo
        Public Property Id As Integer
        Public Property Name As String
        Public Property Description As String
        Public Property Code As String
        Public Property StoredProcedure As String
    End Class

    Public Class CLS_ProgramParametersInfo
        Public Property Id As Integer
        Public Property ProcedureId As Integer
        Public Property Name As String
        Public Property Description As String
        Public Property FieldType As String
        Public Property Comparator As String
        Public Property DefaultValue As String
        Public Property Type As String
        Public Property EnvironmentVariable As Integer
        Public Property Mandatory As Boolean
        Public Property Read_Only As Boolean
    End Class

End Namespace

Namespace NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.InternalBooks

    Public Class CLS_SubSet
        Private Shared ReadOnly Registros As New CLS_Registros(Of EntityObjects.InternalBooks.CLS_SubsetInfo)

        Public Function GetSubSetConfiguration(code As String) As EntityObjects.InternalBooks.CLS_SubsetInfo
            Return Registros.Busca(Function(s) String.Equals(s.Code, code, StringComparison.OrdinalIgnoreCase)).FirstOrDefault()
        End Function

        Public Function Save(info As EntityObjects.InternalBooks.CLS_SubsetInfo) As Integer
            info.Id = Registros.Guarda(info.Id, info)
            Return info.Id
        End Function
    End Class

    Public Class CLS_Button
        Private Shared ReadOnly Registros As New CLS_Registros(Of EntityObjects.InternalBooks.CLS_ButtonInfo)

        Public Function Save(info As EntityObjects.InternalBooks.CLS_ButtonInfo) As Integer
            info.Id = Registros.Guarda(info.Id, info)
            Return info.Id
        End Function
    End Class

    Public Class CLS_TemplateFilters_Detail
        Public Property VariableName As String
        Public Property Concatena As String
        Public Property FieldName As String
        Public Property FieldDescription As String
        Public Property FieldBookType As String
        Public Property SectionType As String
        Public Property [Operator] As String
        Public Property DefValue As String
        Public Property Ask As Boolean
        Public Property FieldHelpId As Integer
    End Class

    Public Class CLS_TemplateFilters
        Private Shared ReadOnly Registros As New CLS_Registros(Of CLS_TemplateFilters)

        Public Property FilterId As Integer
        Public Property TemplateId As Integer
        Public Property FilterDescription As String
        Public Property FilterSelection As String
        Public Property FilterCollection As List(Of CLS_TemplateFilters_Detail)

        ''' <summary>The stored filters with the description of the one given.</summary>
        Public Shared Function FindBy(filter As CLS_TemplateFilters) As List(Of CLS_TemplateFilters)
            Return Registros.Busca(Function(f) String.Equals(f.FilterDescription, filter.FilterDescription, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function Save() As Integer
            FilterId = Registros.Guarda(FilterId, Me)
            Return FilterId
        End Function
    End Class

    Public Class CLS_ProceduresDbBAL
        Private Shared ReadOnly Registros As New CLS_Registros(Of EntityObjects.InternalBooks.CLS_ProceduresDbInfo)

        Public Function Save(info As EntityObjects.InternalBooks.CLS_ProceduresDbInfo) As Integer
            info.Id = Registros.Guarda(info.Id, info)
            Return info.Id
        End Function

        ''' <summary>The procedure of the id, or Nothing.</summary>
        Public Function GetEntityObjects(id As Integer) As EntityObjects.InternalBooks.CLS_ProceduresDbInfo
            Return Registros.Obtiene(id)
        End Function

        ''' <summary>Creates or alters the procedure in the database (here: keeps the stored record as given).</summary>
        Public Sub UpdateBaseStoredProcedure(info As EntityObjects.InternalBooks.CLS_ProceduresDbInfo)
            Registros.Guarda(info.Id, info)
        End Sub

        Public Function Delete(id As Integer) As Integer
            Return Registros.Quita(id)
        End Function
    End Class

    Public Class CLS_ProgramParametersBAL
        Private Shared ReadOnly Registros As New CLS_Registros(Of EntityObjects.InternalBooks.CLS_ProgramParametersInfo)

        Public Function Save(info As EntityObjects.InternalBooks.CLS_ProgramParametersInfo) As Integer
            info.Id = Registros.Guarda(info.Id, info)
            Return info.Id
        End Function

        ''' <summary>The parameters of a procedure, in the order they were saved.</summary>
        Public Function GetEntityObjectsList(procedureId As Integer) As List(Of EntityObjects.InternalBooks.CLS_ProgramParametersInfo)
            Return Registros.Busca(Function(p) p.ProcedureId = procedureId).OrderBy(Function(p) p.Id).ToList()
        End Function
    End Class

End Namespace
