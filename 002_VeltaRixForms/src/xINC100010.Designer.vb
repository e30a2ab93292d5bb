Imports DevExpress.XtraBars

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xINC100010
    Inherits NASA.CONSOFT.WinForms.eBookGeneralRibbonForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xINC100010))
        Me.RibbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.BarButtonItemSave = New DevExpress.XtraBars.BarButtonItem()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.ButtonEditIdProyect = New DevExpress.XtraEditors.ButtonEdit()
        Me.RadioGroupTypeImport = New DevExpress.XtraEditors.RadioGroup()
        Me.RadioGroupMonth = New DevExpress.XtraEditors.RadioGroup()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.ButtonEditIdZalbeno = New DevExpress.XtraEditors.ButtonEdit()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.ComboBoxEditYear = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.RadioGroupTypeSummary = New DevExpress.XtraEditors.RadioGroup()
        Me.CheckEditProcessAutomatic = New DevExpress.XtraEditors.CheckEdit()
        Me.ButtonEditPathComprobante = New DevExpress.XtraEditors.ButtonEdit()
        Me.ComboBoxEditOrigin = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.ComboBoxEditTypeImport = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.ButtonEditOut = New DevExpress.XtraEditors.ButtonEdit()
        Me.CheckEditMove = New DevExpress.XtraEditors.CheckEdit()
        Me.ButtonEditIn = New DevExpress.XtraEditors.ButtonEdit()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Entrada = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.ButtonEditIdProyect.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadioGroupTypeImport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadioGroupMonth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.ButtonEditIdZalbeno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboBoxEditYear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadioGroupTypeSummary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEditProcessAutomatic.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonEditPathComprobante.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboBoxEditOrigin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboBoxEditTypeImport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonEditOut.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEditMove.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonEditIn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Entrada, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemSave})
        Me.RibbonControl.LargeImages = Me.GeneralSmallImageCollection
        Me.RibbonControl.MaxItemId = 11
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage1})
        Me.RibbonControl.Size = New System.Drawing.Size(756, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.LayoutControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(756, 420)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageSize = New System.Drawing.Size(32, 32)
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "Save 2.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Bitacora.png")
        '
        'RibbonPage1
        '
        Me.RibbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup1})
        Me.RibbonPage1.Name = "RibbonPage1"
        Me.RibbonPage1.Text = "General"
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.ItemLinks.Add(Me.BarButtonItemSave)
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        '
        'BarButtonItemSave
        '
        Me.BarButtonItemSave.Caption = "Guardar"
        Me.BarButtonItemSave.Id = 9
        Me.BarButtonItemSave.ImageOptions.LargeImageIndex = 0
        Me.BarButtonItemSave.Name = "BarButtonItemSave"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.ButtonEditIdProyect)
        Me.LayoutControl1.Controls.Add(Me.RadioGroupTypeImport)
        Me.LayoutControl1.Controls.Add(Me.RadioGroupMonth)
        Me.LayoutControl1.Controls.Add(Me.GroupControl1)
        Me.LayoutControl1.Controls.Add(Me.ComboBoxEditYear)
        Me.LayoutControl1.Controls.Add(Me.RadioGroupTypeSummary)
        Me.LayoutControl1.Controls.Add(Me.CheckEditProcessAutomatic)
        Me.LayoutControl1.Controls.Add(Me.ButtonEditPathComprobante)
        Me.LayoutControl1.Controls.Add(Me.ComboBoxEditOrigin)
        Me.LayoutControl1.Controls.Add(Me.ComboBoxEditTypeImport)
        Me.LayoutControl1.Controls.Add(Me.ButtonEditOut)
        Me.LayoutControl1.Controls.Add(Me.CheckEditMove)
        Me.LayoutControl1.Controls.Add(Me.ButtonEditIn)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.HiddenItems.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem5, Me.LayoutControlItem1})
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(268, 211, 650, 400)
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(756, 420)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'ButtonEditIdProyect
        '
        Me.ButtonEditIdProyect.Location = New System.Drawing.Point(179, 95)
        Me.ButtonEditIdProyect.MenuManager = Me.RibbonControl
        Me.ButtonEditIdProyect.Name = "ButtonEditIdProyect"
        Me.ButtonEditIdProyect.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ButtonEditIdProyect.Size = New System.Drawing.Size(553, 20)
        Me.ButtonEditIdProyect.StyleController = Me.LayoutControl1
        Me.ButtonEditIdProyect.TabIndex = 25
        '
        'RadioGroupTypeImport
        '
        Me.RadioGroupTypeImport.Location = New System.Drawing.Point(179, 66)
        Me.RadioGroupTypeImport.MenuManager = Me.RibbonControl
        Me.RadioGroupTypeImport.Name = "RadioGroupTypeImport"
        Me.RadioGroupTypeImport.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RadioGroupTypeImport.Properties.Appearance.Options.UseBackColor = True
        Me.RadioGroupTypeImport.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Detalle"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Catalogo SAT")})
        Me.RadioGroupTypeImport.Size = New System.Drawing.Size(246, 25)
        Me.RadioGroupTypeImport.StyleController = Me.LayoutControl1
        Me.RadioGroupTypeImport.TabIndex = 24
        '
        'RadioGroupMonth
        '
        Me.RadioGroupMonth.Location = New System.Drawing.Point(510, 255)
        Me.RadioGroupMonth.MenuManager = Me.RibbonControl
        Me.RadioGroupMonth.Name = "RadioGroupMonth"
        Me.RadioGroupMonth.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RadioGroupMonth.Properties.Appearance.Options.UseBackColor = True
        Me.RadioGroupMonth.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Todos los meses"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Mes actual")})
        Me.RadioGroupMonth.Size = New System.Drawing.Size(222, 25)
        Me.RadioGroupMonth.StyleController = Me.LayoutControl1
        Me.RadioGroupMonth.TabIndex = 23
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.LayoutControl2)
        Me.GroupControl1.Location = New System.Drawing.Point(12, 325)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(732, 83)
        Me.GroupControl1.TabIndex = 22
        Me.GroupControl1.Text = "Proyecto Externo"
        '
        'LayoutControl2
        '
        Me.LayoutControl2.Controls.Add(Me.ButtonEditIdZalbeno)
        Me.LayoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl2.Location = New System.Drawing.Point(2, 20)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl2.Root = Me.LayoutControlGroup3
        Me.LayoutControl2.Size = New System.Drawing.Size(728, 61)
        Me.LayoutControl2.TabIndex = 0
        Me.LayoutControl2.Text = "LayoutControl2"
        '
        'ButtonEditIdZalbeno
        '
        Me.ButtonEditIdZalbeno.Location = New System.Drawing.Point(103, 12)
        Me.ButtonEditIdZalbeno.MenuManager = Me.RibbonControl
        Me.ButtonEditIdZalbeno.Name = "ButtonEditIdZalbeno"
        Me.ButtonEditIdZalbeno.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ButtonEditIdZalbeno.Size = New System.Drawing.Size(613, 20)
        Me.ButtonEditIdZalbeno.StyleController = Me.LayoutControl2
        Me.ButtonEditIdZalbeno.TabIndex = 4
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem9, Me.EmptySpaceItem2})
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(728, 61)
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.ButtonEditIdZalbeno
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(708, 24)
        Me.LayoutControlItem9.Text = "Id Proyecto Zalbeno"
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(88, 13)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 24)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(708, 17)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'ComboBoxEditYear
        '
        Me.ComboBoxEditYear.Location = New System.Drawing.Point(179, 255)
        Me.ComboBoxEditYear.MenuManager = Me.RibbonControl
        Me.ComboBoxEditYear.Name = "ComboBoxEditYear"
        Me.ComboBoxEditYear.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxEditYear.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ComboBoxEditYear.Size = New System.Drawing.Size(172, 20)
        Me.ComboBoxEditYear.StyleController = Me.LayoutControl1
        Me.ComboBoxEditYear.TabIndex = 20
        '
        'RadioGroupTypeSummary
        '
        Me.RadioGroupTypeSummary.AutoSizeInLayoutControl = True
        Me.RadioGroupTypeSummary.Location = New System.Drawing.Point(179, 284)
        Me.RadioGroupTypeSummary.MenuManager = Me.RibbonControl
        Me.RadioGroupTypeSummary.Name = "RadioGroupTypeSummary"
        Me.RadioGroupTypeSummary.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RadioGroupTypeSummary.Properties.Appearance.Options.UseBackColor = True
        Me.RadioGroupTypeSummary.Properties.Columns = 2
        Me.RadioGroupTypeSummary.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Resumen"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Detalle")})
        Me.RadioGroupTypeSummary.Size = New System.Drawing.Size(172, 25)
        Me.RadioGroupTypeSummary.StyleController = Me.LayoutControl1
        Me.RadioGroupTypeSummary.TabIndex = 18
        '
        'CheckEditProcessAutomatic
        '
        Me.CheckEditProcessAutomatic.Location = New System.Drawing.Point(24, 232)
        Me.CheckEditProcessAutomatic.MenuManager = Me.RibbonControl
        Me.CheckEditProcessAutomatic.Name = "CheckEditProcessAutomatic"
        Me.CheckEditProcessAutomatic.Properties.Caption = "Importación  Automático"
        Me.CheckEditProcessAutomatic.Size = New System.Drawing.Size(708, 19)
        Me.CheckEditProcessAutomatic.StyleController = Me.LayoutControl1
        Me.CheckEditProcessAutomatic.TabIndex = 17
        '
        'ButtonEditPathComprobante
        '
        Me.ButtonEditPathComprobante.Location = New System.Drawing.Point(194, 313)
        Me.ButtonEditPathComprobante.MenuManager = Me.RibbonControl
        Me.ButtonEditPathComprobante.Name = "ButtonEditPathComprobante"
        Me.ButtonEditPathComprobante.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ButtonEditPathComprobante.Size = New System.Drawing.Size(521, 20)
        Me.ButtonEditPathComprobante.StyleController = Me.LayoutControl1
        Me.ButtonEditPathComprobante.TabIndex = 11
        '
        'ComboBoxEditOrigin
        '
        Me.ComboBoxEditOrigin.Location = New System.Drawing.Point(179, 42)
        Me.ComboBoxEditOrigin.MenuManager = Me.RibbonControl
        Me.ComboBoxEditOrigin.Name = "ComboBoxEditOrigin"
        Me.ComboBoxEditOrigin.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxEditOrigin.Properties.Items.AddRange(New Object() {"XML", "AUDITANET", "GUARDATA", "RECIBONET"})
        Me.ComboBoxEditOrigin.Size = New System.Drawing.Size(553, 20)
        Me.ComboBoxEditOrigin.StyleController = Me.LayoutControl1
        Me.ComboBoxEditOrigin.TabIndex = 9
        '
        'ComboBoxEditTypeImport
        '
        Me.ComboBoxEditTypeImport.Location = New System.Drawing.Point(182, 178)
        Me.ComboBoxEditTypeImport.MenuManager = Me.RibbonControl
        Me.ComboBoxEditTypeImport.Name = "ComboBoxEditTypeImport"
        Me.ComboBoxEditTypeImport.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ComboBoxEditTypeImport.Properties.Items.AddRange(New Object() {"DETALLE", "CATALOGOS SAT"})
        Me.ComboBoxEditTypeImport.Size = New System.Drawing.Size(545, 20)
        Me.ComboBoxEditTypeImport.StyleController = Me.LayoutControl1
        Me.ComboBoxEditTypeImport.TabIndex = 8
        '
        'ButtonEditOut
        '
        Me.ButtonEditOut.Location = New System.Drawing.Point(179, 166)
        Me.ButtonEditOut.MenuManager = Me.RibbonControl
        Me.ButtonEditOut.Name = "ButtonEditOut"
        Me.ButtonEditOut.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ButtonEditOut.Size = New System.Drawing.Size(553, 20)
        Me.ButtonEditOut.StyleController = Me.LayoutControl1
        Me.ButtonEditOut.TabIndex = 7
        '
        'CheckEditMove
        '
        Me.CheckEditMove.Location = New System.Drawing.Point(24, 143)
        Me.CheckEditMove.MenuManager = Me.RibbonControl
        Me.CheckEditMove.Name = "CheckEditMove"
        Me.CheckEditMove.Properties.Caption = "Mover xml"
        Me.CheckEditMove.Size = New System.Drawing.Size(708, 19)
        Me.CheckEditMove.StyleController = Me.LayoutControl1
        Me.CheckEditMove.TabIndex = 6
        '
        'ButtonEditIn
        '
        Me.ButtonEditIn.Location = New System.Drawing.Point(179, 119)
        Me.ButtonEditIn.MenuManager = Me.RibbonControl
        Me.ButtonEditIn.Name = "ButtonEditIn"
        Me.ButtonEditIn.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.ButtonEditIn.Size = New System.Drawing.Size(553, 20)
        Me.ButtonEditIn.StyleController = Me.LayoutControl1
        Me.ButtonEditIn.TabIndex = 5
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.ComboBoxEditTypeImport
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 166)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(719, 24)
        Me.LayoutControlItem5.Text = "Tipo importación xml"
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(167, 13)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.ButtonEditPathComprobante
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 81)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(695, 24)
        Me.LayoutControlItem1.Text = "Directorio de salida  de importación"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(167, 13)
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup2, Me.LayoutControlItem13, Me.LayoutControlGroup4})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(756, 420)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem8, Me.LayoutControlItem7, Me.EmptySpaceItem1, Me.LayoutControlItem12, Me.LayoutControlItem2})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 190)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(736, 123)
        Me.LayoutControlGroup2.Text = "Configuración Automática"
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.CheckEditProcessAutomatic
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(712, 23)
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.RadioGroupTypeSummary
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 52)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(331, 29)
        Me.LayoutControlItem7.Text = "Tipo de resumen de importación"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(152, 13)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(331, 52)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(381, 29)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.RadioGroupMonth
        Me.LayoutControlItem12.ControlAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.LayoutControlItem12.Location = New System.Drawing.Point(331, 23)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(224, 29)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(381, 29)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.Text = "Periodo"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(152, 13)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.ComboBoxEditYear
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 23)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(331, 29)
        Me.LayoutControlItem2.Text = "Año Inicio del  Ejercicio"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(152, 13)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.GroupControl1
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 313)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(736, 87)
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlGroup4
        '
        Me.LayoutControlGroup4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem6, Me.Entrada, Me.LayoutControlItem4, Me.LayoutControlItem3, Me.LayoutControlItem10, Me.LayoutControlItem11, Me.EmptySpaceItem3})
        Me.LayoutControlGroup4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup4.Name = "LayoutControlGroup4"
        Me.LayoutControlGroup4.Size = New System.Drawing.Size(736, 190)
        Me.LayoutControlGroup4.Text = "Configuración General"
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.ComboBoxEditOrigin
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(712, 24)
        Me.LayoutControlItem6.Text = "Tipo origen de datos"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(152, 13)
        '
        'Entrada
        '
        Me.Entrada.Control = Me.ButtonEditIn
        Me.Entrada.Location = New System.Drawing.Point(0, 77)
        Me.Entrada.Name = "Entrada"
        Me.Entrada.Size = New System.Drawing.Size(712, 24)
        Me.Entrada.Text = "Directorio de entrada xml"
        Me.Entrada.TextSize = New System.Drawing.Size(152, 13)
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.ButtonEditOut
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 124)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(712, 24)
        Me.LayoutControlItem4.Text = "Directorio de salida xml"
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(152, 13)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.CheckEditMove
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 101)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(712, 23)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.RadioGroupTypeImport
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(405, 29)
        Me.LayoutControlItem10.Text = "Tipo importación xml"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(152, 13)
        '
        'LayoutControlItem11
        '
        Me.LayoutControlItem11.Control = Me.ButtonEditIdProyect
        Me.LayoutControlItem11.Location = New System.Drawing.Point(0, 53)
        Me.LayoutControlItem11.Name = "LayoutControlItem11"
        Me.LayoutControlItem11.Size = New System.Drawing.Size(712, 24)
        Me.LayoutControlItem11.Text = "ID Proyecto "
        Me.LayoutControlItem11.TextSize = New System.Drawing.Size(152, 13)
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(405, 24)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(307, 29)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'xINC100010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(756, 581)
        Me.Name = "xINC100010"
        Me.Text = "xINC100010"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.ButtonEditIdProyect.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadioGroupTypeImport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadioGroupMonth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.ButtonEditIdZalbeno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboBoxEditYear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadioGroupTypeSummary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEditProcessAutomatic.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonEditPathComprobante.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboBoxEditOrigin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboBoxEditTypeImport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonEditOut.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEditMove.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonEditIn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Entrada, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BarButtonItemSave As BarButtonItem
    Friend WithEvents RibbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents ComboBoxEditOrigin As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ComboBoxEditTypeImport As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents ButtonEditOut As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents CheckEditMove As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ButtonEditIn As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents Entrada As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ButtonEditPathComprobante As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents CheckEditProcessAutomatic As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RadioGroupTypeSummary As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ComboBoxEditYear As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents ButtonEditIdZalbeno As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents RadioGroupMonth As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RadioGroupTypeImport As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup4 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ButtonEditIdProyect As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
End Class
