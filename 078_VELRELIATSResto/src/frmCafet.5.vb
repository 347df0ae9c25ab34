' Records manual collective cafeteria passages, shows the cafeteria passage history and drives the
' edition tabs of frmCafet. SelectHistoCafet runs four queries that all append the same
' RequeteWhere filter and stores them in one DataSet as tables Jour, Usage, Hote and Conso. It
' links them with DataRelations into a day, usage, host and consumption hierarchy, binds that to
' grdHistoResto and then calls ModifGridHistoCafet, which expects bands 0 to 3 in that order.
' IsCafetPassageSupprimable reads the host rows selected in that grid. InsertCafetPassage reads
' one host row and then saves DMM.Nombre passages, adding one report line per attempt.
Option Explicit On

Imports Microsoft.VisualBasic
Imports System.Resources
Imports VELRELIA.Forms
Imports VELRELIA.Ressources
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook
Imports VELRELIA.Edition
Imports VELRELIA.[Global]
Imports VELRELIA.Conversion
Imports VELRELIA.Environnement
Imports VELRELIA.Graphisme
Imports System.Data.SqlClient
Imports VELRELIA.TSAnnexe

Partial Public Class frmCafet
	Inherits FormTS

#Region " Variables "
	''' <summary>
	''' Supplies captions looked up under keys of the form form name, a dot, then the column key,
	''' for the history grid and the cash register grid.
	''' </summary>
	Private rmLibelle As New ResourceManager("VELRELIA.Ressources.Libelle_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)
	''' <summary>
	''' Supplies the host type labels for keys "0" to "3", which SelectHistoCafet writes as string
	''' literals into its SQL CASE expression.
	''' </summary>
	Private rmTypeHote As New ResourceManager("VELRELIA.Ressources.TypeHote", GetType(VELRELIA.Ressources.Ressources).Assembly)
#End Region

#Region " Evènements "
#End Region

#Region " Historique "

#Region " Passage manuel collectif "
	''' <summary>
	''' Saves one or more manual cafeteria passages for a single host and appends one line per
	''' attempt to _Rapport: a plain line on success, a red one on failure. The host row is read
	''' once, and the same accounts, tariff, regime and anomaly mask are reused for every passage.
	''' If the host query fails, a message box is shown and nothing is saved or reported.
	''' </summary>
	Private Sub InsertCafetPassage(ByVal _Hote_Id As Integer, ByVal _Rapport As clsRapport)
		Dim _CompteDebit As Integer
		Dim _CompteCredit As Integer
		Dim _BResutat As Boolean
		Dim _DsHote As DataSet
		Dim _Mode As TypeHote
		Dim _Module As Integer
		Dim _Etab_Id As Integer
		Dim _Anomalie As Long
		Dim _Liste As System.Collections.ArrayList
		Dim _Regime_Id As Integer
		Dim _Index As Integer
		Dim _Array_Anomalie As ArrayList
		Dim _ModeRepas As Mode
		Dim _Usage As Integer
		Dim _Tarif As Integer
		Dim _masque As String = ""
		Dim _Sql As String
		' The join to TSF_HoteProfil brings back the forfait module in the same row as the host
		' data, so the article branch needs no second query.
		_Sql = "SELECT Hote_EleCom, Hote_Mode, Hote_Elenom, Hote_Elepre, Etab_Id, Regime_Id, HoteProfil_Forfait_Module "
		_Sql &= " FROM TSF_Hote "
		_Sql &= "   INNER JOIN TSF_HoteProfil ON TSF_Hote.Hote_Id = TSF_HoteProfil.Hote_Id "
		_Sql &= " WHERE TSF_Hote.Hote_Id = " & _Hote_Id
		_DsHote = New DataSet
		If Not BDD.ExecuteSelect(_Sql, "Hote", _DsHote, False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Exit Sub
		End If
		' The host type chosen here selects the accounts in GetCompteCafet, and the meal mode
		' decides whether the forfait module is sent with article saves.
		_Mode = CType(_DsHote.Tables(0).Rows(0).Item("Hote_EleCom"), TypeHote)
		_ModeRepas = CType(_DsHote.Tables(0).Rows(0).Item("Hote_Mode"), Mode)
		_Etab_Id = CInt(_DsHote.Tables(0).Rows(0).Item("Etab_Id"))
		_Regime_Id = ToInt(_DsHote.Tables(0).Rows(0).Item("Regime_Id"))
		' _Tarif, _masque and _Usage are handed to GetTarif here and are then read by both save
		' calls and by CalculMontantTotalArticlesCafet.
		GetTarif(_Hote_Id, _
				 Appli.Resto, _
				 DMM.Usage, _
				 DMM.Borne, _
				 _Tarif, _
				 _masque, _
				 _Usage)
		' Debit and credit accounts depend on host type and establishment; the debit account is
		' also the one whose balance is sent with each save.
		GetCompteCafet(_Mode, _Etab_Id, _CompteDebit, _CompteCredit)
		'La validation
		_Liste = New System.Collections.ArrayList
		' Every passage saved by this method carries the single anomaly flag
		' RepasForcesReapprovisionnementDirect, packed into a bit mask by EncodeToBit.
		_Liste.Add(Anomalie.RepasForcesReapprovisionnementDirect)
		_Anomalie = EncodeToBit(_Liste)
		' Runs DMM.Nombre times, so a count of 3 saves three passages and writes three report
		' lines, while 0 saves and reports nothing. The debit balance is read again on each pass,
		' not once before the loop.
		For _Index = 1 To DMM.Nombre
			' Without an article list the passage is saved with act type PassageCafet and
			' DMM.PltStd. With a list, the article overload is used instead.
			If DMM.ListeArticlesCafet Is Nothing Then
				_BResutat = Resto.SavePassageCafet(_Hote_Id, _
												   Acte.PassageCafet, _
												   DMM.Usage, _
												   DMM.Montant, _
												   DMM.Date_Action, _
												   _ModeRepas, _
												   _Regime_Id, _
												   DMM.Borne, _
												   _CompteDebit, _
												   _CompteCredit, _
												   Journal.GetSoldeCompte(_CompteDebit, _Hote_Id), _
												   _Tarif.ToString, _
												   _masque, _
												   _Anomalie, _
												   DMM.Detail, _
												   False, _
												   GetNumSerie.ToString, _
												   DMM.Aide, _
												   DMM.PltStd)
			Else
				Dim _ModuleForfait As Integer
				' The forfait module is only sent in forfait meal mode, and a DBNull module
				' becomes 0. Every other mode sends 0.
				If _ModeRepas = Mode.Forfait Then
					_ModuleForfait = CType(SiDbNull(_DsHote.Tables(0).Rows(0).Item("HoteProfil_Forfait_Module"), RetourDbNull.Zero), Integer)
				Else
					_ModuleForfait = 0
				End If
				' Runs inside the loop, so the article total is computed again before each
				' passage, using the usage returned by GetTarif.
				CalculMontantTotalArticlesCafet(_Usage)
				' This overload receives the article list in place of the act type, and ends with
				' the forfait module and the fixed values -1, -1 and False instead of DMM.PltStd.
				_BResutat = Resto.SavePassageCafet( _
				   _Hote_Id, _
				   DMM.ListeArticlesCafet, _
				   DMM.Usage, _
				   DMM.Montant, _
				   DMM.Date_Action, _
				   _ModeRepas, _
				   _Regime_Id, _
				   DMM.Borne, _
				   _CompteDebit, _
				   _CompteCredit, _
				   Journal.GetSoldeCompte(_CompteDebit, _Hote_Id), _
				   _Tarif.ToString, _
				   _masque, _
				   _Anomalie, _
				   DMM.Detail, _
				   False, _
				   GetNumSerie.ToString, _
				   DMM.Aide, _
				   _ModuleForfait, _
				   -1, _
				   -1, _
				   False)
			End If
			' On success, an event carrying the action date is logged on the host record. The
			' report line shows surname, first name and the amount converted by AmountToDecimal,
			' followed by the currency symbol.
			If _BResutat Then
				SetEvenFiche(_Hote_Id, Acte.PassageCafet, "Ajout d'un passage manuel (collectif) pour le " & DMM.Date_Action.ToShortDateString)
				_Rapport.Add(_DsHote.Tables(0).Rows(0).Item("Hote_Elenom") & " " & _
						   _DsHote.Tables(0).Rows(0).Item("Hote_Elepre") & _
		   " (" & AmountToDecimal(DMM.Montant) & " " & GetCurrencySymbol() & ")")
			Else
				' A failed save does not end the loop, so the remaining passages are still
				' attempted, and each failure gets its own red line.
				_Rapport.Add("Erreur lors de l'ajout d'un passage pour " & _
						  _DsHote.Tables(0).Rows(0).Item("Hote_Elenom") & " " & _
						  _DsHote.Tables(0).Rows(0).Item("Hote_Elepre") & _
						" (" & AmountToDecimal(DMM.Montant) & " " & GetCurrencySymbol() & ")", _
					   System.Drawing.Color.Red)
			End If
		Next _Index
	End Sub
#End Region

	''' <summary>
	''' Builds a comma-separated list of the Journal_Num_Serie values of the selected rows, so
	''' serials 12 and 15 give "12,15". It returns False when IsRepasFacture reports a billed meal
	''' for that list. With no selection the check is skipped and True is returned.
	''' </summary>
	Private Function IsCafetPassageSupprimable() As Boolean

		Dim _Where As String = ""
		Dim _Row As Infragistics.Win.UltraWinGrid.UltraGridRow

		For Each _Row In grdHistoResto.Selected.Rows
			If _Where.Length > 0 Then _Where &= ","
			_Where &= _Row.Cells("Journal_Num_Serie").Text
		Next

		If _Where.Length > 0 Then
			If IsRepasFacture(_Where) Then Return False
		End If

		Return True

	End Function

	''' <summary>
	''' Formats grdHistoResto after binding. Band indexes 0 to 3 must match the Jour, Usage, Hote
	''' and Conso tables related in SelectHistoCafet.
	''' </summary>
	Private Sub ModifGridHistoCafet()

		Dim band, bandJour, bandUsage, bandHote, bandConso As Infragistics.Win.UltraWinGrid.UltraGridBand
		Dim colonne As Infragistics.Win.UltraWinGrid.UltraGridColumn
		Dim rowJour, rowUsage, rowHote As Infragistics.Win.UltraWinGrid.UltraGridRow

		bandJour = grdHistoResto.Bands(0)
		bandUsage = grdHistoResto.Bands(1)
		bandHote = grdHistoResto.Bands(2)
		bandConso = grdHistoResto.Bands(3)

		' When the reservation application is active, an image column is added to the host band.
		' ClearUnbound runs first, so calling this again after a refresh does not add a second
		' column.
		If ListAppli(Appli.Reserv).IsActivate Then
			bandHote.Columns.ClearUnbound()
			bandHote.Columns.Add("RepasNonReserve")
			bandHote.Columns("RepasNonReserve").DataType = GetType(Byte())
			bandHote.Columns("RepasNonReserve").Width = 90
			bandHote.Columns("RepasNonReserve").Editor = New Infragistics.Win.EmbeddableImageRenderer
		End If

		' Runs after the unbound column is added, so that column also gets a caption from
		' rmLibelle.
		For Each band In grdHistoResto.Bands
			For Each colonne In band.Columns
				colonne.Header.Caption = rmLibelle.GetString(Name & "." & colonne.Key)
			Next colonne
		Next band

		' Jour and Journal_Usage only serve as relation keys to the parent rows. The ids, serial
		' and anomaly stay in the data for relations, the deletion check and the image test below.
		bandUsage.Columns("Jour").Hidden = True

		bandHote.Columns("Jour").Hidden = True
		bandHote.Columns("Journal_Usage").Hidden = True
		bandHote.Columns("Journal_Piece").Hidden = True
		bandHote.Columns("Journal_Num_Serie").Hidden = True
		bandHote.Columns("Journal_Anomalie").Hidden = True
		bandHote.Columns("Hote_Id").Hidden = True
		bandHote.Columns("Journal_Id").Hidden = True

		bandConso.Columns("Journal_Id").Hidden = True

		' Usage codes are shown as labels from ListeUsage in a drop-down list, with the button
		' shown only when a cell is active.
		bandUsage.Columns("Journal_Usage").ValueList = ListeUsage(Appli.Resto)
		bandUsage.Columns("Journal_Usage").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
		bandUsage.Columns("Journal_Usage").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
		bandJour.Columns("Total_Jour").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
		bandUsage.Columns("Total_Usage").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
		bandHote.Columns("Hote_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
		bandHote.Columns("Heure").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
		bandHote.Columns("JournalResto_Borne").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

		bandConso.Columns("conso_qte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
		bandConso.Columns("conso_mnt").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

		grdHistoResto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
		bandJour.Columns("Jour").SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Ascending

		bandUsage.Columns("Journal_Usage").Width = 110

		' Walks day, usage and host rows through ChildBands(0). A host row gets the cancel image
		' when its Journal_Anomalie mask has the PassageSaisiReapprovisionementDirect bit set. A
		' DBNull anomaly counts as 0, so its cell is cleared.
		If ListAppli(Appli.Reserv).IsActivate Then
			For Each rowJour In grdHistoResto.Rows
				For Each rowUsage In rowJour.ChildBands(0).Rows
					For Each rowHote In rowUsage.ChildBands(0).Rows
						If IsBitTrue(CLng(SiDbNull(rowHote.Cells("Journal_Anomalie").Value, RetourDbNull.Zero)), Anomalie.PassageSaisiReapprovisionementDirect) Then
							rowHote.Cells("RepasNonReserve").Appearance.ImageHAlign = Infragistics.Win.HAlign.Right
							rowHote.Cells("RepasNonReserve").Appearance.ImageVAlign = Infragistics.Win.VAlign.Bottom
							grdHistoResto.InsertCellImage(rowHote.Cells("RepasNonReserve"), Graphisme.Image.GetFromRessource("VELRELIA.Ressources.annuler.gif"))
						Else
							rowHote.Cells("RepasNonReserve").Value = System.DBNull.Value
						End If
					Next rowHote
				Next rowUsage
			Next rowJour

		End If

		' Upper levels allow a single selection while host rows allow extended multi-selection,
		' which is what IsCafetPassageSupprimable iterates.
		grdHistoResto.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
		bandHote.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended

		grdHistoResto.UpdateData()
		grdHistoResto.Pyjama()

	End Sub

	''' <summary>
	''' Builds the filter appended after "WHERE TSC_Journal.Journal_Passage_Ok" in each history
	''' query. Its shape is: date bounds AND ((host establishment AND act AND optional filter) OR
	''' optional disposable card branch).
	''' </summary>
	Private Function RequeteWhere() As String

		Dim RequeteWhere_, ActesHisto, WhereEtab As String

		ActesHisto = Acte.PassageCafet

		' A value of 0 means every establishment in Autorisation.GetListEtab; any other value
		' restricts to that one. WhereEtab has no table prefix, so it can follow both TSF_Hote.
		' and TSF_JetDistrib.
		If cboHistoEtab.Value = 0 Then
			WhereEtab = "Etab_Id IN (" & Autorisation.GetListEtab & ") "
		Else
			WhereEtab = "Etab_Id = " & Me.cboHistoEtab.Value & " "
		End If

		' The end bound adds one day and is exclusive, so a period from the 1st to the 3rd gives
		' ">= 1st AND < 4th" and includes all of the 3rd.
		RequeteWhere_ = vbTab & "AND TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(tsPeriodeHisto.DateDebut.ToShortDateString) & " "
		RequeteWhere_ &= vbTab & "AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(tsPeriodeHisto.DateFin.AddDays(1).ToShortDateString) & " "

		RequeteWhere_ &= vbTab & "AND ((TSF_Hote." & WhereEtab & " "

		RequeteWhere_ &= vbTab & "AND TSC_Journal.Journal_Acte IN (" & ActesHisto & ") "

		' filterHistorique conditions sit inside the host branch's parentheses, so they never
		' restrict the disposable card branch.
		If filterHistorique.Checked Then
			RequeteWhere_ &= filterHistorique.WhereValue
		End If

		RequeteWhere_ &= ") "

		' Passages on disposable cards have no host row, so they are matched through the
		' distributor's establishment instead of TSF_Hote.
		If chkHistoCafetCJ.Checked = True Then
			RequeteWhere_ &= vbTab & "OR (TSC_Journal.Journal_Acte = " & Acte.PassageCafet & " "
			RequeteWhere_ &= vbTab & vbTab & "AND TSC_Journal.Jet_Id IN ("
			RequeteWhere_ &= vbTab & vbTab & vbTab & "SELECT Jet_Id "
			RequeteWhere_ &= vbTab & vbTab & vbTab & "FROM TSF_Jet "
			RequeteWhere_ &= vbTab & vbTab & vbTab & vbTab & "INNER JOIN TSF_JetDistrib ON Tsf_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
			RequeteWhere_ &= vbTab & vbTab & vbTab & "WHERE TSF_JetDistrib." & WhereEtab & ")) "
		End If

		RequeteWhere_ &= ") "

		Return RequeteWhere_

	End Function

#Region "Remplissage du grid historique"

	''' <summary>
	''' Runs the day, usage, host and consumption queries in that order on one open connection. The
	''' first failure shows the database error and leaves the grid unchanged. The cursor is restored
	''' on every path.
	''' </summary>
	Private Sub SelectHistoCafet()

		Dim _ColHoteJour, _ColHoteUsage As DataColumn
		Dim _Relation As DataRelation
		Dim _Ds As New DataSet
		Dim _ColUsageJour, _ColUsageUsage As DataColumn
		Dim _ColsEnfant(), _ColsParent() As DataColumn
		Dim _Sql As String

		Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

		If Not BDD.Open Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
		Else
			'Jours
			_Sql = "SELECT TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour, "
			' Counts distinct serial numbers, so journal rows sharing one serial count as a single
			' passage.
			_Sql &= vbTab & "COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS Total_Jour "
			_Sql &= "FROM TSC_Journal "
			_Sql &= vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
			_Sql &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
			_Sql &= vbTab & "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
			_Sql &= vbTab & "LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
			_Sql &= "WHERE TSC_Journal.Journal_Passage_Ok "
			_Sql &= RequeteWhere()
			' Jour is a DD/MM/YY string, so this order is textual and sorts by day digits before
			' month.
			_Sql &= "GROUP BY Jour "
			_Sql &= "ORDER BY Jour "

			If Not BDD.ExecuteSelect(_Sql, "Jour", _Ds, False) Then
				MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Else
				'Usages
				_Sql = "SELECT TSC_Journal.Journal_Usage, COUNT(DISTINCT TSC_Journal.Journal_Num_Serie) AS Total_Usage," & vbTab
				_Sql &= vbTab & "TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour "
				_Sql &= "FROM TSC_Journal "
				_Sql &= vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
				_Sql &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
				_Sql &= vbTab & "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
				_Sql &= vbTab & "LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
				_Sql &= "WHERE TSC_Journal.Journal_Passage_Ok "
				_Sql &= RequeteWhere()
				' Grouped by usage and day so that each row can be parent to host rows through the
				' two-column key of relB.
				_Sql &= "GROUP BY TSC_Journal.Journal_Usage, Jour "
				_Sql &= "ORDER BY TSC_Journal.Journal_Usage "

				If Not BDD.ExecuteSelect(_Sql, "Usage", _Ds, False) Then
					MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
				Else
					'Hôtes
					_Sql = "SELECT COALESCE(TSF_Hote.Hote_Id, TSF_Jet.Jet_Id) AS Hote_Id, COALESCE(TSF_Hote.Hote_Elenom, 'Carte Jetable ' || TSF_Jet.Jet_Utilisateur) AS Hote_Elenom, TSF_Hote.Hote_Elepre, "
					_Sql &= vbTab & "CASE COALESCE(TSF_Hote.Hote_EleCom, " & 3 & ") "
					_Sql &= vbTab & vbTab & "WHEN " & 0 & " THEN '" & rmTypeHote.GetString(CStr(0)) & "' "
					_Sql &= vbTab & vbTab & "WHEN " & 1 & " THEN '" & rmTypeHote.GetString(CStr(1)) & "' "
					_Sql &= vbTab & vbTab & "WHEN " & 2 & " THEN '" & rmTypeHote.GetString(CStr(2)) & "' "
					_Sql &= vbTab & vbTab & "WHEN " & 3 & " THEN '" & rmTypeHote.GetString(CStr(3)) & "' "
					_Sql &= vbTab & "END AS Hote_EleCom, "
					_Sql &= vbTab & "TSF_Division.Division_Divcod, "
					_Sql &= vbTab & "COALESCE(TSF_Hote.Hote_Carte, TSF_Jet.Jet_CJ) AS Hote_Carte, "
					_Sql &= vbTab & "TSC_Journal.Journal_Usage, TSC_Journal.Journal_Piece, "
					_Sql &= vbTab & "TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'DD/MM/YY') AS Jour, "
					_Sql &= vbTab & "TO_CHAR(TSC_Journal.Journal_Date_Heure_Action, 'HH24:MI:SS') AS Heure, "
					_Sql &= vbTab & "TSC_JournalResto.JournalResto_Borne, "
					_Sql &= vbTab & "TSC_Journal.Journal_Id, TSC_Journal.Journal_Num_Serie, TSC_Journal.Journal_Anomalie "
					_Sql &= "FROM TSC_Journal "
					_Sql &= vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
					_Sql &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
					_Sql &= vbTab & "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
					_Sql &= vbTab & "LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
					_Sql &= vbTab & "LEFT JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
					_Sql &= "WHERE TSC_Journal.Journal_Passage_Ok "
					_Sql &= RequeteWhere()
					_Sql &= "ORDER BY TSC_Journal.Journal_Usage, Hote_Elenom, Hote_Elepre "

					If Not BDD.ExecuteSelect(_Sql, "Hote", _Ds, False) Then
						MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
					Else
						'Consommations
						_Sql = "SELECT TSC_Journal.Journal_Id, CFT_Conso.Conso_Article, COUNT(*) AS Conso_Qte, TO_CHAR(FLOAT4(SUM(CFT_Conso.Conso_Mnt)) / 100 , '9999990D99') AS Conso_Mnt "
						_Sql &= "FROM CFT_Conso "
						_Sql &= " LEFT JOIN TSC_Journal ON CFT_Conso.Journal_Id = TSC_Journal.Journal_Id "
						_Sql &= vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
						_Sql &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
						_Sql &= vbTab & "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
						_Sql &= vbTab & "LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
						_Sql &= vbTab & "LEFT JOIN TSF_Jet ON TSF_Jet.Jet_Id = TSC_Journal.Jet_Id "
						_Sql &= "WHERE TSC_Journal.Journal_Passage_Ok "
						_Sql &= RequeteWhere()
						_Sql &= "GROUP BY TSC_Journal.Journal_Id, CFT_Conso.Conso_Article "

						If Not BDD.ExecuteSelect(_Sql, "Conso", _Ds, False) Then
							MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
						ElseIf Not BDD.Close Then
							MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
						Else
							'Relations
							_Relation = New DataRelation("relA", _Ds.Tables("Jour").Columns("Jour"), _Ds.Tables("Usage").Columns("Jour"))
							_Ds.Relations.Add(_Relation)

							_ColUsageJour = _Ds.Tables("Usage").Columns("Jour")
							_ColHoteJour = _Ds.Tables("Hote").Columns("Jour")
							_ColUsageUsage = _Ds.Tables("Usage").Columns("Journal_Usage")
							_ColHoteUsage = _Ds.Tables("Hote").Columns("Journal_Usage")
							_ColsParent = New DataColumn(1) {}
							_ColsEnfant = New DataColumn(1) {}
							_ColsEnfant(0) = _ColHoteUsage
							_ColsEnfant(1) = _ColHoteJour
							_ColsParent(0) = _ColUsageUsage
							_ColsParent(1) = _ColUsageJour
							_Relation = New DataRelation("relB", _ColsParent, _ColsEnfant)
							_Ds.Relations.Add(_Relation)

							_Relation = New DataRelation("relC", _Ds.Tables("Hote").Columns("Journal_Id"), _Ds.Tables("Conso").Columns("Journal_Id"))
							_Ds.Relations.Add(_Relation)

							' Binding and formatting run between BeginUpdate and EndUpdate, and
							' bands 0 and 1 are reset before ModifGridHistoCafet applies its
							' layout.
							grdHistoResto.BeginUpdate()
							grdHistoResto.DataSource = _Ds
							grdHistoResto.DataBind()
							grdHistoResto.Bands(0).Reset()
							grdHistoResto.Bands(1).Reset()
							ModifGridHistoCafet()
							grdHistoResto.EndUpdate()
						End If
					End If
				End If
			End If
		End If

		Cursor.Current = Affichage.Curseur(Curseurs.Defaut)

	End Sub

#End Region '"Remplissage du grid historique"

#End Region 'Historique


#Region " Edition "

#Region "Changement de mode de edition"
	''' <summary>
	''' With Saisie True, every tab except the selected one is disabled. With False, all tabs are
	''' enabled again. The Select Case branches are empty.
	''' </summary>
	Private Sub ModeControlEdition(ByVal Saisie As Boolean)

		Dim _Tab As Infragistics.Win.UltraWinTabControl.UltraTab

		For Each _Tab In tabEdition.Tabs
			If _Tab.Selected Then
				_Tab.Enabled = True
			Else
				_Tab.Enabled = Not Saisie
			End If
		Next _Tab

		Select Case tabEdition.SelectedTab.Key

			Case "Passage"

			Case "Article"

			Case "Synthese"

		End Select

	End Sub
#End Region '"Changement de mode de edition"


#Region "Chargement de"

	''' <summary>
	''' Marks the selected tab through its Tag and loads its page by key. It then loads the printers
	''' and calls ModeControlEdition(False), so every tab ends up enabled.
	''' </summary>
	Private Sub ChargeTabEdition()

        tabEdition.SelectedTab.Tag = True
		Select Case tabEdition.SelectedTab.Key
			Case "Passage"
				ChargeTabPageEditionPassage()
			Case "Article"
				ChargeTabPageEditionArticle()
			Case "Synthese"
				ChargeTabPageEditionSynthese()
		End Select
		cboImprimante.Charger()
		ModeControlEdition(False)

	End Sub

	''' <summary>
	''' Fills the given select grid with cash registers ordered by number, taking captions from
	''' rmLibelle under the form name. Widths are set after Charger, which creates the columns.
	''' </summary>
	Private Sub SelectListeEditionCaisse(ByVal grd As TS_SelectGrid)

		Dim _Sql As String

		Cursor.Current = Affichage.Curseur(Curseurs.Sablier)
		_Sql = "SELECT Caisse_Id, Caisse_Num, Caisse_Lib"
		_Sql &= " FROM CFT_Caisse "
		_Sql &= " ORDER BY Caisse_Num "

		grd.Charger(_Sql, Name, rmLibelle)
		grd.Bands(0).Columns("Caisse_Num").Width = 60
		grd.Bands(0).Columns("Caisse_Lib").Width = 100
		Cursor.Current = Affichage.Curseur(Curseurs.Defaut)

	End Sub
#End Region 'Chargement de Edition

#End Region 'Edition

End Class
