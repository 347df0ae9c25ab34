' Implements an on-screen alphabetic keyboard as a user control that types into the control
' holding the focus, either in its own form or, with Extern set, in another application's
' foreground window. Each character button carries a Key in its Tag holding a letter, an accented
' character and a special character. The CapsLock, Accent and Special buttons carry Boolean tags,
' and GetChar reads them to choose what each button draws and sends. Releasing a key finds the
' focused window handle through GetControlHandle, then raises KeyPress or BackSpaceMouseUp so the
' host can take over. If the host does not, it sends keyboard messages to that handle with
' SendMessage. WndProc refuses mouse activation except over the cmdMove handle, which drags the
' control.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports VELRELIA.Graphisme
Imports VELRELIA.Environnement

''' <summary>
''' Tag conventions the handlers depend on: character buttons hold a Key, Button_BackSpace holds
''' Keys.Back, and the three modifier buttons hold a Boolean that is toggled with Not and tested
''' directly.
''' </summary>
Public Class TS_ClavierAlpha

    ''' <summary>
    ''' Window handle of the focused control that receives the generated messages; filled by
    ''' GetControlHandle, and while it is 0 a key release raises no event and sends nothing.
    ''' </summary>
    Private _HandleControlActif As Integer

    ''' <summary>
    ''' True only between a left-button press and the release on cmdMove; cmdMove_MouseMove moves
    ''' the control only while it is set.
    ''' </summary>
    Private _Drag As Boolean

    ''' <summary>
    ''' Press position in cmdMove client coordinates, used as the anchor that each mouse move is
    ''' measured from.
    ''' </summary>
    Private _StartPoint As Point

    ' Variables sur les controls MOVE / RESIZE
    Private _MoveControl As Boolean

    ' Evènements sur les controles MOVE / RESIZE
    Public Delegate Sub ControlMoveHandler(ByVal sender As Object, ByVal e As MouseEventArgs)
    ''' <summary>
    ''' Raised on each drag step after Location has changed, so handlers see the new position.
    ''' </summary>
    Public Event ControlMove As ControlMoveHandler

    ''' <summary>
    ''' Autorise le déplacement du control
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue(False)> _
    <Description("Autorise le déplacement du control")> _
    Public Property AllowMoveControl() As Boolean
        Get
            Return _AllowMoveControl
        End Get
        Set(ByVal value As Boolean)
            _AllowMoveControl = value
            ' cmdMove is only shown when moving is allowed, and OnResize reruns
            ' ClavierAlpha_Resize so the control grows or shrinks by the handle's height.
            Me.cmdMove.Visible = value
            Me.OnResize(Nothing)
        End Set
    End Property
    Private _AllowMoveControl As Boolean

    Private _Extern As Boolean
    ''' <summary>
    ''' When True the keyboard targets another application's foreground window; it must be set
    ''' before Load for the 800 ms polling timer to start.
    ''' </summary>
    Public Property Extern() As Boolean
        Get
            Return _Extern
        End Get
        Set(ByVal value As Boolean)
            _Extern = value
        End Set
    End Property

    Private _HandleWinActif As Integer
    ''' <summary>
    ''' Top-level window that receives keystrokes in Extern mode; a value above 0 makes
    ''' GetControlHandle bring this window forward instead of reading the current foreground window.
    ''' </summary>
    Public Property HandleWinActif() As Integer
        Get
            Return _HandleWinActif
        End Get
        Set(ByVal value As Integer)
            _HandleWinActif = value
        End Set
    End Property

    ''' <summary>
    ''' True, donne le focus automatiquement au control externe ou dans la feuille.
    ''' False, gérer les évènements KeyPress et BackSpaceMouseUp
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DefaultValue(True)> _
    <Description("True, donne le focus automatiquement au control externe ou dans la feuille. False, gérer les évènements KeyPress et BackSpaceMouseUp")> _
    Public Property FocusAutomatic() As Boolean
        Get
            Return _FocusAutomatic
        End Get
        Set(ByVal value As Boolean)
            _FocusAutomatic = value
        End Set
    End Property
    Private _FocusAutomatic As Boolean

    ''' <summary>
    ''' Taille des boutons
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(True)> _
    <DefaultValue(False)> _
    <Description("Taille des boutons")> _
    Public Property TailleBoutons() As Size
        Get
            Return _TailleBoutons
        End Get
        Set(ByVal value As Size)
            _TailleBoutons = value
            ' The grid is 11 buttons wide and 4 high, so a 50x50 button size gives a 550x200
            ' layout, which the resize handler then copies to the control.
            tlpGlobal.Size = New Size(value.Width * 11, value.Height * 4)
            Me.OnResize(Nothing)
        End Set
    End Property
    Private _TailleBoutons As Size

    ''' <summary>
    ''' Raised before a character is sent; setting e.Handled to True stops SendKey for that press.
    ''' </summary>
    Public Event KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    ''' <summary>
    ''' Same contract for backspace: Handled left False lets the control send the Back key messages
    ''' itself.
    ''' </summary>
    Public Event BackSpaceMouseUp(ByVal e As KeyEventArgs)


    Public Sub New()
        InitializeComponent()
        ' InitKeys fills button Tags, so it must run after InitializeComponent has created the
        ' buttons.
        InitKeys()
    End Sub

