Imports System.IO
Imports Cafet.modDeclarationsMatos
Imports VELRELIA.Global
Imports VELRELIA.Data
Imports VELRELIA.Affichage
Imports VELRELIA.Affichage.ImageEtiquette
Imports VELRELIA.Global.Variables
Imports VELRELIA.Ressources
Imports VELRELIA.Ressources.Ressources
Imports VELRELIA.DriverPIC
Imports VELRELIA.Conversion
Imports VELRELIA


Module modFonctions

    Public rmUsage As New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Public rmUsageAbrev As New Resources.ResourceManager("VELRELIA.Ressources.UsageAbreviation", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Public rmMode As New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Public rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_Resto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Public rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_Resto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmAnomalie As New Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly)

#Region "Messages afficheur"
    ' Affichage "gradué" : 
    '   - Affiche à tous les afficheurs
    '   - Limiter l'amplitude d'affichage par fonction
    '   --> Tous les Trans_Afficher doivent être rerouter ici

    Private iForcageSolde As Integer = 0

    ''' <summary>
    ''' N'affiche pas de trame, uniquement dans les propriétés DisplayClient de chaque afficheur
    ''' </summary>
    ''' <param name="ligne1"></param>
    ''' <param name="ligne2"></param>
    ''' <remarks></remarks>
    Public Sub Trans_Afficher(ByVal ligne1 As String, ByVal ligne2 As String)

        ' Afficheur 1
        Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(BorneCafet.Afficheur1, ligne1, ligne2)

        ' Afficheurs supplémentaires
        If BorneCafet.Afficheur2 <> BorneCafet.Afficheur1 Then
            Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(BorneCafet.Afficheur2, ligne1, ligne2)
        End If

        If BorneCafet.Afficheur3 <> BorneCafet.Afficheur1 AndAlso _
           BorneCafet.Afficheur3 <> BorneCafet.Afficheur2 Then

            Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(BorneCafet.Afficheur3, ligne1, ligne2)
        End If
    End Sub

    ''' <summary>
    ''' N'affiche pas de trame, uniquement dans les propriétés DisplayClient de chaque afficheur
    ''' </summary>
    ''' <param name="ligne1"></param>
    ''' <param name="ligne2"></param>
    ''' <param name="indicator"></param>
    ''' <remarks></remarks>
    Public Sub Trans_Afficher(ByVal ligne1 As String, ByVal ligne2 As String, ByVal indicator As frmTransPIC.Voyant)

        ' Afficheur 1
        Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(BorneCafet.Afficheur1, ligne1, ligne2, indicator)

        ' Afficheurs supplémentaires
        If BorneCafet.Afficheur2 <> BorneCafet.Afficheur1 Then
            Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(BorneCafet.Afficheur2, ligne1, ligne2, indicator)
        End If

        If BorneCafet.Afficheur3 <> BorneCafet.Afficheur1 AndAlso _
           BorneCafet.Afficheur3 <> BorneCafet.Afficheur2 Then

            Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(BorneCafet.Afficheur3, ligne1, ligne2, indicator)
        End If
    End Sub

    ''' <summary>
    ''' N'affiche pas de trame, uniquement dans les propriétés DisplayClient de chaque afficheur
    ''' </summary>
    ''' <param name="ligne1"></param>
    ''' <param name="ligne2"></param>
    ''' <param name="indicator"></param>
    ''' <param name="Compteur"></param>
    ''' <param name="defiler"></param>
    ''' <remarks></remarks>
    Public Sub Trans_Afficher(ByVal ligne1 As String, ByVal ligne2 As String, ByVal indicator As frmTransPIC.Voyant, _
                              ByVal Compteur As Integer, ByVal defiler As frmTransPIC.Defilement, _
                              ByVal Duree As Integer, ByVal ModeVeille As Boolean)

        ' Afficheur 1
        Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(BorneCafet.Afficheur1, ligne1, ligne2, indicator, Compteur, defiler, Duree, ModeVeille)

        ' Afficheurs supplémentaires
        If BorneCafet.Afficheur2 <> BorneCafet.Afficheur1 Then
            Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(BorneCafet.Afficheur2, ligne1, ligne2, indicator, Compteur, defiler, Duree, ModeVeille)
        End If

        If BorneCafet.Afficheur3 <> BorneCafet.Afficheur1 AndAlso _
           BorneCafet.Afficheur3 <> BorneCafet.Afficheur2 Then

            Trans.Afficher___Obsolete___Utiliser___Trans_Afficher(BorneCafet.Afficheur3, ligne1, ligne2, indicator, Compteur, defiler, Duree, ModeVeille)
        End If
    End Sub

    ''' <summary>
    ''' N'affiche pas de trame, uniquement dans les propriétés DisplayClient de chaque afficheur
    ''' </summary>
    Public Sub Trans_SetMessageBloque()

        ' Afficheur 1
        Trans.SetMessageBloque___Obsolete___Utiliser___Trans_SetMessageBloque(BorneCafet.Afficheur1)

        ' Afficheurs supplémentaires
        If BorneCafet.Afficheur2 <> BorneCafet.Afficheur1 Then
            Trans.SetMessageBloque___Obsolete___Utiliser___Trans_SetMessageBloque(BorneCafet.Afficheur2)
        End If

        If BorneCafet.Afficheur3 <> BorneCafet.Afficheur1 AndAlso _
           BorneCafet.Afficheur3 <> BorneCafet.Afficheur2 Then

            Trans.SetMessageBloque___Obsolete___Utiliser___Trans_SetMessageBloque(BorneCafet.Afficheur3)
        End If
    End Sub

    ''' <summary>
    ''' N'affiche pas de trame, uniquement dans les propriétés DisplayClient de chaque afficheur
    ''' </summary>
    Public Sub Trans_SetMessageStop()

        ' Afficheur 1
        Trans.SetMessageStop___Obsolete___Utiliser___Trans_SetMessageStop(BorneCafet.Afficheur1)

        ' Afficheurs supplémentaires
        If BorneCafet.Afficheur2 <> BorneCafet.Afficheur1 Then
            Trans.SetMessageStop___Obsolete___Utiliser___Trans_SetMessageStop(BorneCafet.Afficheur2)
        End If

        If BorneCafet.Afficheur3 <> BorneCafet.Afficheur1 AndAlso _
           BorneCafet.Afficheur3 <> BorneCafet.Afficheur2 Then

            Trans.SetMessageStop___Obsolete___Utiliser___Trans_SetMessageStop(BorneCafet.Afficheur3)
        End If
    End Sub

    ''' <summary>
    ''' N'affiche pas de trame, uniquement dans les propriétés DisplayClient de chaque afficheur
    ''' Valeur statique dans Trans.MessageVeille
    ''' </summary>
    Public Sub Trans_SetMessageVeille()

        ' Afficheur 1
        Trans.SetMessageVeille___Obsolete___Utiliser___Trans_SetMessageVeille(BorneCafet.Afficheur1)

        ' Afficheurs supplémentaires
        If BorneCafet.Afficheur2 <> BorneCafet.Afficheur1 Then
            Trans.SetMessageVeille___Obsolete___Utiliser___Trans_SetMessageVeille(BorneCafet.Afficheur2)
        End If

        If BorneCafet.Afficheur3 <> BorneCafet.Afficheur1 AndAlso _
           BorneCafet.Afficheur3 <> BorneCafet.Afficheur2 Then

            Trans.SetMessageVeille___Obsolete___Utiliser___Trans_SetMessageVeille(BorneCafet.Afficheur3)
        End If
    End Sub

    ''' <summary>
    ''' Synchronisation de l'horloge interne avec un ordre pour tous les afficheurs
    ''' Traitement PC
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Trans_SynchroDateTime()

        ' Afficheur 1
        Trans.SynchroDateTime___Obsolete___Utiliser___Trans_SynchroDateTime(BorneCafet.Afficheur1)

        ' Afficheurs supplémentaires
        If BorneCafet.Afficheur2 <> BorneCafet.Afficheur1 Then
            Trans.SynchroDateTime___Obsolete___Utiliser___Trans_SynchroDateTime(BorneCafet.Afficheur2)
        End If

        If BorneCafet.Afficheur3 <> BorneCafet.Afficheur1 AndAlso _
           BorneCafet.Afficheur3 <> BorneCafet.Afficheur2 Then

            Trans.SynchroDateTime___Obsolete___Utiliser___Trans_SynchroDateTime(BorneCafet.Afficheur3)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Traitement d'un passage Carte Jetable
    ''' </summary>
    ''' <param name="sCarteS"></param>
    ''' <remarks></remarks>
    Public Sub TraiterPassageCJ(ByVal sCarteS As String, ByVal sEtabs As String, ByVal PIC As CartePIC)

        Dim P As New PassageCafetCJ(sCarteS, sEtabs, PIC, GetUsage(True))

        BorneCafet.PassageEnCours = P

        ' Jet_Id above zero is a known disposable card. The values -1 and 0 refuse the card and
        ' clear the passage in progress, so the next read starts a fresh passage.
        Select Case P.Jet_Id
            Case Is > 0
                P.CtrlPassage.Clear()
                P.CtrlPassage.HoteId = P.Jet_Id
                P.CtrlPassage.InfoL1 = ""
                P.CtrlPassage.InfoL2 = P.Jet_Utilisateur
                P.CtrlPassage.Division = ""
                P.CtrlPassage.Qualite = ""
                P.CtrlPassage.Mode = ""
                P.CtrlPassage.Carte = P.Jet_Cj
                P.CtrlPassage.Sexe = ""
                P.CtrlPassage.Photo = ""

                ' Etape initiale
                P.Etape = PassageCafetCJ.EtapeTraitement.Usage

                ' The forcing counter is reset for each new card so that a shortfall from the
                ' previous customer is not carried over.
                iForcageSolde = 0          ' Compteur de forçage car manque solde
                TesterDroitsCJ(P)

            Case -1 ' Droit d'accès à l'établissement non validé
                P.CtrlPassage.AfficherDroitEtab()
                Trans.BeepBis(P.PicUsed.Adresse)
                Trans_Afficher(rmMessage.GetString("carte_inconnue"), P.Jet_Cj.ToString, frmTransPIC.Voyant.Rouge)

                'DISPLAY anglais
                Trans.DisplayClient(" ", rmMessage.GetString("carte_inconnue"))

                bListenCom = True                                   ' Le Buzz de la PIC doit être activé pour pouvoir lire la prochaine carte (entre autre)

                fMain.cmdRecherche.Enabled = ConfigEVROTEC.Value("bCFTUseF3", True)
                fMain.cmdPassage.Enabled = True
                fMain.cmdEdition.Enabled = True

                BorneCafet.PassageEnCours = Nothing

            Case 0   ' Carte inconnue
                P.CtrlPassage.AfficherCarteInconnue()
                Trans.BeepBis(P.PicUsed.Adresse)
                Trans_Afficher(rmMessage.GetString("carte_inconnue"), P.Jet_Cj.ToString, frmTransPIC.Voyant.Rouge)

                'DISPLAY anglais
                Trans.DisplayClient(" ", rmMessage.GetString("carte_inconnue"))

                bListenCom = True                                   ' Le Buzz de la PIC doit être activé pour pouvoir lire la prochaine carte (entre autre)

                fMain.cmdRecherche.Enabled = ConfigEVROTEC.Value("bCFTUseF3", True)
                fMain.cmdPassage.Enabled = True
                fMain.cmdEdition.Enabled = True

                BorneCafet.PassageEnCours = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' Traitement d'un passage (point d'entrée sur la lecture de la carte)
    ''' </summary>
    ''' <param name="sCarteS"></param>
    ''' <remarks></remarks>
    Public Sub TraiterPassage(ByVal sCarteS As String, ByVal sEtabs As String, ByVal PIC As CartePIC, ByVal bTicketRemplaceImprime As Boolean)

        Dim P As New PassageCafet(sCarteS, sEtabs, PIC, GetUsage(), bTicketRemplaceImprime)

        BorneCafet.PassageEnCours = P

        ' Traitement de la carte scannée
        TraitementPassage(P, sCarteS, PassageCafet.EtapeTraitement.Fiche)
    End Sub

    ''' <summary>
    ''' Traitement d'un passage (par Id) : RECHERCHE MANUELLE AVEC LISTE 
    ''' ==> A ne pas utiliser pour carte oubliée. Utiliser la fonction TraiterPassageCarteOublie
    ''' </summary>
    ''' <param name="HoteId"></param>
    ''' <remarks></remarks>
    Public Sub TraiterPassage(ByVal HoteId As Integer, ByVal PIC As CartePIC, _
                              Optional ByVal Etape As PassageCafet.EtapeTraitement = PassageCafet.EtapeTraitement.Fiche)

        Dim P As New PassageCafet(HoteId, PIC, GetUsage())

        BorneCafet.PassageEnCours = P

        TraitementPassage(P, "", Etape)
    End Sub

    ''' <summary>
    ''' Traitement d'un passage Carte Oubliée.
    ''' Retour de l'id de l'élève correspondant à la carte oubliée
    ''' </summary>
    ''' <param name="HoteId"></param>
    ''' <remarks></remarks>
    Public Sub TraiterPassageCarteOublie(ByVal HoteId As Integer)
        Dim PIC As CartePIC

        PIC = Trans.CartesPIC.Item(BorneCafet.Lecteur1)

        ' Si il y a un passage en cours et l'option exploitselfsave_save_tentative existe 
        If BorneCafet.PassageEnCours IsNot Nothing AndAlso (BorneCafet.PassageEnCours.Etab_Id > 0 And Not PIC.Application = 22) Then
            If ListExploitSelf.Item(BorneCafet.PassageEnCours.Etab_Id).ExploitSelf_Save_Tentative Then
                If Not BorneCafet.PassageEnCours.SauveAnomalie Then
                    'Impossible sauvegarder la dernière anomalie, envoi alarme et affichage de l'erreur
                    fMain.ErreurGrave()
                    Exit Sub
                End If
            End If
        End If


        Dim P As New PassageCafet(HoteId, PIC, GetUsage())
        ' CarteAbsente is recorded before the forcing test so that the full check run starts with
        ' one anomaly already listed. If it cannot be forced, only the customer details and the
        ' refusal are shown. The passage stays current.
        P.ListeAnomalie.Add(Anomalie.CarteAbsente)

        BorneCafet.PassageEnCours = P

        If P.IsAnomalieForcable(Anomalie.CarteAbsente) Then
            ' CarteS is Nothing and Etape defaults to Fiche, so the whole check sequence runs from
            ' the start.
            TraitementPassage(P, Nothing)
        Else
            AfficheInfosHote(P)
            AfficheAnomalie(P, Anomalie.CarteAbsente)
        End If
    End Sub

    ''' <summary>
    ''' Traitement d'un passage Carte Jetable Oubliée.
    ''' Retour de l'id de l'élève correspondant à la carte oubliée
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub TraiterPassageCarteOublieCJ(ByVal NumCarteCJ As Integer)


        Dim PIC As CartePIC

        PIC = Trans.CartesPIC.Item(BorneCafet.Lecteur1)

        ' Si il y a un passage en cours et l'option exploitselfsave_save_tentative existe 
        If BorneCafet.PassageEnCours IsNot Nothing AndAlso (BorneCafet.PassageEnCours.Etab_Id > 0 And Not PIC.Application = 22) Then
            If ListExploitSelf.Item(BorneCafet.PassageEnCours.Etab_Id).ExploitSelf_Save_Tentative Then
                If Not BorneCafet.PassageEnCours.SauveAnomalie Then
                    'Impossible sauvegarder la dernière anomalie, envoi alarme et affichage de l'erreur
                    fMain.ErreurGrave()
                    Exit Sub
                End If
            End If
        End If
        ' The number given is shifted down by 65525 before use as a disposable card number. For
        ' example, 65530 becomes "5".
        TraiterPassageCJ(CStr(NumCarteCJ - 65525), "", PIC)

    End Sub

    ''' <summary>
    ''' Cette méthode reprend les informations du passage pour autoriser ou interdire le passage
    ''' Le traitement est sauvegardé à chaque passage
    ''' ATTENTION : PassageCafet sans CarteS est possible !!!
    ''' </summary>
    ''' <param name="P"></param>
    ''' <remarks></remarks>
    Public Sub TesterDroitsConvive(ByVal P As PassageCafet)
        Dim bIgnorerAutreAnomalie As Boolean = False

        If P Is Nothing Then Exit Sub
        bIgnorerAutreAnomalie = ConfigEVROTEC.Value("bSelfIgnoreAutreAnomalie", False)
        Dim OK As String = rmMessage.GetString("ok")

        ' Ignoring further anomalies only applies when the passage already carries an anomaly
        ' other than CarteAbsente. The balance check at SoldeAvantSaisie never looks at this flag
        ' and always runs.
        If P.ListeAnomalie.Count = 0 OrElse P.ListeAnomalie.Contains(Anomalie.CarteAbsente) Then bIgnorerAutreAnomalie = False

        ' Cleared at every run. Only AfficheAnomalie turns it back on, for the anomaly it is
        ' showing.
        P.CtrlPassage.ForcagePossible = False

        ' --> ANOMALIES <--
        ' / À partir des étapes les anomalies dites 'bloquantes' sont vérifiées
        ' / Ces anomalies interdisent l'accès (fiche oubliée/inconnue)
        ' / Seul le profil 'Carte Pass' permet d'outrepasser ces anomalies

        ' /!\ Si une 1ère anomalie est trouvée alors il ne faut pas traiter les suivantes
        ' /!\ Si un passage est bloqué (affichage sur 1ère anomalie) alors on arrête tout
        ' --> PROFILS <--
        ' / Le profil 'Carte Passe' permet de fermer les yeux sur toutes les anomalies = forçage après validation de l'opérateur
        ' / Le profil 'Forçage quota' permet d'outrepasser les anomalies liées aux quotas = forçage après validation de l'opérateur

        Select Case P.Hote_Carte_Pass
            ' A Carte Pass profile jumps straight to Saisie, or to Sauvegarde after a post-entry
            ' balance check, so every blocking check below is skipped for it.
            Case True
                'On va savoir dans quelle étape on est au moment de valider que l'anomalie est forçable ou non

                If P.Etape = PassageCafet.EtapeTraitement.SoldeApresSaisie Then
                    P.Etape = PassageCafet.EtapeTraitement.Sauvegarde
                Else
                    P.Etape = PassageCafet.EtapeTraitement.Saisie
                End If
        End Select

        Select Case P.Etape
            Case PassageCafet.EtapeTraitement.Fiche
                P.Etape = PassageCafet.EtapeTraitement.Opposition
                ' A missing record stops here. Etape is already Opposition, so a forcing pass
                ' continues from the opposition check onward.
                If Not P.IsFicheValide Then
                    AfficheAnomalie(P, Anomalie.FicheInconnue)
                    Return
                End If

                ' Cette anomalie peut ne pas être trouvée dans le cas d'un accès par la recherche par nom
                If Not P.IsCarteValide OrElse (P.CarteRemplace_Carte.Length > 0 AndAlso _
                    Not VELRELIA.Global.Data.IsCarteRemplaceValide(P.CarteRemplace_Carte, P.TicketRemplaceImprime)) Then

                    AfficheAnomalie(P, Anomalie.CarteAbsente)
                    Exit Sub
                End If
        End Select

        ' Each step moves Etape on to the next step before running its own test. When a test fails
        ' and the method exits, Etape already points past that test. Calling this method again, as
        ' the forcing card does, resumes at the next check and skips the one that failed. Moving
        ' the assignment after the test would make forcing repeat the same anomaly forever.
        Select Case P.Etape
            Case PassageCafet.EtapeTraitement.Opposition
                P.Etape = PassageCafet.EtapeTraitement.Present
                Dim sRaisonOpposition As String = ""
                If Not bIgnorerAutreAnomalie AndAlso P.IsInOpposition(sRaisonOpposition) Then AfficheAnomalie(P, Anomalie.Opposition, sRaisonOpposition) : Exit Sub
        End Select

        Select Case P.Etape
            Case PassageCafet.EtapeTraitement.Present
                P.Etape = PassageCafet.EtapeTraitement.Prevu
                If Not bIgnorerAutreAnomalie AndAlso Not P.IsPresent Then AfficheAnomalie(P, Anomalie.Absent) : Exit Sub
        End Select

        Select Case P.Etape
            Case PassageCafet.EtapeTraitement.Prevu
                P.Etape = PassageCafet.EtapeTraitement.TarifNonDefini
                If Not bIgnorerAutreAnomalie AndAlso Not P.IsRepasPrevu Then AfficheAnomalie(P, Anomalie.PasPrevu) : Exit Sub
        End Select

        Select Case P.Etape
            Case PassageCafet.EtapeTraitement.TarifNonDefini
                P.Etape = PassageCafet.EtapeTraitement.Borne
                If Not bIgnorerAutreAnomalie AndAlso Not P.IsTarifDefini Then AfficheAnomalie(P, Anomalie.TarifNonDefini) : Exit Sub
        End Select

        Select Case P.Etape
            Case PassageCafet.EtapeTraitement.Borne
                P.Etape = PassageCafet.EtapeTraitement.MultiPassage
                If Not bIgnorerAutreAnomalie AndAlso Not P.IsBorneAutorisee Then AfficheAnomalie(P, Anomalie.BorneInterdite) : Exit Sub
        End Select

        Select Case P.Etape
            Case PassageCafet.EtapeTraitement.MultiPassage
                P.Etape = PassageCafet.EtapeTraitement.QuotaAvantSaisie
                If Not bIgnorerAutreAnomalie AndAlso P.IsAnomaliePassageMultiple Then AfficheAnomalie(P, Anomalie.MultiPassage) : Exit Sub
        End Select

        Select Case P.Etape
            Case PassageCafet.EtapeTraitement.QuotaAvantSaisie
                P.Etape = PassageCafet.EtapeTraitement.SoldeAvantSaisie
                ' QuotaAtteint stops the QuotaApresSaisie step from reporting the same overrun a
                ' second time once the quota anomaly has been shown here.
                If Not bIgnorerAutreAnomalie AndAlso Not P.IsQuotaOK Then AfficheAnomalie(P, Anomalie.QuotaDepasse) : P.QuotaAtteint = True : Exit Sub
        End Select

        Select Case P.Etape
            Case PassageCafet.EtapeTraitement.SoldeAvantSaisie
                P.Etape = PassageCafet.EtapeTraitement.Saisie
                ' After the first shortfall this step runs IsSoldeSuffisant, which already raises
                ' iForcageSolde, and then adds one more. On the next call the counter is no longer
                ' zero, so IsSoldeSuffisant returns True without testing the balance. That is how
                ' a forcing pass lets a short balance through. iForcageSolde is set back to zero
                ' only when a new passage starts.
                If Not IsSoldeSuffisant(P) Then iForcageSolde += 1 : AfficheAnomalie(P, Anomalie.PasDeSolde) : Exit Sub
        End Select

        Select Case P.Etape
            ' Reaching Saisie opens the gate but saves nothing and leaves Etape at Saisie. Saving
            ' happens on a later call, once Etape has been set to SoldeApresSaisie,
            ' QuotaApresSaisie or Sauvegarde, and that call goes through Case Else.
            Case PassageCafet.EtapeTraitement.Saisie
                ' --> TOUS LES TESTS SONT PASSÉS <--

                ' Porte s'ouvre
                LaisserPasser(P.PicUsed)

                ' Affichage client
                P.CtrlPassage.AccesPermis()

                ' On affiche le dernier passage (accessible avec une autre touche ----> vérifier méthode GetLastPassage pour avoir les libellés)
                ' Carte jetable : On prend le dernier repas de type Ldb ou Ldt ou alors un repas acheté.
                '                 Si aucun de ces 2 critères alors on ne prend pas le dernier passage de la carte jetable.

                Try
                    P.CtrlPassage.DernierPassage = New LastPassage(P.Hote_Id, P.Usage)
                Catch exc As Exception
                    Windows.Forms.MessageBox.Show("Erreur du chargement du dernier passage." & vbCrLf & exc.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

                ' profil carte passe + message action
                If P.Hote_Carte_Pass AndAlso (P.CtrlPassage.InfoL2 Is Nothing OrElse Not P.CtrlPassage.InfoL2.Contains("** CARTE PASSE **")) Then P.CtrlPassage.InfoL2 = P.CtrlPassage.InfoL2 & Strings.Space(6) & "** CARTE PASSE **"

                ' Affichage 
                Trans_Afficher(P.Hote_EleNom & " " & P.Hote_ElePre, "ACCES AUTORISE", frmTransPIC.Voyant.Vert)


                ' An accepted passage that still carries anomalies has been forced, and it gets an
                ' extra beep on the reader.
                If P.ListeAnomalie.Count > 0 Then Trans.Beep(P.PicUsed.Adresse)

            Case Else
                ' The three post-entry steps are tested with plain Ifs in sequence, so one call
                ' can run the balance, quota and save steps one after another. It stops at the
                ' first anomaly.
                If P.Etape = PassageCafet.EtapeTraitement.SoldeApresSaisie Then
                    P.Etape = PassageCafet.EtapeTraitement.QuotaApresSaisie
                    If Not IsSoldeSuffisant(P) Then iForcageSolde += 1 : AfficheAnomalie(P, Anomalie.PasDeSolde) : Exit Sub
                End If

                If P.Etape = PassageCafet.EtapeTraitement.QuotaApresSaisie Then
                    P.Etape = PassageCafet.EtapeTraitement.Sauvegarde
                    If Not P.QuotaAtteint AndAlso Not bIgnorerAutreAnomalie AndAlso Not P.IsQuotaOK Then AfficheAnomalie(P, Anomalie.QuotaDepasse) : Exit Sub
                End If
                If P.Etape = PassageCafet.EtapeTraitement.Sauvegarde Then
                    ' Vérifications des données obligatoires pour une borne self
                    If ConfigEVROTEC.Value("bCFTPtStdSelf", False) AndAlso P.HasPlateauStandard AndAlso Not IsTarifEtBorneSelfDefini(P) Then
                        ' Leaving here keeps Etape at Sauvegarde, so the save is attempted again
                        ' on the next call once the tariff problem is settled.
                        Exit Sub
                    End If

                    ' Etape is set to Fin before saving, so a failed save (result 0) leaves the
                    ' passage at Fin and it cannot be saved again through this method.
                    P.Etape = PassageCafet.EtapeTraitement.Fin
                    Dim iResult As Integer = P.SauvePassage()
                    Select Case iResult
                        Case 0 'Erreur data
                            fMain.ErreurGrave()
                            Trans_Afficher("Erreur data", "OPERATION ECHOUEE", frmTransPIC.Voyant.Rouge)
                            Exit Sub
                        Case -1 'Compteur OK mais passage bloqué
                            ' The counter was updated but the passage is blocked. Setting Etape
                            ' back to Sauvegarde lets the next call retry the save without
                            ' repeating the earlier checks. Results other than 0 and -1 are
                            ' handled as a success.
                            P.Etape = PassageCafet.EtapeTraitement.Sauvegarde
                            Exit Sub
                        Case 1 ' Compteur OK
                        Case 2 ' Compteur + suppression OK
                    End Select

                    ' Impression du ticket.
                    ' On teste si en cafet, administration, self
                    If ConfigEVROTEC.Value("bCFTTicketAuto") Then P.ImprimerTicket()

                    ' A result of 2 means the counter was updated and the passage was deleted, so
                    ' the operator sees a deletion rather than a recorded passage.
                    If iResult = 2 Then
                        P.CtrlPassage.PassageSupprime()
                    Else
                        P.CtrlPassage.PassageEnregistre()
                    End If

                    BorneCafet.PassageEnCours = Nothing
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Vérifie les droits de passage à la cafétéria : tickets + multipassage
    ''' </summary>
    ''' <param name="P"></param>
    ''' <remarks></remarks>
    Public Sub TesterDroitsCJ(ByVal P As PassageCafetCJ)

        'Ressource spéciale :
        Dim rmAnomalie As New Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly)

        Dim Anomalie, sTraitement, OK, sCarteJet As String

        'Compteur de repas restant
        Dim iReste As Integer = 0

        OK = rmMessage.GetString("permis")
        sTraitement = rmMessage.GetString("acces_refuse")
        sCarteJet = rmMessage.GetString("carte_jetable")

        P.CtrlPassage.InfoL1 = sCarteJet
        P.CtrlPassage.ForcagePossible = False

        ' The disposable-card checks follow the same scheme as TesterDroitsConvive. Etape moves on
        ' before each test, and every failure refuses access and exits.
        Select Case P.Etape
            Case PassageCafetCJ.EtapeTraitement.Usage
                P.Etape = PassageCafetCJ.EtapeTraitement.CJ

                ' Test si Usage OK pour CJ
                If Not P.IsUsageOk Then

                    ' Pas de repas : arrêt
                    Anomalie = rmAnomalie.GetString(8)
                    P.CtrlPassage.MessageL2 = Anomalie
                    P.CtrlPassage.AccesRefuse()

                    ' Affichage
                    Trans_Afficher(Anomalie, sTraitement, frmTransPIC.Voyant.Rouge)
                    Trans.DisplayClient(Anomalie, sTraitement)

                    Buzzer(P.PicUsed)
                    Exit Sub
                End If
        End Select

        Select Case P.Etape
            Case PassageCafetCJ.EtapeTraitement.CJ
                P.Etape = PassageCafetCJ.EtapeTraitement.Borne

                ' Test si CJ valide
                If Not P.IsCJValide Then

                    ' Carte invalide : arrêt
                    Anomalie = rmAnomalie.GetString(2)
                    P.CtrlPassage.MessageL2 = Anomalie
                    P.CtrlPassage.AccesRefuse()

                    ' Affichage
                    Trans_Afficher(Anomalie, sTraitement, frmTransPIC.Voyant.Rouge)
                    Trans.DisplayClient(Anomalie, sTraitement)

                    Buzzer(P.PicUsed)
                    Exit Sub
                End If
        End Select

        Select Case P.Etape
            Case PassageCafetCJ.EtapeTraitement.Borne
                P.Etape = PassageCafetCJ.EtapeTraitement.Quota

                ' Test si borne autorisée par rapport au GMB
                If Not P.IsBorneAutorisee Then

                    ' Borne interdite : arrêt
                    Anomalie = rmAnomalie.GetString(7)
                    P.CtrlPassage.MessageL2 = Anomalie
                    P.CtrlPassage.AccesRefuse()

                    ' Affichage
                    Trans_Afficher(Anomalie, sTraitement, frmTransPIC.Voyant.Rouge)
                    Trans.DisplayClient(Anomalie, sTraitement)

                    Buzzer(P.PicUsed)
                    Exit Sub
                End If
        End Select

        Select Case P.Etape
            Case PassageCafetCJ.EtapeTraitement.Quota
                P.Etape = PassageCafetCJ.EtapeTraitement.Saisie

                ' Test le quota de repas
                If Not P.IsQuotaOK(iReste) Then
                    ' Quota atteint : arrêt
                    Anomalie = rmAnomalie.GetString(2)
                    P.CtrlPassage.MessageL2 = Anomalie
                    P.CtrlPassage.AccesRefuse()

                    ' Affichage
                    Trans_Afficher(Anomalie, sTraitement, frmTransPIC.Voyant.Rouge)
                    Trans.DisplayClient(Anomalie, sTraitement)

                    Buzzer(P.PicUsed)
                    Exit Sub
                Else
                    ' IsQuotaOK reports the meals left before this one, so one is taken off for
                    ' the meal being served and the result never goes below zero. For example, 3
                    ' gives "Reste 2 repas" and 0 gives "Reste 0 repas".
                    iReste -= 1
                    iReste = IIf(iReste < 0, 0, iReste)

                    P.CtrlPassage.InfoL2 = String.Format("Reste {0} repas", iReste.ToString)
                End If
        End Select

        Select Case P.Etape
            ' The Saisie case opens the gate without changing Etape. The Sauvegarde case saves and
            ' prints only when a later call arrives with Etape already set to Sauvegarde.
            Case PassageCafetCJ.EtapeTraitement.Saisie
                Trans_Afficher(String.Format("{0}  {1}", sCarteJet, P.Jet_Cj), _
                               String.Format("Reste {0}   {1}", iReste.ToString, OK), frmTransPIC.Voyant.Vert)

                'DISPLAY anglais
                Trans.DisplayClient(String.Format("{0}  {1}", sCarteJet, P.Jet_Cj), _
                               String.Format("Reste {0}   {1}", iReste.ToString, OK))

                LaisserPasser(P.PicUsed)

                ' Affichage client
                P.CtrlPassage.AccesPermis()

                ' Affichage sur l'afficheur de montant

                fMain.ctrlTicket.PointValue = P.Prix_Montant
            Case PassageCafetCJ.EtapeTraitement.Sauvegarde

                Dim resultat As Integer = P.SauvePassage()

                ' Only 0 is treated as a data error. Any other result records the passage and
                ' prints the ticket.
                If resultat = 0 Then
                    'Erreur data
                    fMain.ErreurGrave()
                    Trans_Afficher("Erreur data", "OPERATION ECHOUEE", frmTransPIC.Voyant.Rouge)
                    Exit Sub
                End If

                P.CtrlPassage.PassageEnregistre()

                ' Impression du ticket
                P.ImprimerTicket()

                'Suppression du passage en cours
                BorneCafet.PassageEnCours = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' Vérifie si la carte correspond à une carte spéciale
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsCarteSpeciale(ByVal Carte As String, ByVal PIC As CartePIC) As Boolean
        ' The static flag keeps its value for as long as the process runs. After the first RAZ
        ' card, the next RAZ card closes the service straight away, however much later it is read.
        Static bRAZCarte As Boolean
        Dim sTraitement As CarteSpeciale
        Dim bValeurNum As Integer = 0
        ' Only numeric card values can be special cards. Anything else returns at once and goes
        ' through normal passage handling.
        If Not Int32.TryParse(Carte, bValeurNum) Then Return False

        sTraitement = VELRELIA.Global.Data.IsCarteSpeciale(Carte)

        Select Case sTraitement
            Case CarteSpeciale.VideTampon

            Case CarteSpeciale.BorneActive
                ' Each BorneActive card flips the terminal between blocked and active.
                BorneCafet.Active = Not BorneCafet.Active

                If BorneCafet.Active Then
                    fMain.AfficherMessage("Borne " & PIC.Borne & " débloquée. Les passages sont autorisés")
                    Trans_Afficher("Borne en fonction", "Passage Autorise")
                    Trans.DisplayClient("Borne en fonction", "Passage Autorise")
                Else
                    fMain.AfficherMessage("Borne " & PIC.Borne & " bloquée. Les passages sont refusés")
                    Trans_Afficher("Borne bloquee", "Passage imposssible")
                    Trans.DisplayClient("Borne bloquee", "Passage imposssible")
                End If

            Case CarteSpeciale.RAZ
                '1ére fois, on demande confirmation
                If bRAZCarte Then

                    'confirmation : cloture du service
                    fMain.Quitter()

                Else
                    fMain.AfficherMessage("Clôturer le repas ? Repasser la carte pour confirmer")
                    Trans_Afficher("Cloturer le repas ?", "Confirmer SVP")
                    Trans.DisplayClient("Cloturer le repas ?", "Confirmer SVP")
                    bRAZCarte = True
                End If

            Case CarteSpeciale.Forcage
                ' With a passage in progress, the forcing card runs the checks again, and they
                ' resume at the step after the anomaly that stopped them.
                If BorneCafet.PassageEnCours Is Nothing Then
                    fMain.AfficherMessage("Carte de forçage n° " & Carte)
                    Trans_Afficher("Carte de forcage", Carte)
                    Trans.DisplayClient("Carte de forcage", Carte)
                Else
                    TesterDroitsConvive(BorneCafet.PassageEnCours)
                End If

            Case CarteSpeciale.DernierPassage
                Dim [Lib], Qual, Heure As String
                fMain.GetLastPassage([Lib], Qual, Heure)

                If [Lib] = "" Then
                    Trans_Afficher("Dernier passage", "AUCUN")
                    Trans.DisplayClient("Dernier passage", "AUCUN")
                Else
                    Trans_Afficher("Borne " & PIC.Borne & "   " & Heure, [Lib] & " " & Qual)
                    Trans.DisplayClient("Borne " & PIC.Borne & "   " & Heure, [Lib] & " " & Qual)
                End If

            Case CarteSpeciale.AfficheCompteur
                Dim TotalRepas As Integer
                ' The total covers purchases for the current meal from both customer cards and
                ' disposable cards.
                TotalRepas = Resto.GetTotalRepas(Now, Acte.Achat, UsageActuel)
                TotalRepas += CarteJetable.GetTotalRepas(Now, Acte.Achat, UsageActuel)
                Trans_Afficher("Total Repas", TotalRepas)
                Trans.DisplayClient("Total Repas", TotalRepas)

            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Défini si tarif ou borne autorisée pour le self
    ''' </summary>
    ''' <param name="P"></param>
    ''' <returns>
    ''' True si OK (tarif defini et borne autorisée pour le Self)
    ''' </returns>
    ''' <remarks></remarks>
    Public Function IsTarifEtBorneSelfDefini(ByRef P As PassageCafet) As Boolean
        ' Shows the TarifNonDefini refusal together with a modal message box. The caller then
        ' stops the save.
        If (P.HasPlateauStandard AndAlso P.Usage = Usage.Self) OrElse _
           Not P.IsTarifDefiniSelf Then
            AfficheAnomalie(P, Anomalie.TarifNonDefini)

            MessageBox.Show("Les plateaux standards sont configurés pour être débités comme des passages Self." & vbCrLf & _
                            "Or, " & P.Hote_EleNom & " " & P.Hote_ElePre & " n'a pas de tarif" & vbCrLf & _
                            "ou de droit de passage au Self défini" & vbCrLf & _
                            "pour un repas de type '" & rmUsage.GetString(CType(P.Usage, Integer)) & "' sur la borne n°" & ConfigEVROTEC.Value("iCFTPtStdSelfBorne", 1) & vbCrLf & _
                            "Vous ne pouvez pas ajouter cet article.", Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return False
        Else
            Return True
        End If
    End Function

#Region "Gestion Repas"

    Public Sub SetTagRepas()
        ' The tag file is overwritten on every call. It holds three lines, date, time and meal as
        ' an integer, in the order that GetTagRepas reads them back.
        Dim sr As New StreamWriter(AppDir & "\InitRepasCafet.Tag", False)

        TagRepas.Date = Now.ToShortDateString
        TagRepas.Heure = Now.ToShortTimeString
        TagRepas.Repas = UsageActuel

        sr.WriteLine(TagRepas.Date)         ' Date de cloture
        sr.WriteLine(TagRepas.Heure)         ' Heure de cloture
        sr.WriteLine(CInt(TagRepas.Repas))         ' Repas de cloture

        sr.Flush()
        sr.Close()
    End Sub

    Public Sub GetTagRepas()
        Dim sValeur As String
        Dim sr As StreamReader
        ' Without a tag file, TagRepas keeps its current values. Each field is read only when the
        ' one before it parsed.
        If Not File.Exists(AppDir & "\InitRepasCafet.Tag") Then Exit Sub

        sr = New StreamReader(AppDir & "\InitRepasCafet.Tag")
        sValeur = sr.ReadLine           ' Date de cloture

        ' The short date and time are written and read in the current culture, so both sides must
        ' run under the same culture.
        If IsDate(sValeur) Then
            TagRepas.Date = sValeur

            sValeur = sr.ReadLine           ' Heure de cloture
            If IsDate(sValeur) Then
                TagRepas.Heure = sValeur

                sValeur = sr.ReadLine           ' Repas de cloture
                If IsNumeric(sValeur) Then TagRepas.Repas = sValeur
            End If
        End If

        sr.Close()
    End Sub

    Public Sub RepriseRepas(ByVal _Usage As Usage)

        Dim iCpt As Integer = 0

        ' The terminal and kitchen counters are zeroed, then rebuilt from the purchases already
        ' saved for this meal on this terminal.
        fMain.Compteur.RAZ()                                    ' Raz du compteur sur la borne
        Trans.RazCompteurCuisine()                              ' Raz du compteur en cuisine

        BorneCafet.TotalEleves = Resto.GetTotalRepas(Now, Acte.Achat, _Usage, TypeHote.Eleve, BorneCafet.Numero, True)
        iCpt += BorneCafet.TotalEleves

        BorneCafet.TotalCommensaux = Resto.GetTotalRepas(Now, Acte.Achat, _Usage, TypeHote.Commensal, BorneCafet.Numero, True)
        iCpt += BorneCafet.TotalCommensaux

        BorneCafet.TotalStagiaires = Resto.GetTotalRepas(Now, Acte.Achat, _Usage, TypeHote.Stagiaire, BorneCafet.Numero, True)
        iCpt += BorneCafet.TotalStagiaires

        BorneCafet.TotalJetables = CarteJetable.GetTotalRepas(Now, Acte.Achat, _Usage, BorneCafet.Numero, True)
        iCpt += BorneCafet.TotalJetables

        fMain.Compteur.Incrementer(iCpt)
        Trans.Totaliser(BorneCafet.Totalisateur, fMain.Compteur.Valeur)

        ' With no purchase yet for this meal, the display counter is reset as well.
        If iCpt = 0 Then Trans.RazCompteurAfficheur()

    End Sub
#End Region

    ''' <summary>
    ''' Solde suffisant
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsSoldeSuffisant(ByVal P As PassageCafet) As Boolean

        Dim SoldeEn_Euro As String
        Dim SoldeEn_Point As String
        Dim AfficheEn_Point As Boolean
        Dim EnPlusSolde As Boolean = False
        Dim OK As String = rmMessage.GetString("ok")
        Dim SoldeEn_Point_Int As Integer
        Dim SoldeArgentSelfApresTicket As Integer

        Dim SoldeArgentApresTicket As Integer

        Dim SoldeTxt As String

        Dim SoldeTxt2 As String

        Dim ffcafet As Boolean = False

        Dim ffcarte As Boolean = False

        Dim ffself As Boolean = False

        Dim fff As Boolean = True

        AfficheEn_Point = ConfigEVROTEC.Value("bCFTAfficherEnPoints", False)

        'Profil Forçage solde
        ffcafet = Not Convert.IsBitTrue(P.HoteProfil_Cafet, 2)

        ffcarte = Convert.IsBitTrue(P.HoteProfil_Cafet, 3)

        ffself = Convert.IsBitTrue(P.HoteProfil_Self, 6)

        ' Balances are integer amounts, and the total of the current ticket is taken off them. For
        ' example, a balance of 1000 with a ticket of 350 leaves 650.
        SoldeArgentSelfApresTicket = P.SoldeArgentSelf - fMain.ctrlTicket.TotalArgent

        SoldeArgentApresTicket = P.SoldeArgent - fMain.ctrlTicket.TotalArgent

        ' This gives the number of meals left, times 100. For example, 750 at a price of 250 gives
        ' 300. With a price of 0, the balance itself is used.
        SoldeEn_Point_Int = IIf(P.Prix_Montant = 0, SoldeArgentApresTicket, (SoldeArgentApresTicket / P.Prix_Montant * 100))
        SoldeEn_Euro = Convert.AmountToDecimal(SoldeArgentApresTicket)
        SoldeEn_Point = Convert.AmountToDecimal(SoldeEn_Point_Int)

        Dim detailTicketPtdStd As PassageCafet.DetailPtdStd

        ' After entry, when standard trays are debited as Self, the tray price comes off the Self
        ' balance and the rest of the ticket comes off the cafeteria balance. Both balances are
        ' then shown, and points are not used.
        If P.Etape = PassageCafet.EtapeTraitement.QuotaApresSaisie AndAlso ConfigEVROTEC.Value("bCFTPtStdSelf", False) AndAlso P.HasPlateauStandard Then

            ' Dans ce cas, on indique 2 soldes
            AfficheEn_Point = False
            EnPlusSolde = True

            detailTicketPtdStd = P.GetDetailTicketPtdStd

            SoldeArgentSelfApresTicket = P.SoldeArgentSelf - detailTicketPtdStd.prixIntPtdStd
            SoldeArgentApresTicket = P.SoldeArgent - detailTicketPtdStd.prixIntAutre

            SoldeEn_Point_Int = IIf(P.Prix_Montant = 0, SoldeArgentApresTicket, (SoldeArgentApresTicket / P.Prix_Montant * 100))
            SoldeEn_Euro = Convert.AmountToDecimal(SoldeArgentApresTicket)
            SoldeEn_Point = Convert.AmountToDecimal(SoldeEn_Point_Int)

            If P.HasPlateauStandardEtAutre Then
                ' Cas où le ticket comprend des produits autres que le plateau standard
                SoldeTxt = String.Format("Solde Cafet: {0}   Self: {1} {2}",
                                          SoldeEn_Euro, Convert.AmountToDecimal(SoldeArgentSelfApresTicket), P.Monnaie)

                SoldeTxt2 = String.Format("Solde Cafet: {0} {1}",
                                        SoldeEn_Euro, P.Monnaie)

                P.CtrlPassage.InfoL4 = String.Format("Solde Self: {0} {1}",
                                                Convert.AmountToDecimal(SoldeArgentSelfApresTicket), P.Monnaie)
            Else
                ' Cas où le ticket comprend uniquement le plateau standard
                SoldeTxt = String.Format("Solde Self: {0} {1}",
                                          Convert.AmountToDecimal(SoldeArgentSelfApresTicket), P.Monnaie)

                SoldeTxt2 = SoldeTxt
            End If

        Else

            ' A whole number of meals is shown without decimals. For example, 300 becomes "3",
            ' while 350 keeps the AmountToDecimal form.
            If SoldeEn_Point_Int - (CInt(SoldeEn_Point_Int / 100) * 100) = 0 Then
                SoldeEn_Point = CInt(SoldeEn_Point_Int / 100)
            End If

            SoldeTxt = String.Format("Solde : {0} {1}", _
                                         SoldeEn_Euro, P.Monnaie)

            SoldeTxt2 = SoldeTxt & "  (" & SoldeEn_Point & " Pts)"

        End If

        'Afficher quelque chose uniquement s'il ne s'agit ni d'un prénom commensal (sur le self) ni d'un invité, ni d'un cas particulier
        If (ffcafet And Not P.Hote_Cas_Particulier) Then

            If AfficheEn_Point Then
                P.CtrlPassage.InfoL2 = String.Format("Solde : {0} Pt{1}", _
                                                     SoldeEn_Point, IIf(Math.Abs(SoldeEn_Point_Int) > 100, "s", ""))

                P.CtrlPassage.InfoL3 = P.CtrlPassage.InfoL2 & "  (" & SoldeEn_Euro & P.Monnaie & ")"
            Else
                P.CtrlPassage.InfoL2 = SoldeTxt
                P.CtrlPassage.InfoL3 = SoldeTxt2
            End If


            If EnPlusSolde Then
                ' On indique les 2 soldes
                Dim sMessaege As String
                If P.HasPlateauStandardEtAutre Then
                    ' Commande avec des produits autres que plateau standard
                    sMessaege = "Cafet " & SoldeEn_Euro & " Self " & Convert.AmountToDecimal(SoldeArgentSelfApresTicket) & " " & OK


                    Trans_Afficher(P.Hote_EleNom & " " & P.Hote_ElePre, sMessaege, frmTransPIC.Voyant.Vert)

                    'DISPLAY anglais : "ajoute montant Self" : affiche les seuls montants en Euro
                    Trans.DisplayClient(P.Hote_EleNom & " " & P.Hote_ElePre, sMessaege)

                Else
                    ' Commande avec uniquement le plateau standard
                    sMessaege = "Self " & Convert.AmountToDecimal(SoldeArgentSelfApresTicket) & " " & OK

                    Trans_Afficher(P.Hote_EleNom & " " & P.Hote_ElePre, sMessaege, frmTransPIC.Voyant.Vert)

                    'DISPLAY anglais : "ajoute montant Self" : affiche les seuls montants en Euro
                    Trans.DisplayClient(P.Hote_EleNom & " " & P.Hote_ElePre, sMessaege)
                End If
            Else
                ' On affiche 1 seul solde
                Trans_Afficher(P.Hote_EleNom & " " & P.Hote_ElePre, "Solde " & SoldeEn_Euro & " " & OK, frmTransPIC.Voyant.Vert)

                'DISPLAY anglais
                Trans.DisplayClient(P.Hote_EleNom & " " & P.Hote_ElePre, "Solde " & SoldeEn_Euro & " " & OK)
            End If
        End If

        P.CtrlPassage.MessagePerso = ""

        'Test pour voir s'il faut afficher la boite Forçage
        If iForcageSolde = 0 Then 'pas de forcage en cours
            If EnPlusSolde Then

                If P.HasPlateauStandardEtAutre Then
                    ' Solde cafet puis solde self
                    fff = (SoldeArgentApresTicket >= 0 OrElse ffcarte) AndAlso (SoldeArgentSelfApresTicket >= 0 OrElse ffself)
                Else
                    fff = SoldeArgentSelfApresTicket >= 0 OrElse ffself
                End If
            Else
                fff = SoldeArgentApresTicket >= 0 OrElse ffcarte
            End If

            'Si anomalie non acquittée, activer forçage
            If Not fff Then
                ' The counter is raised on the first shortfall, so the next check of this passage
                ' accepts the balance.
                iForcageSolde += 1
            End If
        End If

        IsSoldeSuffisant = fff
    End Function

    ''' <summary>
    ''' Usage (repas) en cours
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetUsage() As Usage
        Return GetUsage(False)
    End Function

    Private Function GetUsage(CarteJetable As Boolean) As Usage
        Dim UsageRepas As Usage

        ' Aff1 is cleared on every call, whatever the mode.
        fMain.Aff1.Clear()

        Select Case FctCafet
            Case ModeCafet.CafetSelfSelonCalendrier

                If VELRELIA.Affichage.Affichage.IsInstance(fMain.fListeRecherche) Then fMain.fListeRecherche.Hide()

                UsageRepas = Resto.GetRepas(CType(VELRELIA.Global.Appli.Restauration, Appli), Now)

                ' Disposable cards take the calendar meal as it stands. They never get the
                ' extra-meal selection or the Self fallback.
                If CarteJetable Then Return UsageRepas

                ' With no meal planned at this time, the Self meal is used. Otherwise the
                ' extra-meal keyboard opens, card reading and the buttons are locked, and the meal
                ' is taken from the selection.
                If UsageRepas = Usage.Inconnu Then
                    UsageRepas = Usage.Self
                Else
                    ' --> affiche clavier 
                    ' --> verrouillage des contrôles PIC
                    bListenCom = False

                    fMain.cmdRecherche.Enabled = False
                    fMain.cmdPassage.Enabled = False
                    fMain.cmdEdition.Enabled = False

                    fMain.Aff1.SelectExtraRepas()

                    UsageRepas = fMain.Aff1.Usage

                    fMain.InitAfficheurs(rmUsage.GetString(UsageRepas))
                End If


            Case ModeCafet.SelfSeul
                UsageRepas = Usage.Self

            Case ModeCafet.CafetSeul, ModeCafet.Administration
                UsageRepas = Resto.GetRepas(CType(VELRELIA.Global.Appli.Restauration, Appli), Now)

        End Select

        Return UsageRepas
    End Function

#Region "Anomalies"
    Private Sub AfficheAnomalie(ByVal P As PassageCafet, ByVal TypeAnomalie As Anomalie, _
                                Optional ByVal RaisonOpposition As String = "")

        Dim sAnomalie, sTraitement, NoShow As String

        ' The anomaly text is shown only when bit 1 of the cafeteria profile is clear. Otherwise
        ' the generic not_affich_anomalie message is shown in its place.
        Dim bMessagePerso As Boolean = Not Convert.IsBitTrue(P.HoteProfil_Cafet, 1)

        sTraitement = rmMessage.GetString("acces_refuse")
        ' The anomaly code is used as the resource key, so Anomalie resources need one entry per
        ' code value.
        sAnomalie = rmAnomalie.GetString(TypeAnomalie)
        NoShow = rmMessage.GetString("not_affich_anomalie")

        ' Each anomaly is listed once per passage, even if a later run shows it again.
        If Not P.ListeAnomalie.Contains(TypeAnomalie) Then P.ListeAnomalie.Add(TypeAnomalie)
        P.CtrlPassage.ForcagePossible = P.IsAnomalieForcable(TypeAnomalie)

        ' Affichage client

        P.CtrlPassage.MessageL2 = IIf(bMessagePerso, sAnomalie, NoShow)

        P.CtrlPassage.AccesRefuse()

        ' Affichage 
        Trans_Afficher(sAnomalie, sTraitement, frmTransPIC.Voyant.Rouge)
        Trans.DisplayClient(sAnomalie, sTraitement)

        Buzzer(P.PicUsed)

        If TypeAnomalie = Anomalie.Opposition Then
            If bMessagePerso Then
                P.CtrlPassage.MessageL2 = sAnomalie
                ' The opposition reason is shown only when the profile allows anomaly texts and
                ' bCFTAfficheMotifOpp is set.
                If ConfigEVROTEC.Value("bCFTAfficheMotifOpp", False) Then P.CtrlPassage.MessageL1 = RaisonOpposition
            Else
                P.CtrlPassage.MessageL2 = NoShow
            End If
        End If
    End Sub

    Private Sub TraitementPassage(ByVal P As PassageCafet, Optional ByVal CarteS As String = Nothing, Optional ByVal Etape As PassageCafet.EtapeTraitement = PassageCafet.EtapeTraitement.Fiche)
        ' Hote_Id -1 means the establishment right is refused, and 0 means an unknown card. In
        ' both cases the passage is dropped and the PIC and buttons are unlocked for the next
        ' card.
        If P.Hote_Id <= 0 Then
            Select Case P.Hote_Id
                Case -1
                    P.CtrlPassage.AfficherDroitEtab()
                Case 0
                    P.CtrlPassage.AfficherCarteInconnue()
                    If ConfigEVROTEC.Value("bCFTTicketInconnu", False) Then
                        P.ImprimerTicketCarteInconnue(CarteS)
                    End If
            End Select

            P.CtrlPassage.ForcagePossible = False
            Buzzer(P.PicUsed)
            Trans_Afficher(rmMessage.GetString("carte_inconnue"), P.Hote_Carte & "   " & P.Hote_Carte2, frmTransPIC.Voyant.Rouge)
            Trans.DisplayClient(rmMessage.GetString("carte_inconnue"), P.Hote_Carte & "   " & P.Hote_Carte2)

            bListenCom = True                                   ' Le Buzz de la PIC doit être activé pour pouvoir lire la prochaine carte (entre autre)


            fMain.cmdRecherche.Enabled = ConfigEVROTEC.Value("bCFTUseF3", True)
            fMain.cmdPassage.Enabled = True
            fMain.cmdEdition.Enabled = True

            ' Fin de traitement impossible
            BorneCafet.PassageEnCours = Nothing

            Exit Sub
        End If

        AfficheInfosHote(P)

        ' The callers have just stored P in PassageEnCours, so this sets the starting step on P
        ' itself.
        BorneCafet.PassageEnCours.Etape = Etape
        ' The forcing counter is reset here for each new customer before the first check run.
        iForcageSolde = 0          ' Compteur de forçage car manque solde
        TesterDroitsConvive(BorneCafet.PassageEnCours)
    End Sub

    Private Sub AfficheInfosHote(ByVal P As PassageCafet)
        P.CtrlPassage.Clear()

        P.CtrlPassage.EtabId = P.Etab_Id
        P.CtrlPassage.HoteId = P.Hote_Id

        ' Infos client 
        If P.Hote_EleCom = 1 And ConfigEVROTEC.Value("bCFTCachePrenomCom", False) Then
            P.CtrlPassage.InfoL1 = P.Hote_EleNom
        Else
            P.CtrlPassage.InfoL1 = P.Hote_EleNom & " " & P.Hote_ElePre
        End If

        If P.CarteRemplace_Carte.Length > 0 Then
            Dim iCarte As Integer = 0
            ' A sponsor is shown only for a numeric replacement card below 65525. The sponsor's
            ' name is used when known, and the card number otherwise.
            If Integer.TryParse(P.CarteRemplace_Carte, iCarte) AndAlso iCarte < 65525 Then
                Dim sNomPrenom As String = P.GetNomPrenomParrain
                If sNomPrenom.Length > 0 Then
                    P.CtrlPassage.InfoL1 = P.CtrlPassage.InfoL1 & " (Parrain : " & sNomPrenom & ")"
                Else
                    P.CtrlPassage.InfoL1 = P.CtrlPassage.InfoL1 & " (Parrain : Carte n°" & iCarte & ")"
                End If
            End If
        End If

        P.CtrlPassage.Division = P.Division_Divcod
        P.CtrlPassage.Qualite = P.Regime_Lib
        P.CtrlPassage.Mode = rmMode.GetString(P.Hote_Mode)
        P.CtrlPassage.Carte = P.Hote_Carte & "     " & P.Hote_Carte2

        P.CtrlPassage.Sexe = P.Hote_Sexe
        P.CtrlPassage.Photo = P.Hote_Photo

        ' Ancien système d'affichage code action
        P.CtrlPassage.InfoL2 = IIf(P.Hote_Cas_Particulier, "...", "")

        ' When the establishment shows collation messages, the birthday message is not used.
        If ListExploitSelf.Item(P.Etab_Id).ExploitSelf_AfficheMessage Then
            P.CtrlPassage.InfoL3 = P.Collation_Msg
        Else
            P.CtrlPassage.InfoL3 = ""

            If ConfigEVROTEC.Value("bSelfAnnivElv", False) Then
                If P.IsAnniversaire Then
                    P.CtrlPassage.MessageL1 = rmMessage.GetString("joyeux_anniversaire")
                End If
            End If
        End If

        P.CtrlPassage.MessagePerso = P.Message_Lib
    End Sub

#End Region

End Module
