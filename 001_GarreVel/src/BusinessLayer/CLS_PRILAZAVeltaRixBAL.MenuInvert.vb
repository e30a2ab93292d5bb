Imports System.Drawing.Imaging
Imports DevExpress.XtraEditors.Filtering.Templates
Imports GarreVel.ComunBusinessLayer.DataAccessLayer
Imports GarreVel.ComunEntities.Entities
Imports GarreVel.CuentasPorPagarBusinessLayer.EntityObjects
Imports NASA.CFDLib.BusinessLayer.CFDI
Imports NASA.CFDLib.EntityObjects
Imports NASA.CFDLib.EntityObjects.eClienteWebService
Imports NASA.CONSOFT.CoreFoundation.CFDLib.BusinessLayer.CFDI
Imports NASA.CONSOFT.CoreFoundation.CFDLib.BusinessLayer.CFDI.Connections
Imports NASA.CONSOFT.CoreFoundation.CFDLib.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.CFDLib.EntityObjects.eCFDFull.CFDI
Imports NASA.CONSOFT.CoreFoundation.ComunProgressBarEntities.Entities
Imports NASA.CONSOFT.CoreFoundation.Estuder.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eBook.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports NASA.CONSOFT.CoreFoundation.eCFDFull.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eCFDFull.EntityObjects.eSAT
Imports NASA.CONSOFT.CoreFoundation.ComunOffice
Imports NASA.CONSOFT.CoreFoundation.eBook
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports NASA.CONSOFT.CoreFoundation.eTaxes.EntityObjects
Imports NASA.CONSOFT.CoreFoundation.eBook.CommonFunctions
Imports NASA.PROCNASA.BusinessLayer
Imports NASA.CONSOFT.CoreFoundation.eCFDFull.EntityObjects.eCFDLegacy.CFDI
Imports NASA.CONSOFT.CoreFoundation.ComunSchemasInvert
Imports tablas = NASA.CONSOFT.CoreFoundation.eBook.EntityObjects.TablasSAT
Imports employee = NASA.CONSOFT.CoreFoundation.eBook.EntityObjects.eEmployee

