' Shows two lists, blocked Creance rows and ELRETRA_ConstatEnCours rows, on tabs of tabBlocage,
' and lets the user release selected entries from each. ChargeFeuille loads the first tab. Each
' tab's Tag is a loaded flag, so SelectedTabChanged fills a tab only on its first visit after a
' reset. Both unlock buttons change the database directly through BDD, then refresh their own grid
' by re-running the matching Select method. The queries are limited to the establishments returned
' by Autorisation.GetListEtab.
Imports VELRELIA.Global
Imports VELRELIA.Ressources
Imports VELRELIA.Affichage
Imports VELRELIA.Validation

Public Class frmListeBlocage

    'Gestion des ressources
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(Ressources.Ressources).Assembly)
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(Ressources.Ressources).Assembly)
    Private rmMode As New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)

    ''' <summary>
    ''' The tab handler is wired here rather than with Handles, so tab changes made before Load do
    ''' not trigger a load.
    ''' </summary>
    Private Sub frmListeBlocage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AddHandler tabBlocage.SelectedTabChanged, AddressOf tabBlocage_SelectedTabChanged
    End Sub

#Region "Gestion des tab controls"

    Private Sub tabBlocage_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' A tab is filled only when its Tag is not True, so going back to an already loaded tab
        ' keeps its grid as it is instead of querying again.
        If tabBlocage.SelectedTab.Tag Is Nothing Or tabBlocage.SelectedTab.Tag = False Then
            ChargeTabBlocage()
        End If
    End Sub
#End Region

#Region "frmListeBlocage_Ferme"

    Private Sub frmListeBlocage_Ferme() Handles Me.Ferme
        Me.Close()
    End Sub
#End Region


