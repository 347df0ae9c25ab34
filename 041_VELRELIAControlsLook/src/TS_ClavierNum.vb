' Implements an on-screen numeric keypad whose buttons type digits, the decimal separator or a
' clear key into whichever window control currently has keyboard focus, either in this application
' or, in Extern mode, in another application's foreground window. GetControlHandle finds the
' focused control's handle and window, and Buttons_MouseUp turns each click into a character or
' key before sending Win32 messages to that handle through SendKey. KeyPress and SupprMouseUp are
' raised first, so a host can handle the key itself. InhibeChars with CharsToInhibe greys out
' listed characters and blocks them. An optional move handle lets the user drag the keypad.
Imports VELRELIA.Environnement.User32
Partial Public Class TS_ClavierNum
    ''' <summary>
    ''' Focused control found by GetControlHandle; zero means nothing is sent on a click.
    ''' </summary>
    Private _HandleControlActif As Integer
    Private _Drag As Boolean
    Private _StartPoint As Point
    ''' <summary>
    ''' True only while the pointer is over cmdMove; WndProc reads it to decide how mouse activation
    ''' is answered.
    ''' </summary>
    Private _MoveControl As Boolean
    Public Event ControlMove As ControlMoveHandler

    Private _AllowMoveControl As Boolean
    Private _CharsToInhibe() As Char
    Private _Extern As Boolean
    Private _FocusAutomatic As Boolean
    ''' <summary>
    ''' Window that owned the focused control; in Extern mode a positive value is reused instead of
    ''' querying the foreground window again.
    ''' </summary>
    Private _HandleWinActif As Integer
    Private _InhibeChars As Boolean
    Private _CCharEqualBack As Boolean
    Private _TailleBoutons As Size

    Public Delegate Sub ControlMoveHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    Public Sub New()
        InitializeComponent()
        InitKeys()
        ' These two handlers are attached here, while cmdMove_MouseUp is wired through its Handles
        ' clause.
        AddHandler Me.cmdMove.MouseMove, AddressOf cmdMove_MouseMove
        AddHandler Me.cmdMove.MouseDown, AddressOf cmdMove_MouseDown
    End Sub

    Public Property AfficheDecimal() As Boolean
        Get
            Return Me.ButtonDecimal.Visible
        End Get
        Set(ByVal value As Boolean)
            Me.ButtonDecimal.Visible = value
            Me.Button0.Visible = value
            Me.Button0Bis.Location = Me.ButtonDecimal.Location
            Me.Button0Bis.Size = New Size(Me.ButtonDecimal.Width * 2, Me.ButtonDecimal.Height)
            Me.Button0Bis.Visible = Not value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False), _
     System.ComponentModel.Description("Autorise le déplacement du control")> _
    Public Property AllowMoveControl() As Boolean
        Get
            Return Me._AllowMoveControl
        End Get
        Set(ByVal value As Boolean)
            Me._AllowMoveControl = value
            Me.cmdMove.Visible = value
            ' Reruns PaveNumeric_Resize so the control grows or shrinks by the handle's height.
            Me.OnResize(Nothing)
        End Set
    End Property

    Public Property CharsToInhibe() As Char()
        Get
            Return Me._CharsToInhibe
        End Get
        Set(ByVal value() As Char)
            Me._CharsToInhibe = value
        End Set
    End Property

    Public Property Extern() As Boolean
        Get
            Return Me._Extern
        End Get
        Set(ByVal value As Boolean)
            Me._Extern = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(True), _
         System.ComponentModel.Description("True, donne le focus automatiquement au control externe ou dans la feuille. False, gérer les évènements KeyPress et BackSpaceMouseUp")> _
    Public Property FocusAutomatic() As Boolean
        Get
            Return Me._FocusAutomatic
        End Get
        Set(ByVal value As Boolean)
            Me._FocusAutomatic = value
        End Set
    End Property

    Public Property HandleWinActif() As Integer
        Get
            Return Me._HandleWinActif
        End Get
        Set(ByVal value As Integer)
            Me._HandleWinActif = value
        End Set
    End Property

    ''' <summary>
    ''' When True, characters listed in CharsToInhibe are drawn grey and not sent; CharsToInhibe
    ''' must then be assigned, because Array.IndexOf throws on a null array.
    ''' </summary>
    Public Property InhibeChars() As Boolean
        Get
            Return Me._InhibeChars
        End Get
        Set(ByVal value As Boolean)
            Me._InhibeChars = value
            Me.Invalidate()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False), _
    System.ComponentModel.Description("Si True, la touche C équivaut à BackSpace, sinon, équivaut à Suppr par défaut"), _
    System.ComponentModel.Browsable(True)> _
    Public Property CCharEqualBack() As Boolean
        Get
            Return Me._CCharEqualBack
        End Get
        Set(ByVal value As Boolean)
            Me._CCharEqualBack = value
        End Set
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DefaultValue(False), System.ComponentModel.Description("Taille des boutons")> _
    Public Property TailleBoutons() As Size
        Get
            Return Me._TailleBoutons
        End Get
        Set(ByVal value As Size)
            Me._TailleBoutons = value
            Me.tlpBoutons.Size = New Size(value.Width * 3, value.Height * 4)
            Me.Button0Bis.Location = New Point(0, Me.tlpBoutons.Height - value.Height)
            Me.Button0Bis.Size = New Size(value.Width * 2, value.Height)
            Me.OnResize(Nothing)
        End Set
    End Property

    ''' <summary>
    ''' Raised before a character is sent; a handler sets Handled to True to stop the default send.
    ''' </summary>
    Public Event KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    Public Event SupprMouseUp(ByVal e As System.Windows.Forms.KeyEventArgs)

