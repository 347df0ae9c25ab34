''' <summary>
''' Dialog that offers three ways to sell. The caller can enable or disable two of the buttons
''' through CarteEnCours/EnabledCarteEnCours and CarteActive/EnabledCarteActive. Each pair reads and
''' writes the same button's Enabled state. The caller then reads Resultat after the form closes.
''' Each button stores its TypeVente choice and closes the form, while Escape closes it without
''' setting a choice.
''' </summary>
Public Class frmJetVente

    Public Property CarteEnCours() As Boolean
        Get
            Return Me.cmdVendreCarteEnCours.Enabled
        End Get
        Set(ByVal Value As Boolean)
            Me.cmdVendreCarteEnCours.Enabled = Value
        End Set
    End Property

    Public Property CarteActive() As Boolean
        Get
            Return Me.cmdVendreCarteActive.Enabled
        End Get
        Set(ByVal Value As Boolean)
            Me.cmdVendreCarteActive.Enabled = Value
        End Set
    End Property

    Public Enum TypeVente
        CarteEnCours
        CartesActives
        ActiverEtVendre
    End Enum


    ''' <summary>
    ''' Starts at -1, which matches no TypeVente member, so a caller can tell when the form closed
    ''' without any button being chosen.
    ''' </summary>
    Private _Resultat As TypeVente = -1

    Public Property EnabledCarteEnCours() As Boolean
        Get
            Return Me.cmdVendreCarteEnCours.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.cmdVendreCarteEnCours.Enabled = value
        End Set
    End Property

    Public Property EnabledCarteActive() As Boolean
        Get
            Return Me.cmdVendreCarteActive.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.cmdVendreCarteActive.Enabled = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property Resultat() As TypeVente
        Get
            Return _Resultat
        End Get
        Set(ByVal value As TypeVente)
            _Resultat = value
        End Set
    End Property

    Private Sub cmdVendreCarteEnCours_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVendreCarteEnCours.Click
        _Resultat = TypeVente.CarteEnCours
        Me.Close()
    End Sub

    Private Sub cmdVendreCarteActive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVendreCarteActive.Click
        _Resultat = TypeVente.CartesActives
        Me.Close()
    End Sub

    Private Sub cmdActiverEtVendre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActiverEtVendre.Click
        _Resultat = TypeVente.ActiverEtVendre
        Me.Close()
    End Sub

    ''' <summary>
    ''' Escape closes the form without touching _Resultat, so the caller reads whatever value was
    ''' set before the form was shown, or -1.
    ''' </summary>
    Private Sub frmJetVente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub
End Class