Namespace BusinessLayer

    Partial Public Class CLS_PRILAZAVeltaRixBAL : Inherits NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.CLS_AssemblyStructure

        ''' <summary>
        ''' Builds the add-on's whole menu tree in the host's menu store, with eight top-level
        ''' modules. Each child gets its parent from the id returned when that parent was created.
        ''' Nesting is therefore set by which variable is passed, not by the order or indentation of
        ''' the lines.
        ''' </summary>
        Public Sub MenuInvert()
            'OBJETO CONTROLADOR DEL MENU                  
            Dim oParamEntity As New CLS_MenuInfo
            ' Query key: program "VeltaRix" at parent 0, the same program code every menu call
            ' below passes as its last argument. Changing the code here alone would no longer
            ' match the entries created below.
            oParamEntity.ProgramCode = "VeltaRix"
            ' Finding any single top-level "VeltaRix" entry is enough to skip the whole build,
            ' because the check looks only at that level and not at submenus or options beneath
            ' it.
            oParamEntity.ParentId = 0

            ' One CLS_MENU instance serves the existence query and every create call that follows,
            ' and each of those calls passes "VeltaRix" as its final argument.
            Dim objMenuBusinessLayer As New CLS_MENU
            ' FindBy may return Nothing or an empty list, and the next line treats both as no menu
            ' yet. The method has no Try block, so if a create call below throws, the items
            ' created before it are not removed here. If they were stored, a later run finds those
            ' top-level entries and exits without finishing the tree.
            Dim lstMenu As List(Of CLS_MenuInfo) = objMenuBusinessLayer.FindBy(oParamEntity)
            ' A menu stored by an earlier install is kept as it is.
            If lstMenu IsNot Nothing AndAlso lstMenu.Count > 0 Then Exit Sub
            ' ReportBook is used only for the BOOK options, whose ids are looked up by name while
            ' the menu is built. The option keeps the number GetId returned at that moment.
            ' ChangeBookId in this class gives fixed identifiers to books with several of these
            ' same names, for example 96 for "Tipo de Incapacidad", so keep the spellings in the
            ' two places alike.
            Dim ReportBook As New CLS_Book
            Dim BookConfigBusinessLayer As New CLS_IntegradorConfigBAL
            Dim BookConfigEntity As CLS_IntegradorConfigInfo = BookConfigBusinessLayer.GetEntityObject("eIntegradorEmployee")
            ' ItemCveModulo is reassigned to each new top-level module from the personnel section
            ' onward. An option added after a reassignment lands under the newer module, so new
            ' entries must sit next to the module they belong to.
            Dim ItemCveModulo As Integer

            ' CreateMenuItem returns the new item's id, which becomes the parent for the options
            ' and sub-items below. A parent of 0 makes a top-level module, matching ParentId = 0
            ' in the query above. An item must be created before anything that hangs off it,
            ' because the child calls need this id.
            Dim MenuItemConfigInvert As Integer = objMenuBusinessLayer.CreateMenuItem(0, "Modulo Parametros Invert XML", "Modulo Parametros Invert XML", "VeltaRix")
            ' Every EXE option passes the executable in m_InvertEXE and an argument string made of
            ' "&USR &PASS" followed by a screen code. Only that trailing code differs between
            ' options, so it is what selects the screen.
            objMenuBusinessLayer.CreateMenuOption(MenuItemConfigInvert, "Verificación Tablas", "Verificación de tablas proyecto", "EXE", $"{m_InvertEXE}", "&USR &PASS PRILAZA_INVERT", Nothing, "", "VeltaRix")
            ' Same executable as the option above. Only the screen code after "&USR &PASS"
            ' changes, AAA here.
            objMenuBusinessLayer.CreateMenuOption(MenuItemConfigInvert, "Configuración General XML", "Configuración General XML", "EXE", $"{m_InvertEXE}", "&USR &PASS AAA", Nothing, "", "VeltaRix")
            ' m_InvertEXE is passed directly here instead of through $"{m_InvertEXE}". For a
            ' String holding text both forms give the same value. If the field is Nothing, the
            ' interpolated form turns it into an empty string, while this form passes Nothing on.
            objMenuBusinessLayer.CreateMenuOption(MenuItemConfigInvert, "Activar Carga Inicial", "Carga Inicial de XML", "EXE", m_InvertEXE, "&USR &PASS AAD", Nothing, "", "VeltaRix")
            ' The parent is still MenuItemConfigInvert, so the first module ends with four direct
            ' options.
            objMenuBusinessLayer.CreateMenuOption(MenuItemConfigInvert, "Limpiar Proyecto", "Elimina Registros de las tablas VeltaRix", "EXE", m_InvertEXE, "&USR &PASS AAC", Nothing, "", "VeltaRix")

            ' This is the second top-level module. Its id must stay in MenuItemImportacionInvert
            ' until its two nested submenus, Confronta and Reportes XML, have been created,
            ' because both use it as their parent.
            Dim MenuItemImportacionInvert As Integer = objMenuBusinessLayer.CreateMenuItem(0, "Modulo Importación Invert XML", "Modulo Importación Invert XML", "VeltaRix")
            ' Three options hang directly off the import module before its submenus are added.
            objMenuBusinessLayer.CreateMenuOption(MenuItemImportacionInvert, "Importación XML", "Importación XML", "EXE", $"{m_InvertEXE}", "&USR &PASS AAB", Nothing, "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemImportacionInvert, "Monitor de Importación XML", "Monitor de Importación XML", "EXE", $"{m_InvertEXE}", "&USR &PASS AAT", Nothing, "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemImportacionInvert, "Importación Acumulados", "Importación Acumulados", "EXE", $"{m_InvertEXE}", "&USR &PASS AAE", Nothing, "", "VeltaRix")

            ' Nested one level inside the import module rather than at top level, because its
            ' parent is MenuItemImportacionInvert, not 0.
            Dim MenuItemConfrontaInvert As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemImportacionInvert, "Confronta Invert XML", "Confronta Invert XML", "VeltaRix")
            ' Confronta holds this single option, so the path runs import module, Confronta,
            ' option, two levels below the top.
            objMenuBusinessLayer.CreateMenuOption(MenuItemConfrontaInvert, "Confronta XML vs Acumulados", "Confronta XML vs Acumulados", "EXE", $"{m_InvertEXE}", "&USR &PASS AAG", Nothing, "", "VeltaRix")

            ' This submenu is a sibling of Confronta because it is passed the same parent
            ' variable.
            Dim MenuItemReportesConfrontaInvert As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemImportacionInvert, "Reportes XML", "Reportes XML", "VeltaRix")
            ' The caption and the description are separate arguments and are stored as given, so
            ' they can differ, as they do here.
            objMenuBusinessLayer.CreateMenuOption(MenuItemReportesConfrontaInvert, "Reporte Concetos XML", "Reporte Concetos Nomina / SAT", "EXE", $"{m_InvertEXE}", "&USR &PASS AAU", Nothing, "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemReportesConfrontaInvert, "Reporte Agrupación SAT", "Reporte Agrupación SAT", "EXE", $"{m_InvertEXE}", "&USR &PASS AAP", Nothing, "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemReportesConfrontaInvert, "Recibos Nomina", "Recibos Nomina", "EXE", $"{m_InvertEXE}", "&USR &PASS AAI", Nothing, "", "VeltaRix")

            'Configuracion VeltaRix Modulo
            Dim MenuItemConfigVeltaRix As Integer = objMenuBusinessLayer.CreateMenuItem(0, "Configuración VeltaRix", "Modulo de configuración VeltaRix", "VeltaRix")
            ' Configuración VeltaRix is the third top-level module. It is the parent of six
            ' submenus created below: Empresa, Generales, Nomina, Reportes, Seguro Social and
            ' Perfiles.
            Dim MenuItemEmpresa As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemConfigVeltaRix, "Empresa", "Empresa", "VeltaRix")
            ' The icon is passed as PNG bytes converted from a project resource. Options that pass
            ' Nothing here are registered without an icon.
            objMenuBusinessLayer.CreateMenuOption(MenuItemEmpresa, "Grupo Empresarial", "Grupo Empresarial", "EXE", $"{m_InvertEXE}", "&USR &PASS 76", CLS_Image.ConvertImageToByteArray(My.Resources.Grupos, ImageFormat.Png), "", "VeltaRix")
            ' Unlike its neighbours, this option passes Nothing for the icon.
            objMenuBusinessLayer.CreateMenuOption(MenuItemEmpresa, "Empresa", "Empresa", "EXE", $"{m_InvertEXE}", "&USR &PASS 56", Nothing, "", "VeltaRix")
            ' Each icon is converted on the spot by its own ConvertImageToByteArray call. Nothing
            ' is cached, so a resource used twice, such as Nomina_Conceptos in the payroll and
            ' settlement reports, is converted twice.
            objMenuBusinessLayer.CreateMenuOption(MenuItemEmpresa, "Registro Patronal", "Registro Patronal", "EXE", $"{m_InvertEXE}", "&USR &PASS 57", CLS_Image.ConvertImageToByteArray(My.Resources.Registro_Patronal, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemEmpresa, "Sucursales", "Sucursales", "EXE", $"{m_InvertEXE}", "&USR &PASS 58", CLS_Image.ConvertImageToByteArray(My.Resources.Sucursal, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemEmpresa, "Centros de Costo", "Centros de Costo", "EXE", $"{m_InvertEXE}", "&USR &PASS 60", CLS_Image.ConvertImageToByteArray(My.Resources.Centro_Costo, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemEmpresa, "Divisiones", "Divisiones", "EXE", $"{m_InvertEXE}", "&USR &PASS 78", CLS_Image.ConvertImageToByteArray(My.Resources.Divisiones, ImageFormat.Png), "", "VeltaRix")
            ' Numeric codes such as 53 travel as text inside the argument string, the same as the
            ' letter codes. This method does not parse them.
            objMenuBusinessLayer.CreateMenuOption(MenuItemEmpresa, "Tipos de Integracion", "Tipos de Integracion", "EXE", $"{m_InvertEXE}", "&USR &PASS 53", CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Integracion, ImageFormat.Png), "", "VeltaRix")
            '---->submenu Departamentos
            Dim MenuItemDepartamentos = objMenuBusinessLayer.CreateMenuItem(MenuItemEmpresa, "Departamentos", "Departamentos", "VeltaRix")
            ' MenuItemDepartamentos is declared without a type, so under type inference it takes
            ' whatever type CreateMenuItem returns, the same value the typed ids hold.
            objMenuBusinessLayer.CreateMenuOption(MenuItemDepartamentos, "Categorias", "Categorias", "EXE", $"{m_InvertEXE}", "&USR &PASS 88", Nothing, "", "VeltaRix")
            ' The caption "Departamentos" names both the submenu and one option inside it. They
            ' are distinct entries with different parents.
            objMenuBusinessLayer.CreateMenuOption(MenuItemDepartamentos, "Departamentos", "Departamentos", "EXE", $"{m_InvertEXE}", "&USR &PASS 61", CLS_Image.ConvertImageToByteArray(My.Resources.Departamentos, ImageFormat.Png), "", "VeltaRix")
            '----<submenú puestos
            Dim MenuItemPuestos = objMenuBusinessLayer.CreateMenuItem(MenuItemEmpresa, "Puestos", "Puestos", "VeltaRix")
            ' Like Departamentos, the Puestos id is inferred. Its three options are attached
            ' before the code returns to Empresa.
            objMenuBusinessLayer.CreateMenuOption(MenuItemPuestos, "Puestos Unicos", "Puestos Unicos", "EXE", $"{m_InvertEXE}", "&USR &PASS 89", CLS_Image.ConvertImageToByteArray(My.Resources.Puestos, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemPuestos, "Catalogo Puestos", "Catalogo Puestos", "EXE", $"{m_InvertEXE}", "&USR &PASS 62", Nothing, "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemPuestos, "Grupo Puestos", "Grupo Puestos", "EXE", $"{m_InvertEXE}", "&USR &PASS 87", Nothing, "", "VeltaRix")

            ' These options follow the Puestos submenu in the code but belong to Empresa, because
            ' the parent argument, not position, decides placement.
            objMenuBusinessLayer.CreateMenuOption(MenuItemEmpresa, "Frecuencias de Pago", "Frecuencias de Pago", "EXE", $"{m_InvertEXE}", "&USR &PASS 52", CLS_Image.ConvertImageToByteArray(My.Resources.Frecuencia_Pago, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemEmpresa, "Conf. Datos Extras", "Conf. Datos Extras", "EXE", $"{m_InvertEXE}", "&USR &PASS 13", CLS_Image.ConvertImageToByteArray(My.Resources.Datos_Extras, ImageFormat.Png), "", "VeltaRix")
            ' With this line, Empresa holds ten direct options plus the Departamentos and Puestos
            ' submenus.
            objMenuBusinessLayer.CreateMenuOption(MenuItemEmpresa, "Parametros", "Parametros", "EXE", $"{m_InvertEXE}", "&USR &PASS 59", CLS_Image.ConvertImageToByteArray(My.Resources.Parametros, ImageFormat.Png), "", "VeltaRix")

            ' Generales is the second submenu of Configuración VeltaRix. It mixes EXE screens and
            ' BOOK catalogs, and each returned option id is kept in its own Opc variable.
            Dim MenuItemGenerales As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemConfigVeltaRix, "Generales", "Generales", "VeltaRix")
            ' EXE options take nine arguments and BOOK options take eight. The book id takes the
            ' place of both the executable and the argument string, so the icon is seventh in the
            ' EXE form and sixth in the BOOK form.
            Dim OpcEntidadFed As Integer = objMenuBusinessLayer.CreateMenuOption(MenuItemGenerales, "Entidad Federativa", "Entidad Federativa", "EXE", $"{m_InvertEXE}", "&USR &PASS 72", CLS_Image.ConvertImageToByteArray(My.Resources.Entidad_Federativa, ImageFormat.Png), "", "VeltaRix")
            ' BOOK options use a shorter argument list. The catalog book id, resolved by its
            ' literal name through ReportBook.GetId, replaces the executable path and argument string.
            ' Renaming the book means changing this string as well.
            Dim OpcTipoIncap As Integer = objMenuBusinessLayer.CreateMenuOption(MenuItemGenerales, "Tipos de Incapacidad", "Tipos de Incapacidad", "BOOK", ReportBook.GetId("Tipo de Incapacidad"), CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Incapacidad, ImageFormat.Png), "", "VeltaRix")
            ' The lookup uses the singular book name "Tipo de Movimiento", while the caption reads
            ' "Tipos de Movimientos". ChangeBookId gives that same name the id 83.
            Dim OpcTipoMov As Integer = objMenuBusinessLayer.CreateMenuOption(MenuItemGenerales, "Tipos de Movimientos", "Tipos de Movimientos", "BOOK", ReportBook.GetId("Tipo de Movimiento"), CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Movimientos, ImageFormat.Png), "", "VeltaRix")
            Dim OpcTipoAusent As Integer = objMenuBusinessLayer.CreateMenuOption(MenuItemGenerales, "Tipo de Ausentismos", "Tipo de Ausentismos", "EXE", $"{m_InvertEXE}", "&USR &PASS 66", CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Ausentismos, ImageFormat.Png), "", "VeltaRix")
            Dim OpcTipoBaja As Integer = objMenuBusinessLayer.CreateMenuOption(MenuItemGenerales, "Tipo de Bajas", "Tipo de Bajas", "EXE", $"{m_InvertEXE}", "&USR &PASS 68", CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Baja, ImageFormat.Png), "", "VeltaRix")
            Dim OpcCambioPuesto As Integer = objMenuBusinessLayer.CreateMenuOption(MenuItemGenerales, "Causa Cambio Puesto", "Causa Cambio Puesto", "EXE", $"{m_InvertEXE}", "&USR &PASS 67", CLS_Image.ConvertImageToByteArray(My.Resources.Cambio_Puesto, ImageFormat.Png), "", "VeltaRix")
            Dim OpcClasificacionBaja As Integer = objMenuBusinessLayer.CreateMenuOption(MenuItemGenerales, "Clasificacion Baja", "Clasificacion Baja", "EXE", $"{m_InvertEXE}", "&USR &PASS 69", CLS_Image.ConvertImageToByteArray(My.Resources.Clasificacion_Baja, ImageFormat.Png), "", "VeltaRix")
            ' Generales ends with eight options: two BOOK catalogs and six EXE screens.
            Dim OpcBancos As Integer = objMenuBusinessLayer.CreateMenuOption(MenuItemGenerales, "Bancos", "Bancos", "EXE", $"{m_InvertEXE}", "&USR &PASS 70", CLS_Image.ConvertImageToByteArray(My.Resources.Bancos, ImageFormat.Png), "", "VeltaRix")

            'nomina
            Dim MenuItemNomina As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemConfigVeltaRix, "Nomina", "Nomina", "VeltaRix")
            ' Same BOOK form as the Generales catalogs. Both tax tables are looked up by name
            ' while the menu is being built.
            Dim OpcTablasArt113y115 As Integer = objMenuBusinessLayer.CreateMenuOption(MenuItemNomina, "Tablas Art 113 y 115", "Tablas Art 113 y 115", "BOOK", ReportBook.GetId("Tablas Art. 113 y 115"), Nothing, "", "VeltaRix")
            ' The lookup string "Tabla Art. 114" is singular and keeps the period, unlike the
            ' caption "Tablas Art 114". ChangeBookId uses the same lookup spelling with id 64.
            ' Both tax-table options pass Nothing as the icon.
            Dim OpcTablaArt114 As Integer = objMenuBusinessLayer.CreateMenuOption(MenuItemNomina, "Tablas Art 114", "Tablas Art 114", "BOOK", ReportBook.GetId("Tabla Art. 114"), Nothing, "", "VeltaRix")
            ' The concept catalog opens as an EXE screen, not through GetId, even though
            ' ChangeBookId also maps a "Conceptos" book to 49.
            Dim OpcCatalogConceptos As Integer = objMenuBusinessLayer.CreateMenuOption(MenuItemNomina, "Catálogo Conceptos", "Catálogo Conceptos", "EXE", $"{m_InvertEXE}", "&USR &PASS 51", CLS_Image.ConvertImageToByteArray(My.Resources.Catalogo_Conceptos, ImageFormat.Png), "", "VeltaRix")
            'submenu informativas dem
            Dim MenuItemDem As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemNomina, "Informativas DEM", "Informativas DEM", "VeltaRix")
            ' Informativas DEM hangs off Nomina, so these options sit three levels down:
            ' Configuración VeltaRix, Nomina, Informativas DEM.
            objMenuBusinessLayer.CreateMenuOption(MenuItemDem, "Secciones", "Secciones", "EXE", $"{m_InvertEXE}", "&USR &PASS 92", CLS_Image.ConvertImageToByteArray(My.Resources.Secciones_DEM, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemDem, "Conf. Declaracion", "Conf. Declaracion", "EXE", $"{m_InvertEXE}", "&USR &PASS 93", CLS_Image.ConvertImageToByteArray(My.Resources.Conf_Declaracion, ImageFormat.Png), "", "VeltaRix")

            'reportes
            Dim MenuItemReportes As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemConfigVeltaRix, "Reportes", "Reportes", "VeltaRix")
            ' This Reportes submenu holds a single option. Five other submenus below reuse the
            ' caption "Reportes", and each is a separate entry because it has a different parent.
            objMenuBusinessLayer.CreateMenuOption(MenuItemReportes, "Catálogos Generales", "Catálogo Generales", "EXE", $"{m_InvertEXE}", "&USR &PASS 9F", CLS_Image.ConvertImageToByteArray(My.Resources.Catalogo_Generales, ImageFormat.Png), "", "VeltaRix")
            'submenu seguro social
            Dim MenuItemSeguroSocial As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemConfigVeltaRix, "Seguro Social", "Seguro Social", "VeltaRix")
            ' These book names are passed in lower case, unlike the other book lookups. Keep them
            ' in step with the names GetId resolves.
            objMenuBusinessLayer.CreateMenuOption(MenuItemSeguroSocial, "Salarios Minimos", "Salarios Minimos", "BOOK", ReportBook.GetId("historial de minimos"), CLS_Image.ConvertImageToByteArray(My.Resources.Salarios_Minimos, ImageFormat.Png), "", "VeltaRix")
            '-----<factores cuotas imss
            Dim MenuItemFactoresIMSS As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemSeguroSocial, "Factores Cuotas IMSS", "Factores Cuotas IMSS", "VeltaRix")
            ' "cuotas imss" is passed in lower case, exactly as ChangeBookId names it when it
            ' assigns id 14.
            objMenuBusinessLayer.CreateMenuOption(MenuItemFactoresIMSS, "Porcentajes de Pagos", "Porcentajes de Pagos", "BOOK", ReportBook.GetId("cuotas imss"), CLS_Image.ConvertImageToByteArray(My.Resources.Porcentaje_Pagos, ImageFormat.Png), "", "VeltaRix")
            ' "INPC y Recargos" is capitalised and is not among the names ChangeBookId assigns, so
            ' this lookup depends on GetId finding a book stored under exactly that text.
            objMenuBusinessLayer.CreateMenuOption(MenuItemFactoresIMSS, "INPC y Recargos", "INPC y Recargos", "BOOK", ReportBook.GetId("INPC y Recargos"), CLS_Image.ConvertImageToByteArray(My.Resources.INPC_Recargos, ImageFormat.Png), "", "VeltaRix")
            '-----<<uma>
            Dim MenuItemUMA As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemSeguroSocial, "UMA", "UMA", "VeltaRix")
            ' UMA is the second child of Seguro Social, beside Factores Cuotas IMSS, and holds
            ' only this EXE option.
            objMenuBusinessLayer.CreateMenuOption(MenuItemUMA, "Registro del UMA", "Registro del UMA", "EXE", $"{m_InvertEXE}", "&USR &PASS 84", CLS_Image.ConvertImageToByteArray(My.Resources.UMA, ImageFormat.Png), "", "VeltaRix")

            'submenu perfiles
            Dim MenuItemPerfiles As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemConfigVeltaRix, "Perfiles", "Perfiles", "VeltaRix")
            ' Perfiles is the last of the six submenus of Configuración VeltaRix. Its two options
            ' share only their parent.
            objMenuBusinessLayer.CreateMenuOption(MenuItemPerfiles, "Configurar", "Configurar", "EXE", $"{m_InvertEXE}", "&USR &PASS 63", CLS_Image.ConvertImageToByteArray(My.Resources.Perfil_Configura, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemPerfiles, "Asignar", "Asignar", "EXE", $"{m_InvertEXE}", "&USR &PASS 64", CLS_Image.ConvertImageToByteArray(My.Resources.Perfil_Asigna, ImageFormat.Png), "", "VeltaRix")

            '---FIN CONFIG INVERT 

            '-----------ABC TRABAJADORES INVERT
            ItemCveModulo = objMenuBusinessLayer.CreateMenuItem(0, "Modulo Admon. de Personal Invert", "Modulo Admon. de Personal Invert", "VeltaRix")
            ' From here on, ItemCveModulo holds the personnel module's id. The argument ends with
            ' a space after the code, and argument strings are stored as written, so copy them
            ' exactly when adding a similar option.
            objMenuBusinessLayer.CreateMenuOption(ItemCveModulo, "ABC Trabajadores", "ABC Trabajadores", "EXE", $"{m_InvertEXE}", "&USR &PASS ABC ", CLS_Image.ConvertImageToByteArray(My.Resources.ABC_Trabajadores, ImageFormat.Png), "", "VeltaRix")

            'Reportes
            Dim ItemCveReportesInvert As Integer = objMenuBusinessLayer.CreateMenuItem(ItemCveModulo, "Reportes", "Reportes", "VeltaRix")
            ' Both reports sit under the ItemCveReportesInvert submenu, not directly under the
            ' personnel module.
            objMenuBusinessLayer.CreateMenuOption(ItemCveReportesInvert, "Datos C. Infonavit", "Datos C. Infonavit", "EXE", $"{m_InvertEXE}", "&USR &PASS 10", CLS_Image.ConvertImageToByteArray(My.Resources.Datos_Infonavit, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(ItemCveReportesInvert, "Movimientos Grales.", "Movimientos Grales.", "EXE", $"{m_InvertEXE}", "&USR &PASS 20", CLS_Image.ConvertImageToByteArray(My.Resources.Movimientos_Grales, ImageFormat.Png), "", "VeltaRix")

            'modulo recursos humanos
            ItemCveModulo = objMenuBusinessLayer.CreateMenuItem(0, "Modulo Recursos Humanos Invert", "Modulo Recursos Humanos Invert", "VeltaRix")
            ' ItemCveModulo has just been overwritten with the human resources module, so no
            ' variable holds the personnel module's id any more. Anything that must hang under
            ' personnel has to be created before that reassignment.
            Dim MenuItemReporteRH As Integer = objMenuBusinessLayer.CreateMenuItem(ItemCveModulo, "Reportes", "Reportes", "VeltaRix")
            ' Five reports go under this submenu. Aniversarios and Datos Generales pass Nothing
            ' and get no icon.
            objMenuBusinessLayer.CreateMenuOption(MenuItemReporteRH, "Relación Empleados", "Relación Empleado", "EXE", $"{m_InvertEXE}", "&USR &PASS 40", CLS_Image.ConvertImageToByteArray(My.Resources.Relacion_Empleados, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemReporteRH, "Aniversarios", "Aniversarios", "EXE", $"{m_InvertEXE}", "&USR &PASS 50", Nothing, "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemReporteRH, "Datos Generales", "Datos Generales", "EXE", $"{m_InvertEXE}", "&USR &PASS NR16", Nothing, "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemReporteRH, "Material Resguardado", "Material Resguardado", "EXE", $"{m_InvertEXE}", "&USR &PASS 17A", CLS_Image.ConvertImageToByteArray(My.Resources.Material_Resguardo, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemReporteRH, "Hist. de Promociones", "Hist. de Promocioneso", "EXE", $"{m_InvertEXE}", "&USR &PASS 60HI ", CLS_Image.ConvertImageToByteArray(My.Resources.Historial_Promociones, ImageFormat.Png), "", "VeltaRix")

            'submenu contratos
            Dim MenuItemContratos As Integer = objMenuBusinessLayer.CreateMenuItem(ItemCveModulo, "Contratos", "Contratos", "VeltaRix")
            ' Contratos is the second submenu of the human resources module, built from the same
            ' ItemCveModulo value as the Reportes submenu above.
            objMenuBusinessLayer.CreateMenuOption(MenuItemContratos, "Tipos de Documentos", "Tipos de Documentos", "EXE", $"{m_InvertEXE}", "&USR &PASS 54 ", CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Documentos, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemContratos, "Documentos Varios", "Documentos Varios", "EXE", $"{m_InvertEXE}", "&USR &PASS 55 ", CLS_Image.ConvertImageToByteArray(My.Resources.Documentos_Varios, ImageFormat.Png), "", "VeltaRix")

            'modulo nomina invert
            ItemCveModulo = objMenuBusinessLayer.CreateMenuItem(0, "Nómina Invert", "Nómina Invert", "VeltaRix")

            'submenu calculo de nomina
            Dim MenuItemCalculoNomina As Integer = objMenuBusinessLayer.CreateMenuItem(ItemCveModulo, "Cálculo de Nómina", "Cálculo de Nómina", "VeltaRix")
            ' This Reportes submenu nests inside Cálculo de Nómina, which has no options of its
            ' own, giving the path Nómina Invert, Cálculo de Nómina, Reportes.
            Dim MenuReportesNomina As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemCalculoNomina, "Reportes", "Reportes", "VeltaRix")
            ' The five payroll reports all pass codes ending in a space, such as "873 " and "86B
            ' ", while "874" further down has none.
            objMenuBusinessLayer.CreateMenuOption(MenuReportesNomina, "Detalle de Nómina", "Detalle de Nómina", "EXE", $"{m_InvertEXE}", "&USR &PASS 873 ", Nothing, "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuReportesNomina, "Recibos", "Recibos", "EXE", $"{m_InvertEXE}", "&USR &PASS 86B ", CLS_Image.ConvertImageToByteArray(My.Resources.Recibos, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuReportesNomina, "Amarre de Nómina", "Amarre de Nómina", "EXE", $"{m_InvertEXE}", "&USR &PASS 16 ", CLS_Image.ConvertImageToByteArray(My.Resources.Amarre_Nomina, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuReportesNomina, "Netos a Pagar", "Netos a Pagar", "EXE", $"{m_InvertEXE}", "&USR &PASS 05 ", Nothing, "", "VeltaRix")
            ' Nomina_Conceptos is converted here and again for the settlement report below,
            ' producing two separate byte arrays.
            objMenuBusinessLayer.CreateMenuOption(MenuReportesNomina, "Nómina por Concepto", "Nómina por Concepto", "EXE", $"{m_InvertEXE}", "&USR &PASS 09 ", CLS_Image.ConvertImageToByteArray(My.Resources.Nomina_Conceptos, ImageFormat.Png), "", "VeltaRix")

            'submenu acumulados nomina
            Dim MenuItemAcumuladosNomina As Integer = objMenuBusinessLayer.CreateMenuItem(ItemCveModulo, "Acumulados nómina", "Acumulados nómina", "VeltaRix")
            ' Acumulados nómina is a second submenu of Nómina Invert. It has this single direct
            ' option plus the nested Reportes submenu created next.
            objMenuBusinessLayer.CreateMenuOption(MenuItemAcumuladosNomina, "Consulta Acumulados", "Consulta Acumulados", "EXE", $"{m_InvertEXE}", "&USR &PASS AAH ", Nothing, "", "VeltaRix")
            'submenu reportes acumulados 
            Dim MenuItemReportesAcumulados As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemAcumuladosNomina, "Reportes", "Reportes", "VeltaRix")
            ' This Reportes hangs off MenuItemAcumuladosNomina, so it is separate from the Cálculo
            ' de Nómina reports even though both share the caption.
            objMenuBusinessLayer.CreateMenuOption(MenuItemReportesAcumulados, "Acum. por Concepto", "Acum. por Concepto", "EXE", $"{m_InvertEXE}", "&USR &PASS 89AC ", CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_Concepto, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemReportesAcumulados, "Acumulado Fiscal", "Acumulado Fiscal", "EXE", $"{m_InvertEXE}", "&USR &PASS 90 ", CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_Fiscal, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemReportesAcumulados, "Acum. x Trabajador", "Acum. x Trabajador", "EXE", $"{m_InvertEXE}", "&USR &PASS 97 ", CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_Trabajador, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemReportesAcumulados, "Acum. General", "Acum. General", "EXE", $"{m_InvertEXE}", "&USR &PASS 98 ", CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_General, ImageFormat.Png), "", "VeltaRix")

            'submenu finiquitos
            Dim MenuItemFiniquitos As Integer = objMenuBusinessLayer.CreateMenuItem(ItemCveModulo, "Finiquitos", "Finiquitos", "VeltaRix")
            'submenu catalogo finiquitos
            Dim MenuItemCatFiniquitos As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemFiniquitos, "Catalogo Finiquitos", "Catalogo Finiquitos", "VeltaRix")
            ' Finiquitos has no direct options. Everything under it sits in one of four submenus:
            ' Catalogo Finiquitos, Procesos Finiquitos, Consulta Histórico and Reportes.
            ' ChangeBookId gives "Tipos de Finiquitos" id 199 and "Causas de separación" id 200,
            ' but these two options are EXE screens and do not use those ids.
            objMenuBusinessLayer.CreateMenuOption(MenuItemCatFiniquitos, "Tipos de Finiquito", "Tipos de Finiquito", "EXE", $"{m_InvertEXE}", "&USR &PASS 00 ", CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Finiquitos, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemCatFiniquitos, "Causas Separacion", "Causas Separacion", "EXE", $"{m_InvertEXE}", "&USR &PASS 01 ", CLS_Image.ConvertImageToByteArray(My.Resources.Causas_Finiquitos, ImageFormat.Png), "", "VeltaRix")
            'submenu procesos finiquitos
            Dim MenuItemProcFINiquitos As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemFiniquitos, "Procesos Finiquitos", "Procesos Finiquitos", "VeltaRix")
            ' "02" has no trailing space, unlike its siblings "04 " and "65 ".
            objMenuBusinessLayer.CreateMenuOption(MenuItemProcFINiquitos, "Cálculo de Finiquito", "Cálculo de Finiquito", "EXE", $"{m_InvertEXE}", "&USR &PASS 02", CLS_Image.ConvertImageToByteArray(My.Resources.Calculo_Finiquito, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemProcFINiquitos, "Cierre de Finiquito", "Cierre de Finiquito", "EXE", $"{m_InvertEXE}", "&USR &PASS 04 ", CLS_Image.ConvertImageToByteArray(My.Resources.Cierre_Finiquito, ImageFormat.Png), "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemProcFINiquitos, "Finiquitos Masivos", "Finiquitos Masivos", "EXE", $"{m_InvertEXE}", "&USR &PASS 65 ", Nothing, "", "VeltaRix")
            'submenu consulta historico
            Dim MenuItemConsultaHist As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemFiniquitos, "Consulta Histórico", "Consulta Histórico", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemConsultaHist, "Consulta Finiquito", "Consulta Finiquito", "EXE", $"{m_InvertEXE}", "&USR &PASS 03 ", CLS_Image.ConvertImageToByteArray(My.Resources.Consulta_Finiquito, ImageFormat.Png), "", "VeltaRix")
            'reportes
            Dim MenuRepFiniquitos As Integer = objMenuBusinessLayer.CreateMenuItem(MenuItemFiniquitos, "Reportes", "Reportes", "VeltaRix")
            ' This is the fourth and last submenu of Finiquitos, and the third submenu captioned
            ' Reportes inside the Nómina Invert tree.
            objMenuBusinessLayer.CreateMenuOption(MenuRepFiniquitos, "Netos Finiquitos", "Netos Finiquitos", "EXE", $"{m_InvertEXE}", "&USR &PASS 05A ", Nothing, "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuRepFiniquitos, "Nómina Finiquitos", "Nómina Finiquitos", "EXE", $"{m_InvertEXE}", "&USR &PASS 874", CLS_Image.ConvertImageToByteArray(My.Resources.Nomina_Finiquitos, ImageFormat.Png), "", "VeltaRix")
            ' This is the last option inside Finiquitos. The next call passes ItemCveModulo
            ' directly, so NomiExcel becomes an option of the Nómina Invert module itself, beside
            ' its submenus.
            objMenuBusinessLayer.CreateMenuOption(MenuRepFiniquitos, "Nómina por Conceptos", "Nómina por Conceptos", "EXE", $"{m_InvertEXE}", "&USR &PASS 9Z", CLS_Image.ConvertImageToByteArray(My.Resources.Nomina_Conceptos, ImageFormat.Png), "", "VeltaRix")
            'menu nominaExcel
            objMenuBusinessLayer.CreateMenuOption(ItemCveModulo, "NomiExcel", "NomiExcel", "EXE", $"{m_InvertEXE}", "&USR &PASS 9W ", Nothing, "", "VeltaRix")

            'fiscales
            Dim MenuFiscales As Integer = objMenuBusinessLayer.CreateMenuItem(ItemCveModulo, "Fiscales", "Fiscales", "VeltaRix")
            ' Fiscales gets the same parent as NomiExcel, because ItemCveModulo still holds the
            ' Nómina Invert id at this point.
            objMenuBusinessLayer.CreateMenuOption(MenuFiscales, "Sincronizar UUID", "Sincronizar UUID", "EXE", $"{m_InvertEXE}", "&USR &PASS 995 ", Nothing, "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuFiscales, "Resumen Anual", "Resumen Anual", "EXE", $"{m_InvertEXE}", "&USR &PASS 997 ", Nothing, "", "VeltaRix")

            'Modulo Visor SAT
            Dim MenuVisorSAT As Integer = objMenuBusinessLayer.CreateMenuItem(0, "Modulo Visor SAT", "Modulo Visor SAT", "VeltaRix")

            'aplicaciones Visor SAT

            Dim MenuAplicacionesSAT As Integer = objMenuBusinessLayer.CreateMenuItem(MenuVisorSAT, "Aplicaciones Visor SAT", "Aplicaciones Visor SAT", "VeltaRix")
            ' The Visor SAT module keeps its id in MenuVisorSAT, not in ItemCveModulo, so
            ' ItemCveModulo keeps the Nómina Invert id until the utilities module replaces it.
            ' These options pass m_InvertEXE without interpolation, like two options in the first
            ' module.
            objMenuBusinessLayer.CreateMenuOption(MenuAplicacionesSAT, "Carga Excel Visor SAT", "Carga Excel Visor SAT", "EXE", m_InvertEXE, "&USR &PASS AAJ", Nothing, "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuAplicacionesSAT, "Calcular Visor SAT", "Calcular Total Nomina", "EXE", m_InvertEXE, "&USR &PASS AAK", Nothing, "", "VeltaRix")

            'Reportes
            Dim MenuReportesSAT As Integer = objMenuBusinessLayer.CreateMenuItem(MenuVisorSAT, "Reportes Visor SAT", "Reportes Visor SAT", "VeltaRix")
            ' Visor SAT has three submenus, for applications, reports and text, and all three hang
            ' off MenuVisorSAT.
            objMenuBusinessLayer.CreateMenuOption(MenuReportesSAT, "Reporte General Visor SAT", "Reporte de conciliacion de total", "EXE", m_InvertEXE, "&USR &PASS AAL", Nothing, "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuReportesSAT, "Reporte Anual SAT", "Calculo Total anual", "EXE", m_InvertEXE, "&USR &PASS AAM", Nothing, "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuReportesSAT, "Reporte Mensual SAT", "Calcular Total mensual", "EXE", m_InvertEXE, "&USR &PASS AAN", Nothing, "", "VeltaRix")

            'Texto Visor SAT
            Dim MenuTextoSAT As Integer = objMenuBusinessLayer.CreateMenuItem(MenuVisorSAT, "Texto Visor SAT", "Texto Visor SAT", "VeltaRix")
            ' The two-letter codes after "AA" here, O and Q, continue the set used by the XML
            ' modules. Across this method, each of the 18 AA-prefixed codes appears exactly once.
            objMenuBusinessLayer.CreateMenuOption(MenuTextoSAT, "Rrp. Inconsistencias Cat. SAT", "XML TIMBRADOS INCORRECTOS VS SAT", "EXE", m_InvertEXE, "&USR &PASS AAO", Nothing, "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuTextoSAT, "Rep. Subsidio al Empleo", "Rep. Subsidio al Empleo", "EXE", m_InvertEXE, "&USR &PASS AAQ", Nothing, "", "VeltaRix")


            '------------------------------UTILERIAS INVERT--------------------------
            ItemCveModulo = objMenuBusinessLayer.CreateMenuItem(0, "Modulo Utilerias Invert", "Modulo Utilerias Invert", "VeltaRix")
            ' ItemCveModulo now holds the utilities module's id. Its three submenus, Empleados,
            ' Respaldos and Generales, all take that value. This Generales shares the caption of
            ' the configuration submenu but has a different parent.
            Dim MenuItemEmpleadosUtil As Integer = objMenuBusinessLayer.CreateMenuItem(ItemCveModulo, "Empleados", "Empleados", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemEmpleadosUtil, "Borrado Fisico", "Borrado Fisico", "EXE", $"{m_InvertEXE}", "&USR &PASS P20 ", Nothing, "", "VeltaRix")

            Dim MenuItemRespaldosUtil As Integer = objMenuBusinessLayer.CreateMenuItem(ItemCveModulo, "Respaldos", "Respaldos", "VeltaRix")
            ' Respaldos holds two options, and both argument strings end with a space after the
            ' code.
            objMenuBusinessLayer.CreateMenuOption(MenuItemRespaldosUtil, "Respaldo", "Respaldo", "EXE", $"{m_InvertEXE}", "&USR &PASS 30R ", Nothing, "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemRespaldosUtil, "Bitacora", "Bitacora", "EXE", $"{m_InvertEXE}", "&USR &PASS 20B ", Nothing, "", "VeltaRix")

            Dim MenuItemGeneralUtil As Integer = objMenuBusinessLayer.CreateMenuItem(ItemCveModulo, "Generales", "Generales", "VeltaRix")
            ' The utilities Generales submenu holds three options, and "PRO01 " and "P21 " keep
            ' their trailing spaces.
            objMenuBusinessLayer.CreateMenuOption(MenuItemGeneralUtil, "Menú Opciones", "Menú Opciones", "EXE", $"{m_InvertEXE}", "&USR &PASS PRO01 ", Nothing, "", "VeltaRix")
            objMenuBusinessLayer.CreateMenuOption(MenuItemGeneralUtil, "Desbloquear Usuario", "Desbloquear Usuario", "EXE", $"{m_InvertEXE}", "&USR &PASS P21 ", Nothing, "", "VeltaRix")
            ' This is the last entry of the tree, and the method ends after it. A new module
            ' belongs after this point and must first be created with parent 0 so that its options
            ' have an id to hang from.
            objMenuBusinessLayer.CreateMenuOption(MenuItemGeneralUtil, "Bitacora Operacion", "Operacion Bitacora", "EXE", $"{m_InvertEXE}", "&USR &PASS 83 ", Nothing, "", "VeltaRix")

            'FIN DE MENU UTILERIAS

        End Sub

    End Class

End Namespace
