' Turns pending kiosk receipts listed in the host grid into accounting entries. ModifGridHote lays
' out the grid. In ELRETRA mode it also gives every row its own debt list, preset to "0_0".
' IsSaisieValideEncaiss checks the ticked rows, and ValideEncaiss books each ticked row through
' InsertEncaiss inside one database transaction, then reloads the list. InsertEncaiss writes a
' debit journal line and its cheque details, then credits either the chosen account or, in ELRETRA
' mode, one debt or several debts through RepartitionAutoCreance and CrediterCreance, all under
' one piece number. _KioskAppli decides both which columns show and which crediting path runs.
Imports VELRELIA.Global

Partial Public Class frmKiosk
	Inherits VELRELIA.Forms.FormTS

#Region "Grille Hote"

	''' <summary>
	''' Configures the first band of the host grid: captions, hidden columns, editors, limits,
	''' widths and selection. In ELRETRA mode it also fills each row's own debt list, slowly enough
	''' that it drives the main window's progress bar.
	''' </summary>
	Private Sub ModifGridHote()

		Dim uBdHote As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.grdHote.Bands(0)
		Dim eColHote As Infragistics.Win.UltraWinGrid.UltraGridColumn
		For Each eColHote In uBdHote.Columns
			' Each caption is read from the resource string keyed by the form's Name, a dot and
			' the column key. The Select caption is blanked afterwards, overriding whatever the
			' loop set for it.
			eColHote.Header.Caption = rmLibelle.GetString(Name & "." & eColHote.Key)
		Next
		uBdHote.Columns("Select").Header.Caption = String.Empty

		uBdHote.Columns("Encaiss_Id").Hidden = True
		uBdHote.Columns("Hote_Id").Hidden = True
		uBdHote.Columns("Hote_Elecom").Hidden = True
		uBdHote.Columns("Hote_Mode").Hidden = True
		uBdHote.Columns("Etab_Id").Hidden = True
		' ELRETRA mode shows the debt column instead of the account column.
		uBdHote.Columns("Compte_Id").Hidden = (_KioskAppli = KskAppli.ELRETRA)
		uBdHote.Columns("Periode_Creance").Hidden = (_KioskAppli <> KskAppli.ELRETRA)
		uBdHote.Columns("Num_Borne").Hidden = True

		'Combos
		uBdHote.Columns("Encaiss_Lieu_Compens").ValueList = ListLieuCompens
		' The payer bank and clearing place use DropDown, so text not in their lists can be typed.
		' The debt period and account use DropDownList, which restricts entry to list items.
		uBdHote.Columns("Encaiss_Lieu_Compens").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDown
		uBdHote.Columns("Encaiss_Lieu_Compens").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
		uBdHote.Columns("Encaiss_Etab_Payeur").ValueList = ListEtabPayeur
		uBdHote.Columns("Encaiss_Etab_Payeur").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDown
		uBdHote.Columns("Encaiss_Etab_Payeur").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

		' Periode_Creance gets no column-wide list here, because each row receives its own list in
		' the ELRETRA loop below.
		uBdHote.Columns("Periode_Creance").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
		uBdHote.Columns("Periode_Creance").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

		uBdHote.Columns("Compte_Id").ValueList = ListCompte
		uBdHote.Columns("Compte_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
		uBdHote.Columns("Compte_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

		uBdHote.Columns("Encaiss_Date_Heure").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DateTime

		uBdHote.Columns("Encaiss_Mnt").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
		uBdHote.Columns("Hote_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
		uBdHote.Columns("Encaiss_Borne").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

		' The mask accepts up to four integer digits and two decimals.
		uBdHote.Columns("Encaiss_Mnt").MaskInput = "nnnn.nn"
		uBdHote.Columns("Encaiss_Num_Chq").MaxLength = 50
		uBdHote.Columns("Encaiss_Lib").MaxLength = 50
		uBdHote.Columns("Encaiss_Lieu_Compens").MaxLength = 50
		uBdHote.Columns("Encaiss_Tireur").MaxLength = 50
		uBdHote.Columns("Encaiss_Etab_Payeur").MaxLength = 50

		' These values come from the kiosk record and are shown read-only.
		uBdHote.Columns("NomPrenom").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
		uBdHote.Columns("Encaiss_Date_Heure").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
		uBdHote.Columns("Hote_Carte").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
		uBdHote.Columns("Encaiss_Borne").CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled

		If _KioskAppli = KskAppli.ELRETRA Then
			Variables.fMain.ProgressBar.Visible = True
			Dim pctProgress As Decimal = 0
			' Each step adds 100 divided by the row count, so 4 rows advance by 25 each and end at
			' 100. The body only runs when rows exist, so the division never uses zero.
			For Each uRowHote As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.grdHote.Rows
				Dim ListCreance As Infragistics.Win.ValueList = SelectListeCreance(CInt(uRowHote.Cells("Hote_Id").Value))
				uRowHote.Cells("Periode_Creance").ValueList = ListCreance
				' "0_0" is the preset choice. InsertEncaiss splits it on the underscore, and a
				' second part of 0 sends the amount to automatic distribution.
				uRowHote.Cells("Periode_Creance").Value = "0_0"
				pctProgress += 100 / Me.grdHote.Rows.Count
				Variables.fMain.ProgressBar.Position = pctProgress
				Variables.fMain.ProgressBar.LabelMessage = pctProgress.ToString("0.0")
			Next
			Variables.fMain.ProgressBar.Visible = False
			' Pushes the per-row values just set into the bound data.
			Me.grdHote.UpdateData()
		End If

		uBdHote.Columns("Select").Width = 30
		uBdHote.Columns("Encaiss_Date_Heure").Width = 105
		uBdHote.Columns("Encaiss_Borne").Width = 35
		uBdHote.Columns("NomPrenom").Width = 130
		uBdHote.Columns("Hote_Carte").Width = 50
		uBdHote.Columns("Periode_Creance").Width = 120
		uBdHote.Columns("Compte_Id").Width = 120
		uBdHote.Columns("Encaiss_Mnt").Width = 65
		uBdHote.Columns("Encaiss_Etab_Payeur").Width = 130
		uBdHote.Columns("Encaiss_Lieu_Compens").Width = 130
		uBdHote.Columns("Encaiss_Tireur").Width = 130
		uBdHote.Columns("Encaiss_Num_Chq").Width = 130
		uBdHote.Columns("Encaiss_Lib").Width = 130

		Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
		uBdHote.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
		' Row selectors with extended selection let several rows be selected at once.
		Me.grdHote.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
		Me.grdHote.Pyjama()

	End Sub

#End Region

	''' <summary>
	''' Returns True only when at least one row is ticked and every ticked row passes each check. On
	''' the first failing cell, CellFocus receives that cell and a message, and checking stops
	''' there.
	''' </summary>
	Private Function IsSaisieValideEncaiss() As Boolean

		Dim RowColl As Infragistics.Win.UltraWinGrid.GridRowsCollection = Me.grdHote.Rows
		Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
		Dim RowNumTmp As Integer

		For Each Row In RowColl
			If CBool(Row.Cells("Select").Value) Then
				If Row.Cells("Encaiss_Mnt").Text.Trim = String.Empty Then
					Me.grdHote.CellFocus(Row.Cells("Encaiss_Mnt"), "Vous devez saisir une valeur ici")
					Return False
				End If
				If Row.Cells("Encaiss_Mnt").Value <= 0 Then
					Me.grdHote.CellFocus(Row.Cells("Encaiss_Mnt"), "Vous devez saisir un montant positif")
					Return False
				End If
				If _KioskAppli = KskAppli.ELRETRA Then
					' Fewer list entries than the threshold means the host has no debt to credit.
					' The threshold is 1 when the option is CreanceUnique and 2 otherwise.
					If Row.Cells("Periode_Creance").ValueList.ItemCount < (1 + IIf(Me.optELRETRAChoixCreance.Value = "CreanceUnique", 0, 1)) Then
						Me.grdHote.CellFocus(Row.Cells("Periode_Creance"), "Cet hôte n'a aucune créance. Il ne peut pas faire l'objet d'encaissement Droits Constatés")
						Return False
					End If
					If Row.Cells("Periode_Creance").Value = Nothing Then
						Me.grdHote.CellFocus(Row.Cells("Periode_Creance"), "Vous devez sélectionner une créance")
						Return False
					End If
				End If
				RowNumTmp += 1
			End If
		Next

		' RowNumTmp counts ticked rows, so with none ticked the result is False without any
		' message.
		Return (RowNumTmp > 0)

	End Function

