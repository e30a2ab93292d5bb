' Seeds the ribbon configuration for program code Zalbeno with a three-level tree: a process row
' (ItemType 0), tab rows under it (ItemType 1) and menu option rows under each tab (ItemType 2).
' Each private method checks the simple table for its process description and, only when no row
' matches, inserts the process, then each tab, then that tab's options. InsertParent returns the
' new row's Id, which becomes the ParentId of the next level, so the process must be inserted
' before its tabs and each tab before its options. The methods share no state; each builds its own
' CLS_RibbonConfiguration, and any error inside the Try goes to a message box.
Imports System.Data
Imports System.Data.SqlClient
Imports MinetraCore.DataLayer
Imports MinetraCore.FixedValues
Imports NASA.CONSOFT.CoreFoundation.eBook

Imports NASA.CONSOFT.CoreFoundation.CoreFoundation
Imports NASA.CONSOFT.CoreFoundation.CoreFoundation.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.CoreFoundation.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eBook.CoreFoundation
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.DataAccessLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.Estuder.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects

Namespace BusinessLayer
Partial Public Class CLS_PRILAZAVeltaRixBAL
    Inherits CLS_AssemblyStructure

    ''' <summary>
    ''' Ensures the "Incidencias" process exists for program Zalbeno, with one "Personal" tab
    ''' holding seven menu options. Nothing is added when the process row is already present.
    ''' </summary>
    Private Sub VerifyZalbeno_Incidencias_Ribbon()

        ' Receives the Id that InsertParent returns for the process row; the Personal tab uses it
        ' as its ParentId.
        Dim _Incidencias As Int32
        ' Id of the Personal tab, used as the ParentId of all seven options inserted in the loop
        ' below.
        Dim _Personal As Int32

        Dim _MenuChildren As New List(Of String)
        Dim _bal As New CLS_RibbonConfiguration
        Dim _RecordInfo As CLS_RibbonConfigurationInfo
        ' The table is read here, before the Try, so an exception from GetSimpleTable or from
        ' creating _bal is not caught by this method and reaches the caller instead of the message
        ' box.
        Dim _List As DataTable = _bal.GetSimpleTable()
        Dim _row As Array

        Try

            ' The filter ignores ItemType and ParentId, so any Zalbeno row described "Incidencias"
            ' counts as present, a tab of that name included. A single quote inside these literals
            ' would have to be doubled in a DataTable.Select expression.
            _row = _List.Select("Description = 'Incidencias' and ProgramCode = 'Zalbeno'")

            ' Select returns an empty array when nothing matches, so the insert block runs only
            ' when the process is absent; with one or more matches the method ends without writing
            ' anything.
            If _row.Length <= 0 Then

                ' Insertar Proceso Zalbeno
                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    .Descripcion = "Incidencias"
                    ' ParentId 0 marks a top-level process row. Every row written in this class
                    ' gets Order 0, so sibling order is not set here.
                    .ParentId = 0
                    .Order = 0
                    .ItemType = 0 ' Process
                    .ProgramCode = "Zalbeno"

                End With

                ' The returned Id must be kept before the tab is built, because the tab links to
                ' the process only through this value.
                _Incidencias = _bal.InsertParent(_RecordInfo)

                ' Insertar Tab
                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    .Descripcion = "Personal"
                    .ParentId = _Incidencias
                    .Order = 0
                    .ItemType = 1 ' Tab
                    .ProgramCode = "Zalbeno"

                End With

                _Personal = _bal.InsertParent(_RecordInfo)

                ' The list is new, so Clear has nothing to remove. Each name is a search key for
                ' the Opcion column of the option menu table, not the text shown for the option.
                _MenuChildren.Clear()
                _MenuChildren.Add("Captura Ausentismos")
                _MenuChildren.Add("Captura Incapacidade")
                _MenuChildren.Add("Captura Vacaciones")
                _MenuChildren.Add("Captura Hrs. Extra")
                _MenuChildren.Add("Ausentismos por Fecha")
                _MenuChildren.Add("Interface Reloj")
                _MenuChildren.Add("Lista de Asistencia")

                ' The option menu table is read once for this tab and then searched in memory once
                ' per name.
                Dim _MenuList As DataTable = _bal.GetOptionMenu()

                For Each _Option As String In _MenuChildren

                    _RecordInfo = New CLS_RibbonConfigurationInfo

                    ' Select returns every row whose Opcion equals the name, and GetValue(0) takes
                    ' the first. For "Interface Reloj" the filter reads Opcion = 'Interface
                    ' Reloj'. If no row matches, GetValue(0) throws, the loop stops and the catch
                    ' shows the message. Rows inserted so far stay, and because the process row
                    ' now exists, a later call skips the whole block.
                    Dim _MenuRow As DataRow = _MenuList.Select(String.Format("Opcion = '{0}'", _Option)).GetValue(0)
                    ' Column 0 of the option row is taken as its Id and column 1 as its text. Both
                    ' are implicit conversions from Object, so a DBNull or non-numeric value in
                    ' column 0 throws into the catch.
                    Dim _MenuOptionId As Int32 = _MenuRow(0)
                    Dim _Descripcion As String = _MenuRow(1)

                    With _RecordInfo

                        ' The child's description comes from column 1 of the option row, not from
                        ' the name used in the search, so the two can differ.
                        .Descripcion = _Descripcion
                        .ItemType = 2 ' Table Option
                        .MenuOptionId = _MenuOptionId
                        .Order = 0
                        .ParentId = _Personal
                        .ProgramCode = "Zalbeno"

                    End With

                    ' The return value of InsertChild is not kept, since no rows are nested below
                    ' an option.
                    _bal.InsertChild(_RecordInfo)

                Next

            End If

        Catch ex As Exception
            ' The error is reported with the Information icon and the method then returns
            ' normally, so the caller gets no signal that seeding stopped partway.
            MessageBox.Show(ex.Message, "VerifyZalbeno_Incidencias_Ribbon : ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the "Calculo de Nomina" process with three tabs: Incidencias with five options,
    ''' Calculo with ten and Procesos Especiales with three. Each tab is followed at once by its own
    ''' option loop.
    ''' </summary>
    Private Sub VerifyZalbeno_Nomina_Ribbon()

        Dim _Nomina As Int32
        ' Holds the Id of the most recent tab: first Incidencias, then Calculo, then Procesos
        ' Especiales. Each option loop must therefore run before the next tab overwrites it.
        Dim _Incidencias As Int32
        Dim _MenuChildren As New List(Of String)
        Dim _bal As New CLS_RibbonConfiguration
        Dim _RecordInfo As CLS_RibbonConfigurationInfo
        Dim _List As DataTable = _bal.GetSimpleTable()
        Dim _row As Array

        Try

            ' The same presence rule applies here: any Zalbeno row described "Calculo de Nomina"
            ' stops all three tabs from being added.
            _row = _List.Select("Description = 'Calculo de Nomina' and ProgramCode = 'Zalbeno'")

            If _row.Length <= 0 Then

                ' Insertar Proceso Zalbeno
                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    .Descripcion = "Calculo de Nomina"
                    .ParentId = 0
                    .Order = 0
                    .ItemType = 0 ' Process
                    .ProgramCode = "Zalbeno"

                End With

                ' _Nomina keeps the process Id for the whole block, and all three tabs use it as
                ' their ParentId.
                _Nomina = _bal.InsertParent(_RecordInfo)


                ' Insertar Tab
                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    ' Under the presence rule stated for the Incidencias process, this tab's
                    ' description also matches that method's filter. If this method runs first,
                    ' VerifyZalbeno_Incidencias_Ribbon then finds a row and adds nothing.
                    .Descripcion = "Incidencias"
                    .ParentId = _Nomina
                    .Order = 0
                    .ItemType = 1 ' Tab
                    .ProgramCode = "Zalbeno"

                End With

                _Incidencias = _bal.InsertParent(_RecordInfo)


                ' Insertar Tab Menu Options
                _MenuChildren.Clear()
                _MenuChildren.Add("Capturas x Concepto")
                _MenuChildren.Add("Capturas x Empleado")
                _MenuChildren.Add("Capturas Saldos")
                _MenuChildren.Add("Carga Percep/Deduc")
                _MenuChildren.Add("Carga Tiempo Extra")

                ' Options for the Incidencias tab are looked up in this copy of the option table.
                Dim _MenuList As DataTable = _bal.GetOptionMenu()

                For Each _Option As String In _MenuChildren

                    _RecordInfo = New CLS_RibbonConfigurationInfo

                    Dim _MenuRow As DataRow = _MenuList.Select(String.Format("Opcion = '{0}'", _Option)).GetValue(0)
                    Dim _MenuOptionId As Int32 = _MenuRow(0)
                    Dim _Descripcion As String = _MenuRow(1)

                    With _RecordInfo

                        .Descripcion = _Descripcion
                        .ItemType = 2 ' Table Option
                        .MenuOptionId = _MenuOptionId
                        .Order = 0
                        .ParentId = _Incidencias
                        .ProgramCode = "Zalbeno"

                    End With

                    _bal.InsertChild(_RecordInfo)

                Next


                ' Insertar Tab
                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    .Descripcion = "Calculo"
                    .ParentId = _Nomina
                    .Order = 0
                    .ItemType = 1 ' Tab
                    .ProgramCode = "Zalbeno"

                End With

                ' The Calculo tab Id replaces the Incidencias tab Id in _Incidencias, so the ten
                ' options below are parented to Calculo.
                _Incidencias = _bal.InsertParent(_RecordInfo)


                ' Insertar Tab Menu Options
                _MenuChildren.Clear()
                _MenuChildren.Add("Frecuencias de Pago")
                ' Names with accents, such as "Cálculo General", must match the Opcion text
                ' character for character under the DataTable's comparison rules. Otherwise
                ' GetValue(0) throws and the remaining tabs of this block are not inserted.
                _MenuChildren.Add("Cálculo General")
                _MenuChildren.Add("Cálculo Individual")
                _MenuChildren.Add("Detalle de Nómina")
                _MenuChildren.Add("Recibos")
                _MenuChildren.Add("Nomiexcel")
                _MenuChildren.Add("Bancos Integral")
                _MenuChildren.Add("Cierre de Nómina")
                _MenuChildren.Add("Consulta Acumulados")
                _MenuChildren.Add("Interfase Contable")

                ' The option table is read again from GetOptionMenu before this loop and before
                ' the next one, so each tab searches a fresh copy.
                _MenuList = _bal.GetOptionMenu()

                For Each _Option As String In _MenuChildren

                    _RecordInfo = New CLS_RibbonConfigurationInfo

                    Dim _MenuRow As DataRow = _MenuList.Select(String.Format("Opcion = '{0}'", _Option)).GetValue(0)
                    Dim _MenuOptionId As Int32 = _MenuRow(0)
                    Dim _Descripcion As String = _MenuRow(1)

                    With _RecordInfo

                        .Descripcion = _Descripcion
                        .ItemType = 2 ' Table Option
                        .MenuOptionId = _MenuOptionId
                        .Order = 0
                        .ParentId = _Incidencias
                        .ProgramCode = "Zalbeno"

                    End With

                    _bal.InsertChild(_RecordInfo)

                Next


                ' Insertar Tab
                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    .Descripcion = "Procesos Especiales"
                    .ParentId = _Nomina
                    .Order = 0
                    .ItemType = 1 ' Tab
                    .ProgramCode = "Zalbeno"

                End With

                ' Now holds the Procesos Especiales tab Id, which becomes the ParentId of the last
                ' three options.
                _Incidencias = _bal.InsertParent(_RecordInfo)


                ' Insertar Tab Menu Options
                _MenuChildren.Clear()
                _MenuChildren.Add("Cáculo de PTU")
                _MenuChildren.Add("Cálculo de Aguinaldo")
                _MenuChildren.Add("Ajuste Anual de ISR")

                _MenuList = _bal.GetOptionMenu()

                For Each _Option As String In _MenuChildren

                    _RecordInfo = New CLS_RibbonConfigurationInfo

                    Dim _MenuRow As DataRow = _MenuList.Select(String.Format("Opcion = '{0}'", _Option)).GetValue(0)
                    Dim _MenuOptionId As Int32 = _MenuRow(0)
                    Dim _Descripcion As String = _MenuRow(1)

                    With _RecordInfo

                        .Descripcion = _Descripcion
                        .ItemType = 2 ' Table Option
                        .MenuOptionId = _MenuOptionId
                        .Order = 0
                        .ParentId = _Incidencias
                        .ProgramCode = "Zalbeno"

                    End With

                    _bal.InsertChild(_RecordInfo)

                Next


            End If

        Catch ex As Exception
            ' On any failure inside the block, the tabs and options already inserted stay in
            ' place. The process row then makes later calls skip this method's work.
            MessageBox.Show(ex.Message, "VerifyZalbeno_Nomina_Ribbon : ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the "Finiquitos" process with one tab, also described "Finiquitos", holding five
    ''' options. The process and tab rows differ only in ItemType and ParentId.
    ''' </summary>
    Private Sub VerifyZalbeno_Finiquitos_Ribbon()

        Dim _Finiquitos As Int32
        Dim _Finiquito As Int32
        Dim _MenuChildren As New List(Of String)
        Dim _bal As New CLS_RibbonConfiguration
        Dim _RecordInfo As CLS_RibbonConfigurationInfo
        Dim _List As DataTable = _bal.GetSimpleTable()
        Dim _row As Array

        Try

            ' A match here may be either the process or the tab row, since both carry the
            ' description "Finiquitos". The block runs only when neither exists.
            _row = _List.Select("Description = 'Finiquitos' and ProgramCode = 'Zalbeno'")

            If _row.Length <= 0 Then

                ' Insertar Proceso Zalbeno
                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    .Descripcion = "Finiquitos"
                    .ParentId = 0
                    .Order = 0
                    .ItemType = 0 ' Process
                    .ProgramCode = "Zalbeno"

                End With

                _Finiquitos = _bal.InsertParent(_RecordInfo)

                ' Insertar Tab
                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    .Descripcion = "Finiquitos"
                    .ParentId = _Finiquitos
                    .Order = 0
                    .ItemType = 1 ' Tab
                    .ProgramCode = "Zalbeno"

                End With

                ' Id of the Finiquitos tab; each of the five options takes it as ParentId.
                _Finiquito = _bal.InsertParent(_RecordInfo)

                _MenuChildren.Clear()
                _MenuChildren.Add("Tipos de Finiquito")
                _MenuChildren.Add("Cálculo de Finiquito")
                _MenuChildren.Add("Nómina Finiquitos")
                _MenuChildren.Add("Cierre de Finiquito")
                _MenuChildren.Add("Consulta Finiquito")

                Dim _MenuList As DataTable = _bal.GetOptionMenu()

                For Each _Option As String In _MenuChildren

                    _RecordInfo = New CLS_RibbonConfigurationInfo

                    ' For "Tipos de Finiquito" the filter becomes Opcion = 'Tipos de Finiquito'.
                    ' Its first matching row supplies MenuOptionId from column 0 and the
                    ' description from column 1.
                    Dim _MenuRow As DataRow = _MenuList.Select(String.Format("Opcion = '{0}'", _Option)).GetValue(0)
                    Dim _MenuOptionId As Int32 = _MenuRow(0)
                    Dim _Descripcion As String = _MenuRow(1)

                    With _RecordInfo

                        .Descripcion = _Descripcion
                        .ItemType = 2 ' Table Option
                        .MenuOptionId = _MenuOptionId
                        .Order = 0
                        .ParentId = _Finiquito
                        .ProgramCode = "Zalbeno"

                    End With

                    _bal.InsertChild(_RecordInfo)

                Next

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "VerifyZalbeno_Finiquitos_Ribbon : ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
    ''' <summary>
    ''' Builds the "Seguro Social" process with three tabs: Seguro Social with seven options,
    ''' Interface IDSE with one and Interface SUA with four. _SeguroSocial keeps the process Id
    ''' throughout.
    ''' </summary>
    Private Sub VerifyZalbeno_SeguroSocial_Ribbon()

        Dim _SeguroSocial As Int32
        ' Holds the current tab's Id. It is overwritten for each of the three tabs, and the
        ' options inserted after each overwrite attach to that tab.
        Dim _SeguroSocial_ As Int32
        Dim _MenuChildren As New List(Of String)
        ' Plays the same role as _bal in the other methods: the one object used for reading both
        ' tables and for every insert.
        Dim _RibbonConfig As New CLS_RibbonConfiguration
        Dim _RecordInfo As CLS_RibbonConfigurationInfo
        Dim _List As DataTable = _RibbonConfig.GetSimpleTable()
        Dim _row As Array

        Try

            _row = _List.Select("Description = 'Seguro Social' and ProgramCode = 'Zalbeno'")

            If _row.Length <= 0 Then

                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    .Descripcion = "Seguro Social"
                    .ParentId = 0
                    .Order = 0
                    .ItemType = 0 ' Process
                    .ProgramCode = "Zalbeno"

                End With

                ' The process Id, used as ParentId by all three tabs below.
                _SeguroSocial = _RibbonConfig.InsertParent(_RecordInfo)

                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    .Descripcion = "Seguro Social"
                    .ParentId = _SeguroSocial
                    .Order = 0
                    .ItemType = 1 ' Tab
                    .ProgramCode = "Zalbeno"

                End With

                _SeguroSocial_ = _RibbonConfig.InsertParent(_RecordInfo)

                _MenuChildren.Clear()
                _MenuChildren.Add("Salarios Minimos")
                _MenuChildren.Add("Porcentajes de Pagos")
                _MenuChildren.Add("Registro del UMA")
                _MenuChildren.Add("Cálculo de Variables")
                _MenuChildren.Add("Liq. Mensual")
                _MenuChildren.Add("Liq. Bimestral")
                _MenuChildren.Add("Movimientos Masivos")

                Dim _MenuList As DataTable = _RibbonConfig.GetOptionMenu()

                For Each _Option As String In _MenuChildren

                    _RecordInfo = New CLS_RibbonConfigurationInfo

                    Dim _MenuRow As DataRow = _MenuList.Select(String.Format("Opcion = '{0}'", _Option)).GetValue(0)
                    Dim _MenuOptionId As Int32 = _MenuRow(0)
                    Dim _Descripcion As String = _MenuRow(1)

                    With _RecordInfo

                        .Descripcion = _Descripcion
                        .ItemType = 2 ' Table Option
                        .MenuOptionId = _MenuOptionId
                        .Order = 0
                        .ParentId = _SeguroSocial_
                        .ProgramCode = "Zalbeno"

                    End With

                    _RibbonConfig.InsertChild(_RecordInfo)

                Next

                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    .Descripcion = "Interface IDSE"
                    .ParentId = _SeguroSocial
                    .Order = 0
                    .ItemType = 1 ' Tab
                    .ProgramCode = "Zalbeno"

                End With

                ' The Interface IDSE tab Id replaces the Seguro Social tab Id, so only the option
                ' in the next loop attaches here.
                _SeguroSocial_ = _RibbonConfig.InsertParent(_RecordInfo)

                _MenuChildren.Clear()
                ' The option searched for is "Interfase IDSE". It is matched against Opcion on its
                ' own and is unrelated to the tab's description "Interface IDSE".
                _MenuChildren.Add("Interfase IDSE")

                _MenuList = _RibbonConfig.GetOptionMenu()

                For Each _Option As String In _MenuChildren

                    _RecordInfo = New CLS_RibbonConfigurationInfo

                    Dim _MenuRow As DataRow = _MenuList.Select(String.Format("Opcion = '{0}'", _Option)).GetValue(0)
                    Dim _MenuOptionId As Int32 = _MenuRow(0)
                    Dim _Descripcion As String = _MenuRow(1)

                    With _RecordInfo

                        .Descripcion = _Descripcion
                        .ItemType = 2 ' Table Option
                        .MenuOptionId = _MenuOptionId
                        .Order = 0
                        .ParentId = _SeguroSocial_
                        .ProgramCode = "Zalbeno"

                    End With

                    _RibbonConfig.InsertChild(_RecordInfo)

                Next


                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    .Descripcion = "Interface SUA"
                    .ParentId = _SeguroSocial
                    .Order = 0
                    .ItemType = 1 ' Tab
                    .ProgramCode = "Zalbeno"

                End With

                ' The Interface SUA tab Id now replaces the Interface IDSE tab Id for the four
                ' options that follow.
                _SeguroSocial_ = _RibbonConfig.InsertParent(_RecordInfo)

                _MenuChildren.Clear()
                _MenuChildren.Add("Alta de Trabajadores")
                _MenuChildren.Add("Movimientos")
                _MenuChildren.Add("Ausentismos")
                _MenuChildren.Add("Incapacidades")

                _MenuList = _RibbonConfig.GetOptionMenu()

                For Each _Option As String In _MenuChildren

                    _RecordInfo = New CLS_RibbonConfigurationInfo

                    Dim _MenuRow As DataRow = _MenuList.Select(String.Format("Opcion = '{0}'", _Option)).GetValue(0)
                    Dim _MenuOptionId As Int32 = _MenuRow(0)
                    Dim _Descripcion As String = _MenuRow(1)

                    With _RecordInfo

                        .Descripcion = _Descripcion
                        .ItemType = 2 ' Table Option
                        .MenuOptionId = _MenuOptionId
                        .Order = 0
                        .ParentId = _SeguroSocial_
                        .ProgramCode = "Zalbeno"

                    End With

                    _RibbonConfig.InsertChild(_RecordInfo)

                Next

            End If

        Catch ex As Exception
            ' Reports the exception text with the method name as caption. Rows inserted before the
            ' failure are kept.
            MessageBox.Show(ex.Message, "VerifyZalbeno_SeguroSocial_Ribbon : ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the "Reloj Checador" process with two tabs, Generales and Registros, each holding
    ''' three options. Every option loop runs right after its tab is inserted.
    ''' </summary>
    Private Sub VerifyZalbeno_RelojChecador_Ribbon()

        Dim _RelojChecador As Int32
        Dim _RelojChecador_ As Int32
        Dim _MenuChildren As New List(Of String)
        Dim _RibbonConfig As New CLS_RibbonConfiguration
        Dim _RecordInfo As CLS_RibbonConfigurationInfo
        Dim _List As DataTable = _RibbonConfig.GetSimpleTable()
        Dim _row As Array

        Try

            ' The check uses only the process description. If the process row exists, neither tab
            ' is added, even when one of them is absent.
            _row = _List.Select("Description = 'Reloj Checador' and ProgramCode = 'Zalbeno'")

            If _row.Length <= 0 Then

                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    .Descripcion = "Reloj Checador"
                    .ParentId = 0
                    .Order = 0
                    .ItemType = 0 ' Process
                    .ProgramCode = "Zalbeno"

                End With

                _RelojChecador = _RibbonConfig.InsertParent(_RecordInfo)

                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    .Descripcion = "Generales"
                    .ParentId = _RelojChecador
                    .Order = 0
                    .ItemType = 1 ' Tab
                    .ProgramCode = "Zalbeno"

                End With

                ' Id of the Generales tab, parent of the three options in the next loop.
                _RelojChecador_ = _RibbonConfig.InsertParent(_RecordInfo)

                _MenuChildren.Clear()
                _MenuChildren.Add("Turnos y Horarios")
                _MenuChildren.Add("Captura de Festivos")
                _MenuChildren.Add("Mensajes Personales")

                Dim _MenuList As DataTable = _RibbonConfig.GetOptionMenu()

                For Each _Option As String In _MenuChildren

                    _RecordInfo = New CLS_RibbonConfigurationInfo

                    Dim _MenuRow As DataRow = _MenuList.Select(String.Format("Opcion = '{0}'", _Option)).GetValue(0)
                    Dim _MenuOptionId As Int32 = _MenuRow(0)
                    Dim _Descripcion As String = _MenuRow(1)

                    With _RecordInfo

                        .Descripcion = _Descripcion
                        .ItemType = 2 ' Table Option
                        .MenuOptionId = _MenuOptionId
                        .Order = 0
                        .ParentId = _RelojChecador_
                        .ProgramCode = "Zalbeno"

                    End With

                    _RibbonConfig.InsertChild(_RecordInfo)

                Next

                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    .Descripcion = "Registros"
                    .ParentId = _RelojChecador
                    .Order = 0
                    .ItemType = 1 ' Tab
                    .ProgramCode = "Zalbeno"

                End With

                ' The Registros tab Id overwrites _RelojChecador_, so the next three options
                ' attach to Registros, not Generales.
                _RelojChecador_ = _RibbonConfig.InsertParent(_RecordInfo)

                _MenuChildren.Clear()
                _MenuChildren.Add("Control Acceso")
                _MenuChildren.Add("Checadas Diarias")
                _MenuChildren.Add("Historial de Turnos")

                ' A fresh option table is read for the Registros options.
                _MenuList = _RibbonConfig.GetOptionMenu()

                For Each _Option As String In _MenuChildren

                    _RecordInfo = New CLS_RibbonConfigurationInfo

                    Dim _MenuRow As DataRow = _MenuList.Select(String.Format("Opcion = '{0}'", _Option)).GetValue(0)
                    Dim _MenuOptionId As Int32 = _MenuRow(0)
                    Dim _Descripcion As String = _MenuRow(1)

                    With _RecordInfo

                        .Descripcion = _Descripcion
                        .ItemType = 2 ' Table Option
                        .MenuOptionId = _MenuOptionId
                        .Order = 0
                        .ParentId = _RelojChecador_
                        .ProgramCode = "Zalbeno"

                    End With

                    _RibbonConfig.InsertChild(_RecordInfo)

                Next

            End If

        Catch ex As Exception
            ' Errors end the method with a message box. Because the process row may already be
            ' written, a rerun does not complete the missing rows.
            MessageBox.Show(ex.Message, "VerifyZalbeno_RelojChecador_Ribbon : ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the "Utilerias" process with a single "Utileria" tab holding three options.
    ''' </summary>
    Private Sub VerifyZalbeno_Utileria_Ribbon()

        Dim _Utilerias As Int32
        Dim _Utileria As Int32
        Dim _MenuChildren As New List(Of String)
        Dim _bal As New CLS_RibbonConfiguration
        Dim _RecordInfo As CLS_RibbonConfigurationInfo
        Dim _List As DataTable = _bal.GetSimpleTable()
        Dim _row As Array

        Try

            ' The filter matches the plural "Utilerias" only. The singular tab description
            ' "Utileria" does not match, so the tab alone does not count as present.
            _row = _List.Select("Description = 'Utilerias' and ProgramCode = 'Zalbeno'")

            If _row.Length <= 0 Then

                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    .Descripcion = "Utilerias"
                    .ParentId = 0
                    .Order = 0
                    .ItemType = 0 ' Process
                    .ProgramCode = "Zalbeno"

                End With

                ' The process Id, used as the tab's ParentId.
                _Utilerias = _bal.InsertParent(_RecordInfo)

                _RecordInfo = New CLS_RibbonConfigurationInfo

                With _RecordInfo

                    .Descripcion = "Utileria"
                    .ParentId = _Utilerias
                    .Order = 0
                    .ItemType = 1 ' Tab
                    .ProgramCode = "Zalbeno"

                End With

                ' The tab Id, used as ParentId by "Respaldo", "Bitacora" and "Desbloqueo
                ' Trabajador".
                _Utileria = _bal.InsertParent(_RecordInfo)

                _MenuChildren.Clear()
                _MenuChildren.Add("Respaldo")
                _MenuChildren.Add("Bitacora")
                _MenuChildren.Add("Desbloqueo Trabajador")

                Dim _MenuList As DataTable = _bal.GetOptionMenu()

                For Each _Option As String In _MenuChildren

                    _RecordInfo = New CLS_RibbonConfigurationInfo

                    ' As in the other loops, a name missing from Opcion makes GetValue(0) throw.
                    ' Options after it are not inserted, and the error is shown by the catch
                    ' below.
                    Dim _MenuRow As DataRow = _MenuList.Select(String.Format("Opcion = '{0}'", _Option)).GetValue(0)
                    Dim _MenuOptionId As Int32 = _MenuRow(0)
                    Dim _Descripcion As String = _MenuRow(1)

                    With _RecordInfo

                        .Descripcion = _Descripcion
                        .ItemType = 2 ' Table Option
                        .MenuOptionId = _MenuOptionId
                        .Order = 0
                        .ParentId = _Utileria
                        .ProgramCode = "Zalbeno"

                    End With

                    _bal.InsertChild(_RecordInfo)

                Next
            End If

        Catch ex As Exception
            ' The caption names this method so the message can be traced to the Utilerias seeding
            ' step.
            MessageBox.Show(ex.Message, "VerifyZalbeno_Utileria_Ribbon : ", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

End Class

End Namespace
