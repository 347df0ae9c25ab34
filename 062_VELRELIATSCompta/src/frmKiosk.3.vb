' Wires the kiosk form's grid, checkbox and button events to reload routines, and loads each tab
' when it is shown. ChargeTabKiosk picks a loader from the selected tab's key and sets that tab's
' Tag to True to flag it as loaded. The cheque validation tab fills the shared value lists
' ListEtabPayeur, ListLieuCompens and ListCompte from SQL, lays out its grid according to whether
' the kiosk application is ELRETRA and, for ELRETRA, fills combos that assign a debt to each host
' row of grdHote. Debt values in the Periode_Creance cell take the form "PeriodeId_CreanceId",
' with "0_0" meaning automatic split. The host query leaves that cell null, and
' SelectionnerCreanceUnique fills it.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

Imports VELRELIA.Global
Imports VELRELIA.Global.Controls
Imports VELRELIA.Ressources.Ressource
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global.Texte
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Edition

Imports VELRELIA.ControlsLook

Partial Public Class frmKiosk
    Inherits VELRELIA.Forms.FormTS

	'Pour récupérer les libellés des messages

#Region " Variables "

#End Region

#Region " Fonctions Code Technique "

	''' <summary>
	''' Outside consult mode, activating the Monnayeur_FondCaisse cell shows an explanation and
	''' cancels the activation, so the float amount cannot be edited in this grid. The key
	''' comparison is case-sensitive against the lowercased text, so it only matches a column whose
	''' key is exactly "monnayeur_fondcaisse".
	''' </summary>
	Private Sub grdKiosk_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdKiosk.BeforeCellActivate

		If grdKiosk.ModeEdit <> ModeEdit.Consult Then
			If e.Cell.Column.Key = "Monnayeur_FondCaisse".ToLower Then
				Dim msg As String
				msg = "Vous ne pouvez pas modifier cette valeur ici." & vbCrLf & vbCrLf
				msg &= "Le montant du fond de caisse doit se faire sur le Kiosk," & vbCrLf
				msg &= "dans l'interface de maintenance du monnayeur (retrait des espèces)."

				Messagebox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
				e.Cancel = True
			End If
		End If
	End Sub

    ''' <summary>
    ''' Makes the row being expanded the active row before AfficheGrilleKiosk runs, so handlers that
    ''' read grdKiosk.ActiveRow, such as the tab change handler, work on that same row.
    ''' </summary>
    Private Sub grdKiosk_BeforeRowExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableRowEventArgs) Handles grdKiosk.BeforeRowExpanded

        grdKiosk.ActiveRow = e.Row
        AfficheGrilleKiosk(e.Row)

    End Sub

    ''' <summary>
    ''' Panel visibility always follows the checkbox, but the configuration controls change edit
    ''' state only when the grid is not in consult mode.
    ''' </summary>
    Private Sub chkActiver_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkActiver.CheckStateChanged

        pnlGrille.Visible = chkActiver.Checked
        If grdKiosk.ModeEdit <> ModeEdit.Consult Then
            ModeControlConfiguration(chkActiver.Checked)
        End If

    End Sub

    ''' <summary>
    ''' It has no Handles clause, so it runs only if attached with AddHandler. RecupGrilleKiosk
    ''' reads the active row's grid under the tab being left, then AffectGrilleKiosk fills it for
    ''' the newly selected tab's key.
    ''' </summary>
    Private Sub tabFonctionKiosk_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)

        RecupGrilleKiosk(grdKiosk.ActiveRow, e.PreviousSelectedTab.Key)
		AffectGrilleKiosk(grdKiosk.ActiveRow, e.Tab.Key)

	End Sub

	''' <summary>
	''' The kiosk list is reloaded only when the copy dialog returns OK. Any other result leaves the
	''' grid as it was.
	''' </summary>
	Private Sub cmdKioskCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKioskCopy.Click

		Dim fKioskCopy As New frmKioskCopy
		If fKioskCopy.ShowDialog = Windows.Forms.DialogResult.OK Then

			' Mise à jour de la grille KSK_Applicatif
			SelectListeKiosk()

		End If

	End Sub

	Private Sub tsPeriodeTransaction_ValueChanged() Handles tsPeriodeTransaction.ValueChanged

		' Rechargement de la grille transaction
		InitGridTransaction()

    End Sub

    ''' <summary>
    ''' Any of these five filter checkboxes, like the period selector above, reloads the transaction
    ''' grid with the new criteria.
    ''' </summary>
    Private Sub chkTransactionXxx_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMonnayeur.CheckedChanged, _
        chkTypeCJ.CheckedChanged, _
        chkTypeEncaiss.CheckedChanged, _
        chkTypeELRETRA.CheckedChanged, _
        chkCB.CheckedChanged

        InitGridTransaction()

    End Sub

    ''' <summary>
    ''' Asks for confirmation before deleting the selected transactions, with a singular or plural
    ''' message. For example, with 3 rows selected, the [NB_TRANSACTIONS] placeholder becomes "3".
    ''' With no selection, only an information message is shown and nothing is deleted.
    ''' </summary>
    Private Sub cmdPurger_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPurger.Click

        Dim Msg As String

        If grdTransaction.Selected.Rows.Count > 0 Then

            If grdTransaction.Selected.Rows.Count = 1 Then
                Msg = rmMessage.GetString(Me.Name & ".MsgBoxSuppr1Transaction")
            Else
                Msg = rmMessage.GetString(Me.Name & ".MsgBoxSupprNTransactions").Replace("[NB_TRANSACTIONS]", grdTransaction.Selected.Rows.Count)
            End If

            If MessageBox.Show(Msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then

                ' Suppression de la Transactionsélectionnée
                DeleteTransaction()

            End If
        Else
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectTransaction"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
		End If

	End Sub

	Private Sub cboBorne_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBorne.SelectedValueChanged

		FiltreBornes()

	End Sub

	''' <summary>
	''' Hides the apply button before reloading, so it reappears only when other code shows it
	''' again.
	''' </summary>
	Private Sub cmdTransactionAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTransactionAppliquer.Click

        cmdTransactionAppliquer.Visible = False
        SelectListeTransaction()

    End Sub

    ''' <summary>
    ''' When band 0 is sorted on exactly one display column, the matching sortable column is added
    ''' as a second key in the same direction. For example, sorting Transaction_Montant descending
    ''' adds Transaction_Montant_Int descending. Only the first matching branch applies. Once the
    ''' second key is added, the count is 2, so a later sort change does not add it again until the
    ''' user sorts on a single column. Any exception is swallowed, which leaves the user's sort as
    ''' it was.
    ''' </summary>
    Private Sub grdTransaction_AfterSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles grdTransaction.AfterSortChange

        Try
            ' Si changement d'affichage pour les cellules du k_master (BandIndex = 0) alors chgt ordre des cases cochées)
            If grdTransaction.Bands(0).SortedColumns.Count = 1 Then
                If grdTransaction.Bands(0).SortedColumns.Exists("Transaction_Ok_Image") Then
                    ' The second argument of Add is the descending flag, so it is True exactly
                    ' when the display column is sorted descending.
                    grdTransaction.Bands(0).SortedColumns.Add("Transaction_Ok", grdTransaction.Bands(0).SortedColumns.Item("Transaction_Ok_Image").SortIndicator = SortIndicator.Descending)
                    'Ajout d'une condition sur le montant à la fois pour les moms et les rendus, pour que quand il y a un click sur le montant, pareil à celui sur le montant à rendre 
                ElseIf grdTransaction.Bands(0).SortedColumns.Exists("Transaction_Montant") Then
                    grdTransaction.Bands(0).SortedColumns.Add("Transaction_Montant_Int", grdTransaction.Bands(0).SortedColumns.Item("Transaction_Montant").SortIndicator = SortIndicator.Descending)
                ElseIf grdTransaction.Bands(0).SortedColumns.Exists("Transaction_MontantARendre") Then
                    grdTransaction.Bands(0).SortedColumns.Add("Transaction_MontantARendre_Int", grdTransaction.Bands(0).SortedColumns.Item("Transaction_MontantARendre").SortIndicator = SortIndicator.Descending)

                End If
            End If
        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Neither this handler nor the next has a Handles clause. Both reload the cash data through
    ''' SelectMonnayeurCaisse.
    ''' </summary>
    Private Sub dtPeriodeCaisse_ValueChanged()

        SelectMonnayeurCaisse()

    End Sub

    Private Sub cboMonnayeurBorne_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        SelectMonnayeurCaisse()

    End Sub

    ''' <summary>
    ''' Refresh reloads the whole cash tab, not only its current selection.
    ''' </summary>
    Private Sub cmdActualiser_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdActualiser.Click

        ChargeTabPageMonnayeur()

    End Sub

#End Region

#Region " Fonctions de Chargement "

    ''' <summary>
    ''' The tab is flagged before its loader runs. An unknown key loads nothing but still leaves the
    ''' tab flagged and the form in consult mode through ModeControlKiosk(False).
    ''' </summary>
    Private Sub ChargeTabKiosk()

        Cursor.Current = Curseur(Curseurs.Sablier)

        ' Flagage du TAB courant
        tabKiosk.SelectedTab.Tag = True

        Select Case tabKiosk.SelectedTab.Key

            Case "ValideChq"
                ChargeTabPageValideChq()

            Case "Configuration"
                ChargeTabPageConfiguration()

            Case "Transaction"
                ChargeTabPageTransaction()

            Case "Monnayeur"
                ChargeTabPageMonnayeur()

        End Select

        ModeControlKiosk(False)

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

	''' <summary>
	''' Clears the loaded flag on every tab, then sets it back on the selected tab only, so the
	''' other tabs load again the next time they are shown.
	''' </summary>
	Private Sub ResetTab()

		Dim Tab As UltraTab

		For Each Tab In tabKiosk.Tabs
			Tab.Tag = False
		Next

		tabKiosk.SelectedTab.Tag = True

    End Sub

    ''' <summary>
    ''' The validate and delete buttons follow the user's validation right. The grid becomes
    ''' read-only when validation is forbidden, and otherwise stays in consult mode.
    ''' </summary>
    Private Sub ChargeTabPageValideChq()

        BoutonsSupprimerEncaiss.AccesBoutons(Droit.valider)
        cmdValiderEncaiss.AccesBoutons(Droit.valider)

        If Autorisation.TypeAcces(Droit.valider) = TypeAcces.Interdit Then
            grdHote.ModeEdit = ControlsLook.ModeEdit.Lecture
        Else
            grdHote.ModeEdit = ControlsLook.ModeEdit.Consult
        End If

        ' Chargement des ValueList
        SelectListeEtabPayeur()
        SelectListeLieuCompensation()
        SelectListeCompte()

        cboEtab.InitTous()

        ' Layout: without the ELRETRA panel the grid sits at y 72 with height 474; with it, at y 114
        ' with height 432, so the bottom stays at 546 either way.
        Dim HautPnlELRETRA As Integer = 42
        Dim Haut2x As Integer
        Dim Par2x As Integer = 72
        Haut2x = 474

		' The ELRETRA panel pushes the grid and the validate and delete buttons down by its height
		' of 42, keeping the grid's bottom edge in place.
		If _KioskAppli = KskAppli.ELRETRA Then

			pnlELRETRA.Visible = True
            grdHote.Location = New Point(grdHote.Location.X, Par2x + HautPnlELRETRA)
            grdHote.Size = New Size(grdHote.Size.Width, Haut2x - HautPnlELRETRA)

            cmdValiderEncaiss.Location = New Point(cmdValiderEncaiss.Location.X, Par2x + HautPnlELRETRA)
            ' The delete buttons sit 46 below the validate button, at 160 with the ELRETRA panel and
            ' 118 without.
            BoutonsSupprimerEncaiss.Location = New Point(BoutonsSupprimerEncaiss.Location.X, Par2x + 46 + HautPnlELRETRA)

			InitComboELRETRA()
			' InitComboELRETRA fills both combos before these defaults are set, so "ASC" and -2
			' match existing items: oldest-first automatic split, and the most recent debt with an
			' amount still due.
			cboELRETRARepartAuto.Value = "ASC"
			cboELRETRACreanceUnique.Value = -2
			optELRETRAChoixCreance.Value = "RepartAuto"

		Else

			pnlELRETRA.Visible = False
			grdHote.Location = New Point(grdHote.Location.X, Par2x)
			grdHote.Size = New Size(grdHote.Size.Width, Haut2x)

            cmdValiderEncaiss.Location = New Point(cmdValiderEncaiss.Location.X, Par2x)
            BoutonsSupprimerEncaiss.Location = New Point(BoutonsSupprimerEncaiss.Location.X, Par2x + 46)

        End If

    End Sub

    ''' <summary>
    ''' Only switches ModeSaisie, unlike ModeControlKiosk, which also changes the configuration
    ''' controls.
    ''' </summary>
    Private Sub ModeControlEncaiss(ByVal Saisie As Boolean)

        ModeSaisie = Saisie

    End Sub

    ''' <summary>
    ''' Fills the shared ListEtabPayeur value list with TSC_EtabPayeur ids and labels, sorted by
    ''' label. The next routine does the same for TSC_LieuCompens into ListLieuCompens.
    ''' </summary>
    Private Sub SelectListeEtabPayeur()

        Dim strSql As String

        Cursor.Current = Curseur(Curseurs.Sablier)

        strSql = " SELECT	EtabPayeur_Id,"
        strSql &= "			EtabPayeur_Lib"
        strSql &= " FROM		TSC_EtabPayeur "
        strSql &= " ORDER BY	EtabPayeur_Lib"

        ListEtabPayeur = RempliValueList(strSql, "EtabPayeur_Id", "EtabPayeur_Lib")

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

    Private Sub SelectListeLieuCompensation()

        Dim strSql As String

        Cursor.Current = Curseur(Curseurs.Sablier)

        strSql = " SELECT	LieuCompens_Id,"
        strSql &= "			LieuCompens_Lib"
        strSql &= " FROM		TSC_LieuCompens "
        strSql &= " ORDER BY	LieuCompens_Lib"

        ListLieuCompens = RempliValueList(strSql, "LieuCompens_Id", "LieuCompens_Lib")

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

	''' <summary>
	''' Lists accounts whose Compte_Cpt_Affect starts with 4, labelled "Compte_Lib -
	''' Compte_Cpt_Affect". They are limited by application and to accounts linked in TSC_CompteEtab
	''' to the chosen establishment or, when cboEtab is 0, to any establishment in
	''' Autorisation.GetListEtab. It reads cboEtab.Value, so the combo's current value decides the
	''' filter.
	''' </summary>
	Private Sub SelectListeCompte()

		Dim strSql As String

		Cursor.Current = Curseur(Curseurs.Sablier)

		strSql = "  SELECT Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect ) AS Compte_Lib "
		strSql &= ControlChars.Tab & "FROM TSC_Compte"
		strSql &= " WHERE Compte_Cpt_Affect LIKE '4%' "
        If _KioskAppli = KskAppli.ELRETRA Then
            ' ELRETRA accounts belong to the CreanceDeRestauration application; other kiosk accounts
            ' have no application.
            strSql &= ControlChars.Tab & "AND Appli_Id = " & AppliId.CreanceDeRestauration
        Else
            strSql &= ControlChars.Tab & "AND Appli_Id Is Null"
        End If
        strSql &= "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
		strSql &= "               FROM TSC_CompteEtab "
		strSql &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
		If cboEtab.Value <> 0 Then
			strSql &= "               AND TSC_CompteEtab.Etab_Id = " & cboEtab.Value
		Else
			strSql &= "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
		End If
		strSql &= "           ) "
		strSql &= " ORDER BY Compte_Lib"

		ListCompte = RempliValueList(strSql, "Compte_Id", "Compte_Lib")

		Cursor.Current = Curseur(Curseurs.Defaut)

	End Sub

	''' <summary>
	''' Builds one host's debt list with values like "5_12" for period 5 and debt 12, cast to text
	''' so they can be split on "_". It keeps only debts whose establishment matches the host's
	''' establishment, sorted by period start. "0_0", for automatic split, is inserted first.
	''' </summary>
	Private Function SelectListeCreance(ByVal Hote_Id As Integer) As ValueList

		Dim ListCreance As New ValueList
		Dim strSql As String

		Cursor.Current = Curseur(Curseurs.Sablier)

		strSql = "  SELECT (TSC_Periode.Periode_Id || '_' || Creance_Id)::text AS Periode_Creance, Creance_Lib "
		strSql &= ControlChars.Tab & "FROM ELRETRA_Creance "
        strSql &= "   INNER JOIN TSC_Periode ON TSC_Periode.Periode_Id = ELRETRA_Creance.Periode_Id "
        strSql &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        strSql &= " WHERE ELRETRA_Creance.Hote_Id = " & Hote_Id
        strSql &= "   AND TSF_Hote.Etab_Id = ELRETRA_Creance.Etab_Id "
        strSql &= " ORDER BY Periode_Debut ASC"

        ListCreance = RempliValueList(strSql, "Periode_Creance", "Creance_Lib")
        ListCreance.ValueListItems.Insert(0, "0_0", "Répartition Auto.")

		Cursor.Current = Curseur(Curseurs.Defaut)

		Return ListCreance

	End Function

	''' <summary>
	''' The first combo offers the two automatic split directions. The second lists periods, oldest
	''' first, after the two entries -2 and -1, which SelectionnerCreanceUnique handles separately
	''' from any other value, treated as a Periode_Id.
	''' </summary>
	Private Sub InitComboELRETRA()

		Cursor.Current = Curseur(Curseurs.Sablier)

		Dim ListCreance As New ValueList

		ListCreance.ValueListItems.Add("ASC", "De la plus ancienne à la plus récente (excédent sur la plus récente, soldée ou pas)")
		ListCreance.ValueListItems.Add("DESC", "De la plus récente à la plus ancienne (excédent sur la plus récente, soldée ou pas)")

		RempliCombo(ListCreance, cboELRETRARepartAuto)

		Dim AddItemSup As Item
		Dim ListItemSup As New ArrayList
		AddItemSup = New Item()
		AddItemSup.Code = -2
		AddItemSup.Libelle = "La plus récente (avec un reste dû)"
		ListItemSup.Add(AddItemSup)
		AddItemSup = New Item()
		AddItemSup.Code = -1
		AddItemSup.Libelle = "La plus ancienne (avec un reste dû)"
		ListItemSup.Add(AddItemSup)

		Dim strSQL As String
		strSQL = "  SELECT Periode_Id, (AnneeCivile_Lib || ' : ' || Periode_Lib) AS Periode_Lib "
		strSQL &= " FROM TSC_Periode "
		strSQL &= "   INNER JOIN TSC_AnneeCivile ON TSC_AnneeCivile.AnneeCivile_Id = TSC_Periode.AnneeCivile_Id "
		strSQL &= " ORDER BY Periode_Debut ASC "
		RempliCombo(strSQL, cboELRETRACreanceUnique, "Periode_Id", "Periode_Lib", ListItemSup)

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Because the table is already sorted by period start, the first row for the host is the most
    ''' recent or the oldest unpaid debt. It returns Nothing when the host has none. A Nothing table
    ''' throws here, and the caller's Try shows the message.
    ''' </summary>
    Private Function GetPremiereCreanceNonSoldeeSelonTri(ByVal Hote_Id As Integer, ByVal dtCreancesNonSoldeesDejaTriees As DataTable) As String

        Dim i As Integer

        For i = 0 To dtCreancesNonSoldeesDejaTriees.Rows.Count - 1
            If dtCreancesNonSoldeesDejaTriees.Rows(i)("Hote_Id") = Hote_Id Then
                Return dtCreancesNonSoldeesDejaTriees.Rows(i)("Periode_Creance")
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Sets Periode_Creance on every row of grdHote from the single-debt combo. The connection is
    ''' opened first, and closed after the Try even when an error was shown. UpdateData then pushes
    ''' the cell values into the bound data.
    ''' </summary>
    Private Sub SelectionnerCreanceUnique()

        Dim TrouverCreanceUnique As Boolean = False
        Dim StructCreance As String()

        Try

            If BDD.Open = False Then Throw New System.Exception(BDD.ErrorMessage)

            Select Case cboELRETRACreanceUnique.Value
                Case -2

                    ' La plus récente (avec un reste dû)
                    Dim dtCreancesNonSoldeesDejaTriees As DataTable
                    dtCreancesNonSoldeesDejaTriees = InitListeCreancesNonSoldeesDejaTriees(True)
                    For Each ugr As UltraGridRow In grdHote.Rows
                        ugr.Cells("Periode_Creance").Value = GetPremiereCreanceNonSoldeeSelonTri(ugr.Cells("Hote_Id").Value, dtCreancesNonSoldeesDejaTriees)
                    Next

                Case -1

                    ' La plus ancienne (avec un reste dû)
                    Dim dtCreancesNonSoldeesDejaTriees As DataTable
                    dtCreancesNonSoldeesDejaTriees = InitListeCreancesNonSoldeesDejaTriees(False)
                    For Each ugr As UltraGridRow In grdHote.Rows
                        ugr.Cells("Periode_Creance").Value = GetPremiereCreanceNonSoldeeSelonTri(ugr.Cells("Hote_Id").Value, dtCreancesNonSoldeesDejaTriees)
                    Next

                ' Any other value is a period id. Each row's own value list is searched for the
                ' first item whose period part matches. For example, period 5 with items "0_0" and
                ' "5_12" gives "5_12". A row with no match has its cell cleared.
                Case Else

                    Dim Liste As ValueList
                    For Each ugr As UltraGridRow In grdHote.Rows
                        Liste = ugr.Cells("Periode_Creance").ValueList
                        TrouverCreanceUnique = False
                        For Each vli As ValueListItem In Liste.ValueListItems
                            StructCreance = vli.DataValue.ToString.Split("_"c)
                            If StructCreance(0) = cboELRETRACreanceUnique.Value Then
                                ugr.Cells("Periode_Creance").Value = vli.DataValue
                                TrouverCreanceUnique = True
                                Exit For
                            End If
                        Next
                        If TrouverCreanceUnique = False Then
                            'RAZ de la cellule groupe 
                            ugr.Cells("Periode_Creance").Value = Nothing
                        End If
                    Next

            End Select

        Catch Ex As Exception
            MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        If BDD.Close = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        grdHote.UpdateData()

    End Sub

    ''' <summary>
    ''' Joins the grid's host ids into a comma list, for example "3,8" for hosts 3 and 8, and
    ''' selects debts whose SoldeCreance is below zero. An empty grid adds "AND False", so the query
    ''' returns no rows instead of containing an empty IN list. DESC puts the most recent period
    ''' first for each host. On a query failure it shows the error and returns Nothing.
    ''' </summary>
    Private Function InitListeCreancesNonSoldeesDejaTriees(ByVal bLaPlusRecente As Boolean) As DataTable

        Dim listeHote As String = ""
        For Each ugr As UltraGridRow In grdHote.Rows
            If listeHote.Length > 0 Then listeHote &= ","
            listeHote = listeHote & ugr.Cells("Hote_Id").Value
        Next

        Dim dtsCreancesNonSoldees As New DataSet
        Dim strSql As String

        strSql = "  SELECT (TSC_Periode.Periode_Id || '_' || ELRETRA_Creance.Creance_Id) AS Periode_Creance, ELRETRA_Creance.Hote_Id, Periode_Debut "
        strSql &= ControlChars.Tab & "FROM CreanceSolde "
        strSql &= ControlChars.Tab & "INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = CreanceSolde.Creance_Id "
        strSql &= "   INNER JOIN TSC_Periode ON ELRETRA_Creance.Periode_Id = TSC_Periode.Periode_Id "
        strSql &= " WHERE SoldeCreance < 0 "
        If listeHote.Length > 0 Then strSql &= " AND ELRETRA_Creance.Hote_Id IN (" & listeHote & ") " Else strSql &= " AND False "
        strSql &= " ORDER BY Periode_Debut " & IIf(bLaPlusRecente, "DESC", "ASC")

        If BDD.ExecuteSelect(strSql, "CreancesNonSoldees", dtsCreancesNonSoldees, False) = False Then
            MessageBox.Show(BDD.ErrorMessage, Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Else
            Return dtsCreancesNonSoldees.Tables("CreancesNonSoldees")
        End If

    End Function

    ''' <summary>
    ''' Loads the cheques for validation, joined to their host, with a false Select column for
    ''' ticking rows and a null Periode_Creance to fill later. The same establishment filter as
    ''' SelectListeCompte applies.
    ''' </summary>
    Private Sub SelectListeHote()

        Dim DataSet As New DataSet
        Dim strSQL As String

        Cursor.Current = Curseur(Curseurs.Sablier)

        strSql = "SELECT Encaiss_Id, Encaiss.Hote_Id, TSF_Hote.Hote_Elecom, TSF_Hote.Hote_Mode, TSF_Hote.Etab_Id, False::Boolean As Select, Encaiss_Date_Heure, "
        ' Encaiss_Borne shows the kiosk label when exactly one TransacSecu kiosk has that number,
        ' and otherwise shows the raw number as text. Num_Borne keeps the raw number.
        strSql &= " (SELECT "
        strSql &= "   CASE  "
        strSql &= "       WHEN COUNT(Borne_Num) = 1 THEN GROUP_CONCAT(Borne_Lib)"
        strSql &= "       ELSE Encaiss.Encaiss_Borne::VarChar(2) "
        strSql &= "   END"
        strSql &= "       FROM TSF_Borne"
        strSql &= "   WHERE Borne_Num = Encaiss.Encaiss_Borne AND TSF_Borne.Appli_Id = " & AppliId.TransacSecu & ") As  Encaiss_Borne,"
        strSql &= " Hote_Elenom || ' ' ||  Hote_Elepre As NomPrenom, Hote_Carte, "
        strSql &= " Null::text AS Periode_Creance, Compte_Id, "
        ' The amount is divided by 100 for display, so a stored 1250 shows as 12.5.
        strSql &= " FLOAT4(Encaiss_Mnt) / 100 AS Encaiss_Mnt, Encaiss_Borne AS Num_Borne, "
        strSql &= ControlChars.Tab & "Encaiss_Etab_Payeur, Encaiss_Lieu_Compens, "
        strSql &= ControlChars.Tab & "Encaiss_Tireur, Encaiss_Num_Chq, Encaiss_Lib "
        strSql &= " FROM KSK_Encaiss As Encaiss"
        strSql &= ControlChars.Tab & "INNER JOIN TSF_Hote ON Encaiss.Hote_Id = TSF_Hote.Hote_Id"
        If _KioskAppli = KskAppli.ELRETRA Then
            ' ELRETRA cheques are those with Compte_Id -1; otherwise only cheques with a positive
            ' account id are listed, so 0 and other negative values show in neither mode.
            strSql &= " WHERE Compte_Id = -1 "
        Else
            strSql &= " WHERE Compte_Id > 0 "
        End If
        If cboEtab.Value <> 0 Then
            strSql &= " AND Etab_Id = " & cboEtab.Value
        Else
            strSql &= ControlChars.Tab & "AND Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        strSql &= " ORDER BY Encaiss_Date_Heure "

        If BDD.ExecuteSelect(strSql, "Encaiss", DataSet) = False Then
            MessageBox.Show(BDD.ErrorMessage, Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The data source and the ModifGridHote layout changes are applied inside BeginUpdate
            ' and EndUpdate, so the grid redraws once. The count box then shows how many cheques
            ' were loaded.
            grdHote.BeginUpdate()
            grdHote.DataSource = DataSet

            ModifGridHote()

            grdHote.EndUpdate()

            txtChequesAValiderRefresh.Text = DataSet.Tables(0).Rows.Count
            txtChequesAValiderRefresh.Refresh()
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)

    End Sub

#End Region

    ''' <summary>
    ''' Switches both ModeSaisie and the configuration controls, so ChargeTabKiosk leaves each
    ''' loaded tab in consult mode.
    ''' </summary>
    Private Sub ModeControlKiosk(ByVal Saisie As Boolean)
        ModeSaisie = Saisie
        ModeControlConfiguration(Saisie)
    End Sub

End Class
