' Handlers for the frmELRETRA form's history and edition tabs. On the history tab, every filter
' change goes through InitGridHisto. The history apply button loads constats and reappears
' whenever the grid is cleared. The print button coordinates a shared flag,
' ConstatEnAttenteValidation, with two locks on a period and establishment pair: it takes the
' constat lock, then the receivables lock, prints, and releases them in reverse order. The many
' template buttons each open EditerRtf with the id chosen in their matching combo.
Imports System.Threading
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Global
Imports System.Data.SqlClient
Imports VELRELIA.ControlsActif.Utils
Imports VELRELIA.ControlsLook
Imports VELRELIA.Forms
Imports System.Data

Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Check editor declared WithEvents, so its events can be bound to handlers in this class with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents chkAvisDetailleGARSALIX As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    ''' <summary>
    ''' RTF editor form held WithEvents, so this class can handle the editor's events through
    ''' Handles clauses.
    ''' </summary>
    Private WithEvents fEditeurRTF As frmEditeurRTF

    Private Sub frmELRETRA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler tabELRETRA.SelectedTabChanged, AddressOf tabELRETRA_SelectedTabChanged
    End Sub

    Private Sub tabELRETRA_SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs) Handles tabELRETRA.SelectedTabChanged
        ' The selected tab's Tag is evaluated as a Boolean, and ChargeTabELRETRA runs only when it is
        ' False.
        If Not tabELRETRA.SelectedTab.Tag Then
            ChargeTabELRETRA()
        End If
    End Sub

