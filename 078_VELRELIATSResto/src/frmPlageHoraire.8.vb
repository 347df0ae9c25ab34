' Lists hosts together with the access grids (DroitResto) that apply to them, and lets the user
' remove individually assigned grids. SelectComboPlageHoraire fills the grid picker.
' SelectListHote builds one PostgreSQL query from the picker, the establishment combo, the check
' boxes and configuration values, loads it into grdHote, then calls ModifGridHote to hide, merge,
' style and tag rows. A picker value of 0 means every grid, and the loading, formatting and
' deletion code all read that shared value. CustomMergedCellEvaluator lets consecutive rows of the
' same host share merged identity cells.
Imports System.Windows.Forms
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Drawing

Partial Public Class frmPlageHoraire
    Inherits FormTS

#Region " Code généré par le Concepteur Windows Form "

    ''' <summary>
    ''' Wraps the grid's table in a DataSet. An unowned table is renamed "Liste" and added to a new
    ''' set. A table that already belongs to a DataSet is returned through that set instead, because
    ''' ADO.NET refuses to add a table owned by another DataSet. Any other data source gives back an
    ''' empty DataSet.
    ''' </summary>
    Private Function EditionPlageHoraire() As DataSet

        Dim MyDataSet As New DataSet
        If TypeOf grdHote.DataSource Is DataTable Then
            Dim dt As DataTable = CType(grdHote.DataSource, DataTable)
            If dt.DataSet Is Nothing Then
                dt.TableName = "Liste"
                MyDataSet.Tables.Add(dt)
            Else
                MyDataSet = dt.DataSet
            End If
        End If
        Return MyDataSet

    End Function

#End Region

#Region " Cadre Plage Horaire"
    Private Sub SelectComboPlageHoraire()
        ' The Appli prefix is only built when TSF_DroitResto holds more than one distinct
        ' Appli_Id. Otherwise an empty string is concatenated and the label stays bare.
        Dim Req As String = "SELECT DroitResto_Id, (CASE (SELECT COUNT(DISTINCT Appli_Id) FROM TSF_DroitResto) > 1 WHEN True THEN "
        Req &= " CASE Appli_Id "
        Dim i As Integer
        ' Adds one WHEN per value of the Appli enum, labelled from the rmAppli resources. An enum
        ' with two values yields two WHEN clauses.
        For Each i In [Enum].GetValues(GetType(Appli))
            Req &= " WHEN " & i & " THEN '(" & rmAppli.GetString(i) & ")   ' "
        Next
        Req &= " END "
        Req &= " ELSE '' END || DroitResto_Lib) AS DroitResto_Lib"
        Req &= " FROM TSF_DroitResto"
        Req &= " UNION "
        ' Pseudo-row with id 0 stands for all grids. Its leading spaces are part of the label that
        ' the ORDER BY sorts on.
        Req &= " SELECT 0, '  Toutes les grilles d''accès'"
        Req &= " ORDER BY DroitResto_Lib "
        ' ModifComboPlageHoraire must run after RempliCombo, since it addresses the DroitResto_Id
        ' and DroitResto_Lib columns that the fill creates.
        RempliCombo(Req, cboPlageHoraire)
        ModifComboPlageHoraire()
    End Sub

    Private Sub ModifComboPlageHoraire()
        Dim bdUg As UltraGridBand
        With cboPlageHoraire
            bdUg = .DisplayLayout.Bands(0)
            bdUg.Columns("DroitResto_Id").Hidden = True
            bdUg.Columns("DroitResto_Lib").Width = .Width
            bdUg.HeaderVisible = False

            .DisplayLayout.Override.BorderStyleRow = UIElementBorderStyle.Solid

            .ValueMember = "DroitResto_Id"
            .DisplayMember = "DroitResto_Lib"
            ' -1 is not the 0 "all grids" value, so until a row is picked SelectListHote treats it
            ' as a specific grid id and adds DroitResto_Id = -1 to its filter.
            .Value = -1
        End With
    End Sub
#End Region

