' Handles a card presented at a reservation terminal by deciding whether the cardholder may book a
' meal, and recording the booking if so. The constructor runs first and fills the fields Traiter
' relies on: reservation date, terminal bitmask, tariff, self accounts and the establishment's
' self settings. It does this only when both the host and the establishment are known. Traiter
' then runs its checks in a fixed order; the first one that fails shows a message on the reader,
' usually sounds the buzzer, may log an anomaly through SauveAnomalie, and stops. On success
' SauvePassage writes the reservation inside a local transaction, and also on the central server
' when synchronizing; the readers are then opened and a ticket printed. Money and meal balances
' are loaded once and cached through flag fields.
Imports VELRELIA
Imports VELRELIA.Global
Imports VELRELIA.DataClass
Imports VELRELIA.Conversion

Public Class PassageReserv
    Inherits Passage

    ''' <summary>
    ''' Account filled by Resto.GetCompteSelf in the constructor; GetSoldeArgent reads the money
    ''' balance from this account.
    ''' </summary>
    Private _Compte_Id4 As Integer
    Private _Compte_Id7 As Integer
    Private _Tarif_Num_Tarif As Integer
    Private _Tarif_Lib As String
    Private _Prix_Montant As Integer
    ''' <summary>
    ''' Cache flags for GetSoldeArgent and GetSoldeRepas: each balance is queried at most once per
    ''' instance, however many times the properties are read.
    ''' </summary>
    Private bSoldeArgent As Boolean
    Private bSoldeRepas As Boolean
    Private _SoldeArgent As Integer
    Private _SoldeRepas As Integer
    Private _SoldeReliquat As Integer
    ''' <summary>
    ''' Cached meal price, where 0 means not loaded yet, so a real price of 0 is queried again on
    ''' every GetPrixRepas call.
    ''' </summary>
    Private _PrixRepas As Integer
    ''' <summary>
    ''' Keeps its default Nothing when the constructor skips the lookups; Traiter treats Nothing as
    ''' an inactive reservation.
    ''' </summary>
    Private DateReserv As Date
    Private AppliReserv As Appli
    ''' <summary>
    ''' Bitmask of terminals, tested bit by bit with Convert.IsBitTrue; the value (2 ^ n) - 1 means
    ''' every one of the n terminals in use, for example 7 for 3 terminals.
    ''' </summary>
    Private BorneReserv As Integer
    Private ExploitSelf As TSF_ExploitSelf
    ''' <summary>
    ''' Anomaly code set just before each SauveAnomalie call; SauveAnomalie re-encodes it in place,
    ''' so it holds the encoded form afterwards.
    ''' </summary>
    Private lAnomalie As Long

    Sub New(ByVal CarteS As String, _
            ByVal Etabs As String, _
            ByVal PIC As DriverPIC.CartePIC, _
            ByVal bTicketRemplaceImprime As Boolean)
        ' The base class is built with Usage.NonSpecifie; the usage actually booked is
        ' UsageReserv, filled by the reservation lookup below.
        MyBase.New(CarteS, Etabs, Usage.NonSpecifie, PIC, bTicketRemplaceImprime)

        _Appli = Appli.Reservation
        'forcer la valeur car normalement _Appli est déja initialisée par le Set du Hote

        If _Hote_Id <> 0 And _Etab_Id <> 0 Then
            ' Finds which date the reservation applies to from this reader's terminal and the
            ' current time; AppliReserv, UsageReserv and BorneReserv are passed in alongside and
            ' used by every later step.
            DateReserv = Reserv.GetDateReservPour(_PicUsed.Borne, _Etab_Id, Now(), _Hote_TypeHote, AppliReserv, UsageReserv, BorneReserv)
            ' Replaces BorneReserv with the terminal mask for this host; a result of 0 is later
            ' rejected as an incomplete configuration.
            BorneReserv = Reserv.GetBorne(_Hote_Id, AppliReserv, UsageReserv, BorneReserv)

            ' Tariff is looked up for the Restauration application on the first terminal of the
            ' mask, not for AppliReserv; its label is printed on the ticket.
            Data.GetTarif(_Hote_Id, Appli.Restauration, UsageReserv, Data.GetFirstBorne(BorneReserv, Appli.Restauration), _Tarif_Num_Tarif, _Tarif_Lib, _Prix_Montant)
            Resto.GetCompteSelf(_Hote_TypeHote, _Etab_Id, _Compte_Id4, _Compte_Id7)

            ' Self settings for the establishment; Traiter reads its authorisation bits 18 and 19
            ' and IsSoldeSuffisant reads its negative-meal limits.
            ExploitSelf = VELRELIA.Global.Variables.ListExploitSelf(_Etab_Id)
        End If
    End Sub

    ''' <summary>
    ''' Reads lazily through the cached getter, so the first read triggers a database query.
    ''' </summary>
    ReadOnly Property SoldeArgent() As Integer
        Get
            Return GetSoldeArgent()
        End Get
    End Property
    ReadOnly Property SoldeRepas() As Integer
        Get
            Return GetSoldeRepas()
        End Get
    End Property

    ''' <summary>
    ''' Each check ends with Exit Sub on failure, so their order decides which refusal is shown when
    ''' several apply, and the save runs only after every check has passed.
    ''' </summary>
    Public Overrides Sub Traiter()
        Dim modeleResource As Resources.ResourceManager
        ' Anomaly texts are looked up by the numeric lAnomalie code in this resource set; other
        ' messages come from rmMsg by key.
        modeleResource = New Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly)

        Dim sLib As String
        Dim sTexte As String = ""
        Dim sMessageOK As String
        Dim sMessageKO As String
        Dim sNom As String
        Dim sTexteSolde As String = ""

        sMessageOK = rmMsg.GetString("reserv_enregistree")
        sMessageKO = rmMsg.GetString("reserv_refusee")

        ' Unknown card: the reader shows both card numbers, and the console line adds the raw card
        ' string only when it is not empty.
        If _Hote_Id = 0 Then
            sLib = rmMsg.GetString("carte_inconnue")
            Trans_Afficher(_PicUsed, sLib, _Hote_Carte & "   " & _Hote_Carte2, DriverPIC.frmTransPIC.Voyant.Rouge)
            Trans.BeepBis(_PicUsed.Adresse)
            AfficherMessage(sLib & IIf(_CarteS.Length > 0, " (" & _CarteS & ")", "") & " : " & sMessageKO)
            Exit Sub
        End If

        sNom = _Hote_EleNom & " " & _Hote_ElePre

        ' Guests get no balance text, so sTexte and sTexteSolde stay empty for them.
        If _Hote_Mode <> Mode.Invite Then
            sTexte = rmMsg.GetString("solde_self").Trim & ":"

            ' Setting iRSVAfficheSolde, default 1, selects the money balance; any other value
            ' shows the meal count, where 9999 is displayed as "...".
            If Variables.ConfigEVROTEC.Value("iRSVAfficheSolde", 1) = 1 Then
                sTexteSolde = " " & Convert.AmountToDecimal(SoldeArgent)
            Else
                Dim iSoldeRepas = SoldeRepas

                sTexteSolde = " " & IIf(iSoldeRepas = 9999, "...", iSoldeRepas & " rep.")
            End If

            sTexte = sTexte & sTexteSolde
        End If

        ' The file and card validity refusals save an anomaly depending on the establishment
        ' config; the later refusals depend on the reservation config instead.
        If Not IsFicheValide() Then
            lAnomalie = Anomalie.Fiche_non_valide
            sLib = modeleResource.GetString(lAnomalie)
            AfficherMessage(sLib & " : " & sNom)
            Trans_Afficher(_PicUsed, sLib, sMessageKO, DriverPIC.frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)

            If Variables.ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then
                SauveAnomalie()
            End If

            Exit Sub
        End If

        If Not IsCarteValide() Then
            lAnomalie = Anomalie.Carte_perimee
            sLib = modeleResource.GetString(lAnomalie)
            AfficherMessage(sLib & " : " & sNom)
            Trans_Afficher(_PicUsed, sLib, sMessageKO, DriverPIC.frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)

            If Variables.ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then
                SauveAnomalie()
            End If
            Exit Sub
        End If

        ' A pass card is refused with no anomaly record.
        If _Hote_Carte_Pass Then
            sLib = rmMsg.GetString("carte_passe")
            AfficherMessage(sLib & " : " & sMessageKO)
            Trans_Afficher(_PicUsed, sLib, sMessageKO, DriverPIC.frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)
            Exit Sub
        End If

        If DateReserv = Nothing Then
            sLib = rmMsg.GetString("reserv_inactive")
            AfficherMessage(sLib & " : " & sNom)
            Trans_Afficher(_PicUsed, sLib, sTexte, DriverPIC.frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)
            Exit Sub
        End If

        If Reserv.IsReservDispense(_HoteProfil_Reserve) Then
            sLib = rmMsg.GetString("reserv_dispense")
            AfficherMessage(sLib & " : " & sNom)
            Trans_Afficher(_PicUsed, sLib, sTexte, DriverPIC.frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)
            Exit Sub
        End If

        ' Verification par rapport à la période 
        If Not Reserv.IsReservActive(_Etab_Id, _Hote_TypeHote, _Hote_Mode, _HoteProfil_Forfait_Module, DateReserv) Then
            sLib = rmMsg.GetString("reserv_inactive")
            AfficherMessage(sLib)
            Trans_Afficher(_PicUsed, sLib, sTexte, DriverPIC.frmTransPIC.Voyant.Rouge)
            Exit Sub
        End If

        ' An empty terminal mask means no terminal could be resolved for this host.
        If BorneReserv = 0 Then
            lAnomalie = Anomalie.Configuration_incomplete
            sLib = modeleResource.GetString(lAnomalie)
            AfficherMessage(sLib & " : " & sNom)
            Trans_Afficher(_PicUsed, sLib, sMessageKO, DriverPIC.frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)

            If Variables.ListConfigReserv(_Etab_Id).Config_Save_Tentative Then
                SauveAnomalie()
            End If

            Exit Sub
        End If

        ' Checked before the profile-specific rules, so a full terminal refuses everyone,
        ' including hosts who would be sent to the office.
        If IsLimiteCouvert() Then
            sLib = rmMsg.GetString("limite_atteinte")
            AfficherMessage(sLib)
            Trans_Afficher(_PicUsed, sLib, sTexte, DriverPIC.frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)
            Exit Sub
        End If

        ' Such profiles must book at the office, so the reader shows that instruction in place of
        ' the usual refusal text.
        If Reserv.IsReservIntendance(_HoteProfil_Reserve) Then
            lAnomalie = Anomalie.Reservation_Intendance
            sLib = rmMsg.GetString("reserv_veuillez")
            sMessageKO = rmMsg.GetString("reserv_intendance")
            AfficherMessage(sLib & " " & sMessageKO & " : " & sNom)
            Trans_Afficher(_PicUsed, sLib, sMessageKO, DriverPIC.frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)

            If Variables.ListConfigReserv(_Etab_Id).Config_Save_Tentative Then
                SauveAnomalie()
            End If
            Exit Sub
        End If

        ' Vérifier la présence de hote à la date de reservation
        If Not Data.IsPresent(_Hote_Id, DateReserv) Then
            lAnomalie = Anomalie.Hors_planning
            sLib = modeleResource.GetString(lAnomalie)
            ' The reader's second line shows the reservation date the host is not scheduled for.
            sMessageKO = DateReserv.ToShortDateString
            AfficherMessage(sLib & " : " & sNom)
            Trans_Afficher(_PicUsed, sLib, sMessageKO, DriverPIC.frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)

            If Variables.ListConfigReserv(_Etab_Id).Config_Save_Tentative Then
                SauveAnomalie()
            End If
            Exit Sub
        End If

        ' Techniquement l'opposition n'est possible que sur une reservation Cantine ou Self
        ' donc le message de changement de planning Cantine ou Self est adapte
        If Not Convert.IsBitTrue(ExploitSelf.ExploitSelf_Autorisations, 18) Then
            Dim sMotifOpposition As String = ""
            ' Verifiez le motif d'opposition 
            If Data.IsInOpposition(_Hote_Id, DateReserv, AppliReserv, UsageReserv, Data.GetFirstBorne(BorneReserv, AppliReserv), sMotifOpposition) Then
                lAnomalie = Anomalie.Opposition
                ' The motive returned by IsInOpposition is appended to the anomaly text.
                sLib = modeleResource.GetString(lAnomalie) & " - " & sMotifOpposition
                AfficherMessage(sLib & " : " & sNom)
                Trans_Afficher(_PicUsed, sLib, sMessageKO, DriverPIC.frmTransPIC.Voyant.Rouge)
                Trans.Buzzer(_PicUsed.Adresse)

                If Variables.ListConfigReserv(_Etab_Id).Config_Save_Tentative Then
                    SauveAnomalie()
                End If
                Exit Sub
            End If
        End If

        ' Vérifier si un repas à une borne dans vide dans la semaine peut être réservé
        If Not Convert.IsBitTrue(ExploitSelf.ExploitSelf_Autorisations, 19) Then
            If Not Reserv.IsReservEtabRepasNonPrevu(_Etab_Id, _Hote_TypeHote) AndAlso Not Reserv.IsReservRepasNonPrevu(_HoteProfil_Reserve) Then
                Dim iSemaine As Integer = Resto.GetSemaine(DateReserv)
                Dim bPrevu As Boolean = False
                ' A mask covering every used Restauration terminal (7 when 3 are used) needs one
                ' call with no terminal; any other mask is tested terminal by terminal.
                If (2 ^ Variables.ListAppli(Appli.Restauration).Appli_Nb_Bornes_Used) - 1 = BorneReserv Then
                    bPrevu = Resto.IsRepasPrevu(_Hote_Id, DateReserv, UsageReserv, iSemaine)
                Else
                    ' Stops at the first set bit whose terminal has the meal planned; for example,
                    ' mask 5 with 3 terminals tests bit 1 and then bit 3 only if bit 1 is not
                    ' planned.
                    For i As Integer = 1 To Variables.ListAppli(Appli.Restauration).Appli_Nb_Bornes_Used
                        If Convert.IsBitTrue(BorneReserv, i) Then
                            bPrevu = Resto.IsRepasPrevu(_Hote_Id, DateReserv, UsageReserv, i, iSemaine, Appli.Restauration)
                            If bPrevu Then Exit For
                        End If
                    Next
                End If
                If Not bPrevu Then
                    lAnomalie = Anomalie.Repas_non_prevu
                    sLib = modeleResource.GetString(lAnomalie)
                    AfficherMessage(sLib & " : " & sNom)
                    Trans_Afficher(_PicUsed, sLib, sMessageKO, DriverPIC.frmTransPIC.Voyant.Rouge)
                    Trans.Buzzer(_PicUsed.Adresse)

                    If Variables.ListConfigReserv(_Etab_Id).Config_Save_Tentative Then
                        SauveAnomalie()
                    End If
                    Exit Sub
                End If
            End If
        End If

        ' Vérifier si la reservation est multiple
        If Not Reserv.IsReservEtabMultiple(_Etab_Id, _Hote_TypeHote) AndAlso _
            ((Not Reserv.IsReservMultiple(_HoteProfil_Reserve) AndAlso Reserv.GetTotalReserv(_Hote_Id, _Etab_Id, DateReserv, AppliReserv, UsageReserv) > 0) _
            OrElse Reserv.GetTotalReserv(_Hote_Id, _Etab_Id, DateReserv, AppliReserv, UsageReserv) >= Resto.GetExploitSelf_NbPassageAutorise(_Hote_TypeHote, _Hote_Mode, _Etab_Id)) Then
            lAnomalie = Anomalie.Deja_reserve
            sLib = modeleResource.GetString(lAnomalie)
            AfficherMessage(sLib & " : " & sNom)
            Trans_Afficher(_PicUsed, sLib, sTexte, DriverPIC.frmTransPIC.Voyant.Rouge)
            ' Already reserved refuses without buzzer or anomaly record.
            Exit Sub
        End If

        If Not Resto.IsTarifDefini(_Hote_Id, DateReserv, Appli.Restauration, UsageReserv, BorneReserv) Then
            lAnomalie = Anomalie.Tarif_Non_Defini
            sLib = modeleResource.GetString(lAnomalie)
            AfficherMessage(sLib & " : " & sNom)
            Trans_Afficher(_PicUsed, sLib, sMessageKO, DriverPIC.frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)

            If Variables.ListConfigReserv(_Etab_Id).Config_Save_Tentative Then
                SauveAnomalie()
            End If
            Exit Sub
        End If

        ' Vérifier si le quota de repas est généré, est suffisant
        If Not Reserv.IsQuotaOk(_Hote_Id, DateReserv, Appli.Restauration, UsageReserv, BorneReserv) Then
            lAnomalie = Anomalie.Quota_atteint
            sLib = modeleResource.GetString(lAnomalie)
            AfficherMessage(sLib & " : " & sNom)
            Trans_Afficher(_PicUsed, sLib, sMessageKO, DriverPIC.frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)

            If Variables.ListConfigReserv(_Etab_Id).Config_Save_Tentative Then
                SauveAnomalie()
            End If
            Exit Sub
        End If

        ' Special-case hosts skip the balance check, as do hosts whose establishment or profile
        ' tolerates insufficient balance.
        If Not _Hote_Cas_Particulier Then
            If Not Reserv.IsReservEtabSoldeNegatif(_Etab_Id, _Hote_TypeHote) AndAlso Not Reserv.IsReservSoldeInsuffisant(_HoteProfil_Reserve) AndAlso Not IsSoldeSuffisant() Then
                lAnomalie = Anomalie.Solde_Insuffisant
                sLib = modeleResource.GetString(lAnomalie)
                AfficherMessage(sLib & " : " & sNom)
                Trans_Afficher(_PicUsed, sLib, sTexte, DriverPIC.frmTransPIC.Voyant.Rouge)
                Trans.Buzzer(_PicUsed.Adresse)

                If Variables.ListConfigReserv(_Etab_Id).Config_Save_Tentative Then
                    SauveAnomalie()
                End If
                Exit Sub
            End If
        End If

        ' On failure the reader shows a fixed data error and nothing is opened or printed.
        If Not SauvePassage() Then
            AfficherMessage("Sauvegarde réservation : Erreur data, OPERATION ECHOUEE")
            Trans_Afficher(_PicUsed, "Erreur data", "OPERATION ECHOUEE", DriverPIC.frmTransPIC.Voyant.Rouge)
            Exit Sub
        End If

        ' Pour futur prochain passage self avec points 4 et 7
        Trans.LaisserPasser(_PicUsed.Adresse)
        Trans.LaisserPasser(_PicUsed.LecteurAssocie2)
        Trans.LaisserPasser(_PicUsed.LecteurAssocie3)

        AfficherMessage(sMessageOK & " : " & sNom)
        ' The balance shown is the text computed earlier, which is empty for guests; the second
        ' line shows the usage abbreviation and the booked date.
        Trans_Afficher(_PicUsed, sNom & sTexteSolde, rmUsageAbrev.GetString(UsageReserv) & " " & DateReserv.ToShortDateString & " OK", DriverPIC.frmTransPIC.Voyant.Vert)
        ImprimerTicket()
    End Sub

    ''' <summary>
    ''' Opens the local database and starts a transaction that is committed only at the end. With
    ''' synchronization the server is written first, and the local write carries an error flag that
    ''' is True whenever the server write did not happen or failed. Returns False on any open,
    ''' BEGIN, COMMIT or close failure and on a failed replacement-card update.
    ''' </summary>
    Private Function SauvePassage() As Boolean
        Dim bDebite As Boolean

        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Not Variables.BDD.ExecuteCommand("BEGIN", False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        '------------------------------------------------------------------------------------------------
        ' Je debite tous les profils du hote si un des profils n'a pas le module reserv
        ' Je debite dans la réservation uniquement si l'établissement est confuguré pour debiter
        bDebite = (Reserv.IsReservEtabDebite(_Etab_Id, _Hote_TypeHote) OrElse Reserv.IsReservDebite(_HoteProfil_Reserve))
        '------------------------------------------------------------------------------------------------

        Dim bForce As Boolean
        Dim sNumSerie As String

        ' Always False here, so every save is recorded as not forced.
        bForce = False  ' le PIC est OK : peut recevoir l'enregistrement
        sNumSerie = Utils.GetNumSerie.ToString

        ' When this terminal has no reservation yet for the date and usage, the display counter is
        ' reset before the first one is recorded.
        If Reserv.GetTotalReserv(DateReserv, AppliReserv, UsageReserv, _PicUsed.Borne) = 0 Then
            Trans.RazCompteurAfficheur()
        End If

        ' Sauvegarde en local
        If Not Synchroniser Then
            Reserv.SavePassage(_Hote_Id, _Etab_Id, DateReserv, AppliReserv, UsageReserv, BorneReserv, _PicUsed.Borne, bForce, False, sNumSerie, bDebite)
        Else
            ' S'il y a synchro, s'il réalise le SQL sur la base centrale, il le fait aussi en local
            If Variables.BDDServeur.IsConnectable Then
                If Not Variables.BDDServeur.Open Then
                    MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                If Not Variables.BDDServeur.ExecuteCommand("BEGIN", False) Then
                    MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                ' The server write runs in its own transaction, which is committed and closed
                ' before the local copy is written.
                If Reserv.SavePassage(Variables.BDDServeur, False, _Hote_Id, _Etab_Id, DateReserv, AppliReserv, UsageReserv, BorneReserv, _PicUsed.Borne, bForce, False, sNumSerie, bDebite) Then
                    ' Ok sur serveur 
                    If Not Variables.BDDServeur.ExecuteCommand("COMMIT", False) Then
                        MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    If Not Variables.BDDServeur.Close Then
                        MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    ' Local copy after server success, with error flag False.
                    Reserv.SavePassage(_Hote_Id, _Etab_Id, DateReserv, AppliReserv, UsageReserv, BorneReserv, _PicUsed.Borne, bForce, False, sNumSerie, bDebite)
                Else
                    ' Echec sql sur serveur : sauver localement avec code erreur = true
                    Reserv.SavePassage(_Hote_Id, _Etab_Id, DateReserv, AppliReserv, UsageReserv, BorneReserv, _PicUsed.Borne, bForce, True, sNumSerie, bDebite)
                End If
            Else
                Reserv.SavePassage(_Hote_Id, _Etab_Id, DateReserv, AppliReserv, UsageReserv, BorneReserv, _PicUsed.Borne, bForce, True, sNumSerie, bDebite)
            End If
        End If

        ' On marque la carte comme utilisée si ce n'est pas la premiere utilisation
        If _CarteRemplace_Carte.Length > 0 AndAlso CInt(_CarteRemplace_Carte) >= 65525 AndAlso _
            Not Data.MarquerCarteRemplaceCommeUtilisee(Appli.Reservation, _Hote_Id, CInt(_CarteRemplace_Carte), Today) Then

            Return False
        End If

        ' Commits only if the local connection is still open, then closes it.
        If Variables.BDD.IsOpen Then
            If Not Variables.BDD.ExecuteCommand("COMMIT", False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If Not Variables.BDD.Close Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Records the refusal locally or on the server following the same server-first pattern as
    ''' SauvePassage; it always returns True and ignores the results of its save calls.
    ''' </summary>
    Private Function SauveAnomalie() As Boolean
        Dim sNumSerie As String

        sNumSerie = Utils.GetNumSerie

        ' Converts the code in place, so each Traiter path calls this at most once, right before
        ' Exit Sub.
        lAnomalie = VELRELIA.Conversion.Convert.EncodeToBit(lAnomalie)

        ' Sauvegarde en local
        If Not Synchroniser Then
            Reserv.SaveAnomalie(_Hote_Id, AppliReserv, _PicUsed.Borne, lAnomalie, False, sNumSerie)
        Else
            ' S'il y a synchro, s'il réalise le SQL sur la base centrale, il le fait aussi en local
            If Variables.BDDServeur.IsConnectable Then
                If Reserv.SaveAnomalie(Variables.BDDServeur, False, _Hote_Id, AppliReserv, _PicUsed.Borne, lAnomalie, False, sNumSerie) Then
                    ' Ok sur serveur 
                    Reserv.SaveAnomalie(_Hote_Id, AppliReserv, _PicUsed.Borne, lAnomalie, False, sNumSerie)
                Else
                    ' Echec sql sur serveur : sauver localement avec code erreur = true
                    Reserv.SaveAnomalie(_Hote_Id, AppliReserv, _PicUsed.Borne, lAnomalie, True, sNumSerie)
                End If
            Else
                Reserv.SaveAnomalie(_Hote_Id, AppliReserv, _PicUsed.Borne, lAnomalie, True, sNumSerie)
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Reads the balance of the money account once; later calls return the cached value.
    ''' </summary>
    Private Function GetSoldeArgent() As Integer
        If Not bSoldeArgent Then
            _SoldeArgent = Journal.GetSoldeCompte(_Compte_Id4, _Hote_Id)
            bSoldeArgent = True
        End If
        Return _SoldeArgent
    End Function

    Private Function GetSoldeRepas() As Integer
        If Not bSoldeRepas Then
            ' Also receives the reliquat value into _SoldeReliquat through the same call.
            _SoldeRepas = Resto.GetNbRepas(_Hote_Id, _Hote_TypeHote, _Etab_Id, Appli.Restauration, UsageReserv, Data.GetFirstBorne(BorneReserv, Appli.Restauration), _SoldeReliquat)
            bSoldeRepas = True
        End If
        Return _SoldeRepas
    End Function

    ''' <summary>
    ''' Bit 6 of the self profile accepts outright. Otherwise the money balance, less the price of
    ''' future bookings, must cover one meal minus the allowed negative meals: a refusal happens
    ''' when balance - future * price &lt; price - reliquat * price. For example, with price 350,
    ''' balance 500, 1 future booking and reliquat 0, 150 &lt; 350 refuses; with reliquat 1, 150
    ''' &lt; 0 is false and the booking is accepted.
    ''' </summary>
    Private Function IsSoldeSuffisant() As Boolean
        If Convert.IsBitTrue(_HoteProfil_Self, 6) Then Return True
        Dim iNbReservFutur As Integer
        Dim iSoldeArgent As Integer = GetSoldeArgent()
        Dim iPrixRepas As Integer
        ' Forfait hosts pay nothing on days their package covers: DayOfWeek + 1 maps Sunday to bit
        ' 1 through Saturday to bit 7, and a clear bit gives price 0, which always passes.
        If _Hote_Mode = Mode.Forfait AndAlso Not Convert.IsBitTrue(_HoteProfil_Forfait_Module, DateReserv.DayOfWeek + 1) Then
            iPrixRepas = 0
        Else
            iPrixRepas = GetPrixRepas()
        End If

        '-------------------
        ' Solde Reliquat
        Dim iSoldeReliquat As Integer = 0
        ' Negative-meal allowance per host type; any other type keeps 0.
        Select Case _Hote_TypeHote
            Case TypeHote.Eleve
                iSoldeReliquat = ExploitSelf.ExploitSelf_NbRepasNeg_Elv
            Case TypeHote.Commensal
                iSoldeReliquat = ExploitSelf.ExploitSelf_NbRepasNeg_Com
            Case TypeHote.Personnel
                iSoldeReliquat = ExploitSelf.ExploitSelf_NbRepasNeg_Stg
        End Select
        '-------------------

        iNbReservFutur = Reserv.GetNbReservFutur(_Hote_Id, Now(), DateReserv, AppliReserv, UsageReserv, CInt((2 ^ Variables.ListAppli(AppliReserv).Appli_Nb_Bornes_Used) - 1))
        If iPrixRepas <> 0 AndAlso iSoldeArgent - iNbReservFutur * iPrixRepas < iPrixRepas - iSoldeReliquat * iPrixRepas Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Loaded from the first terminal of the mask on the Restauration application, then cached.
    ''' </summary>
    Private Function GetPrixRepas() As Integer
        If _PrixRepas = 0 Then
            _PrixRepas = Resto.GetPrixRepas(_Hote_Id, Appli.Restauration, UsageReserv, Data.GetFirstBorne(BorneReserv, Appli.Restauration))
        End If
        Return _PrixRepas
    End Function

    Private Sub ImprimerTicket()
        ' A printer number of 0 means this reader prints no ticket.
        If _PicUsed.Imprimante = 0 Then
            ' Impression non souhaitee 
            Return
        End If

        Dim InfoField As New Hashtable
        ' Reading the property here may trigger the meal-balance query if the display did not need
        ' it.
        Dim iSolde = SoldeRepas

        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Usage, rmUsage.GetString(UsageReserv))
        ' The abbreviation is always the Reservation usage, while the full usage field shows
        ' UsageReserv.
        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.UsageAbrev, rmUsageAbrev.GetString(Usage.Reservation))
        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Nom, _Hote_EleNom)
        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Prenom, _Hote_ElePre)
        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Division, _Division_Divcod)
        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Mode, _Hote_Mode)
        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Regime, _Regime_Lib)
        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Carte1, _Hote_Carte)
        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Carte2, _Hote_Carte2)
        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Tarif, _Tarif_Lib)
        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.Etablissement, _Etab_Nom)
        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.DateRepasReserve, DateReserv.ToShortDateString)
        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.BornePassage, _PicUsed.Borne)
        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.BorneAutoriseSelf, Data.GetBorneSelf(BorneReserv, ""))
        ' Each ticket reports a single self reservation.
        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.NbReservationsSelf, 1)
        ' As on the display, 9999 prints as "...".
        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.SoldeRepas, IIf(iSolde = 9999, "...", iSolde))
        InfoField.Add(DriverPIC.frmTransPIC.ChampsUtilsTicket.SoldeArgent, Convert.AmountToDecimal(SoldeArgent))

        Trans.ImprimerTicketReserv(_PicUsed.Imprimante, InfoField)
    End Sub

    ''' <summary>
    ''' Counts reservations on the mask's terminals for DateReserv and compares them with the cover
    ''' limit for the current weekday, taken from Date.Now rather than the reservation date. A limit
    ''' of 0 or less means no limit, and the function then falls through to its default False.
    ''' </summary>
    Private Function IsLimiteCouvert() As Boolean
        Dim iNbReserv As Integer
        Dim iQuotaCategorie As Integer
        iNbReserv = Reserv.GetTotalReservBornes(DateReserv, Appli.Restauration, UsageReserv, BorneReserv)
        iQuotaCategorie = Resto.GetLimiteCouvert(Appli.Restauration, UsageReserv, BorneReserv, Date.Now.DayOfWeek)
        If iQuotaCategorie > 0 AndAlso iNbReserv >= iQuotaCategorie Then
            Return True
        End If
    End Function
End Class
