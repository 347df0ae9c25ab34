' Handles the access tab of the host control: it checks the date ranges entered for reader access,
' builds a summary grid of active readers that marks those the host can use, and loads and saves
' the groups the host belongs to. The reader summary and the group list follow the same path: a
' query fills the grid, a layout step reshapes the columns, and a second query, filtered on the
' shared _Hote_Id, marks or checks rows before a descending sort. Group changes are written
' through the shared BDD object by deleting and then re-inserting rows inside one transaction.
' Each tab's Tag records whether it has been loaded, and ResetTab clears every one of these
' markers.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinGrid.ColScrollRegion
Imports Infragistics.Win.UltraWinGrid.RowScrollRegion
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.Misc
Imports VELRELIA.Global
Imports VELRELIA.Configuration
Imports VELRELIA.Affichage
Imports VELRELIA.Graphisme
Imports System.Resources
Imports VELRELIA.ControlsActif

Partial Public Class TS_HoteAcces
    Inherits System.Windows.Forms.UserControl

	' Ressource : Libellés tab

	Private Function IsSaisieValideAccesLecteur() As Boolean
		' Only rows whose Select_Lecteur is true and whose two dates are present and parse as
		' dates are compared. The first row whose start is after its end gets the focus and the
		' message. Equal dates pass because only a Compare result above zero fails, so a start of
		' 10/05 against an end of 09/05 gives 1 and is rejected.
		For Each row As UltraGridRow In grdAccesLecteur.Rows
            If CBool(row.Cells("Select_Lecteur").Value) AndAlso _
               Not IsDBNull(row.Cells("Date_Debut").Value) AndAlso Not IsDBNull(row.Cells("Date_Fin").Value) AndAlso _
               IsDate(row.Cells("Date_Debut").Value) AndAlso IsDate(row.Cells("Date_Fin").Value) AndAlso _
               Date.Compare(CDate(row.Cells("Date_Debut").Value), CDate(row.Cells("Date_Fin").Value)) > 0 Then
                grdAccesLecteur.CellFocus(row.Cells("Date_Debut"), "La date de début ne peut être supérieure à la date de fin de période.")
                Return False
            End If
		Next

		' Reached when no row fails, and also when the grid is empty.
		Return True
	End Function

