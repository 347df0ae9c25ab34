' Answers a card presented for a balance inquiry. The constructor resolves the tariff fields and
' the self-service account for the card holder, and Traiter either reports an unknown card or
' shows the balance. Balances are fetched lazily by the private Get functions and cached per
' instance, so the meal count and the money balance are each queried at most once. Traiter must
' run before ImprimerTicket, because the ticket reads the cached fields directly rather than going
' through the getters.
Imports VELRELIA
Imports VELRELIA.Global

Public Class PassageConsult
    Inherits Passage
    ''' <summary>
    ''' _Compte_Id4 is the account whose money balance GetSoldeArgent reads.
    ''' </summary>
    Private _Compte_Id4 As Integer
    Private _Compte_Id7 As Integer

    Private _Tarif_Num_Tarif As Integer
    Private _Tarif_Lib As String

    Private _Prix_Montant As Integer

    ''' <summary>
    ''' This flag is paired with _SoldeArgent so the journal is queried only on first use;
    ''' bSoldeRepas plays the same role for _SoldeRepas.
    ''' </summary>
    Private bSoldeArgent As Boolean
    Private _SoldeArgent As Integer

    Public ReadOnly Property SoldeRepas() As Integer
        Get
            Return GetSoldeRepas()
        End Get
    End Property

    Private bSoldeRepas As Boolean
    Private _SoldeRepas As Integer

    Private _SoldeReliquat As Integer

    ''' <summary>
    ''' Returns whatever is in _SoldeReliquat. The only code that hands this field to another method
    ''' is the GetNbRepas call in GetSoldeRepas, so read it after SoldeRepas or Traiter.
    ''' </summary>
    Public ReadOnly Property SoldeReliquat() As Integer
        Get
            Return _SoldeReliquat
        End Get
    End Property

    ''' <summary>
    ''' Zero doubles as "not yet loaded", so a real price of 0 makes every PrixRepas read call
    ''' GetPrixRepas again.
    ''' </summary>
    Private _PrixRepas As Integer
    Public ReadOnly Property PrixRepas() As Integer
        Get
            Return GetPrixRepas()
        End Get
    End Property

    Public Sub New(ByVal CarteS As String, ByVal Etabs As String, ByVal PIC As DriverPIC.CartePIC, ByVal bTicketRemplaceImprime As Boolean)
        MyBase.New(CarteS, Etabs, Usage.Invalide, PIC, bTicketRemplaceImprime)

        ' The base receives Usage.Invalide and the application is set to Consultation, yet the
        ' tariff and meal lookups pass Appli.Libre_Service.
        _Appli = [Global].Appli.Consultation

        'Code montant
        [Global].Data.GetTarif(_Hote_Id, [Global].Appli.Libre_Service, _Usage, _PicUsed.Borne, _Tarif_Num_Tarif, _Tarif_Lib, _Prix_Montant)

        'Compte client
        [Global].Resto.GetCompteSelf(_Hote_TypeHote, _Etab_Id, _Compte_Id4, _Compte_Id7)
    End Sub

    Private Function GetSoldeArgent() As Integer
        If Not bSoldeArgent Then
            ' The balance is read for _Compte_Id4, which the constructor passed to GetCompteSelf,
            ' and is kept for the life of the instance.
            _SoldeArgent = [Global].Journal.GetSoldeCompte(_Compte_Id4, _Hote_Id)

            bSoldeArgent = True
        End If

        Return _SoldeArgent
    End Function

    Private Function GetSoldeRepas() As Integer
        If Not bSoldeRepas Then
            ' The meal count is always requested for Usage.Dej, not _Usage, and _SoldeReliquat is
            ' passed along with it.
            _SoldeRepas = [Global].Resto.GetNbRepas(_Hote_Id, _Hote_TypeHote, _Etab_Id, Appli.Libre_Service, Usage.Dej, _PicUsed.Borne, _SoldeReliquat)

            bSoldeRepas = True
        End If

        Return _SoldeRepas
    End Function

    Private Function GetPrixRepas() As Integer
        If _PrixRepas = 0 Then
            _PrixRepas = [Global].Resto.GetPrixRepas(_Hote_Id, Appli.Libre_Service, _Usage, _PicUsed.Borne)
        End If

        Return _PrixRepas
    End Function

    Public Sub ImprimerTicket()
        ' A printer address of 0 means nothing is printed.
        If _PicUsed.Imprimante = 0 Then Exit Sub

        Dim oInfos As New Hashtable

        oInfos.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Usage, rmUsageAbrev.GetString(CStr(Usage.Dej)))
        oInfos.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Nom, _Hote_EleNom)
        oInfos.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Prenom, _Hote_ElePre)
        oInfos.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Division, _Division_Divcod)
        oInfos.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Mode, _Hote_Mode)
        oInfos.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Regime, _Regime_Lib)
        oInfos.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Carte1, _Hote_Carte)
        oInfos.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Carte2, _Hote_Carte2)
        oInfos.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Tarif, _Tarif_Lib)
        oInfos.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Etablissement, _Etab_Nom)
        oInfos.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.SoldeArgent, "Solde Repas : " & Conversion.Convert.AmountToDecimal(_SoldeArgent))
        ' This uses the same cut-off as Traiter: a count above 9000 (e.g. 9500) shows "...", while
        ' 7 gives "Soit 7 Déj.".
        oInfos.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.SoldeRepas, IIf(_SoldeRepas > 9000, "...", "Soit " & CStr(_SoldeRepas) & " Déj."))

        Trans.ImprimerTicketConsult(_PicUsed.Imprimante, oInfos)
    End Sub

    Public Overrides Sub Traiter()
        'Déterminer le statut de la carte

        Dim Statut As String

        ' Id 0 means the card matched no holder. The card numbers are shown, the reader beeps and
        ' the event is logged, and the method returns without a balance or a ticket.
        If _Hote_Id = 0 Then
            Statut = rmMsg.GetString("carte_inconnue")

            Trans_Afficher(_PicUsed, Statut, _Hote_Carte & "   " & _Hote_Carte2, DriverPIC.frmTransPIC.Voyant.Aucun)
            Trans.BeepBis(_PicUsed.Adresse)
            AfficherMessage(Statut & " : " & rmMsg.GetString("consultation_solde"))

            Exit Sub
        End If

        'Fiche personne

        Dim NomPrenom As String = _Hote_EleNom & " " & _Hote_ElePre

        'Affichage (screen + PIC)

        Dim sArgent As String
        Dim sRepas As String

        Dim iSoldeRepas As Integer = GetSoldeRepas()

        ' Counts above 9000 are replaced by "..."; a count of 12 becomes "12 " followed by the
        ' resource abbreviation for Dej.
        If iSoldeRepas > 9000 Then
            sRepas = "..."
        Else
            sRepas = CStr(iSoldeRepas) & " " & rmUsageAbrev.GetString(CStr(Usage.Dej))
        End If

        sArgent = Conversion.Convert.AmountToDecimal(GetSoldeArgent)

        Statut = rmMsg.GetString("solde_self")

        AfficherMessage(Statut & " " & sArgent & " : " & NomPrenom)

        ' The setting is read with 0 as its second argument. At 0 the reader shows the meal count,
        ' and any other value shows the money balance; the screen message always carries the money
        ' balance.
        If Variables.ConfigEVROTEC.Value("iCLTAfficheSolde", 0) = 0 Then
            Trans_Afficher(_PicUsed, NomPrenom, Statut + ": " & sRepas)
        Else
            Trans_Afficher(_PicUsed, NomPrenom, Statut + ": " & sArgent)
        End If

        ' This runs after both getters above, so the ticket receives loaded balances.
        ImprimerTicket()
    End Sub
End Class
