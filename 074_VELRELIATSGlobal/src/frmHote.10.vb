Imports System.Drawing.Imaging
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.TSCompta

Partial Public Class frmHote
	Inherits VELRELIA.Forms.FormTS

#Region "Variables"

#End Region

#Region "Controles"

#End Region

#Region "Procedures"

	''' <summary>
	''' Rebuilds the host list for the current sort, establishment and filter, then positions
	''' the navigation bar on Id. Setting forcerRefresh to True reloads even when the row count
	''' and host are unchanged.
	''' </summary>
	Private Sub SelectListeHote(ByVal Id As Integer, Optional ByVal forcerRefresh As Boolean = False)

		'***************************************************************
		' Objectif: Initialiser la liste des hôtes
		'***************************************************************

		Dim sSQL As String = ""
		NavBarHote.Connexion = BDD

		' Each sort option repeats the whole WHERE clause, so a change to filtering has to be
		' made in all nine cases. A value outside 1 to 9 leaves sSQL empty.
		Select Case CInt(cboTri.DataValue)
			Case 1 'Nom prenom
				sSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Carte "
				sSQL &= "FROM TSF_Hote "
				sSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
				sSQL &= "WHERE TSF_Hote.Hote_Supprime = False "
				sSQL &= "	AND TSF_Hote.Hote_Cache = False "
				sSQL &= "	AND TSF_Hote.Hote_EleCom = " & CInt(_Hote_EleCom) & " "
				' When outgoing divisions are hidden, hosts in an outgoing division are
				' excluded. Hosts with no division are still kept, which is why TSF_Division
				' is LEFT JOINed.
				If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
					sSQL &= "	AND ((TSF_Hote.Division_Id IS NOT Null "
					sSQL &= "			AND TSF_Division.Division_Sortante = False) "
					sSQL &= "		OR TSF_Hote.Division_Id IS Null) "
				End If
				' A value of 0 means no specific establishment is chosen, so the list covers
				' every establishment the user is authorised for.
				If Me.cboFiltreEtab.Value <> 0 Then
					sSQL &= "	AND TSF_Hote.Etab_Id = " & Me.cboFiltreEtab.Value & " "
				Else
					sSQL &= "	AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
				End If
				' WhereValue is appended as it stands after the other conditions, so it has to
				' begin with its own connector, such as AND.
				If filterHote.Checked Then sSQL &= filterHote.WhereValue & " "
				' The chosen order (ascending or descending) applies only to the first sort
				' key. The tie-breaking name columns are always ascending. The same holds in
				' every case below.
				sSQL &= "ORDER BY TSF_Hote.Hote_EleNom " & If(cboTri.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_ElePre "

			Case 2 'Prenom Nom
				sSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Carte "
				sSQL &= "FROM TSF_Hote "
				sSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
				sSQL &= "WHERE TSF_Hote.Hote_Supprime = False "
				sSQL &= "	AND TSF_Hote.Hote_Cache = False "
				sSQL &= "	AND TSF_Hote.Hote_EleCom = " & CInt(_Hote_EleCom) & " "
				If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
					sSQL &= "	AND ((TSF_Hote.Division_Id IS NOT Null "
					sSQL &= "			AND TSF_Division.Division_Sortante = False) "
					sSQL &= "		OR TSF_Hote.Division_Id IS Null) "
				End If
				If Me.cboFiltreEtab.Value <> 0 Then
					sSQL &= "	AND TSF_Hote.Etab_Id = " & Me.cboFiltreEtab.Value & " "
				Else
					sSQL &= "	AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
				End If
				If filterHote.Checked Then sSQL &= filterHote.WhereValue & " "
				sSQL &= "ORDER BY TSF_Hote.Hote_ElePre " & If(cboTri.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom "

			Case 3 'Division
				sSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Carte "
				sSQL &= "FROM TSF_Hote "
				sSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
				sSQL &= "WHERE TSF_Hote.Hote_Supprime = False "
				sSQL &= "	AND TSF_Hote.Hote_Cache = False "
				sSQL &= "	AND TSF_Hote.Hote_EleCom = " & CInt(_Hote_EleCom) & " "
				If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
					sSQL &= "	AND ((TSF_Hote.Division_Id IS NOT Null "
					sSQL &= "			AND TSF_Division.Division_Sortante = False) "
					sSQL &= "		OR TSF_Hote.Division_Id IS Null) "
				End If
				If Me.cboFiltreEtab.Value <> 0 Then
					sSQL &= "	AND TSF_Hote.Etab_Id = " & Me.cboFiltreEtab.Value & " "
				Else
					sSQL &= "	AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
				End If
				If filterHote.Checked Then sSQL &= filterHote.WhereValue & " "
				sSQL &= "ORDER BY Division_Divcod " & If(cboTri.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

			Case 4 ' Carte
				sSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Carte "
				sSQL &= "FROM TSF_Hote "
				sSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
				sSQL &= "WHERE TSF_Hote.Hote_Supprime = False "
				sSQL &= "	AND TSF_Hote.Hote_Cache = False "
				sSQL &= "	AND TSF_Hote.Hote_EleCom = " & CInt(_Hote_EleCom) & " "
				If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
					sSQL &= "	AND ((TSF_Hote.Division_Id IS NOT Null "
					sSQL &= "			AND TSF_Division.Division_Sortante = False) "
					sSQL &= "		OR TSF_Hote.Division_Id IS Null) "
				End If
				If Me.cboFiltreEtab.Value <> 0 Then
					sSQL &= "	AND TSF_Hote.Etab_Id = " & Me.cboFiltreEtab.Value & " "
				Else
					sSQL &= "	AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
				End If
				If filterHote.Checked Then sSQL &= filterHote.WhereValue & " "
				sSQL &= "ORDER BY TSF_Hote.Hote_Carte " & If(cboTri.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

			Case 5 ' Régime
				sSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Carte "
				sSQL &= "FROM TSF_Hote "
				sSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
				sSQL &= "WHERE TSF_Hote.Hote_Supprime = False "
				sSQL &= "	AND TSF_Hote.Hote_Cache = False "
				sSQL &= "	AND TSF_Hote.Hote_EleCom = " & CInt(_Hote_EleCom) & " "
				If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
					sSQL &= "	AND ((TSF_Hote.Division_Id IS NOT Null "
					sSQL &= "			AND TSF_Division.Division_Sortante = False) "
					sSQL &= "		OR TSF_Hote.Division_Id IS Null) "
				End If
				If Me.cboFiltreEtab.Value <> 0 Then
					sSQL &= "	AND TSF_Hote.Etab_Id = " & Me.cboFiltreEtab.Value & " "
				Else
					sSQL &= "	AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
				End If
				If filterHote.Checked Then sSQL &= filterHote.WhereValue & " "
				sSQL &= "ORDER BY TSF_Hote.Regime_Id " & If(cboTri.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

			Case 6 ' mode
				sSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Carte "
				sSQL &= "FROM TSF_Hote "
				sSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
				sSQL &= "WHERE TSF_Hote.Hote_Supprime = False "
				sSQL &= "	AND TSF_Hote.Hote_Cache = False "
				sSQL &= "	AND TSF_Hote.Hote_EleCom = " & CInt(_Hote_EleCom) & " "
				If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
					sSQL &= "	AND ((TSF_Hote.Division_Id IS NOT Null "
					sSQL &= "			AND TSF_Division.Division_Sortante = False) "
					sSQL &= "		OR TSF_Hote.Division_Id IS Null) "
				End If
				If Me.cboFiltreEtab.Value <> 0 Then
					sSQL &= "	AND TSF_Hote.Etab_Id = " & Me.cboFiltreEtab.Value & " "
				Else
					sSQL &= "	AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
				End If
				If filterHote.Checked Then sSQL &= filterHote.WhereValue & " "
				sSQL &= "ORDER BY TSF_Hote.Hote_Mode " & If(cboTri.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

			Case 7 ' oppositions
				' This case returns NbOppositions instead of Hote_Carte. The LEFT JOIN keeps
				' hosts with no objections in the list with a count of 0 instead of dropping
				' them.
				sSQL = "SELECT TSF_Hote.Hote_Id, COUNT (TSF_Opposition.Opposition_Id) AS NbOppositions "
				sSQL &= "FROM TSF_Hote "
				sSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
				sSQL &= "	LEFT JOIN TSF_Opposition ON TSF_Hote.Hote_Id = TSF_Opposition.Hote_Id "
				sSQL &= "WHERE TSF_Hote.Hote_Supprime = False "
				sSQL &= "	AND TSF_Hote.Hote_Cache = False "
				sSQL &= "	AND TSF_Hote.Hote_EleCom = " & CInt(_Hote_EleCom) & " "
				If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
					sSQL &= "	AND ((TSF_Hote.Division_Id IS NOT Null "
					sSQL &= "			AND TSF_Division.Division_Sortante = False) "
					sSQL &= "		OR TSF_Hote.Division_Id IS Null) "
				End If
				If Me.cboFiltreEtab.Value <> 0 Then
					sSQL &= "	AND TSF_Hote.Etab_Id = " & Me.cboFiltreEtab.Value & " "
				Else
					sSQL &= "	AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
				End If
				If filterHote.Checked Then sSQL &= filterHote.WhereValue & " "
				' The name columns are grouped because the ORDER BY below sorts on them after
				' the count.
				sSQL &= "GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
				sSQL &= "ORDER BY NbOppositions " & If(cboTri.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

			Case 8 ' Nom de la mere
				sSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Carte "
				sSQL &= "FROM TSF_Hote "
				sSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
				' This is an INNER JOIN, so hosts with no TSF_HoteInfos row drop out of the
				' list when sorting by a parent's name. The same applies to case 9.
				sSQL &= "	INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
				sSQL &= "WHERE TSF_Hote.Hote_Supprime = False "
				sSQL &= "	AND TSF_Hote.Hote_Cache = False "
				sSQL &= "	AND TSF_Hote.Hote_EleCom = " & CInt(_Hote_EleCom) & " "
				If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
					sSQL &= "	AND ((TSF_Hote.Division_Id IS NOT Null "
					sSQL &= "			AND TSF_Division.Division_Sortante = False) "
					sSQL &= "		OR TSF_Hote.Division_Id IS Null) "
				End If
				If Me.cboFiltreEtab.Value <> 0 Then
					sSQL &= "	AND TSF_Hote.Etab_Id = " & Me.cboFiltreEtab.Value & " "
				Else
					sSQL &= "	AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
				End If
				If filterHote.Checked Then sSQL &= filterHote.WhereValue & " "
				sSQL &= "ORDER BY TSF_HoteInfos.HoteInfos_EreNom " & If(cboTri.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

			Case 9 ' Nom du pere
				sSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Carte "
				sSQL &= "FROM TSF_Hote "
				sSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
				sSQL &= "	INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
				sSQL &= "WHERE TSF_Hote.Hote_Supprime = False "
				sSQL &= "	AND TSF_Hote.Hote_Cache = False "
				sSQL &= "	AND TSF_Hote.Hote_EleCom = " & CInt(_Hote_EleCom) & " "
				If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
					sSQL &= "	AND ((TSF_Hote.Division_Id IS NOT Null "
					sSQL &= "	AND TSF_Division.Division_Sortante = False) "
					sSQL &= "		OR TSF_Hote.Division_Id IS Null) "
				End If
				If Me.cboFiltreEtab.Value <> 0 Then
					sSQL &= "	AND TSF_Hote.Etab_Id = " & Me.cboFiltreEtab.Value & " "
				Else
					sSQL &= "	AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
				End If
				If filterHote.Checked Then sSQL &= filterHote.WhereValue & " "
				sSQL &= "ORDER BY TSF_HoteInfos.HoteInfos_EreNom_Bis " & If(cboTri.Ordre = VELRELIA.Global.OrdreTri.DESC, "DESC", "ASC") & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

		End Select

		' affichage
		Dim donnees As New DataSet
		If BDD.ExecuteSelect(sSQL, "hotes", donnees) Then
			' Reloading is skipped when the row count matches what the bar already holds, the
			' requested Id is the current host and no refresh is forced. Only the count is
			' compared, so a filter or sort change that returns the same number of rows is not
			' shown unless forcerRefresh is True. If the query fails, the error is shown and
			' loading goes on with the empty DataSet.
			If donnees.Tables(0).Rows.Count = NavBarHote.RecordCount AndAlso _Hote_Id = Id AndAlso forcerRefresh = False Then Exit Sub
		Else
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		End If

		NavBarHote.Charger(donnees, "Hote_Id", Id)

		' With an empty list, Identite is selected before the loop, because the loop leaves
		' the selected tab alone. That keeps Identite as the only enabled tab, so a new host
		' can still be entered.
		If NavBarHote.RecordCount = 0 Then
			Me.tabHote.SelectedTab = Me.tabHote.Tabs("Identite")
			For Each tabChild As Infragistics.Win.UltraWinTabControl.UltraTab In Me.tabHote.Tabs
				If tabChild.Selected = False Then tabChild.Enabled = False
			Next
			xgrpControlBarre.Enabled = False
			cmdModifierHote.Visible = False
			cmdSupprimerHote.Visible = False
			imgGarcon.Visible = False
			imgFille.Visible = False

			'Si on filtre sur un établissement on initialise la combo de création avec cet établissement
			If Me.cboFiltreEtab.Value <> 0 Then
				Me.cboEtab.Value = Me.cboFiltreEtab.Value
			End If
		Else
			' The selected tab is skipped here as well. It is already usable because it is
			' selected.
			For Each tabChild As Infragistics.Win.UltraWinTabControl.UltraTab In Me.tabHote.Tabs
				If tabChild.Selected = False Then tabChild.Enabled = True
			Next
			xgrpControlBarre.Enabled = True
			cmdModifierHote.Visible = True
			cmdSupprimerHote.Visible = True
		End If

	End Sub

	''' <summary>
	''' Loads whichever tab is selected by its key. A key not listed here loads nothing, but the
	''' display settings below are still applied.
	''' </summary>
	Private Sub ChargeTabHote()

		Me.tabHote.SelectedTab.Tag = True

		Select Case Me.tabHote.SelectedTab.Key

			Case "Identite"
				ChargeTabGeneral()

			Case "Configuration"
				ChargeTabConfiguration()

			Case "Self"
				ChargeTabPageSelf()

			Case "Reservation"
				ChargeTabPageReserv()

			Case "Cafeteria"
				ChargeTabPageCafet()

			Case "Retards"
				ChargeTabPageRetards()

			Case "Acces"
				ChargeTabPageAcces()

			Case "Photocopies"
				ChargeTabPagePhotocop()

			Case "Cles"
				ChargeTabPageCles()

			Case "Baux"
				ChargeTabPageBaux()

			Case "ArticleAVendre"
				ChargeTabPageArticleAVendre()

			Case "Sondage"
				ChargeTabPageSondage()

		End Select

		' These visibility settings are applied again every time a tab is loaded, so a
		' configuration change takes effect on the next tab load.
		ClockAnalog.Visible = ConfigTS.Value("bVisuPendule", False)
		Me.pnlPhoto.Visible = CBool(ConfigTS.Value("bVisuPhoto"))

		Dim bFiltreGeneral As Boolean = ConfigTS.Value("bVisuFiltreGeneral", False)
		' When the general filter is hidden, it is also unchecked. Otherwise a filter the user
		' cannot see would still restrict the list in SelectListeHote.
		filterHote.Visible = bFiltreGeneral
		' init a false si elle est masquée
		If bFiltreGeneral = False Then filterHote.Checked = False

	End Sub

	Private Sub ChargeTabPageSelf()

		' The child control is created once, on the first load of this tab, and added to the
		' page once. Later calls only refresh its properties and reload it.
		If ctrlHoteSelf Is Nothing Then

			ctrlHoteSelf = New VELRELIA.TSResto.TS_HoteSelf
			' The control stays hidden until ChargeSelf has run, so its contents are not shown
			' before they are loaded.
			ctrlHoteSelf.Visible = False

			ctrlHoteSelf.Location = New System.Drawing.Point(-1, 0)
			ctrlHoteSelf.Name = "ctrlHoteSelf"
			ctrlHoteSelf.Size = New System.Drawing.Size(578, 549)
			Me.tabPageSelf.Controls.Add(ctrlHoteSelf)

		End If

		' All host values are copied from the form's current controls before ChargeSelf is
		' called.
		ctrlHoteSelf.Hote_Id = Me._Hote_Id

		ctrlHoteSelf.Etab_Id = Me.cboEtab.Value
		ctrlHoteSelf.Hote_EleCom = Me._Hote_EleCom
		ctrlHoteSelf.Hote_Mode = Me.cboMode.Value
		ctrlHoteSelf.Hote_Regime = Me.cboRegime.Value
		ctrlHoteSelf.Hote_Fiche_Bloque = Me.chkFicheBloque.Checked
		ctrlHoteSelf.DivisionSortante = Me.cboDivision.DivisionSortante
		ctrlHoteSelf.Carte_Pass = Me.ctrlHoteIdentite.CartePassChecked

		ctrlHoteSelf.DateDebutAnneeSco = Me.DateDebutAnneeSco
		ctrlHoteSelf.DateFinAnneeSco = Me.DateFinAnneeSco

		ctrlHoteSelf.ChargeSelf()
		ctrlHoteSelf.Visible = True

	End Sub

	Private Sub ChargeTabPageReserv()

		' Same lazy creation as the self tab. The control is built once and then only
		' refreshed.
		If ctrlHoteReserv Is Nothing Then

			ctrlHoteReserv = New VELRELIA.TSReserv.TS_HoteReserv
			ctrlHoteReserv.Visible = False

			ctrlHoteReserv.Location = New System.Drawing.Point(-1, 0)
			ctrlHoteReserv.Name = "ctrlHoteReserv"
			ctrlHoteReserv.Size = New System.Drawing.Size(578, 549)
			Me.tabPageReservation.Controls.Add(ctrlHoteReserv)

		End If

		ctrlHoteReserv.Hote_Id = Me._Hote_Id

		' Unlike the self tab, the reservation control is not given the mode, regime, outgoing
		' division or school-year dates.
		ctrlHoteReserv.Etab_Id = Me.cboEtab.Value
		ctrlHoteReserv.Hote_EleCom = Me._Hote_EleCom
		ctrlHoteReserv.Hote_Fiche_Bloque = Me.chkFicheBloque.Checked
		ctrlHoteReserv.Carte_Pass = Me.ctrlHoteIdentite.CartePassChecked

		ctrlHoteReserv.ChargeReservation()
		ctrlHoteReserv.Visible = True

	End Sub

	Private Sub ChargeTabPageCafet()

		' Same lazy creation as the self tab. The control is built once and then only
		' refreshed.
		If ctrlHoteCafet Is Nothing Then

			ctrlHoteCafet = New VELRELIA.TSResto.TS_HoteCafet
			ctrlHoteCafet.Visible = False

			ctrlHoteCafet.Location = New System.Drawing.Point(-1, 0)
			ctrlHoteCafet.Name = "ctrlHoteCafet"
			ctrlHoteCafet.Size = New System.Drawing.Size(578, 549)
			Me.tabPageCafeteria.Controls.Add(ctrlHoteCafet)

		End If

		ctrlHoteCafet.Hote_Id = Me._Hote_Id

		ctrlHoteCafet.Etab_Id = Me.cboEtab.Value
		ctrlHoteCafet.Hote_EleCom = Me._Hote_EleCom
		ctrlHoteCafet.Hote_Mode = Me.cboMode.Value
		ctrlHoteCafet.Hote_Regime = Me.cboRegime.Value
		ctrlHoteCafet.Hote_Fiche_Bloque = Me.chkFicheBloque.Checked
		ctrlHoteCafet.DivisionSortante = Me.cboDivision.DivisionSortante
		ctrlHoteCafet.Carte_Pass = Me.ctrlHoteIdentite.CartePassChecked

		' Only the start of the school year is passed here. The end date goes only to the self
		' control.
		ctrlHoteCafet.DateDebutAnneeSco = Me.DateDebutAnneeSco

		ctrlHoteCafet.ChargeCafet()
		ctrlHoteCafet.Visible = True

	End Sub

#End Region

End Class