#Region "Evnenements du controle"

    Private Sub TS_ClavierAlpha_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' In Extern mode the target is captured once at load and then refreshed every 800 ms,
        ' because the foreground window of another process can change at any time.
        If _Extern Then
            GetControlHandle()
            Timer.Interval = 800
            Timer.Start()
        End If
    End Sub

    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        GetControlHandle()
    End Sub

    Private Sub Buttons_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button_A.MouseUp, Button_B.MouseUp, Button_C.MouseUp, Button_D.MouseUp, Button_E.MouseUp, Button_F.MouseUp, Button_G.MouseUp, _
                                     Button_H.MouseUp, Button_I.MouseUp, Button_J.MouseUp, Button_K.MouseUp, Button_L.MouseUp, Button_M.MouseUp, Button_N.MouseUp, Button_O.MouseUp, Button_P.MouseUp, Button_Point.MouseUp, Button_Q.MouseUp, _
                                     Button_R.MouseUp, Button_S.MouseUp, Button_Space.MouseUp, Button_T.MouseUp, Button_U.MouseUp, Button_V.MouseUp, Button_W.MouseUp, Button_X.MouseUp, Button_Y.MouseUp, Button_Virgule.MouseUp, Button_Z.MouseUp, _
                                     Button_BackSpace.MouseUp
        ' KeyPress and KeyBack are local argument objects; their Handled flags are read back after
        ' the events so a handler's decision is seen.
        Dim KeyPress As KeyPressEventArgs, KeyBack As KeyEventArgs, _Char As String = ""

        If _Extern Then
            ' A click can leave the keyboard's own form in the foreground; handing the foreground
            ' back to the remembered window makes the following messages land where the user was
            ' typing.
            If User32.GetForegroundWindow() = Me.ParentForm.Handle Then
                User32.SetForegroundWindow(_HandleWinActif)
            End If
        Else
            ' Inside the host form the focused control can change between clicks, so it is looked
            ' up again on every press.
            GetControlHandle()
        End If

        If _HandleControlActif > 0 Then

            ' Name is resolved at run time on the Object sender; every handled button has a Name,
            ' and only Button_BackSpace takes the Back path.
            If (sender.Name = "Button_BackSpace") Then
                KeyBack = New KeyEventArgs(Keys.Back)
                KeyBack.Handled = False
                RaiseEvent BackSpaceMouseUp(KeyBack)
                If Not KeyBack.Handled Then
                    SendKey(Keys.Back)
                End If
            Else
                ' The character depends on the current modifier tags, so it is computed at release
                ' time, the same way the Paint handlers compute it.
                _Char = GetChar(sender)
                KeyPress = New KeyPressEventArgs(_Char)
                KeyPress.Handled = False
                RaiseEvent KeyPress(sender, KeyPress)
                If Not KeyPress.Handled Then
                    SendKey(_Char)
                End If
            End If
        End If

    End Sub
    Private Sub Button_CapsLock_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button_CapsLock.MouseUp
        ' Invalidate(True) repaints every child button, because each label is drawn from GetChar
        ' and changes with the modifiers.
        Button_CapsLock.Tag = Not Button_CapsLock.Tag
        Me.Invalidate(True)
    End Sub
    Private Sub Button_Accent_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button_Accent.MouseUp
        ' Accent and Special exclude each other: switching one on clears the other, while
        ' switching one off leaves the other unchanged.
        Button_Accent.Tag = Not Button_Accent.Tag
        If Button_Accent.Tag Then
            Button_Special.Tag = False
        End If
        Me.Invalidate(True)
    End Sub
    Private Sub Button_Special_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Button_Special.MouseUp
        Button_Special.Tag = Not Button_Special.Tag
        If Button_Special.Tag Then
            Button_Accent.Tag = False
        End If
        Me.Invalidate(True)
    End Sub

    Private Sub Buttons_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Button_W.Paint, Button_X.Paint, Button_V.Paint, Button_U.Paint, Button_T.Paint, Button_S.Paint, Button_R.Paint, Button_Q.Paint, _
                              Button_P.Paint, Button_O.Paint, Button_N.Paint, Button_M.Paint, Button_L.Paint, Button_K.Paint, Button_J.Paint, Button_I.Paint, Button_H.Paint, Button_G.Paint, Button_F.Paint, Button_E.Paint, Button_D.Paint, _
                              Button_C.Paint, Button_A.Paint, Button_Virgule.Paint, Button_Point.Paint, Button_B.Paint, Button_Y.Paint, Button_Z.Paint
        ' Draws the character this button would send now, offset by a fifth of the button size;
        ' with 50x50 buttons the text starts at (10, 10) in 13-point bold.
        Dim _Char As String = String.Empty

        _Char = GetChar(sender)
        Dim xPos As Single = _TailleBoutons.Width / 5.0
        Dim yPos As Single = _TailleBoutons.Height / 5.0
        PaintButton(e.Graphics, _Char, xPos, yPos, Brushes.Black, 13)
    End Sub
    Private Sub Button_CapsLock_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Button_CapsLock.Paint
        ' Offsets and font size scale with the button width; for a width of 50 the font size is
        ' 50/5.45 = 9.17, rounded to 9 when passed as an Integer.
        Dim xPos As Single = _TailleBoutons.Width / 7.5
        Dim yPos As Single = _TailleBoutons.Height / 6.0
        Dim Size As Single = _TailleBoutons.Width / 5.45

        If Button_CapsLock.Tag Then
            PaintButton(e.Graphics, "Caps" & vbCrLf & "Lock", xPos, yPos, Brushes.Green, Size)
        Else
            PaintButton(e.Graphics, "Caps" & vbCrLf & "Lock", xPos, yPos, Brushes.Black, Size)
        End If
    End Sub

    Private Sub Button_Accent_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Button_Accent.Paint
        Dim xPos As Single = _TailleBoutons.Width / 5.0
        Dim yPos As Single = _TailleBoutons.Height / 3.33
        Dim Size As Single = _TailleBoutons.Width / 4.6
        ' Drawn green while the Accent mode is active and black otherwise; IIf evaluates both
        ' brushes, which is harmless here.
        PaintButton(e.Graphics, "àéç", xPos, yPos, IIf(Button_Accent.Tag, Brushes.Green, Brushes.Black), Size)
    End Sub
    Private Sub Button_Special_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Button_Special.Paint
        Dim xPos As Single = _TailleBoutons.Width / 6.6
        Dim yPos As Single = _TailleBoutons.Height / 3.33
        Dim Size As Single = _TailleBoutons.Width / 4.6
        PaintButton(e.Graphics, "@%!", xPos, yPos, IIf(Button_Special.Tag, Brushes.Green, Brushes.Black), Size)
    End Sub
    Private Sub Button_BackSpace_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Button_BackSpace.Paint
        ' Draws a left-pointing arrow: the arrow cap is on the start point. With 50x50 buttons the
        ' line runs from x 10.85 to 37.59 at y 23.36, with a pen width of 4.17.
        Dim xDeb As Single = _TailleBoutons.Width / 4.61
        Dim xEnd As Single = xDeb + (_TailleBoutons.Width / 1.87)
        Dim yPos As Single = _TailleBoutons.Height / 2.14
        Dim Size As Single = _TailleBoutons.Width / 12.0
        Dim pen As Pen = New Pen(Color.Black, Size)
        pen.StartCap = Drawing2D.LineCap.ArrowAnchor
        pen.EndCap = Drawing2D.LineCap.Flat
        e.Graphics.DrawLine(pen, xDeb, yPos, xEnd, yPos)
    End Sub

    Private Sub ClavierAlpha_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The control size always follows tlpGlobal rather than the size asked for, adding the
        ' cmdMove height below it when moving is allowed.
        If _AllowMoveControl Then
            Me.Size = New Drawing.Size(tlpGlobal.Width, tlpGlobal.Height + cmdMove.Height)
        Else
            Me.Size = tlpGlobal.Size
        End If
    End Sub

    Private Sub cmdMove_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdMove.MouseUp
        ' Releasing any button ends the drag.
        _Drag = False
    End Sub
    Private Sub cmdMove_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMove.MouseEnter
        ' Tracks whether the pointer is over the move handle; WndProc reads this flag to decide
        ' whether a click may activate the window.
        _MoveControl = True
    End Sub
    Private Sub cmdMove_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdMove.MouseLeave
        _MoveControl = False
    End Sub

    ''' <summary>
    ''' Dragging the move handle moves the keyboard by the pointer's travel from where it was
    ''' pressed, and raises ControlMove.
    ''' </summary>
    Private Sub cmdMove_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdMove.MouseDown
        _Drag = (e.Button = MouseButtons.Left)
        _StartPoint = e.Location
    End Sub

    Private Sub cmdMove_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdMove.MouseMove
        If Not _Drag Then Exit Sub
        ' cmdMove travels with the control, so the pointer returns to the anchor after each step.
        ' For example, pressing at (10,5) and moving to (25,5) adds 15 to Left, and the next event
        ' again measures from (10,5).
        Me.Location = New Point(Me.Left + e.X - _StartPoint.X, Me.Top + e.Y - _StartPoint.Y)
        RaiseEvent ControlMove(Me, e)
    End Sub

