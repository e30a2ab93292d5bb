' Stand-in for DevExpress written for this project (DevExpress.XtraBars and .Ribbon): the ribbon is a
' tab control of pages, each page a row of groups, each group real buttons for its linked items.
Imports DevExpress.Utils

Namespace DevExpress.XtraBars

    Public Enum BarItemVisibility
        Always
        Never
        OnlyInCustomizing
        OnlyInRuntime
    End Enum

    Public Class ItemClickEventArgs
        Inherits EventArgs

        Public Sub New(item As BarItem, link As Object)
            Me.Item = item
            Me.Link = link
        End Sub

        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Link As Object
    End Class

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public Class BarItemImageOptions
        Friend Changed As Action
        Private m_LargeImageIndex As Integer = -1

        Public Property LargeImageIndex As Integer
            Get
                Return m_LargeImageIndex
            End Get
            Set(value As Integer)
                m_LargeImageIndex = value
                If Changed IsNot Nothing Then Changed()
            End Set
        End Property
    End Class

    ''' <summary>An item of the ribbon or status bar. Its buttons follow Caption, Enabled and Visibility.</summary>
    Public MustInherit Class BarItem
        Inherits Component

        Private m_Caption As String = String.Empty
        Private m_Enabled As Boolean = True
        Private m_Visibility As BarItemVisibility = BarItemVisibility.Always

        Friend Event Changed As EventHandler
        Public Event ItemClick As ItemClickEventHandler

        Protected Sub New()
            ImageOptions.Changed = AddressOf OnChanged
        End Sub

        Public Property Id As Integer
        Public Property Name As String = String.Empty
        Public Property SuperTip As SuperToolTip

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ImageOptions As New BarItemImageOptions

        Public Property Caption As String
            Get
                Return m_Caption
            End Get
            Set(value As String)
                m_Caption = If(value, String.Empty)
                OnChanged()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return m_Enabled
            End Get
            Set(value As Boolean)
                m_Enabled = value
                OnChanged()
            End Set
        End Property

        Public Property Visibility As BarItemVisibility
            Get
                Return m_Visibility
            End Get
            Set(value As BarItemVisibility)
                m_Visibility = value
                OnChanged()
            End Set
        End Property

        Private Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Raises ItemClick, as a click on its button does; nothing happens while it is disabled.</summary>
        Public Sub PerformClick()
            If Not m_Enabled Then Return
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me, Nothing))
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarItem
    End Class

    Public Class BarStaticItem
        Inherits BarItem
    End Class

End Namespace

Namespace DevExpress.XtraBars.Ribbon

    Public Class RibbonQuickAccessToolbar
        ''' <summary>
        ''' This flag is only stored: the stub draws no quick access toolbar, whereas the DevExpress
        ''' ribbon shows one next to the tabs.
        ''' </summary>
        Public Property ShowCustomizeItem As Boolean = True
    End Class

    Public Class RibbonPageGroup
        Inherits Component

        Private m_Text As String = String.Empty
        Friend Page As RibbonPage

        Public Sub New()
            ItemLinks.Changed = AddressOf OnChanged
        End Sub

        Public Property Name As String = String.Empty

        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = If(value, String.Empty)
                OnChanged()
            End Set
        End Property

        ''' <summary>The items shown as buttons in this group, in order.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ItemLinks As New OwnedCollection(Of BarItem)

        Private Sub OnChanged()
            If Page IsNot Nothing Then Page.OnChanged()
        End Sub
    End Class

    Public Class RibbonPage
        Inherits Component

        Private m_Text As String = String.Empty
        Friend Ribbon As RibbonControl

        Public Sub New()
            Groups.Added = Sub(g) g.Page = Me
            Groups.Changed = AddressOf OnChanged
        End Sub

        Public Property Name As String = String.Empty

        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = If(value, String.Empty)
                OnChanged()
            End Set
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Groups As New OwnedCollection(Of RibbonPageGroup)

        Friend Sub OnChanged()
            If Ribbon IsNot Nothing Then Ribbon.OnStructureChanged()
        End Sub
    End Class

    ''' <summary>The ribbon: a tab per page; each group is a captioned box of buttons raising their items' ItemClick.</summary>
    Public Class RibbonControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly m_Tabs As TabControl
        Private ReadOnly m_Bindings As New List(Of KeyValuePair(Of BarItem, EventHandler))
        Private m_InitCount As Integer
        Private m_LargeImages As Object

        Public Sub New()
            Height = 130
            m_Tabs = New TabControl() With {.Dock = DockStyle.Fill}
            Controls.Add(m_Tabs)
            Pages.Added = Sub(p) p.Ribbon = Me
            Pages.Changed = AddressOf OnStructureChanged
        End Sub

        Public ReadOnly Property ExpandCollapseItem As New BarButtonItem

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Items As New OwnedCollection(Of BarItem)

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Pages As New OwnedCollection(Of RibbonPage)

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Toolbar As New RibbonQuickAccessToolbar

        Public Property MaxItemId As Integer

        ''' <summary>An ImageCollection (or ImageList); an item's LargeImageIndex picks its image.</summary>
        Public Property LargeImages As Object
            Get
                Return m_LargeImages
            End Get
            Set(value As Object)
                m_LargeImages = value
                OnStructureChanged()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_InitCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If m_InitCount > 0 Then m_InitCount -= 1
            OnStructureChanged()
        End Sub

        Friend Sub OnStructureChanged()
            If m_InitCount = 0 Then Rebuild()
        End Sub

        Private Function GetLargeImage(index As Integer) As Image
            If index < 0 Then Return Nothing
            Dim img As Image = Nothing
            If TypeOf m_LargeImages Is ImageCollection Then
                img = DirectCast(m_LargeImages, ImageCollection).Images(index)
            ElseIf TypeOf m_LargeImages Is ImageList Then
                Dim list As ImageList = DirectCast(m_LargeImages, ImageList)
                If index < list.Images.Count Then img = list.Images(index)
            End If
            If img IsNot Nothing AndAlso (img.Width > 32 OrElse img.Height > 32) Then img = New Bitmap(img, New Size(32, 32))
            Return img
        End Function

        Private Sub Rebuild()
            For Each binding In m_Bindings
                RemoveHandler binding.Key.Changed, binding.Value
            Next
            m_Bindings.Clear()
            For Each tp As TabPage In m_Tabs.TabPages.Cast(Of TabPage)().ToList()
                tp.Dispose()
            Next
            m_Tabs.TabPages.Clear()
            For Each page As RibbonPage In Pages
                Dim tp As New TabPage(page.Text) With {.BackColor = SystemColors.ControlLightLight}
                Dim row As New FlowLayoutPanel() With {.Dock = DockStyle.Fill, .WrapContents = False, .AutoScroll = True, .Padding = New Padding(2)}
                For Each group As RibbonPageGroup In page.Groups
                    row.Controls.Add(CreateGroupBox(group))
                Next
                tp.Controls.Add(row)
                m_Tabs.TabPages.Add(tp)
            Next
            m_Tabs.Visible = Pages.Count > 0
        End Sub

        Private Function CreateGroupBox(group As RibbonPageGroup) As Control
            Dim box As New Panel() With {.BorderStyle = BorderStyle.FixedSingle, .Margin = New Padding(2)}
            Dim caption As New Label() With {.Text = group.Text, .Dock = DockStyle.Bottom, .Height = 16,
                                             .TextAlign = ContentAlignment.MiddleCenter, .ForeColor = SystemColors.GrayText}
            Dim buttons As New FlowLayoutPanel() With {.Dock = DockStyle.Fill, .WrapContents = False, .Padding = New Padding(1)}
            For Each item As BarItem In group.ItemLinks
                buttons.Controls.Add(CreateButton(item))
            Next
            box.Controls.Add(buttons)
            box.Controls.Add(caption)
            Dim width As Integer = 0
            For Each b As Control In buttons.Controls
                width += b.Width + b.Margin.Horizontal
            Next
            box.Size = New Size(Math.Max(width + 6, 60), 88)
            Return box
        End Function

        Private Function CreateButton(item As BarItem) As Button
            Dim b As New Button() With {.Size = New Size(84, 64), .Margin = New Padding(1), .FlatStyle = FlatStyle.Flat,
                                        .TextImageRelation = TextImageRelation.ImageAboveText, .Tag = item}
            b.FlatAppearance.BorderSize = 0
            AddHandler b.Click, Sub(s, e) item.PerformClick()
            Dim update As EventHandler = Sub(s, e) UpdateButton(b, item)
            AddHandler item.Changed, update
            m_Bindings.Add(New KeyValuePair(Of BarItem, EventHandler)(item, update))
            UpdateButton(b, item)
            Return b
        End Function

        Private Sub UpdateButton(b As Button, item As BarItem)
            If b.IsDisposed Then Return
            If b.IsHandleCreated AndAlso b.InvokeRequired Then
                b.BeginInvoke(New Action(Sub() UpdateButton(b, item)))
                Return
            End If
            b.Text = item.Caption
            b.Image = GetLargeImage(item.ImageOptions.LargeImageIndex)
            b.Enabled = item.Enabled
            ' OnlyInCustomizing and OnlyInRuntime both leave the button visible here. In
            ' DevExpress, an item set to OnlyInCustomizing is hidden at runtime and shown only
            ' while the ribbon is being customized.
            b.Visible = item.Visibility <> BarItemVisibility.Never
        End Sub
    End Class

    ''' <summary>A status bar showing the captions of its linked items.</summary>
    Public Class RibbonStatusBar
        Inherits Control

        Private ReadOnly m_Row As FlowLayoutPanel
        Private ReadOnly m_Bindings As New List(Of KeyValuePair(Of BarItem, EventHandler))

        Public Sub New()
            Height = 31
            BackColor = SystemColors.Control
            m_Row = New FlowLayoutPanel() With {.Dock = DockStyle.Fill, .WrapContents = False}
            Controls.Add(m_Row)
            ItemLinks.Changed = AddressOf Rebuild
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ItemLinks As New OwnedCollection(Of BarItem)

        Private Sub Rebuild()
            For Each binding In m_Bindings
                RemoveHandler binding.Key.Changed, binding.Value
            Next
            m_Bindings.Clear()
            m_Row.Controls.Clear()
            For Each item As BarItem In ItemLinks
                Dim barItem As BarItem = item
                Dim label As New Label() With {.AutoSize = True, .Margin = New Padding(8, 8, 8, 0)}
                Dim update As EventHandler = Sub(s, e) UpdateLabel(label, barItem)
                AddHandler barItem.Changed, update
                m_Bindings.Add(New KeyValuePair(Of BarItem, EventHandler)(barItem, update))
                UpdateLabel(label, barItem)
                m_Row.Controls.Add(label)
            Next
        End Sub

        Private Sub UpdateLabel(label As Label, item As BarItem)
            If label.IsDisposed Then Return
            If label.IsHandleCreated AndAlso label.InvokeRequired Then
                label.BeginInvoke(New Action(Sub() UpdateLabel(label, item)))
                Return
            End If
            label.Text = item.Caption
            ' As on the ribbon, only Never hides the label here. DevExpress hides
            ' OnlyInCustomizing items outside customization.
            label.Visible = item.Visibility <> BarItemVisibility.Never
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, 0, Width, 0)
        End Sub
    End Class

End Namespace
