' Stand-in for the host platform's menus and ribbon (NASA.CONSOFT.CoreFoundation.Estuder): the
' menu items and options and the ribbon entries that a module creates. The platform keeps them in
' its database; this one keeps what the module hands it during one run in the SQL Server
' stand-in's record (one call per entry, numbered in order from 1), so a later call sees an
' earlier one and a test reads them from SqlHelper.Calls.
Imports NASA.PROCNASA.DataAccess

Namespace NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects

    Public Class CLS_MenuInfo
        Public Property ProgramCode As String
        Public Property ParentId As Integer
    End Class

    Public Class CLS_RibbonConfigurationInfo
        Public Property Descripcion As String
        Public Property ParentId As Integer
        Public Property Order As Integer
        Public Property ItemType As Integer
        Public Property ProgramCode As String
        Public Property MenuOptionId As Integer
    End Class

End Namespace

Namespace NASA.CONSOFT.CoreFoundation.Estuder.BusinessLayer

    ''' <summary>Entries of one platform table, recorded as calls of the given kinds and numbered in order.</summary>
    Friend NotInheritable Class CLS_Entradas
        Private Shared ReadOnly m_Lock As New Object

        ''' <summary>Records a new entry with its values and returns its id.</summary>
        Friend Shared Function Inserta(kinds As String(), kind As String, text As String, values As Hashtable) As Integer
            SyncLock m_Lock
                values("Id") = SqlHelper.Recorded(kinds).Count + 1
                SqlHelper.RecordBook(kind, text, values)
                Return CInt(values("Id"))
            End SyncLock
        End Function
    End Class

    Public Class CLS_MENU
        Private Shared ReadOnly m_Kinds As String() = {"CreateMenuItem", "CreateMenuOption"}

        ''' <summary>The items and options of a program under a parent.</summary>
        Public Function FindBy(info As EntityObjects.CLS_MenuInfo) As List(Of EntityObjects.CLS_MenuInfo)
            Return SqlHelper.Recorded(m_Kinds).
                Where(Function(c) CStr(c.Parameters("ProgramCode")) = info.ProgramCode AndAlso CInt(c.Parameters("ParentId")) = info.ParentId).
                Select(Function(c) New EntityObjects.CLS_MenuInfo With {.ProgramCode = info.ProgramCode, .ParentId = info.ParentId}).ToList()
        End Function

        Public Function CreateMenuItem(parentId As Integer, caption As String, description As String, programCode As String) As Integer
            Return CLS_Entradas.Inserta(m_Kinds, "CreateMenuItem", caption,
                                        New Hashtable From {{"ParentId", parentId}, {"Description", description}, {"ProgramCode", programCode}})
        End Function

        ''' <summary>An option that runs a program (EXE, with its arguments) or opens a report (REPORTE, with its id).</summary>
        Public Function CreateMenuOption(parentId As Integer, caption As String, description As String, type As String, program As String, arguments As String,
                                         icon As Byte(), shortcut As String, programCode As String) As Integer
            Return CLS_Entradas.Inserta(m_Kinds, "CreateMenuOption", caption,
                                        New Hashtable From {{"ParentId", parentId}, {"Description", description}, {"Type", type}, {"Program", program},
                                                            {"Arguments", arguments}, {"Icon", icon}, {"ProgramCode", programCode}})
        End Function

        ''' <summary>An option that opens a book (BOOK).</summary>
        Public Function CreateMenuOption(parentId As Integer, caption As String, description As String, type As String, bookId As Integer,
                                         icon As Byte(), shortcut As String, programCode As String) As Integer
            Return CLS_Entradas.Inserta(m_Kinds, "CreateMenuOption", caption,
                                        New Hashtable From {{"ParentId", parentId}, {"Description", description}, {"Type", type}, {"BookId", bookId},
                                                            {"Icon", icon}, {"ProgramCode", programCode}})
        End Function
    End Class

    Public Class CLS_RibbonConfiguration
        Private Shared ReadOnly m_Kinds As String() = {"InsertParent", "InsertChild"}

        ''' <summary>The ribbon entries: Id, Description, ProgramCode, ParentId, ItemType, MenuOptionId.</summary>
        Public Function GetSimpleTable() As DataTable
            Dim table As New DataTable("RibbonConfiguration")
            table.Columns.Add("Id", GetType(Integer))
            table.Columns.Add("Description", GetType(String))
            table.Columns.Add("ProgramCode", GetType(String))
            table.Columns.Add("ParentId", GetType(Integer))
            table.Columns.Add("ItemType", GetType(Integer))
            table.Columns.Add("MenuOptionId", GetType(Integer))
            For Each oCall In SqlHelper.Recorded(m_Kinds)
                table.Rows.Add(oCall.Parameters("Id"), oCall.Text, oCall.Parameters("ProgramCode"), oCall.Parameters("ParentId"),
                               oCall.Parameters("ItemType"), oCall.Parameters("MenuOptionId"))
            Next
            Return table
        End Function

        ''' <summary>The options that the ribbon can show: those the menus created (Id, Opcion).</summary>
        Public Function GetOptionMenu() As DataTable
            Dim table As New DataTable("OptionMenu")
            table.Columns.Add("Id", GetType(Integer))
            table.Columns.Add("Opcion", GetType(String))
            For Each oCall In SqlHelper.Recorded("CreateMenuOption")
                table.Rows.Add(oCall.Parameters("Id"), oCall.Text)
            Next
            Return table
        End Function

        Public Function InsertParent(info As EntityObjects.CLS_RibbonConfigurationInfo) As Integer
            Return Inserta("InsertParent", info)
        End Function

        Public Sub InsertChild(info As EntityObjects.CLS_RibbonConfigurationInfo)
            Inserta("InsertChild", info)
        End Sub

        Private Function Inserta(kind As String, info As EntityObjects.CLS_RibbonConfigurationInfo) As Integer
            Return CLS_Entradas.Inserta(m_Kinds, kind, info.Descripcion,
                                        New Hashtable From {{"ParentId", info.ParentId}, {"Order", info.Order}, {"ItemType", info.ItemType},
                                                            {"ProgramCode", info.ProgramCode}, {"MenuOptionId", info.MenuOptionId}})
        End Function
    End Class

End Namespace