#Region " Code concernant l'onglet Accès > Récapitulatif des lecteurs "

	''' <summary>
	''' The order of calls matters here: ModifGridRecapLecteur must add the Select_Lecteur column
	''' before RecapDroitsLecteurs writes into it and before ShowSelect targets it.
	''' </summary>
	Private Sub SelectRecapLecteur()
		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

		Dim sqlRequest As String

		sqlRequest = "SELECT Lecteur_Id, Lecteur_Lib,"
		' These aliases must match those in the union query of RecapDroitsLecteurs, because both
		' sides are read by the same names Grille_Lun to Grille_Dim.
		sqlRequest &= "   Lecteur_Grille_Lun As Grille_Lun,"
		sqlRequest &= "	Lecteur_Grille_Mar As Grille_Mar,"
		sqlRequest &= "	Lecteur_Grille_Mer As Grille_Mer,"
		sqlRequest &= "	Lecteur_Grille_Jeu As Grille_Jeu,"
		sqlRequest &= "	Lecteur_Grille_Ven As Grille_Ven,"
		sqlRequest &= "	Lecteur_Grille_Sam As Grille_Sam,"
		sqlRequest &= "	Lecteur_Grille_Dim As Grille_Dim "
		sqlRequest &= " FROM ACC_Lecteur "
		sqlRequest &= "	WHERE Lecteur_Actif = True "
		sqlRequest &= " ORDER BY Lecteur_Lib "

		' Initialise le contenu du grid
		grdRecapLecteur.BeginUpdate()
		grdRecapLecteur.RempliGrid(sqlRequest, True, False, False, False)

		' Modifie la grid pour qu'elle s'adapte au cas
		ModifGridRecapLecteur()

		' Fait le récapitulatif des droits lecteurs
		RecapDroitsLecteurs()

		' Place le focus sur la première cellule de sélection
		grdRecapLecteur.ShowSelect("Select_Lecteur")

        ' The BeginUpdate/EndUpdate pair holds back repainting while columns, images, cell values
        ' and the sort are changed.
        grdRecapLecteur.EndUpdate()

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
	End Sub

	Private Sub ModifGridRecapLecteur()
		Dim bndBand As UltraGridBand = grdRecapLecteur.Bands(0)

		' Libellés des colonnes
		Dim col As UltraGridColumn
		' The caption key is "TS_HoteAcces." plus the column key, for example
		' "TS_HoteAcces.Lecteur_Lib". The loop runs before Select_Lecteur is added, so that column
		' keeps the empty caption given by Add.
		For Each col In bndBand.Columns
			col.Header.Caption = rmLibelle.GetString("TS_HoteAcces." + col.Key)
		Next

		' Rend invisible le champ ID
		bndBand.Columns("Lecteur_Id").Hidden = True
		' The seven day-grid columns stay in the grid as hidden carriers for the values merged by
		' RecapDroitsLecteurs.
		bndBand.Columns("Grille_Lun").Hidden = True
		bndBand.Columns("Grille_Mar").Hidden = True
		bndBand.Columns("Grille_Mer").Hidden = True
		bndBand.Columns("Grille_Jeu").Hidden = True
		bndBand.Columns("Grille_Ven").Hidden = True
		bndBand.Columns("Grille_Sam").Hidden = True
		bndBand.Columns("Grille_Dim").Hidden = True

		' Ajoute une colonne pour la première colonne de selection
		bndBand.Columns.ClearUnbound()
		' ClearUnbound first removes the unbound column left by an earlier load, so this key can
		' be added again on every reload.
		bndBand.Columns.Add("Select_Lecteur", "")
		' This column receives either the ok2.gif image or DBNull in RecapDroitsLecteurs, and that
		' difference is what the later sort works on.
		bndBand.Columns("Select_Lecteur").DataType = GetType(Byte())
		bndBand.Columns("Select_Lecteur").Header.VisiblePosition = 0

		' Supprime les sélecteurs de ligne et la sélection de lignes
		grdRecapLecteur.RowSelectors = DefaultableBoolean.False
		grdRecapLecteur.Bands(0).Override.SelectTypeRow = SelectType.None

		' Adapte la largeur des colonnes
		bndBand.Columns("Select_Lecteur").Width = 30
		bndBand.Columns("Lecteur_Lib").Width = 200

		' Adapte la largeur columns
		grdRecapLecteur.AutoFitStyle = AutoFitStyle.ExtendLastColumn

		' Update
		grdRecapLecteur.UpdateData()
	End Sub

	''' <summary>
	''' The first half of the UNION finds rights that reach the host through its groups, and the
	''' second finds direct host-reader rights; both keep only readers present in ACC_Lecteur. A
	''' reader can therefore match several rows. For example, a host in groups 3 and 5 that both
	''' grant reader 7, plus a direct right, gives up to three rows for reader 7. UNION drops any
	''' rows that are exactly identical.
	''' </summary>
	Private Sub RecapDroitsLecteurs()
		Dim sqlRequest As String

		sqlRequest = "SELECT ACC_GroupeLecteur.Lecteur_Id, "
		sqlRequest &= "	TSF_GroupeHote.Hote_Id, "
		sqlRequest &= "	GroupeLecteur_Grille_Lun As Grille_Lun, "
		sqlRequest &= "	GroupeLecteur_Grille_Mar As Grille_Mar, "
		sqlRequest &= "	GroupeLecteur_Grille_Mer As Grille_Mer, "
		sqlRequest &= "	GroupeLecteur_Grille_Jeu As Grille_Jeu, "
		sqlRequest &= "	GroupeLecteur_Grille_Ven As Grille_Ven, "
		sqlRequest &= "	GroupeLecteur_Grille_Sam As Grille_Sam, "
		sqlRequest &= "	GroupeLecteur_Grille_Dim As Grille_Dim "
		sqlRequest &= "FROM TSF_GroupeHote "
		sqlRequest &= "	INNER JOIN ACC_GroupeLecteur ON TSF_GroupeHote.Groupe_Id = ACC_GroupeLecteur.Groupe_Id "
		sqlRequest &= "	INNER JOIN ACC_Lecteur ON ACC_GroupeLecteur.Lecteur_Id = ACC_Lecteur.Lecteur_Id "
		sqlRequest &= "WHERE Hote_Id = " & _Hote_Id & " "
		sqlRequest &= "UNION "
		sqlRequest &= "SELECT ACC_HoteLecteur.Lecteur_Id, "
		sqlRequest &= "	ACC_HoteLecteur.Hote_Id, "
		sqlRequest &= "	HoteLecteur_Grille_Lun As Grille_Lun, "
		sqlRequest &= "	HoteLecteur_Grille_Mar As Grille_Mar, "
		sqlRequest &= "	HoteLecteur_Grille_Mer As Grille_Mer, "
		sqlRequest &= "	HoteLecteur_Grille_Jeu As Grille_Jeu, "
		sqlRequest &= "	HoteLecteur_Grille_Ven As Grille_Ven, "
		sqlRequest &= "	HoteLecteur_Grille_Sam As Grille_Sam, "
		sqlRequest &= "	HoteLecteur_Grille_Dim As Grille_Dim "
		sqlRequest &= "FROM ACC_HoteLecteur "
		sqlRequest &= "	INNER JOIN ACC_Lecteur ON ACC_HoteLecteur.Lecteur_Id = ACC_Lecteur.Lecteur_Id "
		sqlRequest &= "WHERE Hote_Id = " & _Hote_Id & " "

		Dim dsHoteAcces As New DataSet()
		' If the query fails, the message is shown and the grid keeps no marks and no new sort.
		If (Not BDD.ExecuteSelect(sqlRequest, "Lecteur", dsHoteAcces)) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Else
			Dim rows() As DataRow
			Dim row As UltraGridRow

			For Each row In grdRecapLecteur.Rows
				' A filter such as "Lecteur_Id = 7" returns every rights row for that grid reader.
				rows = dsHoteAcces.Tables(0).Select(CStr("Lecteur_Id = " & row.Cells("Lecteur_Id").Value))
				If rows.Length > 0 Then
					row.Cells("Select_Lecteur").Editor = New Infragistics.Win.EmbeddableImageRenderer()
					row.Cells("Select_Lecteur").Appearance.ImageHAlign = HAlign.Center
					row.Cells("Select_Lecteur").Appearance.ImageVAlign = VAlign.Middle
					grdRecapLecteur.InsertCellImage(row.Cells("Select_Lecteur"), Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))

					' The reader's own day grid and the array of rights grids go to
					' SuperposeGrilles, and the result overwrites the hidden cell. A second run
					' without reloading would therefore start from the merged value;
					' SelectRecapLecteur always refills the grid first.
					row.Cells("Grille_Lun").Value = SuperposeGrilles(CStr(row.Cells("Grille_Lun").Value), GetGrilles(rows, "Grille_Lun"))
					row.Cells("Grille_Mar").Value = SuperposeGrilles(CStr(row.Cells("Grille_Mar").Value), GetGrilles(rows, "Grille_Mar"))
					row.Cells("Grille_Mer").Value = SuperposeGrilles(CStr(row.Cells("Grille_Mer").Value), GetGrilles(rows, "Grille_Mer"))
					row.Cells("Grille_Jeu").Value = SuperposeGrilles(CStr(row.Cells("Grille_Jeu").Value), GetGrilles(rows, "Grille_Jeu"))
					row.Cells("Grille_Ven").Value = SuperposeGrilles(CStr(row.Cells("Grille_Ven").Value), GetGrilles(rows, "Grille_Ven"))
					row.Cells("Grille_Sam").Value = SuperposeGrilles(CStr(row.Cells("Grille_Sam").Value), GetGrilles(rows, "Grille_Sam"))
					row.Cells("Grille_Dim").Value = SuperposeGrilles(CStr(row.Cells("Grille_Dim").Value), GetGrilles(rows, "Grille_Dim"))
				Else
					' Readers with no rights get DBNull, which separates them from marked readers
					' in the sort.
					row.Cells("Select_Lecteur").Value = DBNull.Value
				End If
			Next

			' Trie de la colonne Select_Lecteur par ordre décroissant
			Me.grdRecapLecteur.Bands(0).SortedColumns.Clear()
			' The descending sort on the marker column groups readers that have rights apart from
			' those that have none.
			Me.grdRecapLecteur.Bands(0).SortedColumns.Add("Select_Lecteur", True)
		End If
	End Sub

	''' <summary>
	''' The array has the same length and order as rows, and holds one ColName value per row. A
	''' DBNull value makes CStr throw. With an empty rows array the array would have no elements,
	''' but the only caller passes rows only when Length is greater than 0.
	''' </summary>
	Private Function GetGrilles(ByVal rows() As DataRow, ByVal ColName As String) As String()
		Dim tabGrilles(rows.Length - 1) As String
		Dim i As Integer

		For i = 0 To rows.Length - 1 Step 1
			tabGrilles(i) = CStr(rows(i).Item(ColName))
		Next

		Return tabGrilles
	End Function

