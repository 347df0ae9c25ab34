' Saves the disposable card record, prepares the form for three kinds of card sale, and runs the
' history tab that lists card passages and deletes them. UpdateFicheCJ writes the edited card to
' TSF_Jet and TSF_Quota in one transaction. The three sale methods switch the sheet to edit mode
' and set up ctrlEncaissement with the card id from _Jet_Id and an opening credit. For history,
' SelectHistoCJ runs three queries that share the filter from RequeteWhere and links them into a
' day, usage and card hierarchy. ModifGridHistoCJ then formats that hierarchy, and DeleteCJPassage
' reloads it through SelectHistoCJ after a delete.
Imports VELRELIA.Data
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Database
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Io
Imports VELRELIA.Controls
Imports VELRELIA.ControlsLook
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmJet
    Inherits FormTS

#Region " Fiche Carte Jet "

#Region " Fiche Carte Jet : Update "

    ''' <summary>
    ''' Each step runs only if the one before it succeeded: open, begin transaction, update TSF_Jet,
    ''' update TSF_Quota, commit, close. The first failure shows Variables.BDD.ErrorMessage, and no
    ''' later step is attempted.
    ''' </summary>
    Private Sub UpdateFicheCJ()
        Dim strSql As String = String.Empty

        ' The wait cursor is restored at the end of the method on every path, because every branch
        ' of the If chain falls through to that line.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' POINT METHODE
        If Not Variables.BDD.Open() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        ' POINT METHODE
        ElseIf Not Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else
            ' Traitement TSF_Jet
            ' POINT METHODE
            strSql = " UPDATE TSF_Jet SET "
            ' Combo values are concatenated as they are, so each combo must hold a numeric value
            ' for the statement to parse. Only the free-text fields go through Convert.ToTxtBDD.
            strSql &= " JetDistrib_Id = " & cboDistributeur.Value & ", "
            strSql &= " Jet_Utilisateur = " & Convert.ToTxtBDD(txtUtilisateur.Text) & ", "
            strSql &= " Jet_Memo = " & Convert.ToTxtBDD(txtMemo.Text) & ", "
            ' cboTarifCJ must have an active row here. Both the tariff id and the stored amount
            ' come from that row, with the amount converted by Convert.AmountToInteger.
            strSql &= " Tarif_Id = " & cboTarifCJ.ActiveRow.Cells("Tarif_Id").Value & ", "
            strSql &= " Tarif_Mnt = " & Convert.AmountToInteger(cboTarifCJ.ActiveRow.Cells("Prix_Montant").Value)
            strSql &= " WHERE" & vbTab & "Jet_Id = " & _Jet_Id
            If Not Variables.BDD.ExecuteUpdate(strSql, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Traitement : TSF_Quota
                strSql = "UPDATE TSF_Quota SET "
                ' The Jet_Id column is set from the Jet_Id member, while the row to update is
                ' found through the _Jet_Id field.
                strSql &= " Jet_Id = " & Jet_Id & ", "
                strSql &= " Appli_Id = " & cboAppli.Value & ", "
                strSql &= " Quota_Qte = " & txtQuantite.Value & ", "
                strSql &= " Quota_Usage = " & cboUsage.Value & ", "
                ' An empty validity date is stored as Null rather than being formatted through
                ' Convert.ToDateBDD.
                If dtLimiteValidite.Value Is Nothing Then
                    strSql &= " Quota_Fin = Null, "
                Else
                    strSql &= " Quota_Fin = " & Convert.ToDateBDD(dtLimiteValidite.Text) & ", "
                End If
                ' The quota limit is copied from the Prix_Borne cell of the same tariff row that
                ' supplied Tarif_Id and Tarif_Mnt in the first update.
                strSql &= " Quota_Borne = " & cboTarifCJ.ActiveRow.Cells("Prix_Borne").Value
                strSql &= " WHERE Jet_Id = " & _Jet_Id
                If Not Variables.BDD.ExecuteUpdate(strSql) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                ' POINT METHODE
                ElseIf Not Variables.BDD.CommitTransaction(False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                ' POINT METHODE
                ElseIf Not Variables.BDD.Close() Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                Else
                    ' The unconsumed-meals total is recalculated only after a successful commit
                    ' and close, so it reflects the saved data.
                    txtTotalCJRepasNonConsommes.Text = NbTotalCJRepasNonConsomme.ToString
                End If
            End If
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

#End Region

#Region " Fiche Carte Jet : Vente d'une carte active "

    ''' <summary>
    ''' Returns False and leaves the form untouched when IsPossible refuses the sale. Otherwise it
    ''' opens the single-card sheet for editing and seeds the payment credit as the tariff amount
    ''' times the quantity. For example, _Tarif_Mnt 350 with quantity 2 gives a credit of 700.
    ''' </summary>
    Private Function VendreCarteEnCours() As Boolean
        If Not IsPossible(OperationCj.Vendre, "") Then
            Dim message As String = "Impossible de vendre la carte {0}." & vbCrLf
            message &= "Elle n'existe plus ou est déjà vendue." & vbCrLf & vbCrLf
            message &= "Veuillez actualiser les données par la touche F5."
            ' The {0} placeholder in the first line of the message receives the card number shown
            ' in txtCarte.
            message = String.Format(message, txtCarte.Text)
            MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' Setting the start and end of the range to the same number makes the sale cover exactly
        ' one card.
        txtCarteDebut.Text = txtCarte.Text
        txtCarteFin.Text = txtCarte.Text

        ModeControlJet(True) 'Mode Edit automatique

        BoutonsFicheCJ.ModeEdit = ModeEdit.Modif
        pnlVenteCarteActive.Visible = False

        pnlFicheCJ.Visible = True
        pnlFicheCJ.Enabled = True
        expHote.Visible = True
        lblNumTicket.Visible = True
        lblTicket.Visible = True

        ' Editing of the activation fields stays locked when the card is already consumed or
        ' already sold.
        pnlActiveModif.Enabled = Not (IsConsomme OrElse IsVendue)

        ' The payment control is cleared before it is tied to this card, so no entries or amounts
        ' from an earlier sale carry over. HoteId -1 and the AjouterEncaissement arguments are the
        ' same as in the other sale paths.
        ctrlEncaissement.Clear()
        ctrlEncaissement.HoteId = -1
        ctrlEncaissement.JetId = _Jet_Id
        ctrlEncaissement.Etab_Id = cboFicheEtab.Value
        ctrlEncaissement.AjouterEncaissement("", -99, "")

        ctrlEncaissement.Mnt_Credit = _Tarif_Mnt * txtQuantite.Value

        Return True
    End Function

