' Stand-in for the Infragistics controls (no registry serves them): the editors of
' Infragistics.Win.UltraWinEditors on the nearest Windows Forms controls, with their Value and Text.
Namespace Infragistics.Win.UltraWinEditors

    Public Class UltraTextEditor
        Inherits TextBox
        Implements System.ComponentModel.ISupportInitialize

        Public Property ShowOverflowIndicator As Boolean

        Private _init As Boolean
        Public Shadows Property BorderStyle As UIElementBorderStyle

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _init = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            _init = False
        End Sub

        Public Event AfterEditorButtonCloseUp As EditorButtonEventHandler

        Public Sub ResetAppearance()
            Appearance = New Appearance()
        End Sub

        Public Event EditorButtonClick As EditorButtonEventHandler
        Public Event ValueChanged As EventHandler

        Public Sub New()
            ButtonsRight = New EditorButtonsCollection()
            Appearance = New Appearance()
        End Sub

        Public Property Appearance As Appearance
            Get
                Return _appearance
            End Get
            Set(ByVal value As Appearance)
                If _appearance IsNot Nothing Then RemoveHandler _appearance.Changed, AddressOf Appliquer
                _appearance = If(value, New Appearance())
                AddHandler _appearance.Changed, AddressOf Appliquer
                Appliquer(Me, EventArgs.Empty)
            End Set
        End Property
        Private _appearance As Appearance

        ''' <summary>Colours, font and alignment of the appearance on the text box.</summary>
        Private Sub Appliquer(ByVal sender As Object, ByVal e As EventArgs)
            _appearance.AppliquerA(Me)
            TextAlign = If(_appearance.TextHAlign = HAlign.Right, HorizontalAlignment.Right, If(_appearance.TextHAlign = HAlign.Center, HorizontalAlignment.Center, HorizontalAlignment.Left))
        End Sub

        Public Property UseAppStyling As Boolean
        Public Property UseOsThemes As DefaultableBoolean
        Public Property UseFlatMode As DefaultableBoolean
        Public Property DisplayStyle As EmbeddableElementDisplayStyle
        Public Property NullText As String
        Public Property AlwaysInEditMode As Boolean
        Public ReadOnly Property ButtonsRight As EditorButtonsCollection

        Public Property Value As Object
            Get
                Return Text
            End Get
            Set(ByVal value As Object)
                Text = If(value Is Nothing OrElse value Is DBNull.Value, "", value.ToString())
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If Not _init Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            If ButtonsRight.Count > 0 Then RaiseEvent EditorButtonClick(Me, New EditorButtonEventArgs(ButtonsRight(0), Me))
        End Sub

        ''' <summary>A right click offers every editor button of the box by its key.</summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Right AndAlso ButtonsRight.Count > 1 AndAlso ContextMenuStrip Is Nothing Then
                ContextMenu = Nothing
                ContextMenuStrip = New ContextMenuStrip
                For Each b As EditorButtonBase In ButtonsRight
                    Dim Bouton As EditorButtonBase = b
                    ContextMenuStrip.Items.Add(Bouton.Key, Nothing, Sub() RaiseEvent EditorButtonClick(Me, New EditorButtonEventArgs(Bouton, Me)))
                Next
            End If
            MyBase.OnMouseDown(e)
        End Sub
    End Class

    ''' <summary>Base of the numeric editors: a NumericUpDown whose Value may be Nothing.</summary>
    Public Class UltraWinEditorMaskedControlBase
        Inherits NumericUpDown
        Implements System.ComponentModel.ISupportInitialize

        Private _init As Boolean
        Public Shadows Property BorderStyle As UIElementBorderStyle

        Public Shadows Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _init = True
            MyBase.BeginInit()
        End Sub

        Public Shadows Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            MyBase.EndInit()
            _init = False
        End Sub

        Public Event BeforeEnterEditMode As System.ComponentModel.CancelEventHandler
        Public Event AfterEnterEditMode As EventHandler
        Public Event EditorButtonClick As EditorButtonEventHandler
        Public Property MaskDisplayMode As UltraWinMaskedEdit.MaskMode
        Public Property UseFlatMode As DefaultableBoolean
        Public Property TabNavigation As UltraWinMaskedEdit.MaskedEditTabNavigation

        Public Sub SelectAll()
            [Select](0, Text.Length)
        End Sub

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            Dim a As New System.ComponentModel.CancelEventArgs()
            RaiseEvent BeforeEnterEditMode(Me, a)
            MyBase.OnEnter(e)
            If Not a.Cancel Then RaiseEvent AfterEnterEditMode(Me, EventArgs.Empty)
        End Sub

        Public Shadows Event ValueChanged As EventHandler
        Private _vide As Boolean

        Public Sub New()
            MyBase.Minimum = Decimal.MinValue
            MyBase.Maximum = Decimal.MaxValue
        End Sub

        Public Property Appearance As New Appearance()
        Public Property UseAppStyling As Boolean
        Public Property UseOsThemes As DefaultableBoolean
        Public Property DisplayStyle As EmbeddableElementDisplayStyle
        Public Property SpinButtonDisplayStyle As ButtonDisplayStyle
        Public Property PromptChar As Char
        ''' <summary>The mask (n for a digit, {currency:4.2}); its decimals are those of the editor.</summary>
        Public Property MaskInput As String
            Get
                Return _maskInput
            End Get
            Set(ByVal value As String)
                _maskInput = value
                If String.IsNullOrEmpty(value) Then Return
                Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(value, "\{\w+:\d+\.(\d+)\}")
                If m.Success Then
                    DecimalPlaces = CInt(m.Groups(1).Value)
                ElseIf value.Contains(".") Then
                    DecimalPlaces = value.Substring(value.LastIndexOf("."c) + 1).Count(Function(c) c = "n"c OrElse c = "#"c)
                Else
                    DecimalPlaces = 0
                End If
            End Set
        End Property
        Private _maskInput As String
        Public Property Nullable As Boolean
        Public Property NullText As String
        Public Property FormatString As String
        Public Property NumericType As NumericType
        Public ReadOnly Property ButtonsRight As New EditorButtonsCollection()

        Public Property MinValue As Object
            Get
                Return Minimum
            End Get
            Set(ByVal value As Object)
                Minimum = CDec(value)
            End Set
        End Property

        Public Property MaxValue As Object
            Get
                Return Maximum
            End Get
            Set(ByVal value As Object)
                Maximum = CDec(value)
            End Set
        End Property

        Public Shadows Property Value As Object
            Get
                If _vide Then Return Nothing
                Return ValeurTypee(MyBase.Value)
            End Get
            Set(ByVal value As Object)
                If value Is Nothing OrElse value Is DBNull.Value OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                    _vide = True
                    MyBase.Text = ""
                    If Not _init Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
                    Return
                End If
                Dim etaitVide As Boolean = _vide
                _vide = False
                Dim d As Decimal = CDec(value)
                If d < Minimum Then d = Minimum
                If d > Maximum Then d = Maximum
                If MyBase.Value = d Then
                    MyBase.Text = d.ToString()
                    ' the same value again changes nothing (a control that sets it back from its own event would loop)
                    If Not _init AndAlso etaitVide Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
                Else
                    MyBase.Value = d
                End If
            End Set
        End Property

        ''' <summary>Le texte écrit par le code est la valeur de l'éditeur (vide : pas de valeur).</summary>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                Dim d As Decimal
                If _parTexte OrElse String.Equals(value, MyBase.Text) Then MyBase.Text = value : Return
                _parTexte = True
                Try
                    If Decimal.TryParse(value, d) Then
                        Me.Value = d
                    ElseIf String.IsNullOrEmpty(value) Then
                        Me.Value = Nothing
                    Else
                        MyBase.Text = value
                    End If
                Finally
                    _parTexte = False
                End Try
            End Set
        End Property
        Private _parTexte As Boolean

        Protected Overridable Function ValeurTypee(ByVal d As Decimal) As Object
            If DecimalPlaces = 0 AndAlso NumericType <> NumericType.Double Then Return CInt(d)
            Return CDbl(d)
        End Function

        Protected Overrides Sub OnValueChanged(ByVal e As EventArgs)
            _vide = False
            MyBase.OnValueChanged(e)
            If Not _init Then RaiseEvent ValueChanged(Me, e)
        End Sub
    End Class

    Public Class UltraNumericEditor
        Inherits UltraWinEditorMaskedControlBase
    End Class

    Public Class UltraCurrencyEditor
        Inherits UltraWinEditorMaskedControlBase

        Public Sub New()
            DecimalPlaces = 2
        End Sub

        Protected Overrides Function ValeurTypee(ByVal d As Decimal) As Object
            Return d
        End Function
    End Class

    Public Class UltraDateTimeEditor
        Inherits DateTimePicker
        Implements System.ComponentModel.ISupportInitialize

        Private _init As Boolean

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _init = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            _init = False
        End Sub

        Public Sub SelectAll()
        End Sub

        Public Shadows Event ValueChanged As EventHandler
        Private _vide As Boolean

        Public Property Appearance As New Appearance()
        Public Property UseAppStyling As Boolean
        Public Property UseOsThemes As DefaultableBoolean
        Public Property DisplayStyle As EmbeddableElementDisplayStyle
        Public Property SpinButtonDisplayStyle As ButtonDisplayStyle
        ''' <summary>The mask (dd/mm/yy hh:mm), shown as the picker's custom format.</summary>
        Public Property MaskInput As String
            Get
                Return _maskInput
            End Get
            Set(ByVal value As String)
                _maskInput = value
                If String.IsNullOrEmpty(value) OrElse value.StartsWith("{") Then Return
                Dim parties As String() = value.Split(" "c)
                parties(0) = parties(0).Replace("mm", "MM")
                For i As Integer = 1 To parties.Length - 1
                    parties(i) = parties(i).Replace("hh", "HH")
                Next
                CustomFormat = String.Join(" ", parties)
                Format = DateTimePickerFormat.Custom
            End Set
        End Property
        Private _maskInput As String
        Public Property PromptChar As Char
        Public Property Nullable As Boolean = True
        Public Property NullText As String
        Public Property FormatString As String
        Public Property BorderStyle As UIElementBorderStyle
        Public Property AutoSize As Boolean
        Public ReadOnly Property ButtonsRight As New EditorButtonsCollection()

        Public Property MinDate As DateTime
            Get
                Return MinDate2
            End Get
            Set(ByVal value As DateTime)
                MinDate2 = value
            End Set
        End Property

        Private Property MinDate2 As DateTime
            Get
                Return MyBase.MinDate
            End Get
            Set(ByVal value As DateTime)
                If value >= DateTimePicker.MinimumDateTime Then MyBase.MinDate = value
            End Set
        End Property

        Public Property MaxDate As DateTime
            Get
                Return MyBase.MaxDate
            End Get
            Set(ByVal value As DateTime)
                If value <= DateTimePicker.MaximumDateTime Then MyBase.MaxDate = value
            End Set
        End Property

        ''' <summary>The date, or Nothing when the editor is empty.</summary>
        Public Shadows Property Value As Object
            Get
                If _vide Then Return Nothing
                Return MyBase.Value
            End Get
            Set(ByVal value As Object)
                If value Is Nothing OrElse value Is DBNull.Value OrElse (TypeOf value Is String AndAlso CStr(value) = "") Then
                    _vide = True
                    If Not _init Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
                    Return
                End If
                _vide = False
                Dim d As DateTime = CDate(value)
                If d < MyBase.MinDate Then d = MyBase.MinDate
                If d > MyBase.MaxDate Then d = MyBase.MaxDate
                If MyBase.Value = d Then
                    If Not _init Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
                Else
                    MyBase.Value = d
                End If
            End Set
        End Property

        ''' <summary>Le texte de la date (vide : pas de date), tel que le code le relit (CDate).</summary>
        Public Overrides Property Text As String
            Get
                Return If(_vide, "", MyBase.Value.ToString())
            End Get
            Set(ByVal value As String)
                MyBase.Text = value
            End Set
        End Property

        Public Property DateTime As DateTime
            Get
                Return MyBase.Value
            End Get
            Set(ByVal value As DateTime)
                Me.Value = value
            End Set
        End Property

        Protected Overrides Sub OnValueChanged(ByVal e As EventArgs)
            _vide = False
            MyBase.OnValueChanged(e)
            If Not _init Then RaiseEvent ValueChanged(Me, e)
        End Sub
    End Class

    Public Class UltraCheckEditor
        Inherits CheckBox

        Public Event CheckedValueChanged As EventHandler

        Protected Overrides Sub OnCheckStateChanged(ByVal e As EventArgs)
            MyBase.OnCheckStateChanged(e)
            RaiseEvent CheckedValueChanged(Me, e)
        End Sub

        Public Property BackColorInternal As Color
            Get
                Return BackColor
            End Get
            Set(ByVal value As Color)
                BackColor = value
            End Set
        End Property

        Public Property Appearance As New Appearance()
        Public Property UseAppStyling As Boolean
        Public Property UseOsThemes As DefaultableBoolean
        Public Property Style As EditCheckStyle
        Public Property ButtonStyle As UIElementButtonStyle

        Public Shadows Property CheckAlign As ContentAlignment
            Get
                Return MyBase.CheckAlign
            End Get
            Set(ByVal value As ContentAlignment)
                MyBase.CheckAlign = value
            End Set
        End Property

        Public Property Value As Object
            Get
                Return Checked
            End Get
            Set(ByVal value As Object)
                Checked = value IsNot Nothing AndAlso value IsNot DBNull.Value AndAlso CBool(value)
            End Set
        End Property

        Public Event ValueChanged As EventHandler

        Protected Overrides Sub OnCheckedChanged(ByVal e As EventArgs)
            MyBase.OnCheckedChanged(e)
            RaiseEvent ValueChanged(Me, e)
        End Sub
    End Class

    ''' <summary>A set of options, one radio button per item, whose Value is the checked item's value.</summary>
    Public Class UltraOptionSet
        Inherits Panel
        Implements System.ComponentModel.ISupportInitialize

        Private _init As Boolean

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _init = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            _init = False
        End Sub

        Public Property UseFlatMode As DefaultableBoolean

        Private _checkedIndex As Integer = -1
        Private _enConstruction As Boolean

        Public Event ValueChanged As EventHandler

        Public Sub New()
            AddHandler Items.Changement, AddressOf Reconstruire
        End Sub

        Public ReadOnly Property Items As New ValueListItemsCollection()
        Public Property Appearance As New Appearance()
        Public Property ItemAppearance As New Appearance()
        Public Property UseAppStyling As Boolean
        Public Property UseOsThemes As DefaultableBoolean
        Public Property ItemOrigin As Point
        Public Property ItemSpacingVertical As Integer
        Public Property ItemSpacingHorizontal As Integer
        Public Property TextIndentation As Integer
        Public Property ButtonStyle As UIElementButtonStyle
        Public Property HorizontalAlignment As HAlign
        Public Property Style As Object
        Public Shadows Property BorderStyle As UIElementBorderStyle

        Public Property CheckedIndex As Integer
            Get
                Return _checkedIndex
            End Get
            Set(ByVal value As Integer)
                If value = _checkedIndex Then Return
                _checkedIndex = value
                For i As Integer = 0 To Controls.Count - 1
                    CType(Controls(i), RadioButton).Checked = (i = value)
                Next
                If Not _init Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property CheckedItem As ValueListItem
            Get
                If _checkedIndex < 0 OrElse _checkedIndex >= Items.Count Then Return Nothing
                Return Items(_checkedIndex)
            End Get
            Set(ByVal value As ValueListItem)
                CheckedIndex = If(value Is Nothing, -1, Items.IndexOf(value))
            End Set
        End Property

        Public Property Value As Object
            Get
                Dim i As ValueListItem = CheckedItem
                Return If(i Is Nothing, Nothing, i.DataValue)
            End Get
            Set(ByVal value As Object)
                Dim i As ValueListItem = Items.Chercher(value)
                CheckedIndex = If(i Is Nothing, -1, Items.IndexOf(i))
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Dim i As ValueListItem = CheckedItem
                Return If(i Is Nothing, "", i.DisplayText)
            End Get
            Set(ByVal value As String)
            End Set
        End Property

        ''' <summary>One radio button per item, one under the other.</summary>
        Private Sub Reconstruire(ByVal sender As Object, ByVal e As EventArgs)
            _enConstruction = True
            SuspendLayout()
            Controls.Clear()
            For i As Integer = 0 To Items.Count - 1
                Dim rb As New RadioButton()
                rb.Text = Items(i).DisplayText
                rb.AutoSize = True
                rb.Checked = (i = _checkedIndex)
                rb.Enabled = Items(i).Enabled
                rb.Tag = i
                AddHandler rb.CheckedChanged, AddressOf Option_CheckedChanged
                Controls.Add(rb)
            Next
            Placer()
            ResumeLayout()
            _enConstruction = False
        End Sub

        ''' <summary>The items go down a column and, when the next one would pass the bottom, on to the
        ''' next column (ItemSpacingHorizontal further), as in a set one line high with three levels.</summary>
        Private Sub Placer()
            Dim y As Integer = ItemOrigin.Y
            Dim x As Integer = ItemOrigin.X
            For Each rb As RadioButton In Controls.OfType(Of RadioButton)()
                If y > ItemOrigin.Y AndAlso y + rb.PreferredSize.Height > Height Then
                    x += rb.PreferredSize.Width + ItemSpacingHorizontal
                    y = ItemOrigin.Y
                End If
                rb.Bounds = New Rectangle(New Point(x, y), rb.PreferredSize)
                y += rb.PreferredSize.Height + ItemSpacingVertical
            Next
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            Placer()
        End Sub

        Private Sub Option_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim rb As RadioButton = CType(sender, RadioButton)
            If _enConstruction OrElse Not rb.Checked Then Return
            CheckedIndex = CInt(rb.Tag)
        End Sub
    End Class

    ''' <summary>A list of value / text items in a ComboBox.</summary>
    Public Class UltraComboEditor
        Inherits ComboBox
        Implements System.ComponentModel.ISupportInitialize

        Private _init As Boolean

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _init = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            _init = False
        End Sub

        Public Event BeforeDropDown As System.ComponentModel.CancelEventHandler
        Public Event AfterCloseUp As EventHandler
        Public Property MaxMRUItems As Integer
        Public Property AutoComplete As Boolean
        Public Property MRUList As Object()

        Public Sub Clear()
            Items.Clear()
            Text = ""
        End Sub

        Protected Overrides Sub OnDropDown(ByVal e As EventArgs)
            RaiseEvent BeforeDropDown(Me, New System.ComponentModel.CancelEventArgs())
            MyBase.OnDropDown(e)
        End Sub

        Protected Overrides Sub OnDropDownClosed(ByVal e As EventArgs)
            MyBase.OnDropDownClosed(e)
            RaiseEvent AfterCloseUp(Me, e)
        End Sub

        Private _enConstruction As Boolean
        Private _dataSource As Object

        Public Event ValueChanged As EventHandler
        Public Event EditorButtonClick As EditorButtonEventHandler

        Public Sub New()
            AddHandler Items.Changement, AddressOf Reconstruire
        End Sub

        Public Shadows ReadOnly Property Items As New ValueListItemsCollection()
        Public Property Appearance As New Appearance()
        Public Property ItemAppearance As New Appearance()
        Public Property UseAppStyling As Boolean
        Public Property UseOsThemes As DefaultableBoolean
        Public Property DisplayStyle As EmbeddableElementDisplayStyle
        Public Property BorderStyle As UIElementBorderStyle
        Public Property ButtonStyle As UIElementButtonStyle
        Public Property SortStyle As ValueListSortStyle
        Public Property NullText As String
        Public Property AutoSize As Boolean
        Public Property HasMRUList As Boolean
        Public Property [ReadOnly] As Boolean
        Public ReadOnly Property ButtonsRight As New EditorButtonsCollection()
        Public Property ValueList As ValueList

        Public Shadows Property DropDownStyle As DropDownStyle
            Get
                Return If(MyBase.DropDownStyle = ComboBoxStyle.DropDownList, DropDownStyle.DropDownList, DropDownStyle.DropDown)
            End Get
            Set(ByVal value As DropDownStyle)
                MyBase.DropDownStyle = If(value = DropDownStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        ''' <summary>A DataTable or DataView whose rows become the items (ValueMember / DisplayMember).</summary>
        Public Shadows Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(ByVal value As Object)
                _dataSource = value
                RemplirDepuisSource()
            End Set
        End Property

        Public Shadows Property ValueMember As String
            Get
                Return _valueMember
            End Get
            Set(ByVal value As String)
                _valueMember = value
                RemplirDepuisSource()
            End Set
        End Property
        Private _valueMember As String

        Public Shadows Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(ByVal value As String)
                _displayMember = value
                RemplirDepuisSource()
            End Set
        End Property
        Private _displayMember As String

        Private Sub RemplirDepuisSource()
            If _dataSource Is Nothing Then Return
            Dim v As DataView = Nothing
            If TypeOf _dataSource Is DataTable Then v = CType(_dataSource, DataTable).DefaultView
            If TypeOf _dataSource Is DataView Then v = CType(_dataSource, DataView)
            If TypeOf _dataSource Is DataSet AndAlso CType(_dataSource, DataSet).Tables.Count > 0 Then v = CType(_dataSource, DataSet).Tables(0).DefaultView
            If v Is Nothing Then Return
            Dim vm As String = If(String.IsNullOrEmpty(_valueMember), v.Table.Columns(0).ColumnName, _valueMember)
            Dim dm As String = If(String.IsNullOrEmpty(_displayMember), vm, _displayMember)
            If Not v.Table.Columns.Contains(vm) OrElse Not v.Table.Columns.Contains(dm) Then Return
            Dim l As New List(Of ValueListItem)
            For Each r As DataRowView In v
                l.Add(New ValueListItem(r(vm), Convert.ToString(r(dm))))
            Next
            _enConstruction = True
            Items.Clear()
            Items.AddRange(l.ToArray())
            _enConstruction = False
            Reconstruire(Nothing, EventArgs.Empty)
        End Sub

        Private Sub Reconstruire(ByVal sender As Object, ByVal e As EventArgs)
            If _enConstruction Then Return
            Dim sel As Object = Value
            _enConstruction = True
            MyBase.Items.Clear()
            For Each i As ValueListItem In Items
                MyBase.Items.Add(i)
            Next
            _enConstruction = False
            If sel IsNot Nothing Then Value = sel
        End Sub

        Public Shadows Property SelectedItem As ValueListItem
            Get
                Return TryCast(MyBase.SelectedItem, ValueListItem)
            End Get
            Set(ByVal value As ValueListItem)
                MyBase.SelectedItem = value
            End Set
        End Property

        ''' <summary>The DataValue of the selected item (or the typed text when none is).</summary>
        Public Property Value As Object
            Get
                Dim i As ValueListItem = SelectedItem
                If i IsNot Nothing Then Return i.DataValue
                If MyBase.DropDownStyle <> ComboBoxStyle.DropDownList AndAlso Not String.IsNullOrEmpty(Text) Then Return Text
                Return Nothing
            End Get
            Set(ByVal value As Object)
                Dim i As ValueListItem = Items.Chercher(value)
                If i Is Nothing Then
                    SelectedIndex = -1
                    If MyBase.DropDownStyle <> ComboBoxStyle.DropDownList Then
                        Try
                            Text = If(value Is Nothing OrElse value Is DBNull.Value, "", value.ToString())
                        Catch ex As ArgumentOutOfRangeException
                            ' Mono's ComboBox compares the text past the end of a shorter item and throws: no item is chosen
                        End Try
                    End If
                Else
                    MyBase.SelectedItem = i
                End If
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If _enConstruction Then Return
            If Not _init Then RaiseEvent ValueChanged(Me, e)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If _enConstruction OrElse SelectedIndex >= 0 OrElse MyBase.DropDownStyle = ComboBoxStyle.DropDownList Then Return
            If Not _init Then RaiseEvent ValueChanged(Me, e)
        End Sub
    End Class

    Public Class UltraPictureBox
        Inherits PictureBox

        Public Property Appearance As New Appearance()
        Public Shadows Property BorderStyle As UIElementBorderStyle
        Public Property BorderShadowColor As Color
        Public Property BorderColor As Color
        Public Property UseAppStyling As Boolean
        Public Property ScaleImage As ScaleImage
        Public Property ImageTransparentColor As Color
        Public Property AutoSize As Boolean

        Public Shadows Property Image As Object
            Get
                Return MyBase.Image
            End Get
            Set(ByVal value As Object)
                MyBase.Image = TryCast(value, Image)
            End Set
        End Property
    End Class

    Public Class UltraColorPicker
        Inherits UltraTextEditor

        Private _color As Color

        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(ByVal value As Color)
                _color = value
                BackColor = value
                Text = value.Name
            End Set
        End Property

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            Using dlg As New ColorDialog()
                dlg.Color = _color
                If dlg.ShowDialog(Me) = DialogResult.OK Then Color = dlg.Color
            End Using
        End Sub
    End Class

    Public Class EditorButtonBase
        Inherits Infragistics.Shared.KeyedSubObjectBase

        Public Property AccessibleName As String

        Public Property AccessibleDescription As String

        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True
        Public Property Appearance As New Appearance()
        Public Property Width As Integer
    End Class

    Public Class EditorButton
        Inherits EditorButtonBase

        Public Sub New()
        End Sub

        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub

        Public Property Text As String
        Public Property ButtonStyle As UIElementButtonStyle
    End Class

    Public Class DropDownEditorButton
        Inherits EditorButton

        Public Event AfterCloseUp As EventHandler

        Public Sub DropDown()
            If Control Is Nothing Then Return
            Dim h As New ToolStripDropDown()
            h.Items.Add(New ToolStripControlHost(Control))
            AddHandler h.Closed, Sub(s, e) RaiseEvent AfterCloseUp(Me, EventArgs.Empty)
            h.Show(Cursor.Position)
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(ByVal key As String)
            MyBase.New(key)
        End Sub

        Public Property Control As Control
    End Class

    Public Class EditorButtonsCollection
        Inherits System.Collections.ObjectModel.Collection(Of EditorButtonBase)

        Public Overloads Function Add(ByVal key As String) As EditorButton
            Dim b As New EditorButton(key)
            Add(b)
            Return b
        End Function

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As EditorButtonBase
            Get
                For Each b As EditorButtonBase In Me
                    If String.Equals(b.Key, key, StringComparison.OrdinalIgnoreCase) Then Return b
                Next
                Return Nothing
            End Get
        End Property
    End Class

    Public Class EditorButtonEventArgs
        Inherits EventArgs
        Public Sub New(ByVal button As EditorButtonBase, ByVal context As Object)
            Me.Button = button
            Me.Context = context
        End Sub
        Public ReadOnly Property Button As EditorButtonBase
        Public ReadOnly Property Context As Object
    End Class

    Public Delegate Sub EditorButtonEventHandler(ByVal sender As Object, ByVal e As EditorButtonEventArgs)
    Public Class DefaultEditorOwnerSettings
        Public Property DataType As Type
        Public Property MaskInput As String
        Public Property ValueList As ValueList
        Public Property MinValue As Object
        Public Property MaxValue As Object
        Public Property Format As String
    End Class

    Public Class DefaultEditorOwner
        Public Sub New(ByVal settings As DefaultEditorOwnerSettings)
            Me.Settings = settings
        End Sub
        Public ReadOnly Property Settings As DefaultEditorOwnerSettings
    End Class

    Namespace UltraWinCalc
        Public Class UltraCalculatorDropDown
            Inherits UltraWinEditorMaskedControlBase
            Public Property CalculatorDropDownStyle As CalculatorDropDownStyle
        End Class
    End Namespace

End Namespace

Namespace Infragistics.Win.UltraWinMaskedEdit

    ''' <summary>A masked editor: a MaskedTextBox whose Value is read as its EditAs type.</summary>
    Public Class UltraMaskedEdit
        Inherits MaskedTextBox
        Implements System.ComponentModel.ISupportInitialize

        Private _init As Boolean
        Public Shadows Property BorderStyle As UIElementBorderStyle

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
            _init = True
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            _init = False
        End Sub

        Public Event EditorButtonClick As UltraWinEditors.EditorButtonEventHandler
        Public Property SpinButtonDisplayStyle As SpinButtonDisplayStyle
        Public ReadOnly Property ButtonsRight As New UltraWinEditors.EditorButtonsCollection()

        Public Sub ResetAppearance()
            Appearance = New Appearance()
        End Sub

        Public Event ValueChanged As EventHandler
        Public Event MaskValidationError As MaskValidationErrorEventHandler

        Public Property Appearance As New Appearance()
        Public Property UseAppStyling As Boolean
        Public Property UseOsThemes As DefaultableBoolean
        Public Property DisplayStyle As EmbeddableElementDisplayStyle
        Public Property EditAs As EditAsType = EditAsType.String
        Public Property DataMode As MaskMode = MaskMode.IncludeLiterals
        Public Property DisplayMode As MaskMode
        Public Property TabNavigation As MaskedEditTabNavigation
        Public Property Nullable As Boolean = True
        Public Property NullText As String
        Public Property FormatString As String
        Public Property MinValue As Object
        Public Property MaxValue As Object

        ''' <summary>The mask in the vendor's notation (digits as n or #, {date}, ...), turned into a MaskedTextBox mask.</summary>
        Public Property InputMask As String
            Get
                Return _inputMask
            End Get
            Set(ByVal value As String)
                _inputMask = value
                Mask = Convertir(value)
            End Set
        End Property
        Private _inputMask As String

        Private Shared Function Convertir(ByVal m As String) As String
            If String.IsNullOrEmpty(m) Then Return ""
            Select Case m.ToLowerInvariant()
                Case "{date}" : Return "00/00/0000"
                Case "{time}" : Return "00:00"
                Case "{longtime}" : Return "00:00:00"
                Case "{double:9.2}" : Return ""
            End Select
            If m.StartsWith("{") Then Return ""
            ' An IP address (#99.#99.#99.#99) is typed and read as it stands, "127.0.0.1": a MaskedTextBox
            ' would take its dots for the culture's decimal separator and fill the sections one after the other.
            If m = "#99.#99.#99.#99" Then Return ""
            Dim sb As New System.Text.StringBuilder()
            For Each c As Char In m
                Select Case c
                    Case "n"c, "#"c : sb.Append("9"c)
                    Case "9"c : sb.Append("0"c)
                    Case "-"c, "+"c
                    Case ">"c, "<"c : sb.Append(c)
                    Case Else : sb.Append(c)
                End Select
            Next
            Return sb.ToString()
        End Function

        ''' <summary>The text (per DataMode) read as the EditAs type; Nothing when empty.</summary>
        Public Property Value As Object
            Get
                Dim t As String = If(DataMode = MaskMode.Raw, TexteBrut(), Text)
                If String.IsNullOrEmpty(t) OrElse t.Trim() = "" Then
                    Return If(EditAs = EditAsType.String OrElse EditAs = EditAsType.Text, CObj(""), Nothing)
                End If
                Try
                    Select Case EditAs
                        Case EditAsType.Integer, EditAsType.Int16, EditAsType.UnsignedShort, EditAsType.NumericNonNegative : Return CInt(Val(t.Replace(" ", "")))
                        Case EditAsType.Currency, EditAsType.CurrencyPositive : Return CDec(t.Replace(" ", ""))
                        Case EditAsType.Single : Return CSng(t.Replace(" ", ""))
                        Case EditAsType.Time : Return CDate(t)
                    End Select
                Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
                    Return Nothing
                End Try
                Return t
            End Get
            Set(ByVal value As Object)
                If value Is Nothing OrElse value Is DBNull.Value Then
                    Text = ""
                ElseIf TypeOf value Is DateTime AndAlso EditAs = EditAsType.Time Then
                    Text = CDate(value).ToString("HH:mm")
                Else
                    Text = value.ToString()
                End If
            End Set
        End Property

        Private Function TexteBrut() As String
            Dim ancien As MaskFormat = TextMaskFormat
            TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
            Dim t As String = Text
            TextMaskFormat = ancien
            Return t
        End Function

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            If Not _init Then RaiseEvent ValueChanged(Me, e)
        End Sub

        Private Sub Refus(ByVal sender As Object, ByVal e As MaskInputRejectedEventArgs) Handles Me.MaskInputRejected
            RaiseEvent MaskValidationError(Me, New MaskValidationErrorEventArgs())
        End Sub

        ' The editor's button, as on UltraTextEditor: a double click presses the first right button.
        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            If ButtonsRight.Count > 0 Then RaiseEvent EditorButtonClick(Me, New UltraWinEditors.EditorButtonEventArgs(ButtonsRight(0), Me))
        End Sub
    End Class

    Public Class MaskValidationErrorEventArgs
        Inherits EventArgs

        Public Property Revert As Boolean

        Public Sub New()
        End Sub
        Public Property Beep As Boolean
    End Class

    Public Delegate Sub MaskValidationErrorEventHandler(ByVal sender As Object, ByVal e As MaskValidationErrorEventArgs)
End Namespace