#End Region

#Region " Code concernant l'onglet Accès > Droits > Groupes de recopie "

	''' <summary>
	''' ExecuteSelect runs the query first as a check. Only when it succeeds is the grid filled from
	''' the same SQL through RempliGrid, and then shaped, pre-checked and focused.
	''' </summary>
	Public Sub SelectListeGroupe()
		' Défini et initialise le DataSet
		Dim dsSelectGroupe As New DataSet
		Dim sqlRequest As String

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

		' The :: cast gives every group a boolean Selection column that starts as False.
		sqlRequest = "SELECT Groupe_Id, False::boolean AS Selection, Groupe_Lib "
		sqlRequest &= "FROM TSF_Groupe "
		sqlRequest &= " ORDER BY Groupe_Lib "

		If Not BDD.ExecuteSelect(sqlRequest, "Groupe", dsSelectGroupe) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Else
			' Initialise le contenu du grid
			grdGroupe.BeginUpdate()
			grdGroupe.RempliGrid(sqlRequest, True, False, False, False)

			' Modifie la grid pour qu'elle s'adapte au cas
			ModifGridGroupe()

			' Sélectionne les groupes où se trouve l'hote
			SelectListeGroupeHote()

			' Place le focus sur la première cellule de sélection
			grdGroupe.ShowSelect("Selection")

            grdGroupe.EndUpdate()
        End If

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
	End Sub

	Private Sub ModifGridGroupe()
        Dim bndBand As UltraGridBand = grdGroupe.Bands(0)

		' The caption is read with GetObject under the lowercase key "TS_HoteAcces.groupe_lib".
		bndBand.Columns("Groupe_Lib").Header.Caption = CStr(rmLibelle.GetObject("TS_HoteAcces.groupe_lib"))
		bndBand.Columns("Selection").Header.Caption = String.Empty

		' Rend invisible les champs ID
		bndBand.Columns("Groupe_Id").Hidden = True

		' Adapte la largeur des colonnes
		bndBand.Columns("Selection").Width = 30

		' Supprime les sélecteurs de ligne
		grdGroupe.RowSelectors = DefaultableBoolean.False

		' Adapte la largeur columns
		grdGroupe.AutoFitStyle = AutoFitStyle.ExtendLastColumn
	End Sub

	''' <summary>
	''' Loads the host's group ids and checks each grdGroupe row whose Groupe_Id is among them. Rows
	''' that do not match keep the False value from the query.
	''' </summary>
	Private Sub SelectListeGroupeHote()
		Dim sqlRequest As String

		' Sélectionne les groupes où se trouve l'hote
		Dim dsGroupeHote As New DataSet
		sqlRequest = "  SELECT     TSF_GroupeHote.Groupe_Id,"
		sqlRequest &= "			 TSF_GroupeHote.Hote_Id"
		sqlRequest &= " FROM       TSF_GroupeHote "
		sqlRequest &= " WHERE		 Hote_Id = " & _Hote_Id
		If Not BDD.ExecuteSelect(sqlRequest, "GroupeHote", dsGroupeHote) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
			Exit Sub
		End If

		' An empty result skips the lookup, but the sort below is still applied.
		If dsGroupeHote.Tables("GroupeHote").Rows.Count > 0 Then

			' Défini la clef primaire
			Dim pk(0) As DataColumn
			pk(0) = dsGroupeHote.Tables("GroupeHote").Columns("Groupe_Id")
			' Find needs a primary key. Setting it requires the Groupe_Id values to be unique, and
			' a duplicate would make this assignment throw.
			dsGroupeHote.Tables("GroupeHote").PrimaryKey = pk

			' Parcours toutes les lignes
            For Each row As UltraGridRow In grdGroupe.Rows
                Dim rowHote As DataRow = dsGroupeHote.Tables("GroupeHote").Rows.Find(row.Cells("Groupe_Id").Value)
                If (rowHote IsNot Nothing) Then
                    row.Cells("Selection").Value = True
                End If
            Next

			' UpdateData pushes the checked values into the grid's data source.
			grdGroupe.UpdateData()
		End If

		' Trie de la colonne Selection par ordre décroissant
		Me.grdGroupe.Bands(0).SortedColumns.Clear()
		' With a descending sort, True comes before False, so the groups the host belongs to are
		' listed first.
		Me.grdGroupe.Bands(0).SortedColumns.Add("Selection", True)
	End Sub

	''' <summary>
	''' Replaces the host's whole membership instead of comparing rows. For example, if groups 2 and
	''' 9 were stored and 2 and 4 are now checked, both stored rows are deleted and (host, 2) and
	''' (host, 4) are inserted, all inside one transaction.
	''' </summary>
	Private Sub UpdateGroupeHote()
		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

		' Ouvre une connexion
		If (Not BDD.Open) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

		' Lance une transaction
		If (Not BDD.BeginTransaction(False)) Then
            ' Affiche un message d'erreur
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Commence par supprimer toutes les appartenances de l'hote aux groupes
            Dim sqlRequest As String = "DELETE "
            sqlRequest &= "FROM TSF_GroupeHote "
            sqlRequest &= "WHERE Hote_Id = " & _Hote_Id & " "

            ' The delete runs first so that unchecked groups disappear with no row-by-row
            ' comparison.
            If (Not BDD.ExecuteDelete(sqlRequest, False)) Then
                ' Affiche un message d'erreur
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                Exit Sub
            End If

            ' Ajoute tous les groupes sélectionnés

            For Each row As UltraGridRow In grdGroupe.Rows
                If (CBool(row.Cells("Selection").Value)) Then
                    ' Insertion
                    sqlRequest = " INSERT INTO TSF_GroupeHote ("
                    sqlRequest &= " Hote_Id, Groupe_Id "
                    sqlRequest &= " ) VALUES ( "
                    ' With _Hote_Id 12 and group 4, this builds " INSERT INTO TSF_GroupeHote (
                    ' Hote_Id, Groupe_Id  ) VALUES ( 12,4)".
                    sqlRequest &= (_Hote_Id & ",") & (row.Cells("Groupe_Id").Value) & ")"

                    If (Not BDD.ExecuteInsert(sqlRequest, False)) Then
                        ' Affiche un message d'erreur
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                        Exit Sub
                    End If
                End If
            Next

            ' Valide les enregistrements dans la base
            If (Not BDD.CommitTransaction(False)) Then
                ' Affiche un message d'erreur
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Ferme la connexion
                If (Not BDD.Close) Then
                    ' Affiche un message d'erreur
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Exit Sub
                End If

                ' Trie de la colonne Selection par ordre décroissant
                Me.grdGroupe.Bands(0).SortedColumns.Clear()
                ' Re-sorting moves the newly checked groups to the top.
                Me.grdGroupe.Bands(0).SortedColumns.Add("Selection", True)
            End If
        End If

		Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
	End Sub

#End Region

#Region " Chargement de l'onglet sélectionné "

    ''' <summary>
    ''' The selected tab is marked as loaded before the dispatch. A key other than the three listed
    ''' loads nothing but is still marked. ValideControlAcces(False) runs in every case.
    ''' </summary>
    Public Sub ChargeAcces()
        ' Tag = True -> Déjà instancié
        tabAcces.SelectedTab.Tag = True

        Select Case tabAcces.SelectedTab.Key
            Case "Historique"
                ChargeTabPageHistorique()

            Case "Droits"
                ChargeTabPageDroits()

            Case "Configuration"
                ChargeTabPageConfiguration()
        End Select

        ValideControlAcces(False)
    End Sub

    ''' <summary>
    ''' Setting every Tag to False makes every tab count as not loaded.
    ''' </summary>
    Public Sub ResetTab()
        Dim tabCur As Infragistics.Win.UltraWinTabControl.UltraTab

        For Each tabCur In tabAcces.Tabs
            tabCur.Tag = False
        Next
    End Sub

#End Region

#Region " Gestion des onglets "

    ''' <summary>
    ''' Event handler signature that carries a single flag for input mode.
    ''' </summary>
    Public Delegate Sub ModeSaisieChangedEventHandler(ByVal Saisie As Boolean)

    Public Sub AfficheDroits()
        AfficheDroits(False)
    End Sub
    ''' <summary>
    ''' Selects the Droits tab and, when asked, also triggers the modify button of
    ''' BoutonsAccesLecteur. The parameterless overload calls this one with False.
    ''' </summary>
    Public Sub AfficheDroits(ByVal EnterModifMode As Boolean)
        Me.tabAcces.SelectedTab = Me.tabAcces.Tabs("Droits")
        If EnterModifMode Then
            Me.BoutonsAccesLecteur.PerformModifierClick()
        End If
    End Sub
#End Region

End Class
