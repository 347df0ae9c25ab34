''' <summary>
''' Shows the current date, the hours and minutes, and the seconds in three labels, refreshed once a
''' second by a System.Timers.Timer that is started when the control loads. That timer raises
''' Elapsed on a thread-pool thread, so every label update goes through SetText, which hands the
''' work to the UI thread. Resize lays the labels out left to right and scales their fonts to the
''' control's height. Colour and font changes on the control are copied to its child labels.
''' </summary>
Public Class TS_Clock

    Private tmrHeure As Timers.Timer

    ''' <summary>
    ''' An empty or whitespace-only format makes the timer use the culture's long date string
    ''' instead.
    ''' </summary>
    Private _DateFormat As String = "dddd dd MMMM yyyy"

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Property DateFormat() As String
        Get
            Return _DateFormat
        End Get
        Set(ByVal Value As String)
            _DateFormat = Value
        End Set
    End Property

    Private Sub TS_Clock_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The timer is created on Load rather than in the constructor, so ticks begin only once
        ' the control is loaded.
        tmrHeure = New Timers.Timer
        AddHandler tmrHeure.Elapsed, AddressOf tmrHeure_Elapsed
        tmrHeure.Interval = 1000
        tmrHeure.Start()

    End Sub

    Private Sub TS_Clock_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.BackColorChanged
        Dim C As Object
        For Each C In Me.Controls
            Try
                ' C is typed Object, so this is a late-bound call; the empty Catch skips any child
                ' that rejects BackColor.
                C.BackColor = Me.BackColor
            Catch
            End Try
        Next
    End Sub

    Private Sub TS_Clock_ForeColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ForeColorChanged
        Dim C As Object
        For Each C In Me.Controls
            Try
                C.ForeColor = Me.ForeColor
            Catch
            End Try
        Next
    End Sub

    Private Sub TS_Clock_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            Me.lblDate.Height = Me.Height
            ' For example, a width of 300 gives a date label of 200 (300\3*2), a time label of 75
            ' and a seconds label of 37.
            Me.lblDate.Width = Me.Width \ 3 * 2
            Me.lblHeure.Height = Me.Height
            Me.lblHeure.Width = Me.Width \ 4
            Me.lblSeconde.Height = Me.Height
            Me.lblSeconde.Width = Me.Width \ 8

            Me.lblSeconde.Top = 6

            Me.lblHeure.Left = Me.lblDate.Width
            ' With the numbers above, the time label starts at 200 and the seconds label at
            ' 200+75-2 = 273, overlapping the time label by 2 pixels.
            Me.lblSeconde.Left = Me.lblHeure.Left + Me.lblHeure.Width - 2

            Dim fSize As Single

            fSize = Me.Height / 2.0#

            Me.lblDate.Font = New System.Drawing.Font(Me.Font.FontFamily, fSize, Me.lblDate.Font.Style)
            Me.lblHeure.Font = New System.Drawing.Font(Me.Font.FontFamily, fSize, Me.lblHeure.Font.Style)
            ' At a height of 40, fSize is 20 and the seconds size is 6. At a height of 28 or less
            ' the size is zero or negative, the Font constructor throws, and the Catch leaves the
            ' seconds font unchanged.
            Me.lblSeconde.Font = New System.Drawing.Font(Me.Font.FontFamily, fSize - 14, Me.lblSeconde.Font.Style)
        Catch ex As Exception
            'Je n'arrive pas ' optimiser ce control (cette feignasse !)
        End Try

    End Sub

    Private Sub TS_Clock_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.FontChanged
        Try
            ' Only the font family follows the control; each label keeps its own size and style.
            Me.lblDate.Font = New System.Drawing.Font(Me.Font.FontFamily, Me.lblDate.Font.Size, Me.lblDate.Font.Style)
            Me.lblHeure.Font = New System.Drawing.Font(Me.Font.FontFamily, Me.lblHeure.Font.Size, Me.lblHeure.Font.Style)
            Me.lblSeconde.Font = New System.Drawing.Font(Me.Font.FontFamily, Me.lblSeconde.Font.Size, Me.lblSeconde.Font.Style)
        Catch
        End Try
    End Sub

    Private Sub tmrHeure_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)

        ' A disabled control skips the update, so its labels keep the last time shown.
        If Not Me.Enabled Then Exit Sub

        If _DateFormat.Trim.Length = 0 Then
            SetText(Me.lblDate, Now.ToLongDateString)
        Else
            SetText(Me.lblDate, Now.ToString(_DateFormat))
        End If

        Dim Tmp As String = Now.ToLongTimeString

        ' With a long time of "14:05:09", the first five characters give "14:05" and the last two
        ' give "09".
        SetText(Me.lblHeure, Tmp.Substring(0, 5))
        SetText(Me.lblSeconde, Tmp.Substring(Len(Tmp) - 2))

    End Sub

    Delegate Sub SetTextCallback(ByVal Ctrl As Control, ByVal Value As String)
    ''' <summary>
    ''' From the timer thread, InvokeRequired is true, so the method calls itself again through
    ''' Invoke on the UI thread. Invoke blocks until that second call has set Text.
    ''' </summary>
    Private Sub SetText(ByVal Ctrl As Control, ByVal Value As String)
        If Ctrl.InvokeRequired Then
            Dim MyDelegate As SetTextCallback = New SetTextCallback(AddressOf SetText)
            Me.Invoke(MyDelegate, New Object() {Ctrl, Value})
        Else
            Ctrl.Text = Value
        End If
    End Sub

End Class