#Region "LISTE DES CREANCES BLOQUEES"

    ''' <summary>
    ''' grdCreance.Valeur is placed straight into an IN list, so it is expected to be a
    ''' comma-separated id list; an empty value means no selection and nothing happens.
    ''' </summary>
    Private Sub cmdDeverrouillerCreance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeverrouillerCreance.Click
        If grdCreance.Valeur <> "" Then
            Dim strMessage As String = ""
            Dim reponse As DialogResult
            strMessage = rmMessage.GetString(Me.Name & ".MsgBoxDeverrouillageCreance")
            ' The placeholders make the text agree with the count: with 3 rows selected,
            ' [NBCREANCE] becomes "3" and [S] becomes "s"; with 1 row, [S] becomes empty.
            strMessage = strMessage.Replace("[NBCREANCE]", grdCreance.NbSelect.ToString)
            strMessage = strMessage.Replace("[S]", IIf(grdCreance.NbSelect > 1, "s", ""))

            reponse = msgBox.Show(strMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If reponse = DialogResult.Yes Then
                Cursor.Current = Curseur(Affichage.Curseurs.Attente)
                Dim strSql As String = ""

                ' Releasing a Creance only clears its link to ELRETRA_BlocageCreance; the blocking
                ' record itself is removed by the next statement.
                strSql = "  UPDATE ELRETRA_Creance "
                strSql &= " SET "
                strSql &= "   BlocageCreance_Id = Null "
                strSql &= " WHERE Creance_Id IN (" & grdCreance.Valeur & ") "

                If Not BDD.ExecuteUpdate(strSql) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' This runs after the UPDATE so that blocking records no longer referenced by
                    ' any Creance are deleted. The subquery drops Nulls, because a Null in a NOT
                    ' IN list would make the condition match no row.
                    strSql = "  DELETE FROM ELRETRA_BlocageCreance "
                    strSql &= " WHERE BlocageCreance_Id NOT IN ( SELECT DISTINCT ELRETRA_Creance.BlocageCreance_Id FROM ELRETRA_Creance WHERE ELRETRA_Creance.BlocageCreance_Id IS NOT Null ) "

                    ' If this DELETE fails, the earlier UPDATE has still been applied and the grid
                    ' is not refreshed.
                    If Not BDD.ExecuteDelete(strSql) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        SelectListeCreanceBloque()
                    End If
                End If
                Cursor.Current = Curseur(Affichage.Curseurs.Normal)
            End If
        End If

    End Sub

    Private Sub grdCreance_SelectChange() Handles grdCreance.SelectChange
        ' Keeps the unlock button in step with the grid selection; loading the list turns it off
        ' until a row is picked.
        cmdDeverrouillerCreance.Enabled = (grdCreance.NbSelect > 0)
    End Sub

#End Region

#Region "LISTE DES CONSTATS EN COURS"

    Private Sub cmdDeverrouillerConstat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeverrouillerConstat.Click
        ' Even when several rows are selected, only the first selected row is deleted below.
        If grdConstat.Selected.Rows.Count = 0 Then
            msgBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectConstat"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            Dim strMessage As String = ""
            Dim reponse As DialogResult
            strMessage = rmMessage.GetString(Me.Name & ".MsgBoxDeverrouillageConstat")
            reponse = msgBox.Show(strMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If reponse = DialogResult.Yes Then
                Cursor.Current = Curseur(Affichage.Curseurs.Attente)
                Dim strSql As String = ""

                ' A ConstatEnCours row is identified by its Periode_Id and Etab_Id pair, read from
                ' the hidden columns of the grid.
                strSql = "  DELETE FROM ELRETRA_ConstatEnCours "
                strSql &= " WHERE Periode_Id = " & CLng(grdConstat.Selected.Rows(0).Cells("Periode_Id").Value)
                strSql &= "   AND Etab_Id = " & CLng(grdConstat.Selected.Rows(0).Cells("Etab_Id").Value)

                If Not BDD.ExecuteDelete(strSql) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    SelectListeConstatEnCours()
                End If
                Cursor.Current = Curseur(Affichage.Curseurs.Normal)
            End If
        End If
    End Sub

#End Region

#Region "CHARGEMENT DES PAGES"

    Private Sub ChargeTabBlocage()
        ' The tab is marked loaded before its content is fetched, so it is not queued again while
        ' the load is running.
        tabBlocage.SelectedTab.Tag = True
        Select Case tabBlocage.SelectedTab.Key
            Case "BlocageCreance"
                ChargeTabPageBlocageCreance()

            Case "ConstatEnCours"
                ChargeTabPageConstatEnCours()
        End Select
    End Sub

    ''' <summary>
    ''' Marks every tab as not loaded except the current one, so each other tab loads on its next
    ''' visit.
    ''' </summary>
    Private Sub ResetTab()
        Dim i As Integer
        For i = 0 To tabBlocage.Tabs.Count - 1
            tabBlocage.Tabs(i).Tag = False
        Next
        tabBlocage.SelectedTab.Tag = True
    End Sub

#End Region

#Region "LISTE DES CREANCES BLOQUEES"

    Private Sub ChargeTabPageBlocageCreance()
        SelectListeCreanceBloque()
    End Sub

    ''' <summary>
    ''' The query is run once through BDD only to detect errors; on success the grid is given the
    ''' same SQL text and loads its rows itself.
    ''' </summary>
    Private Sub SelectListeCreanceBloque()

        Cursor.Current = Curseur(Affichage.Curseurs.Attente)
        Dim strSQL As String = ""
        strSQL = "  SELECT ELRETRA_Creance.Creance_Id, BlocageCreance_Date, TSF_Hote.Hote_Id, Hote_EleNom, Hote_ElePre, Hote_Carte, "
        ' Turns the numeric Hote_Mode into its label from the Mode resources; a value other than
        ' the three TypeHote cases gives Null.
        strSQL &= "   CASE TSF_Hote.Hote_Mode "
        strSQL &= "" + vbTab + "    WHEN " & TypeHote.TitulaireAncien & " THEN '" & rmMode.GetObject(TypeHote.TitulaireAncien) & "' "
        strSQL &= "" + vbTab + "    WHEN " & TypeHote.TitulaireRentre & " THEN '" & rmMode.GetObject(TypeHote.TitulaireRentre) & "' "
        strSQL &= "" + vbTab + "    WHEN " & TypeHote.Stagiaire & " THEN '" & rmMode.GetObject(TypeHote.Stagiaire) & "' "
        strSQL &= "   END AS Hote_Mode, "
        strSQL &= "   TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, "
        strSQL &= "   Creance_Lib, "
        strSQL &= "   (AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) As Periode_Lib, "
        strSQL &= "   BlocageCreance_User, BlocageCreance_PC, BlocageCreance_Detail "
        strSQL &= " FROM TSF_Hote "
        strSQL &= "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id "
        strSQL &= "   INNER JOIN ELRETRA_BlocageCreance ON ELRETRA_Creance.BlocageCreance_Id = ELRETRA_BlocageCreance.BlocageCreance_Id "
        strSQL &= "   INNER JOIN TSC_Periode ON TSC_Periode.Periode_Id = ELRETRA_Creance.Periode_Id"
        strSQL &= "" + vbTab + "  INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id"
        strSQL &= "" + vbTab + "  INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        strSQL &= "" + vbTab + "  LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        ' WHERE True lets each optional filter below start with AND, whether or not the earlier
        ' ones were added.
        strSQL &= " WHERE True "
        ' When the UseStagiaire parameter is false, stagiaire hosts are left out of the list.
        If Not CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur) Then
            strSQL &= "" + vbTab + "AND TSF_Hote.Hote_Elecom <> " & TypeHote.Stagiaire & " "
        End If
        ' Unless bVisuDivisionSortante is set (default False), hosts in a Division_Sortante
        ' division are hidden. Hosts with no division are kept, since the LEFT JOIN gives them
        ' Null columns.
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            strSQL &= "" + vbTab + "AND (TSF_Division.Division_Sortante = False "
            strSQL &= "" + vbTab + vbTab + "OR TSF_Hote.Division_Id IS Null) "
        End If
        strSQL &= " AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab & ") "

        strSQL &= "ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "

        Dim ds As New DataSet()

        If Not BDD.ExecuteSelect(strSQL, "Creance", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdCreance.Charger(strSQL, Me.Name, rmLibelle)
            ModifGridCreance()
            ' A reload clears the selection, so the unlock button is turned off until SelectChange
            ' turns it back on.
            cmdDeverrouillerCreance.Enabled = False
        End If
        Cursor.Current = Curseur(Affichage.Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' The id and code columns stay in the grid but are hidden. Extended row selection lets several
    ''' Creance rows be released in one click.
    ''' </summary>
    Private Sub ModifGridCreance()
        With grdCreance.Bands(0)
            .Columns("Creance_Id").Hidden = True
            .Columns("Hote_Id").Hidden = True
            .Columns("Hote_Mode").Hidden = True
            .Columns("Division_Divcod").Hidden = True
            .Columns("Regime_Lib").Hidden = True

            .Columns("BlocageCreance_Date").Width = 90
            .Columns("Hote_EleNom").Width = 80
            .Columns("Hote_ElePre").Width = 80
            .Columns("Hote_Carte").Width = 45
            .Columns("Creance_Lib").Width = 80
            .Columns("Periode_Lib").Width = 130
            .Columns("BlocageCreance_User").Width = 72
            .Columns("BlocageCreance_PC").Width = 80
            .Columns("BlocageCreance_Detail").Width = 150

            .Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
            .Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended

        End With
        ' ExtendLastColumn stretches only the last column to fill the grid width, so the fixed
        ' widths above still apply to the others.
        grdCreance.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        grdCreance.UpdateData()
    End Sub

#End Region


#Region "LISTE DES CONSTATS EN COURS"

    Private Sub ChargeTabPageConstatEnCours()
        SelectListeConstatEnCours()
    End Sub

    ''' <summary>
    ''' As with the Creance list, the query is checked through BDD first; then RempliGrid is given
    ''' the same SQL text, and the grid is laid out only after it loads.
    ''' </summary>
    Private Sub SelectListeConstatEnCours()
        Cursor.Current = Curseur(Affichage.Curseurs.Attente)
        Dim strSQL As String = ""
        strSQL = "  SELECT ELRETRA_ConstatEnCours.Periode_Id, ELRETRA_ConstatEnCours.Etab_Id, ConstatEnCours_Date, "
        strSQL &= "   Etab_Nom, "
        strSQL &= "   (AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) As Periode_Lib, "
        strSQL &= "   ConstatEnCours_User, ConstatEnCours_PC "
        strSQL &= " FROM ELRETRA_ConstatEnCours "
        strSQL &= "   INNER JOIN TSC_Periode ON TSC_Periode.Periode_Id = ELRETRA_ConstatEnCours.Periode_Id"
        strSQL &= "" + vbTab + "  INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id"
        strSQL &= "" + vbTab + "  INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = ELRETRA_ConstatEnCours.Etab_Id "
        strSQL &= " WHERE TSF_Etab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        strSQL &= "ORDER BY ConstatEnCours_Date "

        Dim ds As New DataSet()

        If Not BDD.ExecuteSelect(strSQL, "Constat", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            grdConstat.RempliGrid(strSQL, True, False, False, False)
            ModifGridConstat()

        End If
        Cursor.Current = Curseur(Affichage.Curseurs.Normal)

    End Sub

    Private Sub ModifGridConstat()
        With grdConstat.Bands(0)
            For Each oCol As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                ' Header captions come from Libelle_ELRETRA, keyed by the form name and the column
                ' key.
                oCol.Header.Caption = rmLibelle.GetString(Me.Name & "." & oCol.Key)
            Next

            ' Periode_Id and Etab_Id are hidden but must remain in the grid, because the unlock
            ' handler reads them to build its DELETE.
            .Columns("Periode_Id").Hidden = True
            .Columns("Etab_Id").Hidden = True
            .Columns("ConstatEnCours_Date").Width = 90
            .Columns("Etab_Nom").Width = 200
            .Columns("Periode_Lib").Width = 200
            .Columns("ConstatEnCours_User").Width = 150
            .Columns("ConstatEnCours_PC").Width = 200

        End With
        grdConstat.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        grdConstat.UpdateData()

    End Sub


#End Region

    ''' <summary>
    ''' The form stays hidden while the first tab loads. After the explicit load, ResetTab clears
    ''' the other tabs' flags, so ConstatEnCours is queried only when the user first opens it.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False

        tabBlocage.Tabs.Item("BlocageCreance").Tag = True
        tabBlocage.Tabs.Item("BlocageCreance").Selected = True
        ChargeTabBlocage()
        ResetTab()

        Me.Visible = True
        Me.Focus()

    End Sub

    ''' <summary>
    ''' Selecting the tab raises SelectedTabChanged, which loads its list if it has not been loaded
    ''' since the last reset.
    ''' </summary>
    Public Sub AfficheBlocageCreance()
        tabBlocage.SelectedTab = tabBlocage.Tabs.Item("BlocageCreance")
    End Sub

    ''' <summary>
    ''' Works like AfficheBlocageCreance: the tab change handler fills the ConstatEnCours list on
    ''' its first visit.
    ''' </summary>
    Public Sub AfficheConstatEnCours()
        tabBlocage.SelectedTab = tabBlocage.Tabs.Item("ConstatEnCours")
    End Sub

End Class
