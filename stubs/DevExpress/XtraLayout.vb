' Stand-in for DevExpress written for this project (DevExpress.XtraLayout): the layout keeps the
' designer's absolute control positions; it only draws the item labels and group captions and hides
' the hidden items' controls.
Imports DevExpress.Utils

Namespace DevExpress.XtraLayout

    Public Enum SizeConstraintsType
        [Default]
        Custom
        SupportHorzAlignment
    End Enum

    Public MustInherit Class BaseLayoutItem
        Inherits Component
        Implements ISupportInitialize

        Friend IsHidden As Boolean

        Public Property Name As String = String.Empty
        Public Property Text As String = String.Empty
        Public Property TextVisible As Boolean = True
        Public Property TextSize As Size
        Public Property Location As Point
        Public Property Size As Size

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class LayoutControlItem
        Inherits BaseLayoutItem

        Private m_Control As Control

        ''' <summary>The control whose label this item draws (to its left, TextSize.Width wide).</summary>
        Public Property Control As Control
            Get
                Return m_Control
            End Get
            Set(value As Control)
                m_Control = value
                If IsHidden AndAlso value IsNot Nothing Then value.Visible = False
            End Set
        End Property

        ''' <summary>
        ''' ControlAlignment, MinSize, MaxSize and SizeConstraintsType are only stored in this stub,
        ''' and nothing here reads them. DevExpress uses MinSize and MaxSize under a Custom
        ''' SizeConstraintsType to limit how far the item can shrink or grow.
        ''' </summary>
        Public Property ControlAlignment As ContentAlignment = ContentAlignment.MiddleCenter
        Public Property MinSize As Size
        Public Property MaxSize As Size
        Public Property SizeConstraintsType As SizeConstraintsType
    End Class

    Public Class EmptySpaceItem
        Inherits BaseLayoutItem

        ''' <summary>
        ''' Only stored here: this stub draws no hot-track highlight over empty space, unlike
        ''' DevExpress.
        ''' </summary>
        Public Property AllowHotTrack As Boolean = True
    End Class

    Public Class LayoutControlGroup
        Inherits BaseLayoutItem

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Items As New OwnedCollection(Of BaseLayoutItem)

        Public Property EnableIndentsWithoutBorders As DefaultBoolean = DefaultBoolean.Default
        Public Property GroupBordersVisible As Boolean = True
    End Class

    ''' <summary>
    ''' These option classes only hold their values in this stub, which has no customization form
    ''' and no drag-and-drop. DevExpress uses them to place its customization form at design time
    ''' and to render dragged items.
    ''' </summary>
    Public Class LayoutOptionsCustomizationForm
        Public Property DesignTimeCustomizationFormPositionAndSize As Rectangle
    End Class

    Public Class LayoutOptionsView
        Public Property UseDefaultDragAndDropRendering As Boolean = True
    End Class

    ''' <summary>A panel whose controls keep their designer bounds; it paints the labels and captions of Root.</summary>
    Public Class LayoutControl
        Inherits Panel
        Implements ISupportInitialize

        Private m_Root As LayoutControlGroup
        Private m_InitCount As Integer
        Private m_Scale As New SizeF(1, 1)

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
            HiddenItems.Added = Sub(item)
                                    item.IsHidden = True
                                    If m_InitCount = 0 Then ApplyHiddenItems()
                                End Sub
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property HiddenItems As New OwnedCollection(Of BaseLayoutItem)

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property OptionsCustomizationForm As New LayoutOptionsCustomizationForm

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property OptionsView As New LayoutOptionsView

        Public Property Root As LayoutControlGroup
            Get
                Return m_Root
            End Get
            Set(value As LayoutControlGroup)
                m_Root = value
                Invalidate()
            End Set
        End Property

        Private Sub ApplyHiddenItems()
            For Each item As LayoutControlItem In HiddenItems.OfType(Of LayoutControlItem)()
                If item.Control IsNot Nothing Then item.Control.Visible = False
            Next
            Invalidate()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_InitCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If m_InitCount > 0 Then m_InitCount -= 1
            If m_InitCount = 0 Then ApplyHiddenItems()
        End Sub

        Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
            MyBase.ScaleControl(factor, specified)
            m_Scale = New SizeF(m_Scale.Width * factor.Width, m_Scale.Height * factor.Height)
        End Sub

        ''' <summary>
        ''' Painting only adds labels and captions, and a resize just repaints (ResizeRedraw).
        ''' Unlike DevExpress, which re-arranges and stretches the items to the control's new size,
        ''' nothing here moves or resizes a child control.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If m_Root IsNot Nothing Then PaintGroup(e.Graphics, m_Root, m_Root.Location, True)
        End Sub

        Private Function Scaled(r As Rectangle) As Rectangle
            Return New Rectangle(CInt(r.X * m_Scale.Width), CInt(r.Y * m_Scale.Height), CInt(r.Width * m_Scale.Width), CInt(r.Height * m_Scale.Height))
        End Function

        ' A group with borders has its caption band on top (30 px to the content, 12 without caption)
        ' and 12 px at the other sides; a borderless root indents its content by 10 px.
        Private Sub PaintGroup(g As Graphics, group As LayoutControlGroup, origin As Point, isRoot As Boolean)
            Dim content As Point
            If group.GroupBordersVisible Then
                Dim r As Rectangle = Scaled(New Rectangle(origin.X, origin.Y, Math.Max(0, group.Size.Width - 1), Math.Max(0, group.Size.Height - 1)))
                Using pen As New Pen(SystemColors.ControlDark)
                    g.DrawRectangle(pen, r)
                End Using
                If group.TextVisible Then
                    Dim band As New Rectangle(r.X + 1, r.Y + 1, Math.Max(0, r.Width - 1), CInt(20 * m_Scale.Height))
                    Using brush As New SolidBrush(SystemColors.ControlLight)
                        g.FillRectangle(brush, band)
                    End Using
                    Dim caption As String = If(String.IsNullOrEmpty(group.Text), group.Name, group.Text)
                    Using bold As New Font(Font, FontStyle.Bold)
                        TextRenderer.DrawText(g, caption, bold, New Rectangle(band.X + 6, band.Y, Math.Max(0, band.Width - 8), band.Height), ForeColor,
                                              TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                    End Using
                    content = New Point(origin.X + 12, origin.Y + 30)
                Else
                    content = New Point(origin.X + 12, origin.Y + 12)
                End If
            ElseIf isRoot AndAlso group.EnableIndentsWithoutBorders <> DefaultBoolean.False Then
                content = New Point(origin.X + 10, origin.Y + 10)
            Else
                content = origin
            End If
            For Each item As BaseLayoutItem In group.Items
                If item.IsHidden Then Continue For
                Dim itemOrigin As New Point(content.X + item.Location.X, content.Y + item.Location.Y)
                If TypeOf item Is LayoutControlGroup Then
                    PaintGroup(g, DirectCast(item, LayoutControlGroup), itemOrigin, False)
                ElseIf TypeOf item Is LayoutControlItem Then
                    PaintLabel(g, DirectCast(item, LayoutControlItem))
                End If
            Next
        End Sub

        ' The label sits left of the control: Text, or the item's Name when it has no Text.
        Private Sub PaintLabel(g As Graphics, item As LayoutControlItem)
            Dim c As Control = item.Control
            If c Is Nothing OrElse Not c.Visible OrElse c.Parent IsNot Me Then Return
            If Not item.TextVisible OrElse item.TextSize.Width <= 0 Then Return
            Dim label As String = If(String.IsNullOrEmpty(item.Text), item.Name, item.Text)
            Dim width As Integer = CInt(item.TextSize.Width * m_Scale.Width)
            Dim r As New Rectangle(c.Left - 3 - width, c.Top, width + 2, c.Height)
            TextRenderer.DrawText(g, label, Font, r, ForeColor,
                                  TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)
        End Sub
    End Class

End Namespace