#End Region

#Region " Fiche Carte Jet : Vente de cartes active "

    ''' <summary>
    ''' Sets up a bulk sale of active cards. It hides the single-card sheet, clears the card grid
    ''' and resets the payment control to search mode with no holder and zero credit. The
    ''' sellable-card list is loaded directly only when the application combo already has a value;
    ''' otherwise the combo is set to 1.
    ''' </summary>
    Private Sub VendreCartesActives()
        ModeControlJet(True) 'Mode Edit automatique
        pnlFicheCJ.Visible = False
        expHote.Visible = False
        lblNumTicket.Visible = False
        lblTicket.Visible = False
        pnlVenteCarteActive.Visible = True
        BoutonsFicheCJ.ModeEdit = ModeEdit.Modif
        lblInfoSupOuVente.Text = rmLibelle.GetString(Me.Name & ".infovente")
        grdCarte.Clear()
        ' Refresh repaints both panels right away after their visibility has changed.
        pnlFicheCJ.Refresh()
        pnlVenteCarteActive.Refresh()

        ctrlEncaissement.Clear()
        ctrlEncaissement.ModeEdit = ModeEdit.Recherche
        ctrlEncaissement.JetId = _Jet_Id
        ctrlEncaissement.Etab_Id = cboFicheEtab.Value
        ctrlEncaissement.AjouterEncaissement("", -99, "")

        ctrlEncaissement.ClearTitulaire()
        ' The credit starts at zero because no card has been chosen from the grid yet.
        ctrlEncaissement.Mnt_Credit = 0

        If cboAppliCarteActive.Value Is Nothing OrElse IsDBNull(cboAppliCarteActive.Value) Then
            cboAppliCarteActive.Value = 1
        Else
            SelectListeCarteVendable()
        End If
    End Sub

#End Region

