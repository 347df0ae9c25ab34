''' <summary>
''' Monnayeur piloté par le banc de test (base de NRIc2) : connexion, activation des pièces et des
''' billets, transactions à montant fixe ou libre, rendu ; les montants sont en centimes (Mnt).
''' Les messages pour l'écran partent par l'événement Message.
''' </summary>
Public MustInherit Class Monnaie

    ''' <summary>Montants de la transaction en cours, en centimes.</summary>
    Public Class Montant
        Public Mini As Integer
        Public Maxi As Integer
        Public APayer As Integer
        Public ARendre As Integer
        Public PrixPaye As Integer
        Public TotalInsere As Integer
        Public TotalMonnayeur As Integer
        Public RetourMonnaieMax As Integer
        Public CoinCreditInt As Integer
        Public BillCreditInt As Integer
        Public EscrowCreditInt As Integer
        Public PayoutCoinInt As Integer
    End Class

    Public Event Message(ByVal sender As Object, ByVal e As MessageEventArgs)

    Public Mnt As Montant
    Public IsConnected As Boolean
    ' Le lecteur de billets répond
    Public UseBillet As Boolean
    ' Le monnayeur peut rendre la monnaie (tubes non vides)
    Public Rendu As Boolean
    Public InfoTypePaiement As TypePaiement

    Protected Overridable Sub OnMessage(ByVal e As MessageEventArgs)
        RaiseEvent Message(Me, e)
    End Sub

    Public MustOverride Function Connexion() As String
    Public MustOverride Function Deconnexion() As Boolean
    Public MustOverride Function EnableCoins(ByVal enable As Boolean) As Boolean
    Public MustOverride Function EnableBills(ByVal enable As Boolean) As Boolean
    Public MustOverride Function Payout(ByVal mnt As Integer) As Boolean
    Public MustOverride Function Payout(ByVal type As Short, ByVal nbPieceARendre As Integer) As Boolean
    Public MustOverride Sub ValideMontantFixe(ByVal seuilDepasse As Boolean)
    Public MustOverride Sub ValideMontantLibre(ByVal seuilDepasse As Boolean)
    Public MustOverride Sub AnnuleMontantFixe(ByVal seuilDepasse As Boolean)
    Public MustOverride Sub AnnuleMontantLibre(ByVal seuilDepasse As Boolean)

    ''' <summary>Transaction libre entre mntMini et mntMaxi (0 : sans borne).</summary>
    Public Overridable Sub StartTransaction(ByVal mntMini As Integer, ByVal mntMaxi As Integer, ByVal typeDePaiement As TypePaiement)
        Mnt = New Montant With {.Mini = mntMini, .Maxi = mntMaxi}
        InfoTypePaiement = typeDePaiement
    End Sub

    ''' <summary>Transaction à montant fixe.</summary>
    Public Overridable Sub StartTransaction(ByVal mntAPayer As Integer)
        Mnt = New Montant With {.APayer = mntAPayer}
        InfoTypePaiement = TypePaiement.Fixe
    End Sub

End Class

''' <summary>
''' Message du monnayeur pour l'écran : un texte et ce qu'il faut en faire.
''' </summary>
Public Class MessageEventArgs
    Inherits EventArgs

    Public Enum TypeMessage
        AfficheInfo
        AfficheMontant
        AfficheBillet
        AfficheFaiteAppoint
        DisableAnnuler
        DisableControl
        FinInitEnCours
        PrepareFinTransaction
    End Enum

    Public ReadOnly Texte As String = ""
    Public ReadOnly Type As TypeMessage
    Public ReadOnly Visible As Boolean

    Public Sub New(ByVal Type As TypeMessage)
        Me.Type = Type
    End Sub

    Public Sub New(ByVal Texte As String, ByVal Type As TypeMessage, Optional ByVal Visible As Boolean = False)
        Me.Texte = Texte
        Me.Type = Type
        Me.Visible = Visible
    End Sub

End Class
