' Sets up the separate-payment screen, whose tabs are keyed PaiementSepare, Historique, DiskTG and
' TropPayeSeparement, and whose page content is built when a tab is loaded. On the PaiementSepare
' tab, the establishment, period and source choices drive a two-band grid: hosts are in band 0 and
' their sources are in band 1. Amounts are held as integers in the "_Num" columns and shown
' through AmountToDecimal. Executing the payment writes, inside one database transaction, a debit
' per source and a credit per host that share one piece number. It then offers to print those
' pieces. The overpayment tab asks for confirmation before correcting and resetting the tab flags.
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage
Imports VELRELIA.Edition
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Database


Partial Public Class frmPaiementSepare
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Label resources: ModifGridHote looks up each column caption under the key form name, dot,
    ''' column key.
    ''' </summary>
    Private rmLibelle As System.Resources.ResourceManager
    ''' <summary>
    ''' Message resources for the confirmation boxes, looked up under keys prefixed with the form
    ''' name.
    ''' </summary>
    Private rmMessage As System.Resources.ResourceManager

    Friend WithEvents tabPaiementSepare As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents txtTotalPaiementSepare As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents grdSource As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents cboMoyPaiement As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmdExecuter As VELRELIA.ControlsLook.TS_BoutonExecuter
    Friend WithEvents cboPeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents grdTropPayeSeparement As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdPropagerMontant As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer

    ''' <summary>
    ''' Builds the question from three message resources, with the number of rows selected in
    ''' grdTropPayeSeparement placed between the first two. Nothing is changed unless the user
    ''' answers Yes.
    ''' </summary>
    Private Sub cmdCorriger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCorriger.Click
        Dim Question As String = String.Empty
        Question = rmMessage.GetString(Me.Name & ".MsgBoxCorrigerConfirm1") & _
                    grdTropPayeSeparement.NbSelect.ToString & " "
        Question &= rmMessage.GetString(Me.Name & ".MsgBoxConfirm2") & vbCrLf
        Question &= rmMessage.GetString(Me.Name & ".MsgBoxConfirm3")

        If msgBox.Show(Question, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
            CorrigerTropPayeSeparement()
            ' Clears the loaded flag on every other tab after the correction, because their
            ' content may no longer match the database.
            ResetTab()
        End If
    End Sub

    ''' <summary>
    ''' Picking another establishment rebuilds the overpayment grid from scratch.
    ''' </summary>
    Private Sub cboEtabTropPayeSeparement_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabTropPayeSeparement.RowSelected
        InitGridTropPayeSeparement(True)
    End Sub

    ''' <summary>
    ''' Picking another period rebuilds the overpayment grid, the same way a new establishment does.
    ''' </summary>
    Private Sub cboPeriodeTropPayeSeparement_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboPeriodeTropPayeSeparement.RowSelected
        InitGridTropPayeSeparement(True)
    End Sub


    ''' <summary>
    ''' Marks the selected tab as loaded through its Tag, builds that page according to its key, and
    ''' then leaves entry mode so all tabs are enabled again. A key not listed here only gets the
    ''' flag and the mode reset.
    ''' </summary>
    Private Sub ChargeTabPaiementSepare()
        Me.tabPaiementSepare.SelectedTab.Tag = True

        Select Case tabPaiementSepare.SelectedTab.Key
            Case "PaiementSepare"
                ChargeTabPagePaiementSepare()
            Case "Historique"
                ChargeTabPageHistorique()
            Case "DiskTG"
                ChargeTabPageDiskTG()
            Case "TropPayeSeparement"
                ChargeTabPageTropPayeSeparement()
        End Select
        ModeControlPaiementSepare(False)
    End Sub

    ''' <summary>
    ''' With Saisie True, every tab except the selected one is disabled, so the user cannot leave a
    ''' page during entry. With False, all tabs are enabled. The selected tab is always kept
    ''' enabled.
    ''' </summary>
    Private Sub ModeControlPaiementSepare(ByVal Saisie As Boolean)

        Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab

        For Each tab In Me.tabPaiementSepare.Tabs
            If tab.Selected = True Then
                tab.Enabled = True
            Else
                tab.Enabled = Not Saisie
            End If
        Next

        Select Case tabPaiementSepare.SelectedTab.Key
            Case "Edition"
            Case "Historique"
            Case "DiskTG"
            Case "TropPayeSeparement"
        End Select
    End Sub

    ''' <summary>
    ''' Sets Tag to False on every tab, then back to True on the current one, so only the page on
    ''' screen counts as loaded.
    ''' </summary>
    Private Sub ResetTab()

        Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab

        For Each tab In Me.tabPaiementSepare.Tabs
            tab.Tag = False
        Next
        Me.tabPaiementSepare.SelectedTab.Tag = True
    End Sub

#Region "PaiementSepare"
    Private Sub ChargeTabPagePaiementSepare()
        Dim OngletPaiementSepare As Infragistics.Win.UltraWinTabControl.UltraTab = Me.tabPaiementSepare.Tabs("PaiementSepare")

        ' The tab and the execute button are checked against the same access number.
        Autorisation.AccesTab(135, OngletPaiementSepare)

        cmdExecuter.AccesBoutons(135)

        ' Loads the list of sources; its selection later limits which hosts and debits are listed.
        Me.grdSource.Charger(TS_SelectGrid.TypeGrille.Source)

        'init combo
        cboEtab.Init()
        cboPeriode.Init(11)

        ' The filter reads its saved settings from a numbered file under Variables.FilterDir.
        filterHote.Fichier = Variables.FilterDir & "\" & 21

        ' Must run after cboEtab.Init, because the payment-means query depends on the
        ' establishment value.
        SelectListeMoyPaiement()
    End Sub

    Private Sub SelectListeMoyPaiement()
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)
        ' Each label joins the account name and its assigned account code with the SQL ||
        ' operator. For example, Compte_Lib "Caisse" and Compte_Cpt_Affect "531" give "Caisse -
        ' 531".
        Dim requete As String = "SELECT TSC_Compte.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) As Lib "
        requete &= " FROM TSC_MoyPaiement "
        requete &= "	INNER JOIN TSC_Compte ON TSC_MoyPaiement.Compte_Id = TSC_Compte.Compte_Id "
        ' Keeps only the accounts that are linked to at least one establishment matching the
        ' condition below.
        requete &= " WHERE EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        requete &= "               FROM TSC_CompteEtab "
        requete &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        ' A nonzero establishment restricts the list to that one. Zero widens it to every
        ' establishment returned by Autorisation.GetListEtab.
        If cboEtab.Value <> 0 Then
            requete &= "               AND TSC_CompteEtab.Etab_Id = " & CInt(cboEtab.Value)
        Else
            requete &= "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If
        requete &= "           ) "
        requete &= " ORDER BY Compte_Cpt_Affect "

        'remplissage du combo
        VELRELIA.Global.Controls.RempliCombo(requete, cboMoyPaiement, "Compte_Id", "Lib")
        ' Forces the value to -1 after each refill, so a choice made for an earlier establishment
        ' is not carried over.
        cboMoyPaiement.Value = -1
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)
    End Sub

    'remplir comme la tabPage du montant payé en trop
    Private Sub SelectListeHote()
        ' Fills the host grid with the hosts and their sources for the chosen establishment and
        ' period. It then reshapes the grid and resets the total and the buttons.
        Dim dtsHote As New DataSet

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

        Dim sourceVals As String = grdSource.Valeur
        ' When no source is selected, every source in the grid is used instead of an empty list.
        If sourceVals.Length = 0 Then
            sourceVals = grdSource.AllValeur
        End If

        ' The filter's WHERE text is used without its first 14 characters. The rest is appended
        ' after "AND H." so that it applies to the host alias of the query.
        If filterHote.Checked AndAlso filterHote.WhereValue.Length > 0 Then
            dtsHote = SelectListePaiementSepare(cboEtab.Value, _
                                                cboPeriode.Value, _
                                                False, _
                                                sourceVals, _
                                                True, _
                                                "AND H." & filterHote.WhereValue.Substring(14))
        Else
            dtsHote = SelectListePaiementSepare(cboEtab.Value, cboPeriode.Value, False, sourceVals, True, "")
        End If

        If dtsHote IsNot Nothing Then
            grdHote.BeginUpdate()
            grdHote.DataSource = dtsHote
            grdHote.DataBind()
            ' Clears the sort state of both bands so that the row order comes from the query after
            ' each reload.
            grdHote.Bands(0).SortedColumns.Clear()
            grdHote.Bands(1).SortedColumns.Clear()

            ModifGridHote()
            grdHote.EndUpdate()

            ' The execute button depends on grdSource having any rows, not on the host grid.
            cmdExecuter.Enabled = (grdSource.Rows.Count > 0)
        End If

        ' Resets the total, the selection count and both buttons without clearing the rows just
        ' bound.
        InitGridHote(False)

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Adds the unbound amount and checkbox columns and sets captions, visibility, editability,
    ''' masks, order and widths. It then fills each host's amount to pay and removes hosts whose
    ''' sources all have a zero balance.
    ''' </summary>
    Private Sub ModifGridHote()
        Dim ligne As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim ligneOC As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim j As Integer

        Dim BandeHotes As Infragistics.Win.UltraWinGrid.UltraGridBand = grdHote.Bands(0)
        Dim BandeSources As Infragistics.Win.UltraWinGrid.UltraGridBand = grdHote.Bands(1)

        ' Removes the unbound columns left by an earlier binding, so that the Add calls below do
        ' not create them a second time.
        BandeHotes.Columns.ClearUnbound()
        BandeSources.Columns.ClearUnbound()

        BandeHotes.Columns.Add("mnt_a_payer_separement")
        BandeHotes.Columns.Add("mnt_a_payer_separement_num")

        ' Every column gets its caption from rmLibelle and is made read-only. The few columns the
        ' user may edit are switched back to AllowEdit after this.
        For Each Acol As Infragistics.Win.UltraWinGrid.UltraGridColumn In BandeHotes.Columns
            Acol.Header.Caption = rmLibelle.GetString(Me.Name & "." & Acol.Key)
            Acol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        Next

        For Each Acol As Infragistics.Win.UltraWinGrid.UltraGridColumn In BandeSources.Columns
            Acol.Header.Caption = rmLibelle.GetString(Me.Name & "." & Acol.Key)
            Acol.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        Next

        ' The checkbox column is added after the caption loop, so it keeps an empty header and
        ' stays editable. It is placed at visible position 1.
        BandeHotes.Columns.Add("select", "")
        BandeHotes.Columns("select").DataType = GetType(Boolean)
        BandeHotes.Columns("select").Header.VisiblePosition = 1
        BandeHotes.Columns("select").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

        BandeHotes.Columns("Mnt_A_Payer_Separement").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        BandeSources.Columns("Mnt_A_Payer_Separement").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

        'hote
        BandeHotes.Columns("Hote_Id").Hidden = True
        BandeHotes.Columns("Mnt_Payable_Num").Hidden = True
        BandeHotes.Columns("Deja_Paye_Num").Hidden = True
        BandeHotes.Columns("Solde_Num").Hidden = True
        BandeHotes.Columns("Hote_Elecom").Hidden = True
        BandeHotes.Columns("HoteInfos_Erenom").Hidden = True
        BandeHotes.Columns("HoteInfos_Erepre").Hidden = True
        BandeHotes.Columns("HoteInfos_Ereadr1").Hidden = True
        BandeHotes.Columns("HoteInfos_Ereadr2").Hidden = True
        BandeHotes.Columns("HoteInfos_Erecld").Hidden = True
        BandeHotes.Columns("HoteInfos_Erelcom").Hidden = True

        BandeHotes.Columns("Creance_Id").Hidden = True

        ' The host-level amount column is shown only when exactly one source is selected in
        ' grdSource.
        BandeHotes.Columns("Mnt_A_Payer_Separement").Hidden = Not (grdSource.NbSelect = 1)
        BandeHotes.Columns("Mnt_A_Payer_Separement_Num").Hidden = True

        'rq
        BandeSources.Columns("Hote_Id").Hidden = True
        BandeSources.Columns("Compte_Id").Hidden = True
        BandeSources.Columns("Source_Id").Hidden = True
        BandeSources.Columns("Mnt_Payable_Num").Hidden = True
        BandeSources.Columns("Deja_Paye_Num").Hidden = True
        BandeSources.Columns("Solde_Num").Hidden = True

        BandeSources.Columns("Mnt_A_Payer_Separement_Num").Hidden = True

        ' Hote_Mode is shown as a drop-down list of Liste.ListeMode values, with the button
        ' appearing only on the active cell.
        BandeHotes.Columns("Hote_Mode").ValueList = Liste.ListeMode
        BandeHotes.Columns("Hote_Mode").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        BandeHotes.Columns("Hote_Mode").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        BandeHotes.Columns("Mnt_Payable").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandeHotes.Columns("Deja_Paye").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandeHotes.Columns("Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandeHotes.Columns("Mnt_A_Payer_Separement").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandeHotes.Columns("Mnt_A_Payer_Separement_Num").DataType = GetType(Integer)

        BandeSources.Columns("Mnt_Payable").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandeSources.Columns("Deja_Paye").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandeSources.Columns("Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandeSources.Columns("Mnt_A_Payer_Separement").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' The mask allows up to five digits, a dot and two decimals. IncludeLiterals keeps the dot
        ' in the cell value.
        BandeHotes.Columns("Mnt_A_Payer_Separement").MaskInput = "nnnnn.nn"
        BandeHotes.Columns("Mnt_A_Payer_Separement").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        BandeHotes.Columns("Mnt_A_Payer_Separement").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        BandeHotes.Columns("Mnt_A_Payer_Separement").CellAppearance.BackColor = Color.LightGreen

        BandeSources.Columns("Mnt_A_Payer_Separement").MaskInput = "nnnnn.nn"
        BandeSources.Columns("Mnt_A_Payer_Separement").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        BandeSources.Columns("Mnt_A_Payer_Separement").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
        BandeSources.Columns("Mnt_A_Payer_Separement").CellAppearance.BackColor = Color.LightGreen

        ' Chains the visible positions so these columns follow one another in order: Hote_Carte is
        ' placed after Regime_Lib, then Mnt_Payable, Deja_Paye, Solde and the amount to pay.
        ' Hote_Mode is placed after Creance_Lib.
        BandeHotes.Columns("Hote_Carte").Header.VisiblePosition = BandeHotes.Columns("Regime_Lib").Header.VisiblePosition + 1
        BandeHotes.Columns("Mnt_Payable").Header.VisiblePosition = BandeHotes.Columns("Hote_Carte").Header.VisiblePosition + 1
        BandeHotes.Columns("Deja_Paye").Header.VisiblePosition = BandeHotes.Columns("Mnt_Payable").Header.VisiblePosition + 1
        BandeHotes.Columns("Solde").Header.VisiblePosition = BandeHotes.Columns("Deja_Paye").Header.VisiblePosition + 1
        BandeHotes.Columns("Mnt_A_Payer_Separement").Header.VisiblePosition = BandeHotes.Columns("solde").Header.VisiblePosition + 1
        BandeHotes.Columns("Hote_Mode").Header.VisiblePosition = BandeHotes.Columns("Creance_Lib").Header.VisiblePosition + 1

        grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

        BandeHotes.Columns("Select").MinWidth = 30
        BandeHotes.Columns("Select").MaxWidth = 30
        BandeHotes.Columns("Hote_EleNom").Width = 110
        BandeHotes.Columns("Hote_ElePre").Width = 110
        BandeHotes.Columns("Division_Divcod").Width = 70
        BandeHotes.Columns("Regime_Lib").Width = 75
        BandeHotes.Columns("Hote_Carte").Width = 60
        BandeHotes.Columns("Mnt_Payable").Width = 90
        BandeHotes.Columns("Deja_Paye").Width = 70
        BandeHotes.Columns("Solde").Width = 70
        BandeHotes.Columns("Mnt_A_Payer_Separement").Width = 100

        BandeSources.Columns("Source_Lib").Width = 438
        BandeSources.Columns("Mnt_Payable").Width = 90
        BandeSources.Columns("Deja_Paye").Width = 70
        BandeSources.Columns("Solde").Width = 70
        BandeSources.Columns("Mnt_A_Payer_Separement").Width = 100

        Dim rienRempli As Boolean = True
        ' Walks the hosts backward because rows may be deleted inside the loop.
        For j = grdHote.Rows.Count - 1 To 0 Step -1
            ligne = grdHote.Rows(j)
            rienRempli = True
            For Each ligneOC In ligne.ChildBands(0).Rows

                ' The host's amount to pay is set to its own balance. This happens only when the
                ' host has at least one source row.
                ligne.Cells("Mnt_A_Payer_Separement").Value = ligne.Cells("Solde").Value
                ligne.Cells("Mnt_A_Payer_Separement_Num").Value = ligne.Cells("Solde_Num").Value

                ' A host is kept as soon as one of its sources has a nonzero balance. For example,
                ' sources with balances 0 and -150 keep the host, and the -150 also turns the host
                ' row red. Balances 0 and 0 remove it.
                If ligneOC.Cells("Solde_Num").Value <> 0 Then rienRempli = False
                If ligneOC.Cells("Solde_Num").Value < 0 Then
                    ligneOC.Cells("Solde").Appearance.BackColor = Color.Red
                    ligne.Appearance.BackColor = Color.Red
                End If
            Next
            If rienRempli Then
                Dim i As Integer

                ' Deletes the child rows, then the host, without a confirmation prompt.
                For i = ligne.ChildBands(0).Rows.Count - 1 To 0 Step -1
                    ligne.ChildBands(0).Rows(i).Delete(False)
                Next
                ligne.Delete(False)
            End If
        Next


        ' Autofit is turned off so the widths set above are not recomputed.
        grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None

        ' Commits the values written into the cells to the bound DataSet before binding again.
        grdHote.UpdateData()
        grdHote.ColToSearch = "Hote_EleNom"


        grdHote.SetSelectColonne("Select")
        grdHote.DataBind()
        grdHote.Pyjama()
    End Sub

    ''' <summary>
    ''' Adds up the integer amounts of the visible sources under each checked host. Hosts that are
    ''' not checked and sources that are filtered out do not count. For example, two visible sources
    ''' of 1200 and 800 give 2000, which AmountToDecimal then formats.
    ''' </summary>
    Private Sub CalculTotal()
        Dim ligneHote As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim ligneSource As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim TotalSeparement As Integer = 0

        For Each ligneHote In grdHote.Rows
            If CBool(ligneHote.Cells("Select").Value) Then
                For Each ligneSource In ligneHote.ChildBands(0).Rows
                    If Not ligneSource.IsFilteredOut Then
                        TotalSeparement += ligneSource.Cells("Mnt_A_Payer_Separement_Num").Value
                    End If
                Next
            End If
        Next


        txtTotalPaiementSepare.Text = VELRELIA.Conversion.Convert.AmountToDecimal(TotalSeparement)
    End Sub

    ''' <summary>
    ''' Always resets the total, both buttons and the selection count. The rows are cleared only
    ''' when RazGrille is True.
    ''' </summary>
    Private Sub InitGridHote(ByVal RazGrille As Boolean)
        If RazGrille Then
            grdHote.Clear()
        End If

        txtTotalPaiementSepare.Text = VELRELIA.Conversion.Convert.AmountToDecimal(0)
        cmdExecuter.Enabled = False
        cmdPropagerMontant.Enabled = False
        grdHote.NbSelect = 0
    End Sub

    ''' <summary>
    ''' Within one transaction, each checked and visible host gets one new piece number. Its visible
    ''' sources with a positive amount each get a debit on their own account, and the host gets one
    ''' credit for the total on the chosen payment means. Processed host rows are removed from the
    ''' grid.
    ''' </summary>
    Private Sub InsertPaiementSepare()
        Dim PieceId As Integer
        Dim i As Integer

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Sablier)

        If Not Variables.BDD.Open() Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not Variables.BDD.BeginTransaction(False) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Every failure jumps to Fin, which restores the default cursor.
            GoTo Fin
        End If

        Dim rmOperation As New Resources.ResourceManager("VELRELIA.Ressources.Acte", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Dim ListePieces As String = ""

        ' Walks the rows backward because each processed host row is deleted at the end of its
        ' iteration.
        For i = grdHote.Rows.Count - 1 To 0 Step -1
            Dim ligneHote As Infragistics.Win.UltraWinGrid.UltraGridRow = grdHote.Rows(i)
            If ligneHote.Cells("Select").Value And Not ligneHote.IsFilteredOut Then
                Dim DatasetId As New DataSet
                Dim Total As Integer = 0
                Dim PieceCredId As Integer = 0

                ' Asks the database for the next value of the Journal_Piece sequence. The number
                ' is read from the first cell of the result.
                If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", DatasetId, False) Then
                    msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If
                ' This number ties together all the debit lines and the credit line of one host.
                PieceCredId = DatasetId.Tables(0).Rows(0).Item(0)
                Dim ligneSource As Infragistics.Win.UltraWinGrid.UltraGridRow
                PieceId = 0
                For Each ligneSource In ligneHote.ChildBands(0).Rows
                ' Sources that are filtered out or have an amount of zero or less get no debit.
                If Not ligneSource.IsFilteredOut AndAlso ligneSource.Cells("Mnt_A_Payer_Separement_Num").Value > 0 Then
                    PieceId = Journal.InsertDebitJournal(CInt(ligneHote.Cells("Hote_Id").Value), _
                                                            PieceCredId, _
                                                            CInt(ligneSource.Cells("Mnt_A_Payer_Separement_Num").Value), _
                                                            ligneHote.Cells("Hote_Mode").Value, _
                                                            Acte.BDRCM, _
                                                            rmOperation.GetString(CStr(Acte.BDRCM)) & " ELRETRA", _
                                                            Now(), _
                                                            CInt(ligneSource.Cells("Compte_Id").Value))

                    ' A piece id below 1 from the journal insert is treated as a failure.
                    If PieceId < 1 Then
                        GoTo Fin
                    End If

                    ' Links the debit to the host's claim and to this source.
                    If VELRELIA.Global.ELRETRA.InsertJournalCreance(PieceId, ligneHote.Cells("Creance_Id").Value, ligneSource.Cells("Source_Id").Value, 0) < 1 Then
                        GoTo Fin
                    End If

                End If

                Total += ligneSource.Cells("Mnt_A_Payer_Separement_Num").Value
                Next
                ' The credit line, its claim link and the history event are written only when the
                ' host's total is positive.
                If Total > 0 Then

                    PieceId = Journal.InsertCreditJournal(CInt(ligneHote.Cells("Hote_Id").Value), _
                                                            PieceCredId, _
                                                            Total, _
                                                            ligneHote.Cells("Hote_Mode").Value, _
                                                            Acte.BDRCM, _
                                                            rmOperation.GetString(CStr(Acte.BDRCM)) & " ELRETRA", _
                                                            Now(), _
                                                            CInt(cboMoyPaiement.Value))

                    If PieceId < 1 Then
                        GoTo Fin
                    End If

                    ' Links the credit to the claim with source id 0, because it is not tied to a
                    ' single source.
                    If VELRELIA.Global.ELRETRA.InsertJournalCreance(PieceId, ligneHote.Cells("Creance_Id").Value, 0, 0) < 1 Then
                        GoTo Fin
                    End If


                    Evenement.SetEvenFiche(ligneHote.Cells("Hote_Id").Value, Acte.BDRCM, "Paiement séparé ELRETRA de " & VELRELIA.Conversion.Convert.AmountToDecimal(Total))

                End If

                ' Collects the piece numbers as a comma-separated list for printing. For example,
                ' pieces 41 and 42 give "41,42".
                If ListePieces.Length > 0 Then
                    ListePieces &= ","
                End If
                ListePieces &= PieceCredId
                grdHote.Rows(i).Delete(False)

            End If
        Next i
        ' All processed rows have been deleted by this point, so the button and the selection
        ' count are reset.
        cmdExecuter.Enabled = False
        grdHote.NbSelect = 0

        If Not Variables.BDD.CommitTransaction(False) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not Variables.BDD.Close() Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim Question As String = "Voulez-vous imprimer le détail de ce paiement de bourses et aides non déductibles ?" & vbCrLf
        Question &= "Vous pourrez toujours le faire à partir de l'onglet ""Historique"""
        ' Printing is offered only after a successful commit and close, for the pieces created in
        ' this run.
        If msgBox.Show(Question, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            EditionPaiementSepare(ListePieces)
        End If

' Reached by both the normal path and the error paths.
Fin:
        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Reloads the separate-payment history for the given piece numbers, filtered by the current
    ''' sources, payment means and establishment. It passes Date.MinValue for both date arguments.
    ''' The result is printed under a title with today's date and the selected period.
    ''' </summary>
    Private Sub EditionPaiementSepare(ByVal ListePieces As String)
        Dim dtsHistoPaiementSepare As New DataSet("PaiementSepareHisto")
        Dim requete As String = RequeteListePaiementSepare(ListePieces, _
                                                           grdSource.Valeur, _
                                                           cboMoyPaiement.Value.ToString, _
                                                           cboEtab.Value, _
                                                           Date.MinValue, _
                                                           Date.MinValue)

        ' The rows are loaded into a table named PaiementSepare; if the query fails, nothing is
        ' printed.
        If Not Variables.BDD.ExecuteSelect(requete, "PaiementSepare", dtsHistoPaiementSepare) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Me.EditionPaiementSepareHisto(dtsHistoPaiementSepare, "PAIEMENT DE BOURSES ET AIDES NON DÉDUCTIBLES" & vbCrLf & _
                                      " Du " & Date.Now.ToShortDateString & vbCrLf & "Période scolaire " & cboPeriode.Texte)
    End Sub


#End Region

End Class