#Region " Fiche Carte Jet : Vendre et Activer une carte jet (dé-consommation)"

    ''' <summary>
    ''' Prepares a new sale that also activates a range of cards. With a shared configuration, a
    ''' user without the required card rights gets the button action cancelled and nothing else
    ''' changes.
    ''' </summary>
    Private Sub VendreEtActiver()

        If cboFicheFiltreEtab.ConfigCommune AndAlso Not IsDroitsUtilisateurAutoriseCJ() Then
            BoutonsFicheCJ.Cancel = True
            Exit Sub
        End If

        pnlFicheActivation.Visible = True
        pnlActiveModif.Enabled = True
        expHote.Visible = True
        lblNumTicket.Visible = False
        lblTicket.Visible = False

        BoutonsFicheCJ.ModeEdit = ModeEdit.Modif

        ' InitFicheCJ runs before the default values below, so those defaults are applied on top
        ' of whatever it resets.
        InitFicheCJ()
        ModeControlJet(True) 'Mode Edit automatique

        ' A filter value of 0 is the all-establishments choice, so the first establishment row is
        ' taken instead; this requires the combo to have at least one row.
        If cboFicheFiltreEtab.Value <> 0 Then
            cboFicheEtab.Value = cboFicheFiltreEtab.Value
        Else
            cboFicheEtab.SelectedRow = cboFicheEtab.Rows(0)
        End If

        ' A distributor is preselected only when there is a single choice, leaving any other case
        ' to the user.
        If cboDistributeur.Rows.Count = 1 Then
            cboDistributeur.SelectedRow = cboDistributeur.Rows(0)
        End If

        cboAppli.Value = 1

        ' The usage is assigned as the string "3", not as a number.
        cboUsage.Value = (3).ToString
        lblNumCarte.Text = rmLibelle.GetString(Me.Name & ".delacarte")

        ' The range start is the next card number from CarteJetable, and focus moves to
        ' txtCarteFin at the end so the user types where the range ends.
        txtCarteDebut.Text = CarteJetable.GetNextNumCJ.ToString

        Me.txtQuantite.Value = 1

        ctrlEncaissement.HoteId = -1
        ctrlEncaissement.JetId = _Jet_Id
        ctrlEncaissement.Etab_Id = cboFicheEtab.Value
        ctrlEncaissement.AjouterEncaissement("", -99, "")

        ctrlEncaissement.ModeEdit = ModeEdit.Recherche
        ctrlEncaissement.ClearTitulaire()

        If Not cboTarifCJ.ActiveRow Is Nothing Then
            ' Unlike UpdateFicheCJ, this reads the Text of the Prix_Montant cell. Since the
            ' quantity was just set to 1, the opening credit equals that amount.
            Dim intMontant As Integer = Convert.AmountToInteger(cboTarifCJ.ActiveRow.Cells("Prix_Montant").Text)
            ctrlEncaissement.Mnt_Credit = intMontant * Me.txtQuantite.Value
        End If

        txtCarteFin.Focus()
    End Sub

#End Region

#End Region

#Region " Onglet Historique "

#Region " Historique : initialisation des contrôles "
    ''' <summary>
    ''' Applies the JetHistorique right to the tab and its delete buttons, and sets the period and
    ''' establishment filters to their widest choice. The cafeteria and photocopy checkboxes show
    ''' only when applications 3 and 8 are active. Their group box is hidden when both checkboxes
    ''' are hidden.
    ''' </summary>
    Private Sub ChargeTabPageHistorique()
        Dim droit As Droit = Droit.JetHistorique
        Autorisation.AccesTab(droit, Me.tabJet.Tabs("Historique"))
        BoutonsHistoSupprimer.AccesBoutons(Droit.JetHistorique)

        'Initialisation controles
        Me.tsPeriodeHisto.InitPeriode(1) 'Tous
        Me.cboHistoEtab.InitTous()
        Me.chkHistoCafet.Visible = Variables.ListAppli(3).IsActivate
        Me.chkHistoPhotocopie.Visible = Variables.ListAppli(8).IsActivate
        Me.grpHistoSelection.Visible = Me.chkHistoCafet.Visible OrElse Me.chkHistoPhotocopie.Visible
    End Sub
#End Region

#Region " Historique : suppression des passages de carte "
    ''' <summary>
    ''' Deletes every TSC_Journal row whose serial number belongs to a selected card row, then
    ''' rebuilds the grid. At least one row must be selected, because the IN list is built only from
    ''' the selection.
    ''' </summary>
    Private Sub DeleteCJPassage()
        'Constitution liste des passages de cartes selectionnés
        Dim strSql As String
        Dim lstDeletePassage As String = String.Empty

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        For Each row As UltraGridRow In Me.grdHistoCJ.Selected.Rows
            ' A comma is added only before the second and later serials, giving a list such as
            ' 101,102,103.
            If Not lstDeletePassage.Equals(String.Empty) Then
                lstDeletePassage &= ","
            End If
            ' Serials are written unquoted from the cell text, so they must be numeric for the
            ' statement to parse.
            lstDeletePassage &= row.Cells("Journal_Num_Serie").Text
        Next
        strSql = "DELETE "
        strSql &= "FROM TSC_Journal "
        strSql &= "WHERE Journal_Num_Serie IN (" & lstDeletePassage & ")"
        If Not Variables.BDD.ExecuteDelete(strSql) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The active row is saved because SelectHistoCJ replaces the grid's data source, and
            ' it is restored once the rebuild is done.
            Me.grdHistoCJ.ActiveRowSave()

            'Rafraichissement de la grille
            SelectHistoCJ()

            Me.grdHistoCJ.ActiveRowRestaure()
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub
#End Region