#Region "Gestion des Clicks et Keys"

    ''' <summary>
    ''' In Extern mode, polls every 800 ms so the target follows focus changes in the other
    ''' application.
    ''' </summary>
    Private Sub TS_ClavierNum_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me._Extern Then
            Me.GetControlHandle()
            Me.Timer.Interval = 800
            Me.Timer.Start()
        End If
    End Sub

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick
        Me.GetControlHandle()
    End Sub

    Private Sub Buttons_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button1.MouseUp, Button2.MouseUp, Button3.MouseUp, Button4.MouseUp, _
                                Button5.MouseUp, Button6.MouseUp, Button7.MouseUp, Button8.MouseUp, Button9.MouseUp, Button0.MouseUp, _
                                 ButtonDecimal.MouseUp, ButtonRAZ.MouseUp, Button0Bis.MouseUp
        ' Clicking the keypad can bring its own form forward; in Extern mode the saved window is
        ' put back in front before sending. Otherwise focus is re-read from this form's thread.
        If Me._Extern Then
            If GetForegroundWindow() = Me.ParentForm.Handle Then
                SetForegroundWindow(Me._HandleWinActif)
            End If
        Else
            Me.GetControlHandle()
        End If

        If Me._HandleControlActif > 0 Then
            ' The clear key sends Back when CCharEqualBack is True, else Delete. It also switches
            ' InhibeChars off, so every key becomes usable again after clearing.
            If sender.name = "ButtonRAZ" Then
                Dim ke As System.Windows.Forms.KeyEventArgs
                If Me.CCharEqualBack Then
                    ke = New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Back)
                Else
                    ke = New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Delete)
                End If
                ke.Handled = False
                Me._InhibeChars = False
                Me.Invalidate()
                RaiseEvent SupprMouseUp(ke)
                If Not ke.Handled Then
                    If Me.CCharEqualBack Then
                        Me.SendKey(System.Windows.Forms.Keys.Back)
                    Else
                        Me.SendKey(System.Windows.Forms.Keys.Delete)
                    End If
                End If
            Else
                Dim theChar As String = ""
                If sender.Name = "ButtonDecimal" Then
                    theChar = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
                Else
                    ' Tags hold Keys values set in InitKeys, so for Button5 the tag text "NumPad5"
                    ' gives "5"; Button0Bis gives "0".
                    theChar = Microsoft.VisualBasic.Right(sender.Tag.ToString(), 1)
                End If

                ' CChar keeps only the first character, which matters if the culture's decimal
                ' separator is longer than one character.
                If Not Me.IsInhibe(CChar(theChar)) Then
                    Dim kpe As New System.Windows.Forms.KeyPressEventArgs(CChar(theChar))
                    kpe.Handled = False
                    RaiseEvent KeyPress(sender, kpe)

                    If Not kpe.Handled Then
                        Me.SendKey(theChar)
                    End If
                End If
            End If
        End If
    End Sub

