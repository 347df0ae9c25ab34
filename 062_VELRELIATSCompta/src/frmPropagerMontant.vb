' Shows a popup that lets the user choose how an amount is propagated: a fixed amount to take, a
' percentage of the balance, or an amount to leave. The caller sets the properties, which store
' integer values and push them into the controls. Load then re-applies all stored values, so
' settings made before the form is shown still appear. The stored values change only when OK is
' pressed, so the caller should read the properties after getting DialogResult.OK.
Imports VELRELIA.Environnement

Public Class frmPropagerMontant
    Inherits VELRELIA.Forms.PopupTS

    ''' <summary>
    ''' The numeric values must match the option group's indices 0 to 2, because the form reads and
    ''' writes that group by index.
    ''' </summary>
    Public Enum TypePropagationMontant
        MontantAPrendre = 0
        PourcentageSolde = 1
        MontantALaisser = 2
        ' Nom(s) employé(s) par 005 ELRETRA (autre version de l'énumération)
        Montant = MontantAPrendre
        Pourcentage = PourcentageSolde
        Laisser = MontantALaisser
    End Enum

    Private _TypePropagation As TypePropagationMontant = TypePropagationMontant.MontantAPrendre
    Private _MontantAPrendre As Integer = 0
    ''' <summary>
    ''' Stored in the same integer form as the amounts and converted with the same helpers.
    ''' </summary>
    Private _PourcentageSolde As Integer = 10000 '100%
    Private _MontantALaisser As Integer = 0

    Public Property TypePropagation() As TypePropagationMontant
        Get
            Return _TypePropagation
        End Get
        Set(ByVal value As TypePropagationMontant)
            _TypePropagation = value
            ' The setter updates the radio group at once, so the matching text box is enabled
            ' through optTypePropagation_ValueChanged.
            Me.optTypePropagation.Value = _TypePropagation
        End Set
    End Property

    Public Property MontantAPrendre() As Integer
        Get
            Return _MontantAPrendre
        End Get
        Set(ByVal value As Integer)
            _MontantAPrendre = value
            Me.txtMontantAPrendre.Value = Conversion.Convert.AmountToDecimal(_MontantAPrendre)
        End Set
    End Property

    Public Property PourcentageSolde() As Integer
        Get
            Return _PourcentageSolde
        End Get
        Set(ByVal value As Integer)
            _PourcentageSolde = value
            Me.txtPourcentageSolde.Value = Conversion.Convert.AmountToDecimal(_PourcentageSolde)
        End Set
    End Property

    Public Property MontantALaisser() As Integer
        Get
            Return _MontantALaisser
        End Get
        Set(ByVal value As Integer)
            _MontantALaisser = value
            Me.txtMontantALaisser.Value = Conversion.Convert.AmountToDecimal(_MontantALaisser)
        End Set
    End Property

    Private Sub frmPropagerMontant_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the two amount boxes get a currency mask here; the percentage box keeps the mask
        ' set in its designer.
        txtMontantAPrendre.MaskInput = "nnnnn.nn " & Environnement.Environnement.GetCurrencySymbol()
        txtMontantALaisser.MaskInput = "nnnnn.nn " & Environnement.Environnement.GetCurrencySymbol()

        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.euro.png")

        optTypePropagation.Value = CInt(_TypePropagation)
        txtMontantAPrendre.Value = Conversion.Convert.AmountToDecimal(_MontantAPrendre)
        txtPourcentageSolde.Value = Conversion.Convert.AmountToDecimal(_PourcentageSolde)
        txtMontantALaisser.Value = Conversion.Convert.AmountToDecimal(_MontantALaisser)
    End Sub

    Private Sub optTypePropagation_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTypePropagation.ValueChanged
        ' When no option is checked (index -1), the enabled states are left unchanged.
        If optTypePropagation.CheckedIndex <> -1 Then
            txtMontantAPrendre.Enabled = (optTypePropagation.CheckedIndex = 0)
            txtPourcentageSolde.Enabled = (optTypePropagation.CheckedIndex = 1)
            txtMontantALaisser.Enabled = (optTypePropagation.CheckedIndex = 2)
        End If
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' All three text boxes are read back, including the disabled ones, so each field keeps
        ' whatever its box last held.
        _TypePropagation = CType(optTypePropagation.Value, Integer)
        _MontantAPrendre = Conversion.Convert.AmountToInteger(txtMontantAPrendre.Value)
        _PourcentageSolde = Conversion.Convert.AmountToInteger(txtPourcentageSolde.Value)
        _MontantALaisser = Conversion.Convert.AmountToInteger(txtMontantALaisser.Value)
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
