' Handles the user events of the encaissement form's Simple, Historique, Stat and Impaye tabs, and
' the helpers that reload those tabs. On the simple tab it prints a ticket or a recap, opens the
' receipt RTF in an external editor, and maps keys onto the BoutonsEncaissSimple buttons according
' to ModeSaisie. Every history filter funnels into InitGridEncaissHisto, and only cmdAppliquer
' runs SelectEncaissHisto. Deletion groups the selected rows by their parent's Journal_Piece
' before calling DeleteEncaiss. Each tab's Tag records whether it is loaded: ResetTab clears every
' flag except the current tab's, and ChargeTabEncaiss sets the flag and loads the tab by its key.
Option Strict Off
Option Explicit On

Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Validation
Imports VELRELIA.DriverPIC
Imports VELRELIA.Conversion
Imports VELRELIA.IO
Imports System.Threading

Partial Public Class frmEncaiss
    Inherits VELRELIA.Forms.FormTS

#Region " Declarations "
#End Region

#Region " Evènements "
    ''' <summary>
    ''' Runs only when a row is selected and IdentiteHote.Hote_Id is numeric. Choosing Ticket prints
    ''' NbCopies tickets and returns, and choosing Fichier returns at once. Any other edition
    ''' choice, an invalid ticket printer or a caught exception falls through to the recap, which
    ''' runs on a background thread with ID_Ticket. ID_Ticket stays 0 unless the dialog set a
    ''' number.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        If grdEncaissSimple.Selected.Rows.Count > 0 AndAlso IsNumeric(IdentiteHote.Hote_Id) Then
            Dim frmI As Forms.frmImpression
            Dim ID_Ticket As Integer = 0
            Dim i As Integer

            'Impression d'un ticket
            Try
                ' When the ticket printer is not valid, no dialog is shown and the recap is
                ' started directly with ID_Ticket 0.
                If VELRELIA.DriverPIC.frmTransPIC.IsImprimanteTicketValide() Then
                    frmI = New Forms.frmImpression
                    frmI.AfficheOptions = True
                    frmI.DefaultPrinter = Forms.frmImpression.Edition.Ticket
                    frmI.ShowDialog()
                    ID_Ticket = frmI.NumTicket

                    Select Case frmI.TypeEdition
                        Case Forms.frmImpression.Edition.Ticket
                            ' Every copy reuses the same ticket number, so NbCopies 2 calls
                            ' ImprimeTicket twice with one ID. With NbCopies 0 the loop is
                            ' skipped, but Exit Sub is still reached, so nothing is printed at
                            ' all.
                            For i = 1 To frmI.NbCopies
                                ImprimeTicket(ID_Ticket)
                            Next
                            Exit Sub
                        Case Forms.frmImpression.Edition.Fichier
                            Exit Sub
                    End Select
                End If
            Catch ex As Exception
                ' The error is only reported with an information icon. Execution then continues to
                ' the recap printing below.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

            'Impression du récapulatif des encaissements
            StartTraitement(New ParameterizedThreadStart(AddressOf EncaissImpression), ID_Ticket, Variables.fMain.ProgressBar)
        Else
            MessageBox.Show("Veuillez sélectionner une ligne d'un encaissement à imprimer.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub cmdEditerRTFRecu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRTFRecu.Click
        Try
            ' Falls back to C:\VELRELIA when the local path is not configured.
            Dim m_Fichier As String = Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Bin\EditeurRTF.exe"
            ' The document path is EditionDir plus the text of Acte.Encaissement plus ".rtf". The
            ' editor is EditeurRTF.exe in the Bin folder under the configured local path. Any
            ' exception from the configuration read or the opening ends up in the error box below.
            File.OpenRTF(m_Fichier, Variables.EditionDir & "\" & CStr(Acte.Encaissement) & ".rtf")
        Catch Err As Exception
            MessageBox.Show(Err.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' F11 reads a cheque, and Ctrl+A cancels, only in entry mode. Enter validates in entry mode,
    ''' and outside it triggers Ajouter only from one field of IdentiteHote. Delete triggers
    ''' Supprimer only when the simple grid has focus and the form is not in entry mode.
    ''' </summary>
    Private Sub frmEncaiss_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F11 AndAlso ModeSaisie Then
            Me.ctrlEncaissement.LireCheque()
        ElseIf e.KeyCode = Keys.Enter Then
            If Not ModeSaisie Then
                ' Targets the third child of IdentiteHote's first child control by position.
                ' Reordering those controls changes which field makes Enter add an encaissement.
                If Me.IdentiteHote.Controls(0).Controls(2).Focused Then
                    Me.BoutonsEncaissSimple.PerformAjouterClick()
                End If
            Else
                Me.BoutonsEncaissSimple.PerformValiderClick()
            End If
        ElseIf e.KeyCode = Keys.A And e.Control Then
            If Me.ModeSaisie Then Me.BoutonsEncaissSimple.PerformAnnulerClick()
        ElseIf e.KeyCode = Keys.Delete Then
            If Me.grdEncaissSimple.Focused AndAlso Not Me.ModeSaisie Then
                Me.BoutonsEncaissSimple.PerformSupprimerClick()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pushes the chosen establishment into both selection grids and reloads payment modes, then
    ''' reloads accounts and rebuilds the history grid. For ContentieuxEnCours the account list
    ''' comes from custom SQL. It keeps accounts that EtabConfig references as claim, past claim or
    ''' litigation account, or as the account of the reminder advance type. Each kept account must
    ''' have an affectation starting with 4, have Appli_Id 11 and be linked to the establishment in
    ''' TSC_CompteEtab.
    ''' </summary>
    Private Sub cboEtabEncaissHisto_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEtabEncaissHisto.ValueChanged
        Me.grdModePaiement.Etab = cboEtabEncaissHisto.Value
        Me.grdCompte.Etab = cboEtabEncaissHisto.Value
        Me.grdModePaiement.Charger(ControlsLook.TS_SelectGrid.TypeGrille.ModePaiement)
        If Me._TypeEncaissement = Journal.TypeEncaiss.ContentieuxEnCours Then
            Dim Sql As String
            Sql = "  SELECT DISTINCT TSC_Compte.Compte_Id AS Id, "
            ' Lib joins the label and the affectation with the || operator, so label "X" and
            ' affectation "411" display as "X - 411". The list is sorted on that combined text.
            Sql &= "   (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Lib "
            Sql &= " FROM TSC_Compte "
            Sql &= "   INNER JOIN ELRETRA_EtabConfig ON ( "
            Sql &= "                                   ELRETRA_EtabConfig.EtabConfig_CompteCreance = TSC_Compte.Compte_Id "
            Sql &= "                                   OR "
            Sql &= "                                   ELRETRA_EtabConfig.EtabConfig_CompteCreancePassee = TSC_Compte.Compte_Id "
            Sql &= "                                   OR "
            Sql &= "                                   ELRETRA_EtabConfig.EtabConfig_CompteContentieux = TSC_Compte.Compte_Id "
            Sql &= "                                   OR "
            Sql &= "                                   TSC_Compte.Compte_Id = (SELECT TA.Compte_Id FROM ELRETRA_TypeAvance AS TA WHERE TA.TypeAvance_Id = ELRETRA_EtabConfig.EtabConfig_TypeAvanceRappelEncaiss) "
            Sql &= "                                ) "
            Sql &= " WHERE Compte_Cpt_Affect LIKE '4%' "
            Sql &= "   AND TSC_Compte.Appli_Id = " & 11
            ' A value of 0 means no single establishment, so the list of authorised establishments
            ' is used instead. The TSC_CompteEtab filter below follows the same rule, and the two
            ' must stay in step.
            If cboEtabEncaissHisto.Value <> 0 Then
                Sql &= " AND ELRETRA_EtabConfig.Etab_Id = " & CInt(cboEtabEncaissHisto.Value)
            Else
                Sql &= " AND ELRETRA_EtabConfig.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            End If
            Sql &= "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
            Sql &= "               FROM TSC_CompteEtab "
            Sql &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
            If cboEtabEncaissHisto.Value <> 0 Then
                Sql &= "               AND TSC_CompteEtab.Etab_Id = " & CInt(cboEtabEncaissHisto.Value)
            Else
                Sql &= "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            End If
            Sql &= "           ) "
            Sql &= " ORDER BY Lib "
            Me.grdCompte.TextGrid = ""
            Me.grdCompte.Charger(Sql, Me.Name, rmLibelle)
        Else
            Me.grdCompte.Charger(ControlsLook.TS_SelectGrid.TypeGrille.PlanComptableAvecContentieux)
        End If
        ' Runs after both grids are reloaded, so the history grid is built against the new payment
        ' mode and account lists.
        Call Me.InitGridEncaissHisto()
    End Sub

    ''' <summary>
    ''' One handler serves five filter controls. A change only rebuilds the grid layout, and data is
    ''' fetched again only when cmdAppliquer runs SelectEncaissHisto.
    ''' </summary>
    Private Sub ParametreHisto_ValueChanged() Handles tsPeriode.ValueChanged, grdProvenance.SelectChange, grdModePaiement.SelectChange, selEleCom.ValueChange, grdCompte.SelectChange
        Call Me.InitGridEncaissHisto()
    End Sub

    Private Sub chkCJ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCJ.CheckedChanged
        Call Me.InitGridEncaissHisto()
    End Sub

    Private Sub filterHote_SelectChanged() Handles filterHote.SelectChanged
        Call Me.InitGridEncaissHisto()
    End Sub

    Private Sub optHistoAffichage_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHistoAffichage.ValueChanged
        Call Me.InitGridEncaissHisto()
        ' Groups are removed from the last index down, so each RemoveAt leaves the indices still
        ' to be visited unchanged.
        For i As Integer = Me.grdEncaissHisto.Bands(0).Groups.Count - 1 To 0 Step -1
            Me.grdEncaissHisto.Bands(0).Groups.RemoveAt(i)
        Next
        ' Printing the history is allowed only in the "ParCredit" display.
        Me.grpImprimerHisto.Enabled = Me.optHistoAffichage.Value = "ParCredit"
    End Sub

    ''' <summary>
    ''' Hides the button once the selection has run. grdEncaissHisto_Cleared shows it again when the
    ''' grid is emptied.
    ''' </summary>
    Private Sub cmdAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        Call Me.SelectEncaissHisto()
        Me.cmdAppliquer.Visible = False
        Me.grpProvenance.Expanded = False
    End Sub

    ''' <summary>
    ''' Opens the Simple tab on the host of the first selected row. Nothing happens for an empty
    ''' selection, a Nothing row or a DBNull Hote_Id. Hote_Id is assigned before the tab is
    ''' selected.
    ''' </summary>
    Private Sub grdEncaissHisto_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdEncaissHisto.DoubleClick
        If Me.grdEncaissHisto.Selected.Rows.Count > 0 _
        AndAlso Not Me.grdEncaissHisto.Selected.Rows(0) Is Nothing _
        AndAlso Not IsDBNull(Me.grdEncaissHisto.Selected.Rows(0).Cells("Hote_Id").Value) Then
            Me.Hote_Id = Me.grdEncaissHisto.Selected.Rows(0).Cells("Hote_Id").Value
            Me.tabEncaiss.Tabs("Simple").Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Child rows stand for their parent encaissement, so each selected row is replaced by its
    ''' parent and each Journal_Piece is kept once. The comma-separated list of pieces is checked by
    ''' IsSupprimableEncaissHisto, and only then are confirmation, DeleteEncaiss and ResetTab run.
    ''' </summary>
    Private Sub BoutonsEncaissHisto_SupprimerClick() Handles BoutonsEncaissHisto.SupprimerClick
        If Me.grdEncaissHisto.Selected.Rows.Count > 0 Then
            Dim r As Infragistics.Win.UltraWinGrid.UltraGridRow
            Dim rParent As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
            Dim NumeroPieceZones As String = ""
            Dim ListeEncaiss As New List(Of Integer)

            For Each r In Me.grdEncaissHisto.Selected.Rows
                If r.HasParent Then
                    rParent = r.ParentRow
                Else
                    rParent = r
                End If

                ' Stars wrap each piece so that a piece can only match a whole entry. For example,
                ' pieces 12, 112 and 12 build "*12*,*112*", and 12 is not found inside 112.
                If Not NumeroPieceZones.Contains("*" & rParent.Cells("Journal_Piece").Value & "*") Then
                    If NumeroPieceZones.Length > 0 Then NumeroPieceZones &= ","
                    NumeroPieceZones &= "*" & rParent.Cells("Journal_Piece").Value & "*"
                    ' Converting the Text to Integer throws when the piece text is not numeric.
                    ListeEncaiss.Add(CType(rParent.Cells("Journal_Piece").Text, Integer))
                End If
            Next
            ' Removing the stars leaves a plain list such as "12,112" for the check and the delete
            ' call.
            NumeroPieceZones = NumeroPieceZones.Replace("*", "")

            If IsSupprimableEncaissHisto(NumeroPieceZones) Then
                'Suppression de l'encaissement
                Dim MsgSuppr As String
                Dim MsgBoxMultiEncaisseurs As String = String.Empty


                For Each r In Me.grdEncaissHisto.Selected.Rows
                    If r.HasParent Then
                        rParent = r.ParentRow
                    Else
                        rParent = r
                    End If

                    ' If any selected parent is flagged MultiEncaisseurs, the extra warning is
                    ' appended once and the scan stops.
                    If rParent.Cells("MultiEncaisseurs").Value = True Then
                        MsgBoxMultiEncaisseurs = vbCrLf & vbCrLf & rmMessage.GetObject(Me.Name & ".MsgBoxMultiEncaisseurs")
                        Exit For
                    End If
                Next


                MsgSuppr = ""
                ' [NB_ENCAISS] is replaced by the number of selected rows. That number can be
                ' higher than the number of distinct pieces when several rows share a parent.
                If Me.grdEncaissHisto.Selected.Rows.Count > 1 Then
                    MsgSuppr = rmMessage.GetObject(Me.Name & ".MsgBoxSupprNEncaiss").Replace("[NB_ENCAISS]", Me.grdEncaissHisto.Selected.Rows.Count)
                Else
                    MsgSuppr = rmMessage.GetObject(Me.Name & ".MsgBoxSupprEncaiss")
                End If

                If MessageBox.Show(MsgSuppr & MsgBoxMultiEncaisseurs, Application.ProductName, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                    Dim EtabConfig As String = Me.cboEtabEncaissHisto.Value

                    ' With no establishment chosen (0), EtabConfig is read from Tsf_Hote for the
                    ' Hote_Id of rParent, which here is the parent of the last selected row. A
                    ' failed query shows the database error and stops before anything is deleted.
                    If CDbl(EtabConfig) = 0 Then
                        Dim sqc As String
                        Dim db As New DataSet, dc As New DataSet

                        sqc = " SELECT Etab_Id " & _
                            "From Tsf_Hote Where Hote_Id = " & rParent.Cells("Hote_Id").Value


                        If Not Variables.BDD.ExecuteSelect(sqc, "EtabId", db) Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                        EtabConfig = db.Tables(0).Rows(0)("Etab_Id")
                    End If

                    ' All collected pieces are deleted in one call. ResetTab then marks every
                    ' other tab as not loaded.
                    DeleteEncaiss(NumeroPieceZones, True)

                    ResetTab()
                End If
            End If

        Else
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectEncaiss"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    ''' <summary>
    ''' Clears the total with the grid, so no figure from an earlier selection stays on screen, and
    ''' offers Appliquer again.
    ''' </summary>
    Private Sub grdEncaissHisto_Cleared() Handles grdEncaissHisto.Cleared
        Me.cmdAppliquer.Visible = True
        Me.txtTotalCredit.Text = ""
    End Sub

    Private Sub cmdImprimerHisto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerHisto.Click
        ' The history printing runs on a background thread with the main progress bar.
        StartTraitement(New ThreadStart(AddressOf EncaissImpressionHisto), Variables.fMain.ProgressBar)
    End Sub

    Private Sub cmdAppliquerStat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquerStat.Click
        SelectStat()
    End Sub

    Private Sub cmdImprimerStat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerStat.Click
        ' Cancelling the print dialog prints nothing. The PageSetupDialog is never shown; it only
        ' carries page settings forced to landscape into PrintChart.
        Dim pd As New PrintDialog
        pd.Document = Me.chartStat.PrintDocument()
        If pd.ShowDialog() = DialogResult.OK Then
            Dim psdlg As New PageSetupDialog
            psdlg.Document = Me.chartStat.PrintDocument
            psdlg.PrinterSettings = pd.PrinterSettings
            psdlg.PageSettings.Landscape = True
            chartStat.PrintChart(pd.PrinterSettings, psdlg.PageSettings)
        End If
    End Sub

    Private Sub dtPeriodeStat_ValueChanged() Handles dtPeriodeStat.ValueChanged
        ' A period change reuses the payment-mode handler, so both filters reset the chart the
        ' same way.
        grdModePaiementStat_SelectChange()
    End Sub

    ''' <summary>
    ''' Any stat filter change hides the chart and disables printing until cmdAppliquerStat runs
    ''' SelectStat again.
    ''' </summary>
    Private Sub grdModePaiementStat_SelectChange() Handles grdModePaiementStat.SelectChange
        Me.cmdImprimerStat.Enabled = False
        Me.chartStat.DataSource = Nothing
        Me.chartStat.Visible = False
        Me.lblAucuneDonneeStat.Visible = True
    End Sub

    Private Sub cboEtabImpaye_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEtabImpaye.ValueChanged
        SelectListeImpaye()
    End Sub

    Private Sub CheckboxImpaye_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImpayeAfficherAcquittes.CheckedChanged, chkImpayeAfficherNonAcquittes.CheckedChanged
        SelectListeImpaye()
    End Sub

    ''' <summary>
    ''' Acts on the first selected row only and asks for confirmation first. Because exceptions are
    ''' caught and shown, the cursor is reset to default on every path.
    ''' </summary>
    Private Sub cmdImpayePurger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImpayePurger.Click
        Cursor.Current = Curseur(Curseurs.Fleche)
        If Me.grdImpaye.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxConfirmePurgerImpaye"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Try
                    Impaye.AnnulerImpaye(Me.grdImpaye.Selected.Rows(0).Cells("Impaye_Id").Value)
                    ' Saving the active row before SelectListeImpaye and restoring it afterwards
                    ' keeps the user's position across the reload, so this order must be kept.
                    Me.grdImpaye.ActiveRowSave()
                    SelectListeImpaye()
                    Me.grdImpaye.ActiveRowRestaure()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Else
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectImpaye"), Application.ProductName, MessageBoxButtons.OK)
        End If
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    Private Sub cmdImpayeAcquitter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImpayeAcquitter.Click
        Cursor.Current = Curseur(Curseurs.Fleche)
        If Me.grdImpaye.Selected.Rows.Count > 0 Then
            If MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxConfirmeAcquitterImpaye"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Try
                    ' The success message appears only when AcquitterImpaye returns True, but the
                    ' list is reloaded either way.
                    If Impaye.AcquitterImpaye(Me.grdImpaye.Selected.Rows(0).Cells("Impaye_Id").Value) Then
                        MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxAcquitterImpayeOk"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    Me.grdImpaye.ActiveRowSave()
                    SelectListeImpaye()
                    Me.grdImpaye.ActiveRowRestaure()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Else
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectImpaye"), Application.ProductName, MessageBoxButtons.OK)
        End If
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    Private Sub cmdImpayeRepresenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImpayeRepresenter.Click
        Cursor.Current = Curseur(Curseurs.Fleche)
        If Me.grdImpaye.Selected.Rows.Count > 0 Then
            ' Unpaid direct debits (Acte.Prelevement) cannot be re-presented. This check runs
            ' before the confirmation is asked.
            If Me.grdImpaye.Selected.Rows(0).Cells("Journal_Acte").Value = Acte.Prelevement Then
                MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxRepresenterPrelevementImpayeImpossible"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxConfirmeRepresenterImpaye"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Try
                    ' Re-presentation uses the row's Impaye_Id and Journal_Piece together with the
                    ' form's current _TypeEncaissement.
                    If Impaye.RepresenterImpaye(Me.grdImpaye.Selected.Rows(0).Cells("Impaye_Id").Value, Me.grdImpaye.Selected.Rows(0).Cells("Journal_Piece").Value, Me._TypeEncaissement) Then
                        MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxRepresenterImpayeOk"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    Me.grdImpaye.ActiveRowSave()
                    SelectListeImpaye()
                    Me.grdImpaye.ActiveRowRestaure()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        Else
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectImpaye"), Application.ProductName, MessageBoxButtons.OK)
        End If
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

#End Region

#Region " Méthodes "
    Private Sub ChargeTabEncaiss()
        ' The tab is flagged as loaded before its loader runs. A key other than the four listed
        ' loads nothing, but ModeControlEncaiss(False) still runs.
        Me.tabEncaiss.SelectedTab.Tag = True
        Select Case Me.tabEncaiss.SelectedTab.Key
            Case "Simple" : Call Me.ChargeTabPageSimple()
            Case "Historique" : Call Me.ChargeTabHisto()
            Case "Stat" : Call Me.ChargeTabStat()
            Case "Impaye" : Call Me.ChargeTabImpaye()
        End Select
        Call ModeControlEncaiss(False)
    End Sub

    Private Sub ResetTab()
        ' Tag False marks a tab as not loaded. The current tab is set back to True, so ResetTab
        ' alone never reloads the visible tab.
        For Each t As Infragistics.Win.UltraWinTabControl.UltraTab In Me.tabEncaiss.Tabs
            t.Tag = False
        Next
        Me.tabEncaiss.SelectedTab.Tag = True
    End Sub

    ''' <summary>
    ''' Nouvel encaissement pour l'hôte chargé (072/005 fMain.Encaiss), prérempli du numéro de chèque,
    ''' du moyen de paiement et du code banque comme le lit BoutonsEncaissSimple_AjouterClick.
    ''' </summary>
    Public Sub AjoutEncaiss(Optional ByVal sNumChq As String = "", Optional ByVal iMoyenPaiement As Integer = -99, Optional ByVal sCodeBanque As String = "")
        ' The Object array must keep the order number, payment mode, bank code, to match the order
        ' in which the Ajouter handler reads it. A payment mode of -99 is the default when none is
        ' given.
        BoutonsEncaissSimple.Tag = New Object() {sNumChq, iMoyenPaiement, sCodeBanque}
        BoutonsEncaissSimple.PerformAjouterClick()
    End Sub

    ''' <summary>
    ''' Recharge l'onglet affiché et marque les autres à recharger (fMain.InitEncaiss, après un
    ''' encaissement fait ailleurs).
    ''' </summary>
    Public Sub InitEncaiss()
        ' ResetTab first flags the other tabs as not loaded, then ChargeTabEncaiss reloads the
        ' visible tab right away.
        ResetTab()
        ChargeTabEncaiss()
    End Sub
#End Region

End Class