#Region " Historique : Sélection des actes "
    ''' <summary>
    ''' Loads three tables into one DataSet: Jour (one row per day), Usage (one row per usage per
    ''' day) and CJ (one row per passage). All three use the same RequeteWhere filter. A failed step
    ''' shows the error and leaves the grid bound to its previous data.
    ''' </summary>
    Private Sub SelectHistoCJ()
        Dim dsHistoCJ As New DataSet
        Dim dcJourHistoCJ As DataColumn
        Dim dcUsageHistoCJ As DataColumn
        Dim drCj As DataRelation
        Dim dcParent As DataColumn
        Dim dcEnfant As DataColumn

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Me.grdHistoCJ.ProgressBar.Visible = True
        Me.grdHistoCJ.ProgressBar.Position = 10

        ' Ouverture de la connexion
        If Not Variables.BDD.Open() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            ' Filtre maitre : jour de passage
            Dim strSql As String = "SELECT TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour, "
            ' COUNT(DISTINCT Journal_Num_Serie) counts passages, so several joined rows that share
            ' one serial add only 1 to the day's total.
            strSql &= "	COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS Total_Jour "
            strSql &= "FROM TSC_Journal "
            strSql &= "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
            strSql &= "	INNER JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
            ' The WHERE clause tests Journal_Passage_Ok on its own as a condition, and
            ' RequeteWhere supplies the rest starting with " AND".
            strSql &= "WHERE TSC_Journal.Journal_Passage_Ok " & RequeteWhere()
            ' Jour is a DD/MM/YY string, so rows group per calendar day and the ordering is
            ' textual, by day of month first.
            strSql &= "GROUP BY Jour "
            strSql &= "ORDER BY Jour "

            If Not Variables.BDD.ExecuteSelect(strSql, "Jour", dsHistoCJ, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Me.grdHistoCJ.ProgressBar.Position = 33

                ' Filtre fils 1 : Usage
                strSql = "SELECT TSC_Journal.Journal_Usage, COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS Total_Usage,	"
                strSql &= "	TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour "
                strSql &= "FROM TSC_Journal "
                strSql &= "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
                strSql &= "	INNER JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
                strSql &= "WHERE TSC_Journal.Journal_Passage_Ok " & RequeteWhere()
                ' Grouping by both usage and day makes (Journal_Usage, Jour) unique in the Usage
                ' table. relB relies on this as its parent key.
                strSql &= "GROUP BY TSC_Journal.Journal_Usage, Jour "
                strSql &= "ORDER BY TSC_Journal.Journal_Usage "

                If Not Variables.BDD.ExecuteSelect(strSql, "Usage", dsHistoCJ, False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Me.grdHistoCJ.ProgressBar.Position = 60

                    ' Filtre fils 2 (du fils 1) : Carte
                    strSql = "SELECT  "
                    strSql &= "	TSF_Jet.Jet_Id, "
                    strSql &= "	TSF_Jet.Jet_CJ, "
                    strSql &= "	TSC_Journal.Journal_Usage, TSC_Journal.Journal_Piece, "
                    strSql &= "	TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour, "
                    strSql &= "	TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'HH24:MI:SS') AS Heure, "
                    strSql &= "	TSC_JournalResto.JournalResto_Borne, "
                    strSql &= "	TSC_Journal.Journal_Num_Serie, TSC_Journal.Journal_Anomalie, Journal_User As Jet_Utilisateur "
                    strSql &= "FROM TSC_Journal "
                    strSql &= "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
                    strSql &= "	INNER JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
                    strSql &= "WHERE TSC_Journal.Journal_Passage_Ok " & RequeteWhere()
                    ' The EXISTS subquery keeps a row only when a row with the same Journal_Id
                    ' also has Journal_Passage_Ok set.
                    strSql &= "	AND EXISTS ("
                    strSql &= "		SELECT MAX(J1.Journal_Id) "
                    strSql &= "		FROM TSC_Journal as J1 "
                    strSql &= "		WHERE J1.Journal_Passage_Ok AND J1.Journal_Id = TSC_Journal.Journal_Id "
                    strSql &= "		GROUP BY J1.Journal_Num_Serie) "
                    strSql &= "ORDER BY TSC_Journal.Journal_Usage "

                    If Not Variables.BDD.ExecuteSelect(strSql, "CJ", dsHistoCJ, False) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                    ' Fermeture de la connexion
                    ElseIf Not Variables.BDD.Close() Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        Me.grdHistoCJ.ProgressBar.Position = 90

                        ' Relation principale : journée de passage - Usage
                        drCj = New DataRelation("relA", dsHistoCJ.Tables("Jour").Columns("Jour"), dsHistoCJ.Tables("Usage").Columns("Jour"))
                        dsHistoCJ.Relations.Add(drCj)

                        'Relation pour filtre sur champs Jour et Usage
                        dcParent = dsHistoCJ.Tables("Usage").Columns("Jour")
                        dcEnfant = dsHistoCJ.Tables("CJ").Columns("Jour")
                        dcUsageHistoCJ = dsHistoCJ.Tables("Usage").Columns("Journal_Usage")
                        dcJourHistoCJ = dsHistoCJ.Tables("CJ").Columns("Journal_Usage")
                        ' Arrays declared with bound 1 hold two columns each. Position 0 pairs the
                        ' usage columns and position 1 pairs the day columns, so both arrays must
                        ' keep the same order. The variable dcJourHistoCJ holds the CJ usage
                        ' column.
                        Dim dcParent2(1) As DataColumn
                        Dim dcEnfant2(1) As DataColumn
                        dcEnfant2(0) = dcJourHistoCJ
                        dcEnfant2(1) = dcEnfant
                        dcParent2(0) = dcUsageHistoCJ
                        dcParent2(1) = dcParent
                        drCj = New DataRelation("relB", dcParent2, dcEnfant2)
                        dsHistoCJ.Relations.Add(drCj)

                        'Remplissage grille historique cj
                        Me.grdHistoCJ.BeginUpdate()
                        Me.grdHistoCJ.DataSource = dsHistoCJ
                        Me.grdHistoCJ.DataBind()

                        ' Only bands 0 and 1 are reset before ModifGridHistoCJ applies captions,
                        ' widths and hidden columns.
                        Me.grdHistoCJ.Bands(0).Reset()
                        Me.grdHistoCJ.Bands(1).Reset()

                        ModifGridHistoCJ()

                        Me.grdHistoCJ.EndUpdate()
                        Me.grdHistoCJ.ProgressBar.Position = 100
                        Me.grdHistoCJ.ProgressBar.Visible = False
                    End If
                End If
            End If
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Expects the three bands created by relA and relB. When application 2 is active, it adds an
    ''' image column to the card band and flags rows from their Journal_Anomalie value. It also sets
    ''' headers from resources, hides technical columns, and sets alignment and selection.
    ''' </summary>
    Private Sub ModifGridHistoCJ()
        Dim band As UltraGridBand

        Dim band0 As UltraGridBand = Me.grdHistoCJ.Bands(0)
        Dim band1 As UltraGridBand = Me.grdHistoCJ.Bands(1)
        Dim band2 As UltraGridBand = Me.grdHistoCJ.Bands(2)

        'Ajout colonne Repas non réservés pour les cartes cafet
        If Variables.ListAppli(2).IsActivate Then
            ' Unbound columns are cleared first, so a reload adds RepasNonReserve again instead of
            ' finding it already there.
            band2.Columns.ClearUnbound()
            band2.Columns.Add("RepasNonReserve")
            band2.Columns("RepasNonReserve").DataType = GetType(Byte())
            band2.Columns("RepasNonReserve").Width = 30
            band2.Columns("RepasNonReserve").Editor = New EmbeddableImageRenderer
            band2.Columns("RepasNonReserve").Width = 90
        End If

        For Each band In Me.grdHistoCJ.Bands
            For Each col As UltraGridColumn In band.Columns
                ' Each caption is looked up by the form's name followed by a dot and the column
                ' key, such as ".Total_Jour" for the day total.
                col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
            Next
        Next
        band1.Columns("Jour").Hidden = True
        band2.Columns("Jet_Id").Hidden = True
        band2.Columns("Jour").Hidden = True
        band2.Columns("Journal_Usage").Hidden = True
        band2.Columns("Journal_Piece").Hidden = True
        band2.Columns("Journal_Num_Serie").Hidden = True
        band2.Columns("Journal_Anomalie").Hidden = True
        ' Usage codes are shown through the cafeteria usage value list rather than as raw numbers.
        band1.Columns("Journal_Usage").ValueList = Liste.ListeUsage(VELRELIA.Global.Appli.Cafet)
        band1.Columns("Journal_Usage").Style = ColumnStyle.DropDownValidate
        band1.Columns("Journal_Usage").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnRowActivate

        band0.Columns("Total_Jour").CellAppearance.TextHAlign = HAlign.Right
        band1.Columns("Total_Usage").CellAppearance.TextHAlign = HAlign.Right
        band2.Columns("Jet_CJ").CellAppearance.TextHAlign = HAlign.Right

#Region " Format Grille Historique "
        Me.grdHistoCJ.AllowColSizing = AllowColSizing.Free
        band1.Columns("Journal_Usage").Width = 110
#End Region

        If Variables.ListAppli(2).IsActivate Then
            ' Walks each day row, its usage rows, then their card rows. Each level has exactly one
            ' child band, so ChildBands(0) is used throughout.
            For Each ligne1 As UltraGridRow In Me.grdHistoCJ.Rows
                For Each ligne2 As UltraGridRow In ligne1.ChildBands(0).Rows
                    For Each ligne3 As UltraGridRow In ligne2.ChildBands(0).Rows
                        ' The anomaly value is cast to Long and tested at position 11 with
                        ' Convert.IsBitTrue. Rows that pass get the centred cancel image; all
                        ' other rows get DBNull in that cell.
                        If Convert.IsBitTrue(CType(ligne3.Cells("Journal_Anomalie").Value, Long), 11) Then
                            ligne3.Cells("RepasNonReserve").Appearance.ImageHAlign = HAlign.Center
                            ligne3.Cells("RepasNonReserve").Appearance.ImageVAlign = VAlign.Middle
                            Me.grdHistoCJ.InsertCellImage(ligne3.Cells("RepasNonReserve"), Graphisme.Image.GetFromRessource("VELRELIA.Ressources.annuler.gif"))
                        Else
                            ligne3.Cells("RepasNonReserve").Value = DBNull.Value
                        End If
                    Next
                Next
            Next

        End If

        ' Sélection
        Me.grdHistoCJ.SelectTypeRow = SelectType.Single
        band2.Override.SelectTypeRow = SelectType.Extended

        Me.grdHistoCJ.UpdateData()

        Me.grdHistoCJ.Pyjama()
    End Sub

    ''' <summary>
    ''' Returns a fragment starting with " AND" that limits the rows to the chosen period and actes,
    ''' and to cards whose distributor belongs to the chosen establishment. When the establishment
    ''' choice is 0, it accepts every establishment listed by Autorisation.GetListEtab.
    ''' </summary>
    Private Function RequeteWhere() As String
        Dim lstActeSelect As String = GetListActeSelect()
        Dim strSql As String
        Dim sqlJetFiltreEtab As String

        If cboHistoEtab.Value = 0 Then
            sqlJetFiltreEtab = "Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Else
            sqlJetFiltreEtab = "Etab_Id = " & cboHistoEtab.Value
        End If

        ' The upper bound is DateFin plus one day, so actions made during the last day of the
        ' period, after its start, are still included.
        strSql = " AND Journal_Date_Heure_Action BETWEEN " & Convert.ToDateBDD(tsPeriodeHisto.DateDebut.ToString)
        strSql &= " AND " & Convert.ToDateBDD(tsPeriodeHisto.DateFin.AddDays(1).ToString)
        strSql &= " AND Journal_Acte In (" & lstActeSelect & ")"
        strSql &= " AND EXISTS"
        strSql &= " (SELECT 1"
        strSql &= " FROM TSF_Jet "
        strSql &= "	INNER JOIN TSF_JetDistrib ON Tsf_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        ' The establishment condition is prefixed with "TSF_JetDistrib." so Etab_Id refers to the
        ' distributor table. The subquery is correlated to the outer TSC_Journal row through
        ' Jet_Id.
        strSql &= " WHERE	TSF_JetDistrib." & sqlJetFiltreEtab & " AND TSC_Journal.Jet_Id = TSF_Jet.Jet_Id) "
        Return strSql
    End Function

#End Region

#End Region

End Class
