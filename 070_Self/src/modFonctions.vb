Imports VELRELIA.Conversion.Convert
Imports VELRELIA.ControlsActif
Imports VELRELIA.IO
Imports VELRELIA.DriverPIC.frmTransPIC.Voyant
Imports VELRELIA.DriverPIC.frmTransPIC.Defilement
Imports Self.CPassage
Imports VELRELIA.Global.Variables
Imports VELRELIA.Ressources.Ressources
Imports VELRELIA.Global
Imports VELRELIA.Global.Moyen
Imports VELRELIA.Global.Appli
Imports VELRELIA.Global.Acte
Imports VELRELIA.Global.Usage
Imports VELRELIA.Global.Resto
Imports VELRELIA.Global.CarteJetable
Imports VELRELIA.Global.CarteSpeciale
Imports VELRELIA.Global.Reserv

Module modFonctions

#Region "Accesseur"
    ''' <summary>
    ''' All the resource managers read from the assembly that holds VELRELIA.Ressources.Ressources.
    ''' Callers often pass an Integer to GetString, which VB turns into its text, so
    ''' rmMode.GetString(CInt(P.Hote_Mode)) with mode 2 looks up key "2". rmUsage and rmUsageAbrev
    ''' are keyed by the numeric value of UsageActuel in the same way.
    ''' </summary>
    Public rmMsg As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_Resto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Public rmUsage As New System.Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Public rmUsageAbrev As New System.Resources.ResourceManager("VELRELIA.Ressources.UsageAbreviation", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Public rmMode As New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Private table of the fixed display texts ("Afficheur.Bloque", "Afficheur.Stop",
    ''' "Afficheur.PassezVotreCarte", ...), used only by the Trans_SetMessage* helpers below.
    ''' </summary>
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Materiel", GetType(VELRELIA.Ressources.Ressources).Assembly)
#End Region

#Region " Trans.Afficher"
    ''' <summary>
    ''' Rows are two-element string arrays {label, value}, mostly elapsed milliseconds per check
    ''' stage. The list is cleared at the start of each TraiterPassage(P, ...) and written by
    ''' TraceTempsTraitement. Entry 0 is always the card, and the "Anomalie" row is inserted at
    ''' index 1 just before writing.
    ''' </summary>
    Private lstTrace As New ArrayList
    ''' <summary>
    ''' Re-entry guard for Biometrie_SynchroniserAutomatiquement. It is set while readers are being
    ''' saved or propagated, so a second call in the meantime returns True at once without doing
    ''' anything.
    ''' </summary>
    Private bBiometrieSynchroEnCours As Boolean = False
    ''' <summary>
    ''' A bare file name, so it resolves against the process's current directory rather than AppDir.
    ''' Only its last-write time matters: it records when the last fully successful biometric save
    ''' finished.
    ''' </summary>
    Friend sFichierLastSvgTag As String = "BioLastSvg.tag"
    ''' <summary>
    ''' Shortest overload. It passes the zero value of the Voyant enum as indicator and takes the
    ''' display duration from iSelfAffDuree through the next overload.
    ''' </summary>
    Public Sub Trans_Afficher(ByVal PIC As VELRELIA.DriverPIC.CartePIC, ByVal ligne1 As String, ByVal ligne2 As String)
        Trans_Afficher(PIC, ligne1, ligne2, 0)
    End Sub
    ''' <summary>
    ''' Fills in the remaining arguments for the full overload: duration from iSelfAffDuree (default
    ''' 1), counter 0, scrolling mode 0 and no standby mode. The optional header list and delLigne1
    ''' are passed through unchanged.
    ''' </summary>
    Public Sub Trans_Afficher(ByVal PIC As VELRELIA.DriverPIC.CartePIC, ByVal ligne1 As String, ByVal ligne2 As String, ByVal indicator As VELRELIA.DriverPIC.frmTransPIC.Voyant, Optional ByVal affEntete As List(Of String) = Nothing, Optional ByVal delLigne1 As Boolean = False)
        Dim duree As Integer = VELRELIA.Global.Variables.ConfigEVROTEC.Value("iSelfAffDuree", 1)
        Trans_Afficher(PIC, ligne1, ligne2, indicator, 0, 0, duree, False, affEntete, delLigne1)
    End Sub
    '* Description : Surcharge de Trans.Afficher
    Public Sub Trans_Afficher(ByVal PIC As VELRELIA.DriverPIC.CartePIC, ByVal ligne1 As String, ByVal ligne2 As String, ByVal indicator As VELRELIA.DriverPIC.frmTransPIC.Voyant, ByVal Compteur As Integer, ByVal defiler As VELRELIA.DriverPIC.frmTransPIC.Defilement, ByVal Duree As Integer, ByVal ModeVeille As Boolean, Optional ByVal affEntete As List(Of String) = Nothing, Optional ByVal delLigne1 As Boolean = False)
        ' LecteurAssocie2/3 hold PIC addresses of readers linked to this one, with 0 or less
        ' meaning none. Each is found by a linear search of Trans.CartesPIC on Adresse, and an
        ' address with no matching reader leaves the variable Nothing, so that display is simply
        ' skipped.
        Dim PICEntree2 As VELRELIA.DriverPIC.CartePIC = Nothing
        If PIC.LecteurAssocie2 > 0 Then
            For Each LecAdd2 As VELRELIA.DriverPIC.CartePIC In Trans.CartesPIC.Values
                If LecAdd2.Adresse = PIC.LecteurAssocie2 Then PICEntree2 = LecAdd2 : Exit For
            Next
        End If
        Dim PICEntree3 As VELRELIA.DriverPIC.CartePIC = Nothing
        If PIC.LecteurAssocie3 > 0 Then
            For Each LecAdd3 As VELRELIA.DriverPIC.CartePIC In Trans.CartesPIC.Values
                If LecAdd3.Adresse = PIC.LecteurAssocie3 Then PICEntree3 = LecAdd3 : Exit For
            Next
        End If
        ' Graphic mode sends a list of lines instead of two fixed lines. With no header, the list
        ' becomes {"", "", ligne1, "", ligne2}. With a caller header, ligne1 is appended (unless
        ' delLigne1) and then ligne2. The caller's List instance is extended in place, so it grows
        ' by one or two entries per call.
        If VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfAfficheurLCD", False) Then
            'AFFICHAGE GRAPHIQUE
            If affEntete Is Nothing Then
                affEntete = New List(Of String)
                affEntete.AddRange(New String() {"", "", ligne1, ""})
            ElseIf Not delLigne1 Then
                affEntete.Add(ligne1)
            End If
            affEntete.Add(ligne2)
            ' The primary display is always written. Display 2 is written only if it differs from
            ' the primary, and display 3 only if it differs from both. Example: primary 5,
            ' associated 5 and 7 gives one message on 5 and one on 7.
            Trans.AfficherGraphique(New VELRELIA.DriverPIC.AfficheurGraphique(PIC.Afficheur, indicator, Duree), affEntete)
            If PICEntree2 IsNot Nothing AndAlso PICEntree2.Afficheur <> PIC.Afficheur Then Trans.AfficherGraphique(New VELRELIA.DriverPIC.AfficheurGraphique(PICEntree2.Afficheur, indicator, Duree), affEntete)
            If PICEntree3 IsNot Nothing AndAlso PICEntree3.Afficheur <> PIC.Afficheur AndAlso (PICEntree2 Is Nothing OrElse PICEntree3.Afficheur <> PICEntree2.Afficheur) Then Trans.AfficherGraphique(New VELRELIA.DriverPIC.AfficheurGraphique(PICEntree3.Afficheur, indicator, Duree), affEntete)
        Else
            'AFFICHAGE 2 ou 4 LIGNES
            If indicator = VELRELIA.DriverPIC.frmTransPIC.Voyant.Vert Then Compteur = 1
            ' The 2/4-line path uses the same de-duplication of displays as the graphic path. When
            ' the indicator is green, the counter argument has already been forced to 1 whatever
            ' the caller passed.
            Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(PIC.Afficheur, ligne1, ligne2, indicator, Compteur, defiler, Duree, ModeVeille)
            If PICEntree2 IsNot Nothing AndAlso PICEntree2.Afficheur <> PIC.Afficheur Then Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(PICEntree2.Afficheur, ligne1, ligne2, indicator, Compteur, defiler, Duree, ModeVeille)
            If PICEntree3 IsNot Nothing AndAlso PICEntree3.Afficheur <> PIC.Afficheur AndAlso (PICEntree2 Is Nothing OrElse PICEntree3.Afficheur <> PICEntree2.Afficheur) Then Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(PICEntree3.Afficheur, ligne1, ligne2, indicator, Compteur, defiler, Duree, ModeVeille)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' A duration of -1 means "take iSelfAffDuree". In graphic mode each terminal
    ''' 1..BorneSelf.Count gets the message on its first reader, through the full overload with
    ''' indicator, counter and scrolling all 0. Otherwise the driver's own broadcast is used.
    ''' </summary>
    Public Sub Trans_AfficherPartout(ByVal ligne1 As String, ByVal ligne2 As String, Optional ByVal duree As Integer = -1)
        If duree = -1 Then duree = VELRELIA.Global.Variables.ConfigEVROTEC.Value("iSelfAffDuree", 1)
        If VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfAfficheurLCD", False) Then
            For b As Integer = 1 To BorneSelf.Count
                Trans_Afficher(GetFirstLecteurBorne(b), ligne1, ligne2, 0, 0, 0, duree, False)
            Next
        Else
            Trans.AfficherPartout(ligne1, ligne2, duree)
        End If
    End Sub

    Public Sub Trans_SetMessageBloque(ByVal PIC As VELRELIA.DriverPIC.CartePIC)
        Trans_Afficher(PIC, "      " + LSet(rmMessage.GetString("Afficheur.Bloque"), 34), RSet(rmMessage.GetString("Afficheur.Bloque"), 40), VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, 0, VELRELIA.DriverPIC.frmTransPIC.Defilement.Statique, 0, False)
    End Sub


    ''' <summary>
    ''' Red stop/wait message shown for the configured duration through the short overload.
    ''' </summary>
    Public Sub Trans_SetMessageStop(ByVal PIC As VELRELIA.DriverPIC.CartePIC)
        Trans_Afficher(PIC, rmMessage.GetString("Afficheur.Stop"), rmMessage.GetString("Afficheur.Patienter"), VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge)
    End Sub

    Public Sub Trans_SetMessageVeille(ByVal PIC As VELRELIA.DriverPIC.CartePIC)
        Trans_Afficher(PIC, LSet(rmMessage.GetString("Afficheur.PassezVotreCarte"), 40), RSet(rmMessage.GetString("Afficheur.PassezVotreCarte"), 40), VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, 0, VELRELIA.DriverPIC.frmTransPIC.Defilement.Statique, 0, True)
    End Sub

    ''' <summary>
    ''' Synchronises date and time on a terminal's up to three displays. Display 2 is sent only if
    ''' it differs from display 1, and display 3 only if it differs from both.
    ''' </summary>
    Public Sub Trans_SynchroDateTime(ByVal borne As Integer)
        Trans.SynchroDateTime___Obsolete___Utiliser___Trans_SynchroDateTime(BorneSelf(borne).Afficheur1)
        If BorneSelf(borne).Afficheur2 <> BorneSelf(borne).Afficheur1 Then Trans.SynchroDateTime___Obsolete___Utiliser___Trans_SynchroDateTime(BorneSelf(borne).Afficheur2)
        If BorneSelf(borne).Afficheur3 <> BorneSelf(borne).Afficheur1 AndAlso BorneSelf(borne).Afficheur3 <> BorneSelf(borne).Afficheur2 Then Trans.SynchroDateTime___Obsolete___Utiliser___Trans_SynchroDateTime(BorneSelf(borne).Afficheur3)
    End Sub

    ''' <summary>
    ''' Handles a disposable card. The PassageSelfCJ becomes the terminal's current passage. Unknown
    ''' cards (Jet_Id 0 or -1) are rejected first, then cover limit, card validity, terminal rights
    ''' and quota are tested in that order, and the first failure refuses. Refusals leave
    ''' PassageEnCours set. A success either only journals the pass (applications 19 and 22) or
    ''' saves it and prints a ticket.
    ''' </summary>
    Public Sub TraiterPassageCJ(ByVal sCarteS As String, ByVal sEtabs As String, ByVal PIC As VELRELIA.DriverPIC.CartePIC)
        Dim MsgCarteInconnue As String
        Dim NbPassageTot As Integer = 0
        Dim MsgRetour As String
        Dim MsgAccesRefuse As String = rmMsg.GetString("permis")
        Dim MsgCarteRefuse As String = rmMsg.GetString("acces_refuse")
        Dim rmAnomalie As New System.Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly)
        MsgCarteInconnue = rmMsg.GetString("carte_jetable")
        ' The passage is registered on the terminal before any check, so PassageEnCours points to
        ' it from here until one of the paths below clears it.
        Dim oPassageSelfCJ As New PassageSelfCJ(sCarteS, sEtabs, UsageActuel, PIC)
        BorneSelf(PIC.Borne).PassageEnCours = oPassageSelfCJ
        oPassageSelfCJ.CtrlPassage.Effacer()

        ' Jet_Id 0 and -1 differ only in the panel shown on screen. Both show the "carte_inconnue"
        ' text with the card number on the reader, beep and clear PassageEnCours, since there is
        ' nothing to force.
        If oPassageSelfCJ.Jet_Id = 0 Then
            oPassageSelfCJ.CtrlPassage.AfficherCarteInconnue()
            Trans.BeepBis(oPassageSelfCJ.PicUsed.Adresse)
            Trans_Afficher(oPassageSelfCJ.PicUsed, rmMsg.GetString("carte_inconnue"), oPassageSelfCJ.Jet_Cj.ToString, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge)
            BorneSelf(oPassageSelfCJ.PicUsed.Borne).PassageEnCours = Nothing
            Exit Sub
        ElseIf oPassageSelfCJ.Jet_Id = -1 Then
            oPassageSelfCJ.CtrlPassage.AfficherDroitEtab()
            Trans.BeepBis(oPassageSelfCJ.PicUsed.Adresse)
            Trans_Afficher(oPassageSelfCJ.PicUsed, rmMsg.GetString("carte_inconnue"), oPassageSelfCJ.Jet_Cj.ToString, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge)
            BorneSelf(oPassageSelfCJ.PicUsed.Borne).PassageEnCours = Nothing
            Exit Sub
        End If
        ' Fields a disposable card does not supply are set to empty strings. InfoL1 shows the
        ' generic "carte_jetable" text and InfoL2 shows Jet_Utilisateur, to which the
        ' remaining-meals text is appended on success.
        oPassageSelfCJ.CtrlPassage.JetId = oPassageSelfCJ.Jet_Id
        oPassageSelfCJ.CtrlPassage.InfoL1 = MsgCarteInconnue
        oPassageSelfCJ.CtrlPassage.InfoL2 = oPassageSelfCJ.Jet_Utilisateur
        oPassageSelfCJ.CtrlPassage.Division = ""
        oPassageSelfCJ.CtrlPassage.Qualite = ""
        oPassageSelfCJ.CtrlPassage.Mode = ""
        oPassageSelfCJ.CtrlPassage.Carte = oPassageSelfCJ.Jet_Cj
        oPassageSelfCJ.CtrlPassage.Sexe = ""
        oPassageSelfCJ.CtrlPassage.Photo = ""
        ' Test le nombre de passage
        If oPassageSelfCJ.IsLimiteCouvert Then
            ' Anomaly texts are looked up by number key (here "3"). This refusal beeps with
            ' BeepTer, while the next three refusals use Buzzer. None of them clears
            ' PassageEnCours.
            MsgRetour = rmAnomalie.GetString(3)
            oPassageSelfCJ.CtrlPassage.MessageL2 = MsgRetour
            oPassageSelfCJ.CtrlPassage.AccesRefuse()
            Trans_Afficher(oPassageSelfCJ.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge)
            Trans.BeepTer(oPassageSelfCJ.PicUsed.Adresse)
            Exit Sub
        End If

        ' Card validity is tested only after the cover limit, so a card that is both over the
        ' limit and invalid shows the cover-limit text.
        If Not oPassageSelfCJ.IsCJValide() Then
            MsgRetour = rmAnomalie.GetString(2)
            oPassageSelfCJ.CtrlPassage.MessageL2 = MsgRetour
            oPassageSelfCJ.CtrlPassage.AccesRefuse()
            Trans_Afficher(oPassageSelfCJ.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge)
            Buzzer(oPassageSelfCJ.PicUsed)
            Exit Sub
        End If
        '---- ANOMALIE BORNE ----
        If Not oPassageSelfCJ.IsBorneAutorisee Then
            ' Same refusal pattern with anomaly key "7" for a terminal the card may not use.
            MsgRetour = rmAnomalie.GetString(7)
            oPassageSelfCJ.CtrlPassage.MessageL2 = MsgRetour
            oPassageSelfCJ.CtrlPassage.AccesRefuse()
            Trans_Afficher(oPassageSelfCJ.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge)
            Buzzer(oPassageSelfCJ.PicUsed)
            Exit Sub
        End If
        '===> GESTION DU QUOTA
        If Not oPassageSelfCJ.IsQuotaOK(NbPassageTot) Then
            ' NbPassageTot starts at 0 and is handed to IsQuotaOK. The success branch then reads
            ' it back to build "Reste n repas". Example: a value of 3 shows "Reste 2 repas", and a
            ' value of 0 becomes -1 and is clamped to 0.
            MsgRetour = rmAnomalie.GetString(2)
            oPassageSelfCJ.CtrlPassage.MessageL2 = MsgRetour
            oPassageSelfCJ.CtrlPassage.AccesRefuse()
            Trans_Afficher(oPassageSelfCJ.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge)
            Buzzer(oPassageSelfCJ.PicUsed)
            Exit Sub
        Else
            NbPassageTot -= 1 ' Corrige bug de comptage 
            ' IIf returns Object. VB converts it back to Integer on assignment.
            NbPassageTot = IIf(NbPassageTot < 0, 0, NbPassageTot)
            oPassageSelfCJ.CtrlPassage.InfoL2 += ControlChars.CrLf & "Reste " & NbPassageTot.ToString & " repas"
            oPassageSelfCJ.CtrlPassage.AccesPermis()
            ' On applications 19 and 22 the gate opens at once, the green line reuses
            ' MsgAccesRefuse (loaded from the "permis" key), and the pass is only counted and
            ' written to TSC_JournalPreControl under its Jet_Id. There is no SauvePassage and no
            ' ticket.
            If oPassageSelfCJ.PicUsed.Application = 19 OrElse oPassageSelfCJ.PicUsed.Application = 22 Then
                LaisserPasser(oPassageSelfCJ.PicUsed)
                Trans_Afficher(oPassageSelfCJ.PicUsed, MsgCarteInconnue, oPassageSelfCJ.Jet_Cj & " " & MsgAccesRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Vert)
                BorneSelf(oPassageSelfCJ.PicUsed.Borne).TotalJetables += 1
                fMain.Compteur.Incrementer()
                fMain.SauveWebSelf()
                SauvePassagePreControl(oPassageSelfCJ.Prix_Montant, oPassageSelfCJ.PicUsed.Borne, oPassageSelfCJ.Jet_Id, True)
            Else
                ' LaisserPasser and the green message come before SauvePassage. When the save
                ' fails, the reader switches to red "Serveur indispo. / REPASSER CARTE", forcing
                ' is disabled, PassageEnCours is cleared, and the ticket and counters are skipped.
                LaisserPasser(oPassageSelfCJ.PicUsed)
                Trans_Afficher(oPassageSelfCJ.PicUsed, MsgCarteInconnue & "  " & oPassageSelfCJ.Jet_Cj, "Reste " & NbPassageTot.ToString & "   " & MsgAccesRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Vert)
                If Not oPassageSelfCJ.SauvePassage Then
                    oPassageSelfCJ.CtrlPassage.MessageL2 = "Serveur indisponible"
                    oPassageSelfCJ.CtrlPassage.PresenterCarte()
                    oPassageSelfCJ.CtrlPassage.ForcagePossible = False
                    Trans_Afficher(oPassageSelfCJ.PicUsed, "Serveur indispo." & "", "REPASSER CARTE", VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge)
                    Buzzer(oPassageSelfCJ.PicUsed)
                    BorneSelf(oPassageSelfCJ.PicUsed.Borne).PassageEnCours = Nothing
                    Exit Sub
                End If
                oPassageSelfCJ.ImprimerTicket()
                BorneSelf(oPassageSelfCJ.PicUsed.Borne).TotalJetables += 1
                fMain.Compteur.Incrementer()
                fMain.SauveWebSelf()
                MajTotCuisine(BorneSelf(oPassageSelfCJ.PicUsed.Borne))
            End If
        End If
        ' Reached after a successful pass on either branch.
        BorneSelf(oPassageSelfCJ.PicUsed.Borne).PassageEnCours = Nothing
    End Sub

    ''' <summary>
    ''' Entry point for a card read. A still-pending passage on this terminal (Etab_Id &gt; 0, not a
    ''' disposable card, application other than 19/22) is saved as an anomaly first when its
    ''' exploitation has ExploitSelf_Save_Tentative set. If that save fails, fMain.ErreurGrave is
    ''' called and the new card is dropped.
    ''' </summary>
    Public Sub TraiterPassage(ByVal sCarteS As String, ByVal sEtabs As String, ByVal PIC As VELRELIA.DriverPIC.CartePIC, ByVal bTicketRemplaceImprime As Boolean)
        If BorneSelf(PIC.Borne).PassageEnCours IsNot Nothing AndAlso BorneSelf(PIC.Borne).PassageEnCours.Etab_Id > 0 _
            AndAlso PIC.Application <> 19 _
            AndAlso PIC.Application <> 22 _
            AndAlso Not TypeOf BorneSelf(PIC.Borne).PassageEnCours Is PassageSelfCJ Then
            If ListExploitSelf(BorneSelf(PIC.Borne).PassageEnCours.Etab_Id).ExploitSelf_Save_Tentative AndAlso Not BorneSelf(PIC.Borne).PassageEnCours.SauveAnomalie Then
                fMain.ErreurGrave() : Exit Sub
            End If
        End If
        ' The stopwatch is restarted before PassageSelf is built. The main overload only calls
        ' Start, so its first timing row includes the constructor's work.
        cStopWatch.Reset()
        cStopWatch.Start()

        ' The new passage must be stored in PassageEnCours before processing, because
        ' TraiterPassage hands BorneSelf(...).PassageEnCours, not P, to TesterDroitsConvive.
        Dim PassagePassageSelf As New PassageSelf(sCarteS, sEtabs, UsageActuel, PIC, bTicketRemplaceImprime)
        BorneSelf(PIC.Borne).PassageEnCours = PassagePassageSelf
        TraiterPassage(PassagePassageSelf, False, sCarteS)
    End Sub
    ''' <summary>
    ''' Entry point by host id. It does the same pending-passage save as the card overload, but
    ''' without the disposable-card exclusion and without restarting the stopwatch. CarteS stays
    ''' Nothing, which only matters for the unknown-card ticket.
    ''' </summary>
    Public Sub TraiterPassage(ByVal HoteId As Integer, ByVal PIC As VELRELIA.DriverPIC.CartePIC)
        If BorneSelf(PIC.Borne).PassageEnCours IsNot Nothing AndAlso BorneSelf(PIC.Borne).PassageEnCours.Etab_Id > 0 _
            AndAlso PIC.Application <> 19 _
            AndAlso PIC.Application <> 22 Then
            If ListExploitSelf(BorneSelf(PIC.Borne).PassageEnCours.Etab_Id).ExploitSelf_Save_Tentative AndAlso Not BorneSelf(PIC.Borne).PassageEnCours.SauveAnomalie Then
                fMain.ErreurGrave() : Exit Sub
            End If
        End If

        Dim PassagePassageSelf As New PassageSelf(HoteId, UsageActuel, PIC)
        BorneSelf(PIC.Borne).PassageEnCours = PassagePassageSelf
        TraiterPassage(PassagePassageSelf, False)
    End Sub
    ''' * Description : Teste les anomalies du passage puis affiche le message correspondant et enregistre les anomalies dans 
    ''' *                 l'objet Passage pour sauvegarde.
    ''' * Parametre : P : le passage : P.GetCarte doit avoir était préalablement rempli ainsi que l'objet Hote
    ''' *                Pic : le pic par lequel le passage a été saisi
    Public Sub TraiterPassage(ByVal P As PassageSelf, ByVal CarteOubliee As Boolean, Optional ByVal CarteS As String = Nothing)
        ' The trace restarts with each passage, while the stopwatch keeps running from the
        ' caller's Start.
        lstTrace.Clear()
        cStopWatch.Start()
        P.CtrlPassage.Effacer()
        '---- ANOMALIE DROIT CARTE ----
        If P.Hote_Id = 0 Then
            ' Hote_Id 0 means the card matched no host, and -1 shows the establishment-rights
            ' panel. Both refuse without forcing, show the card numbers in red, buzz and clear
            ' PassageEnCours. Only the 0 case may print an unknown-card ticket
            ' (bSelfTicketInconnu), using the raw card string.
            P.CtrlPassage.ForcagePossible = False
            P.CtrlPassage.AfficherCarteInconnue()
            Trans_Afficher(P.PicUsed, rmMsg.GetString("carte_inconnue"), P.Hote_Carte & "   " & P.Hote_Carte2, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge)
            Buzzer(P.PicUsed)
            If VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfTicketInconnu", False) Then P.ImprimerTicketCarteInconnue(CarteS)
            BorneSelf(P.PicUsed.Borne).PassageEnCours = Nothing
            Exit Sub
        ElseIf P.Hote_Id = -1 Then
            P.CtrlPassage.ForcagePossible = False
            P.CtrlPassage.AfficherDroitEtab()
            Trans_Afficher(P.PicUsed, rmMsg.GetString("carte_inconnue"), P.Hote_Carte & "   " & P.Hote_Carte2, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge)
            Buzzer(P.PicUsed)
            BorneSelf(P.PicUsed.Borne).PassageEnCours = Nothing
            Exit Sub
        End If
        P.CtrlPassage.HoteId = P.Hote_Id

        ' Commensals show only their last name when bSelfCachePrenomCom is set. Everyone else
        ' shows last and first name.
        If P.Hote_EleCom = TypeHote.Commensaux And VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfCachePrenomCom", False) Then
            P.CtrlPassage.InfoL1 = P.Hote_EleNom
        Else
            P.CtrlPassage.InfoL1 = P.Hote_EleNom & " " & P.Hote_ElePre
        End If

        ' A replacement card adds a sponsor line only when its number parses as an integer below
        ' 65525. The sponsor's name is used when GetNomPrenomParrain returns one, otherwise the
        ' card number is shown. Non-numeric numbers or numbers of 65525 and above add nothing.
        If P.CarteRemplace_Carte.Length > 0 Then
            Dim CarteParrain As Integer = 0
            If Integer.TryParse(P.CarteRemplace_Carte, CarteParrain) AndAlso CarteParrain < 65525 Then
                Dim NomPrenomParrain As String = P.GetNomPrenomParrain
                If NomPrenomParrain.Length > 0 Then
                    P.CtrlPassage.InfoL1 &= vbCrLf & "Parrain : " & NomPrenomParrain
                Else
                    P.CtrlPassage.InfoL1 &= vbCrLf & "Parrain : Carte n°" & CarteParrain
                End If
            End If
        End If
        P.CtrlPassage.Division = P.Division_Divcod
        P.CtrlPassage.Qualite = P.Regime_Lib
        ' The mode label is looked up by the numeric value of Hote_Mode as the resource key.
        P.CtrlPassage.Mode = rmMode.GetString(CInt(P.Hote_Mode))
        P.CtrlPassage.Carte = P.Hote_Carte & "     " & P.Hote_Carte2

        P.CtrlPassage.Sexe = P.Hote_Sexe
        P.CtrlPassage.Photo = P.Hote_Photo
        ' Balance lines by case. Special cases show "...". Mode 1 shows "Forfait". Mode 2 on a
        ' flat-rate day shows the money balance. Application 22 shows only money. Otherwise lines
        ' appear only when profile bit 4 is not set.
        If P.Hote_Cas_Particulier Then
            P.CtrlPassage.InfoL2 = "..."
        ElseIf P.Hote_Mode = 1 Then
            P.CtrlPassage.InfoL2 = "Forfait"
            P.CtrlPassage.InfoL3 = ""
        ElseIf P.Hote_Mode = 2 And P.IsJourForfait Then
            P.CtrlPassage.InfoL2 = "Passage au Forfait"
            P.CtrlPassage.InfoL3 = "Solde : " & AmountToDecimal(P.SoldeArgent) & P.Monnaie
        Else ' Mode = 2 or 3 (SOLDE ou CREDIT)
            If P.PicUsed.Application = 22 Then
                P.CtrlPassage.InfoL2 = "Solde : " & AmountToDecimal(P.SoldeArgent) & P.Monnaie
            Else
                Dim SoldeArgentTmp As Integer = P.SoldeArgent
                Dim SoldeRepasTmp As Integer = P.SoldeRepas
                ' When bit 4 is not set, iSelfAfficheSolde 0 shows the meal count and any other
                ' value shows money. A meal balance above 9000 is shown as "~". Example:
                ' SoldeRepas 12 gives "Solde : 12 " followed by the usage abbreviation.
                If Not IsBitTrue(P.HoteProfil_Self, 4) Then
                    Dim SoldeRepasPasAffic As String
                    If SoldeRepasTmp > 9000 Then SoldeRepasPasAffic = "~" Else SoldeRepasPasAffic = SoldeRepasTmp & " " & rmUsageAbrev.GetString(CInt(UsageActuel))
                    If VELRELIA.Global.Variables.ConfigEVROTEC.Value("iSelfAfficheSolde", 0) = 0 Then
                        P.CtrlPassage.InfoL2 = "Solde : " & SoldeRepasPasAffic
                    Else
                        P.CtrlPassage.InfoL2 = "Solde : " & AmountToDecimal(SoldeArgentTmp) & P.Monnaie
                    End If
                    P.CtrlPassage.InfoL3 = "Solde " & SoldeRepasPasAffic
                    P.CtrlPassage.InfoL4 = "Reliquat " & AmountToDecimal(P.SoldeReliquat) & P.Monnaie
                End If
            End If
        End If

        ' GetNbPassagesHote counts earlier passes. Example: 2 earlier passes appends "3ème
        ' passage" to InfoL1.
        If P.GetNbPassagesHote > 0 Then P.CtrlPassage.InfoL1 &= ControlChars.CrLf & (P.GetNbPassagesHote + 1) & "ème passage"

        ' The birthday line goes to MessageL1 and can later be overwritten by a refusal that
        ' writes MessageL1 (reservation or opposition).
        If VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfAnnivElv", False) AndAlso P.IsAnniversaire Then P.CtrlPassage.MessageL1 = rmMsg.GetString("joyeux_anniversaire")

        P.CtrlPassage.MessagePerso = P.Message_Lib

        ' A non-blank personal message adds an extra beep on the reader.
        If P.Message_Lib.Trim.Length > 0 Then Trans.BeepTer(P.PicUsed.Adresse)

        ' These two rows are always the first two in lstTrace. The success path later inserts
        ' "Anomalie" between them at index 1.
        lstTrace.Add(New String() {"Hote_Carte ", P.Hote_Carte.ToString})
        lstTrace.Add(New String() {"TraiterPassage", cStopWatch.ElapsedMilliseconds.ToString})
        cStopWatch.Reset()
        cStopWatch.Start()
        ' A forgotten-card pass skips the entitlement chain entirely. It is either armed for
        ' forcing with a confirmation prompt, or refused with "forcage_interdit". In both cases
        ' the passage stays in PassageEnCours.
        If CarteOubliee Then
            If P.IsAnomalieForcable(Anomalie.CarteOublie) Then
                P.CtrlPassage.ForcagePossible = True
                P.CtrlPassage.MessageL2 = rmMsg.GetString("confirmer_forcage")
            Else
                P.CtrlPassage.ForcagePossible = False
                P.CtrlPassage.ForcageInterdit()
                Trans_Afficher(P.PicUsed, rmMsg.GetString("forcage_interdit"), " ")
                Trans.BeepTer(P.PicUsed.Adresse)
            End If
        Else
            ' The entitlement chain works on the object stored for the terminal, which the entry
            ' points set to this same passage just before calling.
            TesterDroitsConvive(BorneSelf(P.PicUsed.Borne).PassageEnCours)
        End If

        ' Reached on both the forgotten-card and entitlement branches, whatever their outcome, but
        ' not after the unknown-card exits above.
        P.CtrlPassage.SauveWebSelfPassage()
    End Sub

    ''' <summary>
    ''' Manual entry of a host without a card, on a terminal's first reader. The CarteOublie anomaly
    ''' is recorded before processing, so TraiterPassage takes the forgotten-card branch
    ''' (CarteOubliee True).
    ''' </summary>
    Public Sub TraiterPassageCarteOublie(ByVal HoteId As Integer, ByVal NumBorne As Integer)
        Dim PIC As VELRELIA.DriverPIC.CartePIC = GetFirstLecteurBorne(NumBorne)
        If BorneSelf(PIC.Borne).PassageEnCours IsNot Nothing AndAlso BorneSelf(PIC.Borne).PassageEnCours.Etab_Id > 0 _
            AndAlso PIC.Application <> 19 _
            AndAlso PIC.Application <> 22 Then
            If ListExploitSelf(BorneSelf(PIC.Borne).PassageEnCours.Etab_Id).ExploitSelf_Save_Tentative AndAlso Not BorneSelf(PIC.Borne).PassageEnCours.SauveAnomalie Then
                fMain.ErreurGrave() : Exit Sub
            End If
        End If

        Dim PassagePassageSelf As New PassageSelf(HoteId, UsageActuel, PIC)
        PassagePassageSelf.ListeAnomalie.Add(Anomalie.CarteOublie)
        BorneSelf(PIC.Borne).PassageEnCours = PassagePassageSelf
        TraiterPassage(PassagePassageSelf, True)
    End Sub

    ''' <summary>
    ''' Disposable-card numbers arrive offset by 65525. Example: 65530 is processed as card "5",
    ''' with no establishment string, through TraiterPassageCJ.
    ''' </summary>
    Public Sub TraiterPassageCarteOublieCJ(ByVal NumCarteCJ As Integer, ByVal NumBorne As Integer)
        Dim PIC As VELRELIA.DriverPIC.CartePIC = GetFirstLecteurBorne(NumBorne)
        If BorneSelf(PIC.Borne).PassageEnCours IsNot Nothing AndAlso BorneSelf(PIC.Borne).PassageEnCours.Etab_Id > 0 _
            AndAlso PIC.Application <> 19 _
            AndAlso PIC.Application <> 22 Then
            If ListExploitSelf(BorneSelf(PIC.Borne).PassageEnCours.Etab_Id).ExploitSelf_Save_Tentative AndAlso Not BorneSelf(PIC.Borne).PassageEnCours.SauveAnomalie Then
                fMain.ErreurGrave() : Exit Sub
            End If
        End If
        TraiterPassageCJ(CStr(NumCarteCJ - 65525), "", PIC)
    End Sub

    ''' <summary>
    ''' Remote pass by card number. It is marked as a forgotten card so it is recorded like a pass
    ''' without a card.
    ''' </summary>
    Public Sub TraiterPassageCarteRemote(ByVal sCarte As String, ByVal PIC As VELRELIA.DriverPIC.CartePIC)
        If BorneSelf(PIC.Borne).PassageEnCours IsNot Nothing AndAlso BorneSelf(PIC.Borne).PassageEnCours.Etab_Id > 0 _
            AndAlso PIC.Application <> 19 _
            AndAlso PIC.Application <> 22 Then
            If ListExploitSelf(BorneSelf(PIC.Borne).PassageEnCours.Etab_Id).ExploitSelf_Save_Tentative AndAlso Not BorneSelf(PIC.Borne).PassageEnCours.SauveAnomalie Then
                fMain.ErreurGrave() : Exit Sub
            End If
        End If

        Dim PassagePassageSelf As New PassageSelf(sCarte, "", UsageActuel, PIC)
        PassagePassageSelf.ListeAnomalie.Add(Anomalie.CarteOublie) 'Simuler le passage sans carte...
        BorneSelf(PIC.Borne).PassageEnCours = PassagePassageSelf

        ' With bSelfIgnoreAnomalieRemote the stage jumps straight to Fin, so TesterDroitsConvive
        ' runs none of its checks and goes directly to saving.
        If VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfIgnoreAnomalieRemote", False) Then PassagePassageSelf.Etape = PassageSelf.EtapeTraitement.Fin

        ' The value passed as CarteOubliee is the inverse of IsAnomalieForcable. A forcable
        ' CarteOublie gives False, so the normal entitlement chain runs. A non-forcable one gives
        ' True, so the forgotten-card branch refuses with "forcage_interdit". An exception leaves
        ' False. The Object is converted to Boolean at the call.
        Dim ForcagePossible As Object = False
        Try
            ForcagePossible = (Not PassagePassageSelf.IsAnomalieForcable(VELRELIA.Global.Anomalie.CarteOublie))
        Catch ex As Exception
        End Try

        TraiterPassage(PassagePassageSelf, ForcagePossible)
    End Sub

#Region " TesterDroitsConvive"

    '* Description : Points les anomalies possibles et envoye un msg correspondant
    Public Sub TesterDroitsConvive(ByVal P As PassageSelf)
        ' Runs the checks as a state machine on P.Etape. Each stage sets Etape to the next stage
        ' before testing, then exits on refusal, so a later call on the same passage starts after
        ' the stage that refused. Refusals set ForcagePossible, MessageL2 and AccesRefuse, show
        ' red on the reader (with the header from GetEntete) and add the anomaly to ListeAnomalie.
        If P Is Nothing Then Exit Sub
        Dim bIgnorerAnomalie As Boolean = False 'indique si l'on a demandé d'ignorer les anomalie (C'est au empoyeur de veiller à ce que le personnel ne triche pas)
        Dim rmAnomalie As New System.Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Dim lstSauveEntete As New List(Of String)
        Dim MsgRetour As String
        lstSauveEntete = GetEntete(P)
        Dim MsgAccesPermis As String = rmMsg.GetString("permis")
        Dim MsgOk As String = rmMsg.GetString("ok")
        Dim MsgCarteRefuse As String = rmMsg.GetString("acces_refuse")
        Dim MsgAnomalieNonAfficher As String = rmMsg.GetString("not_affich_anomalie")
        ' bIgnorerAnomalie is computed once, before any check. It takes effect only if the passage
        ' already carries an anomaly and none of them is CarteOublie. Example: an empty list with
        ' bSelfIgnoreAutreAnomalie True still runs every check.
        bIgnorerAnomalie = VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfIgnoreAutreAnomalie", False)
        'L'anomalie carte oublier ne peut etre ignoré
        If P.ListeAnomalie.Count = 0 OrElse P.ListeAnomalie.Contains(VELRELIA.Global.Anomalie.CarteOublie) Then bIgnorerAnomalie = False

        ' Forcing is off unless a refusing stage turns it back on.
        P.CtrlPassage.ForcagePossible = False

        '---- Le 1er passage réussi sur le rpas ou ceremonie par carte lambda est-il le dernier ? ----
        If P.Hote_Carte_Pass Then P.Etape = PassageSelf.EtapeTraitement.Fin
        ' Profile bit 3 hides the anomaly text on the screen panel (MsgAnomalieNonAfficher in
        ' MessageL2). The reader display still gets the real message.
        Dim bCasParticulierSelf As Boolean = IsBitTrue(P.HoteProfil_Self, 3)


        '---- Gestion des droits et anomalies de la borne "VELRELIA" additionnelle ----
        Dim bAutoriserPassageBorne As Boolean = False
        ' Si on peut autoriser le passage borne second acte : on drop seulement le check VerifOpposition
        ' Pour voir si la personne est en opposition, 
        ' puisqu'un passage sur la borne principale aurait autorise la personne,
        ' on se fout qu'elle soit en opposition ou pas...
        ' Tout autre anomalie engendre une erreur bloquante
        ' et on arrete le traitement
        If VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfSuppPassageBorne", False) Then bAutoriserPassageBorne = P.IsPassageBorneRemplacement
        ' When enabled, a pass on a replacement terminal skips most stages below. The opposition,
        ' quota and balance stages can each be turned back on by their own setting.
        If bAutoriserPassageBorne Then
            Dim NbPassageBornePrincipaleDuJour As Integer = VELRELIA.Global.Variables.ConfigEVROTEC.Value("iSelfBornePreControl", 0)
            Dim ResultatRequete As Object
            ' Counts today's AccesSelf passes for the host between midnight and the next midnight.
            ' iSelfBornePreControl is passed as the last argument, with 0 turned into -1.
            ResultatRequete = VELRELIA.Global.Resto.GetNbPassages(P.Hote_Id, Acte.AccesSelf, UsageActuel, P.DatePassage.Date, P.DatePassage.AddDays(1).Date, IIf(NbPassageBornePrincipaleDuJour = 0, -1, NbPassageBornePrincipaleDuJour))
            ' With no pass found, the replacement-terminal pass is refused as
            ' ReservationAutreBorne. It cannot be forced and happens before any Etape stage.
            If ResultatRequete = 0 Then 'On empêche qu'un convive n'utilise ce procédé pour se faire rembourser
                MsgRetour = rmAnomalie.GetString(Anomalie.ReservationAutreBorne)
                P.ListeAnomalie.Add(Anomalie.ReservationAutreBorne)
                P.CtrlPassage.ForcagePossible = False
                P.CtrlPassage.MessageL2 = MsgRetour
                P.CtrlPassage.AccesRefuse()
                Trans_Afficher(P.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, lstSauveEntete)
                Buzzer(P.PicUsed)
                Exit Sub
            End If
        End If

        ' These three flags matter only when bAutoriserPassageBorne is True. Each one puts a
        ' single stage back in force: the flag read from bSelfVerifOpposition drives the
        ' opposition stage, quota drives quota, and balance drives balance. Example:
        ' bSelfVerifQuota False means the replacement pass skips the quota stage.
        Dim bControlePresenceActif As Boolean = VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfVerifOpposition", True)
        Dim bControleQuotaActif As Boolean = VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfVerifQuota", True)
        Dim bControleSoldeActif As Boolean = VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfVerifSolde", True)
        ' Each finished stage appends its elapsed time and restarts the stopwatch, so the values
        ' are per-stage durations, not cumulative ones.
        lstTrace.Add(New String() {"StartTesterDroitConvive", cStopWatch.ElapsedMilliseconds.ToString})
        cStopWatch.Reset()
        cStopWatch.Start()
        If P.Etape = PassageSelf.EtapeTraitement.Fiche Then
            '---- ANOMALIE FICHE ----
            If ListAppli(2).IsActivate Then
                ' The reservation stage is skipped when ListAppli(2) is not active.
                P.Etape = PassageSelf.EtapeTraitement.Reservation
            Else
                P.Etape = PassageSelf.EtapeTraitement.LimiteCouvert
            End If
            ' Three refusals are tested in order: an invalid record (forcable per
            ' IsAnomalieForcable, skipped for a replacement-terminal pass), a card that also has a
            ' valid replacement card on file (never forcable), and an invalid card or invalid
            ' replacement card.
            If Not P.IsFicheValide AndAlso Not bAutoriserPassageBorne Then
                MsgRetour = rmAnomalie.GetString(Anomalie.DroitRepasEleve)
                P.ListeAnomalie.Add(Anomalie.DroitRepasEleve)
                P.CtrlPassage.ForcagePossible = P.IsAnomalieForcable(Anomalie.DroitRepasEleve)
                P.CtrlPassage.MessageL2 = MsgRetour
                P.CtrlPassage.AccesRefuse()
                Trans_Afficher(P.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, lstSauveEntete)
                Buzzer(P.PicUsed)
                Exit Sub
            ElseIf (P.Hote_Carte.Length > 0 Or P.Hote_Carte2.Length > 0) AndAlso P.CarteRemplace_Carte.Length = 0 AndAlso P.HasCarteRemplaceValide Then
                '---- Anomalie carte valide mais douteuse ----
                '> C'est le cas d'un service qui sauve une carte sur un autres convive à la place de la laisser pendant 3 jours
                'Pour reduire les risques de triche, on autorise pas ce passage
                MsgRetour = rmAnomalie.GetString(Anomalie.CarteValideDouteuse)
                ' This anomaly is recorded as CarteValideDouteuse, with forcing off whatever
                ' IsAnomalieForcable would say.
                P.ListeAnomalie.Add(Anomalie.CarteValideDouteuse)
                P.CtrlPassage.ForcagePossible = False
                P.CtrlPassage.MessageL2 = MsgRetour
                P.CtrlPassage.AccesRefuse()
                Trans_Afficher(P.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, lstSauveEntete)
                Buzzer(P.PicUsed)
                Exit Sub
            ElseIf Not P.IsCarteValide OrElse (P.CarteRemplace_Carte.Length > 0 AndAlso Not VELRELIA.Global.Data.IsCarteRemplaceValide(CInt(P.CarteRemplace_Carte), P.TicketRemplaceImprime)) Then
                '---- Anomalie carte non valide 
                MsgRetour = rmAnomalie.GetString(2)
                ' The text uses anomaly key "2" but records DroitRepasEleve, so its forcability
                ' follows that anomaly.
                P.ListeAnomalie.Add(Anomalie.DroitRepasEleve)
                P.CtrlPassage.ForcagePossible = P.IsAnomalieForcable(Anomalie.DroitRepasEleve)
                P.CtrlPassage.MessageL2 = MsgRetour
                P.CtrlPassage.AccesRefuse()
                Trans_Afficher(P.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, lstSauveEntete)
                Buzzer(P.PicUsed)
                Exit Sub
            Else
                ' An accepted replacement card is recorded as CarteOublie. The Contains test keeps
                ' it from being added twice when an entry point already added it.
                If P.CarteRemplace_Carte.Length > 0 AndAlso P.ListeAnomalie.Contains(Anomalie.CarteOublie) = False Then P.ListeAnomalie.Add(Anomalie.CarteOublie)
            End If
            lstTrace.Add(New String() {"IsFicheValide", cStopWatch.ElapsedMilliseconds.ToString})
            cStopWatch.Reset()
            cStopWatch.Start()
        End If
        '---- ANOMALIE RESERVATION ----
        If P.Etape = PassageSelf.EtapeTraitement.Reservation Then
            ' Reservation is skipped when anomalies are ignored, when the meal is reserved, or for
            ' a replacement-terminal pass.
            P.Etape = PassageSelf.EtapeTraitement.LimiteCouvert
            If Not bIgnorerAnomalie AndAlso Not P.IsRepasReserv AndAlso Not bAutoriserPassageBorne Then
                ' Outside pointing mode, a reservation made on a terminal to be simulated is not a
                ' refusal. MessageL1 only names the terminal, with the terminal number as fallback
                ' when its label cannot be read.
                If Not LigneDeCmd.ModePointage AndAlso P.IsRepasReservSurUneBorneASimuler Then
                    Try
                        P.CtrlPassage.MessageL1 = "Passage sur " & ListLibBorne.GetLibBorne(Appli.Self, P.Borne, LibBorne.TypeAffichage.BorneLib)
                    Catch ex As Exception
                        P.CtrlPassage.MessageL1 = "Passage sur la borne " & P.Borne
                    End Try
                Else
                    ' NoMatch is recorded in every case. When IsAnomalieAutoForceeParMajoration
                    ' accepts it, the chain continues and the anomaly later makes the success path
                    ' beep.
                    MsgRetour = rmAnomalie.GetString(11)
                    P.ListeAnomalie.Add(Anomalie.NoMatch)
                    If Not P.IsAnomalieAutoForceeParMajoration(Anomalie.NoMatch) Then
                        P.CtrlPassage.ForcagePossible = P.IsAnomalieForcable(Anomalie.NoMatch)
                        P.CtrlPassage.MessageL2 = IIf(bCasParticulierSelf, MsgAnomalieNonAfficher, MsgRetour)
                        P.CtrlPassage.AccesRefuse()
                        Trans_Afficher(P.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, lstSauveEntete)
                        Buzzer(P.PicUsed)
                        Exit Sub
                    End If
                End If
            End If
            lstTrace.Add(New String() {"IsRepasReserv", cStopWatch.ElapsedMilliseconds.ToString})
            cStopWatch.Reset()
            cStopWatch.Start()
        End If
        '---- ANOMALIE PASSAGE UNIQUE ----
        If P.Etape = PassageSelf.EtapeTraitement.LimiteCouvert Then
            ' The cover-limit refusal is always forcable, beeps with BeepTer instead of the
            ' buzzer, and adds nothing to ListeAnomalie.
            P.Etape = PassageSelf.EtapeTraitement.Opposition
            If P.IsLimiteCouvert AndAlso Not bAutoriserPassageBorne Then
                MsgRetour = rmAnomalie.GetString(3)
                P.CtrlPassage.ForcagePossible = True
                P.CtrlPassage.MessageL2 = MsgRetour
                P.CtrlPassage.AccesRefuse()
                Trans_Afficher(P.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, lstSauveEntete)
                Trans.BeepTer(P.PicUsed.Adresse)
                Exit Sub
            End If
            lstTrace.Add(New String() {"IsLimiteCouvert", cStopWatch.ElapsedMilliseconds.ToString})
            cStopWatch.Reset()
            cStopWatch.Start()
        End If
        '---- ANOMALIE OPPOSITION ----
        If P.Etape = PassageSelf.EtapeTraitement.Opposition Then
            ' MotifOppos is handed to IsInOpposition and then shown in MessageL1 when
            ' bSelfAfficheMotifOpp is set and the profile is not a special case.
            P.Etape = PassageSelf.EtapeTraitement.Present
            Dim MotifOppos As String = ""
            ' The bAutoriserPassageBorne part reduces to "not a replacement pass, or the
            ' opposition check is kept on". Pointing mode and ignored anomalies skip this stage.
            If Not LigneDeCmd.ModePointage AndAlso Not bIgnorerAnomalie AndAlso P.IsInOpposition(MotifOppos) AndAlso (Not bAutoriserPassageBorne OrElse (bAutoriserPassageBorne AndAlso bControlePresenceActif)) Then
                MsgRetour = rmAnomalie.GetString(4)
                P.ListeAnomalie.Add(Anomalie.EnOpposition)
                P.CtrlPassage.ForcagePossible = P.IsAnomalieForcable(Anomalie.EnOpposition)
                If bCasParticulierSelf Then
                    P.CtrlPassage.MessageL2 = MsgAnomalieNonAfficher
                Else
                    P.CtrlPassage.MessageL2 = MsgRetour
                    If VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfAfficheMotifOpp", False) Then P.CtrlPassage.MessageL1 = MotifOppos
                End If
                P.CtrlPassage.AccesRefuse()
                Trans_Afficher(P.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, lstSauveEntete)
                Buzzer(P.PicUsed)
                Exit Sub
            End If
            lstTrace.Add(New String() {"IsInOpposition", cStopWatch.ElapsedMilliseconds.ToString})
            cStopWatch.Reset()
            cStopWatch.Start()
        End If
        '---- ANOMALIE PRESENCE ----
        If P.Etape = PassageSelf.EtapeTraitement.Present Then
            ' Presence uses anomaly key "5" and follows the same skip rules as reservation.
            P.Etape = PassageSelf.EtapeTraitement.Prevu
            If Not bIgnorerAnomalie AndAlso Not P.IsPresent AndAlso Not bAutoriserPassageBorne Then
                MsgRetour = rmAnomalie.GetString(5)
                P.ListeAnomalie.Add(Anomalie.NoPresence)
                P.CtrlPassage.ForcagePossible = P.IsAnomalieForcable(Anomalie.NoPresence)
                P.CtrlPassage.MessageL2 = IIf(bCasParticulierSelf, MsgAnomalieNonAfficher, MsgRetour)
                P.CtrlPassage.AccesRefuse()
                Trans_Afficher(P.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, lstSauveEntete)
                Buzzer(P.PicUsed)
                Exit Sub
            End If
            lstTrace.Add(New String() {"IsPresent", cStopWatch.ElapsedMilliseconds.ToString})
            cStopWatch.Reset()
            cStopWatch.Start()
        End If
        '---- Anomalie REPASPREVU ----
        If P.Etape = PassageSelf.EtapeTraitement.Prevu Then
            ' An unplanned meal records NoMatchCommande and, like reservation, may be accepted
            ' through the surcharge rule instead of refusing.
            P.Etape = PassageSelf.EtapeTraitement.Borne
            If Not bIgnorerAnomalie AndAlso Not P.IsRepasPrevu AndAlso Not bAutoriserPassageBorne Then
                MsgRetour = rmAnomalie.GetString(6)
                P.ListeAnomalie.Add(Anomalie.NoMatchCommande)
                If Not P.IsAnomalieAutoForceeParMajoration(Anomalie.NoMatchCommande) Then
                    P.CtrlPassage.ForcagePossible = P.IsAnomalieForcable(Anomalie.NoMatchCommande)
                    P.CtrlPassage.MessageL2 = IIf(bCasParticulierSelf, MsgAnomalieNonAfficher, MsgRetour)
                    P.CtrlPassage.AccesRefuse()
                    Trans_Afficher(P.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, lstSauveEntete)
                    Buzzer(P.PicUsed)
                    Exit Sub
                End If
            End If
            lstTrace.Add(New String() {"IsRepasPrevu", cStopWatch.ElapsedMilliseconds.ToString})
            cStopWatch.Reset()
            cStopWatch.Start()
        End If
        '---- Anomalie BORNE ----
        If P.Etape = PassageSelf.EtapeTraitement.Borne Then
            ' Terminal rights use anomaly key "7" and cannot be auto-forced.
            P.Etape = PassageSelf.EtapeTraitement.PlageHoraire
            If Not bIgnorerAnomalie AndAlso Not P.IsBorneAutorisee AndAlso Not bAutoriserPassageBorne Then
                MsgRetour = rmAnomalie.GetString(7)
                P.ListeAnomalie.Add(Anomalie.BorneInterdit)
                P.CtrlPassage.ForcagePossible = P.IsAnomalieForcable(Anomalie.BorneInterdit)
                P.CtrlPassage.MessageL2 = IIf(bCasParticulierSelf, MsgAnomalieNonAfficher, MsgRetour)
                P.CtrlPassage.AccesRefuse()
                Trans_Afficher(P.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, lstSauveEntete)
                Buzzer(P.PicUsed)
                Exit Sub
            End If
            lstTrace.Add(New String() {"IsBorneAutorisee", cStopWatch.ElapsedMilliseconds.ToString})
            cStopWatch.Reset()
            cStopWatch.Start()
        End If
        '---- Anomalie PLAGEHORAIRE ----
        If P.Etape = PassageSelf.EtapeTraitement.PlageHoraire Then
            ' The time-slot stage runs only while PlageHoraireActive is on, which the special card
            ' can toggle.
            P.Etape = PassageSelf.EtapeTraitement.MultiPassage
            If PlageHoraireActive AndAlso Not bIgnorerAnomalie AndAlso Not P.IsInPlageHoraire AndAlso Not bAutoriserPassageBorne Then
                MsgRetour = rmAnomalie.GetString(8)
                P.ListeAnomalie.Add(Anomalie.HorsPlageHoraire)
                ' HorsPlageHoraire is always recorded. It does not refuse when NoMatchCommande was
                ' already recorded and accepted through the surcharge rule, so a surcharged
                ' unplanned meal also covers the time slot.
                If Not (P.ListeAnomalie.Contains(Anomalie.NoMatchCommande) AndAlso P.IsAnomalieAutoForceeParMajoration(Anomalie.NoMatchCommande)) Then
                    P.CtrlPassage.ForcagePossible = P.IsAnomalieForcable(Anomalie.HorsPlageHoraire)
                    P.CtrlPassage.MessageL2 = IIf(bCasParticulierSelf, MsgAnomalieNonAfficher, MsgRetour)
                    P.CtrlPassage.AccesRefuse()
                    Trans_Afficher(P.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, lstSauveEntete)
                    Buzzer(P.PicUsed)
                    Exit Sub
                End If
            End If
            lstTrace.Add(New String() {"IsInPlageHoraire", cStopWatch.ElapsedMilliseconds.ToString})
            cStopWatch.Reset()
            cStopWatch.Start()
        End If
        '---- ANOMALIE MULTI PASSAGE ----
        If P.Etape = PassageSelf.EtapeTraitement.MultiPassage Then
            P.Etape = PassageSelf.EtapeTraitement.Quota
            If Not bIgnorerAnomalie AndAlso P.IsAnomaliePassageMultiple AndAlso Not bAutoriserPassageBorne Then
                ' The text carries the count of earlier passes, for example anomaly key "9" + " 2
                ' fois". The reader gets it in upper case.
                MsgRetour = rmAnomalie.GetString(9) & " " & P.GetNbPassagesHote & " fois"
                P.ListeAnomalie.Add(Anomalie.DejaPasse)
                If Not P.IsAnomalieAutoForceeParMajoration(Anomalie.DejaPasse) Then
                    P.CtrlPassage.ForcagePossible = P.IsAnomalieForcable(Anomalie.DejaPasse)
                    P.CtrlPassage.MessageL2 = IIf(bCasParticulierSelf, MsgAnomalieNonAfficher, MsgRetour)
                    P.CtrlPassage.AccesRefuse()
                    Trans_Afficher(P.PicUsed, MsgRetour.ToUpper, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, lstSauveEntete)
                    Buzzer(P.PicUsed)
                    Exit Sub
                End If
            End If
            lstTrace.Add(New String() {"IsAnomaliePassageMultiple", cStopWatch.ElapsedMilliseconds.ToString})
            cStopWatch.Reset()
            cStopWatch.Start()
        End If

        '---- ANOMALIE QUOTA ----
        If P.Etape = PassageSelf.EtapeTraitement.Quota Then
            P.Etape = PassageSelf.EtapeTraitement.Solde
            ' Quota follows the same pattern as the other auto-forcable stages and is kept for
            ' replacement passes only when its flag is on.
            If Not bIgnorerAnomalie AndAlso Not P.IsQuotaOK AndAlso (Not bAutoriserPassageBorne OrElse (bAutoriserPassageBorne AndAlso bControleQuotaActif)) Then
                MsgRetour = rmAnomalie.GetString(10)
                P.ListeAnomalie.Add(Anomalie.QuotaAtteint)
                If Not P.IsAnomalieAutoForceeParMajoration(Anomalie.QuotaAtteint) Then
                    P.CtrlPassage.ForcagePossible = P.IsAnomalieForcable(Anomalie.QuotaAtteint)
                    P.CtrlPassage.MessageL2 = IIf(bCasParticulierSelf, MsgAnomalieNonAfficher, MsgRetour)
                    P.CtrlPassage.AccesRefuse()
                    Trans_Afficher(P.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, lstSauveEntete)
                    Buzzer(P.PicUsed)
                    Exit Sub
                End If
            End If
            lstTrace.Add(New String() {"IsQuotaOK", cStopWatch.ElapsedMilliseconds.ToString})
            cStopWatch.Reset()
            cStopWatch.Start()
        End If
        '---- ANOMALIE SOLDE ----
        If P.Etape = PassageSelf.EtapeTraitement.Solde Then
            'garde l'ordre des etapes en cas d'ajout
            If P.PicUsed.Application = 19 OrElse P.PicUsed.Application = 22 Then P.Etape = PassageSelf.EtapeTraitement.Seuil Else P.Etape = PassageSelf.EtapeTraitement.Fin
            ' Applications 19 and 22 go on to the purse-threshold stage, and all others go
            ' straight to Fin. Flat-rate days and special cases skip the balance test.
            If Not P.IsJourForfait AndAlso Not P.Hote_Cas_Particulier Then
                If Not bIgnorerAnomalie AndAlso Not P.IsSoldeSuffisant AndAlso (Not bAutoriserPassageBorne OrElse (bAutoriserPassageBorne AndAlso bControleSoldeActif)) Then
                    ' An insufficient balance is refused only when the meal is not reserved.
                    If Not P.RepasReserve Then 'Bug Prix boisson 000 - Heureusement que cas rare car si deux appli la problématique serait la même   
                        ' The pending encashment is fetched here and kept on P. The Fin display
                        ' later uses it instead of the usual balance lines.
                        P.MntEncaissAttente = VELRELIA.Global.Data.GetMntEncaissAttente(1, P.Hote_Id, P.Etab_Id, P.Hote_EleCom)
                        ' A pending amount above 0 lets the pass through when allowed for the host
                        ' type: commensals use bAutoriseSurEncaisEttenteCOM, and Personnel and
                        ' Enfant share bAutoriseSurEncaisEttenteELV. Example: a commensal with 500
                        ' pending passes with the COM flag on and is refused with key "12" with it
                        ' off.
                        If Not (P.MntEncaissAttente > 0 AndAlso ((P.Hote_EleCom = TypeHote.Commensaux AndAlso Variables.ConfigEVROTEC.Value("bAutoriseSurEncaisEttenteCOM", False)) OrElse ((P.Hote_EleCom = TypeHote.Personnel OrElse P.Hote_EleCom = TypeHote.Enfant) AndAlso Variables.ConfigEVROTEC.Value("bAutoriseSurEncaisEttenteELV", False)))) Then
                            MsgRetour = rmAnomalie.GetString(12)
                            P.ListeAnomalie.Add(Anomalie.SoldeInsuffisant)
                            P.CtrlPassage.ForcagePossible = P.IsAnomalieForcable(Anomalie.SoldeInsuffisant)
                            P.CtrlPassage.MessageL2 = IIf(bCasParticulierSelf, MsgAnomalieNonAfficher, MsgRetour)
                            P.CtrlPassage.AccesRefuse()
                            Trans_Afficher(P.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, lstSauveEntete)
                            Buzzer(P.PicUsed)
                            Exit Sub
                        End If
                    End If
                End If
            End If
            lstTrace.Add(New String() {"IsSoldeSuffisant", cStopWatch.ElapsedMilliseconds.ToString})
            cStopWatch.Reset()
            cStopWatch.Start()
        End If

        '---- ANOMALIE SEUIL DE PORTEFEUIL ----
        If P.Etape = PassageSelf.EtapeTraitement.Seuil Then
            ' Reached only for applications 19 and 22. iSeuilPreControle 0 turns the stage off.
            P.Etape = PassageSelf.EtapeTraitement.Fin
            Dim iSeuilPreControle As Integer = VELRELIA.Global.Variables.ConfigEVROTEC.Value("iSeuilPreControle", 0)
            ' Application 22 tests the threshold even on flat-rate days. Example: threshold 300
            ' and SoldeArgent 250 refuses. FondPorteMonnaie is recorded, while forcability is
            ' looked up for SoldeInsuffisant.
            If iSeuilPreControle <> 0 AndAlso (Not P.IsJourForfait OrElse P.PicUsed.Application = 22) AndAlso P.SoldeArgent < iSeuilPreControle Then
                MsgRetour = rmAnomalie.GetString(28)
                P.ListeAnomalie.Add(Anomalie.FondPorteMonnaie)
                P.CtrlPassage.ForcagePossible = P.IsAnomalieForcable(Anomalie.SoldeInsuffisant)
                P.CtrlPassage.MessageL2 = IIf(bCasParticulierSelf, MsgAnomalieNonAfficher, MsgRetour)
                P.CtrlPassage.AccesRefuse()
                Trans_Afficher(P.PicUsed, MsgRetour, MsgCarteRefuse, VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge, lstSauveEntete)
                Buzzer(P.PicUsed)
                Exit Sub
            End If
            lstTrace.Add(New String() {"iSeuilPreControle", cStopWatch.ElapsedMilliseconds.ToString})
            cStopWatch.Reset()
            cStopWatch.Start()
        End If

        ' Moving to Sauvegarde makes any further call on this passage do nothing.
        If P.Etape = PassageSelf.EtapeTraitement.Fin Then
            P.Etape = PassageSelf.EtapeTraitement.Sauvegarde

            ' Applications 19 and 22 open at once, count the meal and write only a
            ' TSC_JournalPreControl row with PrixRepas. There is no SauvePassage, ticket or timing
            ' file, and PassageEnCours is cleared.
            If P.PicUsed.Application = 19 OrElse P.PicUsed.Application = 22 Then
                'Script... lecteur ouvre porte dès carte passé...
                P.CtrlPassage.AccesPermis()
                LaisserPasser(P.PicUsed)
                Trans_Afficher(P.PicUsed, P.Hote_EleNom & " " & P.Hote_ElePre, "ACCES AUTORISE", 1, lstSauveEntete)
                BorneSelf(P.PicUsed.Borne).AjouterRepas(P.Hote_EleCom)
                fMain.SauveWebSelf()
                SauvePassagePreControl(P.PrixRepas, P.Borne, P.Hote_Id)
                lstTrace.Add(New String() {"AccesSelf/AccesCafet", cStopWatch.ElapsedMilliseconds.ToString})
                cStopWatch.Reset()
                cStopWatch.Start()
                BorneSelf(P.PicUsed.Borne).PassageEnCours = Nothing
                Exit Sub
            End If

            ' Profile bit 5 keeps the gate shut here. Otherwise LaisserPasser is called before the
            ' save, so a failed save below only asks for the card again.
            If Not IsBitTrue(P.HoteProfil_Self, 5) Then LaisserPasser(P.PicUsed)
            lstTrace.Add(New String() {"Trans.LaisserPasser+Sauve", cStopWatch.ElapsedMilliseconds.ToString})
            cStopWatch.Reset()
            cStopWatch.Start()
            ' The save result is read from ErreurSauvegarde, not from a return value. On failure
            ' forcing is disabled and the passage is dropped without counters or ticket.
            P.SauvePassage()
            If P.ErreurSauvegarde = True Then
                P.CtrlPassage.MessageL2 = "Serveur indisponible"
                P.CtrlPassage.PresenterCarte()
                P.CtrlPassage.ForcagePossible = False
                Trans_Afficher(P.PicUsed, "Serveur indispo." & "", "REPASSER CARTE", VELRELIA.DriverPIC.frmTransPIC.Voyant.Rouge)
                Buzzer(P.PicUsed)
                BorneSelf(P.PicUsed.Borne).PassageEnCours = Nothing
                Exit Sub
            End If
            P.CtrlPassage.AccesPermis()
            ' Any recorded anomaly, including auto-forced ones and CarteOublie, gives an audible
            ' signal on the reader and the PC, and a BEL character on the RS232 link when
            ' ModeRs232 is set.
            If P.ListeAnomalie.Count > 0 Then
                Trans.Beep(P.PicUsed.Adresse)
                VELRELIA.Audio.Player.JouerSonBeep()
                If ModeRs232 Then Trans.SetTrameDirectRS232(Chr(7))
            End If

            lstTrace.Add(New String() {"SauvePassage", cStopWatch.ElapsedMilliseconds.ToString})
            cStopWatch.Reset()
            cStopWatch.Start()

            BorneSelf(P.PicUsed.Borne).AjouterRepas(P.Hote_EleCom)
            fMain.Compteur.Incrementer()
            fMain.SauveWebSelf()
            MajTotCuisine(BorneSelf(P.PicUsed.Borne))
            ' The display after the pass. Special cases only set InfoL2. Flat-rate days show the
            ' pass number or "Forfait". Other days compute and show the new balance.
            If P.Hote_Cas_Particulier Then
                P.CtrlPassage.InfoL2 = "..."
            Else
                ' bSeulSolde is true when profile bit 4 is not set, the same rule GetEntete uses
                ' to add a balance line.
                Dim bSeulSolde As Boolean = Not IsBitTrue(P.HoteProfil_Self, 4)
                If P.IsJourForfait Then
                    If P.Hote_Carte_Pass AndAlso P.GetNbPassagesHote > 0 Then
                        Trans_Afficher(P.PicUsed, P.Hote_EleNom & " " & P.Hote_ElePre, "Passage " & (P.GetNbPassagesHote + 1) & " " & MsgOk, 1, lstSauveEntete, True)
                    Else
                        Trans_Afficher(P.PicUsed, P.Hote_EleNom & " " & P.Hote_ElePre, "Forfait " & MsgAccesPermis, 1, lstSauveEntete, True)
                    End If
                Else
                    ' The new balances are derived before they are shown. Example: SoldeRepas 5,
                    ' SoldeArgent 1000 and PrixDernierRepas 350 give NewSoldeRepas "4 " followed
                    ' by the usage abbreviation and NewSoldeArgent AmountToDecimal(650).
                    Dim SoldeRepasCalc As Integer = P.SoldeRepas
                    SoldeRepasCalc -= 1
                    P.NewSoldeArgent = AmountToDecimal(P.SoldeArgent - P.PrixDernierRepas)
                    P.NewSoldeRepas = SoldeRepasCalc & " " & rmUsageAbrev.GetString(CInt(UsageActuel))
                    ' The "~" test uses the balance before the decrement, so 9001 still shows "~".
                    If P.SoldeRepas > 9000 Then P.NewSoldeRepas = "~"
                    Dim SoldeAAfficher As String
                    If VELRELIA.Global.Variables.ConfigEVROTEC.Value("iSelfAfficheSolde", 0) = 0 Then
                        SoldeAAfficher = P.NewSoldeRepas
                    Else
                        SoldeAAfficher = P.NewSoldeArgent
                    End If
                    ' With a pending encashment, MessagePerso shows the new balance and the
                    ' pending amount, and InfoL2 to InfoL4 are left untouched.
                    If P.MntEncaissAttente > 0 Then
                        P.CtrlPassage.MessagePerso = "Nouveau Solde : " & P.NewSoldeArgent & P.Monnaie & ControlChars.CrLf & ControlChars.CrLf & "Encaissement(s) en attente " & ControlChars.CrLf & "de validation : " & AmountToDecimal(P.MntEncaissAttente) & P.Monnaie
                    Else
                        If bSeulSolde Then
                            P.CtrlPassage.InfoL2 = "Nouveau Solde : " & SoldeAAfficher
                            P.CtrlPassage.InfoL3 = "Nouv. Solde " & P.NewSoldeRepas
                            If SoldeRepasCalc >= 0 Then P.CtrlPassage.InfoL4 = "Reliquat " & AmountToDecimal(P.SoldeReliquat) & P.Monnaie Else P.CtrlPassage.InfoL4 = ""
                        End If
                    End If
                    ' Adds the pass-count line only if TraiterPassage has not already added one.
                    ' It uses GetNbPassagesHote without +1, unlike the earlier line.
                    If P.GetNbPassagesHote > 1 AndAlso Not P.CtrlPassage.InfoL1.Contains("ème passage") Then
                        P.CtrlPassage.InfoL1 &= ControlChars.CrLf & P.GetNbPassagesHote & "ème passage"
                    End If

                    Dim bMasquerSolde As Boolean = VELRELIA.Global.Variables.ConfigEVROTEC.Value("bNoSoldeAfficheur", False)
                    ' The top-up warning appears when nothing is pending and the decremented meal
                    ' balance is at or under ExploitSelf_Seuil_Averto. Example: warning level 2
                    ' and SoldeRepasCalc 2 warns and adds a BeepBis.
                    If P.MntEncaissAttente = 0 AndAlso SoldeRepasCalc <= P.ExploitSelf.ExploitSelf_Seuil_Averto Then
                        If bSeulSolde Then
                            P.CtrlPassage.MessagePerso = "Veuillez recharger votre compte SVP" & ControlChars.CrLf & "Solde : " & P.NewSoldeArgent & P.Monnaie
                        Else
                            P.CtrlPassage.MessagePerso = "Veuillez recharger votre compte SVP"
                        End If
                        ' bNoSoldeAfficheur hides the balance on the reader. Otherwise
                        ' RemoveSoldeEntete strips the header's old balance so only the new one
                        ' appears.
                        If bMasquerSolde Then
                            Trans_Afficher(P.PicUsed, "Rechargez compte SVP", P.Hote_EleNom & " " & P.Hote_ElePre, 1, lstSauveEntete, False)
                        Else
                            RemoveSoldeEntete(lstSauveEntete) ' le solde est affiché dans la ligne 3
                            Trans_Afficher(P.PicUsed, "Rechargez compte SVP", "Nouv. Solde " & SoldeAAfficher, 1, lstSauveEntete, False)
                        End If
                        Trans.BeepBis(P.PicUsed.Adresse)
                    Else
                        ' Repeat passes show "Passage n OK". A first pass shows name + "Passage
                        ' OK" when profile bit 4 is set, or the balance line otherwise. Where
                        ' delLigne1 is True, the name is not added again because GetEntete already
                        ' put it first in the header.
                        If P.GetNbPassagesHote > 0 Then
                            If bMasquerSolde Then
                                Trans_Afficher(P.PicUsed, P.Hote_EleNom & " " & P.Hote_ElePre, "Passage " & (P.GetNbPassagesHote + 1) & " " & MsgOk, 1, lstSauveEntete, True)
                            Else
                                RemoveSoldeEntete(lstSauveEntete) ' le solde est affiché dans la ligne 3
                                Trans_Afficher(P.PicUsed, "Solde " & SoldeAAfficher, "Passage " & (P.GetNbPassagesHote + 1) & " " & MsgOk, 1, lstSauveEntete, False)
                            End If
                        Else : If Not bSeulSolde Then
                                Trans_Afficher(P.PicUsed, P.Hote_EleNom & " " & P.Hote_ElePre, "Passage " & MsgOk, 1, lstSauveEntete, True)
                            Else
                                RemoveSoldeEntete(lstSauveEntete) ' le solde est affiché dans la ligne 3
                                Trans_Afficher(P.PicUsed, P.Hote_EleNom & " " & P.Hote_ElePre, "Solde " & SoldeAAfficher & " " & MsgOk, 1, lstSauveEntete, True)
                            End If
                        End If
                    End If
                End If
                lstTrace.Add(New String() {"AfficheSOLDE", cStopWatch.ElapsedMilliseconds.ToString})
                cStopWatch.Reset()
            End If

            ' The ticket is printed only after the save succeeded and the display is done.
            P.ImprimerTicket()
            cStopWatch.Stop()
            ' Index 1 places the anomaly flag right after the card row, before the per-stage
            ' timings.
            lstTrace.Insert(1, New String() {"Anomalie", (P.ListeAnomalie.Count > 0).ToString})
            TraceTempsTraitement()
            P.CtrlPassage.SauveWebSelfPassage()

            ' Clearing the passage here means the next card on this terminal has nothing pending
            ' to save as an anomaly.
            BorneSelf(P.PicUsed.Borne).PassageEnCours = Nothing 'PRI 86632
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Removes every header entry whose lower-case text contains "solde", such as "Solde 12 R".
    ''' "Enc. en attente" lines are kept.
    ''' </summary>
    Private Sub RemoveSoldeEntete(ByRef entete As List(Of String))
        ' The loop goes backwards so that RemoveAt does not shift entries that are still to be
        ' checked.
        For i As Integer = entete.Count - 1 To 0 Step -1
            Dim indiceSolde As Integer = entete.Item(i).ToLower.IndexOf("solde")
            If indiceSolde > -1 Then entete.RemoveAt(i)
        Next
    End Sub

    ''' <summary>
    ''' Renvoit le numéro de borne d'un lecteur biométrie à partir de son adresse PIC. 
    ''' Renvoit 0 en cas d'erreur
    ''' </summary>
    ''' <param name="sLecteurATraiter">Adresse PIC du lecteur biométrie</param>
    ''' <returns>Le numéro de borne demandée, 0 s'il n'est pas trouvé</returns>
    Private Function Biometrie_GetBorne(ByVal sLecteurATraiter As String) As Integer
        ' Returns the terminal of the first reader whose Adresse equals the given text, compared
        ' after VB's implicit conversion. The caller receives 0 when none matches.
        For Each oPic As VELRELIA.DriverPIC.CartePIC In Trans.CartesPIC.Values
            If oPic.Adresse = sLecteurATraiter Then Return oPic.Borne
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Renvoit la liste des lecteurs biométrie déclarés dans la CNFIPK, sous la forme d'une string seperated with comma
    ''' </summary>
    Friend Function Biometrie_GetLecteursDepuisEVROTEC(ByVal bInclureBorne As Boolean) As String
        ' Scans slots 0 to iSelfBioPotentiels-1. Each checked slot adds its iSelfBio_Pic address
        ' (default: the slot index) and, when asked, "|terminal". Example: slots 0 and 2 checked
        ' with addresses 12 and 14 on terminals 1 and 2 give "12|1,14|2". An empty string means no
        ' reader.
        Dim lecteurs As String = ""
        Dim iNbLecteursMax As Integer = VELRELIA.Global.Variables.ConfigEVROTEC.Value("iSelfBioPotentiels", 0)
        For i As Integer = 0 To iNbLecteursMax - 1
            If VELRELIA.Global.Variables.ConfigEVROTEC.Value("iSelfBio_Checked" & i.ToString, False) Then
                If lecteurs.Length > 0 Then lecteurs += ","
                lecteurs += CStr(VELRELIA.Global.Variables.ConfigEVROTEC.Value("iSelfBio_Pic" & i.ToString, i))
                If bInclureBorne Then lecteurs &= ("|" & CStr(Biometrie_GetBorne(CStr(VELRELIA.Global.Variables.ConfigEVROTEC.Value("iSelfBio_Pic" & i.ToString, i)))))
            End If
        Next
        Return lecteurs
    End Function

    ''' <summary>
    ''' ajuste le seuil de rejet des lecteurs biometriques, en fonction des beoins espéré
    ''' </summary>
    Friend Function Biometrie_AdapterSeuil() As Boolean
        ' Does nothing and returns True when the feature is off or no reader is configured. It
        ' returns False only when the journal query fails. Reader errors are reported in message
        ' boxes, yet the function still returns True.
        If Not VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfBioAdapterSeuil", False) Then Return True

        Dim lstLecteurs As String = Biometrie_GetLecteursDepuisEVROTEC(False)
        If lstLecteurs.Trim.Length = 0 Then Return True

        Dim arrLecteurs() As String = lstLecteurs.Split(",")
        Dim iNbJoursSansPassageAvantOptimisation As Integer = VELRELIA.Global.Variables.ConfigEVROTEC.Value("iSelfBioAdapterSeuilNbJoursSansPassage", 10)
        Dim iNbJoursAvecSeuilModifie As Integer = VELRELIA.Global.Variables.ConfigEVROTEC.Value("iSelfBioAdapterSeuilNbJoursAvecSeuilModifie", 10)
        Dim iSeuilLecteur As Integer = VELRELIA.Global.Variables.ConfigEVROTEC.Value("iSelfBioAdapterSeuilSeuilModifie", 200)
        Dim iSeuilLecteurClassique As Integer = VELRELIA.Global.Variables.ConfigEVROTEC.Value("iSelfBioAdapterSeuilSeuilClassique", 100)

        Dim dNow As DateTime = Now
        Dim ds As New DataSet, sSql As String
        '* Récupère la date du dernier passage 
        sSql = " SELECT MAX(Journal_Date_Heure_Action) AS Dernier_Passage "
        ' Takes the most recent AccesSelf action from the journal.
        sSql &= "   FROM TSC_Journal "
        sSql &= " WHERE Journal_Acte = " & Acte.AccesSelf
        ' MAX over no matching rows yields one row holding NULL, so an empty journal takes the
        ' Else branch below rather than the first one.
        If Not Variables.BDD.ExecuteSelect(sSql, "DateDernierPassage", ds) Then Return False

        Dim bSansErreur As Boolean = True
        ' The tag file marks that the modified threshold is in force. Its last-write time dates
        ' that change.
        Dim sFichierTagSeuilOptimise As String = GetNomFichierBioAdapterSeuilTag()
        ' When the last pass is older than iSelfBioAdapterSeuilNbJoursSansPassage days, every
        ' reader gets iSelfBioAdapterSeuilSeuilModifie (default 200).
        If ds.Tables(0).Rows.Count = 0 OrElse (Not IsDBNull(ds.Tables(0).Rows(0).Item("Dernier_Passage")) AndAlso CDate(ds.Tables(0).Rows(0).Item("Dernier_Passage")) < Now.AddDays(-iNbJoursSansPassageAvantOptimisation)) Then
            '* Optimise les seuils de lecture si personne ne passe depuis un certain temps
            fSplash.Message = rmMsg.GetString("splash_opti_lect_bio")
            For Each s As String In arrLecteurs
                If Not oBiometrie.Exec_ModifierSeuilBiometrie(CInt(s.Trim), iSeuilLecteur) Then
                    System.Windows.Forms.MessageBox.Show("Erreur lors de la modification du seuil de rejet" & ControlChars.CrLf & "du lecteur d'adresse PIC n°" & s.Trim, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    bSansErreur = False
                End If
            Next
            ' The tag is recreated only if every reader accepted the value. Deleting it first
            ' gives it a fresh timestamp.
            If bSansErreur Then
                If System.IO.File.Exists(sFichierTagSeuilOptimise) Then System.IO.File.Delete(sFichierTagSeuilOptimise)
                System.IO.File.Create(sFichierTagSeuilOptimise).Close()
            End If
        Else
            '* Optimise à nouveau les seuils de lecture au bout d'un certain temps
            If System.IO.File.Exists(sFichierTagSeuilOptimise) AndAlso System.IO.File.GetLastWriteTime(sFichierTagSeuilOptimise) < Now.AddDays(-iNbJoursAvecSeuilModifie) Then
                ' Once the tag is older than iSelfBioAdapterSeuilNbJoursAvecSeuilModifie days, the
                ' readers go back to iSelfBioAdapterSeuilSeuilClassique (default 100).
                fSplash.Message = rmMsg.GetString("splash_opti_lect_bio")
                For Each s As String In arrLecteurs
                    If Not oBiometrie.Exec_ModifierSeuilBiometrie(CInt(s.Trim), iSeuilLecteurClassique) Then
                        System.Windows.Forms.MessageBox.Show("Erreur lors de la modification du seuil de rejet" & ControlChars.CrLf & "du lecteur d'adresse PIC n°" & s.Trim, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        bSansErreur = False
                    End If
                Next
                ' The tag is removed only after all readers accepted the usual value. Otherwise it
                ' stays, and the reset is tried again on the next call.
                If bSansErreur Then System.IO.File.Delete(sFichierTagSeuilOptimise)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' transmet toutes les mains enregstrées des lecteurs biemétriques à tous les lecteurs biometriques 
    ''' </summary>
    Friend Function Biometrie_PropagerNouvellesMains() As Boolean
        ' Returns False if any reader reports a failure, and True when no reader is configured.
        Dim bSansErreur As Boolean = True
        Dim lstLecteurs As String = Biometrie_GetLecteursDepuisEVROTEC(True)
        If lstLecteurs.Trim.Length > 0 Then
            fSplash.Message = rmMsg.GetString("splash_propagation_nouvelles_mains")
            Dim arrLecteurs() As String = lstLecteurs.Split(",")
            Dim arrUnLecteur() As String

            ' bResteRecherche is False, meaning the whole set is spread, only when both
            ' bSelfBioSvg and bSelfBioPropagerMains are set. Otherwise only new hands are looked
            ' for.
            Dim bResteRecherche As Boolean = False 'True si l'on cherche les nouvelles mains, False on répand tout
            If VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfBioSvg", False) AndAlso VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfBioPropagerMains", False) Then
                bResteRecherche = False
            Else
                bResteRecherche = True
            End If

            ' Each entry has the form "address|terminal" from
            ' Biometrie_GetLecteursDepuisEVROTEC(True).
            For Each s As String In arrLecteurs
                arrUnLecteur = s.Split("|")
                If Not oBiometrie.Biometrie_Propager(arrUnLecteur(0), CInt(arrUnLecteur(1)), bResteRecherche) Then bSansErreur = False
            Next
        End If
        Return bSansErreur
    End Function

    ''' <summary>
    ''' Always returns True. Nothing happens unless bSelfBioSvg is set and no synchronisation is
    ''' already running.
    ''' </summary>
    Friend Function Biometrie_SynchroniserAutomatiquement(ByVal bCouperTrans As Boolean) As Boolean
        If bBiometrieSynchroEnCours Then Return True
        If VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfBioSvg", False) Then
            Dim iFrequence As Integer = VELRELIA.Global.Variables.ConfigEVROTEC.Value("iSelfBioSvgFrequence", 12)
            ' In September, the presence of the threshold tag switches the frequency to code 3.
            If Now.Month = 9 Then
                Dim sNomFichierTagOptimisation As String = GetNomFichierBioAdapterSeuilTag()
                If sNomFichierTagOptimisation.Length > 0 AndAlso System.IO.File.Exists(sNomFichierTagOptimisation) Then iFrequence = 3
            End If
            Dim dateDerniereSynchro As DateTime = Now
            ' Frequency codes map to look-back periods: 3 is 1 day, 11 is 7 days, 12 is 1 month,
            ' 13 is 3 days and 15 is 1 year. Any other code leaves the reference at Now.
            Select Case iFrequence
                Case 3
                    dateDerniereSynchro = Now.AddDays(-1)
                Case 11
                    dateDerniereSynchro = Now.AddDays(-7)
                Case 12
                    dateDerniereSynchro = Now.AddMonths(-1)
                Case 13
                    dateDerniereSynchro = Now.AddDays(-3)
                Case 15
                    dateDerniereSynchro = Now.AddYears(-1)
            End Select
            '20h par securité
            dateDerniereSynchro = dateDerniereSynchro.AddHours(20)
            ' The reference is moved 20 hours later. Example: code 3 gives now - 24h + 20h = now -
            ' 4h, so a tag written 5 hours ago triggers a save and one written 3 hours ago does
            ' not. A missing tag always triggers.
            If Not System.IO.File.Exists(sFichierLastSvgTag) OrElse System.IO.File.GetLastWriteTime(sFichierLastSvgTag) <= dateDerniereSynchro Then
                Dim sLecteurs As String = Biometrie_GetLecteursDepuisEVROTEC(True)
                If sLecteurs.Trim.Length > 0 Then
                    Dim arrLecteurs() As String = sLecteurs.Split(","), arrUnLecteur() As String
                    ' When asked, the link to the readers is closed for the duration and reopened
                    ' with InitTrans afterwards. A wait message is shown on display control 1.
                    bBiometrieSynchroEnCours = True
                    Dim bResult As Boolean = True
                    If bCouperTrans Then CloseTrans()
                    HtCtrlAff.Item(1).MessageL3 = rmMsg.GetString("patienter") & " ..."
                    ' Each reader's hands are saved into sSelfBioSvgRepertoire, or into the
                    ' built-in default path.
                    Dim sCheminSvgBio As String = VELRELIA.Global.Variables.ConfigEVROTEC.Value("sSelfBioSvgRepertoire", "C:\VELRELIA\SOS\Biometrie")
                    For Each sLecteur As String In arrLecteurs
                        arrUnLecteur = sLecteur.Split("|")
                        '* Sauvegarde toutes les mains des lecteurs biométriques
                        If Not oBiometrie.Biometrie_Sauvegarder(arrUnLecteur(0), CInt(arrUnLecteur(1)), sCheminSvgBio) Then bResult = False
                    Next
                    '* Propage toutes les nouvelles mains à tous les lecteurs biométriques
                    If VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfBioPropagerMains", False) Then
                        For Each sLecteur As String In arrLecteurs
                            arrUnLecteur = sLecteur.Split("|")
                            If Not oBiometrie.Biometrie_Propager(arrUnLecteur(0), CInt(arrUnLecteur(1)), False) Then bResult = False
                        Next
                    End If
                    HtCtrlAff.Item(1).MessageL3 = ""
                    If bCouperTrans Then InitTrans()
                    ' The tag is deleted and recreated only when every save and propagation
                    ' succeeded, so a failed run is retried on the next call.
                    If System.IO.File.Exists(sFichierLastSvgTag) Then System.IO.File.Delete(sFichierLastSvgTag)
                    If bResult Then System.IO.File.Create(sFichierLastSvgTag).Close()
                    bBiometrieSynchroEnCours = False
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Example: a configuration file named Self.ini gives AppDir\BioAdapterSeuil_Self.tag.
    ''' </summary>
    Private Function GetNomFichierBioAdapterSeuilTag() As String
        ' One tag per EVROTEC configuration file, kept in AppDir.
        Return System.IO.Path.Combine(VELRELIA.Global.Variables.AppDir, "BioAdapterSeuil_" & System.IO.Path.GetFileNameWithoutExtension(VELRELIA.Global.Variables.ConfigEVROTEC.NameFile) & ".tag")
    End Function

    ''' <summary>
    ''' Uses the terminal's Lecteur1 address as the key into Trans.CartesPIC.
    ''' </summary>
    Friend Function GetFirstLecteurBorne(ByVal iNumBorne As Integer) As VELRELIA.DriverPIC.CartePIC
        Dim iPic As Integer = BorneSelf(iNumBorne).Lecteur1, Carte As VELRELIA.DriverPIC.CartePIC = Trans.CartesPIC(iPic)
        Return Carte
    End Function

    ''' <summary>
    ''' Returns True when the card was handled here as a special card. It returns False for
    ''' non-numeric cards, in pointing mode, and for GestionBDDLight or any non-special result.
    ''' </summary>
    Public Function IsCarteSpeciale(ByVal Carte As String, ByVal PIC As VELRELIA.DriverPIC.CartePIC) As Boolean
        Dim CarteLue As Integer = 0
        If Not Integer.TryParse(Carte, CarteLue) Then Return False
        If LigneDeCmd.ModePointage Then Return False
        Dim enCarteSpeciale As CarteSpeciale = VELRELIA.Global.Data.IsCarteSpeciale(CInt(Carte))
        Select Case enCarteSpeciale
            Case VELRELIA.Global.CarteSpeciale.GestionBDDLight : Return False
            Case VELRELIA.Global.CarteSpeciale.BloquerBorne
                ' Each BloquerBorne card toggles the terminal's Active flag and announces the new
                ' state on screen and reader.
                BorneSelf(PIC.Borne).Active = Not BorneSelf(PIC.Borne).Active
                If BorneSelf(PIC.Borne).Active Then
                    fMain.AfficherMessage("Borne " & PIC.Borne & " débloquée. Les passages sont autorisés")
                    Trans_Afficher(PIC, "Borne en fonction", "Passage Autorise")
                Else
                    fMain.AfficherMessage("Borne " & PIC.Borne & " bloquée. Les passages sont refusés")
                    Trans_Afficher(PIC, "Borne bloquee", "Passage imposssible")
                End If
            Case VELRELIA.Global.CarteSpeciale.FinService
                ' Static flag: the first FinService card asks for confirmation and the next one
                ' calls fMain.Quitter. It is never reset, so the confirming card may come at any
                ' later time.
                Static bConfirmerCloture As Boolean
                If bConfirmerCloture Then
                    fMain.Quitter()
                Else
                    fMain.AfficherMessage("Clôturer le repas ? Repasser la carte pour confirmer")
                    Trans_Afficher(PIC, "Cloturer le repas ?", "Confirmer SVP")
                    bConfirmerCloture = True
                End If
            Case VELRELIA.Global.CarteSpeciale.Forcage
                If BorneSelf(PIC.Borne).PassageEnCours Is Nothing Then
                    fMain.AfficherMessage("Carte de forçage n° " & Carte)
                    Trans_Afficher(PIC, "Carte de forcage", Carte)
                Else
                    ' With a refused passage still pending on the terminal, the forcing card hands
                    ' it to fMain.ForcerBorne together with the bSelfIgnoreAutreAnomalie setting.
                    ' Without one, it just shows its own number.
                    fMain.ForcerBorne(PIC.Borne, VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfIgnoreAutreAnomalie", False))
                End If
            Case VELRELIA.Global.CarteSpeciale.LastPassage
                Dim sLibUsage As String = Nothing, sLib As String = Nothing, sDate As String = Nothing
                fMain.VisuPassage.GetLastPassage(1, sLibUsage, sLib, sDate) 'PRI 75208
                ' An empty usage label from GetLastPassage means no pass has been recorded yet.
                If sLibUsage = "" Then
                    Trans_Afficher(PIC, "Dernier passage", "AUCUN")
                Else
                    Trans_Afficher(PIC, "Borne " & PIC.Borne & "   " & sDate, sLibUsage & " " & sLib)
                End If

            Case VELRELIA.Global.CarteSpeciale.PlageHoraire
                ' Toggles the flag that the time-slot stage of TesterDroitsConvive tests.
                PlageHoraireActive = Not PlageHoraireActive
                If PlageHoraireActive Then
                    fMain.AfficherMessage("les Plages Horaires sont en service")
                    Trans_Afficher(PIC, "les Plages Horaires", "sont en service")
                Else
                    fMain.AfficherMessage("les Plages Horaires sont désactivées")
                    Trans_Afficher(PIC, "les Plages Horaires", "sont HORS FONCTION")
                End If
            Case VELRELIA.Global.CarteSpeciale.Reserv
                If ListAppli(2).IsActivate Then
                    ' The reservation toggle works only while ListAppli(2) is active. Otherwise
                    ' the card is still treated as handled but does nothing.
                    IgnorerReserv = Not IgnorerReserv
                    If IgnorerReserv Then
                        fMain.AfficherMessage("les Réservations sont désactivées")
                        Trans_Afficher(PIC, "les Réservations", "sont desactivees")
                    Else
                        fMain.AfficherMessage("les Réservations sont en service")
                        Trans_Afficher(PIC, "les Réservations", "sont en service.")
                    End If
                End If

            Case VELRELIA.Global.CarteSpeciale.NbRepas
                ' The total shown is today's host meals plus disposable-card meals for AccesSelf
                ' and the current usage.
                Dim nbrepas As Integer = VELRELIA.Global.Resto.GetTotalRepas(Now, Acte.AccesSelf, UsageActuel)
                nbrepas += CarteJetable.GetTotalRepas(Now, Acte.AccesSelf, UsageActuel)
                Trans_Afficher(PIC, "Total Repas", nbrepas)
            Case VELRELIA.Global.CarteSpeciale.NbReserv
                Trans_Afficher(PIC, "Total Reservations", VELRELIA.Global.Reserv.GetTotalReserv(Now, Appli.Self, UsageActuel))
            Case VELRELIA.Global.CarteSpeciale.VerrouillerClavier
                If fMain.VerrouClavier.Verrouille Then
                    fMain.ClavierDeverrouille()
                Else
                    fMain.VerrouillerClavier()
                End If
            Case Else 'VELRELIA.Global.CarteSpeciale.Aucune
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Pointing mode always counts as light mode. A network path returns iModeSynchro converted to
    ''' Boolean (any non-zero value is True). A USB or URL path returns True. Every other setup
    ''' returns False.
    ''' </summary>
    Public Function IsModeBDDLight() As Boolean
        If LigneDeCmd.ModePointage Then Return True
        '* Vérifie si l'EVROTEC est en mode synchro
        If VELRELIA.Global.Variables.ConfigEVROTEC.Value("bCheminReseau", False) Then
            Return VELRELIA.Global.Variables.ConfigEVROTEC.Value("iModeSynchro", False)
        ElseIf VELRELIA.Global.Variables.ConfigEVROTEC.Value("bCheminUSB", False) OrElse VELRELIA.Global.Variables.ConfigEVROTEC.Value("bCheminURL", False) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Meal start marker saved in InitRepas.Tag by SetTagRepas and read back by GetTagRepas.
    ''' </summary>
    Public Structure sTagRepas
        Dim [Date] As DateTime
        Dim Heure As DateTime
        Dim Repas As VELRELIA.Global.Usage
    End Structure

    Public Sub SetTagRepas()
        Dim tag As New System.IO.StreamWriter(AppDir & "\InitRepas.Tag", False)
        ' The short date and time strings are converted back to DateTime on assignment, so Date
        ' holds today at midnight and Heure has no seconds.
        TagRepas.Date = Now.ToShortDateString
        TagRepas.Heure = Now.ToShortTimeString
        TagRepas.Repas = UsageActuel
        tag.WriteLine(TagRepas.Date)
        tag.WriteLine(TagRepas.Heure)
        tag.WriteLine(TagRepas.Repas)
        tag.Flush()
        tag.Close()
    End Sub

    ''' <summary>
    ''' Reads the three lines in order and stops at the first invalid one. Fields read before it
    ''' keep their new values and later ones keep their old ones. Example: a valid date followed by
    ''' a bad time updates only Date.
    ''' </summary>
    Public Sub GetTagRepas()
        If Not System.IO.File.Exists(AppDir & "\InitRepas.Tag") Then Exit Sub
        Dim Tag As New System.IO.StreamReader(AppDir & "\InitRepas.Tag")
        Dim Buffer As String
        Buffer = Tag.ReadLine
        If IsDate(Buffer) Then TagRepas.Date = CDate(Buffer) Else Tag.Close() : Exit Sub
        Buffer = Tag.ReadLine
        If IsDate(Buffer) Then TagRepas.Heure = CDate(Buffer) Else Tag.Close() : Exit Sub
        Buffer = Tag.ReadLine
        If IsNumeric(Buffer) Then TagRepas.Repas = CInt(Buffer) Else Tag.Close() : Exit Sub
        Tag.Close()
    End Sub

    ''' <summary>
    ''' Builds the reader header: name, division, then either the pass number or "Forfait" on
    ''' flat-rate days, or balance lines. Example: a non-flat-rate day with bit 4 unset and nothing
    ''' pending gives name, division and "Solde …", then an empty line.
    ''' </summary>
    Private Function GetEntete(ByVal P As PassageSelf) As List(Of String)
        Dim lst As New List(Of String)
        Dim bSeulSolde As Boolean = Not IsBitTrue(P.HoteProfil_Self, 4)
        lst.Add(P.Hote_EleNom & " " & P.Hote_ElePre)
        lst.Add("Division " & P.Division_Divcod)
        If P.IsJourForfait Then
            If P.Hote_Carte_Pass AndAlso P.GetNbPassagesHote() > 0 Then
                lst.Add("Passage " & (P.GetNbPassagesHote + 1).ToString)
            Else
                lst.Add("Forfait")
            End If
        Else
            Dim SoldeAAfficher As String
            If VELRELIA.Global.Variables.ConfigEVROTEC.Value("iSelfAfficheSolde", 0) = 0 Then
                SoldeAAfficher = P.SoldeRepas & " " & rmUsageAbrev.GetString(CInt(UsageActuel))
            Else : SoldeAAfficher = AmountToDecimal(P.SoldeArgent) & P.Monnaie
            End If
            If P.MntEncaissAttente > 0 Then
                lst.Add("Solde " & AmountToDecimal(P.SoldeArgent) & P.Monnaie)
                lst.Add("Enc. en attente " & AmountToDecimal(P.MntEncaissAttente) & P.Monnaie)
            ElseIf bSeulSolde Then
                lst.Add("Solde " & SoldeAAfficher)
            End If
        End If

        ' The padding adds one empty entry at most. Trans_Afficher then appends ligne1 and ligne2
        ' after it.
        If lst.Count < 6 Then lst.Add("")
        Return lst
    End Function

    ''' <summary>
    ''' Initialise la liste des passages à partir de la reprise sur 
    ''' </summary>
    Public Sub RepriseRepas()
        ' Rebuilds the counters when a meal starts or resumes. The counter label comes from the
        ' current usage, or shows the waiting text when there is none, and the counters are reset.
        Dim bResetCarteOup As Boolean = True
        Dim TotTotalRp As Integer

        If UsageActuel <> VELRELIA.Global.Usage.Aucun Then fMain.Compteur.Libelle = rmUsage.GetString(CInt(UsageActuel)) Else fMain.Compteur.Libelle = rmMsg.GetString("attente_horaire")
        fMain.Compteur.RAZ()
        Trans.RazCompteurCuisine()

        For NumBorne As Integer = 1 To BorneSelf.Count
            Dim b As VELRELIA.ControlsActif.TS_Borne = BorneSelf(NumBorne)
            Dim TotalRp As Integer = 0
            ' In pointing mode only terminal 1 gets a total, read from the pointing file.
            ' Otherwise each terminal's totals per host type and for disposable cards are read
            ' from the database and stored on the terminal.
            If LigneDeCmd.ModePointage Then
                If NumBorne = 1 Then TotalRp = FileModePointage.Passages
            Else
                b.TotalEleves = VELRELIA.Global.Resto.GetTotalRepas(Now, Acte.AccesSelf, UsageActuel, TypeHote.Personnel, NumBorne)
                TotalRp += b.TotalEleves
                b.TotalCommensaux = VELRELIA.Global.Resto.GetTotalRepas(Now, Acte.AccesSelf, UsageActuel, TypeHote.Commensaux, NumBorne)
                TotalRp += b.TotalCommensaux
                b.TotalStagiaires = VELRELIA.Global.Resto.GetTotalRepas(Now, Acte.AccesSelf, UsageActuel, TypeHote.Enfant, NumBorne)
                TotalRp += b.TotalStagiaires
                b.TotalJetables = CarteJetable.GetTotalRepas(Now, Acte.AccesSelf, UsageActuel, NumBorne)
                TotalRp += b.TotalJetables
            End If
            ' Inactive terminals keep their totals but do not feed the main counter.
            If b.Active Then
                fMain.Compteur.Incrementer(TotalRp)
                fMain.SauveWebSelf()
            End If
            TotTotalRp += TotalRp
            ' Every terminal's own total is sent to its kitchen totaliser, whether or not it is
            ' active.
            Trans.Totaliser(BorneSelf(NumBorne).Totalisateur, TotalRp)
            If TotalRp > 0 Then bResetCarteOup = False
        Next
        If Not LigneDeCmd.ModePointage Then fMain.VisuPassage.RecupPassages()
    End Sub

    '* Description : Met à jour le total cuisine
    Public Sub MajTotCuisine(ByVal borne As VELRELIA.ControlsActif.TS_Borne)
        ' Sums TotalRepas over every terminal sharing this one's totaliser, itself included.
        ' Example: two terminals on totaliser 2 with 40 and 25 meals send 65.
        Dim iTot As Integer
        For Each b As VELRELIA.ControlsActif.TS_Borne In BorneSelf.Values
            If b.Totalisateur = borne.Totalisateur Then iTot += b.TotalRepas
        Next
        Trans.Totaliser(borne.Totalisateur, iTot)
    End Sub


#Region "PassagePreControl"
    '* Description : Enregistre le passage pour la prise en compte des anomalie de type quota des libre service
    Public Function PassagePreControl(ByRef Qte As Integer, ByRef Montant As Integer, ByVal Identifiant As Integer, Optional ByVal _CarteJetable As Boolean = False) As Boolean
        'Vérifie si le passage n'a pas déjà été comptabilisé
        Dim ds As New DataSet, RqSql As String
        ' Counts the journal rows and sums their amounts for one host (Hote_Id) or one disposable
        ' card (Jet_Id). Example: rows of 350 and 400 give Qte 2 and Montant 750.
        RqSql = " SELECT Sum(JournalPreControl_Mnt) As Mnt, Count(JournalPreControl_Id) As Passages "
        RqSql &= "   FROM TSC_JournalPreControl "
        RqSql &= " WHERE "
        RqSql &= IIf(_CarteJetable, " Jet_Id=", " Hote_Id=")
        RqSql &= Identifiant
        ' A failed query returns False and leaves Qte and Montant untouched.
        If Not Variables.BDD.ExecuteSelect(RqSql, "Liste", ds) Then
            Return False
        ElseIf ds.Tables(0).Rows.Count = 0 OrElse ds.Tables(0).Rows(0).Item("Passages") = 0 Then
            Qte = 0 : Montant = 0
            Return False
        Else
            Qte = CInt(ds.Tables(0).Rows(0).Item("Passages"))
            Montant = CInt(SiDbNull(ds.Tables(0).Rows(0).Item("Mnt"), RetourDbNull.Zero))
            Return True
        End If
    End Function

    '* Description : Insere une ligne dans la table pour enregistrer le passage
    Public Sub SauvePassagePreControl(ByVal Montant As Integer, ByVal Borne As Integer, ByVal Identifiant As Integer, Optional ByVal _CarteJetable As Boolean = False)
        ' Nothing is written in test mode. The identifier goes into Hote_Id or Jet_Id and the
        ' other column is Null, with the current usage, terminal, amount and time.
        If LigneDeCmd.ModeTest Then Exit Sub
        '* Inscrit les passage
        Dim strReq As String
        strReq = " INSERT INTO TSC_JournalPreControl"
        strReq &= "  (JournalPreControl_Id, JournalPreControl_Usage, JournalPreControl_Borne, Hote_Id, Jet_Id, JournalPreControl_Mnt, JournalPreControl_Date_Heure "
        strReq &= " ) VALUES ( "
        strReq &= " NextId('TSC_JournalPreControl'),"
        strReq &= CInt(UsageActuel) & ","
        strReq &= Borne & ","
        If _CarteJetable Then
            strReq &= "Null, "
            strReq &= Identifiant & ","
        Else
            strReq &= Identifiant & ","
            strReq &= "Null,"
        End If
        strReq &= Montant & ","
        strReq &= VELRELIA.Conversion.Convert.ToDateBDD(Now.ToString) & ")"
        ' A failed insert ends the method silently, and callers get no result.
        If Not Variables.BDD.ExecuteInsert(strReq) Then Exit Sub
    End Sub
#End Region


    ''' <summary>
    ''' Runs only with bSelfTraceTempsTraitement. Each call writes the values of lstTrace as one
    ''' tab-separated line to LogSelfTrace.txt and echoes each label/value pair to the console.
    ''' </summary>
    Private Sub TraceTempsTraitement()
        ' Static counter: the label line is written once per process run, on the first call, and
        ' only value lines follow.
        Static iNbTraceTemps As Integer
        If Not VELRELIA.Global.Variables.ConfigEVROTEC.Value("bSelfTraceTempsTraitement", False) Then Exit Sub
        Dim Journal As String = "", Journal2 As String = ""
        Dim File As String = AppDir & "\LogSelfTrace.txt"

        For i As Integer = 0 To lstTrace.Count - 1
            Journal &= vbTab & lstTrace(i)(0)
            Journal2 &= vbTab & lstTrace(i)(1)
            Console.WriteLine(lstTrace(i)(0) & " " & lstTrace(i)(1))
        Next
        ' Example: rows {"Hote_Carte ","1234"}, {"Anomalie","False"}, ... give a label line
        ' starting with a tab and "Hote_Carte ", then a value line with "1234" and "False" in the
        ' same columns.
        If iNbTraceTemps = 0 Then VELRELIA.IO.FileRW.AddToLogFile(File, Journal)
        iNbTraceTemps = 1
        VELRELIA.IO.FileRW.AddToLogFile(File, Journal2)
    End Sub

End Module
