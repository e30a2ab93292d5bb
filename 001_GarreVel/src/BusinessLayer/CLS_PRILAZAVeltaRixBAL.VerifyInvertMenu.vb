' Creates the stored menu tree for the program code "VeltaRix" the first time it runs, and does
' nothing on later runs. It first looks for root entries of that program. If none exist, it
' creates every submenu and option in one pass, in dependency order, because each submenu's
' returned id becomes the parent of the calls that follow. Data books and reports are resolved to
' ids by title through CLS_Book and CLS_ReportBAL while the tree is created. Option icons are
' project resources encoded as PNG bytes. Launch options share the executable held in the class
' field m_InvertEXE and differ only in the screen code appended to their argument string.
Imports System.Drawing.Imaging
Imports NASA.PROCNASA.BusinessLayer

Namespace BusinessLayer
Partial Public Class CLS_PRILAZAVeltaRixBAL
    Inherits Global.NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.CLS_AssemblyStructure

    ''' <summary>
    ''' Builds the whole VeltaRix menu tree. Each CreateMenuItem call returns an integer, and
    ''' later calls take that integer as their parent. A submenu must therefore be declared and
    ''' created before anything placed under it. Options are of three kinds. "EXE" entries run
    ''' m_InvertEXE with an argument string. "BOOK" entries point at a data book by id. "REPORTE"
    ''' entries point at a report by id. Every entry carries the program code "VeltaRix", the
    ''' same code used in the lookup at the start.
    ''' </summary>
    Private Sub VerifyInvertMenu()
        ' The query entity starts as Nothing and is filled in only after the declarations. It
        ' serves solely as the search key for FindBy and is not saved as a menu entry.
        Dim oParamEntity As NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects.CLS_MenuInfo = Nothing
        Dim objMenuBusinessLayer As NASA.CONSOFT.CoreFoundation.Estuder.BusinessLayer.CLS_MENU

        Dim lstMenu As Generic.List(Of NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects.CLS_MenuInfo)
        ' Resolves report ids for the "REPORTE" options near the end. ReportBook, declared next,
        ' does the same for the "BOOK" options.
        Dim BoardBusinessLayer As NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
        Dim ReportBook As NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.CLS_Book
        Dim ReportSubSet As NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
        Dim BookConfigBusinessLayer As NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_IntegradorConfigBAL
        Dim BookConfigEntity As NASA.CONSOFT.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_IntegradorConfigInfo


        ' Each launch argument is this constant, a space and a screen code. For example, ExtraInfo
        ' & " 76" yields "&USR &PASS 76". Plain concatenation adds nothing else, so each literal
        ' must carry its own leading space, and any trailing space in a literal stays in the
        ' stored argument.
        Const ExtraInfo As String = "&USR &PASS" 'Username and Pass Parameter

        ' Both ProgramCode and ParentId are set, so the lookup targets this program's root
        ' entries. ParentId 0 matches the MenuId value used below as the parent of each top-level
        ' submenu.
        oParamEntity = New Global.NASA.CONSOFT.CoreFoundation.Estuder.EntityObjects.CLS_MenuInfo
        oParamEntity.ProgramCode = "VeltaRix"
        oParamEntity.ParentId = 0

        objMenuBusinessLayer = New Global.NASA.CONSOFT.CoreFoundation.Estuder.BusinessLayer.CLS_MENU

        ' The guard is all-or-nothing: one existing root entry is enough to skip the whole build.
        ' A run that stopped after creating some entries leaves a partial tree that later runs
        ' will not complete. Options added to this method never reach a store that already holds a
        ' menu. A Nothing result and an empty list both count as no menu and let the build
        ' proceed.
        lstMenu = objMenuBusinessLayer.FindBy(oParamEntity)
        ' A menu stored by an earlier run is kept as it is.
        If lstMenu IsNot Nothing AndAlso lstMenu.Count > 0 Then Exit Sub


        ' These business objects are created only after the guard, so a run that finds an existing
        ' menu performs no book or report lookups at all.
        BoardBusinessLayer = New NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.CLS_ReportBAL
        ReportBook = New NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.CLS_Book
        ReportSubSet = New NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
        BookConfigBusinessLayer = New NASA.CONSOFT.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_IntegradorConfigBAL

        BookConfigEntity = BookConfigBusinessLayer.GetEntityObject("eIntegradorEmployee")

        'Agrego opcion de configuracion
        Dim MenuId As Integer
        ' Zero is the root parent. Submenus created with MenuId sit at the top of the tree, and
        ' they are what the FindBy check finds on the next run.
        MenuId = 0

        'MENU CONFIGURACION
        Dim intConfiguracion As Integer = objMenuBusinessLayer.CreateMenuItem(MenuId, "Configuración", "Configuración", "VeltaRix")


        'MENU CONFIGURACION, NIVEL 2
        Dim intConfiguracionG As Integer = objMenuBusinessLayer.CreateMenuOption(intConfiguracion, "Configuración General", "Configuración General", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " AAA", Nothing, "", "VeltaRix") 'AAA
        ' CreateMenuItem creates a submenu from only a name, description and program code. Its
        ' returned id is the parent for everything placed under it, so intEmpresa must be assigned
        ' before any call that uses it.
        Dim intEmpresa As Integer = objMenuBusinessLayer.CreateMenuItem(intConfiguracion, "Empresa", "Empresa", "VeltaRix")
        ' Icons come from project resources and are encoded to PNG bytes during creation through
        ' CLS_Image.ConvertImageToByteArray, which is why ImageFormat is imported. Each option
        ' converts its own image in its own call.
        Dim intGruposE As Integer = objMenuBusinessLayer.CreateMenuOption(intEmpresa, "Grupo Empresarial", "Grupo Empresarial", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 76", CLS_Image.ConvertImageToByteArray(My.Resources.Grupos, ImageFormat.Png), "", "VeltaRix") 'Grupo Empresarial
        Dim intEmp As Integer = objMenuBusinessLayer.CreateMenuOption(intEmpresa, "Empresa", "Empresa", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 56", Nothing, "", "VeltaRix") 'Empresa
        Dim intEmpres_RP As Integer = objMenuBusinessLayer.CreateMenuOption(intEmpresa, "Registro Patronal", "Registro Patronal", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 57", CLS_Image.ConvertImageToByteArray(My.Resources.Registro_Patronal, ImageFormat.Png), "", "VeltaRix") 'Registro Patronal
        Dim intSucursales As Integer = objMenuBusinessLayer.CreateMenuOption(intEmpresa, "Sucursales", "Sucursales", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 58", CLS_Image.ConvertImageToByteArray(My.Resources.Sucursal, ImageFormat.Png), "", "VeltaRix") 'Sucursales
        Dim intCCosto As Integer = objMenuBusinessLayer.CreateMenuOption(intEmpresa, "Centros de Costo", "Centros de Costo", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 60", CLS_Image.ConvertImageToByteArray(My.Resources.Centro_Costo, ImageFormat.Png), "", "VeltaRix") 'Centro de Costo
        Dim intDiv As Integer = objMenuBusinessLayer.CreateMenuOption(intEmpresa, "Divisiones", "Divisiones", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 78", CLS_Image.ConvertImageToByteArray(My.Resources.Divisiones, ImageFormat.Png), "", "VeltaRix") 'Divisiones
        Dim intTIntegra As Integer = objMenuBusinessLayer.CreateMenuOption(intEmpresa, "Tipos de Integracion", "Tipos de Integracion", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 53", CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Integracion, ImageFormat.Png), "", "VeltaRix") 'Tipo de Integracion

        ' A submenu can take another submenu as its parent. This gives three levels here:
        ' Configuración, then Empresa, then Departamentos, each using the id returned one step
        ' earlier.
        Dim intDeptos As Integer = objMenuBusinessLayer.CreateMenuItem(intEmpresa, "Departamentos", "Departamentos", "VeltaRix")
        Dim intCat_Fp As Integer = objMenuBusinessLayer.CreateMenuOption(intDeptos, "Categorias", "Categorias", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 88", Nothing, "", "VeltaRix") 'Catgoria Funcional Programática
        Dim intDeptos_ As Integer = objMenuBusinessLayer.CreateMenuOption(intDeptos, "Departamentos", "Departamentos", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 61", CLS_Image.ConvertImageToByteArray(My.Resources.Departamentos, ImageFormat.Png), "", "VeltaRix") 'Departamentos

        ' Puestos is a sibling of Departamentos because both take intEmpresa as parent. Its three
        ' options then use intPuestos_.
        Dim intPuestos_ As Integer = objMenuBusinessLayer.CreateMenuItem(intEmpresa, "Puestos", "Puestos", "VeltaRix")
        Dim intPunico As Integer = objMenuBusinessLayer.CreateMenuOption(intPuestos_, "Puestos Unicos", "Puestos Unicos", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 89", CLS_Image.ConvertImageToByteArray(My.Resources.Puestos, ImageFormat.Png), "", "VeltaRix") 'Puestos Unicos
        Dim intCatPuestos As Integer = objMenuBusinessLayer.CreateMenuOption(intPuestos_, "Catalogo Puestos", "Catalogo Puestos", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 62", Nothing, "", "VeltaRix") 'Puestos
        Dim intGrupoPuestos As Integer = objMenuBusinessLayer.CreateMenuOption(intPuestos_, "Grupo Puestos", "Grupo Puestos", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 87", Nothing, "", "VeltaRix") 'Grupo Puestos

        ' The parent goes back to intEmpresa after the Puestos block, so these options are
        ' siblings of the two submenus, not children of Puestos. Any id already held in a variable
        ' can be reused as a parent at any later point.
        Dim intFPagos As Integer = objMenuBusinessLayer.CreateMenuOption(intEmpresa, "Frecuencias de Pago", "Frecuencias de Pago", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 52", CLS_Image.ConvertImageToByteArray(My.Resources.Frecuencia_Pago, ImageFormat.Png), "", "VeltaRix") 'Frecuencia Pago
        Dim intConfDatosExt As Integer = objMenuBusinessLayer.CreateMenuOption(intEmpresa, "Conf. Datos Extras", "Conf. Datos Extras", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 13", CLS_Image.ConvertImageToByteArray(My.Resources.Datos_Extras, ImageFormat.Png), "", "VeltaRix") 'Datos Extras
        Dim intParam As Integer = objMenuBusinessLayer.CreateMenuOption(intEmpresa, "Parametros", "Parametros", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 59", CLS_Image.ConvertImageToByteArray(My.Resources.Parametros, ImageFormat.Png), "", "VeltaRix") 'Parametros

        ' Generales hangs directly off intConfiguracion, next to Empresa, so it is a second-level
        ' node.
        Dim intGenerales As Integer = objMenuBusinessLayer.CreateMenuItem(intConfiguracion, "Generales", "Generales", "VeltaRix")
        Dim intEF As Integer = objMenuBusinessLayer.CreateMenuOption(intGenerales, "Entidad Federativa", "Entidad Federativa", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 72", CLS_Image.ConvertImageToByteArray(My.Resources.Entidad_Federativa, ImageFormat.Png), "", "VeltaRix") 'Entidad Federativa
        ' A "BOOK" entry has one argument fewer than an "EXE" entry. In place of an executable and
        ' arguments, it passes the id that ReportBook.GetId finds for a book title. The title key
        ' "Tipo de Incapacidad" differs from the menu label "Tipos de Incapacidad", so the key
        ' must follow the stored book name, not the label.
        Dim intTipoIncap As Integer = objMenuBusinessLayer.CreateMenuOption(intGenerales, "Tipos de Incapacidad", "Tipos de Incapacidad", "BOOK", ReportBook.GetId("Tipo de Incapacidad"), CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Incapacidad, ImageFormat.Png), "", "VeltaRix") 'TipoIncapacidad
        Dim intTipoMov As Integer = objMenuBusinessLayer.CreateMenuOption(intGenerales, "Tipos de Movimientos", "Tipos de Movimientos", "BOOK", ReportBook.GetId("Tipo de Movimiento"), CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Movimientos, ImageFormat.Png), "", "VeltaRix") 'TipoMovimiento
        Dim intTipoAus As Integer = objMenuBusinessLayer.CreateMenuOption(intGenerales, "Tipo de Ausentismos", "Tipo de Ausentismos", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 66", CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Ausentismos, ImageFormat.Png), "", "VeltaRix") 'Tipo de Ausentismos
        Dim intTipobaja As Integer = objMenuBusinessLayer.CreateMenuOption(intGenerales, "Tipo de Bajas", "Tipo de Bajas", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 68", CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Baja, ImageFormat.Png), "", "VeltaRix") 'Tipo de Baja
        Dim intMotivoCambio As Integer = objMenuBusinessLayer.CreateMenuOption(intGenerales, "Causa Cambio Puesto", "Causa Cambio Puesto", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 67", CLS_Image.ConvertImageToByteArray(My.Resources.Cambio_Puesto, ImageFormat.Png), "", "VeltaRix") 'Causa Cambio Puesto
        Dim intClasificBaja As Integer = objMenuBusinessLayer.CreateMenuOption(intGenerales, "Clasificacion Baja", "Clasificacion Baja", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 69", CLS_Image.ConvertImageToByteArray(My.Resources.Clasificacion_Baja, ImageFormat.Png), "", "VeltaRix") 'Clasificacion Baja
        Dim intBancos As Integer = objMenuBusinessLayer.CreateMenuOption(intGenerales, "Bancos", "Bancos", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 70", CLS_Image.ConvertImageToByteArray(My.Resources.Bancos, ImageFormat.Png), "", "VeltaRix") 'Bancos

        ' Nomina mixes entry kinds: two "BOOK" options without icons, one "EXE" option, and then a
        ' further submenu.
        Dim intNominaTab As Integer = objMenuBusinessLayer.CreateMenuItem(intConfiguracion, "Nomina", "Nomina", "VeltaRix")
        Dim intTablaISR As Integer = objMenuBusinessLayer.CreateMenuOption(intNominaTab, "Tablas Art 113 y 115", "Tablas Art 113 y 115", "BOOK", ReportBook.GetId("Tablas Art. 113 y 115"), Nothing, "", "VeltaRix")
        Dim intTablaSubon As Integer = objMenuBusinessLayer.CreateMenuOption(intNominaTab, "Tablas Art 114", "Tablas Art 114", "BOOK", ReportBook.GetId("Tabla Art. 114"), Nothing, "", "VeltaRix")
        Dim intCatConpt As Integer = objMenuBusinessLayer.CreateMenuOption(intNominaTab, "Catálogo Conceptos", "Catálogo Conceptos", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 51", CLS_Image.ConvertImageToByteArray(My.Resources.Catalogo_Conceptos, ImageFormat.Png), "", "VeltaRix") 'Catalogo Conceptos

        ' Informativas DEM takes intNominaTab as parent. That makes it a fourth-level node under
        ' Configuración and Nomina rather than a direct child of Configuración.
        Dim intInformativas_ As Integer = objMenuBusinessLayer.CreateMenuItem(intNominaTab, "Informativas DEM", "Informativas DEM", "VeltaRix")
        Dim intSeccDem As Integer = objMenuBusinessLayer.CreateMenuOption(intInformativas_, "Secciones", "Secciones", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 92", CLS_Image.ConvertImageToByteArray(My.Resources.Secciones_DEM, ImageFormat.Png), "", "VeltaRix") 'Secciones
        Dim intConfDecl As Integer = objMenuBusinessLayer.CreateMenuOption(intInformativas_, "Conf. Declaracion", "Conf. Declaracion", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 93", CLS_Image.ConvertImageToByteArray(My.Resources.Conf_Declaracion, ImageFormat.Png), "", "VeltaRix") 'Conf. Declaracion

        ' This Reportes submenu is one of several with the same name. Each is a separate node
        ' because its id comes from its own CreateMenuItem call under a different parent.
        Dim intReportes As Integer = objMenuBusinessLayer.CreateMenuItem(intConfiguracion, "Reportes", "Reportes", "VeltaRix")
        ' Screen codes are text, not numbers. "9F" here and codes such as "ABC", "NR16", "60HI",
        ' "PRILAZA_INVERT" or "PRO01" elsewhere are appended to ExtraInfo in the same way.
        Dim intCtlogosG As Integer = objMenuBusinessLayer.CreateMenuOption(intReportes, "Catálogos Generales", "Catálogo Generales", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 9F", CLS_Image.ConvertImageToByteArray(My.Resources.Catalogo_Generales, ImageFormat.Png), "", "VeltaRix") 'Catalogo Generales

        ' Seguro Social holds one option directly plus two submenus, so intImss is used as a
        ' parent three times.
        Dim intImss As Integer = objMenuBusinessLayer.CreateMenuItem(intConfiguracion, "Seguro Social", "Seguro Social", "VeltaRix")
        ' The lookup key "historial de minimos" is passed in lower case exactly as written.
        ' Whatever matching GetId applies decides whether it finds the book.
        Dim intSam As Integer = objMenuBusinessLayer.CreateMenuOption(intImss, "Salarios Minimos", "Salarios Minimos", "BOOK", ReportBook.GetId("historial de minimos"), CLS_Image.ConvertImageToByteArray(My.Resources.Salarios_Minimos, ImageFormat.Png), "", "VeltaRix") 'Minimos
        Dim intImssFactores As Integer = objMenuBusinessLayer.CreateMenuItem(intImss, "Factores Cuotas IMSS", "Factores Cuotas IMSS", "VeltaRix")
        ' Both options under the factors submenu are "BOOK" entries. Here the title key is "cuotas
        ' imss" while the label reads "Porcentajes de Pagos".
        Dim intImssCuo As Integer = objMenuBusinessLayer.CreateMenuOption(intImssFactores, "Porcentajes de Pagos", "Porcentajes de Pagos", "BOOK", ReportBook.GetId("cuotas imss"), CLS_Image.ConvertImageToByteArray(My.Resources.Porcentaje_Pagos, ImageFormat.Png), "", "VeltaRix")
        Dim intImssInpc As Integer = objMenuBusinessLayer.CreateMenuOption(intImssFactores, "INPC y Recargos", "INPC y Recargos", "BOOK", ReportBook.GetId("INPC y Recargos"), CLS_Image.ConvertImageToByteArray(My.Resources.INPC_Recargos, ImageFormat.Png), "", "VeltaRix") 'INPC Y RECARGOS
        Dim intUMA As Integer = objMenuBusinessLayer.CreateMenuItem(intImss, "UMA", "UMA", "VeltaRix")
        Dim intRegistroUMA As Integer = objMenuBusinessLayer.CreateMenuOption(intUMA, "Registro del UMA", "Registro del UMA", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 84", CLS_Image.ConvertImageToByteArray(My.Resources.UMA, ImageFormat.Png), "", "VeltaRix") 'UMA


        ' Perfiles takes intConfiguracion as parent again, after the Seguro Social branch. It is
        ' therefore a sibling of Empresa, Generales, Nomina, Reportes and Seguro Social.
        Dim intPerfiles As Integer = objMenuBusinessLayer.CreateMenuItem(intConfiguracion, "Perfiles", "Perfiles", "VeltaRix")
        Dim intPerfilC As Integer = objMenuBusinessLayer.CreateMenuOption(intPerfiles, "Configurar", "Configurar", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 63", CLS_Image.ConvertImageToByteArray(My.Resources.Perfil_Configura, ImageFormat.Png), "", "VeltaRix")
        Dim intPerfilA As Integer = objMenuBusinessLayer.CreateMenuOption(intPerfiles, "Asignar", "Asignar", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 64", CLS_Image.ConvertImageToByteArray(My.Resources.Perfil_Asigna, ImageFormat.Png), "", "VeltaRix")

        'MENU ADMON PERSONAL
        Dim intAdmonPersonal As Integer = objMenuBusinessLayer.CreateMenuItem(MenuId, "Admon. de Personal", "Admon. de Personal", "VeltaRix")

        ' This option sits straight under the root submenu and is created before that submenu's
        ' Reportes child. Its code literal " ABC " ends in a space, so the stored argument is
        ' "&USR &PASS ABC " with the trailing space.
        Dim intAltaBaja As Integer = objMenuBusinessLayer.CreateMenuOption(intAdmonPersonal, "ABC Trabajadores", "ABC Trabajadores", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " ABC ", CLS_Image.ConvertImageToByteArray(My.Resources.ABC_Trabajadores, ImageFormat.Png), "", "VeltaRix") 'ALTAS Y BAJAS
        'MENU ADMON PERSONAL, NIVEL 2
        Dim intArmAdmonPersonal As Integer = objMenuBusinessLayer.CreateMenuItem(intAdmonPersonal, "Reportes", "Reportes", "VeltaRix")
        ' Codes such as "10" are text, so concatenation keeps them exactly as typed.
        Dim intCredInfo As Integer = objMenuBusinessLayer.CreateMenuOption(intArmAdmonPersonal, "Datos C. Infonavit", "Datos C. Infonavit", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 10", CLS_Image.ConvertImageToByteArray(My.Resources.Datos_Infonavit, ImageFormat.Png), "", "VeltaRix")
        Dim intMovimGrales As Integer = objMenuBusinessLayer.CreateMenuOption(intArmAdmonPersonal, "Movimientos Grales.", "Movimientos Grales.", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 20", CLS_Image.ConvertImageToByteArray(My.Resources.Movimientos_Grales, ImageFormat.Png), "", "VeltaRix") 'Movimientos Generales

        ' This is a third root-level submenu. Like every top-level node, it takes MenuId (0) as
        ' parent.
        Dim iRecurHumanos As Integer = objMenuBusinessLayer.CreateMenuItem(MenuId, "Recursos Humanos", "Recursos Humanos", "VeltaRix")
        'MENU RRHH, NIVEL 2 
        Dim iRHReportes As Integer = objMenuBusinessLayer.CreateMenuItem(iRecurHumanos, "Reportes", "Reportes", "VeltaRix")
        ' Name and description are separate arguments and are stored as given. A label and its
        ' description can therefore differ, as "Relación Empleados" and "Relación Empleado" do
        ' here.
        Dim intReRelacionE As Integer = objMenuBusinessLayer.CreateMenuOption(iRHReportes, "Relación Empleados", "Relación Empleado", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 40", CLS_Image.ConvertImageToByteArray(My.Resources.Relacion_Empleados, ImageFormat.Png), "", "VeltaRix") 'Relacion Empleados
        Dim intReAniversarios As Integer = objMenuBusinessLayer.CreateMenuOption(iRHReportes, "Aniversarios", "Aniversarios", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 50", Nothing, "", "VeltaRix") 'Aniversarios
        Dim intReDatosGen As Integer = objMenuBusinessLayer.CreateMenuOption(iRHReportes, "Datos Generales", "Datos Generales", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " NR16", Nothing, "", "VeltaRix") 'Datos Generales
        ' The code "17A" is appended like any other, giving "&USR &PASS 17A".
        Dim intReMaterialR As Integer = objMenuBusinessLayer.CreateMenuOption(iRHReportes, "Material Resguardado", "Material Resguardado", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 17A", CLS_Image.ConvertImageToByteArray(My.Resources.Material_Resguardo, ImageFormat.Png), "", "VeltaRix")
        Dim intReHistPromo As Integer = objMenuBusinessLayer.CreateMenuOption(iRHReportes, "Hist. de Promociones", "Hist. de Promocioneso", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 60HI ", CLS_Image.ConvertImageToByteArray(My.Resources.Historial_Promociones, ImageFormat.Png), "", "VeltaRix") 'historial promociones

        ' Contratos is created after the Reportes options but still takes iRecurHumanos as parent,
        ' which makes it a sibling of that Reportes submenu.
        Dim iRHContratos As Integer = objMenuBusinessLayer.CreateMenuItem(iRecurHumanos, "Contratos", "Contratos", "VeltaRix")
        Dim intTipoDocto As Integer = objMenuBusinessLayer.CreateMenuOption(iRHContratos, "Tipos de Documentos", "Tipos de Documentos", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 54 ", CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Documentos, ImageFormat.Png), "", "VeltaRix") 'TipoDocumento
        Dim intDoctosVarios As Integer = objMenuBusinessLayer.CreateMenuOption(iRHContratos, "Documentos Varios", "Documentos Varios", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 55 ", CLS_Image.ConvertImageToByteArray(My.Resources.Documentos_Varios, ImageFormat.Png), "", "VeltaRix") 'DocumentosVarios

        ' Nómina spans three submenu levels before its first option: the root, then Cálculo de
        ' Nómina, then Reportes. Each id feeds the next call.
        Dim iNomi As Integer = objMenuBusinessLayer.CreateMenuItem(MenuId, "Nómina", "Nómina", "VeltaRix")
        Dim intNomCalculo As Integer = objMenuBusinessLayer.CreateMenuItem(iNomi, "Cálculo de Nómina", "Cálculo de Nómina", "VeltaRix")
        Dim intNomiRep As Integer = objMenuBusinessLayer.CreateMenuItem(intNomCalculo, "Reportes", "Reportes", "VeltaRix")
        ' The literal " 873 " has both a leading and a trailing space, so the argument becomes
        ' "&USR &PASS 873 ".
        Dim intNominaDetallada As Integer = objMenuBusinessLayer.CreateMenuOption(intNomiRep, "Detalle de Nómina", "Detalle de Nómina", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 873 ", Nothing, "", "VeltaRix") 'Nomina Calculada
        Dim intRecibos As Integer = objMenuBusinessLayer.CreateMenuOption(intNomiRep, "Recibos", "Recibos", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 86B ", CLS_Image.ConvertImageToByteArray(My.Resources.Recibos, ImageFormat.Png), "", "VeltaRix") 'Recibos
        Dim intAmarreNomina As Integer = objMenuBusinessLayer.CreateMenuOption(intNomiRep, "Amarre de Nómina", "Amarre de Nómina", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 16 ", CLS_Image.ConvertImageToByteArray(My.Resources.Amarre_Nomina, ImageFormat.Png), "", "VeltaRix") 'Amarre Nomina
        Dim intNomAnet As Integer = objMenuBusinessLayer.CreateMenuOption(intNomiRep, "Netos a Pagar", "Netos a Pagar", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 05 ", Nothing, "", "VeltaRix") 'Netos a pagar
        Dim intNomPorConc As Integer = objMenuBusinessLayer.CreateMenuOption(intNomiRep, "Nómina por Concepto", "Nómina por Concepto", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 09 ", CLS_Image.ConvertImageToByteArray(My.Resources.Nomina_Conceptos, ImageFormat.Png), "", "VeltaRix") 'Nomina por Conceptos

        Dim intNomAcum As Integer = objMenuBusinessLayer.CreateMenuItem(iNomi, "Acumulados nómina", "Acumulados nómina", "VeltaRix")
        ' An option and a submenu share the parent intNomAcum. The option is created first and the
        ' Reportes submenu after it.
        Dim intNomAcumConsulta As Integer = objMenuBusinessLayer.CreateMenuOption(intNomAcum, "Consulta Acumulados", "Consulta Acumulados", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " AAH ", Nothing, "", "VeltaRix") 'Consulta Acumulados
        Dim intNomAcumRPT As Integer = objMenuBusinessLayer.CreateMenuItem(intNomAcum, "Reportes", "Reportes", "VeltaRix")
        Dim intNomAcumCPT As Integer = objMenuBusinessLayer.CreateMenuOption(intNomAcumRPT, "Acum. por Concepto", "Acum. por Concepto", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 89AC ", CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_Concepto, ImageFormat.Png), "", "VeltaRix") 'Acumulados x Concepto
        Dim intNomAcumR As Integer = objMenuBusinessLayer.CreateMenuOption(intNomAcumRPT, "Acumulado Fiscal", "Acumulado Fiscal", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 90 ", CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_Fiscal, ImageFormat.Png), "", "VeltaRix") 'Acumulado fiscal
        Dim intNomAcumRWS As Integer = objMenuBusinessLayer.CreateMenuOption(intNomAcumRPT, "Acum. x Trabajador", "Acum. x Trabajador", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 97 ", CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_Trabajador, ImageFormat.Png), "", "VeltaRix") 'Acumulado x trabajador
        Dim intNomAcumRG As Integer = objMenuBusinessLayer.CreateMenuOption(intNomAcumRPT, "Acum. General", "Acum. General", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 98 ", CLS_Image.ConvertImageToByteArray(My.Resources.Acumulado_General, ImageFormat.Png), "", "VeltaRix") 'Acumulado General

        ' The Finiquitos branch has four submenus. Each of its options takes the id of one of
        ' them, never intNomFINIQ directly.
        Dim intNomFINIQ As Integer = objMenuBusinessLayer.CreateMenuItem(iNomi, "Finiquitos", "Finiquitos", "VeltaRix")
        Dim intCatalogoFinRept As Integer = objMenuBusinessLayer.CreateMenuItem(intNomFINIQ, "Catalogo Finiquitos", "Catalogo Finiquitos", "VeltaRix")
        ' Because codes are text, a leading zero survives: " 00 " produces "&USR &PASS 00 ". A
        ' numeric code could not keep that zero.
        Dim intTiposC As Integer = objMenuBusinessLayer.CreateMenuOption(intCatalogoFinRept, "Tipos de Finiquito", "Tipos de Finiquito", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 00 ", CLS_Image.ConvertImageToByteArray(My.Resources.Tipos_Finiquitos, ImageFormat.Png), "", "VeltaRix") 'Nom FIni Tipos
        Dim intCausasF As Integer = objMenuBusinessLayer.CreateMenuOption(intCatalogoFinRept, "Causas Separacion", "Causas Separacion", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 01 ", CLS_Image.ConvertImageToByteArray(My.Resources.Causas_Finiquitos, ImageFormat.Png), "", "VeltaRix") 'Nom FIni Causas
        Dim intCalculoFin As Integer = objMenuBusinessLayer.CreateMenuItem(intNomFINIQ, "Procesos Finiquitos", "Procesos Finiquitos", "VeltaRix")
        ' This literal is " 02" with no trailing space, while its neighbours " 04 " and " 65 "
        ' have one. Each argument is stored exactly as concatenated.
        Dim intCalculoF As Integer = objMenuBusinessLayer.CreateMenuOption(intCalculoFin, "Cálculo de Finiquito", "Cálculo de Finiquito", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 02", CLS_Image.ConvertImageToByteArray(My.Resources.Calculo_Finiquito, ImageFormat.Png), "", "VeltaRix") 'Nomina calculo fini
        Dim intCierreFin As Integer = objMenuBusinessLayer.CreateMenuOption(intCalculoFin, "Cierre de Finiquito", "Cierre de Finiquito", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 04 ", CLS_Image.ConvertImageToByteArray(My.Resources.Cierre_Finiquito, ImageFormat.Png), "", "VeltaRix") 'Nomina cierre fini
        Dim intNomFiniquitosMasivos As Integer = objMenuBusinessLayer.CreateMenuOption(intCalculoFin, "Finiquitos Masivos", "Finiquitos Masivos", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 65 ", Nothing, "", "VeltaRix") 'Alta-Baja Fini
        Dim intConsulFinHist As Integer = objMenuBusinessLayer.CreateMenuItem(intNomFINIQ, "Consulta Histórico", "Consulta Histórico", "VeltaRix")
        Dim intCalculoFinHist As Integer = objMenuBusinessLayer.CreateMenuOption(intConsulFinHist, "Consulta Finiquito", "Consulta Finiquito", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 03 ", CLS_Image.ConvertImageToByteArray(My.Resources.Consulta_Finiquito, ImageFormat.Png), "", "VeltaRix") 'Consulta hist fini
        Dim intReportesFin As Integer = objMenuBusinessLayer.CreateMenuItem(intNomFINIQ, "Reportes", "Reportes", "VeltaRix")
        ' Netos Finiquitos passes Nothing for the icon and is stored without one. The next two
        ' options pass PNG bytes.
        Dim intNomFInRep As Integer = objMenuBusinessLayer.CreateMenuOption(intReportesFin, "Netos Finiquitos", "Netos Finiquitos", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 05A ", Nothing, "", "VeltaRix") 'Nomina neto fini
        Dim intNomFInRPFN As Integer = objMenuBusinessLayer.CreateMenuOption(intReportesFin, "Nómina Finiquitos", "Nómina Finiquitos", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 874", CLS_Image.ConvertImageToByteArray(My.Resources.Nomina_Finiquitos, ImageFormat.Png), "", "VeltaRix") 'Nomina finiquitos
        ' The Nomina_Conceptos resource also serves the Nómina por Concepto option in the payroll
        ' reports submenu, so both entries show the same picture.
        Dim intNomFInRPCF As Integer = objMenuBusinessLayer.CreateMenuOption(intReportesFin, "Nómina por Conceptos", "Nómina por Conceptos", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 9Z", CLS_Image.ConvertImageToByteArray(My.Resources.Nomina_Conceptos, ImageFormat.Png), "", "VeltaRix") 'Nomina Conceptos fini

        ' NomiExcel is an option placed directly under iNomi among its submenus. It is created
        ' after the Finiquitos branch and before Fiscales.
        Dim intNomExcel As Integer = objMenuBusinessLayer.CreateMenuOption(iNomi, "NomiExcel", "NomiExcel", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 9W ", Nothing, "", "VeltaRix")

        Dim intNomFiscales As Integer = objMenuBusinessLayer.CreateMenuItem(iNomi, "Fiscales", "Fiscales", "VeltaRix")
        Dim intNomSincroUUID As Integer = objMenuBusinessLayer.CreateMenuOption(intNomFiscales, "Sincronizar UUID", "Sincronizar UUID", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 995 ", Nothing, "", "VeltaRix") 'Nomi Sincronizar UUID
        Dim intNomRESAN As Integer = objMenuBusinessLayer.CreateMenuOption(intNomFiscales, "Resumen Anual", "Resumen Anual", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 997 ", Nothing, "", "VeltaRix") 'Resumen Año

        ' The name and description arguments differ here ("Importacón" and "Importación de
        ' Información"), and both are stored as passed.
        Dim iImportacion As Integer = objMenuBusinessLayer.CreateMenuItem(MenuId, "Importacón", "Importación de Información", "VeltaRix")
        ' The three import options have no icons and no trailing space in their codes, for example
        ' "&USR &PASS AAB".
        Dim iXmlImport As Integer = objMenuBusinessLayer.CreateMenuOption(iImportacion, "Importación XML", "Importación XML", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " AAB", Nothing, "", "VeltaRix")
        Dim iAcuxImport As Integer = objMenuBusinessLayer.CreateMenuOption(iImportacion, "Importación Acumulados ", "Importación Acumulados", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " AAE", Nothing, "", "VeltaRix")
        Dim iImportConfronta As Integer = objMenuBusinessLayer.CreateMenuOption(iImportacion, "Confronta XML vs Acumulados", "Confronta XML vs Acumulados", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " AAG", Nothing, "", "VeltaRix")

        Dim intNominaInvertRep As Integer = objMenuBusinessLayer.CreateMenuItem(MenuId, "Reportes", "Reportes", "VeltaRix")
        ' A "REPORTE" entry takes, after the kind, a fixed string and then the report id that
        ' BoardBusinessLayer.GetId finds for a key, converted to text with ToString. The fixed
        ' string and the key need not match: here "NominaExcelRecibo" goes with "NOMIEXCELRECIBO",
        ' and the next entry pairs "NOMINASIMPORTADAS" with "NOMIEXCELRECIBOSAT".
        Dim intNominaHrzEXceRECIBO As Integer = objMenuBusinessLayer.CreateMenuOption(intNominaInvertRep, "NOMIEXCEL RECIBO", "NOMIEXCEL RECIBO X CATALOGO NOMINA", "REPORTE", "NominaExcelRecibo", BoardBusinessLayer.GetId("NOMIEXCELRECIBO").ToString, Nothing, "", "VeltaRix")
        Dim intNominaHrzEXceRECIBOSAT As Integer = objMenuBusinessLayer.CreateMenuOption(intNominaInvertRep, "NOMIEXCEL RECIBO SAT", "NOMIEXCEL RECIBO X  CATALOGO SAT", "REPORTE", "NOMINASIMPORTADAS", BoardBusinessLayer.GetId("NOMIEXCELRECIBOSAT").ToString, Nothing, "", "VeltaRix")
        ' This root Reportes submenu mixes the two "REPORTE" entries with an "EXE" option that
        ' uses the usual argument pattern.
        Dim intNominaImportadosNOMI As Integer = objMenuBusinessLayer.CreateMenuOption(intNominaInvertRep, "Recibos Nomina", "Recibos Nomina", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " AAI", Nothing, "", "VeltaRix") 'nominaS importadas

        ' Procesos passes an empty description, unlike most other submenus, which repeat their
        ' name.
        Dim iProcesos As Integer = objMenuBusinessLayer.CreateMenuItem(MenuId, "Procesos", "", "VeltaRix")
        ' These three options discard the returned id because nothing is placed under them. They
        ' pass m_InvertEXE without String.Format, so it reaches CreateMenuOption as it is rather
        ' than as formatted text.
        objMenuBusinessLayer.CreateMenuOption(iProcesos, "Verificación de tablas TMP", "", "EXE", m_InvertEXE, ExtraInfo & " PRILAZA_INVERT", Nothing, "", "VeltaRix")
        objMenuBusinessLayer.CreateMenuOption(iProcesos, "Limpiar Tablas INVERT", "Elimina todos los registro de Invert", "EXE", m_InvertEXE, ExtraInfo & " AAC", Nothing, "", "VeltaRix")
        objMenuBusinessLayer.CreateMenuOption(iProcesos, "Activar Carga Inicial", "Carga Inicial de Importacion XML", "EXE", m_InvertEXE, ExtraInfo & " AAD", Nothing, "", "VeltaRix")


        ' The submenus under iProcesos are created after its three options. The parent id is
        ' already in hand and is reused for three submenus.
        Dim pEmpleados As Integer = objMenuBusinessLayer.CreateMenuItem(iProcesos, "Empleados", "Empleados", "VeltaRix")
        ' The code " P20 " follows the same text pattern and gives "&USR &PASS P20 ".
        Dim pEBorradoFisicos As Integer = objMenuBusinessLayer.CreateMenuOption(pEmpleados, "Borrado Fisico", "Borrado Fisico", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " P20 ", Nothing, "", "VeltaRix") 'EmpleadosBORRADO FISICO

        Dim pRespaldos As Integer = objMenuBusinessLayer.CreateMenuItem(iProcesos, "Respaldos", "Respaldos", "VeltaRix")
        ' Both backup options pass Nothing for the icon, as does every option in the Procesos
        ' branch.
        Dim pRespaldo As Integer = objMenuBusinessLayer.CreateMenuOption(pRespaldos, "Respaldo", "Respaldo", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 30R ", Nothing, "", "VeltaRix") 'Respaldo
        Dim pRespaldobitacora As Integer = objMenuBusinessLayer.CreateMenuOption(pRespaldos, "Bitacora", "Bitacora", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 20B ", Nothing, "", "VeltaRix") 'Bitacora

        Dim pGenerales As Integer = objMenuBusinessLayer.CreateMenuItem(iProcesos, "Generales", "Generales", "VeltaRix")
        ' The method ends after this group. Nothing here records that the build ran, so the root
        ' entries checked by FindBy at the start are the only marker of a finished run.
        Dim pMenuOpciones As Integer = objMenuBusinessLayer.CreateMenuOption(pGenerales, "Menú Opciones", "Menú Opciones", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " PRO01 ", Nothing, "", "VeltaRix") 'Menu Opciones
        Dim pProgramaDesbloqueo As Integer = objMenuBusinessLayer.CreateMenuOption(pGenerales, "Desbloquear Usuario", "Desbloquear Usuario", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " P21 ", Nothing, "", "VeltaRix") 'Desbloquear Usuario
        ' The name and description are in different word order here ("Bitacora Operacion" and
        ' "Operacion Bitacora"), and each is stored as passed.
        Dim pProgramaBitacora As Integer = objMenuBusinessLayer.CreateMenuOption(pGenerales, "Bitacora Operacion", "Operacion Bitacora", "EXE", String.Format("{0}", m_InvertEXE), ExtraInfo & " 83 ", Nothing, "", "VeltaRix") 'Bitacora Operacion

    End Sub

End Class
End Namespace