#End Region

#Region "Gestion du Paint"

    ''' <summary>
    ''' Draws each button's label at one fifth of the button size from its top-left corner, grey
    ''' when inhibited; with 50x40 buttons the text starts at (10,8).
    ''' </summary>
    Private Sub Buttons_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Button1.Paint, Button2.Paint, Button3.Paint, Button4.Paint, _
                                Button5.Paint, Button6.Paint, Button7.Paint, Button8.Paint, Button9.Paint, Button0.Paint, _
                                 ButtonDecimal.Paint, ButtonRAZ.Paint, Button0Bis.Paint
        Dim theChar As String = ""
        Dim padw, padh As Single

        Select Case sender.Name
            Case "ButtonDecimal"
                theChar = System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator
            Case "ButtonRAZ"
                theChar = "C"
            Case Else
                theChar = Microsoft.VisualBasic.Right(sender.Tag.ToString(), 1)
        End Select

        padw = Me._TailleBoutons.Width / 5
        padh = Me._TailleBoutons.Height / 5

        If Me.IsInhibe(CChar(theChar)) Then
            Me.PaintButton(e.Graphics, theChar, padw, padh, Brushes.Gray)
        Else
            Me.PaintButton(e.Graphics, theChar, padw, padh, Brushes.Black)
        End If

    End Sub

    Private Sub PaveNumeric_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me._AllowMoveControl Then
            ' The control's size is always taken from the grid plus, when movable, the handle's
            ' height, so outside size changes are undone.
            Me.Size = New Size(Me.tlpBoutons.Width, Me.tlpBoutons.Height + Me.cmdMove.Height)
        Else
            Me.Size = Me.tlpBoutons.Size
        End If
    End Sub

    Private Sub cmdMove_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdMove.MouseUp
        Me._Drag = False
    End Sub

    Private Sub cmdMove_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMove.MouseEnter
        Me._MoveControl = True
    End Sub

    Private Sub cmdMove_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMove.MouseLeave
        Me._MoveControl = False
    End Sub

    ''' <summary>
    ''' Dragging the move handle moves the keyboard by the pointer's travel from where it was
    ''' pressed, and raises ControlMove.
    ''' </summary>
    Private Sub cmdMove_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Me._Drag = (e.Button = MouseButtons.Left)
        Me._StartPoint = e.Location
    End Sub

    Private Sub cmdMove_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If Not Me._Drag Then Exit Sub
        ' Shifts by the pointer's offset from the press point; e is relative to cmdMove, which
        ' moves with the control, so the offset stays consistent during the drag.
        Me.Location = New Point(Me.Left + e.X - Me._StartPoint.X, Me.Top + e.Y - Me._StartPoint.Y)
        RaiseEvent ControlMove(Me, e)
    End Sub

#End Region

