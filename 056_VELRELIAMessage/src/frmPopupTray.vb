' Places a popup in the primary screen's working area, shows it at once or fades it in, and closes
' it after a countdown or when the user clicks its close button, text or button. Two
' System.Timers.Timer objects drive it: tmDisplay steps opacity every 10 ms and tmClose counts
' TimeBeforeClose down once per second. Their Elapsed events run off the UI thread, so
' ChangeOpacity, Raffraichir and Ferme marshal onto it with Invoke. Position, DisplayMode,
' OpacityMax and TimeBeforeClose must be set before the form is shown, because Load reads them
' once.
Option Strict Off
Option Explicit On 

Imports VELRELIA.Affichage
Imports System.Windows.Forms

Partial Public Class frmPopupTray

    Private tmDisplay As New System.Timers.Timer
    Private tmClose As New System.Timers.Timer
    ''' <summary>
    ''' True while fading in, False while fading out; tmDisplay_Elapsed uses it to pick the
    ''' direction.
    ''' </summary>
    Private bLoadProgressif As Boolean

    Private _Position As PopupTrayPosition = PopupTrayPosition.BottomRight
    Private _DisplayMode As PopupTrayDisplayMode = PopupTrayDisplayMode.Progressif
    Private _OpacityMax As Integer = 100
    ''' <summary>
    ''' Seconds left before closing; 0 disables the countdown, and tmClose_Elapsed decrements it in
    ''' place.
    ''' </summary>
    Private _TimeBeforeClose As Integer
    Private _ThreadClick As System.Threading.Thread

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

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

    Property TimeBeforeClose() As Integer
        Get
            Return _TimeBeforeClose
        End Get
        Set(ByVal Value As Integer)
            _TimeBeforeClose = Value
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

    ''' <summary>
    ''' Both setters write through to the component and refresh, so the text can change while the
    ''' popup is shown.
    ''' </summary>
    Public Property PopupText() As String
        Get
            Return PopupTrayComponent1.Text
        End Get
        Set(ByVal strValue As String)
            PopupTrayComponent1.Text = strValue
            Raffraichir()
        End Set
    End Property

    Public Property PopupTitle() As String
        Get
            Return PopupTrayComponent1.Title
        End Get
        Set(ByVal strValue As String)
            PopupTrayComponent1.Title = strValue
            Raffraichir()
        End Set
    End Property

    Private Sub frmPopupTray_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.ShowInTaskbar = False

        ' WorkingArea leaves out the taskbar. For a 1920 x 1040 area at 0,0 and a 300 x 100 form,
        ' BottomRight gives Top 940 and Left 1620, and MiddleCenter gives Top 470 and Left 810 by
        ' integer division.
        Dim iHauteur As Integer = SystemInformation.WorkingArea.Height
        Dim iLargeur As Integer = SystemInformation.WorkingArea.Width
        Dim iTop As Integer = SystemInformation.WorkingArea.Y
        Dim iLeft As Integer = SystemInformation.WorkingArea.X

        Select Case _Position
            Case PopupTrayPosition.BottomCenter
                Me.Top = iTop + iHauteur - Me.Height
                Me.Left = iLeft + (iLargeur - Me.Width) \ 2
            Case PopupTrayPosition.BottomLeft
                Me.Top = iTop + iHauteur - Me.Height
                Me.Left = iLeft
            Case PopupTrayPosition.BottomRight
                Me.Top = iTop + iHauteur - Me.Height
                Me.Left = iLeft + iLargeur - Me.Width
            Case PopupTrayPosition.MiddleCenter
                Me.Top = iTop + ((iHauteur - Me.Height) \ 2)
                Me.Left = iLeft + (iLargeur - Me.Width) \ 2
            Case PopupTrayPosition.MiddleLeft
                Me.Top = iTop + ((iHauteur - Me.Height) \ 2)
                Me.Left = iLeft
            Case PopupTrayPosition.MiddleRight
                Me.Top = iTop + ((iHauteur - Me.Height) \ 2)
                Me.Left = iLeft + iLargeur - Me.Width
            Case PopupTrayPosition.TopCenter
                Me.Top = iTop
                Me.Left = iLeft + (iLargeur - Me.Width) \ 2
            Case PopupTrayPosition.TopLeft
                Me.Top = iTop
                Me.Left = iLeft
            Case PopupTrayPosition.TopRight
                Me.Top = iTop
                Me.Left = iLeft + iLargeur - Me.Width
        End Select

        ' OpacityMax is a percentage while Opacity runs from 0 to 1, hence the division by 100:
        ' OpacityMax 80 gives 0.8. NoClik and Message appear at once, like Direct.
        Select Case _DisplayMode
            Case PopupTrayDisplayMode.Direct, PopupTrayDisplayMode.NoClik, PopupTrayDisplayMode.Message
                Me.Opacity = _OpacityMax / 100
            Case PopupTrayDisplayMode.Progressif
                bLoadProgressif = True
                AddHandler tmDisplay.Elapsed, AddressOf Me.tmDisplay_Elapsed
                tmDisplay.Interval = 10
                tmDisplay.Start()
        End Select

        ' With no time set, the popup stays until the user closes it.
        If _TimeBeforeClose = 0 Then Exit Sub

        AddHandler tmClose.Elapsed, AddressOf Me.tmClose_Elapsed
        tmClose.Interval = 1000
        tmClose.Start()

    End Sub

    ''' <summary>
    ''' In fade-in each tick adds 0.01 until OpacityMax/100 is reached, about 100 ticks for
    ''' OpacityMax 100; in fade-out each tick subtracts 0.01 and the form closes once opacity
    ''' reaches 0.
    ''' </summary>
    Private Sub tmDisplay_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)

        If bLoadProgressif Then
            ChangeOpacity(1)
            If Me.Opacity >= _OpacityMax / 100 Then
                tmDisplay.Stop()
            End If
        Else
            ChangeOpacity(-1)
            If Me.Opacity <= 0 Then
                tmDisplay.Stop()
                Ferme()
            End If
        End If

    End Sub

    ''' <summary>
    ''' When the count reaches 0, Direct closes at once and Progressif starts the fade-out; NoClik
    ''' and Message stop counting and stay open.
    ''' </summary>
    Private Sub tmClose_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)

        _TimeBeforeClose -= 1
        If _TimeBeforeClose = 0 Then
            tmClose.Stop()
            Select Case _DisplayMode
                Case PopupTrayDisplayMode.Direct
                    Ferme()
                Case PopupTrayDisplayMode.Progressif
                    bLoadProgressif = False
                    AddHandler tmDisplay.Elapsed, AddressOf Me.tmDisplay_Elapsed
                    tmDisplay.Interval = 10
                    tmDisplay.Start()
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Both timers are stopped first, so no later tick changes the opacity of a closing form or
    ''' closes it again.
    ''' </summary>
    Private Sub PopupTray1_CloseButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PopupTrayComponent1.CloseButtonClick
        tmClose.Stop()
        tmDisplay.Stop()
        Ferme()
    End Sub

    ''' <summary>
    ''' Starts ThreadClick, so the click action runs on that thread while the popup closes.
    ''' </summary>
    Private Sub PopupTrayComponent1_TextClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles PopupTrayComponent1.TextClicked
        tmClose.Stop()
        tmDisplay.Stop()
        _ThreadClick.Start()
        Ferme()
    End Sub

    Private Sub PopupTrayComponent1_ButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles PopupTrayComponent1.ButtonClicked
        tmClose.Stop()
        tmDisplay.Stop()
        _ThreadClick.Start()
        Ferme()
    End Sub

    Public Delegate Sub ChangeOpacityCallback(ByVal Valeur As Integer)
    ''' <summary>
    ''' Valeur is in percentage points, so 1 adds 0.01 to Opacity.
    ''' </summary>
    Private Sub ChangeOpacity(ByVal Valeur As Integer)
        If Me.InvokeRequired Then
            Dim d As New ChangeOpacityCallback(AddressOf ChangeOpacity)
            Me.Invoke(d, New Object() {Valeur})
        Else
            Me.Opacity += Valeur / 100
        End If
    End Sub

    Public Delegate Sub RaffraichirCallback()
    ''' <summary>
    ''' Exceptions from refreshing or marshaling are swallowed, so setting PopupText or PopupTitle
    ''' never throws from here.
    ''' </summary>
    Private Sub Raffraichir()
        Try
            If Me.InvokeRequired Then
                Dim d As New RaffraichirCallback(AddressOf Raffraichir)
                Me.Invoke(d)
            Else
                Me.Refresh()
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Delegate Sub CloseCallback()
    ''' <summary>
    ''' Closes on the UI thread whatever thread calls it; Invoke waits until the close has run.
    ''' </summary>
    Private Sub Ferme()
        If Me.InvokeRequired Then
            Dim d As New CloseCallback(AddressOf Ferme)
            Me.Invoke(d)
        Else
            Me.Close()
        End If
    End Sub


End Class
