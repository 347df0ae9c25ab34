''' <summary>
''' Holds popup settings and, on each Show or ShowDialog call, builds a new frmPopupTray, copies the
''' title, text and those settings onto it and displays it. Show returns at once while ShowDialog
''' blocks until the popup closes; the overloads without a time pass 10 as TimeBeforeClose.
''' </summary>
Public Class PopupTray

    Private _Position As PopupTrayPosition = PopupTrayPosition.BottomRight
    Private _DisplayMode As PopupTrayDisplayMode = PopupTrayDisplayMode.Direct
    Private _OpacityMax As Integer = 100
    Private _BackColor As System.Drawing.Color = Color.RoyalBlue
    ''' <summary>
    ''' Passed to each popup, which starts it when the popup's text or button is clicked; a Thread
    ''' can be started only once, so each popup that may be clicked needs a fresh Thread.
    ''' </summary>
    Private _ThreadClick As System.Threading.Thread
    Private _ButtonText As String

    Property Position() As PopupTrayPosition
        Get
            Return _Position
        End Get
        Set(ByVal Value As PopupTrayPosition)
            _Position = Value
        End Set
    End Property

    Property DisplayMode() As PopupTrayDisplayMode
        Get
            Return _DisplayMode
        End Get
        Set(ByVal Value As PopupTrayDisplayMode)
            _DisplayMode = Value
        End Set
    End Property

    Property OpacityMax() As Integer
        Get
            Return _OpacityMax
        End Get
        Set(ByVal Value As Integer)
            _OpacityMax = Value
        End Set
    End Property

    Property BackColor() As System.Drawing.Color
        Get
            Return _BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            _BackColor = Value
        End Set
    End Property

    Property ThreadClick() As System.Threading.Thread
        Get
            Return _ThreadClick
        End Get
        Set(ByVal Value As System.Threading.Thread)
            _ThreadClick = Value
        End Set
    End Property

    Property ButtonText() As String
        Get
            Return _ButtonText
        End Get
        Set(ByVal Value As String)
            _ButtonText = Value
        End Set
    End Property

    Public Sub [Show](ByVal Title As String, ByVal Text As String)

        AfficheFeuille(Title, Text, 10, False)

    End Sub

    Public Sub [Show](ByVal Title As String, ByVal Text As String, ByVal TimeBeforeClose As Integer)

        AfficheFeuille(Title, Text, TimeBeforeClose, False)

    End Sub

    Public Sub [ShowDialog](ByVal Title As String, ByVal Text As String)

        AfficheFeuille(Title, Text, 10, True)

    End Sub

    Public Sub [ShowDialog](ByVal Title As String, ByVal Text As String, ByVal TimeBeforeClose As Integer)

        AfficheFeuille(Title, Text, TimeBeforeClose, True)

    End Sub

    ''' <summary>
    ''' A TimeBeforeClose of 0 is not copied, so the form keeps its own value, which starts at 0 and
    ''' means no automatic close. Only a non-null ThreadClick makes the popup text clickable, and an
    ''' empty ButtonText keeps the component's own label.
    ''' </summary>
    Public Sub AfficheFeuille(ByVal Title As String, ByVal Text As String, ByVal TimeBeforeClose As Integer, ByVal Modal As Boolean)

        Dim fPopupTray As New frmPopupTray

        fPopupTray.PopupTrayComponent1.Title = Title
        fPopupTray.PopupTrayComponent1.Text = Text
        ' DisplayMode is always copied, so PopupTray's Direct default replaces the form's own
        ' Progressif default.
        fPopupTray.Position = _Position
        fPopupTray.DisplayMode = _DisplayMode
        fPopupTray.OpacityMax = _OpacityMax
        fPopupTray.PopupTrayComponent1.BackColor = _BackColor
        If Not TimeBeforeClose = 0 Then
            fPopupTray.TimeBeforeClose = TimeBeforeClose
        End If
        If Not _ThreadClick Is Nothing Then
            fPopupTray.ThreadClick = _ThreadClick
            fPopupTray.PopupTrayComponent1.TextClick = True
        Else
            fPopupTray.PopupTrayComponent1.TextClick = False
        End If
        If Not _ButtonText = "" Then
            fPopupTray.PopupTrayComponent1.ButtonText = _ButtonText
        End If

        If Modal = True Then
            fPopupTray.ShowDialog()
        Else
            fPopupTray.Show()
        End If

    End Sub

End Class
