' Stand-in for the MEI CF7000 coin changer SDK, which no registry serves. No changer is on this
' machine: Open leaves IsOpen False unless a device has been plugged in through
' CF7XXX.Peripherique (a Changeur, the coins in its tubes), as a technician plugs one into the port.
' The plugged device takes coins by Changeur.InsererPiece and pays change from its tubes; the
' changer object raises the SDK's events for them.

Namespace MEI.CF7000Coin

    Public Enum ChangerStatus
        Indisponible = 1
        Disponible = 4
    End Enum

    Public Class CurrencyEventArg
        Inherits EventArgs
        Private _Valeur As Decimal
        Public Sub New(ByVal Valeur As Decimal)
            _Valeur = Valeur
        End Sub
        Public Function GetValue() As Decimal
            Return _Valeur
        End Function
    End Class

    Public Class Int32EventArg
        Inherits EventArgs
        Private _Valeur As Integer
        Public Sub New(ByVal Valeur As Integer)
            _Valeur = Valeur
        End Sub
        Public Function GetValue() As Integer
            Return _Valeur
        End Function
    End Class

    Public Class ChangerStateEventArg
        Inherits EventArgs
        Private _Etat As ChangerStatus
        Public Sub New(ByVal Etat As ChangerStatus)
            _Etat = Etat
        End Sub
        Public Function GetChangerState() As ChangerStatus
            Return _Etat
        End Function
    End Class

    ''' <summary>
    ''' Un tube de rendu : valeur d'une pièce et nombre de pièces.
    ''' </summary>
    Public Class Tube
        Friend Valeur As Decimal
        Friend Nombre As Integer
        Public Sub New(ByVal Valeur As Decimal, ByVal Nombre As Integer)
            Me.Valeur = Valeur
            Me.Nombre = Nombre
        End Sub
        Public Function QryValue() As Decimal
            Return Valeur
        End Function
        Public Function QryCount() As Integer
            Return Nombre
        End Function
    End Class

    Public MustInherit Class AbstractCoinChanger
        Public Delegate Sub CoinFaultHandler(ByVal sender As Object, ByVal e As Int32EventArg)
        Public Delegate Sub CoinExtFaultHandler(ByVal sender As Object, ByVal e As Int32EventArg)
        Public Delegate Sub EscrowLeverHandler(ByVal sender As Object, ByVal e As EventArgs)
        Public Delegate Sub CoinDispensedHandler(ByVal sender As Object, ByVal e As CurrencyEventArg)
        Public Delegate Sub CoinAcceptedHandler(ByVal sender As Object, ByVal e As CurrencyEventArg)
        Public Delegate Sub StateChangedHandler(ByVal sender As Object, ByVal e As ChangerStateEventArg)

        Public Event OnCoinFault As CoinFaultHandler
        Public Event OnCoinExtFault As CoinExtFaultHandler
        Public Event OnEscrowLever As EscrowLeverHandler
        Public Event OnCoinDispensed As CoinDispensedHandler
        Public Event OnCoinAccepted As CoinAcceptedHandler
        Public Event OnStateChanged As StateChangedHandler

        Protected Sub SignalerPiece(ByVal Valeur As Decimal)
            RaiseEvent OnCoinAccepted(Me, New CurrencyEventArg(Valeur))
        End Sub
        Protected Sub SignalerRendu(ByVal Valeur As Decimal)
            RaiseEvent OnCoinDispensed(Me, New CurrencyEventArg(Valeur))
        End Sub
        Protected Sub SignalerEtat(ByVal Etat As ChangerStatus)
            RaiseEvent OnStateChanged(Me, New ChangerStateEventArg(Etat))
        End Sub
        Protected Sub SignalerLevier()
            RaiseEvent OnEscrowLever(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace

Namespace MEI.Coins

    ''' <summary>
    ''' Le rendeur branché sur le port : ses tubes, et les pièces qu'on y insère.
    ''' </summary>
    Public Class Changeur
        Friend Tubes As New List(Of MEI.CF7000Coin.Tube)
        Friend Ouvert As CF7XXX

        ''' <summary>Tubes de rendu, par paires valeur / nombre de pièces.</summary>
        Public Sub New(ByVal ParamArray ValeursNombres() As Decimal)
            For i As Integer = 0 To ValeursNombres.Length - 2 Step 2
                Tubes.Add(New MEI.CF7000Coin.Tube(ValeursNombres(i), CInt(ValeursNombres(i + 1))))
            Next
        End Sub

        ''' <summary>
        ''' Une pièce insérée : acceptée si le rendeur est ouvert, activé et en transaction, sinon rendue.
        ''' Elle va dans le tube de sa valeur. Renvoie True si elle est acceptée.
        ''' </summary>
        Public Function InsererPiece(ByVal Valeur As Decimal) As Boolean
            If Ouvert Is Nothing OrElse Not Ouvert.Active OrElse Not Ouvert.EnTransaction Then Return False
            For Each t As MEI.CF7000Coin.Tube In Tubes
                If t.Valeur = Valeur Then t.Nombre += 1 : Exit For
            Next
            Ouvert.Accepter(Valeur)
            Return True
        End Function

        ''' <summary>Le levier de retour est actionné.</summary>
        Public Sub ActionnerLevier()
            If Ouvert IsNot Nothing Then Ouvert.Levier()
        End Sub
    End Class

    Public Class CF7XXX
        Inherits MEI.CF7000Coin.AbstractCoinChanger

        ''' <summary>Le rendeur branché sur le port ; Nothing : aucun rendeur.</summary>
        Public Shared Peripherique As Changeur

        Private _Changeur As Changeur
        Private _Credit As Decimal
        Friend Active As Boolean
        Friend EnTransaction As Boolean

        Public ReadOnly Property IsOpen() As Boolean
            Get
                Return _Changeur IsNot Nothing
            End Get
        End Property

        Public Sub Open()
            If Peripherique Is Nothing Then Throw New System.IO.IOException("Aucun monnayeur sur le port")
            _Changeur = Peripherique
            _Changeur.Ouvert = Me
            SignalerEtat(MEI.CF7000Coin.ChangerStatus.Disponible)
        End Sub

        Public Sub Close()
            If _Changeur IsNot Nothing AndAlso _Changeur.Ouvert Is Me Then _Changeur.Ouvert = Nothing
            _Changeur = Nothing
            Active = False
            EnTransaction = False
        End Sub

        Public Sub Enable()
            VerifierOuvert()
            Active = True
        End Sub

        Public Sub Disable()
            VerifierOuvert()
            Active = False
        End Sub

        Public Sub BeginTransaction()
            VerifierOuvert()
            EnTransaction = True
        End Sub

        Public Sub EndTransaction()
            VerifierOuvert()
            EnTransaction = False
        End Sub

        ''' <summary>Annule la transaction : tout le crédit est rendu.</summary>
        Public Sub CancelTransaction()
            VerifierOuvert()
            If _Credit > 0 Then DispenseChange(_Credit)
        End Sub

        Public Function HasCredit() As Boolean
            Return _Credit > 0
        End Function

        Public Function QryCurrentCredit() As Decimal
            Return _Credit
        End Function

        Public Sub ReduceCredit(ByVal Montant As Decimal)
            _Credit = System.Math.Max(0D, _Credit - Montant)
        End Sub

        Public Function QryTubeStatus() As MEI.CF7000Coin.Tube()
            VerifierOuvert()
            Return _Changeur.Tubes.ToArray()
        End Function

        Public Function QryTubeTotals() As Decimal
            Dim Total As Decimal = 0
            For Each t As MEI.CF7000Coin.Tube In QryTubeStatus()
                Total += t.Valeur * t.Nombre
            Next
            Return Total
        End Function

        ''' <summary>Ce qui manquerait dans les tubes pour rendre Montant, les grosses pièces d'abord.</summary>
        Public Function EstimateShortfall(ByVal Montant As Decimal) As Decimal
            Return Rendre(Montant, False)
        End Function

        ''' <summary>Rend Montant avec les pièces des tubes ; chaque pièce rendue est signalée, puis la fin (valeur 0).</summary>
        Public Sub DispenseChange(ByVal Montant As Decimal)
            VerifierOuvert()
            Dim ARendre As Decimal = System.Math.Min(Montant, _Credit)
            Rendre(ARendre, True)
            ' Ce que les tubes ne peuvent rendre n'est plus dû par le rendeur
            _Credit -= ARendre
            SignalerRendu(0)
        End Sub

        Private Function Rendre(ByVal Montant As Decimal, ByVal Payer As Boolean) As Decimal
            VerifierOuvert()
            Dim Tubes As New List(Of MEI.CF7000Coin.Tube)(_Changeur.Tubes)
            Tubes.Sort(Function(a, b) b.Valeur.CompareTo(a.Valeur))
            For Each t As MEI.CF7000Coin.Tube In Tubes
                Dim n As Integer = t.Nombre
                While Montant >= t.Valeur AndAlso t.Valeur > 0 AndAlso n > 0
                    Montant -= t.Valeur
                    n -= 1
                    If Payer Then t.Nombre -= 1 : SignalerRendu(t.Valeur)
                End While
            Next
            Return Montant
        End Function

        Friend Sub Accepter(ByVal Valeur As Decimal)
            _Credit += Valeur
            SignalerPiece(Valeur)
        End Sub

        Friend Sub Levier()
            SignalerLevier()
        End Sub

        Private Sub VerifierOuvert()
            If _Changeur Is Nothing Then Throw New InvalidOperationException("Monnayeur non ouvert")
        End Sub

    End Class

End Namespace
