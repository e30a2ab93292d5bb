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
            Dim o As New CLS_MenuInfo
            ' Query key: program "VeltaRix" at parent 0, the same program code every menu call
            ' below passes as its last argument. Changing the code here alone would no longer
            ' match the entries created below.
            o.ProgramCode = "VeltaRix"
            o.ParentId = 0

            Dim p As New CLS_MENU
            Dim s As List(Of CLS_MenuInfo) = p.FindBy(o)
            ' A menu stored by an earlier install is kept as it is.
            If s IsNot Nothing AndAlso s.Count > 0 Then Exit Sub
            Dim x As New CLS_ReportBAL
            Dim bok As New CLS_Book
            Dim subBok As New CLS_SubSet
            Dim config As New CLS_IntegradorConfigBAL
            Dim infEmpl As CLS_IntegradorConfigInfo = config.GetEntityObject("eIntegradorEmployee")
            ' ItemCveModulo is reassigned to each new top-level module from the personnel section
            ' onward. An option added after a reassignment lands under the newer module, so new
            ' entries must sit next to the module they belong to.
            Dim ItemCveModulo As Integer

            ' CreateMenuItem returns the new item's id, which becomes the parent for the options
            ' and sub-items below. A parent of 0 makes a top-level module, matching ParentId = 0
            ' in the query above. An item must be created before anything that hangs off it,
            ' because the child calls need this id.
            Dim MenuItemConfigInvert As Integer = p.CreateMenuItem(0, "Modulo Parametros Invert XML", "Modulo Parametros Invert XML", "VeltaRix")
            ' Every EXE option passes the executable in m_InvertEXE and an argument string made of
            ' "&USR &PASS" followed by a screen code. Only that trailing code differs between
            ' options, so it is what selects the screen.
            p.CreateMenuOption(MenuItemConfigInvert, "Verificación Tablas", "Verificación de tablas proyecto", "EXE", $"{m_InvertEXE}", "&USR &PASS PRILAZA_INVERT", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuItemConfigInvert, "Configuración General XML", "Configuración General XML", "EXE", $"{m_InvertEXE}", "&USR &PASS AAA", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuItemConfigInvert, "Activar Carga Inicial", "Carga Inicial de XML", "EXE", m_InvertEXE, "&USR &PASS AAD", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuItemConfigInvert, "Limpiar Proyecto", "Elimina Registros de las tablas VeltaRix", "EXE", m_InvertEXE, "&USR &PASS AAC", Nothing, "", "VeltaRix")

            Dim MenuItemImportacionInvert As Integer = p.CreateMenuItem(0, "Modulo Importación Invert XML", "Modulo Importación Invert XML", "VeltaRix")
            p.CreateMenuOption(MenuItemImportacionInvert, "Importación XML", "Importación XML", "EXE", $"{m_InvertEXE}", "&USR &PASS AAB", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuItemImportacionInvert, "Monitor de Importación XML", "Monitor de Importación XML", "EXE", $"{m_InvertEXE}", "&USR &PASS AAT", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuItemImportacionInvert, "Importación Acumulados", "Importación Acumulados", "EXE", $"{m_InvertEXE}", "&USR &PASS AAE", Nothing, "", "VeltaRix")

            ' Nested one level inside the import module rather than at top level, because its
            ' parent is MenuItemImportacionInvert, not 0.
            Dim MenuItemConfrontaInvert As Integer = p.CreateMenuItem(MenuItemImportacionInvert, "Confronta Invert XML", "Confronta Invert XML", "VeltaRix")
            p.CreateMenuOption(MenuItemConfrontaInvert, "Confronta XML vs Acumulados", "Confronta XML vs Acumulados", "EXE", $"{m_InvertEXE}", "&USR &PASS AAG", Nothing, "", "VeltaRix")

            Dim MenuItemReportesConfrontaInvert As Integer = p.CreateMenuItem(MenuItemImportacionInvert, "Reportes XML", "Reportes XML", "VeltaRix")
            p.CreateMenuOption(MenuItemReportesConfrontaInvert, "Reporte Concetos XML", "Reporte Concetos Nomina / SAT", "EXE", $"{m_InvertEXE}", "&USR &PASS AAU", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuItemReportesConfrontaInvert, "Reporte Agrupación SAT", "Reporte Agrupación SAT", "EXE", $"{m_InvertEXE}", "&USR &PASS AAP", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuItemReportesConfrontaInvert, "Recibos Nomina", "Recibos Nomina", "EXE", $"{m_InvertEXE}", "&USR &PASS AAI", Nothing, "", "VeltaRix")

            'Configuracion VeltaRix Modulo
            Dim MenuItemConfigVeltaRix As Integer = p.CreateMenuItem(0, "Configuración VeltaRix", "Modulo de configuración VeltaRix", "VeltaRix")
            Dim MenuItemEmpresa As Integer = p.CreateMenuItem(MenuItemConfigVeltaRix, "Empresa", "Empresa", "VeltaRix")
            ' The icon is passed as PNG bytes converted from a project resource. Options that pass
            ' Nothing here are registered without an icon.
            p.CreateMenuOption(MenuItemEmpresa, "Grupo Empresarial", "Grupo Empresarial", "EXE", $"{m_InvertEXE}", "&USR &PASS 76", CLS_Image.ConvertImageToByteArray(My.Resources.Grupos, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemEmpresa, "Empresa", "Empresa", "EXE", $"{m_InvertEXE}", "&USR &PASS 56", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuItemEmpresa, "Registro Patronal", "Registro Patronal", "EXE", $"{m_InvertEXE}", "&USR &PASS 57", CLS_Image.ConvertImageToByteArray(My.Resources.Registro_Patronal, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemEmpresa, "Sucursales", "Sucursales", "EXE", $"{m_InvertEXE}", "&USR &PASS 58", CLS_Image.ConvertImageToByteArray(My.Resources.Sucursal, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemEmpresa, "Centros de Costo", "Centros de Costo", "EXE", $"{m_InvertEXE}", "&USR &PASS 60", CLS_Image.ConvertImageToByteArray(My.Resources.Centro_Costo, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemEmpresa, "Divisiones", "Divisiones", "EXE", $"{m_InvertEXE}", "&USR &PASS 78", CLS_Image.ConvertImageToByteArray(My.Resources.Divisiones, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemEmpresa, "Tipos de Integracion", "Tipos de Integracion", "EXE", $"{m_InvertEXE}", "&USR &PASS 53", CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Integracion, ImageFormat.Png), "", "VeltaRix")
            '---->submenu Departamentos
            Dim MenuItemDepartamentos = p.CreateMenuItem(MenuItemEmpresa, "Departamentos", "Departamentos", "VeltaRix")
            p.CreateMenuOption(MenuItemDepartamentos, "Categorias", "Categorias", "EXE", $"{m_InvertEXE}", "&USR &PASS 88", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuItemDepartamentos, "Departamentos", "Departamentos", "EXE", $"{m_InvertEXE}", "&USR &PASS 61", CLS_Image.ConvertImageToByteArray(My.Resources.Departamentos, ImageFormat.Png), "", "VeltaRix")
            '----<submenú puestos
            Dim MenuItemPuestos = p.CreateMenuItem(MenuItemEmpresa, "Puestos", "Puestos", "VeltaRix")
            p.CreateMenuOption(MenuItemPuestos, "Puestos Unicos", "Puestos Unicos", "EXE", $"{m_InvertEXE}", "&USR &PASS 89", CLS_Image.ConvertImageToByteArray(My.Resources.Puestos, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemPuestos, "Catalogo Puestos", "Catalogo Puestos", "EXE", $"{m_InvertEXE}", "&USR &PASS 62", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuItemPuestos, "Grupo Puestos", "Grupo Puestos", "EXE", $"{m_InvertEXE}", "&USR &PASS 87", Nothing, "", "VeltaRix")

            ' These options follow the Puestos submenu in the code but belong to Empresa, because
            ' the parent argument, not position, decides placement.
            p.CreateMenuOption(MenuItemEmpresa, "Frecuencias de Pago", "Frecuencias de Pago", "EXE", $"{m_InvertEXE}", "&USR &PASS 52", CLS_Image.ConvertImageToByteArray(My.Resources.Frecuencia_Pago, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemEmpresa, "Conf. Datos Extras", "Conf. Datos Extras", "EXE", $"{m_InvertEXE}", "&USR &PASS 13", CLS_Image.ConvertImageToByteArray(My.Resources.Datos_Extras, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemEmpresa, "Parametros", "Parametros", "EXE", $"{m_InvertEXE}", "&USR &PASS 59", CLS_Image.ConvertImageToByteArray(My.Resources.Parametros, ImageFormat.Png), "", "VeltaRix")

            Dim MenuItemGenerales As Integer = p.CreateMenuItem(MenuItemConfigVeltaRix, "Generales", "Generales", "VeltaRix")
            Dim OpcEntidadFed As Integer = p.CreateMenuOption(MenuItemGenerales, "Entidad Federativa", "Entidad Federativa", "EXE", $"{m_InvertEXE}", "&USR &PASS 72", CLS_Image.ConvertImageToByteArray(My.Resources.Entidad_Federativa, ImageFormat.Png), "", "VeltaRix")
            ' BOOK options use a shorter argument list. The catalog book id, resolved by its
            ' literal name through bok.GetId, replaces the executable path and argument string.
            ' Renaming the book means changing this string as well.
            Dim OpcTipoIncap As Integer = p.CreateMenuOption(MenuItemGenerales, "Tipos de Incapacidad", "Tipos de Incapacidad", "BOOK", bok.GetId("Tipo de Incapacidad"), CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Incapacidad, ImageFormat.Png), "", "VeltaRix")
            Dim OpcTipoMov As Integer = p.CreateMenuOption(MenuItemGenerales, "Tipos de Movimientos", "Tipos de Movimientos", "BOOK", bok.GetId("Tipo de Movimiento"), CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Movimientos, ImageFormat.Png), "", "VeltaRix")
            Dim OpcTipoAusent As Integer = p.CreateMenuOption(MenuItemGenerales, "Tipo de Ausentismos", "Tipo de Ausentismos", "EXE", $"{m_InvertEXE}", "&USR &PASS 66", CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Ausentismos, ImageFormat.Png), "", "VeltaRix")
            Dim OpcTipoBaja As Integer = p.CreateMenuOption(MenuItemGenerales, "Tipo de Bajas", "Tipo de Bajas", "EXE", $"{m_InvertEXE}", "&USR &PASS 68", CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Baja, ImageFormat.Png), "", "VeltaRix")
            Dim OpcCambioPuesto As Integer = p.CreateMenuOption(MenuItemGenerales, "Causa Cambio Puesto", "Causa Cambio Puesto", "EXE", $"{m_InvertEXE}", "&USR &PASS 67", CLS_Image.ConvertImageToByteArray(My.Resources.Cambio_Puesto, ImageFormat.Png), "", "VeltaRix")
            Dim OpcClasificacionBaja As Integer = p.CreateMenuOption(MenuItemGenerales, "Clasificacion Baja", "Clasificacion Baja", "EXE", $"{m_InvertEXE}", "&USR &PASS 69", CLS_Image.ConvertImageToByteArray(My.Resources.Clasificacion_Baja, ImageFormat.Png), "", "VeltaRix")
            Dim OpcBancos As Integer = p.CreateMenuOption(MenuItemGenerales, "Bancos", "Bancos", "EXE", $"{m_InvertEXE}", "&USR &PASS 70", CLS_Image.ConvertImageToByteArray(My.Resources.Bancos, ImageFormat.Png), "", "VeltaRix")

            'nomina
            Dim MenuItemNomina As Integer = p.CreateMenuItem(MenuItemConfigVeltaRix, "Nomina", "Nomina", "VeltaRix")
            ' Same BOOK form as the Generales catalogs. Both tax tables are looked up by name
            ' while the menu is being built.
            Dim OpcTablasArt113y115 As Integer = p.CreateMenuOption(MenuItemNomina, "Tablas Art 113 y 115", "Tablas Art 113 y 115", "BOOK", bok.GetId("Tablas Art. 113 y 115"), Nothing, "", "VeltaRix")
            Dim OpcTablaArt114 As Integer = p.CreateMenuOption(MenuItemNomina, "Tablas Art 114", "Tablas Art 114", "BOOK", bok.GetId("Tabla Art. 114"), Nothing, "", "VeltaRix")
            Dim OpcCatalogConceptos As Integer = p.CreateMenuOption(MenuItemNomina, "Catálogo Conceptos", "Catálogo Conceptos", "EXE", $"{m_InvertEXE}", "&USR &PASS 51", CLS_Image.ConvertImageToByteArray(My.Resources.Catalogo_Conceptos, ImageFormat.Png), "", "VeltaRix")
            'submenu informativas dem
            Dim MenuItemDem As Integer = p.CreateMenuItem(MenuItemNomina, "Informativas DEM", "Informativas DEM", "VeltaRix")
            p.CreateMenuOption(MenuItemDem, "Secciones", "Secciones", "EXE", $"{m_InvertEXE}", "&USR &PASS 92", CLS_Image.ConvertImageToByteArray(My.Resources.Secciones_DEM, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemDem, "Conf. Declaracion", "Conf. Declaracion", "EXE", $"{m_InvertEXE}", "&USR &PASS 93", CLS_Image.ConvertImageToByteArray(My.Resources.Conf_Declaracion, ImageFormat.Png), "", "VeltaRix")

            'reportes
            Dim MenuItemReportes As Integer = p.CreateMenuItem(MenuItemConfigVeltaRix, "Reportes", "Reportes", "VeltaRix")
            p.CreateMenuOption(MenuItemReportes, "Catálogos Generales", "Catálogo Generales", "EXE", $"{m_InvertEXE}", "&USR &PASS 9F", CLS_Image.ConvertImageToByteArray(My.Resources.Catalogo_Generales, ImageFormat.Png), "", "VeltaRix")
            'submenu seguro social
            Dim MenuItemSeguroSocial As Integer = p.CreateMenuItem(MenuItemConfigVeltaRix, "Seguro Social", "Seguro Social", "VeltaRix")
            ' These book names are passed in lower case, unlike the other book lookups. Keep them
            ' in step with the names GetId resolves.
            p.CreateMenuOption(MenuItemSeguroSocial, "Salarios Minimos", "Salarios Minimos", "BOOK", bok.GetId("historial de minimos"), CLS_Image.ConvertImageToByteArray(My.Resources.Salarios_Minimos, ImageFormat.Png), "", "VeltaRix")
            '-----<factores cuotas imss
            Dim MenuItemFactoresIMSS As Integer = p.CreateMenuItem(MenuItemSeguroSocial, "Factores Cuotas IMSS", "Factores Cuotas IMSS", "VeltaRix")
            p.CreateMenuOption(MenuItemFactoresIMSS, "Porcentajes de Pagos", "Porcentajes de Pagos", "BOOK", bok.GetId("cuotas imss"), CLS_Image.ConvertImageToByteArray(My.Resources.Porcentaje_Pagos, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemFactoresIMSS, "INPC y Recargos", "INPC y Recargos", "BOOK", bok.GetId("INPC y Recargos"), CLS_Image.ConvertImageToByteArray(My.Resources.INPC_Recargos, ImageFormat.Png), "", "VeltaRix")
            '-----<<uma>
            Dim MenuItemUMA As Integer = p.CreateMenuItem(MenuItemSeguroSocial, "UMA", "UMA", "VeltaRix")
            p.CreateMenuOption(MenuItemUMA, "Registro del UMA", "Registro del UMA", "EXE", $"{m_InvertEXE}", "&USR &PASS 84", CLS_Image.ConvertImageToByteArray(My.Resources.UMA, ImageFormat.Png), "", "VeltaRix")

            'submenu perfiles
            Dim MenuItemPerfiles As Integer = p.CreateMenuItem(MenuItemConfigVeltaRix, "Perfiles", "Perfiles", "VeltaRix")
            p.CreateMenuOption(MenuItemPerfiles, "Configurar", "Configurar", "EXE", $"{m_InvertEXE}", "&USR &PASS 63", CLS_Image.ConvertImageToByteArray(My.Resources.Perfil_Configura, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemPerfiles, "Asignar", "Asignar", "EXE", $"{m_InvertEXE}", "&USR &PASS 64", CLS_Image.ConvertImageToByteArray(My.Resources.Perfil_Asigna, ImageFormat.Png), "", "VeltaRix")

            '---FIN CONFIG INVERT 

            '-----------ABC TRABAJADORES INVERT
            ItemCveModulo = p.CreateMenuItem(0, "Modulo Admon. de Personal Invert", "Modulo Admon. de Personal Invert", "VeltaRix")
            p.CreateMenuOption(ItemCveModulo, "ABC Trabajadores", "ABC Trabajadores", "EXE", $"{m_InvertEXE}", "&USR &PASS ABC ", CLS_Image.ConvertImageToByteArray(My.Resources.ABC_Trabajadores, ImageFormat.Png), "", "VeltaRix")

            'Reportes
            Dim ItemCveReportesInvert As Integer = p.CreateMenuItem(ItemCveModulo, "Reportes", "Reportes", "VeltaRix")
            p.CreateMenuOption(ItemCveReportesInvert, "Datos C. Infonavit", "Datos C. Infonavit", "EXE", $"{m_InvertEXE}", "&USR &PASS 10", CLS_Image.ConvertImageToByteArray(My.Resources.Datos_Infonavit, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(ItemCveReportesInvert, "Movimientos Grales.", "Movimientos Grales.", "EXE", $"{m_InvertEXE}", "&USR &PASS 20", CLS_Image.ConvertImageToByteArray(My.Resources.Movimientos_Grales, ImageFormat.Png), "", "VeltaRix")

            'modulo recursos humanos
            ItemCveModulo = p.CreateMenuItem(0, "Modulo Recursos Humanos Invert", "Modulo Recursos Humanos Invert", "VeltaRix")
            Dim MenuItemReporteRH As Integer = p.CreateMenuItem(ItemCveModulo, "Reportes", "Reportes", "VeltaRix")
            p.CreateMenuOption(MenuItemReporteRH, "Relación Empleados", "Relación Empleado", "EXE", $"{m_InvertEXE}", "&USR &PASS 40", CLS_Image.ConvertImageToByteArray(My.Resources.Relacion_Empleados, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemReporteRH, "Aniversarios", "Aniversarios", "EXE", $"{m_InvertEXE}", "&USR &PASS 50", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuItemReporteRH, "Datos Generales", "Datos Generales", "EXE", $"{m_InvertEXE}", "&USR &PASS NR16", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuItemReporteRH, "Material Resguardado", "Material Resguardado", "EXE", $"{m_InvertEXE}", "&USR &PASS 17A", CLS_Image.ConvertImageToByteArray(My.Resources.Material_Resguardo, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemReporteRH, "Hist. de Promociones", "Hist. de Promocioneso", "EXE", $"{m_InvertEXE}", "&USR &PASS 60HI ", CLS_Image.ConvertImageToByteArray(My.Resources.Historial_Promociones, ImageFormat.Png), "", "VeltaRix")

            'submenu contratos
            Dim MenuItemContratos As Integer = p.CreateMenuItem(ItemCveModulo, "Contratos", "Contratos", "VeltaRix")
            p.CreateMenuOption(MenuItemContratos, "Tipos de Documentos", "Tipos de Documentos", "EXE", $"{m_InvertEXE}", "&USR &PASS 54 ", CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Documentos, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemContratos, "Documentos Varios", "Documentos Varios", "EXE", $"{m_InvertEXE}", "&USR &PASS 55 ", CLS_Image.ConvertImageToByteArray(My.Resources.Documentos_Varios, ImageFormat.Png), "", "VeltaRix")

            'modulo nomina invert
            ItemCveModulo = p.CreateMenuItem(0, "Nómina Invert", "Nómina Invert", "VeltaRix")

            'submenu calculo de nomina
            Dim MenuItemCalculoNomina As Integer = p.CreateMenuItem(ItemCveModulo, "Cálculo de Nómina", "Cálculo de Nómina", "VeltaRix")
            Dim MenuReportesNomina As Integer = p.CreateMenuItem(MenuItemCalculoNomina, "Reportes", "Reportes", "VeltaRix")
            p.CreateMenuOption(MenuReportesNomina, "Detalle de Nómina", "Detalle de Nómina", "EXE", $"{m_InvertEXE}", "&USR &PASS 873 ", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuReportesNomina, "Recibos", "Recibos", "EXE", $"{m_InvertEXE}", "&USR &PASS 86B ", CLS_Image.ConvertImageToByteArray(My.Resources.Recibos, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuReportesNomina, "Amarre de Nómina", "Amarre de Nómina", "EXE", $"{m_InvertEXE}", "&USR &PASS 16 ", CLS_Image.ConvertImageToByteArray(My.Resources.Amarre_Nomina, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuReportesNomina, "Netos a Pagar", "Netos a Pagar", "EXE", $"{m_InvertEXE}", "&USR &PASS 05 ", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuReportesNomina, "Nómina por Concepto", "Nómina por Concepto", "EXE", $"{m_InvertEXE}", "&USR &PASS 09 ", CLS_Image.ConvertImageToByteArray(My.Resources.Nomina_Conceptos, ImageFormat.Png), "", "VeltaRix")

            'submenu acumulados nomina
            Dim MenuItemAcumuladosNomina As Integer = p.CreateMenuItem(ItemCveModulo, "Acumulados nómina", "Acumulados nómina", "VeltaRix")
            p.CreateMenuOption(MenuItemAcumuladosNomina, "Consulta Acumulados", "Consulta Acumulados", "EXE", $"{m_InvertEXE}", "&USR &PASS AAH ", Nothing, "", "VeltaRix")
            'submenu reportes acumulados 
            Dim MenuItemReportesAcumulados As Integer = p.CreateMenuItem(MenuItemAcumuladosNomina, "Reportes", "Reportes", "VeltaRix")
            p.CreateMenuOption(MenuItemReportesAcumulados, "Acum. por Concepto", "Acum. por Concepto", "EXE", $"{m_InvertEXE}", "&USR &PASS 89AC ", CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_Concepto, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemReportesAcumulados, "Acumulado Fiscal", "Acumulado Fiscal", "EXE", $"{m_InvertEXE}", "&USR &PASS 90 ", CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_Fiscal, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemReportesAcumulados, "Acum. x Trabajador", "Acum. x Trabajador", "EXE", $"{m_InvertEXE}", "&USR &PASS 97 ", CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_Trabajador, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemReportesAcumulados, "Acum. General", "Acum. General", "EXE", $"{m_InvertEXE}", "&USR &PASS 98 ", CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_General, ImageFormat.Png), "", "VeltaRix")

            'submenu finiquitos
            Dim MenuItemFiniquitos As Integer = p.CreateMenuItem(ItemCveModulo, "Finiquitos", "Finiquitos", "VeltaRix")
            'submenu catalogo finiquitos
            Dim MenuItemCatFiiquitos As Integer = p.CreateMenuItem(MenuItemFiniquitos, "Catalogo Finiquitos", "Catalogo Finiquitos", "VeltaRix")
            p.CreateMenuOption(MenuItemCatFiiquitos, "Tipos de Finiquito", "Tipos de Finiquito", "EXE", $"{m_InvertEXE}", "&USR &PASS 00 ", CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Finiquitos, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemCatFiiquitos, "Causas Separacion", "Causas Separacion", "EXE", $"{m_InvertEXE}", "&USR &PASS 01 ", CLS_Image.ConvertImageToByteArray(My.Resources.Causas_Finiquitos, ImageFormat.Png), "", "VeltaRix")
            'submenu procesos finiquitos
            Dim MenuItemProcFINiquitos As Integer = p.CreateMenuItem(MenuItemFiniquitos, "Procesos Finiquitos", "Procesos Finiquitos", "VeltaRix")
            p.CreateMenuOption(MenuItemProcFINiquitos, "Cálculo de Finiquito", "Cálculo de Finiquito", "EXE", $"{m_InvertEXE}", "&USR &PASS 02", CLS_Image.ConvertImageToByteArray(My.Resources.Calculo_Finiquito, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemProcFINiquitos, "Cierre de Finiquito", "Cierre de Finiquito", "EXE", $"{m_InvertEXE}", "&USR &PASS 04 ", CLS_Image.ConvertImageToByteArray(My.Resources.Cierre_Finiquito, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuItemProcFINiquitos, "Finiquitos Masivos", "Finiquitos Masivos", "EXE", $"{m_InvertEXE}", "&USR &PASS 65 ", Nothing, "", "VeltaRix")
            'submenu consulta historico
            Dim MenuItemConsultaHist As Integer = p.CreateMenuItem(MenuItemFiniquitos, "Consulta Histórico", "Consulta Histórico", "VeltaRix")
            p.CreateMenuOption(MenuItemConsultaHist, "Consulta Finiquito", "Consulta Finiquito", "EXE", $"{m_InvertEXE}", "&USR &PASS 03 ", CLS_Image.ConvertImageToByteArray(My.Resources.Consulta_Finiquito, ImageFormat.Png), "", "VeltaRix")
            'reportes
            Dim MenuRepFiniquitos As Integer = p.CreateMenuItem(MenuItemFiniquitos, "Reportes", "Reportes", "VeltaRix")
            p.CreateMenuOption(MenuRepFiniquitos, "Netos Finiquitos", "Netos Finiquitos", "EXE", $"{m_InvertEXE}", "&USR &PASS 05A ", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuRepFiniquitos, "Nómina Finiquitos", "Nómina Finiquitos", "EXE", $"{m_InvertEXE}", "&USR &PASS 874", CLS_Image.ConvertImageToByteArray(My.Resources.Nomina_Finiquitos, ImageFormat.Png), "", "VeltaRix")
            p.CreateMenuOption(MenuRepFiniquitos, "Nómina por Conceptos", "Nómina por Conceptos", "EXE", $"{m_InvertEXE}", "&USR &PASS 9Z", CLS_Image.ConvertImageToByteArray(My.Resources.Nomina_Conceptos, ImageFormat.Png), "", "VeltaRix")
            'menu nominaExcel
            p.CreateMenuOption(ItemCveModulo, "NomiExcel", "NomiExcel", "EXE", $"{m_InvertEXE}", "&USR &PASS 9W ", Nothing, "", "VeltaRix")

            'fiscales
            Dim MenuFiscales As Integer = p.CreateMenuItem(ItemCveModulo, "Fiscales", "Fiscales", "VeltaRix")
            p.CreateMenuOption(MenuFiscales, "Sincronizar UUID", "Sincronizar UUID", "EXE", $"{m_InvertEXE}", "&USR &PASS 995 ", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuFiscales, "Resumen Anual", "Resumen Anual", "EXE", $"{m_InvertEXE}", "&USR &PASS 997 ", Nothing, "", "VeltaRix")

            'Modulo Visor SAT
            Dim MenuVisorSAT As Integer = p.CreateMenuItem(0, "Modulo Visor SAT", "Modulo Visor SAT", "VeltaRix")

            'aplicaciones Visor SAT

            Dim MenuAplicacionesSAT As Integer = p.CreateMenuItem(MenuVisorSAT, "Aplicaciones Visor SAT", "Aplicaciones Visor SAT", "VeltaRix")
            p.CreateMenuOption(MenuAplicacionesSAT, "Carga Excel Visor SAT", "Carga Excel Visor SAT", "EXE", m_InvertEXE, "&USR &PASS AAJ", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuAplicacionesSAT, "Calcular Visor SAT", "Calcular Total Nomina", "EXE", m_InvertEXE, "&USR &PASS AAK", Nothing, "", "VeltaRix")

            'Reportes
            Dim MenuReportesSAT As Integer = p.CreateMenuItem(MenuVisorSAT, "Reportes Visor SAT", "Reportes Visor SAT", "VeltaRix")
            p.CreateMenuOption(MenuReportesSAT, "Reporte General Visor SAT", "Reporte de conciliacion de total", "EXE", m_InvertEXE, "&USR &PASS AAL", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuReportesSAT, "Reporte Anual SAT", "Calculo Total anual", "EXE", m_InvertEXE, "&USR &PASS AAM", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuReportesSAT, "Reporte Mensual SAT", "Calcular Total mensual", "EXE", m_InvertEXE, "&USR &PASS AAN", Nothing, "", "VeltaRix")

            'Texto Visor SAT
            Dim MenuTextoSAT As Integer = p.CreateMenuItem(MenuVisorSAT, "Texto Visor SAT", "Texto Visor SAT", "VeltaRix")
            p.CreateMenuOption(MenuTextoSAT, "Rrp. Inconsistencias Cat. SAT", "XML TIMBRADOS INCORRECTOS VS SAT", "EXE", m_InvertEXE, "&USR &PASS AAO", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuTextoSAT, "Rep. Subsidio al Empleo", "Rep. Subsidio al Empleo", "EXE", m_InvertEXE, "&USR &PASS AAQ", Nothing, "", "VeltaRix")


            '------------------------------UTILERIAS INVERT--------------------------
            ItemCveModulo = p.CreateMenuItem(0, "Modulo Utilerias Invert", "Modulo Utilerias Invert", "VeltaRix")
            Dim MenuItemEmpleadosUtil As Integer = p.CreateMenuItem(ItemCveModulo, "Empleados", "Empleados", "VeltaRix")
            p.CreateMenuOption(MenuItemEmpleadosUtil, "Borrado Fisico", "Borrado Fisico", "EXE", $"{m_InvertEXE}", "&USR &PASS P20 ", Nothing, "", "VeltaRix")

            Dim MenuItemRespaldosUtil As Integer = p.CreateMenuItem(ItemCveModulo, "Respaldos", "Respaldos", "VeltaRix")
            p.CreateMenuOption(MenuItemRespaldosUtil, "Respaldo", "Respaldo", "EXE", $"{m_InvertEXE}", "&USR &PASS 30R ", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuItemRespaldosUtil, "Bitacora", "Bitacora", "EXE", $"{m_InvertEXE}", "&USR &PASS 20B ", Nothing, "", "VeltaRix")

            Dim MenuItemGeneralUtil As Integer = p.CreateMenuItem(ItemCveModulo, "Generales", "Generales", "VeltaRix")
            p.CreateMenuOption(MenuItemGeneralUtil, "Menú Opciones", "Menú Opciones", "EXE", $"{m_InvertEXE}", "&USR &PASS PRO01 ", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuItemGeneralUtil, "Desbloquear Usuario", "Desbloquear Usuario", "EXE", $"{m_InvertEXE}", "&USR &PASS P21 ", Nothing, "", "VeltaRix")
            p.CreateMenuOption(MenuItemGeneralUtil, "Bitacora Operacion", "Operacion Bitacora", "EXE", $"{m_InvertEXE}", "&USR &PASS 83 ", Nothing, "", "VeltaRix")

            'FIN DE MENU UTILERIAS

        End Sub

    End Class

End Namespace
