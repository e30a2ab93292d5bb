' Stand-in for the host platform's class NASA.CONSOFT.WinForms.eBookGeneralRibbonForm: the base of
' the module's screens. Ribbon on top, ClientPanel below it, a 31-px status bar at the bottom with the
' form's name and the program message. Everything is built before the derived InitializeComponent runs.
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon

Namespace NASA.CONSOFT.WinForms

    Public Class eBookGeneralRibbonForm
        Inherits Form

        Private components As System.ComponentModel.IContainer

        Protected Friend RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
        Protected Friend ClientPanel As DevExpress.XtraEditors.PanelControl
        Protected Friend GeneralSmallImageCollection As DevExpress.Utils.ImageCollection
        Protected Friend RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Protected Friend FormNameBarStaticItem As BarStaticItem

        Private StatusBar As RibbonStatusBar
        Private ProgramMessageBarStaticItem As BarStaticItem

        ''' <summary>False while a screen handles an event, so that a second one is not started.</summary>
        Public bEnableEvents As Boolean = True

        Public Sub New()
            InitializeComponent()
        End Sub

        ''' <summary>Shows the message in the status bar; "" hides it.</summary>
        Public Sub SetProgramMessage(message As String)
            ProgramMessageBarStaticItem.Caption = If(message, String.Empty)
            ProgramMessageBarStaticItem.Visibility = If(String.IsNullOrEmpty(message), BarItemVisibility.Never, BarItemVisibility.Always)
        End Sub

        ''' <summary>The message shown in the status bar ("" when hidden).</summary>
        Public ReadOnly Property ProgramMessage As String
            Get
                Return ProgramMessageBarStaticItem.Caption
            End Get
        End Property

        Protected Overrides Sub Dispose(disposing As Boolean)
            Try
                If disposing AndAlso components IsNot Nothing Then components.Dispose()
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        Private Sub InitializeComponent()
            components = New System.ComponentModel.Container()
            RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
            ClientPanel = New DevExpress.XtraEditors.PanelControl()
            GeneralSmallImageCollection = New DevExpress.Utils.ImageCollection(components)
            RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
            FormNameBarStaticItem = New BarStaticItem()
            ProgramMessageBarStaticItem = New BarStaticItem()
            StatusBar = New RibbonStatusBar()
            SuspendLayout()

            RibbonControl.BeginInit()
            RibbonControl.Name = "RibbonControl"
            RibbonControl.Dock = DockStyle.Top
            RibbonControl.Height = 130
            RibbonControl.LargeImages = GeneralSmallImageCollection
            FormNameBarStaticItem.Id = 1
            FormNameBarStaticItem.Name = "FormNameBarStaticItem"
            ProgramMessageBarStaticItem.Id = 2
            ProgramMessageBarStaticItem.Name = "ProgramMessageBarStaticItem"
            ProgramMessageBarStaticItem.Visibility = BarItemVisibility.Never
            RibbonControl.Items.AddRange(New BarItem() {FormNameBarStaticItem, ProgramMessageBarStaticItem})
            RibbonControl.MaxItemId = 9
            RibbonControl.EndInit()

            ClientPanel.Name = "ClientPanel"
            ClientPanel.Dock = DockStyle.Fill

            GeneralSmallImageCollection.ImageSize = New Size(32, 32)

            RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"

            StatusBar.Name = "StatusBar"
            StatusBar.Dock = DockStyle.Bottom
            StatusBar.Height = 31
            StatusBar.ItemLinks.AddRange(New BarItem() {FormNameBarStaticItem, ProgramMessageBarStaticItem})

            ' The fill panel first, so that it takes what the docked bars leave.
            Controls.Add(ClientPanel)
            Controls.Add(StatusBar)
            Controls.Add(RibbonControl)
            ClientSize = New Size(778, 582)
            Name = "eBookGeneralRibbonForm"
            Text = "eBookGeneralRibbonForm"
            ResumeLayout(False)
        End Sub

    End Class

End Namespace