#Region "ELRETRA > Historiques"
    ''' <summary>
    ''' Changing the history period rebuilds the history grid through InitGridHisto. The two combo
    ''' handlers below do the same, so any filter change takes this path.
    ''' </summary>
    Private Sub tsPeriodeHisto_ValueChanged() Handles tsPeriodeHisto.ValueChanged
        InitGridHisto()
    End Sub

    ''' <summary>
    ''' Loads the history constats through SelectHistoConstat, then hides the apply button.
    ''' grdHistoConstat_Cleared makes the button visible again, so it shows only after the grid has
    ''' been cleared and until the next apply.
    ''' </summary>
    Private Sub cmdHistoAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHistoAppliquer.Click
        SelectHistoConstat()
        cmdHistoAppliquer.Visible = False
    End Sub

    ''' <summary>
    ''' Selecting a different establishment row, or a different period row in the next handler, also
    ''' goes through InitGridHisto.
    ''' </summary>
    Private Sub cboHistoEtab_RowSelected(ByVal sender As Object, ByVal e As RowSelectedEventArgs) Handles cboHistoEtab.RowSelected
        InitGridHisto()
    End Sub

    Private Sub cboHistoPeriode_RowSelected(ByVal sender As Object, ByVal e As RowSelectedEventArgs) Handles cboHistoPeriode.RowSelected
        InitGridHisto()
    End Sub

    ''' <summary>
    ''' Regenerating the transfer disk needs at least one selected history row. Otherwise a
    ''' localized message is looked up in rmMessage under the form's Name followed by
    ''' ".MsgBoxSelectConstat", and nothing else happens.
    ''' </summary>
    Private Sub cmdRegenererDiskTransfert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegenererDiskTransfert.Click
        If grdHistoConstat.Selected.Rows.Count > 0 Then
            RegenererDiskTransfert()
        Else
            msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectConstat"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Same selection guard as the regeneration button, here applied before printing a duplicate of
    ''' the selected constat.
    ''' </summary>
    Private Sub cmdDuplicata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDuplicata.Click
        If grdHistoConstat.Selected.Rows.Count > 0 Then
            ImprimeDuplicataConstat()
        Else
            msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectConstat"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Clearing the history grid brings back the apply button hidden by cmdHistoAppliquer_Click.
    ''' </summary>
    Private Sub grdHistoConstat_Cleared() Handles grdHistoConstat.Cleared
        cmdHistoAppliquer.Visible = True
    End Sub
#End Region

#Region "ELRETRA > Edition"
    ''' <summary>
    ''' ChargeTabEdition runs when the newly selected edition tab has no Tag or its Tag evaluates to
    ''' False. BoutonImpressionBrouillard runs on every tab change either way.
    ''' </summary>
    Private Sub tabEdition_SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs) Handles tabEdition.SelectedTabChanged
        If ((tabEdition.SelectedTab.Tag) Is Nothing) Or (Not tabEdition.SelectedTab.Tag) Then
            ChargeTabEdition()
        End If
        BoutonImpressionBrouillard()
    End Sub

    ''' <summary>
    ''' Prints the current edition. When a constatation bordereau is requested outside draft mode,
    ''' the print is placed between locking and unlocking for the chosen period and establishment.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' Waits while another bordereau is pending, showing the information message again and
        ' pausing 500 ms between checks. The loop ends only once ConstatEnAttenteValidation is
        ' False.
        While Me.ConstatEnAttenteValidation
            msgBox.Show("Un bordereau de constatation est en préparation pour l'impression." & vbNewLine & _
                        "Veuillez gérer ce bordereau avant de poursuivre cette édition", Application.ProductName, _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
            Thread.Sleep(500)
        End While
        ' Both sides are lower-cased, so the tab key and option value match regardless of case.
        ' Choosing the Constat tab with the BordereauConstatation option marks a bordereau as
        ' pending before any lock is taken.
        If (tabEdition.SelectedTab.Key.ToLower() = "Constat".ToLower()) AndAlso _
           (optEditionConstat.Value.ToString().ToLower() = Edition.ELRETRA.BordereauConstatation.ToString.ToLower()) Then
            ConstatEnAttenteValidation = True
        End If


        Dim idConstat, idEtab, idPeriode As Integer

        ' Combo values are converted implicitly to Integer. idConstat starts at -1, the same value
        ' GererBlocageCreances returns on failure below.
        idEtab = cboEditionConstatEtab.Value
        idPeriode = cboEditionConstatPeriode.Value
        idConstat = -1
        bConstatDemandee = False
        ' A constat counts as requested only for the same tab and option as above, and only when
        ' bImpressionBrouillard is False, so draft printing skips all locking and unlocking.
        If (tabEdition.SelectedTab.Key.ToLower() = "Constat".ToLower()) AndAlso _
           (optEditionConstat.Value.ToString().ToLower() = Edition.ELRETRA.BordereauConstatation.ToString.ToLower()) AndAlso
           Not bImpressionBrouillard Then
            bConstatDemandee = True
        End If
        ' First lock: if BloquerConstatEnCours reports failure, the pending flag is cleared and
        ' nothing is printed.
        If bConstatDemandee AndAlso Not BloquerConstatEnCours(idPeriode, idEtab) Then
            ConstatEnAttenteValidation = False
            Exit Sub
        End If
        If bConstatDemandee Then
            ' Second lock, on the receivables, tagged with a reason text. The returned id is what
            ' DebloquerCreance later needs to release it. On -1, only the constat lock is
            ' released, the flag is cleared, and the method exits without printing.
            idConstat = VELRELIA.Global.ELRETRA.GererBlocageCreances(idPeriode, idEtab, "Constatation en cours d'édition", True)
            If idConstat = -1 Then
                If Not DebloquerConstatEnCours(idPeriode, idEtab) Then
                    ConstatEnAttenteValidation = False
                    Exit Sub
                End If
                ConstatEnAttenteValidation = False

                Exit Sub
            End If
            ' If cleanup fails, both locks are released, receivables first and then the constat
            ' lock. The constat lock release is attempted whether or not the receivables release
            ' succeeded, and the flag is cleared on every branch.
            If Not NettoyerReconstatationInutile(idPeriode, idEtab) Then
                msgBox.Show("Erreur de nettoyage des informations avant constatation", Application.ProductName, _
                 MessageBoxButtons.OK, MessageBoxIcon.Error)
                If Not VELRELIA.Global.ELRETRA.DebloquerCreance(idConstat, True) Then
                    If Not DebloquerConstatEnCours(idPeriode, idEtab) Then
                        ConstatEnAttenteValidation = False
                        Exit Sub
                    End If
                    ConstatEnAttenteValidation = False
                    Exit Sub
                End If
                If Not DebloquerConstatEnCours(idPeriode, idEtab) Then
                    ConstatEnAttenteValidation = False
                    Exit Sub
                End If
                ConstatEnAttenteValidation = False
                Exit Sub
            End If
        End If
        ' Runs EditionImpression through StartTraitement with the main form's progress bar. This
        ' step is reached for every edition type, with or without locks.
        StartTraitement(AddressOf EditionImpression, fMain.ProgressBar)
        ' After printing a requested constat, waits one second, then releases the receivables lock
        ' and the constat lock in the same order as the cleanup failure path. The pending flag is
        ' cleared on every branch.
        If bConstatDemandee Then
            Threading.Thread.Sleep(1000)
            If Not VELRELIA.Global.ELRETRA.DebloquerCreance(idConstat, True) Then
                If Not DebloquerConstatEnCours(idPeriode, idEtab) Then
                    ConstatEnAttenteValidation = False
                    Exit Sub
                End If
                ConstatEnAttenteValidation = False
                Exit Sub
            End If

            If Not DebloquerConstatEnCours(idPeriode, idEtab) Then
                ConstatEnAttenteValidation = False
                Exit Sub
            End If
            ConstatEnAttenteValidation = False
        End If

    End Sub


    ''' <summary>
    ''' Each template button opens the RTF template whose id is selected in its matching combo,
    ''' passed to EditerRtf as an Integer. A combo value of zero or less leaves EditerRtf uncalled,
    ''' so an empty selection does nothing.
    ''' </summary>
    Private Sub cmdEditerAutorisationPoursuiteCorps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAutorisationPoursuiteCorps.Click
        If cboEditionAutorisationPoursuiteCorps.Value > 0 Then EditerRtf(CInt(cboEditionAutorisationPoursuiteCorps.Value))
    End Sub
    Private Sub cmdEditerAutorisationPoursuiteHaut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAutorisationPoursuiteHaut.Click
        If cboEditionAutorisationPoursuiteHaut.Value > 0 Then EditerRtf(CInt(cboEditionAutorisationPoursuiteHaut.Value))
    End Sub

    ''' <summary>
    ''' The three AvisCreanceSoldee buttons (bottom, top, talon) follow the same positive-id guard,
    ''' each reading only its own combo.
    ''' </summary>
    Private Sub cmdEditerAvisCreanceSoldeeBas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAvisCreanceSoldeeBas.Click
        If cboEditionAvisCreanceSoldeeBas.Value > 0 Then EditerRtf(CInt(cboEditionAvisCreanceSoldeeBas.Value))
    End Sub
    Private Sub cmdEditerAvisCreanceSoldeeHaut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAvisCreanceSoldeeHaut.Click
        If cboEditionAvisCreanceSoldeeHaut.Value > 0 Then EditerRtf(CInt(cboEditionAvisCreanceSoldeeHaut.Value))
    End Sub
    Private Sub cmdEditerAvisCreanceSoldeeTalon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAvisCreanceSoldeeTalon.Click
        If cboEditionAvisCreanceSoldeeTalon.Value > 0 Then EditerRtf(CInt(cboEditionAvisCreanceSoldeeTalon.Value))
    End Sub

    Private Sub cmdEditerAvisExcedentBas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAvisExcedentBas.Click
        If cboEditionAvisExcedentBas.Value > 0 Then EditerRtf(CInt(cboEditionAvisExcedentBas.Value))
    End Sub
    Private Sub cmdEditerAvisExcedentHaut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAvisExcedentHaut.Click
        If cboEditionAvisExcedentHaut.Value > 0 Then EditerRtf(CInt(cboEditionAvisExcedentHaut.Value))
    End Sub
    Private Sub cmdEditerAvisExcedentTalon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAvisExcedentTalon.Click
        If cboEditionAvisExcedentTalon.Value > 0 Then EditerRtf(CInt(cboEditionAvisExcedentTalon.Value))
    End Sub


    ''' <summary>
    ''' The AvisRestDuAvecPrelev and AvisRestDuSsPrelev groups each have separate bottom, top and
    ''' talon templates, so a change to one combo never affects the others.
    ''' </summary>
    Private Sub cmdEditerAvisRestDuAvecPrelevBas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAvisRestDuAvecPrelevBas.Click
        If cboEditionAvisRestDuAvecPrelevBas.Value > 0 Then EditerRtf(CInt(cboEditionAvisRestDuAvecPrelevBas.Value))
    End Sub
    Private Sub cmdEditerAvisRestDuAvecPrelevHaut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAvisRestDuAvecPrelevHaut.Click
        If cboEditionAvisRestDuAvecPrelevHaut.Value > 0 Then EditerRtf(CInt(cboEditionAvisRestDuAvecPrelevHaut.Value))
    End Sub
    Private Sub cmdEditerAvisRestDuAvecPrelevTalon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAvisRestDuAvecPrelevTalon.Click
        If cboEditionAvisRestDuAvecPrelevTalon.Value > 0 Then EditerRtf(CInt(cboEditionAvisRestDuAvecPrelevTalon.Value))
    End Sub

    Private Sub cmdEditerAvisRestDuSsPrelevBas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAvisRestDuSsPrelevBas.Click
        If cboEditionAvisRestDuSsPrelevBas.Value > 0 Then EditerRtf(CInt(cboEditionAvisRestDuSsPrelevBas.Value))
    End Sub
    Private Sub cmdEditerAvisRestDuSsPrelevHaut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAvisRestDuSsPrelevHaut.Click
        If cboEditionAvisRestDuSsPrelevHaut.Value > 0 Then EditerRtf(CInt(cboEditionAvisRestDuSsPrelevHaut.Value))
    End Sub
    Private Sub cmdEditerAvisRestDuSsPrelevTalon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAvisRestDuSsPrelevTalon.Click
        If cboEditionAvisRestDuSsPrelevTalon.Value > 0 Then EditerRtf(CInt(cboEditionAvisRestDuSsPrelevTalon.Value))
    End Sub

    ''' <summary>
    ''' The EtatExecutoire, LettreCont, LettreRecouv and Relance buttons repeat the pattern: one
    ''' button per template slot, one combo per button, and the same greater-than-zero check.
    ''' </summary>
    Private Sub cmdEditerEtatExecutoireBas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerEtatExecutoireBas.Click
        If cboEditionEtatExecutoireBas.Value > 0 Then EditerRtf(CInt(cboEditionEtatExecutoireBas.Value))
    End Sub
    Private Sub cmdEditerEtatExecutoireHaut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerEtatExecutoireHaut.Click
        If cboEditionEtatExecutoireHaut.Value > 0 Then EditerRtf(CInt(cboEditionEtatExecutoireHaut.Value))
    End Sub

    Private Sub cmdEditerLettreContCorps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerLettreContCorps.Click
        If cboEditionLettreContCorps.Value > 0 Then EditerRtf(CInt(cboEditionLettreContCorps.Value))
    End Sub
    Private Sub cmdEditerLettreContTalon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerLettreContTalon.Click
        If cboEditionLettreContTalon.Value > 0 Then EditerRtf(CInt(cboEditionLettreContTalon.Value))
    End Sub

    Private Sub cmdEditerLettreRecouvBas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerLettreRecouvBas.Click
        If cboEditionLettreRecouvBas.Value > 0 Then EditerRtf(CInt(cboEditionLettreRecouvBas.Value))
    End Sub
    Private Sub cmdEditerLettreRecouvHaut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerLettreRecouvHaut.Click
        If cboEditionLettreRecouvHaut.Value > 0 Then EditerRtf(CInt(cboEditionLettreRecouvHaut.Value))
    End Sub

    Private Sub cmdEditerRelance1Bas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRelance1Bas.Click
        If cboEditionRelance1Bas.Value > 0 Then EditerRtf(CInt(cboEditionRelance1Bas.Value))
    End Sub
    Private Sub cmdEditerRelance1Talon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRelance1Talon.Click
        If cboEditionRelance1Talon.Value > 0 Then EditerRtf(CInt(cboEditionRelance1Talon.Value))
    End Sub

    Private Sub cmdEditerRelance2Bas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRelance2Bas.Click
        If cboEditionRelance2Bas.Value > 0 Then EditerRtf(CInt(cboEditionRelance2Bas.Value))
    End Sub
    Private Sub cmdEditerRelance2Talon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRelance2Talon.Click
        If cboEditionRelance2Talon.Value > 0 Then EditerRtf(CInt(cboEditionRelance2Talon.Value))
    End Sub

    Private Sub cmdEditerRelance3Bas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRelance3Bas.Click
        If cboEditionRelance3Bas.Value > 0 Then EditerRtf(CInt(cboEditionRelance3Bas.Value))
    End Sub
    Private Sub cmdEditerRelance3Talon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRelance3Talon.Click
        If cboEditionRelance3Talon.Value > 0 Then EditerRtf(CInt(cboEditionRelance3Talon.Value))
    End Sub

    ''' <summary>
    ''' The Facture and Visa buttons each edit a single template, with the same positive-id guard.
    ''' </summary>
    Private Sub cmdEditerFacture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerFacture.Click
        If cboEditionFacture.Value > 0 Then EditerRtf(CInt(cboEditionFacture.Value))
    End Sub

    Private Sub cmdEditerVisa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerVisa.Click
        If cboEditionVisa.Value > 0 Then EditerRtf(CInt(cboEditionVisa.Value))
    End Sub

    ''' <summary>
    ''' The AppelPmt talon, bottom and top buttons each open their template only for a positive
    ''' combo value, like every other edition button.
    ''' </summary>
    Private Sub cmdEditerAppelPmtTalon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditerAppelPmtTalon.Click
        If cboEditionAppelPmtTalon.Value > 0 Then EditerRtf(CInt(cboEditionAppelPmtTalon.Value))
    End Sub
    Private Sub cmdEditerAppelPmtBas_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditerAppelPmtBas.Click
        If cboEditionAppelPmtBas.Value > 0 Then EditerRtf(CInt(cboEditionAppelPmtBas.Value))
    End Sub
    Private Sub cmdEditerAppelPmtHaut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEditerAppelPmtHaut.Click
        If cboEditionAppelPmtHaut.Value > 0 Then EditerRtf(CInt(cboEditionAppelPmtHaut.Value))
    End Sub


#End Region

End Class