#Region "Autres Méthodes"

    Private Sub InitKeys()
        ' Buttons_MouseUp and Buttons_Paint read the last character of each tag's name, so these
        ' values set both the label and the character sent.
        Me.Button0.Tag = Keys.NumPad0
        Me.Button0Bis.Tag = Keys.NumPad0
        Me.Button1.Tag = Keys.NumPad1
        Me.Button2.Tag = Keys.NumPad2
        Me.Button3.Tag = Keys.NumPad3
        Me.Button4.Tag = Keys.NumPad4
        Me.Button5.Tag = Keys.NumPad5
        Me.Button6.Tag = Keys.NumPad6
        Me.Button7.Tag = Keys.NumPad7
        Me.Button8.Tag = Keys.NumPad8
        Me.Button9.Tag = Keys.NumPad9
        Me.ButtonDecimal.Tag = Keys.Decimal
        Me.ButtonRAZ.Tag = Keys.Delete
    End Sub

    Private Function IsInhibe(ByVal car As Char) As Boolean
        Return Me._InhibeChars AndAlso Array.IndexOf(Me._CharsToInhibe, car) <> -1
    End Function

    Private Sub PaintButton(ByVal g As Graphics, ByVal Text As String, ByVal xPos As Single, ByVal yPos As Single, ByVal BrushColor As Brush, Optional ByVal Size As Integer = 13)
        g.DrawString(Text, New Font("Arial", Size, FontStyle.Bold, GraphicsUnit.Point), BrushColor, xPos, yPos)
    End Sub


    Private Sub SendKey(ByVal _Char As String)
        ' Nothing is sent when FocusAutomatic is False; the host is then expected to act through
        ' KeyPress. Asc gives the character code placed in the WM_CHAR message.
        If _Char <> String.Empty AndAlso Me._FocusAutomatic Then
            SendMessage(Me._HandleControlActif, 257, 18, &HC0380001)
            SendMessage(Me._HandleControlActif, WM_CHAR, Asc(_Char), &HC0380001)
        End If
    End Sub

    Private Sub SendKey(ByVal KeyCode As Keys)
        If Me._FocusAutomatic Then
            ' Back is sent as a keydown, a character and message 257, while Delete gets only a
            ' keydown and message 257; other key codes send nothing.
            Select Case KeyCode
                Case Keys.Back
                    SendMessage(Me._HandleControlActif, WM_KEYDOWN, 8, &HE0001)
                    SendMessage(Me._HandleControlActif, WM_CHAR, 8, &HE0001)
                    SendMessage(Me._HandleControlActif, 257, 8, &HC00E0001)
                Case Keys.Delete
                    SendMessage(Me._HandleControlActif, WM_KEYDOWN, 46, &H1530001)
                    SendMessage(Me._HandleControlActif, 257, 46, &H1530001)
            End Select
        End If
    End Sub

    Private Sub GetControlHandle()
        Dim tid, wnd As Integer
        ' In Extern mode with no saved window, the foreground window is read; if it is this
        ' keypad's own form, the previous target is kept. Otherwise this thread's input is
        ' attached to the foreground window's thread so its GUI state can be read.
        If Me._Extern Then
            If Me._HandleWinActif > 0 Then
                SetForegroundWindow(Me._HandleWinActif)
            Else
                wnd = GetForegroundWindow()
                If wnd = Me.ParentForm.Handle Then Exit Sub

                tid = GetWindowThreadProcessId(wnd, 0)

                AttachThreadInput(GetWindowThreadProcessId(Me.ParentForm.Handle, 0), tid, True)
            End If
        Else
            wnd = Me.ParentForm.Handle
            tid = GetWindowThreadProcessId(wnd, 0)
        End If

        Dim GInfo As GUITHREADINFO
        ' cbSize must hold the structure's size before the call, or GetGUIThreadInfo fails.
        GInfo.cbSize = Len(GInfo)
        ' The stored handles change only when the call succeeds; on failure the previous target is
        ' kept.
        If GetGUIThreadInfo(tid, GInfo) Then
            Me._HandleControlActif = GInfo.hwndFocus
            Me._HandleWinActif = wnd
        End If
    End Sub

#End Region

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            ' Outside the move handle, mouse activation gets a fixed result instead of default
            ' handling, so pressing a key does not run the default activation of the keypad while
            ' text is being typed elsewhere.
            Case VELRELIA.Environnement.User32.WM_MOUSEACTIVATE
                If Not Me._MoveControl Then
                    m.Result = New IntPtr(4)
                End If
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub

    ''' <summary>
    ''' Lets derived classes raise ControlMove, which the drag handler also raises on each move
    ''' step.
    ''' </summary>
    Protected Sub OnControlMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        RaiseEvent ControlMove(Me, e)
    End Sub

End Class
