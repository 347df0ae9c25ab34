' Rewrites an existing receipt posting, identified by _JournalPiece and _JournalId, from the
' values on this control, inside one BDD transaction. UpdateEncaiss first updates the main
' TSC_Journal entry and the other entries of the same piece. It then deletes the piece's entries
' that have no TSC_JournalEncaiss row and rebalances the receivables linked before the delete.
' Next it inserts new credit entries from the grid rows, rebalances the receivables linked
' afterwards, and copies the cheque fields to the piece's TSC_JournalEncaiss rows. The steps share
' _HoteId, _JetId, _TypeEncaissement, DateAction, User_Nom and the form's controls, and their
' order matters because the receivable list is read before the delete.
#Region "Imports"
Imports VELRELIA.Conversion
Imports VELRELIA.Ressources
Imports VELRELIA.DataClass
Imports VELRELIA.Database
Imports VELRELIA.Global
Imports VELRELIA.Validation
Imports VELRELIA.Affichage
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
#End Region

Partial Public Class TS_Encaissement
	Inherits System.Windows.Forms.UserControl

#Region " Variables propres au formulaire "
	'Hôtelier

	'Jet

	'Divers
#End Region

#Region " Contrôles "
#End Region

#Region "Méthodes privées"

	''' <summary>
	''' Mettre à jour un encaissement
	''' </summary>
	Private Sub UpdateEncaiss()

		Dim MySql As String
		Dim MyDs As DataSet
		Dim i As Integer
		Dim OneRow As UltraWinGrid.UltraGridRow

		' The hourglass stays until the Fin label restores the normal cursor.
		Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)

		'Ouvrir la bdd
		If Not BDD.Open() Then
			' The connection failed to open, so the method returns before any transaction has
			' begun.
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		'Ouvrir une transaction
		If Not BDD.BeginTransaction(False) Then
			' BeginTransaction is called only after a successful Open, and every write below runs
			' inside this transaction.
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		'****************************************************
		'ECRITURE DANS TSC_Journal (Ecriture principale)
		'****************************************************
		MySql = "UPDATE TSC_Journal "
		' Main entry: its debit becomes the total typed in txtTotalEncaiss, and its account comes
		' from the payment-method combo.
		MySql = MySql & "SET "
		MySql = MySql & "	Journal_User = " & Convert.ToTxtBDD(User_Nom) & ", "
		MySql = MySql & "	Journal_Detail = " & Convert.ToTxtBDD(txtDetail.Text) & ", "
		MySql = MySql & "	Journal_Mnt_Debit = " & Convert.AmountToInteger(txtTotalEncaiss.Text) & ", "
		' Journal_Date_Heure records the moment of saving, while Journal_Date_Heure_Action takes
		' the user-chosen DateAction.
		MySql = MySql & "	Journal_Date_Heure = " & Convert.ToDateBDD(Now.ToString) & ", "
		MySql = MySql & "	Journal_Date_Heure_Action = " & Convert.ToDateBDD(Me.DateAction.ToString) & ", "
		MySql = MySql & "	Compte_Id = " & cboMoyPaiement.Value & " "
		MySql = MySql & "WHERE Journal_Id = " & _JournalId & " "

		'Lancer la requête
		If Not BDD.ExecuteUpdate(MySql, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			' Like every GoTo Fin below, this skips CommitTransaction and Close and goes straight
			' to restoring the cursor.
			GoTo Fin
		End If

		'Evènement
		If Me._HoteId > 0 Then
			' An event is written only when a host is set, and the text gets " ELRETRA" appended
			' when the receipt type is ELRETRA.
			Evenement.SetEvenFiche(Me._HoteId, Acte.Encaiss, "Modification d'un encaissement" & IIf(_TypeEncaissement = Journal.TypeEncaiss.ELRETRA, " ELRETRA", "") & "  (Pièce : " & JournalPiece & ")")
		End If

		'****************************************************
		'ECRITURE DANS TSC_Journal (Ecriture d'annulation)
		'****************************************************

		'Ecriture d'annulation (Correction du solde comptable)
		MySql = " UPDATE TSC_Journal "
		' The other entries of the same piece that own a TSC_JournalEncaiss row get the same user,
		' detail, dates and account as the main entry, but their amounts are left unchanged.
		MySql = MySql & " SET "
		MySql = MySql & "	Journal_User = " & Convert.ToTxtBDD(User_Nom) & ", "
		MySql = MySql & "	Journal_Detail = " & Convert.ToTxtBDD(txtDetail.Text) & ", "
		MySql = MySql & "	Journal_Date_Heure = " & Convert.ToDateBDD(Now.ToString) & ", "
		MySql = MySql & "	Journal_Date_Heure_Action = " & Convert.ToDateBDD(Me.DateAction.ToString) & ", "
		MySql = MySql & "	Compte_Id = " & cboMoyPaiement.Value & " "
		MySql = MySql & " WHERE Journal_Id <> " & _JournalId & " "
		MySql = MySql & "   AND Journal_Piece = " & _JournalPiece & " "
		MySql = MySql & "   AND Journal_Id IN (SELECT TSC_JournalEncaiss.Journal_Id FROM TSC_JournalEncaiss) "

		'Lancer la requête
		If Not BDD.ExecuteUpdate(MySql, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			GoTo Fin
		End If

		' The remaining entries of the piece, those without a TSC_JournalEncaiss row, get only the
		' user and the two dates; their detail and account are kept.
		MySql = " UPDATE TSC_Journal "
		MySql = MySql & " SET "
		MySql = MySql & "	Journal_User = " & Convert.ToTxtBDD(User_Nom) & ", "
		MySql = MySql & "	Journal_Date_Heure = " & Convert.ToDateBDD(Now.ToString) & ", "
		MySql = MySql & "	Journal_Date_Heure_Action = " & Convert.ToDateBDD(Me.DateAction.ToString) & " "
		MySql = MySql & " WHERE Journal_Id <> " & _JournalId & " "
		MySql = MySql & "   AND Journal_Piece = " & _JournalPiece & " "
		MySql = MySql & "   AND Journal_Id NOT IN (SELECT TSC_JournalEncaiss.Journal_Id FROM TSC_JournalEncaiss) "

		'Lancer la requête
		If Not BDD.ExecuteUpdate(MySql, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			GoTo Fin
		End If

		'****************************************************
		'REEQUILIBRER LES CREANCES  (Ecritures d'annulation)
		'****************************************************
		'Rechercher les créances à rééquilibrer
		MySql = "  SELECT DISTINCT TSC_JournalCreance.Creance_Id"
		MySql = MySql & " FROM TSC_Journal "
		MySql = MySql & "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
		MySql = MySql & " WHERE TSC_Journal.Journal_Piece = " & _JournalPiece

		MyDs = New DataSet
		If Not BDD.ExecuteSelect(MySql, "CreanceEncaissAvant", MyDs) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			GoTo Fin

		Else

			'****************************************************
			'SUPPRESSION DES LIGNES D'ENCAISSEMENTS VENANT DE SE FAIRE RECALCULER
			'****************************************************
			MySql = "DELETE "
			MySql = MySql & "FROM TSC_Journal "
			MySql = MySql & "WHERE Journal_Piece = " & JournalPiece & " "
			MySql = MySql & "	 AND Journal_Id NOT IN (SELECT J.Journal_Id FROM TSC_Journal AS J INNER JOIN TSC_JournalEncaiss AS JE ON J.Journal_Id = JE.Journal_Id WHERE J.Journal_Piece = " & _JournalPiece & ") "
			MySql = MySql & "  AND ( "
			MySql = MySql & "       TSC_Journal.Jet_Id = (SELECT J.Jet_Id FROM TSC_Journal AS J WHERE Journal_Id = " & _JournalId & ")"
			MySql = MySql & "       OR"
			MySql = MySql & "       TSC_Journal.Hote_Id = (SELECT J.Hote_Id FROM TSC_Journal AS J WHERE Journal_Id = " & _JournalId & ")"
			MySql = MySql & "       ) "

			If Not BDD.ExecuteDelete(MySql, False) Then
				MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				GoTo Fin
			End If

			' Each receivable found before the delete is rebalanced, and the first failure aborts
			' through Fin.
			For Each OneRow2 As DataRow In MyDs.Tables("CreanceEncaissAvant").Rows

				If Not ELRETRA.ReequilibrerCreance(OneRow2("Creance_Id")) Then
					GoTo Fin
				End If

			Next

			'****************************************************
			'ECRITURE DES ENCAISSEMENTS (Corrections)
			'****************************************************
			For i = 0 To grdSaisieEncaiss.Rows.Count - IIf(_TypeEncaissement <> Journal.TypeEncaiss.Facture, 1, 2)

				OneRow = grdSaisieEncaiss.Rows(i)

				'Si le crédit de l'encaissement est dû
				If OneRow.Cells("Journal_Mnt_Credit").Text.Trim <> String.Empty AndAlso Not IsDBNull(OneRow.Cells("Journal_Mnt_Credit").Value) AndAlso OneRow.Cells("Journal_Mnt_Credit").Value > 0 Then

					'*************************************************
					'Si encaissement normal
					'*************************************************
					If _TypeEncaissement <> Journal.TypeEncaiss.ELRETRA Then

						'Insérer une écriture de réglement
						MySql = "INSERT INTO TSC_Journal "
						MySql = MySql & "	(Journal_Id, Hote_Id, Jet_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
						MySql = MySql & "VALUES ("
						MySql = MySql & "NextId('TSC_Journal'), "

						' A Direct receipt, or one with no positive host id, is stored with a Null
						' Hote_Id.
						If _TypeEncaissement = Journal.TypeEncaiss.Direct OrElse _HoteId <= 0 Then
							MySql = MySql & "Null, "
						Else
							MySql = MySql & Me._HoteId & ", "
						End If

						If _JetId <= 0 Then
							MySql = MySql & "Null, "
						Else
							MySql = MySql & _JetId & ", "
						End If

						MySql = MySql & Convert.ToTxtBDD(User_Nom) & ", "
						MySql = MySql & _JournalPiece & ", "
						' Columns follow the list above: the tariff number, usage, VAT rate, mode,
						' anomaly and debit are Null, and the tariff label is an empty string.
						MySql = MySql & "Null, "
						MySql = MySql & "'', "
						MySql = MySql & "Null, "
						MySql = MySql & Convert.AmountToInteger(OneRow.Cells("Journal_Mnt_Credit").Value) & ", "
						MySql = MySql & "Null, "
						' The balance-before value is taken from the grid row, not recomputed
						' here.
						MySql = MySql & Convert.AmountToInteger(OneRow.Cells("Journal_Solde_Avant").Value) & ", "
						MySql = MySql & "Null, "
						MySql = MySql & "Null, "
						MySql = MySql & Acte.Encaiss & ", "
						MySql = MySql & Convert.ToTxtBDD(txtDetail.Text) & ", "
						MySql = MySql & "Null, "
						MySql = MySql & Convert.ToDateBDD(Now.ToString) & ", "
						MySql = MySql & Convert.ToDateBDD(Me.DateAction.ToString) & ", "
						' Each row brings its own account from its Compte_Id cell, unlike the main
						' entry, which uses cboMoyPaiement.
						MySql = MySql & OneRow.Cells("Compte_Id").Value & " "
						MySql = MySql & ")"

						'1ère situation : Erreur à l'insertion
						If Not BDD.ExecuteInsert(MySql, False) Then
							MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
							GoTo Fin
						End If

					Else

						'*************************************************
						'Si encaissement de facture (ELRETRA)
						'*************************************************

						Dim CompteElretra As Integer = 0
						Dim SoldeElretra As Integer = 0
						Dim CompteAvance As Integer = 0
						Dim EncaissElretraId As Integer = 0

						'Récupérer le compte client de la créance
						If Not ELRETRA.PreparerRepartitionEncaissELRETRA(OneRow.Cells("Creance_Id").Value, Me._HoteId, CompteElretra, SoldeElretra, CompteAvance, EncaissElretraId) Then
							GoTo Fin
						End If

						'Récupérer le montant des encaissements concernés par la créance
						Dim MontantCredit As Integer = Convert.AmountToInteger(OneRow.Cells("Journal_Mnt_Credit").Value)

						'Calculer le montant correspondant à l'annulation du ELRETRA
						Dim ConcernantELRETRA As Integer = Math.Min(MontantCredit, -SoldeElretra)

						'Calculer le montant correspondant à l'encaissement anticipé
						Dim ConcernantAvance As Integer = MontantCredit - ConcernantELRETRA

						'Créer une écriture de ELRETRA pour annuler le ELRETRA
						Dim NewJournalId As Integer = 0
						Dim DsNextId As New DataSet

						' No entry is written when there is no balance to cover.
						If ConcernantELRETRA > 0 Then

							'Récupérer un nouvel ID
							If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", DsNextId, False) Then
								GoTo Fin
							End If

							'Créer une écriture de ELRETRA
							NewJournalId = DsNextId.Tables(0).Rows(0)(0)

							MySql = "INSERT INTO TSC_Journal "
							MySql = MySql & "	(Journal_Id, Hote_Id, Jet_Id, Caution_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
							MySql = MySql & "VALUES ("
							MySql = MySql & NewJournalId & ", "
							' This entry always carries the host id, and its Jet_Id and Caution_Id
							' are Null.
							MySql = MySql & Me._HoteId & ", "
							MySql = MySql & "Null, "
							MySql = MySql & "Null, "
							MySql = MySql & Convert.ToTxtBDD(User_Nom) & ", "
							MySql = MySql & _JournalPiece & ", "
							MySql = MySql & "Null, "
							MySql = MySql & "'', "
							MySql = MySql & "Null, "
							MySql = MySql & ConcernantELRETRA & ", "
							MySql = MySql & "Null, "
							' Journal_Solde_Avant records the receivable balance returned above,
							' and the entry is booked on CompteElretra.
							MySql = MySql & SoldeElretra & ", "
							MySql = MySql & "Null, "
							MySql = MySql & "Null, "
							MySql = MySql & Acte.Encaiss & ", "
							MySql = MySql & Convert.ToTxtBDD(txtDetail.Text) & ", "
							MySql = MySql & "Null, "
							MySql = MySql & Convert.ToDateBDD(Now.ToString) & ", "
							MySql = MySql & Convert.ToDateBDD(Me.DateAction.ToString) & ", "
							MySql = MySql & CompteElretra
							MySql = MySql & ")"

							'Si l'insertion a échouée
							If Not BDD.ExecuteInsert(MySql, False) Then
								' Unlike the earlier steps, this failure path shows no message box
								' before jumping to Fin.
								GoTo Fin
							End If

							'Créer un lien créance-document
							If ELRETRA.InsertJournalCreance(NewJournalId, OneRow.Cells("Creance_Id").Value, 0, 0) < 1 Then
								GoTo Fin
							End If

						End If

						' The remainder of the credit becomes an advance entry on CompteAvance,
						' with a Null balance-before.
						If ConcernantAvance > 0 Then

							'Récupérer un nouvel ID
							If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", DsNextId, False) Then
								GoTo Fin
							End If

							'Créer une écriture d'encaissement anticipé
							NewJournalId = DsNextId.Tables(0).Rows(0)(0)

							MySql = "INSERT INTO TSC_Journal "
							MySql = MySql & "	(Journal_Id, Hote_Id, Jet_Id, Caution_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
							MySql = MySql & "VALUES ("
							MySql = MySql & NewJournalId & ", "
							MySql = MySql & Me._HoteId & ", "
							MySql = MySql & "Null, "
							MySql = MySql & "Null, "
							MySql = MySql & Convert.ToTxtBDD(User_Nom) & ", "
							MySql = MySql & _JournalPiece & ", "
							MySql = MySql & "Null, "
							MySql = MySql & "'', "
							MySql = MySql & "Null, "
							MySql = MySql & ConcernantAvance & ", "
							MySql = MySql & "Null, "
							MySql = MySql & "Null, "
							MySql = MySql & "Null, "
							MySql = MySql & "Null, "
							MySql = MySql & Acte.Encaiss & ", "
							MySql = MySql & Convert.ToTxtBDD(txtDetail.Text) & ", "
							MySql = MySql & "Null, "
							MySql = MySql & Convert.ToDateBDD(Now.ToString) & ", "
							MySql = MySql & Convert.ToDateBDD(Me.DateAction.ToString) & ", "
							MySql = MySql & CompteAvance
							MySql = MySql & ")"

							'Si l'insertion a échouée
							If Not BDD.ExecuteInsert(MySql, False) Then
								GoTo Fin
							End If

							'Créer un lien créance-document
							If ELRETRA.InsertJournalCreance(NewJournalId, OneRow.Cells("Creance_Id").Value, 0, EncaissElretraId) < 1 Then
								GoTo Fin
							End If

						End If

					End If

				End If

			Next

			' The same query runs again after the inserts and fills a second table of MyDs, so the
			' receivables linked to the new entries are rebalanced as well.
			MySql = "  SELECT DISTINCT TSC_JournalCreance.Creance_Id"
			MySql = MySql & " FROM TSC_Journal "
			MySql = MySql & "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
			MySql = MySql & " WHERE TSC_Journal.Journal_Piece = " & _JournalPiece

			If Not BDD.ExecuteSelect(MySql, "CreanceEncaissApres", MyDs) Then
				MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				GoTo Fin

			Else

				For Each OneRow2 As DataRow In MyDs.Tables("CreanceEncaissApres").Rows

					' Every receivable linked after the rewrite is rebalanced, and the first
					' failure aborts.
					If Not ELRETRA.ReequilibrerCreance(OneRow2("Creance_Id")) Then
						GoTo Fin
					End If

				Next

				' The cheque fields apply to every TSC_JournalEncaiss row whose entry belongs to
				' the piece.
				MySql = "  UPDATE TSC_JournalEncaiss "
				MySql = MySql & " SET "
				MySql = MySql & "	JournalEncaiss_Etab_Payeur = " & Convert.ToTxtBDD(cboEtabPayeur.Text) & ", "
				MySql = MySql & "	JournalEncaiss_Lieu_Compens = " & Convert.ToTxtBDD(cboLieuCompens.Text) & ", "
				MySql = MySql & "	JournalEncaiss_Num_Chq = " & Convert.ToTxtBDD(txtNumChq.Text) & ", "
				' The drawer name is cut to its first 50 characters; a 70-character name keeps
				' characters 1..50, and a shorter one is kept whole.
				MySql = MySql & "	JournalEncaiss_Tireur = " & Convert.ToTxtBDD(cboTireur.Text.Substring(0, Math.Min(cboTireur.Text.Length, 50))) & " " 'Limiter pour le NCO
				MySql = MySql & " WHERE Journal_Id IN (SELECT TSC_Journal.Journal_Id FROM TSC_Journal WHERE Journal_Piece = " & _JournalPiece & ") "

				'1ère situation : Erreur à la mise à jour
				If Not BDD.ExecuteUpdate(MySql, False) Then
					MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					GoTo Fin
				End If
			End If

		End If

		'Valider la transaction
		If Not BDD.CommitTransaction(False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		'Fermer la bdd
		If Not BDD.Close() Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

' This label is reached after a successful Close and from every GoTo Fin.
Fin:
		Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)

	End Sub
#End Region
End Class
