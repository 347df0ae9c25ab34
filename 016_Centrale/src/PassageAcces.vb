' Decides whether a card read at an access reader lets its holder through, and records the
' outcome. The constructor calls the base Passage constructor, finds the reader row for the PIC
' address, then loads the reader's tariff, the two access accounts and the account balance.
' Traiter then runs its checks in a fixed order and stops at the first refusal. Refusals go
' through TraiterNotLaisserPasser and AfficherMessage, and numbered anomalies may be stored by
' SauveAnomalie. An accepted card is stored by SauvePassage before any relay opens, and a ticket
' is printed last.
Imports Centrale.modMain
Imports VELRELIA.Config
Imports VELRELIA.DriverPIC
Imports VELRELIA.Global
Imports VELRELIA.Message

Public Class PassageAcces
    Inherits Passage

    ''' <summary>
    ''' Anomaly code, used as the key into the Anomalie resources and written by SauvePassage and
    ''' SauveAnomalie. It is set only on refusal paths that exit, so the accepted path of a new
    ''' instance stores 0.
    ''' </summary>
    Dim lAnomalie As Long
    'Table Lecteur
    Dim _Lecteur_Id As Integer
    Dim _Lecteur_Actif As Boolean
    Dim _Lecteur_Libre As Boolean
    ''' <summary>
    ''' Only values 1 and 2 trigger the maximum-presence check in Traiter.
    ''' </summary>
    Dim _Lecteur_Type As Integer
    'Table Tarif
    Dim _Tarif_Num_Tarif As Integer
    Dim _Tarif_Lib As String = ""
    ''' <summary>
    ''' Price compared with _Solde in IsSoldeSuffisant, and stored with the passage.
    ''' </summary>
    Dim _Prix_Montant As Integer

    ''' <summary>
    ''' Account ids come from GetCompteAcces. _Compte_Id4 is also the account whose balance fills
    ''' _Solde.
    ''' </summary>
    Dim _Compte_Id4 As Integer
    Dim _Compte_Id7 As Integer
    ''' <summary>
    ''' Balance read once in the constructor, so IsSoldeSuffisant compares the price with this
    ''' snapshot and not with a value read again at passage time.
    ''' </summary>
    Dim _Solde As Integer

    ''' <summary>
    ''' Builds the passage for one card read on one PIC board. The base constructor receives the
    ''' card, the establishment, -1 and the replacement-ticket flag; the reader and its pricing are
    ''' loaded after that.
    ''' </summary>
    Sub New(ByVal CarteS As String, ByVal Etabs As String, ByVal PIC As VELRELIA.DriverPIC.CartePIC, ByVal bTicketRemplaceImprime As Boolean)
        MyBase.New(CarteS, Etabs, -1, PIC, bTicketRemplaceImprime)
        _Appli = 6  'VELRELIA.Global.Appli.Accès

        'Sélectionner la première adresse pic associée => Erreur si pas de lecteur
        SelectLecteur()
        ' When no reader matched, the tariff, accounts and balance keep their defaults, and
        ' Traiter stops at its first check.
        If _Lecteur_Id <> -1 Then
            ' GetTarif needs _Lecteur_Id, so it must run after SelectLecteur.
            Acces.GetTarif(_Hote_Id, _Lecteur_Id, _Tarif_Num_Tarif, _Tarif_Lib, _Prix_Montant)
            Acces.GetCompteAcces(_Hote_TypeHote, _Etab_Id, _Compte_Id4, _Compte_Id7)
            'Si 4 et 7 de la banque = 0,0 ==> solde negatif possible
            _Solde = Journal.GetSoldeCompte(_Compte_Id4, _Hote_Id)
        End If
    End Sub

    ''' <summary>
    ''' Runs the checks from reader configuration to the holder's rights. Each refusal shows a
    ''' message, signals the refusal on the PIC and exits, so later checks and the save never run.
    ''' For example, an inactive reader stops at the second check, and no anomaly code is stored.
    ''' </summary>
    Overrides Sub Traiter()
        ' Anomaly texts are keyed by the code as text, so lAnomalie 7 reads the resource named
        ' "7".
        Dim rmAnomalie As New System.Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Dim sAnomalie As String
        Dim sMsg_Acces_Permis As String = rmMsg.GetString("acces_permis")
        Dim sMsg_Acces_Refuse As String = rmMsg.GetString("acces_refuse")

        ' A missing reader is only reported on screen; unlike the other refusals, it does not call
        ' TraiterNotLaisserPasser.
        If _Lecteur_Id = -1 Then
            AfficherMessage(_PicUsed.LibelleAdresse & "Mauvaise configuration des adresses PIC dans LorbeVo !")
            Exit Sub
        End If

        'Contrôle que le lecteur est actif
        If Not _Lecteur_Actif Then
            AfficherMessage(_PicUsed.LibelleAdresse & "Lecteur inactif")
            TraiterNotLaisserPasser(_PicUsed, _Hote_Id, "Lecteur inactif", "adr : " & CStr(_PicUsed.Adresse), True, -1)
            Exit Sub
        End If

        'Contrôle que le lecteur n'est pas libre
        If _Lecteur_Libre Then
            ' A free reader shows the green light and exits before any holder check. It saves no
            ' passage and calls no LaisserPasser.
            AfficherMessage(_PicUsed.LibelleAdresse & "Passage libre")
            Trans_Afficher(_PicUsed, "Passage Libre", sMsg_Acces_Permis, VELRELIA.DriverPIC.frmTransPIC.Voyant.Vert)
            Exit Sub
        End If

        ' A holder id of 0 is handled as an unknown card. The card number is appended only when
        ' the read string is not empty: _CarteS "1234" adds "-1234" on the PIC and " (1234)" on
        ' screen.
        If _Hote_Id = 0 Then
            sAnomalie = rmMsg.GetString("carte_inconnue")
            TraiterNotLaisserPasser(_PicUsed, _Hote_Id, sAnomalie & IIf(_CarteS.Length > 0, "-" & _CarteS, ""), _Hote_Carte & "   " & _Hote_Carte2, True, -1)
            AfficherMessage(_PicUsed.LibelleAdresse & sAnomalie & IIf(_CarteS.Length > 0, " (" & _CarteS & ")", "") & ", " & sMsg_Acces_Refuse)
            Exit Sub
        End If

        Dim sInfos As String = _Hote_EleNom & " " & _Hote_ElePre

        ' Each numbered refusal from here follows the same pattern. It puts the code in lAnomalie,
        ' reads its text from the Anomalie resource, shows a message with the holder name and
        ' refuses on the PIC. SauveAnomalie runs only when the establishment configuration has
        ' EtabConfig_Save_Tentative set.
        If Not IsFicheValide() Then
            lAnomalie = 1
            sAnomalie = rmAnomalie.GetString(CStr(lAnomalie))
            AfficherMessage(_PicUsed.LibelleAdresse & sAnomalie & ", " & sInfos)
            TraiterNotLaisserPasser(_PicUsed, _Hote_Id, sAnomalie, sMsg_Acces_Refuse, False, -1)
            If VELRELIA.Global.Variables.ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then
                SauveAnomalie()
            End If
            Exit Sub
        End If

        If Not IsCarteValide() Then
            lAnomalie = 2
            sAnomalie = rmAnomalie.GetString(CStr(lAnomalie))
            AfficherMessage(_PicUsed.LibelleAdresse & sAnomalie & ", " & sInfos)
            TraiterNotLaisserPasser(_PicUsed, _Hote_Id, sAnomalie, sMsg_Acces_Refuse, False, -1)
            If VELRELIA.Global.Variables.ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then
                SauveAnomalie()
            End If
            Exit Sub
        End If

        'Contrôle si l'individu a accès à ce borne
        If Not Acces.IsLecteurAutorise(_Hote_Id, _Date_Passage, _Lecteur_Id) Then
            lAnomalie = 7
            sAnomalie = rmAnomalie.GetString(CStr(lAnomalie))
            AfficherMessage(_PicUsed.LibelleAdresse & sAnomalie & ", " & sInfos)
            TraiterNotLaisserPasser(_PicUsed, _Hote_Id, sAnomalie, sMsg_Acces_Refuse, False, -1)
            If VELRELIA.Global.Variables.ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then
                SauveAnomalie()
            End If
            Exit Sub
        End If

        ' When IsCartePasse is True for the profile, the opposition, presence, time range, quota,
        ' balance and pass-back checks are all skipped. Only the maximum-presence check remains.
        If Not Acces.IsCartePasse(_HoteProfil_Acces) Then

            'Controle si Opposition
            If Data.IsInOpposition(_Hote_Id, Now, Appli.Accès, Usage.Accès, _Lecteur_Id) Then
                lAnomalie = 4
                sAnomalie = rmAnomalie.GetString(CStr(lAnomalie))
                AfficherMessage(_PicUsed.LibelleAdresse & sAnomalie & ", " & sInfos)
                TraiterNotLaisserPasser(_PicUsed, _Hote_Id, sAnomalie, sMsg_Acces_Refuse, False, -1)
                If VELRELIA.Global.Variables.ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then
                    SauveAnomalie()
                End If
                Exit Sub
            End If

            'Controle si Présent
            If Not Data.IsPresent(_Hote_Id, _Hote_Date_Sortie, _Etab_Id, _Date_Passage, (VELRELIA.Conversion.Convert.IsBitTrue(_HoteProfil_Acces, 2) = False), (VELRELIA.Conversion.Convert.IsBitTrue(_HoteProfil_Acces, 3) = False), True) Then
                lAnomalie = 5
                sAnomalie = rmAnomalie.GetString(CStr(lAnomalie))
                AfficherMessage(_PicUsed.LibelleAdresse & sAnomalie & ", " & sInfos)
                TraiterNotLaisserPasser(_PicUsed, _Hote_Id, sAnomalie, sMsg_Acces_Refuse, False, -1)
                If VELRELIA.Global.Variables.ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then
                    SauveAnomalie()
                End If
                Exit Sub
            End If

            If Not Acces.IsInPlageHoraire(_Hote_Id, _Date_Passage, _Lecteur_Id) Then
                lAnomalie = 8
                sAnomalie = rmAnomalie.GetString(CStr(lAnomalie))
                AfficherMessage(_PicUsed.LibelleAdresse & sAnomalie & ", " & sInfos)
                TraiterNotLaisserPasser(_PicUsed, _Hote_Id, sAnomalie, sMsg_Acces_Refuse, False, -1)
                If VELRELIA.Global.Variables.ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then
                    SauveAnomalie()
                End If
                Exit Sub
            End If

            ' The quota is checked for the access application and usage on this reader.
            If Not Journal.IsQuotaOK(_Hote_Id, _Date_Passage, Appli.Accès, Usage.Accès, _Lecteur_Id) Then
                lAnomalie = 10
                sAnomalie = rmAnomalie.GetString(CStr(lAnomalie))
                AfficherMessage(_PicUsed.LibelleAdresse & sAnomalie & ", " & sInfos)
                TraiterNotLaisserPasser(_PicUsed, _Hote_Id, sAnomalie, sMsg_Acces_Refuse, False, -1)
                If VELRELIA.Global.Variables.ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then
                    SauveAnomalie()
                End If
                Exit Sub
            End If

            If CBool(VELRELIA.Global.Variables.ListParametre("UseAccesPeage").Parametre_Valeur) Then
                ' Example: a balance of 300 against a price of 300 passes, because
                ' IsSoldeSuffisant uses >=; a balance of 299 gives anomaly 12.
                If _Tarif_Num_Tarif <> -1 AndAlso Not IsSoldeSuffisant() Then ' solde insuffisant
                    lAnomalie = 12
                    sAnomalie = rmAnomalie.GetString(CStr(lAnomalie))
                    AfficherMessage(_PicUsed.LibelleAdresse & sAnomalie & ", " & sInfos)
                    TraiterNotLaisserPasser(_PicUsed, _Hote_Id, sAnomalie, sMsg_Acces_Refuse, False, -1)
                    If VELRELIA.Global.Variables.ListEtabConfig(_Etab_Id).EtabConfig_Save_Tentative Then
                        SauveAnomalie()
                    End If
                    Exit Sub
                End If
            End If

            ' A pass-back delay of 0 turns this check off. This refusal sets no lAnomalie and
            ' calls no SauveAnomalie, and its screen message shows the delay in minutes.
            If CInt(VELRELIA.Global.Variables.ConfigEVROTEC.Value("iACCPassBack", 0)) > 0 Then
                If IsInPassBack() Then
                    sAnomalie = "PassBack"
                    AfficherMessage(_PicUsed.LibelleAdresse & "PassBack " & CStr(VELRELIA.Global.Variables.ConfigEVROTEC.Value("iACCPassBack", 0)) & "min - " & sInfos, System.Drawing.Color.BurlyWood)
                    TraiterNotLaisserPasser(_PicUsed, _Hote_Id, sAnomalie, sMsg_Acces_Refuse, False, -1)
                    Exit Sub
                End If
            End If

        End If

        ' The maximum-presence control applies only to readers of type 1 or 2, whatever the card
        ' profile.
        If (_Lecteur_Type = 2) OrElse (_Lecteur_Type = 1) Then
            'Contrôle du nombre de passage des individus sur une borne d'accès
            Dim iRCActionToDo As VELRELIA.Global.ActionPresentMax
            Dim iRC As Integer
            Dim bIsMax As Boolean
            ' bIsMax tells whether the limit is reached. iRCActionToDo and iRC are read after the
            ' call to choose the action and the relay to drive.
            bIsMax = Acces.IsPresentMaxAtteint(_Lecteur_Id, iRCActionToDo, iRC)
            Select Case iRCActionToDo
                Case ActionPresentMax.OuvrirBarriere
                    ' For a reader that is not free by its address, relay iRC is set to Travail
                    ' when the limit is reached and back to Repos otherwise, so it follows the
                    ' result of each passage.
                    If Not VELRELIA.Global.Acces.IsLecteurLibre(_PicUsed.Adresse) Then
                        If bIsMax Then
                            Trans.RelaisRC3(iRC, frmTransPIC.CommandeRelais.Travail)
                        Else
                            Trans.RelaisRC3(iRC, frmTransPIC.CommandeRelais.Repos)
                        End If
                    End If
                Case ActionPresentMax.NePasLaisserPasser
                    ' This is only a notification. The refusal itself comes from the bIsMax test
                    ' below, which runs for every action value.
                    If bIsMax Then
                        Dim PopupTray As PopupTray
                        Dim sName As String
                        PopupTray = New PopupTray
                        sName = Acces.GetRegroupementName(_Lecteur_Id)
                        PopupTray.Show("Regroupement : " & sName, "la limite maximum est atteinte pour " & sName)
                    End If
            End Select

            If bIsMax Then
                sAnomalie = rmMsg.GetString("present_max")
                TraiterNotLaisserPasser(_PicUsed, _Hote_Id, sAnomalie, _Hote_Carte & "   " & _Hote_Carte2, True, -1)
                AfficherMessage(_PicUsed.LibelleAdresse & sAnomalie & ", " & sMsg_Acces_Refuse)
                Exit Sub
            End If
        End If

        'Sauvegarde du passage
        If Not SauvePassage() Then
            AfficherMessage("Sauvegarde accès : Erreur data, OPERATION ECHOUEE")
            TraiterNotLaisserPasser(_PicUsed, _Hote_Id, "Erreur data", "OPERATION ECHOUEE", True, -1)
            Exit Sub
        End If

        '------------REALISATION DE L'OPERATION
        Trans.LaisserPasser(_PicUsed.Adresse)
        ' The two associated readers are opened along with the main address.
        Trans.LaisserPasser(_PicUsed.LecteurAssocie2)
        Trans.LaisserPasser(_PicUsed.LecteurAssocie3)
        AfficherMessage(_PicUsed.LibelleAdresse & sMsg_Acces_Permis & " - " & sInfos)
        Trans_Afficher(_PicUsed, sInfos, sMsg_Acces_Permis, VELRELIA.DriverPIC.frmTransPIC.Voyant.Vert)
        Trans.Bluetooth(_PicUsed, _Hote_Id, sMsg_Acces_Permis, VELRELIA.DriverPIC.frmTransPIC.Voyant.Vert)

        ' Printing comes last, after the passage is saved and the barrier opened.
        ImprimerTicket()

    End Sub

    '
    ' Sélectionner le Lecteur associé à l'adresse PIC envoyée 
    '
    Private Sub SelectLecteur()
        ' The numeric address is converted with CStr and placed in the query text. Only the first
        ' returned row is used if several readers share the address.
        Dim sSql As String
        Dim dsData As DataSet

        sSql = "SELECT * "
        sSql = sSql & "FROM ACC_Lecteur "
        sSql = sSql & "WHERE Lecteur_Adr_Pic = " & CStr(_PicUsed.Adresse) & " "

        dsData = New DataSet

        'Sélection les données
        If Not Variables.BDD.ExecuteSelect(sSql, "Liste", dsData) Then
            ' On a query error, the fields keep their earlier values and the error is shown in
            ' red.
            AfficherMessage(Variables.BDD.ErrorMessage, System.Drawing.Color.Red)
            Exit Sub
        End If

        'Rempli les objets
        If dsData.Tables(0).Rows.Count > 0 Then
            ' A DBNull id or type becomes Nothing, which CInt turns into 0. DBNull flags become
            ' False, so a reader with a null Lecteur_Actif is treated as inactive.
            _Lecteur_Id = CInt(IIf(IsDBNull(dsData.Tables(0).Rows(0).Item("Lecteur_Id")), Nothing, dsData.Tables(0).Rows(0).Item("Lecteur_Id")))
            _Lecteur_Actif = CBool(IIf(IsDBNull(dsData.Tables(0).Rows(0).Item("Lecteur_Actif")), False, dsData.Tables(0).Rows(0).Item("Lecteur_Actif")))
            _Lecteur_Libre = CBool(IIf(IsDBNull(dsData.Tables(0).Rows(0).Item("Lecteur_Libre")), False, dsData.Tables(0).Rows(0).Item("Lecteur_Libre")))
            _Lecteur_Type = CInt(IIf(IsDBNull(dsData.Tables(0).Rows(0).Item("Lecteur_Type")), Nothing, dsData.Tables(0).Rows(0).Item("Lecteur_Type")))
        Else
            _Lecteur_Id = -1
        End If

    End Sub
    ''' <summary>
    ''' Counts this holder's passages on this reader over the last iPassBackTime minutes. Example:
    ''' with 5, a passage at 10:02 and a new read at 10:05 give a count of 1 and a refusal. At 10:08
    ''' the window starts at 10:03, and the card passes.
    ''' </summary>
    Private Function IsInPassBack() As Boolean
        Dim iPassBackTime As Integer
        iPassBackTime = VELRELIA.Global.Variables.ConfigEVROTEC.Value("iACCPassBack", 0)
        If iPassBackTime = 0 Then
            IsInPassBack = False
        Else
            Dim iNbPassage As Integer
            iNbPassage = Acces.GetNbPassages(_Hote_Id, Now.AddMinutes(-iPassBackTime), Now, _Lecteur_Id)
            IsInPassBack = iNbPassage > 0
        End If

    End Function
    '
    ' Controle si le solde du compte est suffisant
    '
    Private Function IsSoldeSuffisant() As Boolean

        ' Equality is accepted, so a balance of 500 covers a price of 500. Both values come from
        ' the constructor.
        IsSoldeSuffisant = (_Solde >= _Prix_Montant)
    End Function
    '
    ' Sauvegarde du passage d'accès dans les BDD
    '
    Private Function SauvePassage() As Boolean
        Dim sNumSerie As String

        ' Opens the local database and starts a transaction. It is committed at the end, after the
        ' passage and any replacement card mark are written.
        If Not Variables.BDD.Open Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage _
                            , System.Windows.Forms.Application.ProductName _
                            , System.Windows.Forms.MessageBoxButtons.OK _
                            , System.Windows.Forms.MessageBoxIcon.Stop)
            Return False
        End If
        If Not Variables.BDD.ExecuteCommand("BEGIN", False) Then
            System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage _
                            , System.Windows.Forms.Application.ProductName _
                            , System.Windows.Forms.MessageBoxButtons.OK _
                            , System.Windows.Forms.MessageBoxIcon.Stop)
            Return False
        End If
        ' The same serial number goes to every SavePassage call for this passage, on the server
        ' and locally.
        sNumSerie = Utils.GetNumSerie().ToString

        ' Without synchronisation, the passage is written only to the local database, with the
        ' last flag False.
        If Not (Synchroniser) Then
            VELRELIA.Global.Acces.SavePassage(_Hote_Id, Acte.Acces, Usage.Accès, _Prix_Montant _
                        , _Date_Passage, _Hote_Mode, _Regime_Id, _Lecteur_Id, False, _Compte_Id4, _Compte_Id7, _Solde, CStr(_Tarif_Num_Tarif) _
                        , _Tarif_Lib, lAnomalie, "", False, sNumSerie)
        Else
            ' The server copy is written and committed in its own transaction first, then the
            ' local copy is written with the flag False. If the server write returns False, the
            ' local copy gets True, the same value as in the offline branch.
            If Variables.BDDServeur.IsConnectable Then
                'Connectable ==> sauvegarde sur la BDD Serveur : ecriture des tables de synchro
                'Sauvegarde du passage dans la BDD serveur
                If Not Variables.BDDServeur.Open Then
                    System.Windows.Forms.MessageBox.Show(Variables.BDDServeur.ErrorMessage _
                                    , System.Windows.Forms.Application.ProductName _
                                    , System.Windows.Forms.MessageBoxButtons.OK _
                                    , System.Windows.Forms.MessageBoxIcon.Stop)
                    Return False
                End If
                If Not Variables.BDDServeur.ExecuteCommand("BEGIN", False) Then
                    System.Windows.Forms.MessageBox.Show(Variables.BDDServeur.ErrorMessage _
                                    , System.Windows.Forms.Application.ProductName _
                                    , System.Windows.Forms.MessageBoxButtons.OK _
                                    , System.Windows.Forms.MessageBoxIcon.Stop)
                    Return False
                End If
                If VELRELIA.Global.Acces.SavePassage(Variables.BDDServeur, False, _Hote_Id, Acte.Acces, Usage.Accès, _Prix_Montant _
                                    , _Date_Passage, _Hote_Mode, _Regime_Id, _Lecteur_Id, False, _Compte_Id4, _Compte_Id7, _Solde, CStr(_Tarif_Num_Tarif) _
                                    , _Tarif_Lib, lAnomalie, "", False, sNumSerie) Then
                    If Not Variables.BDDServeur.ExecuteCommand("COMMIT", False) Then
                        System.Windows.Forms.MessageBox.Show(Variables.BDDServeur.ErrorMessage _
                                        , System.Windows.Forms.Application.ProductName _
                                        , System.Windows.Forms.MessageBoxButtons.OK _
                                        , System.Windows.Forms.MessageBoxIcon.Stop)
                        Return False
                    End If
                    If Not Variables.BDDServeur.Close Then
                        System.Windows.Forms.MessageBox.Show(Variables.BDDServeur.ErrorMessage _
                                        , System.Windows.Forms.Application.ProductName _
                                        , System.Windows.Forms.MessageBoxButtons.OK _
                                        , System.Windows.Forms.MessageBoxIcon.Stop)
                        Return False
                    End If
                    VELRELIA.Global.Acces.SavePassage(_Hote_Id, Acte.Acces, Usage.Accès, _Prix_Montant _
                                        , _Date_Passage, _Hote_Mode, _Regime_Id, _Lecteur_Id, False, _Compte_Id4, _Compte_Id7, _Solde, CStr(_Tarif_Num_Tarif) _
                                        , _Tarif_Lib, lAnomalie, "", False, sNumSerie)
                Else
                    VELRELIA.Global.Acces.SavePassage(_Hote_Id, Acte.Acces, Usage.Accès, _Prix_Montant _
                                        , _Date_Passage, _Hote_Mode, _Regime_Id, _Lecteur_Id, False, _Compte_Id4, _Compte_Id7, _Solde, CStr(_Tarif_Num_Tarif) _
                                        , _Tarif_Lib, lAnomalie, "", True, sNumSerie)
                End If
            Else
                'Traitement Hors Ligne de l'accès
                VELRELIA.Global.Acces.SavePassage(_Hote_Id, Acte.Acces, Usage.Accès, _Prix_Montant _
                                    , _Date_Passage, _Hote_Mode, _Regime_Id, _Lecteur_Id, False, _Compte_Id4, _Compte_Id7, _Solde, CStr(_Tarif_Num_Tarif) _
                                    , _Tarif_Lib, lAnomalie, "", True, sNumSerie)
            End If
        End If

        'Dans le cas d'un remplacement, ce dernier est marqué comme étant utilisé
        If _CarteRemplace_Carte.Length > 0 Then
            ' Only replacement card numbers of 65525 or more are marked as used. A failed mark
            ' returns False before the local COMMIT.
            If CInt(_CarteRemplace_Carte) >= 65525 AndAlso Not Data.MarquerCarteRemplaceCommeUtilisee(Appli.Accès, _Hote_Id, CInt(_CarteRemplace_Carte), Today) Then
                Return False
            End If
        End If

        ' The local commit and close happen only while the connection is still open.
        If Variables.BDD.IsOpen Then
            If Not Variables.BDD.ExecuteCommand("COMMIT", False) Then
                System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage _
                                , System.Windows.Forms.Application.ProductName _
                                , System.Windows.Forms.MessageBoxButtons.OK _
                                , System.Windows.Forms.MessageBoxIcon.Stop)
                Return False
            End If
            If Not Variables.BDD.Close Then
                System.Windows.Forms.MessageBox.Show(Variables.BDD.ErrorMessage _
                                , System.Windows.Forms.Application.ProductName _
                                , System.Windows.Forms.MessageBoxButtons.OK _
                                , System.Windows.Forms.MessageBoxIcon.Stop)
                Return False
            End If
        End If

        Return True
    End Function

    '
    ' Sauvegarde de l'anomalie d'accès dans les BDD
    '
    Private Function SauveAnomalie() As Boolean

        ' Follows the same routing as SauvePassage, without transactions. It writes locally only
        ' when not synchronised, and to the server then locally when the server is reachable. It
        ' writes locally with True when the server cannot be reached or the server save fails. The
        ' result is always True, and Traiter ignores it.
        Dim lNumSerie As Long
        lNumSerie = Utils.GetNumSerie()
        If Not (Synchroniser) Then
            Acces.SaveAnomalie(_Hote_Id, _Lecteur_Id, lAnomalie, False, CStr(lNumSerie))
        Else
            If Variables.BDDServeur.IsConnectable Then
                If Acces.SaveAnomalie(Variables.BDDServeur, False, _Hote_Id, _Lecteur_Id, lAnomalie, False, CStr(lNumSerie)) Then
                    Acces.SaveAnomalie(_Hote_Id, _Lecteur_Id, lAnomalie, False, CStr(lNumSerie))
                Else
                    Acces.SaveAnomalie(_Hote_Id, _Lecteur_Id, lAnomalie, True, CStr(lNumSerie))
                End If
            Else
                'Traitement Hors Ligne de l'accès
                Acces.SaveAnomalie(_Hote_Id, _Lecteur_Id, lAnomalie, True, CStr(lNumSerie))
            End If
        End If

        Return True
    End Function
    '
    ' Impression du ticket d'accès 
    '
    Private Sub ImprimerTicket()
        ' Readers with printer 0 print nothing.
        If _PicUsed.Imprimante = 0 Then Exit Sub

        Dim ParamsImpr As Hashtable
        ParamsImpr = New Hashtable
        ' Any exception while building the parameters or printing is caught and discarded, so the
        ' saved passage and the opened barrier are not affected.
        Try
            ParamsImpr.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.Nom, _Hote_EleNom)
            ParamsImpr.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.Prenom, _Hote_ElePre)
            ParamsImpr.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.Division, _Division_Divcod)
            ParamsImpr.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.MODE, _Hote_Mode)
            ParamsImpr.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.REGIME, _Regime_Lib)
            ParamsImpr.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.Carte1, _Hote_Carte)
            ParamsImpr.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.CARTE2, _Hote_Carte2)
            ParamsImpr.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.Etablissement, _Etab_Nom)
            ParamsImpr.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.BornePassage, _PicUsed.Borne)
            ParamsImpr.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.LibelleBorne, _PicUsed.Libelle)

            ' The ticket number is the count that GetNbPassages returns for this reader address.
            Dim iNbPassageToday As Integer = Acces.GetNbPassages(_PicUsed.Adresse)
            ParamsImpr.Add(VELRELIA.DriverPIC.frmTransPIC.ChampsUtilsTicket.NumeroTicket, iNbPassageToday)

            Trans.ImprimerTicketAcces(_PicUsed.Imprimante, ParamsImpr)
        Catch ex As Exception

        End Try

    End Sub

End Class
