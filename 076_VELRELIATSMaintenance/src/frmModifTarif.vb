' Recalculates the debit and credit amounts of journal entries not yet attached to a BFM, for one
' establishment, application and usage over a date range, from the current tariff tables. The load
' and row-selection handlers fill the combos and limit the date pickers, and cmdOk_Click checks
' the input, opens a transaction and selects the matching journal lines. For each line it derives
' the tariff price, the aid total and, for PRO, the cafeteria points, then rewrites the piece
' through ModifTarif when the expected debit differs from the stored one. Every change is noted in
' Variables.Rapport, which is shown after the commit, and the per-row helpers all run inside that
' transaction.
Imports VELRELIA.Global

Public Class frmModifTarif
	''' <summary>
	''' Supplies the report text for each modified piece, looked up by the form name followed by
	''' ".ModifTarif".
	''' </summary>
	Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSMaintenance", GetType(Ressources.Ressources).Assembly)

	Private Sub frmModifTarif_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
		Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ecrire2.png")
		' Both pickers are capped at the current moment, so the range cannot reach into the
		' future, and the end date starts at that cap.
		Me.dtDateDebut.MaxDate = Now
		Me.dtDateFin.MaxDate = Now
		Me.dtDateFin.Value = Me.dtDateFin.MaxDate

		' cboUsage is filled from whichever application is selected, so an application is selected
		' by default here.
		Call [Global].Controls.RempliCombo(Variables.ListAppliTarif, Me.cboAppli)
		Me.cboAppli.Rows(0).Selected = True

		Me.cboEtab.Init()
	End Sub

	''' <summary>
	''' The earliest selectable date is the day after the establishment's last BFM, so the range
	''' cannot start on days an earlier BFM already covers; for example, a last BFM on the 10th
	''' gives a minimum of the 11th. Nothing changes while no application row is selected.
	''' </summary>
	Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
		If Not (Me.cboAppli.SelectedRow Is Nothing) Then
			Dim DateMinBFM As Date = [Global].Data.GetLastDateBFM(CInt(Me.cboEtab.Value))
			' Comparing a Date to Nothing tests against Date.MinValue, so a default date from
			' GetLastDateBFM is read as "no BFM".
			If DateMinBFM = Nothing Then
				' Aucun BFM pour cet établissement, mise à la date min des journaux
				Dim DateMin As Date = GetDateMin()
				' GetDateMin does not filter by establishment, so this bound is the oldest open
				' journal date across all of them. Going through ToShortDateString drops the time,
				' which leaves midnight of that day.
				Me.dtDateDebut.MinDate = DateMin.ToShortDateString
				Me.dtDateFin.MinDate = DateMin.ToShortDateString
				Me.dtDateDebut.Value = DateMin.ToShortDateString
			Else
				' Date Min par rapport à la date du dernier BFM de l'établissement
				Me.dtDateDebut.MinDate = CDate(DateMinBFM.AddDays(1))
				Me.dtDateFin.MinDate = CDate(DateMinBFM.AddDays(1))
				Me.dtDateDebut.Value = DateMinBFM.AddDays(1)
			End If
		End If
	End Sub

	Private Sub cboAppli_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboAppli.RowSelected
		' The usage list depends on the application, so it is rebuilt on every application change.
		Call [Global].Controls.RempliCombo([Global].Liste.ListeUsage(CType(Me.cboAppli.Value, [Global].Appli)), Me.cboUsage)
	End Sub

	Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
		If Not IsSaisieValide() Then
			Exit Sub
		End If


		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
		' Cleared so the report holds only this run's changes.
		Variables.Rapport.Clear()

		If Not BDD.Open() Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		' Every update for every piece goes into this one transaction and only becomes permanent
		' at CommitTransaction below.
		If Not BDD.BeginTransaction(False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Else
			' Selects open journal lines that have a piece and a tariff number, joined to their
			' restaurant detail for the borne used in GetTarif. The combo and date values are
			' concatenated straight into the text.
			Dim SQL As String = "SELECT TSC_Journal.Journal_Piece, TSC_Journal.Journal_Num_Tarif, TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Borne "
			SQL &= "FROM TSC_Journal INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
			SQL &= "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
			SQL &= "WHERE TSC_Journal.Journal_Piece IS NOT Null "
			SQL &= "AND TSC_Journal.Bfm_Id IS Null "
			SQL &= "AND TSC_Journal.Journal_Num_Tarif IS NOT Null "
			SQL &= "AND TSF_Hote.Etab_Id = " & Me.cboEtab.Value & " "
			SQL &= "AND TSC_Journal.Journal_Acte = " & [Global].Data.GetActe(Me.cboAppli.Value) & " "
			SQL &= "AND TSC_Journal.Journal_Usage = " & Me.cboUsage.Value & " "
			SQL &= "AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(Me.dtDateDebut.Value) & " "
			' The upper bound is exclusive at midnight after the end date, so the whole end day is
			' covered; an end date of the 15th gives "< 16th 00:00".
			SQL &= "AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(Me.dtDateFin.Value.AddDays(1)) & " "
			Dim Journaux As New DataSet

			If Not BDD.ExecuteSelect(SQL, "Liste", Journaux) Then
				MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Else
				Dim enr As DataRow
				Dim MontantACrediter As Integer
				Dim TarifPrix As Integer
				Dim MontantADebiter, MontantAide As Integer
				Dim MontantMajoration As Integer
				Dim NbPointCafet As Integer
				For Each enr In Journaux.Tables(0).Rows
					TarifPrix = GetTarif(CType(Me.cboAppli.Value, [Global].Appli), CType(Me.cboUsage.Value, [Global].Usage), CInt(enr("JournalResto_Borne")), CInt(enr("Journal_Num_Tarif")))
					MontantAide = GetTotalAide(CInt(enr("Journal_Piece")))
					' For PRO the tariff price is a per-point value multiplied by the piece's
					' cafeteria points; other applications credit the price itself.
					If Me.cboAppli.Value = [Global].Appli.PRO Then
						NbPointCafet = GetNbPointsCafeteria(CInt(enr("Journal_Piece")), TarifPrix)
						MontantACrediter = CInt(Conversion.Convert.AmountToDecimal(TarifPrix * NbPointCafet))
					Else
						MontantACrediter = TarifPrix
					End If
					' Example: a price of 350 and aid of 100 give an expected debit of 250, so a
					' stored debit of 300 causes the piece to be rewritten.
					MontantADebiter = MontantACrediter - MontantAide
					If MontantADebiter <> enr("Journal_Mnt_Debit") Then
						' The credit written back is the recalculated amount plus the sum of the
						' piece's acte-1014 debits, from GetMajoration.
						MontantMajoration = GetMajoration(CInt(enr("Journal_Piece")))

						ModifTarif(CInt(enr("Journal_Piece")), MontantADebiter, MontantACrediter + MontantMajoration, CType(Me.cboAppli.Value, [Global].Appli), TarifPrix)
						Variables.Rapport.Add(rmMessage.GetObject(Me.Name & ".ModifTarif") & enr("Journal_Num_Tarif") & " (" & Conversion.Convert.AmountToDecimal(TarifPrix) & ")")
					End If
				Next
				' Rapport stays empty when no piece needed a change, so a fixed message is added
				' instead.
				If Variables.Rapport.Text.Length = 0 Then
					Variables.Rapport.Add("Aucune modification apportée")
				End If

				If Not BDD.CommitTransaction(False) Then
					MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Else
					If Not BDD.Close() Then
						MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
						Exit Sub
					End If

					Dim Rapport As New Forms.frmRapport
					Call Rapport.AfficheRapport(Variables.Rapport)

					' DialogResult becomes OK only after both the commit and the close succeed,
					' and only then does the form close below.
					Me.DialogResult = Windows.Forms.DialogResult.OK
				End If
			End If
		End If

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)

		If Me.DialogResult = Windows.Forms.DialogResult.OK Then
			Me.Close()
		End If
	End Sub

	''' <summary>
	''' Checks the fields in screen order, stopping at the first invalid one and giving it focus so
	''' the user lands on it.
	''' </summary>
	Private Function IsSaisieValide() As Boolean
		If Me.cboEtab.Value Is Nothing Then
			MessageBox.Show("Veuillez sélectionner un établissement", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Me.cboEtab.Focus()
			Return False
		End If

		If Me.cboAppli.Value Is Nothing Then
			MessageBox.Show("Veuillez sélectionner une application", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Me.cboAppli.Focus()
			Return False
		End If

		If Me.cboUsage.Value Is Nothing Then
			MessageBox.Show("Veuillez sélectionner un usage", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Me.cboUsage.Focus()
			Return False
		End If

		If Me.dtDateDebut.Value Is Nothing OrElse Not IsDate(Me.dtDateDebut.Value) Then
			MessageBox.Show("Veuillez sélectionner une date de début valide", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Me.dtDateDebut.Focus()
			Return False
		End If
		If Me.dtDateFin.Value Is Nothing OrElse Not IsDate(Me.dtDateFin.Value) Then
			MessageBox.Show("Veuillez sélectionner une date de fin", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Me.dtDateFin.Focus()
			Return False
		End If

		' Both values are Objects, so this comparison is late-bound.
		If Me.dtDateFin.Value < Me.dtDateDebut.Value Then
			MessageBox.Show("La date de fin ne peut pas être inférieure à la date de début", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Me.dtDateFin.Focus()
			Return False
		End If

		Return True
	End Function

	''' <summary>
	''' Returns the oldest action date among open journal lines, or Now when the query fails or no
	''' such line exists (MIN then yields NULL).
	''' </summary>
	Private Function GetDateMin() As Date
		Dim SQL As String

		SQL = "SELECT Min(TSC_Journal.Journal_Date_Heure_Action) AS MinDate "
		SQL &= "FROM TSC_Journal "
		SQL &= "WHERE TSC_Journal.Journal_Piece IS NOT Null "
		SQL &= "AND TSC_Journal.Bfm_Id IS Null "

		Dim Journaux As New DataSet

		If Not BDD.ExecuteSelect(SQL, "Liste", Journaux) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return Now
		End If

		Return IIf(IsDBNull(Journaux.Tables(0).Rows(0)("MinDate")), Now, Journaux.Tables(0).Rows(0)("MinDate"))
	End Function

	''' <summary>
	''' Joins tariffs to their prices for one application, usage and tariff number, then takes the
	''' first price row whose Prix_Borne bit set contains the given borne, as tested by IsBitTrue.
	''' It returns 0 when the query fails, when no row matches, or when the matching row has no
	''' amount.
	''' </summary>
	Private Function GetTarif(ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Num_Borne As Integer, ByVal _Tarif_Num_Tarif As Integer) As Integer
		Dim Montant As Integer

		Dim SQL As String
		SQL = "SELECT * "
		SQL &= "FROM TSC_Tarif "
		SQL &= "INNER JOIN TSC_Prix ON TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id "
		SQL &= "WHERE Appli_Id = " & _Appli_Id & " "
		SQL &= "AND Prix_Usage = " & _Usage & " "
		SQL &= "AND Tarif_Num_Tarif = " & _Tarif_Num_Tarif & " "

		Dim Tarifs As New DataSet

		If Not BDD.ExecuteSelect(SQL, "Liste", Tarifs) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		ElseIf Tarifs.Tables(0).Rows.Count > 0 Then
			Dim enr As DataRow
			Dim Borne As Integer
			For Each enr In Tarifs.Tables(0).Rows
				' A NULL borne becomes CInt(Nothing), which is 0.
				Borne = CInt(IIf(IsDBNull(enr("Prix_Borne")), Nothing, enr("Prix_Borne")))
				If Conversion.Convert.IsBitTrue(Borne, _Num_Borne) Then
					' La borne correspond au type de sous comptes qui demande le prestataire
					If IsDBNull(enr("Prix_Montant")) Then
						' Pas de tarif pour le type de sous comptes
						Exit For
					Else
						Montant = enr("Prix_Montant")
						Exit For
					End If
				End If
			Next
		End If

		Return Montant
	End Function

	''' <summary>
	''' Sums the debits on the aid lines of a piece. Both a NULL sum and a failed query give 0.
	''' </summary>
	Private Function GetTotalAide(ByVal Piece As Integer) As Integer
		Dim SQL As String

		SQL = "SELECT SUM(TSC_Journal.Journal_Mnt_Debit) AS TotalAide "
		SQL &= "FROM TSC_Journal "
		SQL &= "WHERE TSC_Journal.Journal_Piece = " & Piece & " "
		SQL &= "AND TSC_Journal.Aide_Id IS NOT Null "

		Dim Aide As New DataSet

		If Not BDD.ExecuteSelect(SQL, "Liste", Aide, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return Nothing
		End If

		Return IIf(IsDBNull(Aide.Tables(0).Rows(0)("TotalAide")), 0, Aide.Tables(0).Rows(0)("TotalAide"))
	End Function

	''' <summary>
	''' Same as GetTotalAide, but over the piece's lines with acte 1014.
	''' </summary>
	Private Function GetMajoration(ByVal Piece As Integer) As Integer
		Dim SQL As String

		SQL = "SELECT SUM(TSC_Journal.Journal_Mnt_Debit) AS TotalMajoration "
		SQL &= "FROM TSC_Journal "
		SQL &= "WHERE TSC_Journal.Journal_Piece = " & Piece & " "
		SQL &= "AND TSC_Journal.Journal_Acte = " & 1014 & " "

		Dim Major As New DataSet

		If Not BDD.ExecuteSelect(SQL, "Liste", Major, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return Nothing
		End If

		Return IIf(IsDBNull(Major.Tables(0).Rows(0)("TotalMajoration")), 0, Major.Tables(0).Rows(0)("TotalMajoration"))
	End Function

	''' <summary>
	''' Counts the piece's cafeteria points. When a consumption has an article with a points value,
	''' that value wins, and any row that disagrees is rewritten with amount = points × valPoint /
	''' 100. For example, 3 points at 250 gives CInt(7.5) = 8, because CInt rounds halves to even.
	''' Consumptions without an article keep their stored count. A failed query or update gives 0.
	''' </summary>
	Private Function GetNbPointsCafeteria(ByVal Piece As Integer, ByVal valPoint As Integer) As Integer
		Dim SQL As String
		Dim NbPoint, Montant As Integer
		Dim enrPoint As DataRow

		SQL = "SELECT Conso_Id, Conso_Nb_Point As Point_Conso, Conso_Mnt, Article_Nb_Points As Point_Article"
		SQL &= " FROM CFT_Conso"
		SQL &= "   LEFT JOIN CFT_Article ON CFT_Conso.Article_Id = CFT_Article.Article_Id"
		SQL &= " WHERE CFT_Conso.Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Journal_Piece = " & Piece & ") "

		Dim Points As New DataSet
		If Not BDD.ExecuteSelect(SQL, "Points", Points, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Return Nothing
		End If

		NbPoint = 0
		Montant = 0
		For Each enrPoint In Points.Tables(0).Rows
			If IsDBNull(enrPoint("Point_Article")) Then
				NbPoint += (enrPoint("Point_Conso"))
				Montant += enrPoint("Conso_Mnt")
			Else
				If enrPoint("Point_Article") <> enrPoint("Point_Conso") Then
					SQL = "UPDATE CFT_Conso SET "
					SQL &= " Conso_Nb_Point = " & enrPoint("Point_Article") & ","
					SQL &= " Conso_Mnt = " & CInt((enrPoint("Point_Article") * valPoint) / 100)
					SQL &= " WHERE Conso_Id = " & enrPoint("Conso_Id")
					If Not BDD.ExecuteUpdate(SQL, False) Then
						MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
						Return Nothing
					End If
				End If

				NbPoint += (enrPoint("Point_Article"))
				Montant += CInt((enrPoint("Point_Article") * (valPoint / 100)))
			End If
		Next

		Return NbPoint
	End Function

	''' <summary>
	''' Rewrites a piece in up to four steps: debit, credit, the restaurant tariff amount for TR or
	''' PRO, and the consumption amounts for PRO. The first failing step shows its error and skips
	''' the rest.
	''' </summary>
	Private Sub ModifTarif(ByVal Piece As Integer, ByVal MontantADebiter As Integer, ByVal MontantACrediter As Integer, ByVal iAppli As [Global].Appli, ByVal TarifPrix As Integer)
		Dim SQL As String

		' Mise à jour du débit
		SQL = "UPDATE TSC_Journal "
		SQL &= "SET "
		SQL &= "Journal_Mnt_Debit = " & MontantADebiter & " "
		SQL &= "WHERE Journal_Piece = " & Piece & " "
		' Aid lines keep their own debit, because MontantADebiter already has the aid subtracted.
		SQL &= "AND Journal_Mnt_Debit IS NOT Null "
		SQL &= "AND Aide_Id IS Null "

		If Not BDD.ExecuteUpdate(SQL, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		' Mise à jour du crédit
		SQL = "UPDATE TSC_Journal "
		SQL &= "SET "
		SQL &= "Journal_Mnt_Credit = " & MontantACrediter & " "
		SQL &= "WHERE Journal_Piece = " & Piece & " "
		' Every line of the piece that carries a credit receives the same credit amount.
		SQL &= "AND Journal_Mnt_Credit IS NOT Null "

		If Not BDD.ExecuteUpdate(SQL, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		' Mise à jour du montant du tarif dans le journal resto
		If iAppli = [Global].Appli.TR OrElse iAppli = [Global].Appli.PRO Then
			SQL = "UPDATE TSC_JournalResto "
			SQL &= "SET "
			' This value includes the majoration added by the caller.
			SQL &= "JournalResto_Mnt_Tarif = " & MontantACrediter & " "
			SQL &= "WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Journal_Piece = " & Piece & ")"

			If Not BDD.ExecuteUpdate(SQL, False) Then
				MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Exit Sub
			End If
		End If

		' Mise à jour du montant de la conso dans la table CFT_Conso
		If iAppli = [Global].Appli.PRO Then
			SQL = "UPDATE CFT_Conso "
			SQL &= "SET "
			' In PostgreSQL, integer by integer division truncates before round runs, so 3 points
			' at 250 gives 750 / 100 = 7.
			SQL &= "Conso_Mnt = round((Conso_Nb_Point::integer * " & TarifPrix & "::int4) / 100) "
			SQL &= "WHERE Journal_Id IN (SELECT Journal_Id FROM TSC_Journal WHERE Journal_Piece = " & Piece & ")"

			If Not BDD.ExecuteUpdate(SQL, False) Then
				MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Exit Sub
			End If
		End If

	End Sub
End Class
