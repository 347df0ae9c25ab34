' Part of the account form: it moves balances from one account to another when an account is
' changed, and it fills the grid of accounts on the visibility tab. The two ModifLiaison functions
' read the balance still held by the old account, per host or per Jet, in the establishment chosen
' in cboEtab. For each non-zero balance they write four correction rows to TSC_Journal. All four
' rows share one piece number and move the amount from the old account to the new one, passing
' through account 0. ChargeTabPageVisibilite puts the tab into navigation mode and calls
' SelectListeVisibilite, which fills grdVisibilite and then calls ModifGridVisibilite to shape the
' columns and hide rows.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook

Partial Public Class frmCompte
	Inherits FormTS

#Region " Code généré par le Concepteur Windows Form "

#End Region

#Region "Code métier"

#Region "Class-members"

#End Region

#Region " Méthodes liées aux comptes "

	''' <summary>
	''' Ajoute les mouvements de correctif sur les comptes hotes de liaison lors de la modification d'un compte.
	''' </summary>
	Private Function ModifLiaisonCompteHote(ByVal Hote_Elecom As TypeHote, ByVal _OldCompte_Id As Integer, ByVal _NewCompte_Id As Integer) As Boolean
		' Cb hosts are skipped here and return True at once. ModifLiaisonCompteCJ only does work
		' for TypeHote.Cb or -1, so a caller that needs both kinds of balance must call both
		' functions.
		If Hote_Elecom = TypeHote.Cb Then
			Return True
		End If

		Dim drHote As DataRow
		Dim sSQL As String
		Dim dsHote As DataSet

		sSQL = "SELECT Hote_Id, Hote_Mode "
		sSQL &= "FROM TSF_Hote "
		' The establishment id is taken from cboEtab.Value and put straight into the SQL text, so
		' a value must be selected before this runs.
		sSQL &= "WHERE Etab_Id = " & cboEtab.Value & " "
		' With TypeHote.Toutes, no Hote_Elecom filter is added, so every host of the establishment
		' is read, Cb hosts included.
		If Hote_Elecom <> TypeHote.Toutes Then
			sSQL &= " AND Hote_Elecom = " & Hote_Elecom & " "
		End If
		dsHote = New DataSet
		' On a query failure the database message is shown and False is returned before any
		' journal row is written.
		If BDD.ExecuteSelect(sSQL, "ListeHote", dsHote, False) = False Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If

		For Each drHote In dsHote.Tables(0).Rows
			Dim _Solde_Avant As Integer
			' The balance of the old account on this host is read through Journal.GetSoldeCompte.
			' The rows below are only written when this balance is not zero.
			_Solde_Avant = Journal.GetSoldeCompte(_OldCompte_Id, drHote.Item("Hote_Id"))
			' A zero balance writes nothing, so a host whose old account is already settled gets
			' no correction rows.
			If _Solde_Avant <> 0 Then
				Dim _Solde_Transfert As Integer
				Dim _OldCompte_Id_Before As Integer
				Dim _NewCompte_Id_After As Integer
				_Solde_Transfert = _Solde_Avant
				_OldCompte_Id_Before = _OldCompte_Id
				_NewCompte_Id_After = _NewCompte_Id
				' The amount written is always positive, and the sign picks the direction. For a
				' balance of 120, the old account is debited 120 and the new account is credited
				' 120. For a balance of -50, the amount becomes 50, the new account is debited 50
				' and the old account is credited 50.
				If _Solde_Avant < 0 Then
					_Solde_Transfert = -_Solde_Avant
					_OldCompte_Id_Before = _NewCompte_Id
					_NewCompte_Id_After = _OldCompte_Id
				End If

				'---Récupère un nouveau numéro de transfert 
				Dim dsPiece As New DataSet
				' One piece number is drawn for each host and shared by all four rows below, which
				' links them as a single transfer.
				If BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", dsPiece, False) = False Then
					MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Return False
				End If
				' The first column of the first result row holds the next piece value, converted
				' to Integer.
				Dim _Journal_Piece As Integer = dsPiece.Tables(0).Rows(0).Item(0)

				'---Création du mouvement
				Dim _Now As Date = New Date
				' _Now is captured once, so all four rows share the same
				' Journal_Date_Heure_Action. Journal_Date_Heure calls Now again on each insert, so
				' it can differ slightly from row to row.
				_Now = Now
				' First of four rows: a debit of the transfer amount on the source account, which
				' is the old account, or the new one when the balance was negative.
				sSQL = "INSERT INTO TSC_Journal "
				sSQL &= "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
				sSQL &= "VALUES ("
				sSQL &= "NextId('TSC_Journal'), "
				sSQL &= drHote.Item("Hote_Id") & ", "																			' Hote_Id, 
				sSQL &= Convert.ToTxtBDD(User_Nom) & ", "																		' Journal_User, 
				sSQL &= _Journal_Piece & ", "																						' Journal_Pièce, 
				sSQL &= "Null, "																										' Journal_Num_Tarif, 
				sSQL &= "'', "																											' Journal_Lib_Tarif, 
				sSQL &= "Null, "																										' Journal_Usage, 
				sSQL &= "Null, "																										' Journal_Mnt_Credit, 
				sSQL &= "Null, "																										' Journal_Taux_Tva, 
				sSQL &= "Null, "																										' Journal_Solde_Avant, 
				sSQL &= drHote.Item("Hote_Mode") & ", "															' Journal_Mode, 
				sSQL &= "Null, "																										' Journal_Anomalie, 
				sSQL &= "" & TypeActionJournal.Correctif & ", "											' Journal_Acte, 
				sSQL &= "'', "																											' Journal_Detail, 
				sSQL &= "" & _Solde_Transfert & ", "																' Journal_Mnt_Debit, 
				sSQL &= Convert.ToDateBDD(Now.ToString) & ", "											' Journal_Date_Heure, 
				sSQL &= Convert.ToDateBDD(_Now.ToString) & ", "											' Journal_Date_Heure_Action, 
				sSQL &= "" & _OldCompte_Id_Before & " "															' Compte_Id, 
				sSQL &= ")"
				' Each insert stops the method at the first failure and returns False. Rows
				' already inserted for this host, or for earlier hosts, are not removed by this
				' method.
				If BDD.ExecuteInsert(sSQL, False) = False Then
					MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Return False
				End If

				' Second row: a credit of the same amount on account 0, with Compte_Id written as
				' the literal 0.
				sSQL = "INSERT INTO TSC_Journal "
				sSQL &= "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
				sSQL &= "VALUES ("
				sSQL &= "NextId('TSC_Journal'), "
				sSQL &= drHote.Item("Hote_Id") & ", "																			' Hote_Id, 
				sSQL &= Convert.ToTxtBDD(User_Nom) & ", "																		' Journal_User, 
				sSQL &= _Journal_Piece & ", "																						' Journal_Pièce, 
				sSQL &= "Null, "																										' Journal_Num_Tarif, 
				sSQL &= "'', "																											' Journal_Lib_Tarif, 
				sSQL &= "Null, "																										' Journal_Usage, 
				sSQL &= "" & _Solde_Transfert & ", "																' Journal_Mnt_Credit, 
				sSQL &= "Null, "																										' Journal_Taux_Tva, 
				sSQL &= "Null, "																										' Journal_Solde_Avant, 
				sSQL &= drHote.Item("Hote_Mode") & ", "															' Journal_Mode, 
				sSQL &= "Null, "																										' Journal_Anomalie, 
				sSQL &= "" & TypeActionJournal.Correctif & ", "											' Journal_Acte, 
				sSQL &= "'', "																											' Journal_Detail, 
				sSQL &= "Null, "																										' Journal_Mnt_Debit, 
				sSQL &= Convert.ToDateBDD(Now.ToString) & ", "											' Journal_Date_Heure, 
				sSQL &= Convert.ToDateBDD(_Now.ToString) & ", "											' Journal_Date_Heure_Action, 
				sSQL &= "0 "																												' Compte_Id, 
				sSQL &= ")"
				If BDD.ExecuteInsert(sSQL, False) = False Then
					MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Return False
				End If

				' Third row: a debit of the same amount on account 0. It cancels the second row,
				' so account 0 ends with a net change of zero.
				sSQL = "INSERT INTO TSC_Journal "
				sSQL &= "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
				sSQL &= "VALUES ("
				sSQL &= "NextId('TSC_Journal'), "
				sSQL &= drHote.Item("Hote_Id") & ", "																			' Hote_Id, 
				sSQL &= Convert.ToTxtBDD(User_Nom) & ", "																		' Journal_User, 
				sSQL &= _Journal_Piece & ", "																						' Journal_Pièce, 
				sSQL &= "Null, "																										' Journal_Num_Tarif, 
				sSQL &= "'', "																											' Journal_Lib_Tarif, 
				sSQL &= "Null, "																										' Journal_Usage, 
				sSQL &= "Null, "																										' Journal_Mnt_Credit, 
				sSQL &= "Null, "																										' Journal_Taux_Tva, 
				sSQL &= "Null, "																										' Journal_Solde_Avant, 
				sSQL &= drHote.Item("Hote_Mode") & ", "															' Journal_Mode, 
				sSQL &= "Null, "																										' Journal_Anomalie, 
				sSQL &= "" & TypeActionJournal.Correctif & ", "											' Journal_Acte, 
				sSQL &= "'', "																											' Journal_Detail, 
				sSQL &= "" & _Solde_Transfert & ", "																' Journal_Mnt_Debit, 
				sSQL &= Convert.ToDateBDD(Now.ToString) & ", "											' Journal_Date_Heure, 
				sSQL &= Convert.ToDateBDD(_Now.ToString) & ", "											' Journal_Date_Heure_Action, 
				sSQL &= "0 "																												' Compte_Id, 
				sSQL &= ")"
				If BDD.ExecuteInsert(sSQL, False) = False Then
					MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Return False
				End If

				' Fourth row: a credit on the target account. Across the four rows, the old
				' balance leaves one account and arrives in the other.
				sSQL = "INSERT INTO TSC_Journal "
				sSQL &= "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
				sSQL &= "VALUES ("
				sSQL &= "NextId('TSC_Journal'), "
				sSQL &= drHote.Item("Hote_Id") & ", "																			' Hote_Id, 
				sSQL &= Convert.ToTxtBDD(User_Nom) & ", "																		' Journal_User, 
				sSQL &= _Journal_Piece & ", "																						' Journal_Pièce, 
				sSQL &= "Null, "																										' Journal_Num_Tarif, 
				sSQL &= "'', "																											' Journal_Lib_Tarif, 
				sSQL &= "Null, "																										' Journal_Usage, 
				sSQL &= "" & _Solde_Transfert & ", "																' Journal_Mnt_Credit, 
				sSQL &= "Null, "																										' Journal_Taux_Tva, 
				sSQL &= "Null, "																										' Journal_Solde_Avant, 
				sSQL &= drHote.Item("Hote_Mode") & ", "															' Journal_Mode, 
				sSQL &= "Null, "																										' Journal_Anomalie, 
				sSQL &= "" & TypeActionJournal.Correctif & ", "											' Journal_Acte, 
				sSQL &= "'', "																											' Journal_Detail, 
				sSQL &= "Null, "																										' Journal_Mnt_Debit, 
				sSQL &= Convert.ToDateBDD(Now.ToString) & ", "											' Journal_Date_Heure, 
				sSQL &= Convert.ToDateBDD(_Now.ToString) & ", "											' Journal_Date_Heure_Action, 
				sSQL &= "" & _NewCompte_Id_After & " "															' Compte_Id, 
				sSQL &= ")"
				If BDD.ExecuteInsert(sSQL, False) = False Then
					MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Return False
				End If

			End If
		Next

		' True is returned when every host was handled, and also when the host list was empty or
		' every balance was zero.
		Return True
	End Function

	''' <summary>
	''' Ajoute les mouvements de correctif sur les comptes CJ lors de la modification d'un compte.
	''' </summary>
	Private Function ModifLiaisonCompteCJ(ByVal Hote_Elecom As TypeHote, ByVal _OldCompte_Id As Integer, ByVal _NewCompte_Id As Integer) As Boolean
		' Only Cb or -1 goes on; every other host type returns True without doing anything. This
		' is the reverse of the Cb check in ModifLiaisonCompteHote.
		If Hote_Elecom <> -1 AndAlso Hote_Elecom <> TypeHote.Cb Then
			Return True
		End If

		Dim drSoldeCJ As DataRow
		Dim dsSoldeCJ As DataSet
		Dim sSQL As String = ""

		' The balance is summed per Jet as credit minus debit, and COALESCE counts a missing
		' amount as 0. Only Jets whose distributor belongs to the selected establishment, and
		' which have rows for the old account, appear in the result.
		sSQL = " SELECT TSC_Journal.Jet_Id, SUM(COALESCE(Journal_Mnt_Credit,0) - COALESCE(Journal_Mnt_Debit,0)) AS Solde "
		sSQL &= " FROM TSC_Journal "
		sSQL &= "   INNER JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
		sSQL &= "   INNER JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
		sSQL &= " WHERE TSF_JetDistrib.Etab_Id = " & cboEtab.Value & " "
		' Every journal row of the old account is summed, whatever its action type, so earlier
		' correction rows are part of the balance.
		sSQL &= "   AND TSC_Journal.Compte_Id = " & _OldCompte_Id
		sSQL &= " GROUP BY TSC_Journal.Jet_Id "

		dsSoldeCJ = New DataSet()
		If BDD.ExecuteSelect(sSQL, "SoldeCJ", dsSoldeCJ, False) = False Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return False
		End If

		' The result table is reached by the name "SoldeCJ" given to ExecuteSelect, not by its
		' index.
		For Each drSoldeCJ In dsSoldeCJ.Tables("SoldeCJ").Rows
			Dim _Solde_Avant As Integer
			' The SUM result is converted to Integer. Zero sums are skipped by the next test.
			_Solde_Avant = drSoldeCJ.Item("Solde")
			If _Solde_Avant <> 0 Then

				Dim _Solde_Transfert As Integer
				Dim _OldCompte_Id_Before As Integer
				Dim _NewCompte_Id_After As Integer
				_Solde_Transfert = _Solde_Avant
				_OldCompte_Id_Before = _OldCompte_Id
				_NewCompte_Id_After = _NewCompte_Id
				' Same rule as for hosts: a balance of -30 gives 30, debited on the new account
				' and credited on the old one.
				If _Solde_Avant < 0 Then
					_Solde_Transfert = -_Solde_Avant
					_OldCompte_Id_Before = _NewCompte_Id
					_NewCompte_Id_After = _OldCompte_Id
				End If

				'---Récupère un nouveau numéro de transfert 
				Dim dsPiece As New DataSet
				' Each Jet with a non-zero balance gets its own piece number, shared by its four
				' rows.
				If BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", dsPiece, False) = False Then
					MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Return False
				End If
				Dim _Journal_Piece As Integer = dsPiece.Tables(0).Rows(0).Item(0)

				'---Crétion du mouvement
				Dim _Now As Date = New Date
				' The same timing rule as for hosts applies: the action time is fixed once and the
				' entry time is read on each insert.
				_Now = Now
				' These rows are keyed by Jet_Id instead of Hote_Id, and Journal_Mode is Null
				' because no host mode applies. The four-row pattern is otherwise the same as in
				' ModifLiaisonCompteHote.
				sSQL = "INSERT INTO TSC_Journal "
				sSQL &= "(Journal_Id, Jet_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
				sSQL &= "VALUES ("
				sSQL &= "NextId('TSC_Journal'), "
				sSQL &= drSoldeCJ.Item("Jet_Id") & ", "																			' Jet_Id, 
				sSQL &= Convert.ToTxtBDD(User_Nom) & ", "																		' Journal_User, 
				sSQL &= _Journal_Piece & ", "																						' Journal_Pièce, 
				sSQL &= "Null, "																										' Journal_Num_Tarif, 
				sSQL &= "'', "																											' Journal_Lib_Tarif, 
				sSQL &= "Null, "																										' Journal_Usage, 
				sSQL &= "Null, "																										' Journal_Mnt_Credit, 
				sSQL &= "Null, "																										' Journal_Taux_Tva, 
				sSQL &= "Null, "																										' Journal_Solde_Avant, 
				sSQL &= "Null, "																										' Journal_Mode, 
				sSQL &= "Null, "																										' Journal_Anomalie, 
				sSQL &= "" & TypeActionJournal.Correctif & ", "											' Journal_Acte, 
				sSQL &= "'', "																											' Journal_Detail, 
				sSQL &= "" & _Solde_Transfert & ", "																' Journal_Mnt_Debit, 
				sSQL &= Convert.ToDateBDD(Now.ToString) & ", "											' Journal_Date_Heure, 
				sSQL &= Convert.ToDateBDD(_Now.ToString) & ", "											' Journal_Date_Heure_Action, 
				sSQL &= "" & _OldCompte_Id_Before & " "															' Compte_Id, 
				sSQL &= ")"
				If BDD.ExecuteInsert(sSQL, False) = False Then
					MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Return False
				End If

				' Second row: a credit on account 0.
				sSQL = "INSERT INTO TSC_Journal "
				sSQL &= "(Journal_Id, Jet_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
				sSQL &= "VALUES ("
				sSQL &= "NextId('TSC_Journal'), "
				sSQL &= drSoldeCJ.Item("Jet_Id") & ", "																			' Jet_Id, 
				sSQL &= Convert.ToTxtBDD(User_Nom) & ", "																		' Journal_User, 
				sSQL &= _Journal_Piece & ", "																						' Journal_Pièce, 
				sSQL &= "Null, "																										' Journal_Num_Tarif, 
				sSQL &= "'', "																											' Journal_Lib_Tarif, 
				sSQL &= "Null, "																										' Journal_Usage, 
				sSQL &= "" & _Solde_Transfert & ", "																' Journal_Mnt_Credit, 
				sSQL &= "Null, "																										' Journal_Taux_Tva, 
				sSQL &= "Null, "																										' Journal_Solde_Avant, 
				sSQL &= "Null, "																										' Journal_Mode, 
				sSQL &= "Null, "																										' Journal_Anomalie, 
				sSQL &= "" & TypeActionJournal.Correctif & ", "											' Journal_Acte, 
				sSQL &= "'', "																											' Journal_Detail, 
				sSQL &= "Null, "																										' Journal_Mnt_Debit, 
				sSQL &= Convert.ToDateBDD(Now.ToString) & ", "											' Journal_Date_Heure, 
				sSQL &= Convert.ToDateBDD(_Now.ToString) & ", "											' Journal_Date_Heure_Action, 
				sSQL &= "0 "																												' Compte_Id, 
				sSQL &= ")"
				If BDD.ExecuteInsert(sSQL, False) = False Then
					MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Return False
				End If

				' Third row: a debit on account 0, which cancels the credit just written.
				sSQL = "INSERT INTO TSC_Journal "
				sSQL &= "(Journal_Id, Jet_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
				sSQL &= "VALUES ("
				sSQL &= "NextId('TSC_Journal'), "
				sSQL &= drSoldeCJ.Item("Jet_Id") & ", "																			' Jet_Id, 
				sSQL &= Convert.ToTxtBDD(User_Nom) & ", "																		' Journal_User, 
				sSQL &= _Journal_Piece & ", "																						' Journal_Pièce, 
				sSQL &= "Null, "																										' Journal_Num_Tarif, 
				sSQL &= "'', "																											' Journal_Lib_Tarif, 
				sSQL &= "Null, "																										' Journal_Usage, 
				sSQL &= "Null, "																										' Journal_Mnt_Credit, 
				sSQL &= "Null, "																										' Journal_Taux_Tva, 
				sSQL &= "Null, "																										' Journal_Solde_Avant, 
				sSQL &= "Null, "																										' Journal_Mode, 
				sSQL &= "Null, "																										' Journal_Anomalie, 
				sSQL &= "" & TypeActionJournal.Correctif & ", "											' Journal_Acte, 
				sSQL &= "'', "																											' Journal_Detail, 
				sSQL &= "" & _Solde_Transfert & ", "																' Journal_Mnt_Debit, 
				sSQL &= Convert.ToDateBDD(Now.ToString) & ", "											' Journal_Date_Heure, 
				sSQL &= Convert.ToDateBDD(_Now.ToString) & ", "											' Journal_Date_Heure_Action, 
				sSQL &= "0 "																												' Compte_Id, 
				sSQL &= ")"
				If BDD.ExecuteInsert(sSQL, False) = False Then
					MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Return False
				End If

				' Fourth row: a credit on the target account, which completes the move of the Jet
				' balance.
				sSQL = "INSERT INTO TSC_Journal "
				sSQL &= "(Journal_Id, Jet_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
				sSQL &= "VALUES ("
				sSQL &= "NextId('TSC_Journal'), "
				sSQL &= drSoldeCJ.Item("Jet_Id") & ", "																			' Jet_Id, 
				sSQL &= Convert.ToTxtBDD(User_Nom) & ", "																		' Journal_User, 
				sSQL &= _Journal_Piece & ", "																						' Journal_Pièce, 
				sSQL &= "Null, "																										' Journal_Num_Tarif, 
				sSQL &= "'', "																											' Journal_Lib_Tarif, 
				sSQL &= "Null, "																										' Journal_Usage, 
				sSQL &= "" & _Solde_Transfert & ", "																' Journal_Mnt_Credit, 
				sSQL &= "Null, "																										' Journal_Taux_Tva, 
				sSQL &= "Null, "																										' Journal_Solde_Avant, 
				sSQL &= "Null, "																										' Journal_Mode, 
				sSQL &= "Null, "																										' Journal_Anomalie, 
				sSQL &= "" & TypeActionJournal.Correctif & ", "											' Journal_Acte, 
				sSQL &= "'', "																											' Journal_Detail, 
				sSQL &= "Null, "																										' Journal_Mnt_Debit, 
				sSQL &= Convert.ToDateBDD(Now.ToString) & ", "											' Journal_Date_Heure, 
				sSQL &= Convert.ToDateBDD(_Now.ToString) & ", "											' Journal_Date_Heure_Action, 
				sSQL &= "" & _NewCompte_Id_After & " "															' Compte_Id, 
				sSQL &= ")"
				If BDD.ExecuteInsert(sSQL, False) = False Then
					MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Return False
				End If

			End If
		Next

		' True is also returned when no Jet in the establishment had rows for the old account.
		Return True
	End Function

