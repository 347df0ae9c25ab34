' Stand-in for the Infragistics controls (no registry serves them): the shared pieces of
' Infragistics.Win (appearances, fonts, defaultable values, elements, embeddable editors).

Namespace Infragistics.Win

    ''' <summary>Style of a control or an element: colours, font, alignment, image.</summary>
    Public Class AppearanceBase
        Inherits System.ComponentModel.Component

        Public Property ForegroundAlpha As Alpha
        Public Property BorderColor3DBase As Color

        Public Event Changed As EventHandler

        Private _backColor As Color = Color.Empty
        Private _foreColor As Color = Color.Empty
        Private _textHAlign As HAlign = HAlign.Default
        Private _image As Object

        Public Property Key As String
        Public Property Tag As Object

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(ByVal value As Color)
                _backColor = value
                OnChanged()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _foreColor
            End Get
            Set(ByVal value As Color)
                _foreColor = value
                OnChanged()
            End Set
        End Property

        Public Property TextHAlign As HAlign
            Get
                Return _textHAlign
            End Get
            Set(ByVal value As HAlign)
                _textHAlign = value
                OnChanged()
            End Set
        End Property

        Public Property Image As Object
            Get
                Return _image
            End Get
            Set(ByVal value As Object)
                _image = value
                OnChanged()
            End Set
        End Property

        Public Property TextHAlignAsString As String
            Get
                Return _textHAlign.ToString()
            End Get
            Set(ByVal value As String)
                TextHAlign = CType([Enum].Parse(GetType(HAlign), value, True), HAlign)
            End Set
        End Property

        Public Property TextVAlign As VAlign = VAlign.Default
        Public Property TextVAlignAsString As String
            Get
                Return TextVAlign.ToString()
            End Get
            Set(ByVal value As String)
                TextVAlign = CType([Enum].Parse(GetType(VAlign), value, True), VAlign)
            End Set
        End Property

        Public Property BackColor2 As Color
        Public Property BackColorDisabled As Color
        Public Property BackColorDisabled2 As Color
        Public Property ForeColorDisabled As Color
        Public Property BorderColor As Color
        Public Property BorderColor2 As Color
        Public Property BackGradientStyle As GradientStyle
        Public Property BackGradientAlignment As GradientAlignment
        Public Property BackColorAlpha As Alpha
        Public Property ThemedElementAlpha As Alpha
        Public Property AlphaLevel As Short
        Public Property ImageHAlign As HAlign
        Public Property ImageVAlign As VAlign
        Public Property ImageBackground As Image
        Public Property ImageBackgroundStyle As ImageBackgroundStyle
        Public Property TextTrimming As TextTrimming
        Public Property Cursor As Cursor
        Public ReadOnly Property FontData As New FontData(Me)

        Protected Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Applies the colours, font and alignment that are set to a Windows Forms control.</summary>
        Friend Sub AppliquerA(ByVal ctl As Control)
            If ctl Is Nothing Then Return
            If Not _backColor.IsEmpty AndAlso _backColor <> Color.Transparent Then ctl.BackColor = _backColor
            If Not _foreColor.IsEmpty Then ctl.ForeColor = _foreColor
            Dim f As Font = FontData.AppliquerA(ctl.Font)
            If f IsNot Nothing Then ctl.Font = f
        End Sub

        Friend Function AlignementContenu() As ContentAlignment
            Dim h As Integer = If(_textHAlign = HAlign.Center, 1, If(_textHAlign = HAlign.Right, 2, 0))
            Dim v As Integer = If(TextVAlign = VAlign.Middle, 1, If(TextVAlign = VAlign.Bottom, 2, 0))
            Return CType(CInt(Math.Pow(16, v)) * CInt(Math.Pow(2, h)), ContentAlignment)
        End Function
    End Class

    Public Class Appearance
        Inherits AppearanceBase

        Public Sub New()
        End Sub

        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub

        Public Function Clone() As Object
            Dim a As Appearance = CType(MemberwiseClone(), Appearance)
            Return a
        End Function
    End Class

    Public Class AppearancesCollection
        Inherits System.Collections.ObjectModel.Collection(Of AppearanceBase)

        Public Overloads Function Add(ByVal key As String) As Appearance
            Dim a As New Appearance(key)
            Add(a)
            Return a
        End Function

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As AppearanceBase
            Get
                For Each a As AppearanceBase In Me
                    If String.Equals(a.Key, key, StringComparison.OrdinalIgnoreCase) Then Return a
                Next
                Return Nothing
            End Get
        End Property

        Public Function Exists(ByVal key As String) As Boolean
            Return Item(key) IsNot Nothing
        End Function
    End Class

    ''' <summary>Font of an appearance: only what is set differs from the control's font.</summary>
    Public Class FontData
        Private ReadOnly _owner As AppearanceBase
        Private _bold As DefaultableBoolean
        Private _size As Single
        Private _name As String

        Friend Sub New(ByVal owner As AppearanceBase)
            _owner = owner
        End Sub

        Public Property Bold As DefaultableBoolean
            Get
                Return _bold
            End Get
            Set(ByVal value As DefaultableBoolean)
                _bold = value
                _owner.OnChanged()
            End Set
        End Property

        Public Property BoldAsString As String
            Get
                Return _bold.ToString()
            End Get
            Set(ByVal value As String)
                ' a resource the form's .resx does not hold reads as Nothing: the default
                If String.IsNullOrEmpty(value) Then value = DefaultableBoolean.Default.ToString()
                Bold = CType([Enum].Parse(GetType(DefaultableBoolean), value, True), DefaultableBoolean)
            End Set
        End Property

        Public Property SizeInPoints As Single
            Get
                Return _size
            End Get
            Set(ByVal value As Single)
                _size = value
                _owner.OnChanged()
            End Set
        End Property

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
                _owner.OnChanged()
            End Set
        End Property

        Public Property Italic As DefaultableBoolean
        Public Property ItalicAsString As String
            Get
                Return Italic.ToString()
            End Get
            Set(ByVal value As String)
                Italic = CType([Enum].Parse(GetType(DefaultableBoolean), value, True), DefaultableBoolean)
            End Set
        End Property
        Public Property Underline As DefaultableBoolean
        Public Property Strikeout As DefaultableBoolean

        Friend Function AppliquerA(ByVal f As Font) As Font
            If f Is Nothing OrElse (_bold = DefaultableBoolean.Default AndAlso _size <= 0 AndAlso String.IsNullOrEmpty(_name) AndAlso Italic = DefaultableBoolean.Default AndAlso Underline = DefaultableBoolean.Default) Then Return Nothing
            Dim style As FontStyle = f.Style
            If _bold = DefaultableBoolean.True Then style = style Or FontStyle.Bold
            If _bold = DefaultableBoolean.False Then style = style And Not FontStyle.Bold
            If Italic = DefaultableBoolean.True Then style = style Or FontStyle.Italic
            If Underline = DefaultableBoolean.True Then style = style Or FontStyle.Underline
            Try
                Return New Font(If(String.IsNullOrEmpty(_name), f.FontFamily.Name, _name), If(_size > 0, _size, f.SizeInPoints), style)
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function
    End Class

    ''' <summary>An integer that may be left to its default.</summary>
    Public Structure DefaultableInteger
        Private _value As Integer
        Private _isSet As Boolean

        Public Sub New(ByVal value As Integer)
            _value = value
            _isSet = True
        End Sub

        Public ReadOnly Property Value As Integer
            Get
                Return _value
            End Get
        End Property

        Public Shared ReadOnly Property [Default] As DefaultableInteger
            Get
                Return New DefaultableInteger()
            End Get
        End Property

        Public Shared Widening Operator CType(ByVal value As Integer) As DefaultableInteger
            Return New DefaultableInteger(value)
        End Operator

        Public Overrides Function ToString() As String
            Return If(_isSet, _value.ToString(), "Default")
        End Function
    End Structure

    ''' <summary>A drawn part of a control, as the creation filters and mouse handlers see it.</summary>
    Public Class UIElement

        Public Function GetDescendant(ByVal type As Type) As UIElement
            For Each e As UIElement In ChildElements
                If type.IsInstanceOfType(e) Then Return e
                Dim d As UIElement = e.GetDescendant(type)
                If d IsNot Nothing Then Return d
            Next
            Return Nothing
        End Function

        Public Function ElementFromPoint(ByVal point As Point) As UIElement
            For Each e As UIElement In ChildElements
                If e.Rect.Contains(point) Then Return If(e.ElementFromPoint(point), e)
            Next
            Return Nothing
        End Function

        Public Sub Dispose()
            ChildElements.Clear()
        End Sub

        Public Sub DirtyChildElements(Optional ByVal recursive As Boolean = False)
            If Control IsNot Nothing Then Control.Invalidate()
        End Sub

        Public Property Rect As Rectangle
        Public Property Parent As UIElement
        Public ReadOnly Property ChildElements As New List(Of UIElement)
        Public Property Control As Control

        Public Function GetContext(ByVal type As Type) As Object
            Dim e As UIElement = Me
            While e IsNot Nothing
                Dim ctx As Object = e.Contexte
                If ctx IsNot Nothing AndAlso type.IsInstanceOfType(ctx) Then Return ctx
                e = e.Parent
            End While
            Return Nothing
        End Function

        Public Function GetAncestor(ByVal type As Type) As UIElement
            Dim e As UIElement = Parent
            While e IsNot Nothing
                If type.IsInstanceOfType(e) Then Return e
                e = e.Parent
            End While
            Return Nothing
        End Function

        Friend Property Contexte As Object
    End Class

    Public Class TextUIElement
        Inherits UIElement
        Public Property Text As String
    End Class

    Public Class CheckBoxUIElement
        Inherits UIElement

        Public Sub New(ByVal parent As UIElement)
            Me.Parent = parent
        End Sub

        Public Property CheckSize As Size

        Public Property Appearance As New Appearance()

        Public Event ElementClick As UIElementEventHandler

        Public Sub PerformClick()
            CheckState = If(CheckState = CheckState.Checked, CheckState.Unchecked, CheckState.Checked)
            RaiseEvent ElementClick(Me, New UIElementEventArgs(Me))
        End Sub

        Public Property CheckState As CheckState
    End Class

    Public Class UIElementEventArgs
        Inherits EventArgs
        Public Sub New(ByVal element As UIElement)
            Me.Element = element
        End Sub
        Public ReadOnly Property Element As UIElement
    End Class

    Public Delegate Sub UIElementEventHandler(ByVal sender As Object, ByVal e As UIElementEventArgs)
    Public Interface IUIElementCreationFilter
        Sub AfterCreateChildElements(ByVal parent As UIElement)
        Function BeforeCreateChildElements(ByVal parent As UIElement) As Boolean
    End Interface

    ''' <summary>Editors that the grid columns and the editor controls embed.</summary>
    Public Class EmbeddableEditorBase
        Public Sub New()
        End Sub

        Public Sub New(ByVal owner As UltraWinEditors.DefaultEditorOwner)
            Me.Owner = owner
        End Sub

        Public ReadOnly Property Owner As UltraWinEditors.DefaultEditorOwner
        Public Property Value As Object
    End Class

    Public Class EditorWithText
        Inherits EmbeddableEditorBase

        Public Sub New(ByVal owner As UltraWinEditors.DefaultEditorOwner)
            MyBase.New(owner)
        End Sub
    End Class

    Public Class CheckEditor
        Inherits EmbeddableEditorBase

        Public Sub New(ByVal owner As UltraWinEditors.DefaultEditorOwner)
            MyBase.New(owner)
        End Sub

        Public Property CheckAlign As ContentAlignment

    End Class

    Public Class DateTimeEditor
        Inherits EmbeddableEditorBase

        Public Sub New(ByVal owner As UltraWinEditors.DefaultEditorOwner)
            MyBase.New(owner)
        End Sub
    End Class

    Public Class ColorPickerEditor
        Inherits EmbeddableEditorBase

        Public Sub New(ByVal owner As UltraWinEditors.DefaultEditorOwner)
            MyBase.New(owner)
        End Sub

        Public Property AllowEmpty As Boolean

    End Class

    Public Class EmbeddableImageRenderer
        Inherits EmbeddableEditorBase
    End Class

    Public Class DropDownManager
        Public Class DropDownForm
            Inherits Form
        End Class
    End Class

End Namespace
