' Runs one photocopier session on a card reader, from opening checks through per-batch counting to
' saving. The constructor loads the four per-copy prices, the photocopy accounts and the balance.
' OuvrirSession runs the access checks and switches the relays to working. PhotocopieEncours is
' then called for each batch of copies, rechecking opposition, quota and balance before adding the
' batch to the per-usage counters. FermerSession saves the session through SauvePassage, resets
' the relays and drops the reader from lstPhotocopie. IsTarifDefini, run inside OuvrirSession,
' builds htbTarifs, and PhotocopieEncours refuses any usage missing from it, so a session needs a
' successful opening before copies can be counted.
Option Explicit On 

Imports VELRELIA
Imports VELRELIA.[Global]
Imports VELRELIA.DriverPIC

Public Class PassagePhotocop
    Inherits Passage

    ''' <summary>
    ''' Numeric code of the last refusal, set just before SauveAnomalie reads it; SauvePassage
    ''' replaces it with its EncodeToBit form before writing the passage rows.
    ''' </summary>
    Private lAnomalie As Long
    Private _Lecteur_Actif As Boolean


    ''' <summary>
    ''' Passed to each of the four GetTarif calls in the constructor and written into every passage
    ''' row saved by SauvePassage.
    ''' </summary>
    Private _Tarif_Num_Tarif As Integer
    Private _Tarif_Lib As String = ""

    ''' <summary>
    ''' Price of one copy for each usage, in the unit that AmountToDecimal formats; when all four
    ''' are zero, IsSoldeSuffisant treats the session as free.
    ''' </summary>
    Private _Prix_MontantA4 As Integer
    Private _Prix_MontantA3 As Integer
    Private _Prix_MontantA4Coul As Integer
    Private _Prix_MontantA3Coul As Integer


    ''' <summary>
    ''' Running amount per usage for this session, grown by price times copies in PhotocopieEncours;
    ''' these are what SauvePassage records.
    ''' </summary>
    Private _Somme_MontantA4 As Integer
    Private _Somme_MontantA3 As Integer
    Private _Somme_MontantA4Coul As Integer
    Private _Somme_MontantA3Coul As Integer

    ''' <summary>
    ''' Both ids come from GetComptePhotocop; only _Compte_Id4 is used to read the balance, and both
    ''' are written with each passage.
    ''' </summary>
    Private _Compte_Id4 As Integer
    Private _Compte_Id7 As Integer
    ''' <summary>
    ''' Read once in the constructor and not reduced during the session; the remaining amount is
    ''' always shown as _Solde minus the four sums.
    ''' </summary>
    Private _Solde As Integer
    Private _NomPrenom As String
    ''' <summary>
    ''' Currency symbol with a leading space, ready to be appended to an amount.
    ''' </summary>
    Private _Monnaie As String

    ''' <summary>
    ''' Copies counted per usage for this session; a usage whose count is still zero gets no passage
    ''' row and is left out of the closing summary.
    ''' </summary>
    Private _NbCopieA4 As Integer
    Private _NbCopieA3 As Integer
    Private _NbCopieA4Coul As Integer
    Private _NbCopieA3Coul As Integer

    ''' <summary>
    ''' Usage and reader of the last batch that passed PhotocopieEncours; -1 matches no real value,
    ''' so the first batch always runs the opposition check.
    ''' </summary>
    Private _UsageCopie_Precedent As Usage = -1
    Private _Borne_Precedent As Integer = -1

    ''' <summary>
    ''' Maps each Usage to its Prix_Montant for this host and reader, built by IsTarifDefini;
    ''' Nothing until then.
    ''' </summary>
    Private htbTarifs As Hashtable

    ''' <summary>
    ''' The base constructor receives -1 as its third argument; prices, accounts and balance are
    ''' then loaded from the host and reader it sets up.
    ''' </summary>
    Public Sub New(ByVal CarteS As String, ByVal Etabs As String, ByVal PIC As VELRELIA.DriverPIC.CartePIC, ByVal bTicketRemplaceImprime As Boolean)
        MyBase.New(CarteS, Etabs, -1, PIC, bTicketRemplaceImprime)

        _Appli = Appli.Photocopie

        ' One price per usage for the same host and reader; each call writes into its own _Prix_
        ' field.
        Data.GetTarif(_Hote_Id, Appli.Photocopie, Usage.NoirEtBlancA4, _PicUsed.Borne, _Tarif_Num_Tarif, _Tarif_Lib, _Prix_MontantA4)
        Data.GetTarif(_Hote_Id, Appli.Photocopie, Usage.NoirEtBlancA3, _PicUsed.Borne, _Tarif_Num_Tarif, _Tarif_Lib, _Prix_MontantA3)
        Data.GetTarif(_Hote_Id, Appli.Photocopie, Usage.CouleurA4, _PicUsed.Borne, _Tarif_Num_Tarif, _Tarif_Lib, _Prix_MontantA4Coul)
        Data.GetTarif(_Hote_Id, Appli.Photocopie, Usage.CouleurA3, _PicUsed.Borne, _Tarif_Num_Tarif, _Tarif_Lib, _Prix_MontantA3Coul)

        ' Account ids depend on the host type and establishment, and the balance is then read from
        ' the first account.
        Photocop.GetComptePhotocop(_Hote_TypeHote, _Etab_Id, _Compte_Id4, _Compte_Id7)
        _Solde = Journal.GetSoldeCompte(_Compte_Id4, _Hote_Id)

        _Monnaie = " " & Environnement.Environnement.GetCurrencySymbol
    End Sub

    ''' <summary>
    ''' Saves first: when SauvePassage fails it shows an error and returns, so the relays stay as
    ''' they were and the reader stays in lstPhotocopie. WithMessage False is used by
    ''' PhotocopieEncours, which has already shown its own refusal text.
    ''' </summary>
    Public Sub FermerSession(ByVal PIC As CartePIC, ByVal WithMessage As Boolean)
        If SauvePassage() = False Then
            modFonctions.AfficherMessage("Sauvegarde photocopie : Erreur data, OPERATION ECHOUEE")
            Trans_Afficher(_PicUsed, "Erreur data", "OPERATION ECHOUEE", frmTransPIC.Voyant.Rouge)
            Exit Sub
        End If

        If WithMessage = True Then
            Trans_Afficher(_PicUsed, "OPERATION TERMINEE", "MERCI ET A BIENTOT ")
        End If
        ' The entry is removed using the PIC argument's Borne, while the relays below are reset
        ' using _PicUsed.
        modFonctions.lstPhotocopie.Remove(PIC.Borne)

        ' Puts the reader and its two associated readers back to rest, undoing the Travail command
        ' sent by OuvrirSession.
        Trans.Relais(_PicUsed.Adresse, frmTransPIC.CommandeRelais.Repos)
        Trans.Relais(_PicUsed.LecteurAssocie2, frmTransPIC.CommandeRelais.Repos)
        Trans.Relais(_PicUsed.LecteurAssocie3, frmTransPIC.CommandeRelais.Repos)

        ' Builds a summary with a separator added only after the first non-empty part; for example
        ' 3 black A4 and 2 colour A3 give "3 A4, 2 A3 Couleur".
        Dim sValeur As String = ""
        If _NbCopieA4 > 0 Then
            If sValeur.Length > 0 Then
                sValeur &= ", "
            End If
            sValeur &= _NbCopieA4 & " A4"
        End If
        If _NbCopieA3 > 0 Then
            If sValeur.Length > 0 Then
                sValeur &= ", "
            End If
            sValeur &= _NbCopieA3 & " A3"
        End If
        If _NbCopieA4Coul > 0 Then
            If sValeur.Length > 0 Then
                sValeur &= ", "
            End If
            sValeur &= _NbCopieA4Coul & " A4 Couleur"
        End If
        If _NbCopieA3Coul > 0 Then
            If sValeur.Length > 0 Then
                sValeur &= ", "
            End If
            sValeur &= _NbCopieA3Coul & " A3 Couleur"
        End If
        If sValeur.Length = 0 Then
            sValeur = "Aucune photocopie"
        End If

        modFonctions.AfficherMessage(_NomPrenom & " : " & sValeur)
        modFonctions.AfficherMessage("Photocop. Session cloturée(" & _PicUsed.LibelleAdresse.Trim & "): " & _NomPrenom)
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and the first failure ends the method with False after it shows
    ''' the message, buzzes and, for most checks, saves an anomaly when the establishment's
    ''' EtabConfig_Save_Tentative is True; the pass-card and authorisation refusals save nothing. On
    ''' success the relays switch to Travail and the reader shows the name and the balance line.
    ''' </summary>
    Public Function OuvrirSession() As Boolean
        ' Anomaly texts are fetched by number, the integer being converted to the key string, so
        ' each lAnomalie value below also selects its message.
        Dim rm As New Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Dim sMsg As String
        Dim sAff As String = rmMsg.GetString("photocop_autorise")
        Dim sNotAuthorized As String = rmMsg.GetString("acces_refuse")

        ' A zero host id means the card was not found; both card numbers are shown and the refusal
        ' is logged with the raw card string when there is one.
        If _Hote_Id = 0 Then
            sMsg = rmMsg.GetString("carte_inconnue")
            Trans_Afficher(_PicUsed, sMsg, _Hote_Carte & "   " & _Hote_Carte2, frmTransPIC.Voyant.Rouge)
            Trans.BeepBis(_PicUsed.Adresse)
            modFonctions.AfficherMessage(sMsg & IIf(_CarteS.Length > 0, " (" & _CarteS & ")", "") & " : " & sNotAuthorized)
            Return False
        End If

        ' Set only once the host is known; every later message and the FermerSession summary use
        ' it.
        _NomPrenom = _Hote_EleNom & " " & _Hote_ElePre

        If Not IsFicheValide() Then
            lAnomalie = 1
            sMsg = rm.GetString(1)
            modFonctions.AfficherMessage(sMsg & " : " & _NomPrenom)
            Trans_Afficher(_PicUsed, sMsg, sNotAuthorized, frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)
            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative = True Then
                SauveAnomalie()
            End If
            Return False
        End If

        If Not IsCarteValide() Then
            lAnomalie = 2
            sMsg = rm.GetString(2)
            modFonctions.AfficherMessage(sMsg & " : " & _NomPrenom)
            Trans_Afficher(_PicUsed, sMsg, sNotAuthorized, frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)
            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative = True Then
                SauveAnomalie()
            End If
            Return False
        End If

        If _Hote_Carte_Pass = True Then
            sMsg = rmMsg.GetString("carte_passe")
            modFonctions.AfficherMessage(sMsg & " : " & sNotAuthorized)
            Trans_Afficher(_PicUsed, sMsg, sNotAuthorized, frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)
            Return False
        End If

        If IsPhotocopAutorise() = False Then
            lAnomalie = 26
            sMsg = rm.GetString(26)
            modFonctions.AfficherMessage(sMsg & " : " & _NomPrenom)
            Trans_Afficher(_PicUsed, sMsg, sNotAuthorized, frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)
            Return False
        End If

        ' Besides answering the question, IsTarifDefini builds htbTarifs, which PhotocopieEncours
        ' needs for every batch.
        If Not IsTarifDefini() Then
            lAnomalie = 7
            sMsg = rm.GetString(7)
            modFonctions.AfficherMessage(sMsg & " : " & _NomPrenom)
            Trans_Afficher(_PicUsed, sMsg, sNotAuthorized, frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)
            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative = True Then
                SauveAnomalie()
            End If
            Return False
        End If

        ' At opening, opposition is checked for Usage.Indifférent; PhotocopieEncours checks again
        ' for the specific usage of each batch.
        If Data.IsInOpposition(_Hote_Id, Now(), Appli.Photocopie, Usage.Indifférent, _PicUsed.Borne) Then
            lAnomalie = 4
            sMsg = rm.GetString(4)
            modFonctions.AfficherMessage(sMsg & " : " & _NomPrenom)
            Trans_Afficher(_PicUsed, sMsg, sNotAuthorized, frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)
            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative = True Then
                SauveAnomalie()
            End If
            Return False
        End If

        ' The presence requirement passed to IsPresent is the negation of the profile's
        ' Photocopie_BP_Present bit.
        If Not Data.IsPresent(_Hote_Id, _Hote_Date_Sortie, _Etab_Id, _Date_Passage, Not Conversion.Convert.IsBitTrue(_HoteProfil_Photocopie, HoteProfil.Photocopie_BP_Present), False, True) Then
            lAnomalie = 5
            sMsg = rm.GetString(5)
            modFonctions.AfficherMessage(sMsg & " : " & _NomPrenom)
            Trans_Afficher(_PicUsed, sMsg, sNotAuthorized, frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)
            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative = True Then
                SauveAnomalie()
            End If
            Return False
        End If

        ' At opening all sums are zero, so IsSoldeSuffisant compares balance plus allowed negative
        ' amount with one A4 price. On failure no Return is reached, so the function yields the
        ' default False.
        If Not IsSoldeSuffisant() Then
            lAnomalie = 12
            sMsg = rm.GetString(12)
            modFonctions.AfficherMessage(sMsg & " : " & _NomPrenom)
            Trans_Afficher(_PicUsed, sMsg, sNotAuthorized, frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)
            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative = True Then
                SauveAnomalie()
            End If
        Else
            ' Switches the reader and its two associated readers to working; FermerSession returns
            ' them to rest.
            Trans.Relais(_PicUsed.Adresse, frmTransPIC.CommandeRelais.Travail)
            Trans.Relais(_PicUsed.LecteurAssocie2, frmTransPIC.CommandeRelais.Travail)
            Trans.Relais(_PicUsed.LecteurAssocie3, frmTransPIC.CommandeRelais.Travail)
            Dim sTmp As String
            ' With iCPYAfficheSolde at 1, which is also its default, the balance is shown.
            ' Otherwise, when A4 is free, the quota remainder is shown under "RESTE:" if there is
            ' one. Otherwise the affordable A4 count is shown: balance 500 at price 15 gives
            ' Int(33.3) = " 33 A4".
            If ConfigEVROTEC.Value("iCPYAfficheSolde", 1) = 1 Then
                sTmp = " " & Conversion.Convert.AmountToDecimal(_Solde)
            ElseIf _Prix_MontantA4 = 0 Then
                Dim sRestant As String = ""
                If IsQuotaOk(Usage.NoirEtBlancA4, 0, 0, 0, 0, sRestant) = True Then
                    If sRestant.Length > 0 Then
                        sTmp = sRestant
                        sAff = "RESTE:"
                    Else
                        sTmp = " " & "Solde OK"
                    End If
                Else
                    sTmp = " " & "Solde OK"
                End If
            Else
                sTmp = " " & Int(_Solde / _Prix_MontantA4) & " A4"
            End If
            modFonctions.AfficherMessage("Photocop. Session ouverte (" & _PicUsed.LibelleAdresse.Trim & "): " & _NomPrenom)
            Trans_Afficher(_PicUsed, _NomPrenom, sAff & sTmp, frmTransPIC.Voyant.Aucun)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Called for each batch with TypeCopie 0 to 3 for black A4, black A3, colour A4 and colour A3.
    ''' On any refusal it closes the session itself through FermerSession, which saves the copies
    ''' already counted, and returns False.
    ''' </summary>
    Public Function PhotocopieEncours(ByVal NbCopie As Integer, ByVal TypeCopie As Integer) As Boolean
        Dim rm As New Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly)

        ' With this option every batch is converted to A4 pulses; for example 2 A3 copies with
        ' iCPYNbImpulsionsA4PourA3 at 2 become 4 black A4. Each factor defaults to 1.
        If ConfigEVROTEC.Value("bCPYConvertirImpulsionsEnA4", False) Then
            Select Case TypeCopie
                Case 0
                    NbCopie = NbCopie
                    TypeCopie = 0
                Case 1
                    NbCopie = NbCopie * ConfigEVROTEC.Value("iCPYNbImpulsionsA4PourA3", 1)
                    TypeCopie = 0
                Case 2
                    NbCopie = NbCopie * ConfigEVROTEC.Value("iCPYNbImpulsionsA4PourA4_Couleur", 1)
                    TypeCopie = 0
                Case 3
                    NbCopie = NbCopie * ConfigEVROTEC.Value("iCPYNbImpulsionsA4PourA3_Couleur", 1)
                    TypeCopie = 0
            End Select
        End If

        ' Picks the current count and amount of the target usage; they are passed to the quota
        ' check before this batch is added.
        Dim UsageCopie As Usage
        Dim iNbCopieEnCours As Integer
        Dim iMontantEnCours As Integer
        Select Case TypeCopie
            Case 0
                UsageCopie = Usage.NoirEtBlancA4
                iNbCopieEnCours = _NbCopieA4
                iMontantEnCours = _Somme_MontantA4
            Case 1
                UsageCopie = Usage.NoirEtBlancA3
                iNbCopieEnCours = _NbCopieA3
                iMontantEnCours = _Somme_MontantA3
            Case 2
                UsageCopie = Usage.CouleurA4
                iNbCopieEnCours = _NbCopieA4Coul
                iMontantEnCours = _Somme_MontantA4Coul
            Case 3
                UsageCopie = Usage.CouleurA3
                iNbCopieEnCours = _NbCopieA3Coul
                iMontantEnCours = _Somme_MontantA3Coul
        End Select

        ' Totals are taken before adding the batch, so the quota check sees consumption up to the
        ' previous batch.
        Dim iNbCopieEnCoursTotal As Integer = _NbCopieA4 + _NbCopieA3 + _NbCopieA4Coul + _NbCopieA3Coul
        Dim iMontantEnCoursTotal As Integer = _Somme_MontantA4 + _Somme_MontantA3 + _Somme_MontantA4Coul + _Somme_MontantA3Coul

        Dim sMsg As String
        Dim sNotAuthorized As String = rmMsg.GetString("acces_refuse")

        ' Vérifier immediatement si l'opposition n'a pas été posée.
        If _UsageCopie_Precedent <> UsageCopie OrElse _Borne_Precedent <> _PicUsed.Borne Then
            ' Skipped when usage and reader match the last accepted batch, so a run of same-type
            ' batches costs one opposition lookup.
            If Data.IsInOpposition(_Hote_Id, Now(), Appli.Photocopie, UsageCopie, _PicUsed.Borne) Then
                lAnomalie = 4
                sMsg = rm.GetString(4)
                modFonctions.AfficherMessage(sMsg & " : " & _NomPrenom)
                Trans_Afficher(_PicUsed, sMsg, sNotAuthorized, frmTransPIC.Voyant.Rouge)
                Trans.Buzzer(_PicUsed.Adresse)
                If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative = True Then
                    SauveAnomalie()
                End If
                FermerSession(_PicUsed, False)
                Return False
            End If
        End If

        ' Vérifier la validité du quota.
        Dim sRestant As String = ""
        ' Checks the quota against the pre-batch counts; sRestant filled here is replaced further
        ' down.
        If Journal.IsQuotaOK(_Hote_Id, _Date_Passage, Appli.Photocopie, UsageCopie, _PicUsed.Borne, iNbCopieEnCours, iMontantEnCours, False, iNbCopieEnCoursTotal, iMontantEnCoursTotal, sRestant) = False Then
            lAnomalie = 10
            sMsg = rm.GetString(10)
            modFonctions.AfficherMessage(sMsg & " : " & _NomPrenom)
            Trans_Afficher(_PicUsed, sMsg, sNotAuthorized, frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)
            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative = True Then
                SauveAnomalie()
            End If
            FermerSession(_PicUsed, False)
            Return False
        End If

        ' Vérifier ensuite si on a encore du solde.
        If Not IsSoldeSuffisant() Then
            ' The code saved is 12, but the text shown comes from message 27.
            lAnomalie = 12
            sMsg = rm.GetString(27)
            modFonctions.AfficherMessage(sMsg & " : " & _NomPrenom)
            Trans_Afficher(_PicUsed, sMsg, "OPERATION TERMINEE", frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)
            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative = True Then
                SauveAnomalie()
            End If
            FermerSession(_PicUsed, False)
            Return False
        End If

        ' Adds the batch to its usage; for example 3 copies at an A3 price of 20 add 60 to
        ' _Somme_MontantA3. Because the balance test runs before this addition, a batch that takes
        ' the total past the balance is still counted, and the next call is refused.
        Select Case UsageCopie
            Case Usage.NoirEtBlancA4
                _NbCopieA4 += NbCopie
                iNbCopieEnCours = _NbCopieA4
                _Somme_MontantA4 += _Prix_MontantA4 * NbCopie
                iMontantEnCours = _Somme_MontantA4
            Case Usage.NoirEtBlancA3
                _NbCopieA3 += NbCopie
                iNbCopieEnCours = _NbCopieA3
                _Somme_MontantA3 += _Prix_MontantA3 * NbCopie
                iMontantEnCours = _Somme_MontantA3
            Case Usage.CouleurA4
                _NbCopieA4Coul += NbCopie
                iNbCopieEnCours = _NbCopieA4Coul
                _Somme_MontantA4Coul += _Prix_MontantA4Coul * NbCopie
                iMontantEnCours = _Somme_MontantA4Coul
            Case Usage.CouleurA3
                _NbCopieA3Coul += NbCopie
                iNbCopieEnCours = _NbCopieA3Coul
                _Somme_MontantA3Coul += _Prix_MontantA3Coul * NbCopie
                iMontantEnCours = _Somme_MontantA3Coul
        End Select

        ' Totals are taken again after the addition for the display quota check.
        iNbCopieEnCoursTotal = _NbCopieA4 + _NbCopieA3 + _NbCopieA4Coul + _NbCopieA3Coul
        iMontantEnCoursTotal = _Somme_MontantA4 + _Somme_MontantA3 + _Somme_MontantA4Coul + _Somme_MontantA3Coul

        ' Runs after the batch has been added, so FermerSession saves those copies even when the
        ' usage has no price entry.
        If htbTarifs Is Nothing OrElse Not htbTarifs.Contains(UsageCopie) Then
            lAnomalie = 33
            sMsg = rm.GetString(33)
            modFonctions.AfficherMessage(sMsg & " : " & _NomPrenom)
            Trans_Afficher(_PicUsed, sMsg, sNotAuthorized, frmTransPIC.Voyant.Rouge)
            Trans.Buzzer(_PicUsed.Adresse)
            If ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative = True Then
                SauveAnomalie()
            End If
            FermerSession(_PicUsed, False)
            Return False
        End If

        Dim sTmp As String = ""
        ' Shows the quota remainder when the check passes and returns text; otherwise shows
        ' balance minus all sums, for example 1000 minus 60 and 15 gives AmountToDecimal(925).
        If IsQuotaOk(UsageCopie, iNbCopieEnCours, iMontantEnCours, iNbCopieEnCoursTotal, iMontantEnCoursTotal, sTmp) AndAlso sTmp.Length > 0 Then
            sRestant = sTmp
        Else
            sRestant = Conversion.Convert.AmountToDecimal(_Solde - (_Somme_MontantA4 + _Somme_MontantA3 + _Somme_MontantA4Coul + _Somme_MontantA3Coul))
        End If


        ' The usage is shown by its enum member name, for example "5 NoirEtBlancA4".
        Trans_Afficher(_PicUsed, iNbCopieEnCours & " " & UsageCopie.ToString(), "Solde : " & sRestant, frmTransPIC.Voyant.Aucun)

        ' Remembered only after success, so a refused batch never lets the next one skip the
        ' opposition check.
        _UsageCopie_Precedent = UsageCopie
        _Borne_Precedent = _PicUsed.Borne
        Return True
    End Function

    ''' <summary>
    ''' All prices at zero means free use. With nothing counted yet, balance plus allowed negative
    ''' amount must cover one A4 price. Otherwise it must cover all sums: balance 10, negative
    ''' allowance 50 and sums of 45 give 60 &gt;= 45, so True.
    ''' </summary>
    Private Function IsSoldeSuffisant() As Boolean
        If _Prix_MontantA4 = 0 And _Prix_MontantA4Coul = 0 And _Prix_MontantA3 = 0 And _Prix_MontantA3Coul = 0 Then
            Return True
        End If
        If _Somme_MontantA4 = 0 And _Somme_MontantA3 = 0 And _Somme_MontantA4Coul = 0 And _Somme_MontantA3Coul = 0 Then
            Return (_Solde + _HoteProfil_Photocopie_MntNegatif >= _Prix_MontantA4)
        End If
        Return (_Solde + _HoteProfil_Photocopie_MntNegatif >= _Somme_MontantA4 + _Somme_MontantA3 + _Somme_MontantA4Coul + _Somme_MontantA3Coul)
    End Function

    ''' <summary>
    ''' The access bit must be set, and today must fall within the profile dates; Date.MinValue
    ''' means no bound on that side and both bounds include today. A start date of tomorrow gives
    ''' depDebut 0 and therefore False.
    ''' </summary>
    Private Function IsPhotocopAutorise() As Boolean
        If Not Conversion.Convert.IsBitTrue(_HoteProfil_Photocopie, HoteProfil.Photocopie_Acces) Then
            Return False
        End If

        Dim depDebut As Integer
        If _HoteProfil_Photocopie_Debut <> Date.MinValue AndAlso _HoteProfil_Photocopie_Debut > Date.Today Then
            depDebut = 0
        Else
            depDebut = 1
        End If
        Dim depFin As Integer
        If _HoteProfil_Photocopie_Fin <> Date.MinValue AndAlso _HoteProfil_Photocopie_Fin < Date.Today Then
            depFin = 0
        Else
            depFin = 1
        End If

        Return ((depDebut And depFin) <> 0)
    End Function

    ''' <summary>
    ''' Starts from the host's generic price, with -1 meaning none. HoteTarifPrix rows for this host
    ''' and application whose Prix_Borne mask has this reader's bit fill htbTarifs, first row
    ''' winning per usage, and supply a price when none was found yet. Returns True once any price
    ''' other than -1 is known.
    ''' </summary>
    Private Function IsTarifDefini() As Boolean
        Dim iPrixMontant As Integer = -1
        Data.GetTarif(_Hote_Id, Appli.Photocopie, Usage.Indifférent, _PicUsed.Borne, iPrixMontant)

        Dim sSQL As String = "SELECT * "
        sSQL &= "FROM HoteTarifPrix "
        sSQL &= "WHERE Hote_Id = " & _Hote_Id
        sSQL &= " AND Appli_Id = " & Appli.Photocopie

        Dim ds As New DataSet
        ' A query failure shows a message box and reports no tariff, leaving htbTarifs as it was.
        If Variables.BDD.ExecuteSelect(sSQL, "Liste", ds) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If ds.Tables(0).Rows.Count > 0 Then
            Dim dr As DataRow
            Dim iPrixBorne As Integer
            Dim iPrixUsage As Usage

            ' Rebuilt only when rows exist; with no rows htbTarifs keeps its previous value,
            ' Nothing on first use.
            htbTarifs = New Hashtable
            For Each dr In ds.Tables(0).Rows
                ' A null mask becomes 0, so that row matches no reader.
                iPrixBorne = Conversion.Convert.SiDbNull(dr.Item("Prix_Borne"), Conversion.Convert.RetourDbNull.RetourneZero)
                If Conversion.Convert.IsBitTrue(iPrixBorne, _PicUsed.Borne) = True Then

                    iPrixUsage = dr.Item("Prix_Usage")
                    If htbTarifs.ContainsKey(iPrixUsage) = False Then
                        htbTarifs.Add(iPrixUsage, dr.Item("Prix_Montant"))
                    End If

                    If iPrixMontant = -1 Then
                        ' A null amount becomes -1, so that row does not make the tariff count as
                        ' defined.
                        iPrixMontant = Conversion.Convert.SiDbNull(dr.Item("Prix_Montant"), Conversion.Convert.RetourDbNull.RetourneMoinsUn)
                    End If
                End If
            Next
        End If

        Return (iPrixMontant <> -1)
    End Function

    ''' <summary>
    ''' Sauvegarde d'un passage photocopie.
    ''' </summary>
    ''' <returns>TRUE si sauvegardé, FALSE sinon.</returns>
    Private Function SauvePassage() As Boolean
        ' Opens the local database and begins a transaction; every local write below happens
        ' inside it until the COMMIT at the end. Any failure shows the error and returns False.
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Not BDD.ExecuteCommand("BEGIN", False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Dim sNumSerie As String

        ' One serial number is shared by every row written in this save.
        sNumSerie = Utils.GetNumSerie.ToString

        ' Only the encoded code is written to the rows, and the field keeps the encoded value
        ' afterwards.
        lAnomalie = Conversion.Convert.EncodeToBit(lAnomalie)

        ' Without synchronisation, one local row is written per usage with copies, with the final
        ' flag False.
        If Synchroniser = False Then
            If _NbCopieA4 > 0 Then
                Photocop.SavePassage(_Hote_Id, Acte.PC_Photocopie, Usage.NoirEtBlancA4, _Somme_MontantA4, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA4, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", False, sNumSerie)
            End If
            If _NbCopieA3 > 0 Then
                Photocop.SavePassage(_Hote_Id, Acte.PC_Photocopie, Usage.NoirEtBlancA3, _Somme_MontantA3, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA3, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", False, sNumSerie)
            End If
            If _NbCopieA4Coul > 0 Then
                Photocop.SavePassage(_Hote_Id, Acte.PC_Photocopie, Usage.CouleurA4, _Somme_MontantA4Coul, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA4Coul, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", False, sNumSerie)
            End If
            If _NbCopieA3Coul > 0 Then
                Photocop.SavePassage(_Hote_Id, Acte.PC_Photocopie, Usage.CouleurA3, _Somme_MontantA3Coul, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA3Coul, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", False, sNumSerie)
            End If
        Else
            ' For each usage, the row goes to the server first; when that save succeeds the server
            ' is committed and closed, then the local row is written with flag False, otherwise
            ' the local row gets flag True.
            If Variables.BDDServeur.IsConnectable Then
                If Not Variables.BDDServeur.Open() Then
                    MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                If Not Variables.BDDServeur.ExecuteCommand("BEGIN", False) Then
                    MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                If _NbCopieA4 > 0 Then
                    If Photocop.SavePassage(Variables.BDDServeur, False, _Hote_Id, Acte.PC_Photocopie, Usage.NoirEtBlancA4, _Somme_MontantA4, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA4, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", False, sNumSerie) Then
                        If Not Variables.BDDServeur.ExecuteCommand("COMMIT", False) Then
                            MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        If Not Variables.BDDServeur.Close Then
                            MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        Photocop.SavePassage(_Hote_Id, Acte.PC_Photocopie, Usage.NoirEtBlancA4, _Somme_MontantA4, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA4, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", False, sNumSerie)
                    Else
                        Photocop.SavePassage(_Hote_Id, Acte.PC_Photocopie, Usage.NoirEtBlancA4, _Somme_MontantA4, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA4, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", True, sNumSerie)
                    End If
                End If

                If _NbCopieA3 > 0 Then
                    If Photocop.SavePassage(Variables.BDDServeur, False, _Hote_Id, Acte.PC_Photocopie, Usage.NoirEtBlancA3, _Somme_MontantA3, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA3, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", False, sNumSerie) Then
                        If Not Variables.BDDServeur.ExecuteCommand("COMMIT", False) Then
                            MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        If Not Variables.BDDServeur.Close Then
                            MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        Photocop.SavePassage(_Hote_Id, Acte.PC_Photocopie, Usage.NoirEtBlancA3, _Somme_MontantA3, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA3, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", False, sNumSerie)
                    Else
                        Photocop.SavePassage(_Hote_Id, Acte.PC_Photocopie, Usage.NoirEtBlancA3, _Somme_MontantA3, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA3, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", True, sNumSerie)
                    End If
                End If

                If _NbCopieA4Coul > 0 Then
                    If Photocop.SavePassage(Variables.BDDServeur, False, _Hote_Id, Acte.PC_Photocopie, Usage.CouleurA4, _Somme_MontantA4Coul, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA4Coul, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", False, sNumSerie) Then
                        If Not Variables.BDDServeur.ExecuteCommand("COMMIT", False) Then
                            MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        If Not Variables.BDDServeur.Close Then
                            MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        Photocop.SavePassage(_Hote_Id, Acte.PC_Photocopie, Usage.CouleurA4, _Somme_MontantA4Coul, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA4Coul, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", False, sNumSerie)
                    Else
                        Photocop.SavePassage(_Hote_Id, Acte.PC_Photocopie, Usage.CouleurA4, _Somme_MontantA4Coul, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA4Coul, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", True, sNumSerie)
                    End If
                End If

                If _NbCopieA3Coul > 0 Then
                    If Photocop.SavePassage(Variables.BDDServeur, False, _Hote_Id, Acte.PC_Photocopie, Usage.CouleurA3, _Somme_MontantA3Coul, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA3Coul, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", False, sNumSerie) Then
                        If Not Variables.BDDServeur.ExecuteCommand("COMMIT", False) Then
                            MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        If Not Variables.BDDServeur.Close Then
                            MessageBox.Show(Variables.BDDServeur.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        Photocop.SavePassage(_Hote_Id, Acte.PC_Photocopie, Usage.CouleurA3, _Somme_MontantA3Coul, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA3Coul, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", False, sNumSerie)
                    Else
                        Photocop.SavePassage(_Hote_Id, Acte.PC_Photocopie, Usage.CouleurA3, _Somme_MontantA3Coul, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA3Coul, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", True, sNumSerie)
                    End If
                End If
            Else
                ' With no reachable server, every local row gets flag True.
                If _NbCopieA4 > 0 Then
                    Photocop.SavePassage(_Hote_Id, Acte.PC_Photocopie, Usage.NoirEtBlancA4, _Somme_MontantA4, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA4, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", True, sNumSerie)
                End If
                If _NbCopieA3 > 0 Then
                    Photocop.SavePassage(_Hote_Id, Acte.PC_Photocopie, Usage.NoirEtBlancA3, _Somme_MontantA3, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA3, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", True, sNumSerie)
                End If
                If _NbCopieA4Coul > 0 Then
                    Photocop.SavePassage(_Hote_Id, Acte.PC_Photocopie, Usage.CouleurA4, _Somme_MontantA4Coul, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA4Coul, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", True, sNumSerie)
                End If
                If _NbCopieA3Coul > 0 Then
                    Photocop.SavePassage(_Hote_Id, Acte.PC_Photocopie, Usage.CouleurA3, _Somme_MontantA3Coul, _Date_Passage, _Hote_Mode, _Regime_Id, _NbCopieA3Coul, _PicUsed.Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, lAnomalie, "", True, sNumSerie)
                End If
            End If
        End If

        ' Only a replacement card number of 65525 or more is marked as used for today; a marking
        ' failure returns False before the local COMMIT.
        If _CarteRemplace_Carte.Length > 0 AndAlso CInt(_CarteRemplace_Carte) >= 65525 Then
            If Not Data.MarquerCarteRemplaceCommeUtilisee(Appli.Photocopie, _Hote_Id, CInt(_CarteRemplace_Carte), Date.Today) Then
                Return False
            End If
        End If


        'Si on a bien une transaction ouverte on la ferme.
        If Variables.BDD.IsOpen Then
            ' Commits and closes the local transaction opened at the top; a failure in either step
            ' returns False.
            If Not Variables.BDD.ExecuteCommand("COMMIT", False) Then
                System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If Not Variables.BDD.Close Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        Return (True)
    End Function

    ''' <summary>
    ''' Enregistrement d'une anomalie de passage photocopie.
    ''' </summary>
    ''' <returns>TRUE si enregistre, FALSE sinon.</returns>
    Private Function SauveAnomalie() As Boolean
        ' Writes the encoded code as a black A4 anomaly without changing lAnomalie. With
        ' synchronisation it tries the server first, then writes locally with flag False when the
        ' server accepts and True when it refuses or cannot be reached. Returns True whatever the
        ' save calls return.
        Dim lAnomalie2 As Long = Conversion.Convert.EncodeToBit(lAnomalie)
        Dim lNumSerie As Long = Utils.GetNumSerie()

        If Synchroniser = False Then
            Photocop.SaveAnomalie(_Hote_Id, Acte.PC_Photocopie, Usage.NoirEtBlancA4, _Date_Passage, _Hote_Mode, _Regime_Id, lAnomalie2, False, lNumSerie)
        Else
            If Variables.BDDServeur.IsConnectable Then
                If Photocop.SaveAnomalie(Variables.BDDServeur, False, _Hote_Id, Acte.PC_Photocopie, Usage.NoirEtBlancA4, _Date_Passage, _Hote_Mode, _Regime_Id, lAnomalie2, False, lNumSerie) Then
                    Photocop.SaveAnomalie(_Hote_Id, Acte.PC_Photocopie, Usage.NoirEtBlancA4, _Date_Passage, _Hote_Mode, _Regime_Id, lAnomalie2, False, lNumSerie)
                Else
                    Photocop.SaveAnomalie(_Hote_Id, Acte.PC_Photocopie, Usage.NoirEtBlancA4, _Date_Passage, _Hote_Mode, _Regime_Id, lAnomalie2, True, lNumSerie)
                End If
            Else
                Photocop.SaveAnomalie(_Hote_Id, Acte.PC_Photocopie, Usage.NoirEtBlancA4, _Date_Passage, _Hote_Mode, _Regime_Id, lAnomalie2, True, lNumSerie)
            End If
        End If

        Return True
    End Function


    ''' <summary>
    ''' Fixes the host, date, application, reader and the False flag so callers pass only the usage,
    ''' the consumption figures and the buffer for the remaining text.
    ''' </summary>
    Private Function IsQuotaOk(ByVal UsageCopie As Usage, ByVal QuantiteConsomme As Integer, ByVal MontantConsomme As Integer, ByVal QuantiteConsommeTotal As Integer, ByVal MontantConsommeTotal As Integer, ByRef sRestant As String) As Boolean
        Return Journal.IsQuotaOK(_Hote_Id, _Date_Passage, Appli.Photocopie, UsageCopie, _PicUsed.Borne, QuantiteConsomme, MontantConsomme, False, QuantiteConsommeTotal, MontantConsommeTotal, sRestant)
    End Function
End Class
