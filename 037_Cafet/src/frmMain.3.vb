' Drives the main cafeteria till form. A timer polls the card reader, decodes and filters each
' card, then routes it to a regular, disposable, replacement or special-card passage. Button
' handlers build the ticket on the current passage held in BorneCafet.PassageEnCours, then
' validate, cash in, print or delete lines. The search form can start a forgotten-card passage.
' Tab navigation skips past article screens of the same family. Several handlers disable the other
' panel buttons and stop the reader message before showing an overlay sized from the form width
' and the Aff1 display.
Imports System.Windows.Forms
Imports VELRELIA.Passe
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Ressources
Imports VELRELIA.Global
Imports VELRELIA.DriverPIC
Imports VELRELIA.Database
Imports System.Drawing
Imports System.Text
Imports System.Net.Sockets
Imports System.Threading
Imports VELRELIA.Audio
Imports VELRELIA.ClientWinSock
Imports VELRELIA.DateTime
Imports VELRELIA.Affichage
Imports VELRELIA.Config

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Declarations"

#End Region

#Region "Scrutations lecteur"
    ''' <summary>
    ''' Runs on every tmrScrut tick. It reads a card, checks the link state, trims and decodes the
    ''' card, rejects repeats and blocked terminals, and hands the card to exactly one passage
    ''' routine. Each early Exit Sub or Return leaves the card unprocessed for this tick.
    ''' </summary>
    Private Sub tmrScrut_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrScrut.Tick

        '----------------------------------------------------------------
        ' Procédure de scrutation de lecteur
        '----------------------------------------------------------------
        Static sAncienneCarte As String
        ' Static locals keep their values between ticks. They hold the last distinct card and the
        ' TickCount at which it was first read, which the repeat filter below compares against.
        Static lAncienDelai As Long

        Dim sCarte As String = ""
        Dim sCarteDecode As String
        Dim bCarteRemplace As Boolean = False

        Dim iSolde As Integer
        Dim cp As CartePIC

        ' With the no-reader option set, polling switches itself off for good and the LED is
        ' forced off. Nothing in this method turns the timer back on.
        If CBool(Variables.ConfigEVROTEC.Value("bCFTSansLecteur")) Then
            tmrScrut.Enabled = False
            ledTrans.Value.AsBoolean = False
            Return
        End If

        ' Toggles the LED on every tick that gets this far, so it blinks while polling runs.
        ledTrans.Value.AsBoolean = Not ledTrans.Value.AsBoolean

        ' RS232 mode reads the card directly. Otherwise the code reads only while bListenCom is
        ' set, and then updates the link status on each tick.
        If ModeRs232 Then
            sCarte = Trans.GetCarteRS232

        Else
            If Not bListenCom Then Exit Sub
            sCarte = Trans.GetCarte()

            ' A non-empty list of failed devices takes priority over the general link check. Both
            ' failure paths start tmrReconnect, and only a healthy link stops it.
            If Trans.ListePicHS <> "" Then
                imgErreurTrans.Visible = True
                tmrReconnect.Start()

            Else
                If Not Trans.LiaisonOk Then
                    AfficherMessage(rmMessage.GetString("liaison_interrompue"))
                    tmrReconnect.Start()

                Else
                    imgErreurTrans.Visible = False
                    tmrReconnect.Stop()

                End If
            End If

        End If

        ' A null or very short read means no card was presented on this tick.
        If sCarte Is Nothing OrElse sCarte.Length < 3 Then Return

        ' Cards are cut to their first eight characters. The only exception is RS232 mode with the
        ' non-Lorbe card option, where the full read is kept.
        If Not ModeRs232 OrElse Not Variables.ConfigEVROTEC.Value("bCFTUtiliserCartesNonLorbeVo", False) Then
            sCarte = sCarte.Substring(0, 8)
        End If
            ' The device entry is looked up from the address of the last received frame. Its
            ' Application, Hybride and Borne values steer the rest of the processing.
            cp = Trans.CartesPIC.Item(Trans.LastAdresseRecu)

            Dim etab As String
            Dim tmp As String

            ' Any application code other than 3 ends processing. The label then shows that code's
            ' name from the Appli resource set.
            If cp.Application <> 3 Then
                Dim rm As New System.Resources.ResourceManager("VELRELIA.Ressources.Appli", GetType(Ressources).Assembly)
                lblCartes.Text = "Lecteur " & rm.GetString(cp.Application) & " !"
                Exit Sub
            End If

            ' The filter image is hidden on each new read, so it only stays visible while a repeat
            ' is being ignored.
            imgPassageFiltre.Visible = False

            ' Repeat filter. If the same card is read again within iFiltragePassage seconds
            ' (default 1), it is silently ignored. After that window, the operator must confirm
            ' the passage. Only a different card resets the stored card and time. Example: with
            ' iFiltragePassage 2, a repeat 1500 ms later is ignored, and one 2500 ms later asks
            ' for confirmation.
            If sCarte = sAncienneCarte Then
                If Environment.TickCount < lAncienDelai + (Variables.ConfigEVROTEC.Value("iFiltragePassage", 1) * 1000) Then
                    imgPassageFiltre.Visible = True
                    Exit Sub
                Else
                    ' Timers are stopped around the modal question so polling does not re-enter
                    ' while the box is open. They restart whichever answer is given.
                    tmp = "Cette carte vient de passer." & vbCrLf & "Acceptez ce passage ?"
                    TimerStop()
                    If MessageBox.Show(tmp, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        TimerStart()
                        Exit Sub
                    Else
                        TimerStart()
                    End If

                End If
            Else
                sAncienneCarte = sCarte
                lAncienDelai = Environment.TickCount
            End If

            ' etab stays empty when no decoding path recognises the card. The checks below rely on
            ' that.
            sCarteDecode = ""
            etab = ""

            ' Cards starting with FFF skip decoding. They are shown as remote-control cards with
            ' establishment "0".
            If sCarte.Substring(0, 3) = "FFF" Then
                sCarteDecode = sCarte
                lblCartes.Text = sCarte & " : Télécommande"
                etab = "0"
            Else
                ' In RS232 mode with non-Lorbe cards, the raw value is used as the card number and
                ' the device is flagged hybrid. The flag excludes the card from the
                ' disposable-number range test further down.
                If ModeRs232 AndAlso Variables.ConfigEVROTEC.Value("bCFTUtiliserCartesNonLorbeVo", False) Then
                    sCarteDecode = sCarte
                    etab = "0"
                    cp.Hybride = True

                Else
                    ' DecodageMultiple returns the decoded number, fills etab by reference, and
                    ' can update the Hybride flag.
                    sCarteDecode = Codage.DecodageMultiple(sCarte, cp.Hybride, etab)

                End If

                lblCartes.Text = sCarte & " : " & sCarteDecode
            End If

            ' When normal decoding fails ("-1") or gives no establishment, the card is retried as
            ' a replacement ticket. Success marks it as a replacement with establishment "0".
            If sCarteDecode = "-1" OrElse etab = "" Then
                Dim sCarteDecodeRemplace As String = ""
                If Codage.DecoderTicketRemplace(sCarte, sCarteDecodeRemplace) Then
                    bCarteRemplace = True
                    sCarteDecode = sCarteDecodeRemplace
                    etab = "0"
                End If

            End If

            ' No establishment after all decoding attempts means the card is unknown. Both the
            ' form and the reader display are told so.
            If etab = "" Then
                AfficherMessage(rmMessage.GetString("etab_inconnu"), Color.Red)
                Trans_Afficher(rmMessage.GetString("carte_inconnue"), " ")
                Exit Sub
            End If

            ' A "-1" result that still has an establishment goes straight to the Fiche processing
            ' step, with no special-card or terminal checks.
            If sCarteDecode = "-1" Then 'Passage fiche avec points négatifs
                TraiterPassage(CInt(sCarteDecode), cp, PassageCafet.EtapeTraitement.Fiche)
                Exit Sub
            End If

            ' Special cards are fully handled inside IsCarteSpeciale, which ends processing when
            ' it returns True.
            If IsCarteSpeciale(sCarteDecode, cp) Then Exit Sub

            ' A blocked terminal refuses every ordinary passage and puts the reader in its blocked
            ' message.
            If BorneCafet.Active = False Then
                AfficherMessage(rmMessage.GetString("borne") & " " & cp.Borne & " " _
                                & rmMessage.GetString("bloquee"))
                Trans_SetMessageBloque()
                Exit Sub
            End If

            ' Non-hybrid numbers from 65525 upward are treated as disposable cards, numbered from
            ' that offset. Example: decoded 65530 gives disposable number 5.
            If cp.Hybride = False AndAlso sCarteDecode >= 65525 Then

                iSolde = CInt(sCarteDecode) - 65525

                ' A number in that range that is also a replacement card only gets its label
                ' changed. It then falls through to the normal passage below instead of the
                ' disposable one.
                If bCarteRemplace OrElse VELRELIA.Global.Data.IsCarteRemplace(CInt(sCarteDecode), False) Then
                    lblCartes.Text = "Carte Remplacement " & iSolde.ToString
                Else

                    lblCartes.Text = "Jetable N° " & iSolde.ToString
                    TraiterPassageCJ(sCarteDecode - 65525, etab, cp)
                    Exit Sub
                End If
            End If

            ' Normal passage for a decoded card with a known establishment, passing along whether
            ' it came from a replacement ticket.
            TraiterPassage(sCarteDecode, etab, cp, bCarteRemplace)
    End Sub
#End Region 'Passage carte

#Region "Evènements Formulaires"
    ''' <summary>
    ''' Only acts when the search was opened in forgotten-card mode. The display, current passage,
    ''' ticket and total are cleared first, so the new passage starts empty. CJ searches pass a card
    ''' value, and other searches pass a host id.
    ''' </summary>
    Private Sub fListeRecherche_ValideRecherche(CJ As Boolean) Handles fListeRecherche.ValideRecherche
        If fListeRecherche.CarteOublie Then
            Aff1.Clear()
            BorneCafet.PassageEnCours = Nothing
            ctrlTicket.Clear()
            AfficheTotal(0)
            If CJ Then
                TraiterPassageCarteOublieCJ(fListeRecherche.Hote_Carte)
            Else
                TraiterPassageCarteOublie(fListeRecherche.Hote_Id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cancelling the search restores the idle or blocked reader message to match the terminal
    ''' state. The cafeteria buttons are then re-enabled according to access rights.
    ''' </summary>
    Private Sub fListeRecherche_AnnulerRecherche() Handles fListeRecherche.AnnuleRecherche
        If BorneCafet.Active Then
            Trans_SetMessageVeille()
        Else
            Trans_SetMessageBloque()
        End If
        InhibeBoutonsCafet(Aff1.IsAccesPermis)
    End Sub

    ''' <summary>
    ''' A valid password unlocks the keyboard that cmdQuitter would otherwise offer to unlock.
    ''' </summary>
    Private Sub fPasseClavier_PassWordValide() Handles fPasseClavier.PassWordValide
        VerrouClavier.Verrouille = False
        AfficherMessage(rmMessage.GetString("clavier_debloque"))

    End Sub

    Private Sub fMaintenance_RechargerEVROTEC() Handles fMaintenance.RechargerEVROTEC
        RechargerEVROTEC()
    End Sub

    Private Sub fMaintenance_RestartApplication() Handles fMaintenance.RestartApplication
        Application.Restart()
    End Sub

    ''' <summary>
    ''' Vetoes selecting ticket lines that must not be deleted on their own, and shows or hides the
    ''' delete button to match.
    ''' </summary>
    Private Sub ctrlTicket_BeforeSelectChange(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeSelectChangeEventArgs) Handles ctrlTicket.BeforeSelectChange
        If e.NewSelections.Rows.Count>0 Then
            Dim row = e.NewSelections.Rows(0)
        ' AndAlso binds tighter than OrElse, so the test is read in three parts. It matches a line
        ' belonging to a formula that is not the formula header, or a deleted formula header, or a
        ' negative price that is not a discount. Such lines hide Delete and cancel the selection.
        If Not IsDBNull(row.Cells("Formule_Id").Value) AndAlso row.Cells("Formule_Id").Value <> -1 AndAlso row.Cells("Formule").Value = False OrElse (row.Cells("Formule").Value = True AndAlso row.Cells("FormuleSupprimee").Value = True) OrElse (row.Cells("Prix_Montant").Text.StartsWith("-") AndAlso row.Cells("Remise").Value = False) Then
            cmdDelete.Visible = False
            e.Cancel = True
        ElseIf startFormule Then
            e.Cancel = True
        Else
            cmdDelete.Visible = True
        End If
        Else
            cmdDelete.Visible = True
        End If
    End Sub

#End Region

#Region "Vente"
    ''' <summary>
    ''' Reprints the last completed passage by making it current again before printing. Nothing
    ''' happens if no passage has been completed yet.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdImprimer.Click
        '----------------------------------------------------------------
        ' Procédure pour l'impression d'un ticket
        '----------------------------------------------------------------

        If LastPassage Is Nothing Then Exit Sub
        BorneCafet.PassageEnCours = LastPassage
        BorneCafet.PassageEnCours.ImprimerTicket() ' impression
    End Sub

    ''' <summary>
    ''' Checks the ticket, copies the ticket lines and points total into the current passage, and
    ''' starts the next processing step for that passage type.
    ''' </summary>
    Private Sub cmdValider_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdValider.Click
        '----------------------------------------------------------------
        ' Procédure de validation dd'un ticket
        '----------------------------------------------------------------

        'On ne laisse pas l'utilisateur valider si la formule est en cours de saisie
        If startFormule Then
            MessageBox.Show("La formule en cours n'est pas complète.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        'On ne laisse pas l'utilisateur valider un ticket négatif
        If ctrlTicket.TotalArgent < 0 Then
            MessageBox.Show("Vous ne pouvez pas valider un ticket négatif !", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Switches the form to control mode before processing starts.
        ModeControl(False) ' Mode contrôle

        ' Ajout des articles à la commande
        BorneCafet.PassageEnCours.ListeArticles = ctrlTicket.DataTable
        BorneCafet.PassageEnCours.TotalPoints = ctrlTicket.TotalPoints

        ' A PassageCafet continues at the balance check after entry. Any other passage is cast to
        ' PassageCafetCJ and goes to saving. A passage of any other type would fail that cast.
        If TypeOf BorneCafet.PassageEnCours Is PassageCafet Then
            BorneCafet.PassageEnCours.Etape = PassageCafet.EtapeTraitement.SoldeApresSaisie ' Lancement du traitement après saisie
            TesterDroitsConvive(CType(BorneCafet.PassageEnCours, PassageCafet))
        Else
            BorneCafet.PassageEnCours.Etape = PassageCafetCJ.EtapeTraitement.Sauvegarde ' Lancement du traitement après saisie
            TesterDroitsCJ(CType(BorneCafet.PassageEnCours, PassageCafetCJ))
        End If

        'Dans tous les cas on réinitialise la liste d'attente
        fListeRecherche.Precommande_Id = -1
    End Sub

    ''' <summary>
    ''' Cash-in applies only to a PassageCafet. The amount panel gets the current money total and
    ''' the passage, and it fills the form width down to the top of Aff1.
    ''' </summary>
    Private Sub cmdEncaisser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEncaisser.Click
        '----------------------------------------------------------------
        ' Procédure d'encaissement du ticket
        '----------------------------------------------------------------

        If BorneCafet.PassageEnCours Is Nothing OrElse Not TypeOf (BorneCafet.PassageEnCours) Is PassageCafet Then Exit Sub
        Aff1.HideBoutons()

        ' Affichage de la saisie de l'argent à encaisser
        ctrlEncaiss.MntTotal = ctrlTicket.TotalArgent
        ctrlEncaiss.Passage = CType(BorneCafet.PassageEnCours, PassageCafet)
        ctrlEncaiss.Show(New Size(Me.Width, Aff1.Top))

    End Sub

    ''' <summary>
    ''' While the keyboard is locked, Quit starts the unlock flow instead of closing the form.
    ''' </summary>
    Private Sub cmdQuitter_Click(sender As Object, ByVal e As EventArgs) Handles cmdQuitter.Click
        If VerrouClavier.Verrouille Then
            DeverrouillerClavier()
        Else
            Me.Close()
        End If
    End Sub

#End Region

#Region "Aide"
    Private Sub cmdAide_click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAide.Click
        '---------------------------------------------------------------
        ' Procédure d'affichage des boutons d'aide
        '----------------------------------------------------------------

        cmdRecherche.Enabled = False
        cmdPassage.Enabled = False
        cmdEdition.Enabled = False

        ' The other panel buttons are disabled above and the reader is put on its stop message
        ' before the help panel opens over the area down to the bottom of Aff1.
        Trans_SetMessageStop()
            ctrlAide.Show(New Size(Me.Width, Aff1.Bottom))
    End Sub
#End Region

#Region "Derniers Passages"
    ''' <summary>
    ''' Shows the last-passages panel with the other panel buttons disabled. Unlike help and
    ''' editing, it leaves the reader message unchanged.
    ''' </summary>
    Private Sub cmdPassage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPassage.Click
        cmdRecherche.Enabled = False
        cmdEdition.Enabled = False
        cmdAide.Enabled = False

        ctrlListePassage.Show(New Size(Me.Width, Aff1.Bottom))

    End Sub

#End Region

#Region "Recherche"
    Private Sub cmdRecherche_click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRecherche.Click
        '----------------------------------------------------------------
        ' Procédure d'affichage de la recherche
        '----------------------------------------------------------------

        Trans_SetMessageStop()

        ' The search opens in forgotten-card mode for this terminal, with any waiting pre-order
        ' cleared.
        fListeRecherche.Num_Borne = BorneCafet.Numero
        fListeRecherche.CarteOublie = True
        fListeRecherche.ClavierVisuel = Variables.ConfigEVROTEC.Value("bCFTClavierVisuel", False)
        fListeRecherche.PrecommandeVisible = precommandeExists
        fListeRecherche.Precommande_Id = -1
        ' The field is replaced by the form AfficherForm returns. Because the field is declared
        ' WithEvents, the ValideRecherche and AnnuleRecherche handlers follow the new instance.
        fListeRecherche = AfficherForm(fListeRecherche, GetType(frmListeRecherche))
    End Sub
#End Region

#Region "Edition"
    Private Sub cmdEdition_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEdition.Click
        '----------------------------------------------------------------
        ' Procédure d'affichage des bouton d'édition
        '----------------------------------------------------------------

        cmdRecherche.Enabled = False
        cmdPassage.Enabled = False
        cmdAide.Enabled = False

        ' Like help, editing disables the other panel buttons and stops the reader message before
        ' showing its panel.
        Trans_SetMessageStop()

        ctrlEdition.Show(New Size(Me.Width, Aff1.Bottom))
    End Sub
#End Region

#Region "Ecrans suivant et précédant"
        ''' <summary>
        ''' Moves back exactly one tab, whatever its family. Tab skipping by family applies only
        ''' when moving forward.
        ''' </summary>
        Private Sub cmdEcranPrecedent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEcranPrecedent.Click
            If tabEcrans.SelectedTab IsNot Nothing AndAlso tabEcrans.SelectedTab.Index > 0 Then
                tabEcrans.SelectedTab = tabEcrans.Tabs(tabEcrans.SelectedTab.Index - 1)
            End If
        End Sub

        Private Sub cmdEcranSuivant_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdEcranSuivant.Click
            GoToEcranSuivant()
        End Sub

        ''' <summary>
        ''' Moves forward only when the current tab is not the last one, to the index worked out by
        ''' GetNextTabIndex.
        ''' </summary>
        Private Sub GoToEcranSuivant()
            Dim nextindex As Integer
            If tabEcrans.SelectedTab IsNot Nothing AndAlso tabEcrans.SelectedTab.Index < tabEcrans.Tabs.Count - 1 Then
                nextindex = GetNextTabIndex()
                tabEcrans.SelectedTab = tabEcrans.Tabs(nextindex)
                End If
        End Sub

        ''' <summary>
        ''' Works out the next tab to show by skipping later tabs whose first article button has the
        ''' same family as the current tab's first button. The result is clamped to the last tab.
        ''' </summary>
        Private Function GetNextTabIndex() As Integer
            Dim nextindex As Integer = 0

            Try
                Dim actualindex As Integer
                Dim btnArt As TS_BoutonCafetArticle
                Dim FamilleId As Integer

                ' Starts one past the current tab, then adds one for each later tab in the same
                ' family, whether those tabs are adjacent or not. Example: 6 tabs, current tab 2,
                ' tabs 3 and 4 in the same family gives 3 + 2 = 5.
                nextindex = tabEcrans.ActiveTab.Index + 1
                ' If the current tab has no article button or no ArticleInfo, the cast or property
                ' access throws. The empty Catch then returns the index computed so far, which is
                ' one past the current tab.
                FamilleId = CType(tabEcrans.ActiveTab.TabPage.Controls(0).Controls(0), TS_BoutonCafetArticle).ArticleInfo.Famille_Id

                ' Families below zero mean there is nothing to group, so the next tab is simply
                ' the following one.
                If FamilleId > -1 Then
                    For actualindex = tabEcrans.ActiveTab.Index + 1 To tabEcrans.Tabs.Count - 1
                        btnArt = CType(tabEcrans.Tabs(actualindex).TabPage.Controls(0).Controls(0), TS_BoutonCafetArticle)
                        If btnArt.ArticleInfo IsNot Nothing Then
                            If FamilleId = btnArt.ArticleInfo.Famille_Id Then
                                nextindex += 1
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try

            ' Clamps to the last index so a large skip count never points past the tab list.
            Return CInt(IIf(nextindex > tabEcrans.Tabs.Count - 1, tabEcrans.Tabs.Count - 1, nextindex))
        End Function

#End Region

#Region "Ticket"


        Private Sub cmdUp_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdUp.Click
            ctrlTicket.MovePrevious()
        End Sub

        Private Sub cmdDown_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmdDown.Click
            ctrlTicket.MoveNext()
        End Sub

        ''' <summary>
        ''' Deletes the selected ticket line, returns its stock if needed, and refreshes the mode,
        ''' the formula buttons and the totals.
        ''' </summary>
        Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDelete.Click
            '----------------------------------------------------------------
            ' Procédure de suppression d'une ligne du ticket
            '----------------------------------------------------------------
            Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim sAffichage As String
            Dim iArticleId As Integer
            Dim sAffichLigne2 As String
            Dim iSolde As Integer

            If ctrlTicket.RowSelected Then
                row = ctrlTicket.RowSelect
                ' The reader text is built before removal because the row cannot be read
                ' afterwards. The price is prefixed with "-" to show it being taken off.
                sAffichage = CalculAffichage(row.Cells("Article_Lib").Text, "-" & row.Cells("Prix_Montant").Text)


                ' Changer le stock, rajouter les articles supprimés si passage existant
                If CType(BorneCafet.PassageEnCours, IPassage).GestionStock Then
                    ' Stock is restored only when the current passage manages stock.
                    iArticleId = CInt(row.Cells("Article_Id").Value)
                    DeleteStock(iArticleId)
                End If

                ctrlTicket.RemoveRowSelect()

                ' An empty ticket, or a resumed one, returns the form to control mode.
                If ctrlTicket.IsEmpty OrElse ctrlTicket.Reprise Then
                    ModeControl(True)
                End If

                ' Deleting during a formula entry resets the formula button group.
                If startFormule Then
                    InitGroupeBoutons()
                End If

                ' In points mode only the on-screen total is refreshed. The reader and the
                ' customer display are updated only in the money branch.
                If Variables.ConfigEVROTEC.Value("bCFTAfficherEnPoints", False) Then
                    AfficheTotal(ctrlTicket.TotalPoints)
                Else
                    ' The remaining balance is the passage's money balance minus the ticket total
                    ' after deletion. Example: balance 1000 and a remaining total of 350 give 650,
                    ' which is shown through AmountToDecimal.
                    iSolde = CInt(BorneCafet.PassageEnCours.SoldeArgent - ctrlTicket.TotalArgent)
                    sAffichLigne2 = CalculAffichage("Sld:" & VELRELIA.Conversion.Convert.AmountToDecimal(iSolde.ToString()), "Tot:" & VELRELIA.Conversion.Convert.AmountToDecimal(ctrlTicket.TotalArgent))
                    Trans_Afficher(sAffichage, sAffichLigne2, frmTransPIC.Voyant.Vert)
                    Trans.DisplayClient(sAffichage, sAffichLigne2)
                    AfficheTotal(ctrlTicket.TotalArgent)

                End If
            End If
        End Sub

#End Region

#Region "Transmission vers PC DRACAR"

        ''' <summary>
        ''' Double-clicking the LED opens the transmission window.
        ''' </summary>
        Private Sub ledTrans_DoubleClick(ByVal sender As System.Object, ByVal e As EventArgs) Handles ledTrans.DoubleClick
            Trans.Show()

        End Sub

#End Region

#Region "Procédures propres à l'UltraTabControl"

    Private Sub tabEcrans_SelectedTabChanged(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabEcrans.SelectedTabChanged
        SelectedTabChanged()
    End Sub

    ''' <summary>
    ''' Updates the previous and next buttons for the active tab. It then enables every tab from the
    ''' active one onward whose first article button has the active tab's family, so GetNextTabIndex
    ''' can skip over those tabs.
    ''' </summary>
    Private Sub SelectedTabChanged()
            Dim act As Integer
            Dim btnArt As TS_BoutonCafetArticle

            If tabEcrans.ActiveTab IsNot Nothing Then
                ' Next is enabled only when a following tab exists and is itself enabled.
                cmdEcranSuivant.Enabled = (tabEcrans.ActiveTab.Index < tabEcrans.Tabs.Count AndAlso _
                    tabEcrans.ActiveTab.Index + 1 < tabEcrans.Tabs.Count AndAlso _
                    tabEcrans.Tabs(tabEcrans.ActiveTab.Index + 1).Enabled)

                cmdEcranPrecedent.Enabled = (tabEcrans.ActiveTab.Index > 0)

                Try
                    Dim iCatId As Integer = -1
                    ' The family is read only when the active tab's first child control holds an
                    ' article button with ArticleInfo. Otherwise it stays at -1 and no tabs are
                    ' enabled.
                    If TypeOf tabEcrans.ActiveTab.TabPage.Controls(0).Controls(0) Is TS_BoutonCafetArticle AndAlso CType(tabEcrans.ActiveTab.TabPage.Controls(0).Controls(0), TS_BoutonCafetArticle).ArticleInfo IsNot Nothing Then
                        iCatId = CType(tabEcrans.ActiveTab.TabPage.Controls(0).Controls(0), TS_BoutonCafetArticle).ArticleInfo.Famille_Id
                    End If
                    If iCatId > -1 Then
                        ' Tabs without nested controls are skipped before the cast. A first child
                        ' of another type makes the cast throw, and the empty Catch then ends the
                        ' loop.
                        For act = tabEcrans.ActiveTab.Index To tabEcrans.Tabs.Count - 1
                            If tabEcrans.Tabs(act).TabPage.Controls.Count > 0 AndAlso tabEcrans.Tabs(act).TabPage.Controls(0).Controls.Count > 0 Then
                                btnArt = CType(tabEcrans.Tabs(act).TabPage.Controls(0).Controls(0), TS_BoutonCafetArticle)
                                If btnArt.ArticleInfo IsNot Nothing AndAlso iCatId = btnArt.ArticleInfo.Famille_Id Then
                                    tabEcrans.Tabs(act).Enabled = True
                                End If
                            End If
                        Next
                    End If
                Catch ex As Exception
                End Try
            End If
        End Sub

#End Region

#Region "Boutons Cafet"

    ''' <summary>
    ''' Formula button clicks are forwarded only while a passage is in progress. Without a current
    ''' passage they are ignored.
    ''' </summary>
    Private Sub BoutonsCafetFormule_Click(ByVal e As FormuleEventArgs)
        If BorneCafet.PassageEnCours IsNot Nothing Then
            BoutonsCafet_Click(e)
        End If
    End Sub

#End Region
End Class