#End Region

    ''' <summary>
    ''' The three entries per button are read back through Key's default indexer by GetChar; an
    ''' empty entry makes that button draw nothing and send nothing in that mode.
    ''' </summary>
    Private Sub InitKeys()
        Dim KeyStd As Key

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "A")
        KeyStd.Add(Key.Type.Accent, "à")
        KeyStd.Add(Key.Type.Special, "(")
        Button_A.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "Z")
        KeyStd.Add(Key.Type.Accent, "ä")
        KeyStd.Add(Key.Type.Special, ")")
        Button_Z.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "E")
        KeyStd.Add(Key.Type.Accent, "â")
        KeyStd.Add(Key.Type.Special, "[")
        Button_E.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "R")
        KeyStd.Add(Key.Type.Accent, "é")
        KeyStd.Add(Key.Type.Special, "]")
        Button_R.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "T")
        KeyStd.Add(Key.Type.Accent, "è")
        KeyStd.Add(Key.Type.Special, "/")
        Button_T.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "Y")
        KeyStd.Add(Key.Type.Accent, "ë")
        KeyStd.Add(Key.Type.Special, "\")
        Button_Y.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "U")
        KeyStd.Add(Key.Type.Accent, "ê")
        KeyStd.Add(Key.Type.Special, "#")
        Button_U.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "I")
        KeyStd.Add(Key.Type.Accent, "ï")
        KeyStd.Add(Key.Type.Special, "$")
        Button_I.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "O")
        KeyStd.Add(Key.Type.Accent, "î")
        KeyStd.Add(Key.Type.Special, "€")
        Button_O.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "P")
        KeyStd.Add(Key.Type.Accent, "ô")
        KeyStd.Add(Key.Type.Special, "&")
        Button_P.Tag = KeyStd

        '2ème ligne
        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "Q")
        KeyStd.Add(Key.Type.Accent, "ù")
        KeyStd.Add(Key.Type.Special, "+")
        Button_Q.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "S")
        KeyStd.Add(Key.Type.Accent, "ü")
        KeyStd.Add(Key.Type.Special, "-")
        Button_S.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "D")
        KeyStd.Add(Key.Type.Accent, "û")
        KeyStd.Add(Key.Type.Special, "*")
        Button_D.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "F")
        KeyStd.Add(Key.Type.Accent, "ç")
        KeyStd.Add(Key.Type.Special, "=")
        Button_F.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "G")
        ' From G onwards the letters have no accented variant, so in Accent mode these buttons
        ' show blank and SendKey ignores them.
        KeyStd.Add(Key.Type.Accent, "")
        KeyStd.Add(Key.Type.Special, "%")
        Button_G.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "H")
        KeyStd.Add(Key.Type.Accent, "")
        KeyStd.Add(Key.Type.Special, "<")
        Button_H.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "J")
        KeyStd.Add(Key.Type.Accent, "")
        KeyStd.Add(Key.Type.Special, ">")
        Button_J.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "K")
        KeyStd.Add(Key.Type.Accent, "")
        KeyStd.Add(Key.Type.Special, "#")
        Button_K.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "L")
        KeyStd.Add(Key.Type.Accent, "")
        KeyStd.Add(Key.Type.Special, "?")
        Button_L.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "M")
        KeyStd.Add(Key.Type.Accent, "")
        KeyStd.Add(Key.Type.Special, "!")
        Button_M.Tag = KeyStd

        '3ème ligne
        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "W")
        KeyStd.Add(Key.Type.Accent, "")
        KeyStd.Add(Key.Type.Special, ".")
        Button_W.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "X")
        KeyStd.Add(Key.Type.Accent, "")
        KeyStd.Add(Key.Type.Special, ":")
        Button_X.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "C")
        KeyStd.Add(Key.Type.Accent, "")
        KeyStd.Add(Key.Type.Special, ";")
        Button_C.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "V")
        KeyStd.Add(Key.Type.Accent, "")
        KeyStd.Add(Key.Type.Special, "_")
        Button_V.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "B")
        KeyStd.Add(Key.Type.Accent, "")
        KeyStd.Add(Key.Type.Special, "'")
        Button_B.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, "N")
        KeyStd.Add(Key.Type.Accent, "")
        ' A doubled quote inside a VB string literal stands for one quote character.
        KeyStd.Add(Key.Type.Special, """")
        Button_N.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, ".")
        KeyStd.Add(Key.Type.Accent, "")
        KeyStd.Add(Key.Type.Special, "@")
        Button_Point.Tag = KeyStd

        KeyStd = New Key
        KeyStd.Add(Key.Type.Lettre, ",")
        KeyStd.Add(Key.Type.Accent, "")
        ' The comma has no special variant, so it is inert while Special is on.
        KeyStd.Add(Key.Type.Special, "")
        Button_Virgule.Tag = KeyStd

        KeyStd = New Key
        ' The same space in all three slots keeps the space bar working whatever modifier is
        ' active.
        KeyStd.Add(Key.Type.Lettre, " ")
        KeyStd.Add(Key.Type.Accent, " ")
        KeyStd.Add(Key.Type.Special, " ")
        Button_Space.Tag = KeyStd

        Button_BackSpace.Tag = Keys.Back

        ' All modifiers start off, so the first paint shows lowercase letters.
        Button_CapsLock.Tag = False
        Button_Accent.Tag = False
        Button_Special.Tag = False
    End Sub

    ''' <summary>
    ''' Size is an Integer, so fractional sizes computed by the Paint handlers are rounded before
    ''' the Arial font is built.
    ''' </summary>
    Private Sub PaintButton(ByVal g As Graphics, ByVal Text As String, ByVal xPos As Single, ByVal yPos As Single, ByVal BrushColor As Brush, Optional ByVal Size As Integer = 13)
        g.DrawString(Text, New Font("Arial", Size, FontStyle.Bold, GraphicsUnit.Point), BrushColor, xPos, yPos)
    End Sub

    ''' <summary>
    ''' Accent selects the accented slot, otherwise the letter slot is used; CapsLock then sets the
    ''' case. Special overrides both, with no case change. Button_E gives "e", "E" with CapsLock,
    ''' "â" with Accent, "Â" with both, and "[" with Special.
    ''' </summary>
    Private Function GetChar(ByVal button As Button) As String
        Dim _Char As String
        Dim TypeKey As Key.Type = Key.Type.Lettre

        If Button_Accent.Tag Then
            TypeKey = Key.Type.Accent
        End If

        If Button_CapsLock.Tag Then
            _Char = CType(button.Tag, Key)(TypeKey).ToString().ToUpper()
        Else
            _Char = CType(button.Tag, Key)(TypeKey).ToString().ToLower()
        End If

        If Button_Special.Tag Then
            _Char = CType(button.Tag, Key)(Key.Type.Special).ToString()
        End If

        Return _Char
    End Function

    Private Sub SendKey(ByVal _Char As String)
        ' Empty characters are skipped, and nothing is sent when FocusAutomatic is False. The
        ' character code comes from Asc, which uses the first character of the string, so "a" is
        ' sent as 97.
        If _Char <> String.Empty AndAlso _FocusAutomatic Then
            'WM_KEYUP
            User32.SendMessage(_HandleControlActif, &H101, &H12, &HC0380001)

            'WM_CHAR
            User32.SendMessage(_HandleControlActif, &H102, Asc(_Char), &HC0380001)
        End If
    End Sub
    ''' <summary>
    ''' Back is sent as key-down, WM_CHAR with code 8, and key-up, matching what a physical key
    ''' produces. Delete has no character, so it gets only the key-down and key-up pair for virtual
    ''' key &amp;H2E.
    ''' </summary>
    Private Sub SendKey(ByVal KeyCode As Keys)
        If _FocusAutomatic Then
            Select Case KeyCode
                Case Keys.Back
                    User32.SendMessage(_HandleControlActif, &H100, &H8, &HE0001)
                    User32.SendMessage(_HandleControlActif, &H102, Keys.Back, &HE0001)
                    User32.SendMessage(_HandleControlActif, &H101, &H8, &HC00E0001)

                Case Keys.Delete
                    User32.SendMessage(_HandleControlActif, &H100, &H2E, &H1530001)
                    User32.SendMessage(_HandleControlActif, &H101, &H2E, &H1530001)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' GetWindowThreadProcessId returns a thread id, so ProcessID holds the thread whose focus
    ''' GetGUIThreadInfo reports. In Extern mode with a remembered window, that window is brought
    ''' forward and the id stays 0, so the foreground thread is queried. ActiveWinHwnd also stays 0,
    ''' which resets _HandleWinActif and makes the next call read the foreground window again.
    ''' </summary>
    Private Sub GetControlHandle()
        Dim ProcessID As Integer, ActiveWinHwnd As Integer

        If _Extern Then
            If _HandleWinActif > 0 Then
                User32.SetForegroundWindow(_HandleWinActif)
            Else
                ActiveWinHwnd = User32.GetForegroundWindow()

                ' When the keyboard's own form is in front there is no external target to learn,
                ' so the previous handles are kept.
                If ActiveWinHwnd = Me.ParentForm.Handle Then Exit Sub

                ProcessID = User32.GetWindowThreadProcessId(ActiveWinHwnd, Nothing)
                ' Attaching this form's input queue to the target thread lets the two threads
                ' share focus and activation state.
                User32.AttachThreadInput(User32.GetWindowThreadProcessId(Me.ParentForm.Handle, Nothing), ProcessID, True)
            End If
        Else
            ActiveWinHwnd = Me.ParentForm.Handle
            ProcessID = User32.GetWindowThreadProcessId(ActiveWinHwnd, Nothing)
        End If

        Dim GetInfo As User32.GUITHREADINFO

        ' GetGUIThreadInfo requires cbSize to hold the structure's size, and both handles are
        ' updated only when the call succeeds.
        GetInfo.cbSize = Len(GetInfo)
        If User32.GetGUIThreadInfo(ProcessID, GetInfo) Then
            _HandleControlActif = GetInfo.hwndFocus
            _HandleWinActif = ActiveWinHwnd
        End If
    End Sub

#Region "IS Zone"

    ''' <summary>
    ''' &amp;H21 is WM_MOUSEACTIVATE. Outside the move handle it is answered with 4,
    ''' MA_NOACTIVATEANDEAT, so a click does not activate the keyboard's window. All other messages
    ''' go to the base handler.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            Case &H21
                If Not _MoveControl Then
                    m.Result = New IntPtr(4)
                    Exit Sub
                End If
            Case Else
                MyBase.WndProc(m)
        End Select
    End Sub
    ''' <summary>
    ''' Lets derived code raise ControlMove with its own mouse arguments, with this control as
    ''' sender.
    ''' </summary>
    Protected Sub OnControlMove(ByVal e As MouseEventArgs)
        RaiseEvent ControlMove(Me, e)
    End Sub
#End Region

End Class
