' Stand-in for DevExpress written for this project (DevExpress.XtraEditors and its Controls and
' Repository namespaces): editors built from System.Windows.Forms controls, with only the members
' the screens and the library use.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors.Controls

    Public Enum ButtonPredefines
        Ellipsis
        Combo
        DropDown
        Glyph
        Close
        Delete
        OK
        Plus
        Minus
        Search
        Clear
    End Enum

    Public Enum TextEditStyles
        Standard
        DisableTextEditor
        HideTextEditor
    End Enum

    Public Class EditorButton
        Public Sub New()
            Me.New(ButtonPredefines.Ellipsis)
        End Sub

        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub

        Public Property Kind As ButtonPredefines
        Public Property Caption As String = String.Empty
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
    End Class

    Public Class EditorButtonCollection
        Inherits OwnedCollection(Of EditorButton)
    End Class

    Public Class ButtonPressedEventArgs
        Inherits EventArgs

        Public Sub New(button As EditorButton)
            Me.Button = button
        End Sub

        Public ReadOnly Property Button As EditorButton
    End Class

    Public Delegate Sub ButtonPressedEventHandler(sender As Object, e As ButtonPressedEventArgs)

    Public Class ComboBoxItemCollection
        Inherits OwnedCollection(Of Object)
    End Class

    Public Class RadioGroupItem
        Friend Changed As Action
        Private m_Enabled As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(value As Object, description As String)
            Me.Value = value
            Me.Description = description
        End Sub

        Public Property Value As Object
        Public Property Description As String = String.Empty

        ''' <summary>Disables only this option of its group.</summary>
        Public Property Enabled As Boolean
            Get
                Return m_Enabled
            End Get
            Set(value As Boolean)
                If m_Enabled = value Then Return
                m_Enabled = value
                If Changed IsNot Nothing Then Changed()
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Description
        End Function
    End Class

    Public Class RadioGroupItemCollection
        Inherits OwnedCollection(Of RadioGroupItem)
    End Class

End Namespace

Namespace DevExpress.XtraEditors.Repository

    ''' <summary>An editor's settings (its Properties). Leave is raised when the editor loses the focus.</summary>
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize

        Private m_InitCount As Integer
        Friend OwnerEdit As BaseEdit

        Public Event Leave As EventHandler

        Public Property Name As String = String.Empty

        ''' <summary>
        ''' Of these settings, only RadioGroup reads one, BackColor. The other editors here ignore
        ''' Appearance, while DevExpress editors paint with it.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Appearance As New AppearanceObject

        Friend Sub RaiseLeave(sender As Object, e As EventArgs)
            RaiseEvent Leave(sender, e)
        End Sub

        ''' <summary>Tells the editor that owns these settings to show them.</summary>
        Protected Friend Sub OnChanged()
            If m_InitCount = 0 AndAlso OwnerEdit IsNot Nothing Then OwnerEdit.OnPropertiesChanged()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_InitCount += 1
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If m_InitCount > 0 Then m_InitCount -= 1
            OnChanged()
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem

        Public Sub New()
            DisplayFormat.Changed = AddressOf OnChanged
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property DisplayFormat As New FormatInfo
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit

        Private m_Style As TextEditStyles = TextEditStyles.Standard

        Public Sub New()
            Buttons.Changed = AddressOf OnChanged
        End Sub

        ''' <summary>
        ''' The collection starts empty in this stub, so a ButtonEdit shows no button until one is
        ''' added. In DevExpress, a new ButtonEdit already has one Ellipsis button.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Buttons As New EditorButtonCollection

        ''' <summary>DisableTextEditor makes the editor a pick list: its text can't be typed.</summary>
        Public Property TextEditStyle As TextEditStyles
            Get
                Return m_Style
            End Get
            Set(value As TextEditStyles)
                m_Style = value
                OnChanged()
            End Set
        End Property
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit

        Public Sub New()
            Items.Changed = AddressOf OnChanged
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Items As New ComboBoxItemCollection
    End Class

    Public Class RepositoryItemTimeEdit
        Inherits RepositoryItemButtonEdit
    End Class

    Public Class RepositoryItemDateEdit
        Inherits RepositoryItemButtonEdit

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property CalendarTimeProperties As New RepositoryItemTimeEdit
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem

        Private m_Caption As String = "Check"

        Public Property Caption As String
            Get
                Return m_Caption
            End Get
            Set(value As String)
                m_Caption = If(value, String.Empty)
                OnChanged()
            End Set
        End Property
    End Class

    Public Class RepositoryItemRadioGroup
        Inherits RepositoryItem

        Private m_Columns As Integer

        Public Sub New()
            Items.Changed = AddressOf OnChanged
            Items.Added = Sub(item) item.Changed = AddressOf OnChanged
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Items As New RadioGroupItemCollection

        ''' <summary>Options per row; 0 puts them all in one row.</summary>
        Public Property Columns As Integer
            Get
                Return m_Columns
            End Get
            Set(value As Integer)
                m_Columns = Math.Max(0, value)
                OnChanged()
            End Set
        End Property
    End Class

    ''' <summary>Draws a 0-100 value as a bar in a grid cell (see GridView).</summary>
    Public Class RepositoryItemProgressBar
        Inherits RepositoryItem

        Public Property ShowTitle As Boolean
        Public Property Minimum As Integer = 0
        Public Property Maximum As Integer = 100
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    ''' <summary>Base of the editors: a control holding a Windows Forms control, with Properties and EditValue.</summary>
    Public MustInherit Class BaseEdit
        Inherits Control

        Private ReadOnly m_Properties As RepositoryItem
        Private m_SuperTip As SuperToolTip
        Private m_ToolTip As ToolTip

        Protected Sub New(properties As RepositoryItem)
            m_Properties = properties
            properties.OwnerEdit = Me
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        End Sub

        Protected Overrides ReadOnly Property DefaultSize As Size
            Get
                Return New Size(100, 20)
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItem
            Get
                Return m_Properties
            End Get
        End Property

        Public Event EditValueChanged As EventHandler

        Public Property MenuManager As Object
        ''' <summary>
        ''' This is only stored: the editor takes no appearance from the controller, whereas in
        ''' DevExpress a StyleController gives the editors it is assigned to their look.
        ''' </summary>
        Public Property StyleController As Object
        Public Property AutoSizeInLayoutControl As Boolean

        Public Property SuperTip As SuperToolTip
            Get
                Return m_SuperTip
            End Get
            Set(value As SuperToolTip)
                m_SuperTip = value
                If m_ToolTip Is Nothing Then m_ToolTip = New ToolTip()
                Dim text As String = If(value Is Nothing, String.Empty, value.ToString())
                m_ToolTip.SetToolTip(Me, text)
                For Each c As Control In Controls
                    m_ToolTip.SetToolTip(c, text)
                Next
            End Set
        End Property

        Public MustOverride Property EditValue As Object

        ''' <summary>The value as text; setting it sets EditValue.</summary>
        <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                Dim value As Object = EditValue
                If value Is Nothing OrElse TypeOf value Is DBNull Then Return String.Empty
                Return Convert.ToString(value)
            End Get
            Set(value As String)
                EditValue = value
            End Set
        End Property

        Protected Overridable Sub OnEditValueChanged(e As EventArgs)
            RaiseEvent EditValueChanged(Me, e)
        End Sub

        ''' <summary>Called when Properties change; the editor shows them.</summary>
        Protected Friend Overridable Sub OnPropertiesChanged()
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            MyBase.OnLeave(e)
            m_Properties.RaiseLeave(Me, e)
        End Sub

        ''' <summary>Clicks and double-clicks on the inner control count as the editor's own.</summary>
        Protected Sub ForwardMouse(inner As Control)
            AddHandler inner.Click, Sub(s, e) OnClick(e)
            AddHandler inner.DoubleClick, Sub(s, e) OnDoubleClick(e)
        End Sub
    End Class

    ''' <summary>A text box. A numeric DisplayFormat shows the value formatted while the editor is not focused.</summary>
    Public Class TextEdit
        Inherits BaseEdit

        Friend ReadOnly InnerTextBox As TextBox
        Private m_Value As Object
        Private m_Updating As Boolean

        Public Sub New()
            Me.New(New RepositoryItemTextEdit())
        End Sub

        Protected Sub New(properties As RepositoryItemTextEdit)
            MyBase.New(properties)
            InnerTextBox = New TextBox() With {.Dock = DockStyle.Fill}
            Controls.Add(InnerTextBox)
            ForwardMouse(InnerTextBox)
            AddHandler InnerTextBox.TextChanged, AddressOf InnerTextChanged
            AddHandler InnerTextBox.Enter, Sub(s, e) ShowValue()
            AddHandler InnerTextBox.Leave, Sub(s, e) ShowValue()
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemTextEdit)
            End Get
        End Property

        Public Overrides Property EditValue As Object
            Get
                Return m_Value
            End Get
            Set(value As Object)
                If Object.Equals(m_Value, value) Then Return
                m_Value = value
                ShowValue()
                OnEditValueChanged(EventArgs.Empty)
                OnTextChanged(EventArgs.Empty)
            End Set
        End Property

        Private Sub InnerTextChanged(sender As Object, e As EventArgs)
            If m_Updating Then Return
            m_Value = InnerTextBox.Text
            OnEditValueChanged(EventArgs.Empty)
            OnTextChanged(EventArgs.Empty)
        End Sub

        Private Sub ShowValue()
            m_Updating = True
            Try
                Dim format As FormatInfo = Properties.DisplayFormat
                If InnerTextBox.Focused OrElse format.IsEmpty Then
                    InnerTextBox.Text = Text
                Else
                    InnerTextBox.Text = format.GetDisplayText(m_Value)
                End If
            Finally
                m_Updating = False
            End Try
        End Sub

        Protected Friend Overrides Sub OnPropertiesChanged()
            ShowValue()
        End Sub
    End Class

    ''' <summary>A text box with buttons on its right; pressing one raises ButtonClick with the editor as sender.</summary>
    Public Class ButtonEdit
        Inherits TextEdit

        Private ReadOnly m_ButtonControls As New List(Of Button)

        Public Event ButtonClick As ButtonPressedEventHandler

        Public Sub New()
            Me.New(New RepositoryItemButtonEdit())
        End Sub

        Protected Sub New(properties As RepositoryItemButtonEdit)
            MyBase.New(properties)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemButtonEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemButtonEdit)
            End Get
        End Property

        ''' <summary>Raises ButtonClick as if the button had been pressed.</summary>
        Public Sub PerformClick(button As EditorButton)
            OnButtonClick(New ButtonPressedEventArgs(button))
        End Sub

        Protected Overridable Sub OnButtonClick(e As ButtonPressedEventArgs)
            RaiseEvent ButtonClick(Me, e)
        End Sub

        Protected Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            ' HideTextEditor only makes the text read-only here, the same as DisableTextEditor. In
            ' DevExpress, HideTextEditor hides the text area so that only the buttons are shown.
            InnerTextBox.ReadOnly = Properties.TextEditStyle <> TextEditStyles.Standard
            Dim wanted As List(Of EditorButton) = Properties.Buttons.Where(Function(b) b.Visible).ToList()
            If m_ButtonControls.Select(Function(b) DirectCast(b.Tag, EditorButton)).SequenceEqual(wanted) Then Return
            For Each b As Button In m_ButtonControls
                Controls.Remove(b)
                b.Dispose()
            Next
            m_ButtonControls.Clear()
            For Each eb As EditorButton In wanted
                Dim editorButton As EditorButton = eb
                ' Every kind but Ellipsis gets the same down-arrow character unless it has a
                ' Caption. DevExpress draws a distinct glyph for each kind, such as Plus, Close or
                ' Search.
                Dim b As New Button() With {
                    .Tag = editorButton, .Dock = DockStyle.Right, .Width = 22, .TabStop = False,
                    .Enabled = editorButton.Enabled,
                    .Text = If(editorButton.Caption <> "", editorButton.Caption,
                               If(editorButton.Kind = ButtonPredefines.Ellipsis, "...", ChrW(&H25BC)))}
                AddHandler b.Click, Sub(s, e) OnButtonClick(New ButtonPressedEventArgs(editorButton))
                m_ButtonControls.Add(b)
                Controls.Add(b)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' A combo box over Properties.Items. EditValue is the state; SelectedIndex follows it. Setting
    ''' EditValue, Text, SelectedText or SelectedIndex selects the equal item (by value, else by text)
    ''' and raises EditValueChanged and SelectedValueChanged when the value changes, SelectedIndexChanged
    ''' when the index changes.
    ''' </summary>
    Public Class ComboBoxEdit
        Inherits BaseEdit

        Private ReadOnly m_Combo As ComboBox
        Private m_Value As Object
        Private m_Index As Integer = -1
        Private m_Updating As Boolean

        Public Event SelectedIndexChanged As EventHandler
        Public Event SelectedValueChanged As EventHandler

        Public Sub New()
            MyBase.New(New RepositoryItemComboBox())
            ' The drop-down arrow is the Windows Forms combo box's own, and Properties.Buttons is
            ' never read. In DevExpress, that arrow is a Combo button in that collection, and
            ' other buttons added there are shown beside it.
            m_Combo = New ComboBox() With {.Dock = DockStyle.Fill, .DropDownStyle = ComboBoxStyle.DropDown, .IntegralHeight = False}
            Controls.Add(m_Combo)
            ForwardMouse(m_Combo)
            AddHandler m_Combo.SelectedIndexChanged, AddressOf InnerIndexChanged
            AddHandler m_Combo.TextChanged, AddressOf InnerTextChanged
            AddHandler m_Combo.KeyPress, Sub(s, e) e.Handled = e.Handled OrElse IsPickList
            AddHandler m_Combo.KeyDown, Sub(s, e) If IsPickList AndAlso e.KeyCode = Keys.Delete Then e.SuppressKeyPress = True
            AddHandler m_Combo.MouseDown, Sub(s, e) If IsPickList AndAlso Not m_Combo.DroppedDown Then m_Combo.DroppedDown = True
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemComboBox
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemComboBox)
            End Get
        End Property

        Private ReadOnly Property IsPickList As Boolean
            Get
                Return Properties.TextEditStyle <> TextEditStyles.Standard
            End Get
        End Property

        Public Overrides Property EditValue As Object
            Get
                Return m_Value
            End Get
            Set(value As Object)
                Dim index As Integer = FindIndex(value)
                SetSelection(If(index >= 0, Properties.Items(index), value), index)
            End Set
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return m_Index
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= Properties.Items.Count Then Return
                SetSelection(If(value >= 0, Properties.Items(value), Nothing), value)
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                Return If(m_Index >= 0, Properties.Items(m_Index), Nothing)
            End Get
            Set(value As Object)
                EditValue = value
            End Set
        End Property

        ''' <summary>The text of the chosen value; setting it selects the item with that text.</summary>
        Public Property SelectedText As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Private Function FindIndex(value As Object) As Integer
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return -1
            Dim items As ComboBoxItemCollection = Properties.Items
            For i As Integer = 0 To items.Count - 1
                If Object.Equals(items(i), value) Then Return i
            Next
            Dim text As String = Convert.ToString(value)
            For i As Integer = 0 To items.Count - 1
                If String.Equals(Convert.ToString(items(i)), text) Then Return i
            Next
            Return -1
        End Function

        Private Sub SetSelection(value As Object, index As Integer)
            Dim oldValue As Object = m_Value
            Dim oldIndex As Integer = m_Index
            m_Value = value
            m_Index = index
            ShowSelection()
            If Not Object.Equals(oldValue, value) Then
                OnEditValueChanged(EventArgs.Empty)
                RaiseEvent SelectedValueChanged(Me, EventArgs.Empty)
                OnTextChanged(EventArgs.Empty)
            End If
            If oldIndex <> index Then RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub ShowSelection()
            m_Updating = True
            Try
                If m_Combo.SelectedIndex <> m_Index AndAlso m_Index < m_Combo.Items.Count Then m_Combo.SelectedIndex = m_Index
                If m_Combo.Text <> Text Then m_Combo.Text = Text
            Finally
                m_Updating = False
            End Try
        End Sub

        Private Sub InnerIndexChanged(sender As Object, e As EventArgs)
            If m_Updating OrElse m_Combo.SelectedIndex < 0 Then Return
            SelectedIndex = m_Combo.SelectedIndex
        End Sub

        Private Sub InnerTextChanged(sender As Object, e As EventArgs)
            If m_Updating OrElse m_Combo.SelectedIndex >= 0 AndAlso m_Combo.SelectedIndex = m_Index Then Return
            If IsPickList Then Return
            EditValue = m_Combo.Text
        End Sub

        Protected Friend Overrides Sub OnPropertiesChanged()
            m_Updating = True
            Try
                m_Combo.BeginUpdate()
                m_Combo.Items.Clear()
                For Each item As Object In Properties.Items
                    m_Combo.Items.Add(If(item, String.Empty))
                Next
                m_Combo.EndUpdate()
            Finally
                m_Updating = False
            End Try
            ' The items changed but the value stays; the index follows the value.
            If m_Index < 0 OrElse m_Index >= Properties.Items.Count OrElse Not Object.Equals(Properties.Items(m_Index), m_Value) Then
                m_Index = FindIndex(m_Value)
            End If
            ShowSelection()
        End Sub
    End Class

    ''' <summary>A check box with Properties.Caption beside it; CheckedChanged fires for changes made in code too.</summary>
    Public Class CheckEdit
        Inherits BaseEdit

        Private ReadOnly m_Check As CheckBox
        Private m_Checked As Boolean
        Private m_Updating As Boolean

        Public Event CheckedChanged As EventHandler

        Public Sub New()
            MyBase.New(New RepositoryItemCheckEdit())
            m_Check = New CheckBox() With {.Dock = DockStyle.Fill, .Text = Properties.Caption}
            Controls.Add(m_Check)
            ForwardMouse(m_Check)
            AddHandler m_Check.CheckedChanged, Sub(s, e) If Not m_Updating Then Checked = m_Check.Checked
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemCheckEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemCheckEdit)
            End Get
        End Property

        Public Property Checked As Boolean
            Get
                Return m_Checked
            End Get
            Set(value As Boolean)
                If m_Checked = value Then Return
                m_Checked = value
                m_Updating = True
                m_Check.Checked = value
                m_Updating = False
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
                OnEditValueChanged(EventArgs.Empty)
            End Set
        End Property

        Public Overrides Property EditValue As Object
            Get
                Return m_Checked
            End Get
            Set(value As Object)
                Checked = value IsNot Nothing AndAlso Not TypeOf value Is DBNull AndAlso CBool(value)
            End Set
        End Property

        <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                Return Properties.Caption
            End Get
            Set(value As String)
                Properties.Caption = value
            End Set
        End Property

        Protected Friend Overrides Sub OnPropertiesChanged()
            m_Check.Text = Properties.Caption
        End Sub
    End Class

    ''' <summary>Radio buttons for Properties.Items; SelectedIndex starts at -1; an item's Enabled disables its option.</summary>
    Public Class RadioGroup
        Inherits BaseEdit

        Private ReadOnly m_Buttons As New List(Of RadioButton)
        Private m_Index As Integer = -1
        Private m_Updating As Boolean

        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            MyBase.New(New RepositoryItemRadioGroup())
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemRadioGroup
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemRadioGroup)
            End Get
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return m_Index
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= Properties.Items.Count OrElse value = m_Index Then Return
                m_Index = value
                ShowSelection()
                RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
                OnEditValueChanged(EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The Value of the selected item.</summary>
        Public Overrides Property EditValue As Object
            Get
                Return If(m_Index >= 0, Properties.Items(m_Index).Value, Nothing)
            End Get
            Set(value As Object)
                Dim found As RadioGroupItem = Properties.Items.FirstOrDefault(Function(i) Object.Equals(i.Value, value))
                SelectedIndex = If(found Is Nothing, -1, Properties.Items.IndexOf(found))
            End Set
        End Property

        Private Sub ShowSelection()
            m_Updating = True
            For i As Integer = 0 To m_Buttons.Count - 1
                m_Buttons(i).Checked = (i = m_Index)
            Next
            m_Updating = False
        End Sub

        Protected Friend Overrides Sub OnPropertiesChanged()
            Dim items As RadioGroupItemCollection = Properties.Items
            If m_Buttons.Count <> items.Count Then
                For Each b As RadioButton In m_Buttons
                    Controls.Remove(b)
                    b.Dispose()
                Next
                m_Buttons.Clear()
                For i As Integer = 0 To items.Count - 1
                    Dim index As Integer = i
                    Dim b As New RadioButton() With {.AutoCheck = True, .BackColor = Color.Transparent}
                    AddHandler b.CheckedChanged, Sub(s, e) If Not m_Updating AndAlso DirectCast(s, RadioButton).Checked Then SelectedIndex = index
                    ForwardMouse(b)
                    m_Buttons.Add(b)
                    Controls.Add(b)
                Next
            End If
            If m_Index >= items.Count Then m_Index = -1
            For i As Integer = 0 To items.Count - 1
                m_Buttons(i).Text = items(i).Description
                m_Buttons(i).Enabled = items(i).Enabled
            Next
            If Properties.Appearance.Options.UseBackColor Then BackColor = Properties.Appearance.BackColor
            ArrangeButtons()
            ShowSelection()
        End Sub

        Private Sub ArrangeButtons()
            If m_Buttons Is Nothing OrElse m_Buttons.Count = 0 Then Return
            Dim columns As Integer = If(Properties.Columns > 0, Properties.Columns, m_Buttons.Count)
            Dim rows As Integer = CInt(Math.Ceiling(m_Buttons.Count / columns))
            Dim w As Integer = Math.Max(1, (ClientSize.Width - 4) \ columns)
            Dim h As Integer = Math.Max(1, (ClientSize.Height - 2) \ rows)
            For i As Integer = 0 To m_Buttons.Count - 1
                m_Buttons(i).Bounds = New Rectangle(4 + (i Mod columns) * w, 1 + (i \ columns) * h, w - 2, h)
            Next
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            ArrangeButtons()
        End Sub
    End Class

    ''' <summary>A date picker. EditValue is Nothing (blank) or a date; Text is the short date of the current culture.</summary>
    Public Class DateEdit
        Inherits BaseEdit

        Private ReadOnly m_Picker As DateTimePicker
        Private m_Value As Object
        Private m_Updating As Boolean

        Public Sub New()
            MyBase.New(New RepositoryItemDateEdit())
            m_Picker = New DateTimePicker() With {.Dock = DockStyle.Fill, .Format = DateTimePickerFormat.Custom, .CustomFormat = " "}
            Controls.Add(m_Picker)
            ForwardMouse(m_Picker)
            AddHandler m_Picker.ValueChanged, Sub(s, e) If Not m_Updating Then EditValue = m_Picker.Value.Date
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemDateEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemDateEdit)
            End Get
        End Property

        Public Overrides Property EditValue As Object
            Get
                Return m_Value
            End Get
            Set(value As Object)
                Dim newValue As Object = Nothing
                If value IsNot Nothing AndAlso Not TypeOf value Is DBNull AndAlso Not (TypeOf value Is String AndAlso CStr(value).Trim() = "") Then
                    newValue = CDate(value)
                End If
                If Object.Equals(m_Value, newValue) Then Return
                m_Value = newValue
                m_Updating = True
                Try
                    If newValue Is Nothing Then
                        m_Picker.CustomFormat = " "
                    Else
                        ' The picker always uses the culture's short date pattern, and
                        ' Properties.DisplayFormat is not read. In DevExpress, DateEdit formats
                        ' its shown text with DisplayFormat.
                        m_Picker.CustomFormat = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
                        m_Picker.Value = CDate(newValue)
                    End If
                Finally
                    m_Updating = False
                End Try
                OnEditValueChanged(EventArgs.Empty)
                OnTextChanged(EventArgs.Empty)
            End Set
        End Property

        <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                Return If(m_Value Is Nothing, String.Empty, CDate(m_Value).ToShortDateString())
            End Get
            Set(value As String)
                EditValue = value
            End Set
        End Property
    End Class

    ''' <summary>A panel that the designers cast to ISupportInitialize.</summary>
    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A panel with a caption (Text) and a border.</summary>
    Public Class GroupControl
        Inherits GroupBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
