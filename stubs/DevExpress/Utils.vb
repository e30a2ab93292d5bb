' Stand-in for DevExpress written for this project (DevExpress.Utils, DevExpress.Data): thin
' classes over System.Windows.Forms with only the members the screens and the library use.
Imports System.Collections.ObjectModel
Imports System.Globalization

Namespace DevExpress.Utils

    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Enum FormatType
        None
        Numeric
        DateTime
        Custom
    End Enum

    ''' <summary>A collection that tells its owner when it changes; AddRange takes the designers' arrays.</summary>
    Public Class OwnedCollection(Of T)
        Inherits Collection(Of T)

        Friend Changed As Action
        Friend Added As Action(Of T)

        Public Sub AddRange(items As IEnumerable(Of T))
            If items Is Nothing Then Return
            For Each item As T In items
                Add(item)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            If Added IsNot Nothing Then Added(item)
            If Changed IsNot Nothing Then Changed()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            If Added IsNot Nothing Then Added(item)
            If Changed IsNot Nothing Then Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            If Changed IsNot Nothing Then Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            If Changed IsNot Nothing Then Changed()
        End Sub
    End Class

    ''' <summary>How a value is shown: FormatString is either a composite format ("{0:c2}") or a plain one ("c2").</summary>
    Public Class FormatInfo
        Friend Changed As Action
        Private m_FormatString As String = String.Empty
        Private m_FormatType As FormatType = FormatType.None

        Public Property FormatString As String
            Get
                Return m_FormatString
            End Get
            Set(value As String)
                m_FormatString = If(value, String.Empty)
                If Changed IsNot Nothing Then Changed()
            End Set
        End Property

        Public Property FormatType As FormatType
            Get
                Return m_FormatType
            End Get
            Set(value As FormatType)
                m_FormatType = value
                If Changed IsNot Nothing Then Changed()
            End Set
        End Property

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return m_FormatType = FormatType.None OrElse String.IsNullOrEmpty(m_FormatString)
            End Get
        End Property

        ''' <summary>The display text of a value. A numeric format also applies to a string holding a number.</summary>
        Public Function GetDisplayText(value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return String.Empty
            If IsEmpty Then Return Convert.ToString(value, CultureInfo.CurrentCulture)
            Dim v As Object = value
            If TypeOf v Is String Then
                Dim text As String = DirectCast(v, String)
                If m_FormatType = FormatType.Numeric Then
                    Dim d As Decimal
                    If Decimal.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, d) OrElse
                       Decimal.TryParse(text, NumberStyles.Any, CultureInfo.InvariantCulture, d) Then
                        v = d
                    Else
                        Return text
                    End If
                ElseIf m_FormatType = FormatType.DateTime Then
                    Dim dt As Date
                    If Date.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, dt) Then v = dt Else Return text
                End If
            End If
            Try
                If m_FormatString.Contains("{") Then
                    Return String.Format(CultureInfo.CurrentCulture, m_FormatString, v)
                ElseIf TypeOf v Is IFormattable Then
                    Return DirectCast(v, IFormattable).ToString(m_FormatString, CultureInfo.CurrentCulture)
                End If
            Catch ex As FormatException
            End Try
            Return Convert.ToString(v, CultureInfo.CurrentCulture)
        End Function
    End Class

    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseFont As Boolean
    End Class

    Public Class AppearanceObject
        ''' <summary>
        ''' Setting BackColor or ForeColor here leaves Options.UseBackColor and UseForeColor
        ''' unchanged, unlike DevExpress, where assigning the color turns the matching Use option
        ''' on.
        ''' </summary>
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Options As New AppearanceOptions
    End Class

    ''' <summary>The images an ImageCollection loads from its resource (may be Nothing).</summary>
    <Serializable>
    Public Class ImageCollectionStreamer
        Public ReadOnly Property Images As New List(Of Image)

        Public Sub New()
        End Sub

        Public Sub New(images As IEnumerable(Of Image))
            If images IsNot Nothing Then Me.Images.AddRange(images)
        End Sub
    End Class

    ''' <summary>The images of an ImageCollection with their key names.</summary>
    Public Class ImageCollectionImages
        Implements IEnumerable(Of Image)

        Private ReadOnly m_Images As New List(Of Image)
        Private ReadOnly m_Keys As New List(Of String)

        Default Public ReadOnly Property Item(index As Integer) As Image
            Get
                If index < 0 OrElse index >= m_Images.Count Then Return Nothing
                Return m_Images(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(key As String) As Image
            Get
                Return Item(m_Keys.IndexOf(key))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_Images.Count
            End Get
        End Property

        Public ReadOnly Property Keys As IList(Of String)
            Get
                Return m_Keys.AsReadOnly()
            End Get
        End Property

        Public Sub Add(image As Image)
            m_Images.Add(image)
            m_Keys.Add(String.Empty)
        End Sub

        Public Sub Add(image As Image, key As String)
            m_Images.Add(image)
            m_Keys.Add(If(key, String.Empty))
        End Sub

        Public Sub Clear()
            m_Images.Clear()
            m_Keys.Clear()
        End Sub

        ''' <summary>Names the image at index; an index past the end makes room with empty entries.</summary>
        Public Sub SetKeyName(index As Integer, key As String)
            If index < 0 Then Return
            While m_Images.Count <= index
                Add(Nothing)
            End While
            m_Keys(index) = If(key, String.Empty)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of Image) Implements IEnumerable(Of Image).GetEnumerator
            Return m_Images.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class ImageCollection
        Inherits Component
        Implements ISupportInitialize

        Private m_Stream As ImageCollectionStreamer

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property ImageSize As Size = New Size(16, 16)

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Images As New ImageCollectionImages

        Public Property ImageStream As ImageCollectionStreamer
            Get
                Return m_Stream
            End Get
            Set(value As ImageCollectionStreamer)
                m_Stream = value
                Images.Clear()
                If value IsNot Nothing Then
                    For Each img As Image In value.Images
                        Images.Add(img)
                    Next
                End If
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ' Super tooltips: kept as data; the first title and items give a plain tooltip text.
    Public MustInherit Class BaseToolTipItem
        Public Property LeftIndent As Integer
    End Class

    Public Class ToolTipItem
        Inherits BaseToolTipItem
        Public Property Text As String = String.Empty
    End Class

    Public Class ToolTipTitleItem
        Inherits ToolTipItem
    End Class

    Public Class ToolTipSeparatorItem
        Inherits BaseToolTipItem
    End Class

    Public Class SuperToolTip
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Items As New List(Of BaseToolTipItem)

        ''' <summary>The texts of its items, one a line, for a plain tooltip.</summary>
        Public Overrides Function ToString() As String
            Return String.Join(Environment.NewLine, Items.OfType(Of ToolTipItem)().Where(Function(i) Not TypeOf i Is ToolTipTitleItem).Select(Function(i) i.Text))
        End Function
    End Class

End Namespace

Namespace DevExpress.Data

    Public Enum SummaryItemType
        Sum
        Min
        Max
        Count
        Average
        Custom
        None
    End Enum

    Public Enum ColumnSortOrder
        None
        Ascending
        Descending
    End Enum

    ''' <summary>Bound: the column shows a field of the rows; Boolean: the view asks CustomUnboundColumnData for a check.</summary>
    Public Enum UnboundColumnType
        ''' <summary>
        ''' Only Bound and Boolean exist in this stub; DevExpress's UnboundColumnType also has
        ''' Integer, Decimal, DateTime, String and Object.
        ''' </summary>
        Bound
        [Boolean]
    End Enum

End Namespace
