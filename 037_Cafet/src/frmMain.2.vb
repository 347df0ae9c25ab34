' Runs a cafeteria checkout form. On load it sets up the service, ticket numbering, screen tabs
' and lock icons, then reacts to keyboard shortcuts and to events from Aff1 (passage start, access
' granted, save, delete, cancel, forcing), ctrlEncaiss, ctrlEdition/ctrlAide and ctrlListePassage.
' BorneCafet.PassageEnCours is the shared current passage: it is read during access and forcing,
' copied to LastPassage on save, and cleared on cancel or failed forcing. The search, passage and
' edition buttons are disabled with TimerStop when a passage starts and re-enabled with TimerStart
' when it ends. tmrRepas_Tick compares the current meal with UsageActuel and either resumes the
' tagged meal or resets the counter, then sets up the displays for the FctCafet mode.
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Audio
Imports VELRELIA.Data
Imports VELRELIA.Environnement
Imports VELRELIA.Affichage
Imports VELRELIA.Message
Imports VELRELIA.Conversion
Imports VELRELIA.Passe
Imports VELRELIA.Web
Imports VELRELIA.Graphisme
Imports System.Threading
Imports System.ComponentModel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Code généré par le Concepteur Windows Form "

#End Region

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Refresh()

        Me.Text = GetTitreFeuille()
        InitService()
        InitNumTicket()

        lblService.Text = "Service N°" & NumService.ToString

        RazEcran()
        ModeControl(False)
        ' Calling the tick handler directly runs meal detection at once instead of waiting for the
        ' first timer interval.
        tmrRepas_Tick(Nothing, Nothing)     ' Récupération du repas en cours => Init Affi

        ' Initialisation des différents écrans (1 onglet = 1 écran) ----------------------------------------

        If tabEcrans.Tabs.Count = 0 Then
            ' With no tabs the load stops here, so the lock icons, BFM date and precommande flag
            ' are never set.
            MessageBox.Show(rmMessage.GetString("MsgBox_RevoirConfiguration"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
            Exit Sub
        Else
            ' The first tab is selected, so there is no previous screen; next is enabled only with
            ' at least two tabs, e.g. one tab leaves both buttons disabled.
            cmdEcranPrecedent.Enabled = False
            cmdEcranSuivant.Enabled = tabEcrans.Tabs.Count > 1
            tabEcrans.ActiveTab = tabEcrans.Tabs(0)
        End If

        ' The icon shows unless access is total; Aff1_StartPassage later enables cmdEncaisser only
        ' when this icon is hidden.
        imgLockEncaiss.Visible = Autorisation.TypeAcces(Droit.GereCarteRecharge) <> TypeAcces.ACCES_TOTAL
        ' AccesControl also receives the button; the icon shows when it returns False.
        imgLockEdition.Visible = Not Autorisation.AccesControl(Droit.MnuEditionDiv, cmdEdition)

        ' This date and the precommande flag below are recomputed when tmrRepas_Tick resets for a
        ' new meal.
        dtLastBFM = VELRELIA.Global.Data.GetLastDateBFM(0)
        VerifBFM()

        precommandeExists = IsPrecommandeExists()
    End Sub

    Private Sub frmMain_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        ' While the keyboard is locked, characters are ignored; the next KeyDown unlocks it
        ' instead.
        If VerrouClavier.Verrouille Then Exit Sub 'Cafet Bloquée

        ' Gestion du clavier
        Dim Index As Integer = BoutonsCafet.GetEcranByKey(e.KeyChar)

        ' A negative index means the key maps to no screen, and the key is then ignored.
        If Index >= 0 Then
            ' The first control of the selected page is cast to TS_BoutonCafetGroupe and receives
            ' the character, so every page must hold that control first or the cast throws.
            tabEcrans.SelectedTab = tabEcrans.Tabs(Index)
            ' Aff ecran selectionné ---------------------------
            CType(tabEcrans.SelectedTab.TabPage.Controls.Item(0), VELRELIA.ControlsLook.TS_BoutonCafetGroupe).KeyPress(e.KeyChar, False)
        End If
    End Sub

    Public Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' A key pressed while locked only unlocks the keyboard and is not handled further.
        If VerrouClavier.Verrouille Then
            DeverrouillerClavier()
            Exit Sub
        End If

        Console.WriteLine(e.KeyCode)

        ' In the Ctrl cases, True converts to -1, so Keys.B And True equals Keys.B, while False
        ' gives 0 (Keys.None), so those letters act only with Ctrl held.
        Select Case e.KeyCode

            Case Keys.Escape
                Aff1.Annuler_PerformClick()
                Exit Sub
            Case Keys.F1
                cmdAide.PerformClick()
                Exit Sub
            Case Keys.F2
                cmdPassage.PerformClick()
                Exit Sub
            Case Keys.F3
                cmdRecherche.PerformClick()
                Exit Sub
            Case Keys.F5
                tmrRepas_Tick(Nothing, Nothing)     ' Récupération du repas en cours => Init Affichage
            ' F8 matches with or without Ctrl, and the Ctrl state is passed on to the forcing
            ' handler.
            Case Keys.F8, Keys.F8 And e.Control
                Aff1.Forcage_PerformClick(e.Control)
                Exit Sub
            Case Keys.B And e.Control
                VerrouClavier.Verrouille = True
                AfficherMessage(rmMessage.GetString("clavier_bloque"))
                Exit Sub
            Case Keys.I And e.Control
                RechargerEVROTEC()
                Exit Sub
            Case Keys.K And e.Control
                Close()
                Exit Sub
            Case Keys.M And e.Control
                fMaintenance.ShowDialog()
                Exit Sub
        End Select
    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' When meals were counted, answering No to the closure prompt still quits, so closing
        ' cannot be cancelled in this branch; only with a zero counter can the user stay.
        If Compteur.Valeur > 0 Then
            If MessageBox.Show(rmMessage.GetString("MsgBox_cloture_service"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ClotureService()
            End If
            Quitter()
        Else
            If MessageBox.Show(rmMessage.GetString("MsgBox_quitter_repas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Quitter()
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub Aff1_AccesAutorise() Handles Aff1.AccesAutorise
        ' The ticket's point value comes from the price of the current passage.
        ctrlTicket.PointValue = BorneCafet.PassageEnCours.Prix_Montant

        'Gestion précommande HOTE --------------------------------------------------------------------------
        If ListAppli.ContainsKey(Appli.Precommande) AndAlso ListAppli(Appli.Precommande).IsActivate Then
            ' -1 means no precommande; both values stay -1 unless the passage is a PassageCafet
            ' whose Hote_Carte_Pass is False.
            Dim PreCmd_Id, PreCmd_HoteId As Integer
            PreCmd_Id = -1
            PreCmd_HoteId = -1

            'cas de la gestion pour une CARTE JETABLE
            If BorneCafet.PassageEnCours.GetType Is GetType(PassageCafet) Then
                If ((BorneCafet.PassageEnCours).Hote_Carte_Pass = False) Then
                    ' The True call's result is loaded as the precommande, and the False call's
                    ' result is stored on the passage during a reprise.
                    PreCmd_Id = GetPrecommandeHote(True)
                    PreCmd_HoteId = GetPrecommandeHote(False)
                End If
            End If

            ' A new passage loads the precommande, while a reprise only stamps the host id on the
            ' passage, so the ticket is not loaded twice.
            If PreCmd_Id <> -1 AndAlso (Not ctrlTicket.Reprise) Then
                ChargerPrecommande(PreCmd_Id)
            End If

            If ctrlTicket.Reprise AndAlso PreCmd_HoteId <> -1 Then
                CType(BorneCafet.PassageEnCours, PassageCafet).Precommande_Id = PreCmd_HoteId
            End If
        End If

        ' When both SelfCafet and Precommande are active, an unreserved PassageCafet gets the
        ' anomaly text on its second message line.
        If (ListAppli.ContainsKey(Appli.SelfCafet) AndAlso ListAppli(Appli.SelfCafet).IsActivate AndAlso ListAppli.ContainsKey(Appli.Precommande) AndAlso ListAppli(Appli.Precommande).IsActivate) AndAlso (BorneCafet.PassageEnCours.GetType Is GetType(PassageCafet) AndAlso Not BorneCafet.PassageEnCours.IsRepasReserv) Then
            BorneCafet.PassageEnCours.CtrlPassage.MessageL2 = rmAnomalie.GetString(Anomalie.Repas_non_reserve)
        End If

        ModeControl(True)

        ' Printing stays off until the passage is saved, which re-enables it.
        cmdImprimer.Enabled = False

        ' The timer stays stopped while a passage is open and is restarted by cancel, save, delete
        ' or failed forcing.
        TimerStop()
    End Sub

    Private Sub Aff1_Annuler_Click() Handles Aff1.Annuler_Click
        ' On descend le rideau et on revient à l'init du frmactifcafet
        cmdRecherche.Enabled = Not CafetBloquee AndAlso Variables.ConfigEVROTEC.Value("bCFTUseF3", True)
        cmdPassage.Enabled = Not CafetBloquee
        cmdEdition.Enabled = True

        cmdEncaisser.Enabled = False

        ' The screen and button groups are reset, and the payment panel is hidden, before the
        ' passage is cleared and the timer restarts.
        RazEcran()

        InitGroupeBoutons()

        ctrlEncaiss.Hide()

        BorneCafet.PassageEnCours = Nothing
        TimerStart()
    End Sub

    Private Sub Aff1_Forcage_Click(ByVal CTRL_KeyDown As Boolean) Handles Aff1.Forcage_Click
        If BorneCafet.PassageEnCours IsNot Nothing Then
            If TypeOf BorneCafet.PassageEnCours Is PassageCafet Then
                Dim P As PassageCafet = BorneCafet.PassageEnCours

                ' With Ctrl held, the passage is sent back to the entry step before the rights
                ' check runs again.
                If CTRL_KeyDown Then   ' ##24571 Utilisateur connecté
                    P.Etape = PassageCafet.EtapeTraitement.Saisie
                End If

                TesterDroitsConvive(P)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike cancel, this resets only the buttons and the passage; the screen, button groups and
    ''' payment panel are left as they are.
    ''' </summary>
    Private Sub Aff1_ForcageImpossible() Handles Aff1.ForcageImpossible
        cmdRecherche.Enabled = Not CafetBloquee AndAlso Variables.ConfigEVROTEC.Value("bCFTUseF3", True)
        cmdPassage.Enabled = Not CafetBloquee
        cmdEdition.Enabled = True

        cmdEncaisser.Enabled = False

        BorneCafet.PassageEnCours = Nothing
        TimerStart()
    End Sub

    Private Sub Aff1_RepriseDernierPassage(ByVal sender As Object, ByVal e As RepriseDernierPassageEventArgs) Handles Aff1.RepriseDernierPassage
        ' Resumes only when the last passage exists, with True marking a resume from Aff1, while
        ' the list resume passes False.
        If e.DernierPassage.Passage Then
            ReprisePassage(e.DernierPassage.NumSerie, e.DernierPassage.TotalConsommee, True)
        End If
    End Sub

    Private Sub Aff1_SauvePassageOk() Handles Aff1.SauvePassageOk
        cmdValider.Enabled = False
        cmdImprimer.Enabled = True

        cmdRecherche.Enabled = Not CafetBloquee AndAlso Variables.ConfigEVROTEC.Value("bCFTUseF3", True)
        cmdPassage.Enabled = Not CafetBloquee
        cmdEdition.Enabled = True
        cmdEncaisser.Enabled = False

        Trans_Afficher("", "Passage enregistré")
        Trans.DisplayClient("", "Passage enregistré")

        ' The saved passage is kept in LastPassage before the next one replaces PassageEnCours.
        LastPassage = BorneCafet.PassageEnCours

        TimerStart()

        If TypeOf LastPassage Is PassageCafet Then
            With CType(LastPassage, PassageCafet)
                ' PassageCafet rows show host name, division and category; other passages are
                ' logged as a disposable card with TypeHote.Jetable.
                ctrlListePassage.AddPassage(.Hote_EleNom, .Hote_ElePre, .Division_Divcod, Now.ToString, ctrlTicket.NumTicket, ctrlTicket.NumSerie, CStr(.Hote_EleCom), ctrlTicket.Reprise, ctrlTicket.TotalArgent)
            End With
        Else
            ctrlListePassage.AddPassage("Carte jetable", "", "", Now.ToString, ctrlTicket.NumTicket, ctrlTicket.NumSerie, CStr(TypeHote.Jetable), ctrlTicket.Reprise, ctrlTicket.TotalArgent)
        End If

        If Not ctrlTicket.Reprise Then
            ' Si c'est une reprise sur passage, on n'incrémente pas le compteur
            BorneCafet.AjouterRepas(CType(IIf(TypeOf LastPassage Is PassageCafet, LastPassage.Hote_EleCom, TypeHote.Jetable), TypeHote))
            Compteur.Incrementer()
        End If

        With ctrlTicket
            ' The ticket number advances even after a reprise, and Reprise is cleared so the next
            ' passage starts fresh.
            .NumTicket += 1
            lblTicket.Text = "Ticket N°" & CStr(ctrlTicket.NumTicket)
            ctrlTicket.Reprise = False
        End With
    End Sub

    ''' <summary>
    ''' Deleting leaves LastPassage, the counter and the ticket number unchanged.
    ''' </summary>
    Private Sub Aff1_SupprPassageOk() Handles Aff1.SupprPassageOk
        cmdValider.Enabled = False
        cmdImprimer.Enabled = True

        cmdRecherche.Enabled = Not CafetBloquee AndAlso Variables.ConfigEVROTEC.Value("bCFTUseF3", True)
        cmdPassage.Enabled = Not CafetBloquee
        cmdEdition.Enabled = True
        cmdEncaisser.Enabled = False

        Trans_Afficher("", "Passage supprimé")
        Trans.DisplayClient("", "Passage supprimé")

        TimerStart()

        ctrlTicket.Reprise = False
    End Sub

    Private Sub Aff1_StartPassage() Handles Aff1.StartPassage
        TimerStop()

        cmdRecherche.Enabled = False
        cmdPassage.Enabled = False
        cmdEdition.Enabled = False
        ' Payment is possible only when the lock icon set at load is hidden.
        cmdEncaisser.Enabled = Not imgLockEncaiss.Visible

        If ctrlTicket.Reprise Then
            ' A resumed ticket keeps its contents and shows its total in points or in money
            ' depending on bCFTAfficherEnPoints, with validate and print enabled at once.
            If Variables.ConfigEVROTEC.Value("bCFTAfficherEnPoints", False) Then
                AfficheTotal(ctrlTicket.TotalPoints)
            Else
                AfficheTotal(ctrlTicket.TotalArgent)
            End If
            cmdImprimer.Enabled = True
            cmdValider.Enabled = True
        Else
            'initialisation de l'objet ticket et de son numéro
            ctrlTicket.Clear()
            ' A new ticket gets a fresh serial number and a zero total.
            ctrlTicket.NumSerie = Utils.GetNumSerie.ToString
            AfficheTotal(0)
        End If
    End Sub

    Private Sub ctrlEncaiss_Close() Handles ctrlEncaiss.Close
        Aff1.RestoreBoutons()
    End Sub

    Private Sub ctrlEncaiss_Ok(ByVal P As PassageCafet) Handles ctrlEncaiss.Ok
        'Si solde suffisant, on valide le passage.
        Dim Dsold As Integer

        ' TotalArgent is zeroed while IsSoldeSuffisant runs, so the check sees no ticket amount,
        ' e.g. a 450 ticket is checked as 0 and then restored to 450 before forcing.
        Dsold = fMain.ctrlTicket.TotalArgent
        fMain.ctrlTicket.TotalArgent = 0

        If IsSoldeSuffisant(BorneCafet.PassageEnCours) Then
            fMain.ctrlTicket.TotalArgent = Dsold
            Aff1.Forcage_PerformClick(False)
        End If

        ' Restores the amount in both outcomes, so a failed check leaves the ticket unchanged.
        fMain.ctrlTicket.TotalArgent = Dsold
    End Sub

    Private Sub ctrlEdition_Close() Handles ctrlEdition.Close, ctrlAide.Close
        ' The idle message depends on whether the terminal is active.
        If BorneCafet.Active Then
            Trans_SetMessageVeille()
        Else
            Trans_SetMessageBloque()
        End If

        cmdRecherche.Enabled = Not CafetBloquee AndAlso Variables.ConfigEVROTEC.Value("bCFTUseF3", True)
        cmdPassage.Enabled = Not CafetBloquee
        cmdAide.Enabled = True
        cmdEdition.Enabled = True
    End Sub

    Private Sub ctrlListePassage_Close(ByVal Cancel As Boolean) Handles ctrlListePassage.Close
        ' Search comes back only when the list was closed with Cancel set and search is enabled in
        ' the configuration.
        cmdRecherche.Enabled = Not CafetBloquee AndAlso Cancel AndAlso Variables.ConfigEVROTEC.Value("bCFTUseF3", True)
        cmdEdition.Enabled = True
        cmdAide.Enabled = True
    End Sub

    Private Sub ctrlListePassage_ReprisePassage(ByVal NumSerie As String, ByVal TotalConsomme As Integer) Handles ctrlListePassage.ReprisePassage
        ReprisePassage(NumSerie, TotalConsomme, False)
    End Sub

    Private Sub tmrCloseMessage_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCloseMessage.Tick
        ' The timer is one-shot: the message panel hides after one interval.
        tmrCloseMessage.Stop()
        pnlMessage.Visible = False
    End Sub

    Private Sub tmrReconnect_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrReconnect.Tick
        Trans.SetEtatActif()
    End Sub

    Public Sub tmrRepas_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRepas.Tick
        Dim HeureRepas As Usage = Resto.GetRepas(Appli.FRAIS, Now)

        ' Acts only when the meal changes and no passage is open; otherwise the next tick checks
        ' again.
        If HeureRepas <> UsageActuel AndAlso BorneCafet.PassageEnCours Is Nothing Then
            ' -1 is the startup value, so after a restart on the same day during the tagged meal,
            ' the counter and the passage list are restored instead of reset.
            If UsageActuel = -1 AndAlso HeureRepas = TagRepas.Repas AndAlso Now.ToShortDateString = TagRepas.Date Then ' 26820 cont
                RepriseRepas(HeureRepas)
                ctrlListePassage.RecupPassages(HeureRepas)
            Else
                ' Si le prochain repas est l'extra ça remet le compteur à 0  : 25/05/2010 - ajout condition
                Compteur.RAZ()
                ' Every other meal change clears the pre-control journal and refreshes the BFM
                ' date and the precommande flag.
                Variables.BDD.ExecuteDelete("DELETE FROM TSC_JournalPreControl")
                dtLastBFM = VELRELIA.Global.Data.GetLastDateBFM(0)
                precommandeExists = IsPrecommandeExists()
            End If

            Select Case FctCafet
                Case ModeCafet.CAFET
                    ' This exit skips updating UsageActuel, so each following tick sees the same
                    ' difference and repeats the reset and blocking until a real meal starts.
                    If HeureRepas = Usage.AttenteHoraire OrElse HeureRepas = Usage.UsageEXTRA Then
                        tmrScrut.Stop()
                        RazEcran()
                        Trans.AfficherPartout(rmMessage.GetString("attente_horaire"), rmMessage.GetString("prochain_repas"), 0)
                        Trans.DisplayClient(rmMessage.GetString("attente_horaire"), rmMessage.GetString("prochain_repas"))
                        Compteur.Libelle = rmMessage.GetString("attente_horaire")
                        Aff1.MessageL1 = rmMessage.GetString("attente_horaire_repas")
                        CafetBloquee = True
                        cmdRecherche.Enabled = False
                        cmdPassage.Enabled = False
                        Exit Sub
                    Else
                        ' The port is closed before InitTrans reopens the displays for the new
                        ' meal.
                        Trans.FermerPort()
                        InitTrans()
                        RazEcran()
                        InitAfficheurs(rmUsage.GetString(HeureRepas))
                    End If
                Case ModeCafet.BPA
                    InitAfficheurs(rmUsage.GetString(Usage.AttenteHoraire))
                Case ModeCafet.EXTRA
                    InitAfficheurs(rmUsage.GetString(HeureRepas))
                Case ModeCafet.AUTO
                    ' In AUTO mode, waiting and extra periods show their own label, and any meal
                    ' shows the combined "Extra/Repas" text.
                    InitAfficheurs(CStr(IIf(HeureRepas = Usage.AttenteHoraire OrElse HeureRepas = Usage.UsageEXTRA, _
                                            rmUsage.GetString(HeureRepas), _
                                            "Extra/Repas")))
            End Select

            ' Every branch that reaches here unblocks the cafeteria and its buttons, with search
            ' still governed by bCFTUseF3.
            CafetBloquee = False
            cmdRecherche.Enabled = Variables.ConfigEVROTEC.Value("bCFTUseF3", True)
            cmdPassage.Enabled = True

            ' Recording the usage and the tag lets later ticks and a restart recognise the same
            ' meal.
            UsageActuel = HeureRepas
            SetTagRepas()

            VerifBFM()
        End If
    End Sub
End Class
