' Lists, for the chosen establishment, hosts whose cashed deposit has not been returned, along
' with their deposits and the amount still refundable once retained damage fees are deducted. It
' also gathers the payment means and the total needed to refund them. SelectListeMoyPaiement fills
' the payment-means combo from the accounts linked to the establishment. SelectListeHote loads
' hosts and deposits into a two-table DataSet related on Hote_Id, binds it to grdHote and hands
' formatting to ModifGridHote, which calls GetTotalDegradation for each deposit to fill the
' computed columns. CalculTotal reads those computed columns back for checked hosts, so it depends
' on ModifGridHote having run; InitGridHote resets the total, selection count and execute button
' after each load. IsSaisieValideRemboursement checks that a payment means is chosen and, for the
' -1 means, checks the BIC length of each checked visible host.
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.Forms.FormTS
Imports VELRELIA.Validation
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.DataClass
Imports Infragistics.Win

Partial Public Class frmBail
    Inherits VELRELIA.Forms.FormTS

    '*****************************************************************************
    '   MODULE DE GESTION DU REMBOURSEMENT DES CAUTIONS AU DEPARTS DES HOTES 
    '*****************************************************************************

#Region "Déclarations"

#End Region


#Region "Méthodes propres au formulaire"

    '------------------------------------------------------------------------------------------------------------------------------
    ' SelectListeMoyPaiement :
    '------------------------------------------------------------------------------------------------------------------------------
    Private Sub SelectListeMoyPaiement()

        ' Rebuilds the payment-means list for the current establishment, keeping the user's
        ' previous choice when it is still offered.
        Dim sSql As String
        Dim nCpt As Integer = 0
        
        ' Curseur SABLIER
        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        '-- 20110429 AJOUT
        ' REQUETE D'EXTRACTION DES MOYENS DE PAIEMENT
        sSql = "SELECT TSC_Compte.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) As Lib "
        ' Only accounts that are payment means are listed, and only when TSC_CompteEtab attaches
        ' them to the selected establishment, or to any establishment from
        ' Autorisation.GetListEtab() when cboEtab is 0. Each label joins the account label with
        ' its assigned account code, and the list is ordered by that code.
        sSql += " FROM TSC_MoyPaiement "
        sSql += "	INNER JOIN TSC_Compte ON TSC_MoyPaiement.Compte_Id = TSC_Compte.Compte_Id "
        sSql += " WHERE EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        sSql += "               FROM TSC_CompteEtab "
        sSql += "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "

        ' >Etablissement(s)
        If (cboEtab.Value <> 0) Then
            sSql &= "               AND TSC_CompteEtab.Etab_Id = " & CInt(cboEtab.Value)
        Else
            sSql += "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        sSql += "              ) "
        sSql += " ORDER BY Compte_Cpt_Affect "
        ' Init
        Dim nOldMoy As Integer = 0
        ' The current value is saved before RempliCombo replaces the items; a Nothing value leaves
        ' nOldMoy at 0, which skips the restore step below.
        If (cboMoyPaiement.Value Is Nothing = False) Then
            nOldMoy = cboMoyPaiement.Value
        End If
        ' Affichage liste
        VELRELIA.Global.Controls.RempliCombo(sSql, cboMoyPaiement, "Compte_Id", "Lib")
        ' Reset to -1 first, so if the old value is no longer offered the combo ends on -1, the
        ' value IsSaisieValideRemboursement treats as the means to declare.
        cboMoyPaiement.Value = -1

        ' Sélection du moyen si possible
        If (nOldMoy <> 0) Then
            Dim itm As ValueListItem
            ' The old value is written back only when an item with that DataValue exists. For
            ' example, old value 12 with items 5 and 12 restores 12, while items 5 and 7 leave the
            ' combo on -1.
            For Each itm In cboMoyPaiement.Items
                If (itm.DataValue = CType(nOldMoy, Integer)) Then
                    cboMoyPaiement.Value = nOldMoy
                    Exit For
                End If
            Next
        End If

        ' Curseur STANDARD
        Cursor.Current = Affichage.Curseur(Curseurs.Standard)

    End Sub

    '------------------------------------------------------------------------------------------------------------------------------
    ' SelectListeHote :
    '------------------------------------------------------------------------------------------------------------------------------
    Private Sub SelectListeHote()

        ' Loads hosts and their unreturned deposits for the selected establishment into grdHote as
        ' a parent/child hierarchy; cboEtab must hold an integer value because CInt inserts it
        ' into both queries.
        Dim drRelation As DataRelation
        Dim ds As New DataSet
        Dim sSql As String
        Dim sOrder As String = String.Empty

        ' Curseur SABLIER
        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        '-- 20110503 MODIF
        ' REQUETE D'EXTRACTION DES HOTES
        sSql = " SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
        ' Parent table "Hote" gets one row per host, joined only to the principal RIB
        ' (HoteRib_Rib_Principal is part of the join condition). Through the LEFT JOINs, a host
        ' without a principal RIB still appears, with empty bank columns.
        sSql &= "	TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, TSF_Hote.Hote_Carte, TSF_Hote.Hote_Elecom, "
        sSql &= "	HoteInfos_Erenom, HoteInfos_Erepre, HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom, "
        sSql &= "	TSC_HoteRib.HoteRib_Rib, TSC_HoteRib.HoteRib_Iban, TSC_HoteRib.HoteRib_Bic, TSC_HoteRib.HoteRib_Titulaire, TSC_HoteRib.HoteRib_Code_Paiement, TSC_EtabPayeur.EtabPayeur_Lib "
        sSql &= "FROM TSF_Hote "
        sSql &= "	INNER JOIN BAI_HoteBail ON TSF_Hote.Hote_Id = BAI_HoteBail.Hote_Id "
        sSql &= "	INNER JOIN TSC_Caution ON BAI_HoteBail.Caution_Id = TSC_Caution.Caution_Id "
        sSql &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        sSql &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSql &= "	LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sSql &= "	LEFT JOIN TSC_HoteRib ON (TSF_Hote.Hote_Id = TSC_HoteRib.Hote_Id "
        sSql &= "		AND TSC_HoteRib.HoteRib_Rib_Principal) "
        sSql &= "	LEFT JOIN TSC_EtabPayeur ON TSC_HoteRib.EtabPayeur_Id = TSC_EtabPayeur.EtabPayeur_Id "

        ' A host must have at least one deposit marked cashed and not returned, and must not be
        ' flagged deleted.
        sSql &= "WHERE TSF_Hote.Etab_Id = " & CInt(cboEtab.Value) & " "
        sSql &= "	AND TSC_Caution.Caution_Encaisse = True "
        sSql &= "	AND TSC_Caution.Caution_Rendue = False "
        ' Hosts already present in TSC_DiskTG with a deposit, Compte_Id -1 and DiskTG_Prelevement
        ' False are left out so they are not listed again; the deposit query repeats the same
        ' filter.
        sSql &= "	AND TSF_Hote.Hote_Id NOT IN ("
        sSql &= "		SELECT TSC_DiskTG.Hote_Id "
        sSql &= "		FROM TSC_DiskTG "
        sSql &= "			LEFT JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
        sSql &= "		WHERE Etab_Id = " & CInt(cboEtab.Value) & " "
        sSql &= "			AND TSC_DiskTG.Compte_Id = -1 "
        sSql &= "			AND TSC_DiskTG.Caution_Id IS NOT Null "
        sSql &= "     AND TSC_DiskTG.DiskTG_Prelevement = False) "
        sSql &= " AND TSF_Hote.Hote_Supprime = False "

        ' >Divisions sortantes
        If (CBool(CType(ConfigTS.Value("bVisuDivisionSortante", False), Boolean)) = False) Then
            ' Unless bVisuDivisionSortante is set, hosts in an outgoing division are hidden; the
            ' IS Null branch keeps hosts with no division, which the LEFT JOIN would otherwise
            ' drop.
            sSql &= "	AND (TSF_Division.Division_Sortante = False "
            sSql &= "	  OR TSF_Hote.Division_Id IS Null) "
        End If

        sSql &= "ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

        ' Execution de la requete
        If BDD.ExecuteSelect(sSql, "Hote", ds) = False Then
            ' If the host query fails, the deposit query is skipped and the grid is not rebound,
            ' but the footer reset and cursor restore below still run.
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            ' REQUETE D'EXTRACTION DES CAUTIONS
            sSql = "SELECT DISTINCT TSF_Hote.Hote_Id, " & GetCompteId(cboEtab.Value) & " AS Compte_Id, TSC_Caution.Caution_Id, "
            ' Child table "Caution" holds one row per deposit with its lease label and journal
            ' debit amount. The INNER JOIN on TSC_JournalEncaiss keeps only deposits with a
            ' cash-in journal entry, and every row gets the same Compte_Id value returned by
            ' GetCompteId.
            sSql &= "	BAI_Bail.Bail_Lib, TSC_Journal.Journal_Mnt_Debit "
            sSql &= "FROM TSF_Hote "
            sSql &= "	INNER JOIN BAI_HoteBail ON TSF_Hote.Hote_Id = BAI_HoteBail.Hote_Id "
            sSql &= "	INNER JOIN BAI_Bail ON BAI_HoteBail.Bail_Id = BAI_Bail.Bail_Id "
            sSql &= "	INNER JOIN TSC_Caution ON BAI_HoteBail.Caution_Id = TSC_Caution.Caution_Id "
            sSql &= "	INNER JOIN TSC_Journal ON TSC_Caution.Caution_Id = TSC_Journal.Caution_Id "
            sSql &= "	INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id  "
            sSql &= "	LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id  "
            sSql &= "WHERE TSF_Hote.Etab_Id = " & CInt(cboEtab.Value) & " "
            sSql &= "	AND TSC_Caution.Caution_Rendue = False "
            sSql &= "	AND TSF_Hote.Hote_Id NOT IN ("
            sSql &= "		SELECT TSC_DiskTG.Hote_Id "
            sSql &= "		FROM TSC_DiskTG "
            sSql &= "			LEFT JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
            sSql &= "		WHERE Etab_Id = " & CInt(cboEtab.Value) & " "
            sSql &= "			AND TSC_DiskTG.Compte_Id = -1 "
            sSql &= "			AND TSC_DiskTG.Caution_Id IS NOT Null "
            sSql &= "     AND TSC_DiskTG.DiskTG_Prelevement = False) "
            sSql &= " AND TSF_Hote.Hote_Supprime = False "
            ' >Divisions sortantes
            If (CBool(CType(ConfigTS.Value("bVisuDivisionSortante", False), Boolean)) = False) Then
                sSql &= "	AND (TSF_Division.Division_Sortante = False "
                sSql &= "	  OR TSF_Hote.Division_Id IS Null) "
            End If

            ' Execution de la requete
            If BDD.ExecuteSelect(sSql, "Caution", ds) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                ' Relation entre la table HOTE et CAUTION
                drRelation = New DataRelation("relA", _
                    ds.Tables("Hote").Columns("Hote_Id"), _
                    ds.Tables("Caution").Columns("Hote_Id"))
                ' relA makes Caution the child band (Bands(1)) of the Hote band (Bands(0));
                ' ModifGridHote and CalculTotal reach deposits through ChildBands(0) because of
                ' it.
                ds.Relations.Add(drRelation)

                ' Supression du tri
                grdHote.BeginUpdate()

                ' Fixe la source de données du grid
                grdHote.DataSource = ds
                ' Binding between BeginUpdate and EndUpdate keeps the grid from repainting while
                ' the columns are reformatted.
                grdHote.DataBind()

                ' Supprime les colonnes triées
                grdHote.Bands(0).SortedColumns.Clear()
                ' Sort columns are cleared on both bands so rows keep the ORDER BY of the host
                ' query, last name then first name.
                grdHote.Bands(1).SortedColumns.Clear()

                ' Formate le grid
                ModifGridHote()
                ' After EndUpdate, InitGridHote(False) resets the total, selection count and
                ' execute button whether or not loading succeeded.
                grdHote.EndUpdate()
            End If
        End If

        ' Init bas de page
        InitGridHote(False)

        ' Curseur STANDARD
        Cursor.Current = Affichage.Curseur(Curseurs.Standard)

    End Sub

    '------------------------------------------------------------------------------------------------------------------------------
    ' ModifGridHote :
    '------------------------------------------------------------------------------------------------------------------------------
    Private Sub ModifGridHote()

        ' Formats the bound grid and fills the computed deposit columns; it needs Bands(0) and
        ' Bands(1), so it only works after the DataSet with relA is bound.
        Dim band As UltraWinGrid.UltraGridBand
        Dim bandHote As UltraWinGrid.UltraGridBand
        Dim bandCautions As UltraWinGrid.UltraGridBand
        Dim bandHoteEnum As UltraWinGrid.BandEnumerator

        Dim colonne As UltraWinGrid.UltraGridColumn
        Dim ColEnum As UltraWinGrid.ColumnEnumerator

        ' BANDES
        bandHote = grdHote.Bands(0)
        bandCautions = grdHote.Bands(1)

        ' RAZ DES COLONNES
        bandHote.Columns.ClearUnbound()
        ' Unbound columns from a previous load are removed first so the Add calls below do not
        ' meet keys that already exist.
        bandCautions.Columns.ClearUnbound()

        ' RAJOUTE DES COLONNES POUR LES CAUTIONS
        bandCautions.Columns.Add("caution")
        ' These five unbound columns hold per-deposit results: display text for the deposit,
        ' damages and refund, plus integer copies of damages and refund that CalculTotal sums.
        bandCautions.Columns.Add("degradation")
        bandCautions.Columns.Add("degradation_num")
        bandCautions.Columns.Add("mnt_a_rembourser")
        bandCautions.Columns.Add("mnt_a_rembourser_num")

        ' Traduc° des entêtes de colonne
        bandHoteEnum = grdHote.Bands.GetEnumerator()
        ' Captions come from the resource manager under the key form name plus column key, for
        ' every column in both bands, including the unbound ones just added.
        While bandHoteEnum.MoveNext()
            band = bandHoteEnum.Current
            ColEnum = band.Columns.GetEnumerator()
            While ColEnum.MoveNext()
                colonne = ColEnum.Current
                colonne.Header.Caption = rmLibelle.GetString(Me.Name & "." & colonne.Key)
            End While
        End While

        ' PARAMETRAGE DES COLONNES
        ' Bande Hote

        ' >Colonne select
        bandHote.Columns.Add("select", "")
        ' The checkbox column is added after the caption loop, so it keeps its empty caption;
        ' ColonneSelect tells the grid which column drives selection.
        bandHote.Columns("select").DataType = GetType(Boolean)
        bandHote.Columns("select").Header.VisiblePosition = 1
        bandHote.Columns("select").CellActivation = UltraWinGrid.Activation.AllowEdit
        grdHote.ColonneSelect = "select"

        ' >Colonnes cachées
        bandHote.Columns("Hote_Id").Hidden = True
        ' Hidden columns stay in the rows and are still read in code: Hote_Id and Caution_Id feed
        ' GetTotalDegradation, and Mnt_A_Rembourser_Num feeds CalculTotal.
        bandHote.Columns("Hote_Elecom").Hidden = True
        bandHote.Columns("HoteInfos_Erenom").Hidden = True
        bandHote.Columns("HoteInfos_Erepre").Hidden = True
        bandHote.Columns("HoteInfos_Ereadr1").Hidden = True
        bandHote.Columns("HoteInfos_Ereadr2").Hidden = True
        bandHote.Columns("HoteInfos_Erecld").Hidden = True
        bandHote.Columns("HoteInfos_Erelcom").Hidden = True

        ' Bande Cautions
        bandCautions.Columns("Hote_Id").Hidden = True
        bandCautions.Columns("Compte_Id").Hidden = True
        bandCautions.Columns("Caution_Id").Hidden = True
        bandCautions.Columns("Journal_Mnt_Debit").Hidden = True
        bandCautions.Columns("Degradation_Num").Hidden = True
        bandCautions.Columns("Mnt_A_Rembourser_Num").Hidden = True

        ' >Type de tous les ComboBox (Hote_Mode)
        bandHote.Columns("Hote_Mode").ValueList = Liste.ListeMode()
        ' Hote_Mode shows, as a drop-down, the entry of Liste.ListeMode() matching the stored
        ' value.
        bandHote.Columns("Hote_Mode").Style = UltraWinGrid.ColumnStyle.DropDownList
        bandHote.Columns("Hote_Mode").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        ' Alignement 
        bandCautions.Columns("Caution").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        bandCautions.Columns("Degradation").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        bandCautions.Columns("Degradation_Num").DataType = GetType(Integer)
        bandCautions.Columns("Mnt_A_Rembourser").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        bandCautions.Columns("Mnt_A_Rembourser_Num").DataType = GetType(Integer)

        ' FINITIONS
        grdHote.RowSelectors = DefaultableBoolean.False

        ' Progress Bar
        Dim ligneHote As UltraWinGrid.UltraGridRow
        Dim LigneHoteEnum As UltraWinGrid.RowEnumerator
        Dim ligneCaution As UltraWinGrid.UltraGridRow

        ' Amounts are handled as integers here and become display text only through
        ' AmountToDecimal.
        Dim nMntCaution, nMntDegrad As Integer

        Dim Pourcentage As Decimal

        ' For each host row, every deposit child row gets its damages total and refund; the
        ' progress bar advances once per host.
        grdHote.ProgressBar.Visible = True
        LigneHoteEnum = grdHote.Rows.GetEnumerator()
        While LigneHoteEnum.MoveNext
            ligneHote = LigneHoteEnum.Current

            ' Traitement pour chaque caution
            Dim ligneCautionEnum As UltraWinGrid.RowEnumerator
            ligneCautionEnum = ligneHote.ChildBands(0).Rows.GetEnumerator()
            While ligneCautionEnum.MoveNext()
                ligneCaution = ligneCautionEnum.Current

                nMntCaution = ligneCaution.Cells("Journal_Mnt_Debit").Value
                ' One database query runs per deposit, summing the damages for this host and this
                ' deposit only.
                nMntDegrad = GetTotalDegradation(CType(ligneHote.Cells("Hote_Id").Value, Integer), _
                                                 CType(ligneCaution.Cells("Caution_Id").Value, Integer))
                ' Colonne Caution
                ligneCaution.Cells("Caution").Value = Conversion.Convert.AmountToDecimal(nMntCaution)
                ' Colonne Dégradations
                ligneCaution.Cells("Degradation").Value = Conversion.Convert.AmountToDecimal(nMntDegrad)
                ' Colonne Dégradations (NUM)
                ligneCaution.Cells("Degradation_Num").Value = nMntDegrad
                ' Colonne Montant à rembourser
                If (nMntDegrad > nMntCaution) Then
                    ' The refund never goes negative. A deposit of 15000 with damages of 20000
                    ' gives 0, while a deposit of 15000 with damages of 4000 gives 11000, in both
                    ' the text and numeric columns.
                    ligneCaution.Cells("Mnt_A_Rembourser").Value = Conversion.Convert.AmountToDecimal(0)
                    ' Colonne Montant à rembourser (NUM)
                    ligneCaution.Cells("Mnt_A_Rembourser_Num").Value = 0
                Else
                    ligneCaution.Cells("Mnt_A_Rembourser").Value = Conversion.Convert.AmountToDecimal(nMntCaution - nMntDegrad)
                    ' Colonne Montant à rembourser (NUM)
                    ligneCaution.Cells("Mnt_A_Rembourser_Num").Value = nMntCaution - nMntDegrad
                End If
                
            End While

            ' Each host adds 100 / Rows.Count, so 4 hosts give 25, 50, 75 then 100. With no rows
            ' the loop body never runs, so nothing is divided by zero.
            Pourcentage += (100 / grdHote.Rows.Count)
            grdHote.ProgressBar.Position = Pourcentage
            grdHote.ProgressBar.LabelMessage = Pourcentage.ToString("0.0") & "%"

        End While
        grdHote.ProgressBar.Visible = False

        ' Redimensionnement des colonnes
        grdHote.AllowColSizing = UltraWinGrid.AllowColSizing.Free

        ' MinWidth equal to MaxWidth pins the checkbox column at 30 while the other columns stay
        ' freely resizable.
        bandHote.Columns("Select").MinWidth = 30
        bandHote.Columns("Select").MaxWidth = 30

        bandHote.Columns("Hote_EleNom").Width = 130
        bandHote.Columns("Hote_ElePre").Width = 130

        bandCautions.Columns("Bail_Lib").Width = 200
        bandCautions.Columns("Journal_Mnt_Debit").Width = 80
        bandCautions.Columns("Degradation").Width = 80
        bandCautions.Columns("Mnt_A_Rembourser").Width = 120

        ' Pas d'ajustement auto des colonnes
        grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

        ' Ajustement du grid
        grdHote.UpdateData()

        ' Quick search runs on the last-name column, and the checkbox column is registered again
        ' before the final rebind.
        grdHote.ColToSearch = "Hote_EleNom"
        grdHote.SetSelectColonne("Select")
        grdHote.DataBind()
        grdHote.Pyjama()

    End Sub

    '------------------------------------------------------------------------------------------------------------------------------
    ' InitGridHote
    '------------------------------------------------------------------------------------------------------------------------------
    Private Sub InitGridHote(ByVal RazGrille As Boolean)

        ' Suppression de toutes les lignes de la grille
        If (RazGrille = True) Then
            ' All rows are cleared only when asked; SelectListeHote passes False so the freshly
            ' loaded rows stay.
            grdHote.Clear()
        End If

        ' Init montant total
        txtTotalRemboursement.Text = Conversion.Convert.AmountToDecimal("0")

        ' Executer non cliquable
        cmdExecuter.Enabled = False
        ' The count of checked hosts restarts at 0 together with the zero total and the disabled
        ' execute button, so the footer matches an empty selection.
        grdHote.NbSelect = 0

    End Sub

    '------------------------------------------------------------------------------------------------------------------------------
    ' GetTotalDegradation :
    '------------------------------------------------------------------------------------------------------------------------------
    Private Function GetTotalDegradation(ByVal _Hote_Id As Integer, ByVal _Caution_Id As Integer) As Integer

        ' Returns the sum of FraisRetenus_Mnt recorded for one host and one deposit; with no
        ' matching rows SUM yields NULL, which SiDbNull turns into 0.
        Dim sSql As String
        Dim ds As DataSet

        ' REQUETE SERVANT A EXTRAIRE LES MONTANTS DES DEGRADATIONS
        sSql = "SELECT SUM(FraisRetenus_Mnt) AS Total "
        sSql &= "FROM BAI_FraisRetenus "
        sSql &= "WHERE Hote_Id = " & _Hote_Id & " "
        sSql &= "	AND Caution_Id = " & _Caution_Id & " "

        ds = New DataSet

        ' Execution de la requete
        If BDD.ExecuteSelect(sSql, "Total", ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        GetTotalDegradation = Conversion.Convert.SiDbNull(ds.Tables(0).Rows(0).Item("Total"), Conversion.Convert.RetourDbNull.Zero)

    End Function

    '------------------------------------------------------------------------------------------------------------------------------
    ' CalculTotal :
    '------------------------------------------------------------------------------------------------------------------------------
    Private Sub CalculTotal()

        ' Montant total
        Dim MtTotal As Integer = 0
        ' Sums the numeric refund column of every deposit under each checked host and shows both
        ' the host count and the total. For example, one checked host with refund 11000 and
        ' another with deposits refunding 0 and 5000 give NbSelect 2 and a total of 16000.
        Dim nNbHote As Integer = 0
        Dim ligneHote As UltraWinGrid.UltraGridRow
        Dim ligneHoteEnum As UltraWinGrid.RowEnumerator
        Dim ligneCaution As UltraWinGrid.UltraGridRow

        ' Calcul du montant total
        ligneHoteEnum = grdHote.Rows.GetEnumerator()
        While ligneHoteEnum.MoveNext()
            ligneHote = ligneHoteEnum.Current

            ' SI L'HOTE EST SELECTIONNE
            If CType(ligneHote.Cells("Select").Value, Boolean) = True Then

                nNbHote += 1

                ' Traitement pour chaque caution
                Dim ligneCautionEnum As UltraWinGrid.RowEnumerator
                ligneCautionEnum = ligneHote.ChildBands(0).Rows.GetEnumerator()
                While ligneCautionEnum.MoveNext()
                    ligneCaution = ligneCautionEnum.Current

                    ' The value comes from the hidden integer column filled by ModifGridHote, not
                    ' from the formatted text column.
                    MtTotal += ligneCaution.Cells("Mnt_A_Rembourser_Num").Value
                End While
            End If
        End While

        ' Mise à jour du nombre d'hotes sélectionnés
        grdHote.NbSelect = nNbHote

        ' Mise du montant a rembourser
        txtTotalRemboursement.Text = Conversion.Convert.AmountToDecimal(MtTotal)

    End Sub


    '------------------------------------------------------------------------------------------------------------------------------
    ' IsSaisieValideRemboursement :
    '------------------------------------------------------------------------------------------------------------------------------
    Private Function IsSaisieValideRemboursement() As Boolean

        ' si le moyen de paiement n'est pas seectionné on retourne faux
        If cboMoyPaiement.Text = String.Empty Then
            ' Empty combo text means no payment means was chosen; focus goes back to the combo so
            ' the user can pick one.
            cboMoyPaiement.Focus()
            Return False
        End If

        ' Si Le moyens de paiement est "à declarer"
        If cboMoyPaiement.Value = -1 Then
            'Controle des rib uniquement si le moyen de paiement est a déclarer
            Dim LigneHoteEnum As UltraWinGrid.RowEnumerator
            ' BICs are checked only when the means is -1; any other means passes whatever the BICs
            ' hold.
            Dim ligneHote As UltraWinGrid.UltraGridRow
            Dim sBic As String

            LigneHoteEnum = Me.grdHote.Rows.GetEnumerator()
            While LigneHoteEnum.MoveNext()
                ligneHote = LigneHoteEnum.Current
                'Si la ligne est sélectionnée 
                If ligneHote.Cells("Select").Value And Not ligneHote.IsFilteredOut Then
                    ' Only checked rows not hidden by a filter are examined. Spaces are removed
                    ' before measuring: "ABCD EF GH" becomes "ABCDEFGH", 8 characters, and is
                    ' accepted, while a 10-character BIC is refused.
                    sBic = ligneHote.Cells("HoteRib_Bic").Text.Replace(" ", "").Trim()
                    'vérification du BIC de la banque
                    If sBic.Length > 0 AndAlso sBic.Length <> 8 AndAlso sBic.Length <> 11 Then
                        MessageBox.Show("Le BIC de " & ligneHote.Cells("Hote_Elenom").Text & " " & ligneHote.Cells("Hote_Elepre").Text _
                            & " n'est pas valide." _
                            & vbCrLf & "Un BIC doit faire 8 ou 11 caractères." & vbCrLf & vbCrLf _
                            & "Ici le BIC saisi est : " & sBic & " (" & sBic.Length & " caractères)." & vbCrLf & vbCrLf _
                            & "Veuillez corriger cette information sur sa fiche.", _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End If
            End While
        End If

        ' Reached when a means is chosen and, for -1, every checked visible host has an empty BIC
        ' or one of 8 or 11 characters.
        Return True

    End Function

#End Region

End Class
