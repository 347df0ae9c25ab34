Public Class FormGlass

    Private _OwnerForm As Form
    Delegate Sub AdjustOpacityDelegate(ByVal Value As Double)

    Public Sub New(ByVal ownerForm As Form)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _OwnerForm = ownerForm

    End Sub

    ''' <summary>
    ''' Shadows rather than overrides, so only calls through a FormGlass reference get the overlay
    ''' behaviour; nothing happens while the owner is hidden.
    ''' </summary>
    Public Shadows Sub Show()
        If _OwnerForm.Visible = True Then
            ' Dimensionne la fenêtre de transparence à la position de la fenêtre principale
            Me.Size = _OwnerForm.Size
            Me.Location = _OwnerForm.Location
            Me.Opacity = 0
            MyBase.Show(_OwnerForm)

            ' Procédure d'animation de l'apparition
            Dim thr As New Threading.Thread(AddressOf Adjust)
            ' Fades on another thread so Show returns at once.
            thr.Start()
        End If
    End Sub

    ''' <summary>
    ''' Steps 0, 6 … 42 give eight opacities ending at 0.42, with no pause between steps.
    ''' </summary>
    Private Sub Adjust()
        Dim i2 As Integer = 0
        Dim dMax As Double = 42
        Dim dPas As Double = 6
        While i2 <= dMax
            AdjustOpacity(i2 / 100)
            i2 += dPas
        End While
    End Sub

    Private Sub AdjustOpacity(ByVal Value As Double)
        If Me.InvokeRequired Then
            Dim d As AdjustOpacityDelegate = AddressOf AdjustOpacity
            ' Invoke blocks until the UI thread has applied the value.
            Me.Invoke(d, New Object() {Value})
        Else
            Me.Opacity = Value
        End If
    End Sub

End Class