#End Region

#Region " Menu contextuel "

	''' <summary>
	''' Charge les comptes liés à la visibilité des modes de navigation.
	''' </summary>
	Private Sub ChargeTabPageVisibilite()
		' Both the button bar and the grid are set to navigation mode, and the buttons are limited
		' to read rights, so the tab opens as read-only.
		BoutonsVisibilite.ModeEdit = ModeEdit.Navigation
		grdVisibilite.ModeEdit = ModeEdit.Navigation

		BoutonsVisibilite.AccesBoutons(Droit.Lecture)

		' The grid is filled last, after the mode is set.
		SelectListeVisibilite()
	End Sub

	''' <summary>
	''' Rempli la grid avec la liste des comptes.
	''' </summary>
	Private Sub SelectListeVisibilite()

		Dim sSQL As String
		' A wait cursor is shown while the query runs; the normal cursor is set back at the end of
		' this method.
		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

		' SELECT
		sSQL = "SELECT Compte_Id, Compte_Lib, Compte_Cpt_Affect, Appli_Id, Compte_Bloque  "
		' Every account is listed with no establishment filter, ordered by Compte_Cpt_Affect.
		sSQL &= "FROM TSC_Compte "
		sSQL &= "ORDER BY Compte_Cpt_Affect "

		' BeginUpdate and EndUpdate bracket the fill and the column changes, so the grid is not
		' redrawn after each step.
		grdVisibilite.BeginUpdate()

		grdVisibilite.RempliGrid(sSQL, True, False, False, False)

		' This must run after RempliGrid, because it reaches the columns by key and they only
		' exist once the grid has been filled.
		ModifGridVisibilite()

		grdVisibilite.EndUpdate()

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

	End Sub

	''' <summary>
	''' Modification de la structure de la grille suivant les spécificités de la table.
	''' </summary>
	Private Sub ModifGridVisibilite()
		Dim b As UltraGridBand

		' Traduction de l'entête
		b = grdVisibilite.Bands(0)
		Dim col As UltraGridColumn
		' Each header caption is read from rmLibelle under the key form name, dot, column key.
		' Only the columns present at this point are captioned, which is before
		' AjouterColonnesEtablissements runs.
		For Each col In b.Columns
			col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
		Next

		' MaxLength limits how many characters can be typed into these two cells.
		b.Columns("Compte_Lib").MaxLength = 30
		b.Columns("Compte_Cpt_Affect").MaxLength = 10

		' Cachées
		b.Columns("Compte_Id").Hidden = True
		' Appli_Id and Compte_Bloque stay in the grid, hidden, and Appli_Id is read below to
		' decide which rows to show.
		b.Columns("Appli_Id").Hidden = True
		b.Columns("Compte_Bloque").Hidden = True

		' CellSelect makes a click select the cell rather than start editing it.
		b.Columns("Compte_Lib").CellClickAction = CellClickAction.CellSelect
		b.Columns("Compte_Cpt_Affect").CellClickAction = CellClickAction.CellSelect
		' Compte_Cpt_Affect is right-aligned.
		b.Columns("Compte_Cpt_Affect").CellAppearance.TextHAlign = HAlign.Right

		b.Columns("Compte_Lib").Width = 130
		b.Columns("Compte_Cpt_Affect").Width = 60

		' This is called after the fixed columns are set up and before rows are hidden, so any
		' column it adds falls under the AutoFitStyle set below.
		AjouterColonnesEtablissements()

		Dim row As UltraGridRow
		' A row is hidden when ListAppli marks its application as not active. Rows with a null
		' Appli_Id skip the test and stay visible.
		For Each row In grdVisibilite.Rows
			If IsDBNull(row.Cells("Appli_Id").Value) = False Then
				row.Hidden = Not ListAppli(row.Cells("Appli_Id").Value).IsActivate
			End If
		Next

		' ExtendLastColumn widens the last visible column to fill the rest of the grid width.
		grdVisibilite.AutoFitStyle = AutoFitStyle.ExtendLastColumn
		' UpdateData commits any pending cell changes in the grid to its data source.
		grdVisibilite.UpdateData()
	End Sub

#End Region

#End Region

End Class