#Region "Enregistrer Creditation"

	''' <summary>
	''' Books all ticked rows as one unit. Every InsertEncaiss call runs in a single transaction, so
	''' a failure on any row rolls back the rows already written, including their kiosk-row deletes.
	''' Each early exit resets the cursor to the default before leaving.
	''' </summary>
	Private Sub ValideEncaiss()

		System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Wait)

		If Not BDD.Open Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Default)
			Exit Sub
		End If
		If Not BDD.BeginTransaction Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Default)
			Exit Sub
		End If
		For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.grdHote.Rows
			' AndAlso keeps InsertEncaiss from running for unticked rows.
			If CBool(Row.Cells("Select").Value) AndAlso Not InsertEncaiss(Row) Then
				If BDD.RollbackTransaction Then
					If Not BDD.Close Then
						MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					End If
				Else
					MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				End If
				System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Default)
				Exit Sub
			End If
		Next
		If Not BDD.CommitTransaction Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Default)
			Exit Sub
		End If
		If Not BDD.Close Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Default)
			Exit Sub
		End If

		' The host list is reloaded only after both the commit and the close succeed.
		Me.SelectListeHote()

		System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Default)

	End Sub

#End Region

#Region "Insert Encaiss"

	''' <summary>
	''' Books one grid row and returns False at the first failed step, leaving the rollback to
	''' ValideEncaiss. Database errors show a message box, while the id and journal-id checks fail
	''' silently.
	''' </summary>
	Private Function InsertEncaiss(ByVal rowInfoEncaiss As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean

		Dim DS_ListIdTmp As New DataSet
		Dim DS_PieceTmp As New DataSet
		Dim Encaiss_Id As Integer
		Dim Hote_Id As Integer
		Dim Hote_Mode As Integer
		Dim Journal_Piece As Integer
		Dim Journal_Id As Integer
		Dim mntEncaiss As Integer
		' An empty label falls back to a default text, which names ELRETRA when in that mode.
		Dim sDetailVente As String = CStr(IIf(rowInfoEncaiss.Cells("Encaiss_Lib").Text.Equals(String.Empty), _
		                                           "Encaissement " & IIf(_KioskAppli = KskAppli.ELRETRA, "ELRETRA", "") & " Kiosk", _
		                                           rowInfoEncaiss.Cells("Encaiss_Lib").Text))
		Dim DateAction As Date = Now
		Dim DateEnrgt As Date = CDate(rowInfoEncaiss.Cells("Encaiss_Date_Heure").Text)

		' One piece number from NextValeur('Journal_Piece') is shared by the debit line written
		' here and by every credit line later written for this receipt.
		If Not BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", DS_PieceTmp) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If
		Journal_Piece = CInt(DS_PieceTmp.Tables(0).Rows(0)(0))

		' This id is used for the debit line, and InsertJournalEncaiss attaches the cheque details
		' to it.
		If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", DS_ListIdTmp) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If
		Journal_Id = CInt(DS_ListIdTmp.Tables(0).Rows(0)(0))

		Hote_Id = CInt(rowInfoEncaiss.Cells("Hote_Id").Value)
		Hote_Mode = CInt(rowInfoEncaiss.Cells("Hote_Mode").Value)
		' The amount is kept in the integer form produced by AmountToInteger. That same value
		' fills the debit and is handed to the crediting paths.
		mntEncaiss = Conversion.Convert.AmountToInteger(rowInfoEncaiss.Cells("Encaiss_Mnt").Text)

		Dim sInsert As String
		' The receipt is first written as a debit line. The amount goes in Journal_Mnt_Debit, the
		' grid's date-time becomes the entry date, the current time becomes the action date, and
		' TypeIdentifiant.Encaissement fills Compte_Id.
		sInsert = "INSERT INTO TSC_Journal "
		sInsert &= "	(Journal_Id, Hote_Id, Jet_Id, Caution_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
		sInsert &= "VALUES ("
		sInsert &= Journal_Id & ", "
		sInsert &= Hote_Id & ", "
		sInsert &= "Null, "
		sInsert &= "Null, "
		sInsert &= Conversion.Convert.ToTxtBDD(Variables.User_Nom) & ", "
		sInsert &= Journal_Piece & ", "
		sInsert &= "Null, "
		sInsert &= "'', "
		sInsert &= "Null, "
		sInsert &= "Null, "
		sInsert &= "Null, "
		sInsert &= "Null, "
		sInsert &= "Null, "
		sInsert &= "Null, "
		sInsert &= CStr(Acte.Encaissement) & ", "
		sInsert &= Conversion.Convert.ToTxtBDD(sDetailVente) & ", "
		sInsert &= mntEncaiss & ", "
		sInsert &= Conversion.Convert.ToDateBDD(CStr(DateEnrgt)) & ", "
		sInsert &= Conversion.Convert.ToDateBDD(CStr(DateAction)) & ", "
		sInsert &= TypeIdentifiant.Encaissement & " "
		sInsert &= ")"
		If Not BDD.ExecuteInsert(sInsert) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If

		' Links the row's payer bank, clearing place, cheque number, drawer and kiosk terminal
		' number to the debit line, under the cheque mode.
		If Not Journal.InsertJournalEncaiss(Journal_Id, rowInfoEncaiss.Cells("Encaiss_Etab_Payeur").Text, rowInfoEncaiss.Cells("Encaiss_Lieu_Compens").Text, rowInfoEncaiss.Cells("Encaiss_Num_Chq").Text, rowInfoEncaiss.Cells("Encaiss_Tireur").Text, -1, Modes.CHEQUE, False, "", CInt(rowInfoEncaiss.Cells("Num_Borne").Value)) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If

		If Me._KioskAppli = KskAppli.ELRETRA Then
			' Periode_Creance holds two parts joined by an underscore, and only the second is
			' read. "0_0" gives 0 and routes to automatic distribution, while any other value is
			' taken as the debt id to credit.
			Dim LigneCreance() As String = rowInfoEncaiss.Cells("Periode_Creance").Value.ToString.Split(CChar("_"))
			If CDbl(LigneCreance(1)) = 0 Then
				If Not RepartitionAutoCreance(Journal_Piece, Hote_Id, Hote_Mode, mntEncaiss, DateAction, sDetailVente) Then
					Return False
				End If
			Else
				Dim Creance_Id As Integer = CInt(LigneCreance(1))
				If Not CrediterCreance(Journal_Piece, Creance_Id, Hote_Id, Hote_Mode, mntEncaiss, DateAction, sDetailVente) Then
					Return False
				End If
			End If

		Else
			Dim Compte_Id As Integer = CInt(rowInfoEncaiss.Cells("Compte_Id").Value)
			' Outside ELRETRA the whole amount goes to the account picked in the row. An id below 1
			' means the credit line was not written.
			Journal_Id = Journal.InsertCreditJournal(Hote_Id, Journal_Piece, Conversion.Convert.AmountToInteger(rowInfoEncaiss.Cells("Encaiss_Mnt").Text), Hote_Mode, Acte.Encaissement, sDetailVente, DateAction, Compte_Id)

			If Journal_Id < 1 Then
				Return False
			End If
		End If

		' A non-integer Encaiss_Id fails the row without a message, which still rolls back the
		' whole batch in ValideEncaiss.
		If Not Integer.TryParse(rowInfoEncaiss.Cells("Encaiss_Id").Text, Encaiss_Id) Then
			Return False
		End If
		' Removes the pending kiosk receipt once its journal lines exist, inside the same
		' transaction, so a later failure restores it.
		sInsert = "DELETE FROM KSK_Encaiss"
		sInsert &= " WHERE Encaiss_Id = " & Encaiss_Id
		If Not BDD.ExecuteDelete(sInsert) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If

		' Logs an event on the host's record, using the amount text as typed.
		Evenement.SetEvenFiche(CLng(rowInfoEncaiss.Cells("Hote_Id").Text), Acte.Encaissement, "Encaissement de " & rowInfoEncaiss.Cells("Encaiss_Mnt").Text & " (Kiosk)")

		Return True

	End Function

#End Region

	' sDetailVente : Détail de la vente
	Private Function RepartitionAutoCreance(ByVal Journal_Piece As Integer, ByVal Hote_Id As Integer, ByVal Hote_Mode As Integer, ByVal mntEncaissCreance As Integer, ByVal DateAction As Date, ByVal sDetailVente As String) As Boolean

		' Splits the amount over the host's debts in period order and books each share through
		' CrediterCreance.
		Dim DS_CreanceArray As New DataSet
		Dim Row_Creance As DataRow
		Dim ArrayCreanceDest As ArrayList

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Wait)

		' Only "ASC" or "DESC" from the combo is placed after ORDER BY. Any other value leaves no
		' direction, which SQL treats as ascending.
		Dim sOrdre As String = CStr(Me.cboELRETRARepartAuto.Value)
		If sOrdre <> "ASC" AndAlso sOrdre <> "DESC" Then sOrdre = String.Empty

		Dim sSelect As String
		sSelect = "  SELECT ELRETRA_Creance.Creance_Id, SoldeCreance "
		sSelect &= "	FROM ELRETRA_Creance "
		sSelect &= "   INNER JOIN TSC_Periode ON ELRETRA_Creance.Periode_Id = TSC_Periode.Periode_Id "
		sSelect &= "   INNER JOIN CreanceSolde ON ELRETRA_Creance.Creance_Id = CreanceSolde.Creance_Id "
		sSelect &= " WHERE ELRETRA_Creance.Hote_Id = " & Hote_Id
		sSelect &= " ORDER BY Periode_Debut " & sOrdre
		If Not BDD.ExecuteSelect(sSelect, "Creance", DS_CreanceArray) Then
			MessageBox.Show(BDD.ErrorMessage, Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If
		' An empty result is an error, because the leftover step below needs at least one debt
		' row.
		If DS_CreanceArray.Tables("Creance").Rows.Count = 0 Then
			MessageBox.Show("Erreur lors de la recherche de créances éligibles à la répartition automatique", Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If

		ArrayCreanceDest = New ArrayList
		Dim mntRepartir As Integer
		' Crédit des créances de solde débiteur
		For Each Row_Creance In DS_CreanceArray.Tables("Creance").Rows
			' Only debts with a negative balance take money, each at most the amount that clears
			' it. Example, ASC order, 100 to spread over balances -30, -50 and +10: 30 goes to the
			' first debt, 50 to the second, the third is skipped, and 20 is left.
			If Row_Creance("SoldeCreance") < 0 Then
				' Calcul du montant maxi à rembourser
				mntRepartir = Math.Min(mntEncaissCreance, -Row_Creance("SoldeCreance"))
				Dim ItemCreance As New [Global].Item
				ItemCreance.Code = CStr(Row_Creance("Creance_Id"))
				ItemCreance.Libelle = CStr(mntRepartir)
				ArrayCreanceDest.Add(ItemCreance)
				' Reste à rembourser
				mntEncaissCreance -= mntRepartir
			End If
			If mntEncaissCreance <= 0 Then Exit For
		Next
		' The leftover goes to one debt. With ASC that is the last row and with DESC the first
		' row, so either way the latest period. With no direction it is the first row, the
		' earliest period.
		If mntEncaissCreance > 0 Then
			Dim Creance_Id As Integer
			If cboELRETRARepartAuto.Value = "ASC" Then
				Creance_Id = CInt(DS_CreanceArray.Tables("Creance").Rows(DS_CreanceArray.Tables("Creance").Rows.Count - 1)("Creance_Id"))
				' If the target debt already got a share, it is the last item added, so the
				' leftover is merged into it. In the example above, if only the first two debts
				' existed, the 20 would be added to the 50, giving 70. With the +10 debt present,
				' it gets a new item of 20.
				If ArrayCreanceDest.Count > 0 AndAlso CType(ArrayCreanceDest(ArrayCreanceDest.Count - 1), [Global].Item).Code = Creance_Id Then
					CType(ArrayCreanceDest(ArrayCreanceDest.Count - 1), [Global].Item).Libelle = CStr(CInt(CType(ArrayCreanceDest(ArrayCreanceDest.Count - 1), [Global].Item).Libelle) + mntEncaissCreance)
				Else
					Dim ItemCreance1 As New [Global].Item
					ItemCreance1.Code = CStr(Creance_Id)
					ItemCreance1.Libelle = CStr(mntEncaissCreance)
					ArrayCreanceDest.Add(ItemCreance1)
				End If
			Else
				Creance_Id = CInt(DS_CreanceArray.Tables("Creance").Rows(0)("Creance_Id"))
				' With the first row as target, an earlier share for it can only be the first item
				' added.
				If ArrayCreanceDest.Count > 0 AndAlso CType(ArrayCreanceDest(0), [Global].Item).Code = Creance_Id Then
					CType(ArrayCreanceDest(0), [Global].Item).Libelle = CStr(CInt(CType(ArrayCreanceDest(0), [Global].Item).Libelle) + mntEncaissCreance)
				Else
					Dim ItemCreance2 As New [Global].Item
					ItemCreance2.Code = CStr(Creance_Id)
					ItemCreance2.Libelle = CStr(mntEncaissCreance)
					ArrayCreanceDest.Add(ItemCreance2)
				End If
			End If
		End If

		' Each share is credited under the same piece number. One failure returns False, which
		' makes the caller's transaction roll back.
		For Each ItemCreance3 As [Global].Item In ArrayCreanceDest
			If Not CrediterCreance(Journal_Piece, CInt(ItemCreance3.Code), Hote_Id, Hote_Mode, CInt(ItemCreance3.Libelle), DateAction, sDetailVente) Then
				Return False
			End If
		Next

		Return True

	End Function

	''' <summary>
	''' Credits one debt in up to two journal lines, links each line to the debt, then rebalances
	''' the debt.
	''' </summary>
	Private Function CrediterCreance(ByVal Journal_Piece As Integer, ByVal Creance_Id As Integer, ByVal Hote_Id As Integer, ByVal Hote_Mode As Integer, ByVal mntEncaissCreance As Integer, ByVal DateAction As Date, ByVal sDetailVente As String) As Boolean

		Dim Journal_Id As Integer
		Dim Base_Id As Integer = 0
		Dim Montant_Id As Integer = 0
		Dim Base_Mnt As Integer = 0
		Dim Diff_Mnt As Integer
		Dim Montant_Mnt As Integer
		Dim Diff_Id As Integer = 0

		' Base_Id, Base_Mnt, Montant_Id and Diff_Id are read after this call as left by it. If
		' they stay at zero, Montant_Mnt is 0 and the whole amount goes to the difference line.
		If Not [Global].ELRETRA.PreparerRepartitionEncaissELRETRA(Creance_Id, Hote_Id, Base_Id, Base_Mnt, Montant_Id, Diff_Id) Then
			Return False
		End If
		' The first line covers at most the negated Base_Mnt. For example, 70 against a Base_Mnt
		' of -50 gives 50 credited to Base_Id and a Diff_Mnt of 20 credited to Montant_Id.
		Montant_Mnt = Math.Min(mntEncaissCreance, -Base_Mnt)
		Diff_Mnt = mntEncaissCreance - Montant_Mnt

		If Montant_Mnt > 0 Then
			Journal_Id = Journal.InsertCreditJournal(Hote_Id, Journal_Piece, Montant_Mnt, Hote_Mode, Acte.Encaissement, sDetailVente, DateAction, Base_Id)
			If Journal_Id < 1 Then
				Return False
			End If
			If [Global].ELRETRA.InsertJournalCreance(Journal_Id, Creance_Id) < 1 Then
				Return False
			End If
		End If
		If Diff_Mnt > 0 Then
			Journal_Id = Journal.InsertCreditJournal(Hote_Id, Journal_Piece, Diff_Mnt, Hote_Mode, Acte.Encaissement, sDetailVente, DateAction, Montant_Id)
			If Journal_Id < 1 Then
				Return False
			End If
			' Unlike the first link, the difference line's link to the debt also carries Diff_Id.
			If [Global].ELRETRA.InsertJournalCreance(Journal_Id, Creance_Id, 0, Diff_Id) < 1 Then
				Return False
			End If
		End If

		' Rééquilibrer le solde de la créance
		If Not [Global].ELRETRA.ReequilibrerCreance(Creance_Id) Then
			Return False
		End If

		Return True

	End Function

End Class