#Region " Grille Hote"
    Private Sub SelectListHote()
        Cursor.Current = Affichage.Curseur(Curseurs.Patientez)
        Dim Req As String
        'attribution individuelle plage horaire a un hote
        Req = " SELECT TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, Hote_Carte, Division_Divcod, "
        Req &= "	Regime_Lib, (DroitResto_Lib || CASE (SELECT COUNT(DISTINCT Appli_Id) FROM TSF_DroitResto) > 1 WHEN True THEN "
        Req &= "   CASE TSF_DroitResto.Appli_Id "
        Dim i As Integer
        For Each i In [Enum].GetValues(GetType(Appli))
            Req &= " WHEN " & i & " THEN '   (" & rmAppli.GetString(i) & ")' "
        Next
        Req &= "   END "
        Req &= "   ELSE '' END) AS DroitResto_Lib,"
        Req &= "   Hote_Elecom, Hote_Supprime, True::boolean AS AttributionIndividuelle "
        Req &= " FROM  TSF_Hote "
        Req &= "  INNER JOIN TSF_HoteDroitResto ON TSF_Hote.Hote_Id = TSF_HoteDroitResto.Hote_Id"
        Req &= "  INNER JOIN TSF_DroitResto ON TSF_HoteDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id    "
        Req &= "  LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        Req &= "  LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id"
        Req &= " WHERE True "
        ' Each UNION branch has its own WHERE, so every filter below is repeated in the second
        ' branch and both copies must change together.
        If chkInclureSupprime.Checked = False Then Req &= " AND Hote_Supprime = False "
        'besoin attribution plage horaire pour une grille
        If cboPlageHoraire.Value <> 0 Then
            Req &= " AND TSF_HoteDroitResto.DroitResto_Id = " & CInt(cboPlageHoraire.Value)
        End If
        'le label stagiaire devient indésirable si les parametre visu des stagiaire est à false
        If CType(ListParametre.Item("UseStagiaire").Parametre_Valeur, Boolean) = False Then
            Req &= " AND TSF_Hote.Hote_Elecom <> " & TypeHote.Stagiaire & " "
        End If
        ' Through the LEFT JOIN, a host without a division has a null Division_Sortante. The IS
        ' Null test keeps such hosts, which the = False test alone would drop.
        If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
            Req &= " AND (TSF_Division.Division_Sortante = False "
            Req &= "	OR TSF_Hote.Division_Id IS Null) "
        End If
        ' Establishment 0 means no specific choice, so the query falls back to the list of
        ' establishments returned by Autorisation.GetListEtab.
        If cboEtab.Value <> 0 Then
            Req &= " AND TSF_Hote.Etab_Id = " & CInt(cboEtab.Value)
        Else
            Req &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        ' Second branch lists grids inherited through the host's regime, flagged
        ' AttributionIndividuelle = false. A host with several regime grids gets one row per grid.
        If chkAfficherUniquementAttributionsIndividuelles.Checked = False Then
            Req &= " UNION "
            Req &= " SELECT TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, Hote_Carte, Division_Divcod, Regime_Lib, "
            Req &= "   (DroitResto_Lib || CASE (SELECT COUNT(DISTINCT Appli_Id) FROM TSF_DroitResto) > 1 WHEN True THEN "
            Req &= "   CASE TSF_DroitResto.Appli_Id "
            For Each i In [Enum].GetValues(GetType(Appli))
                Req &= " WHEN " & i & " THEN '   (" & rmAppli.GetString(i) & ")' "
            Next
            Req &= "   END "
            Req &= "   ELSE '' END) AS DroitResto_Lib,"
            Req &= "   Hote_Elecom, Hote_Supprime, False::boolean AS AttributionIndividuelle "
            Req &= " FROM  TSF_Hote "
            Req &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
            Req &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
            ' These INNER JOINs drop hosts that have no regime or whose regime has no grid,
            ' despite the LEFT JOIN on TSF_Regime.
            Req &= "	INNER JOIN TSF_RegimeDroitResto ON TSF_Regime.Regime_Id = TSF_RegimeDroitResto.Regime_Id "
            Req &= "	INNER JOIN TSF_DroitResto ON TSF_RegimeDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id    "
            Req &= " WHERE True"
            ' NOT EXISTS looks at any individual assignment, whatever grid is selected. A host
            ' assigned grid A individually, while grid B is selected, therefore appears in neither
            ' branch.
            Req &= "   AND NOT EXISTS (SELECT TSF_HoteDroitResto.Hote_Id FROM TSF_HoteDroitResto WHERE TSF_HoteDroitResto.Hote_Id = TSF_Hote.Hote_Id ) "
            If chkInclureSupprime.Checked = False Then Req &= " AND Hote_Supprime = False "
            'besoin attribution plage horaire pour une grille
            If cboPlageHoraire.Value <> 0 Then Req &= " AND TSF_RegimeDroitResto.DroitResto_Id = " & CInt(cboPlageHoraire.Value)
            'le label stagiaire devient indésirable si les parametre visu des stagiaire est à false
            If CType(ListParametre.Item("UseStagiaire").Parametre_Valeur, Boolean) = False Then
                Req &= " AND TSF_Hote.Hote_Elecom <> " & TypeHote.Stagiaire & " "
            End If
            If ConfigTS.Value("bVisuDivisionSortante", False) = False Then
                Req &= " AND (TSF_Division.Division_Sortante = False "
                Req &= "	OR TSF_Hote.Division_Id IS Null) "
            End If
            If cboEtab.Value <> 0 Then
                Req &= " AND TSF_Hote.Etab_Id = " & CInt(cboEtab.Value)
            Else
                Req &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            End If
        End If
        ' ORDER BY applies to the whole UNION result, which is deduplicated.
        Req &= " ORDER BY Hote_Elenom, Hote_Elepre, DroitResto_Lib"
        grdHote.Charger(Req, Name, rmLibelle)
        ModifGridHote()
        Cursor.Current = Affichage.Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Called after every load. The Exists check keeps repeated calls from adding the image column
    ''' twice.
    ''' </summary>
    Private Sub ModifGridHote()
        Dim bdug As UltraGridBand = Me.grdHote.Bands(0)
        If bdug.Columns.Exists("IsAttributionIndividuelle_Img") = False Then
            bdug.Columns.Add("IsAttributionIndividuelle_Img", rmLibelle.GetString(Me.Name & ".IsAttributionIndividuelle_Img"))
            bdug.Columns("IsAttributionIndividuelle_Img").DataType = GetType(Byte())
            bdug.Columns("IsAttributionIndividuelle_Img").Width = 120
            bdug.Columns("IsAttributionIndividuelle_Img").CellAppearance.ImageHAlign = HAlign.Center
            bdug.Columns("IsAttributionIndividuelle_Img").CellAppearance.ImageVAlign = VAlign.Middle
            bdug.Columns("IsAttributionIndividuelle_Img").Editor = New EmbeddableImageRenderer
        End If

        bdug.Columns("Hote_Id").Hidden = True
        bdug.Columns("Hote_Elecom").Hidden = True
        bdug.Columns("Hote_Supprime").Hidden = True
        bdug.Columns("AttributionIndividuelle").Hidden = True
        ' With one grid selected, every row carries the same grid label, so the label column is
        ' hidden.
        bdug.Columns("DroitResto_Lib").Hidden = cboPlageHoraire.Value <> 0

        bdug.SortedColumns.Clear()
        ' Sorts by surname ascending; False is the descending flag.
        bdug.SortedColumns.Add(bdug.Columns("Hote_Elenom"), False)

        ' All columns merge by default, but the grid label never merges so each grid keeps its own
        ' line. Identity columns merge only when Hote_Id matches, so two hosts with the same
        ' surname, ids 5 and 8, stay separate.
        Dim cme As New CustomMergedCellEvaluator
        'surchage des regles de cellules regroupees
        bdug.Override.MergedCellStyle = MergedCellStyle.Always
        bdug.Columns("DroitResto_Lib").MergedCellStyle = MergedCellStyle.Never

        bdug.Columns("Hote_Elenom").MergedCellEvaluator = cme
        bdug.Columns("Hote_Elepre").MergedCellEvaluator = cme
        bdug.Columns("Regime_Lib").MergedCellEvaluator = cme
        bdug.Columns("Hote_Carte").MergedCellEvaluator = cme
        bdug.Columns("Division_Divcod").MergedCellEvaluator = cme

        ' The selection column stays unmerged so every row keeps its own selection cell.
        bdug.Columns("B_SELECT").MergedCellStyle = MergedCellStyle.Never

        Dim ro As UltraGridRow
        ' Appearance is set in both branches so a row that is not deleted is explicitly reset to
        ' default colour and font.
        For Each ro In grdHote.Rows
            If CType(ro.Cells("Hote_Supprime").Value, Boolean) = True Then
                'Grisé pour les Hotes supprimés
                ro.Appearance.ForeColor = Drawing.Color.Gray
                ro.Appearance.FontData.Italic = DefaultableBoolean.True
            Else
                ro.Appearance.ForeColor = Nothing
                ro.Appearance.FontData.Italic = DefaultableBoolean.Default
            End If

            'Ajout image coches
            If CType(ro.Cells("AttributionIndividuelle").Value, Boolean) = True Then
                grdHote.InsertCellImage(ro.Cells("IsAttributionIndividuelle_Img"), Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                ro.Cells("IsAttributionIndividuelle_Img").Value = DBNull.Value
            End If

        Next

        'Largeur des colonnes par défaut
        bdug.Columns("Hote_Elenom").Width = 120
        bdug.Columns("Hote_Elepre").Width = 120
        bdug.Columns("Division_Divcod").Width = 100
        bdug.Columns("Hote_Carte").Width = 50
        bdug.Columns("Regime_Lib").Width = 100
        bdug.Columns("DroitResto_Lib").Width = 150
        bdug.Columns("IsAttributionIndividuelle_Img").Width = 120

        bdug.Columns("Hote_Carte").CellAppearance.TextHAlign = HAlign.Right

        'positioner les rowselectors
        bdug.Override.RowSelectors = DefaultableBoolean.True

        'Permet de sélectionner une ligne entière
        bdug.Override.SelectTypeRow = SelectType.Extended

        ' Commits the image cell values written in the loop back to the data source.
        grdHote.UpdateData()

    End Sub

    ''' <summary>
    ''' Deletes only individual assignments, so regime-inherited grids are untouched. With picker
    ''' value 0, every individual assignment of the selected hosts is removed. A failure is reported
    ''' in a message box rather than raised.
    ''' </summary>
    Private Sub DeleteAttribPlageHoraire()
        Dim Requete As String
        Requete = "  DELETE "
        Requete &= " FROM TSF_HoteDroitResto "
        Requete &= " WHERE True "
        'besoin attribution plage horaire pour une hote
        If cboPlageHoraire.Value <> 0 Then Requete &= " AND TSF_HoteDroitResto.DroitResto_Id = " & CInt(cboPlageHoraire.Value)
        Requete &= " AND Hote_Id IN (" & grdHote.Valeur & ") "
        If BDD.ExecuteDelete(Requete) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Default entry point loads the form and shows it.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        ChargeFeuille(True)
    End Sub

    ''' <summary>
    ''' When opened from an import, the Self, Cafet and recap tabs and the propagate button are
    ''' hidden. Otherwise the Cafet tab follows whether Resto_Cafet is activated, and Affiche also
    ''' controls the apply-Self button. The Qualite tab is tagged and selected before
    ''' ChargeTabDroitResto and ResetTab run.
    ''' </summary>
    Public Overloads Sub ChargeFeuille(ByVal Affiche As Boolean)
        If _OuvertureDepuisImport Then
            'Cacher les onglet du haut
            tabDroitResto.Tabs("Self").Visible = False
            tabDroitResto.Tabs("Cafet").Visible = False
            'Cacher onglet bas récapPlageHoraire
            tabDroitResto.Tabs("RecapPlageHoraire").Visible = False
            'Cacher bouton propager qualité
            cmdPropagerQualite.Visible = False
        Else
            cmdAppliquerGrilleSelf.Visible = Affiche
            tabDroitResto.Tabs("Cafet").Visible = ListAppli(Appli.Resto_Cafet).IsActivate
        End If

        'Forcer onglet qualité
        tabDroitResto.Tabs("Qualite").Tag = True
        tabDroitResto.Tabs("Qualite").Selected = True

        ChargeTabDroitResto()
        ResetTab()
        If Affiche Then
            Me.Visible = True
            Me.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the base form first, then reloads the tab contents.
    ''' </summary>
    Public Overrides Sub Actualiser()
        MyBase.Actualiser()
        ChargeTabDroitResto()
    End Sub

    Public Sub AfficheRecapPlageHoraire()
        tabDroitResto.SelectedTab = tabDroitResto.Tabs("RecapPlageHoraire")
    End Sub

End Class


''' <summary>
''' cellule regroupée basée sur le Hote_Id
''' </summary>
Friend Class CustomMergedCellEvaluator
    Implements IMergedCellEvaluator

    ''' <summary>
    ''' Merges two cells only when their rows belong to the same host. Hote_Id values are compared
    ''' with VB's late-bound =, so rows with ids 5 and 5 merge and rows with ids 5 and 8 do not.
    ''' </summary>
    Public Function ShouldCellsBeMerged(ByVal row1 As Infragistics.Win.UltraWinGrid.UltraGridRow, _
                                        ByVal row2 As Infragistics.Win.UltraWinGrid.UltraGridRow, _
                                        ByVal column As Infragistics.Win.UltraWinGrid.UltraGridColumn) As Boolean _
                                        Implements Infragistics.Win.UltraWinGrid.IMergedCellEvaluator.ShouldCellsBeMerged

        Return row1.Cells("Hote_Id").Value = row2.Cells("Hote_Id").Value

    End Function
End Class
