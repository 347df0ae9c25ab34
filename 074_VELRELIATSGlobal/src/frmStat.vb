' Builds host statistics on two tabs: a Bilan tab with simple counts and a Ventilation tab with
' cross-tabulated counts, each cell computed by its own SQL COUNT query on the TSF_ tables.
' Changing any option or filter only clears the matching grid, whose Cleared handler shows an
' Apply button. Clicking Apply dispatches on the option value to a Select* method, which builds a
' DataTable, fills it through an InsertLigne* method that calls an Nb* counter for each cell,
' binds it and highlights a total row. In the Ventilation grid each count column has a hidden twin
' column named with the LISTE_HOTE prefix that holds the host ids behind the count, so a
' double-click can open those hosts. All ventilation counters share the conditions from
' WhereValueVentilation, and ChargeFeuille must run first to fill the host-type combo, set the
' filter files and clear both grids.
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.TSCompta
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

Public Class frmStat

#Region " Déclarations "
    ''' <summary>
    ''' Singular and plural host-type labels, looked up by the numeric value of cboHote; they are
    ''' used only to build the title of the host list opened from the Ventilation grid.
    ''' </summary>
    Private rmTypeHote As New Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(Ressources.Ressources).Assembly)
    Private rmTypeHotes As New Resources.ResourceManager("VELRELIA.Ressources.TypeHotes", GetType(Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Form captions, looked up with keys made of the form's Name, a dot and a column key, for
    ''' example Me.Name &amp; ".Total" for both the total row label and the Total column caption.
    ''' </summary>
    Dim rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Prefix of the hidden id columns, trailing space included. A count column keyed K is paired
    ''' with a text column keyed "LISTE_HOTE K" in the same row. InsertTotal, ModifGridVentilation
    ''' and the double-click handler all find these columns by this prefix.
    ''' </summary>
    Const ENTETE_LISTE_HOTE As String = "LISTE_HOTE "

    ''' <summary>
    ''' Background colour applied to the total row of both grids and to the Total column of the
    ''' Ventilation grid.
    ''' </summary>
    Dim CouleurTotal As Color = Color.LavenderBlush

#End Region

#Region " Propriétés "

#End Region

#Region " Méthodes "

#Region " Evénéments "

    ''' <summary>
    ''' A change of Bilan option only empties the grid; counts are recomputed when the user clicks
    ''' Apply, so a table built for another option is never left on screen.
    ''' </summary>
    Private Sub optBilan_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optBilan.ValueChanged
        InitGridBilan()
    End Sub

    Private Sub filtreBilan_SelectChanged() Handles filtreBilan.SelectChanged
        InitGridBilan()
    End Sub

    Private Sub grdBilan_Cleared() Handles grdBilan.Cleared
        ' The Apply button stays visible while the grid is empty and is hidden again once results
        ' are built.
        cmdAppliquerBilan.Visible = True
    End Sub

    Private Sub cmdAppliquerBilan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquerBilan.Click
        ' Option values are matched as literal strings; a value that matches no case leaves the
        ' grid empty but still hides the button below.
        Select Case optBilan.Value.ToString
            Case "Hote"
                SelectHote()
            Case "DivisionNiveau"
                SelectDivisionNiveau()
            Case "HoteDivision"
                SelectHoteDivision()
        End Select

        cmdAppliquerBilan.Visible = False
    End Sub

    Private Sub cmdImprimerBilan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimerBilan.Click
        ' The preview title is the option caption, plus a second line noting the selection when
        ' the individual filter is active.
        grdBilan.PrintPreview(optBilan.Text & IIf(filtreBilan.Checked, vbCrLf & "(sur une sélection d'individus seulement)", ""))
    End Sub

    Private Sub cboEtabVentilation_RowSelected(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabVentilation.RowSelected
        InitGridVentilation()
    End Sub

    ''' <summary>
    ''' Host type, ventilation choice and the include-blocked and include-hidden boxes all feed
    ''' WhereValueVentilation or the dispatch at Apply, so each change invalidates the table shown.
    ''' </summary>
    Private Sub Selection_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHote.ValueChanged, optVentilation.ValueChanged, chkFicheBloque.CheckedChanged, chkFicheCache.CheckedChanged
        InitGridVentilation()
    End Sub

    Private Sub filtreVentilation_SelectChanged() Handles filtreVentilation.SelectChanged
        InitGridVentilation()
    End Sub

    Private Sub grdVentilation_Cleared() Handles grdVentilation.Cleared
        cmdAppliquerVentilation.Visible = True
    End Sub

    Private Sub cmdAppliquerVentilation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquerVentilation.Click
        ' The wait cursor covers every per-cell query of the chosen ventilation; it is restored at
        ' the end only when the Select* method returns normally.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Select Case optVentilation.Value.ToString
            Case "NiveauQualite"
                SelectNiveauQualite()
            Case "DivisionQualite"
                SelectDivisionQualite()
            Case "ModeQualite"
                SelectModeQualite()
            Case "QualiteTarifSelf"
                SelectQualiteTarifSelf()
            Case "ModeTarifSelf"
                SelectModeTarifSelf()
            Case "QualitePlageSelf"
                SelectQualitePlageSelf()
            Case "ModePlageSelf"
                SelectModePlageSelf()
        End Select

        cmdAppliquerVentilation.Visible = False
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Opens the hosts behind the active Ventilation cell, either on double-click or from the list
    ''' button; the ids come from the hidden twin column of that cell's column.
    ''' </summary>
    Private Sub Click_AfficherListehote(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdVentilation.DoubleClick, cmdListeHote.Click
        ' There is no active cell when, for example, the double-click lands on a header or on
        ' empty grid space.
        If grdVentilation.ActiveCell Is Nothing Then Exit Sub

        Dim ColText As String = grdVentilation.ActiveCell.Column.Key

        ' Only count columns and Total have a twin; the first label column has none, so activating
        ' it does nothing.
        If grdVentilation.Bands(0).Columns.Exists(ENTETE_LISTE_HOTE & ColText) Then
            ' Cells left at DBNull by the InsertLigne methods read as an empty string here, so a
            ' blank cell opens no list.
            If grdVentilation.ActiveCell.Row.Cells(ENTETE_LISTE_HOTE & ColText).Value.ToString.Length > 0 Then

                Dim frmHoteListe As New frmHoteListe
                ' The list opens as a non-modal MDI child of fMain, so several lists can stay open
                ' side by side.
                frmHoteListe.MdiParent = fMain
                frmHoteListe.HoteId_List = grdVentilation.ActiveCell.Row.Cells(ENTETE_LISTE_HOTE & ColText).Value
                ' The title is built from the row label in cell 0, the column caption and the
                ' count in the cell; GetTitreListeHoteVentilation drops the row or column part
                ' when it is the total.
                frmHoteListe.Titre = GetTitreListeHoteVentilation(grdVentilation.ActiveCell.Row.Cells(0).Text, grdVentilation.ActiveCell.Column.Header.Caption, grdVentilation.ActiveCell.Value)
                frmHoteListe.ChargeFeuille()
            End If
        End If
    End Sub

    Private Sub cmdImprimerVentilation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimerVentilation.Click
        grdVentilation.PrintPreview(optVentilation.Text & IIf(filtreVentilation.Checked, vbCrLf & "(sur une sélection d'individus seulement)", ""))
    End Sub

    ''' <summary>
    ''' Appends a totals row to a grid that is already bound: each count column receives the sum of
    ''' the rows above it, and its twin receives all their id lists joined with commas. A
    ''' double-click on a total cell therefore opens every host of that column.
    ''' </summary>
    Private Sub InsertTotal(ByVal grd As TS_Grid)
        ' AddNew adds the row to the bound table, and the next line takes it as the last grid row,
        ' so the new row must appear at the end.
        grd.Bands(0).AddNew()
        Dim rowTotal As UltraGridRow = grd.Rows(grd.Rows.Count - 1)
        rowTotal.Cells(0).Value = rmLibelle.GetString(Me.Name & ".Total")

        Dim TotGroupe As Integer
        Dim liste As String

        Dim i As Integer
        Dim j As Integer

        ' Column 0 holds the row labels and is skipped; twin columns are not summed but are filled
        ' through their count column.
        For j = 1 To grd.Bands(0).Columns.Count - 1
            If Not grd.Bands(0).Columns(j).Key.StartsWith(ENTETE_LISTE_HOTE) Then
                TotGroupe = 0
                liste = ""

                ' The upper bound Count - 2 leaves out the totals row just added, which would
                ' otherwise be added to itself.
                For i = 0 To grd.Rows.Count - 2
                    ' Empty cells are read through Convert.SiDbNull with RetourDbNull.Zero. For
                    ' example, cells 2, blank and 5 give a total of 7.
                    TotGroupe = TotGroupe + Convert.SiDbNull(grd.Rows(i).Cells(j).Value, Convert.RetourDbNull.Zero)

                    If grd.Bands(0).Columns.Exists(ENTETE_LISTE_HOTE & grd.Bands(0).Columns(j).Key) Then
                        If grd.Rows(i).Cells(ENTETE_LISTE_HOTE & grd.Bands(0).Columns(j).Key).Value.ToString.Length > 0 Then
                            ' The lists are joined with commas only between non-empty parts; for
                            ' example "4,9" and "11" become "4,9,11".
                            If liste.Length > 0 Then liste = liste & ","
                            liste = liste & grd.Rows(i).Cells(ENTETE_LISTE_HOTE & grd.Bands(0).Columns(j).Key).Value
                        End If
                    End If
                Next

                rowTotal.Cells(j).Value = TotGroupe

                If grd.Bands(0).Columns.Exists(ENTETE_LISTE_HOTE & grd.Bands(0).Columns(j).Key) Then
                    rowTotal.Cells(ENTETE_LISTE_HOTE & grd.Bands(0).Columns(j).Key).Value = liste
                End If
            End If
        Next j

        ' The colour is applied after Pyjama has striped the rows, so the totals row keeps
        ' CouleurTotal.
        grd.ColorLigne(rowTotal.Index, CouleurTotal)

        grd.Update()
        grd.UpdateData()
    End Sub

    Private Sub InitGridBilan()
        ' Emptying the grid is how every Bilan option or filter change invalidates results;
        ' grdBilan_Cleared then shows the Apply button.
        grdBilan.Clear()
    End Sub

    ''' <summary>
    ''' Builds one row per host type with four counts: all records, blocked ones and hidden ones.
    ''' The total row is added by InsertTotal after binding, because InsertTotal works on grid rows
    ''' rather than on the DataTable.
    ''' </summary>
    Private Sub SelectHote()
        Dim dtBilan As New DataTable
        dtBilan.Columns.Add("TypeHote", GetType(String))
        dtBilan.Columns.Add("NbFiche", GetType(Integer))
        dtBilan.Columns.Add("NbFicheBloque", GetType(Integer))
        dtBilan.Columns.Add("NbFicheCache", GetType(Integer))

        InsertLigneHote(dtBilan)

        Dim band As UltraGridBand

        grdBilan.BeginUpdate()
        grdBilan.DataSource = dtBilan
        band = grdBilan.Bands(0)

        ' Every column except the first label column holds numbers and is right-aligned.
        For i As Integer = 1 To band.Columns.Count - 1
            band.Columns(i).CellAppearance.TextHAlign = HAlign.Right
        Next

        band.Columns("TypeHote").Header.Caption = rmLibelle.GetString(Me.Name & ".TypeHote")
        band.Columns("NbFiche").Header.Caption = rmLibelle.GetString(Me.Name & ".NbFiche")
        band.Columns("NbFicheBloque").Header.Caption = rmLibelle.GetString(Me.Name & ".NbFicheBloque")
        band.Columns("NbFicheCache").Header.Caption = rmLibelle.GetString(Me.Name & ".NbFicheCache")
        grdBilan.Pyjama()

        ' The total is inserted inside BeginUpdate/EndUpdate, so the grid redraws only once with
        ' its final rows.
        InsertTotal(grdBilan)

        grdBilan.ActiveRow = Nothing
        grdBilan.EndUpdate()
    End Sub

    ''' <summary>
    ''' Runs three NbHote queries for each host type, every type except Service, so the Bilan costs
    ''' three round trips per type.
    ''' </summary>
    Private Sub InsertLigneHote(ByRef dtBilan As DataTable)
        Dim i As Integer

        ' This local manager shadows the form field of the same name and reads the same resource
        ' set.
        Dim rmTypeHote As Resources.ResourceManager = _
        New Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(VELRELIA.Ressources.Ressources).Assembly)

        For Each i In System.Enum.GetValues(GetType(TypeHote))
            'Mais sans compter les Services
            If i <> TypeHote.Service Then
                Dim row As DataRow = dtBilan.NewRow
                ' The Integer i is converted to its digits when passed to GetString, so the
                ' resource keys are the numeric enum values as text.
                row("TypeHote") = rmTypeHote.GetString(i)
                row("NbFiche") = NbHote(i, False, False)
                row("NbFicheBloque") = NbHote(i, True, False)
                row("NbFicheCache") = NbHote(i, False, True)
                dtBilan.Rows.Add(row)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Counts non-deleted hosts of one type. Bloque and Cache add independent conditions: the
    ''' NbFiche count includes blocked and hidden records, and NbFicheBloque counts blocked ones
    ''' whatever their hidden flag. The type value and the Booleans are concatenated into the SQL as
    ''' text.
    ''' </summary>
    Private Function NbHote(ByVal TypeHote As String, ByVal Bloque As Boolean, ByVal Cache As Boolean) As Integer
        Dim Sql As String

        Sql = "SELECT COUNT(Hote_Id) AS NbHote "
        Sql &= "FROM TSF_Hote "
        ' The LEFT JOIN keeps hosts that have no division; the leaving-division test below needs
        ' the division columns and lets those hosts through with IS Null.
        Sql &= " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Sql &= "WHERE TSF_Hote.Hote_EleCom = " & TypeHote & " "
        Sql &= "	AND TSF_Hote.Hote_Supprime = " & False & " "
        If Bloque Then Sql &= "	AND TSF_Hote.Hote_Fiche_Bloque = " & True & " "
        If Cache Then Sql &= "	AND TSF_Hote.Hote_Cache = " & True & " "
        'Pas de stagiaires dans l'intérêt de la comptabilité
        If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
            Sql &= "	AND TSF_Hote.Hote_Elecom <> " & VELRELIA.Global.TypeHote.Stagiaire & " "
        End If
        ' Unless the bVisuDivisionSortante setting is on, hosts of leaving divisions are excluded,
        ' while hosts without a division are still counted.
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            Sql &= "	AND (TSF_Division.Division_Sortante = " & False & " "
            Sql &= "		OR TSF_Hote.Division_Id IS Null) "
        End If
        ' Only establishments returned by Autorisation.GetListEtab are counted; the list is
        ' inserted as is inside IN (...).
        Sql &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        ' The user's saved selection is appended as is after the fixed conditions.
        If filtreBilan.Checked Then Sql &= filtreBilan.WhereValue & " "

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On a query error the message is shown and 0 is used for that cell, so one failure
            ' can raise up to three messages per host type.
            Return 0
        End If

        Return ds.Tables(0).Rows(0)("NbHote")
    End Function

    ''' <summary>
    ''' Builds one row per level, with the number of hosts in divisions of that level. The total row
    ''' is already part of the DataTable, so only the last grid row is coloured here and InsertTotal
    ''' is not called.
    ''' </summary>
    Private Sub SelectDivisionNiveau()
        Dim dtBilan As New DataTable
        dtBilan.Columns.Add("Niveau", GetType(String))
        dtBilan.Columns.Add("Total", GetType(Integer))

        InsertLigneDivisionNiveau(dtBilan)

        Dim band As UltraGridBand

        grdBilan.BeginUpdate()
        grdBilan.DataSource = dtBilan
        band = grdBilan.Bands(0)

        band.Columns(1).CellAppearance.TextHAlign = HAlign.Right

        band.Columns("Niveau").Header.Caption = rmLibelle.GetString(Me.Name & ".Niveau")
        band.Columns("Total").Header.Caption = rmLibelle.GetString(Me.Name & ".Total")
        grdBilan.Pyjama()

        grdBilan.ColorLigne(grdBilan.Rows.Count - 1, CouleurTotal)
        grdBilan.ActiveRow = Nothing
        grdBilan.EndUpdate()
    End Sub

    ''' <summary>
    ''' Reads every level sorted by label, counts hosts per level and adds a final row carrying the
    ''' sum. For example, levels with 12 and 30 hosts give a total row of 42. On a query error the
    ''' table stays empty.
    ''' </summary>
    Private Sub InsertLigneDivisionNiveau(ByRef dtBilan As DataTable)
        Dim Sql As String
        Sql = "SELECT Niveau_Id, Niveau_Lib "
        Sql &= "FROM TSF_Niveau "
        Sql &= "ORDER BY Niveau_Lib "

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim Total As Integer = 0
        Dim TotNiveau As Integer

        For Each rowNiveau As DataRow In ds.Tables(0).Rows
            TotNiveau = NbDivisionNiveau(rowNiveau("Niveau_Id"))

            Dim row As DataRow = dtBilan.NewRow
            row("Niveau") = rowNiveau("Niveau_Lib")
            row("Total") = TotNiveau
            dtBilan.Rows.Add(row)

            Total = Total + TotNiveau
        Next

        Dim rowTotal As DataRow = dtBilan.NewRow
        rowTotal("Niveau") = rmLibelle.GetString(Me.Name & ".Total")
        rowTotal("Total") = Total
        dtBilan.Rows.Add(rowTotal)
    End Sub

    ''' <summary>
    ''' Counts hosts whose division belongs to the level. The INNER JOIN leaves out hosts without a
    ''' division, and no deleted or leaving-division condition is applied. On failure the function
    ''' ends without a Return, so the caller receives 0.
    ''' </summary>
    Private Function NbDivisionNiveau(ByVal Niveau_Id As String) As Integer
        Dim Sql As String
        Dim ds As DataSet

        Sql = "SELECT COUNT(Hote_Id) AS NbDivision "
        Sql &= " FROM TSF_Hote "
        Sql &= "   INNER JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        Sql &= " WHERE Niveau_Id = " & Niveau_Id
        Sql &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        If filtreBilan.Checked Then Sql &= filtreBilan.WhereValue & " "

        ds = New DataSet
        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Return ds.Tables(0).Rows(0)("NbDivision")
        End If
    End Function

    ''' <summary>
    ''' Same layout as SelectDivisionNiveau, with one row per division code and a final total row
    ''' already present in the DataTable.
    ''' </summary>
    Private Sub SelectHoteDivision()
        Dim dtBilan As New DataTable
        dtBilan.Columns.Add("Division", GetType(String))
        dtBilan.Columns.Add("Total", GetType(Integer))

        InsertLigneHoteDivision(dtBilan)

        Dim band As UltraGridBand

        grdBilan.BeginUpdate()
        grdBilan.DataSource = dtBilan
        band = grdBilan.Bands(0)

        band.Columns(1).CellAppearance.TextHAlign = HAlign.Right

        band.Columns("Division").Header.Caption = rmLibelle.GetString(Me.Name & ".Division")
        band.Columns("Total").Header.Caption = rmLibelle.GetString(Me.Name & ".Total")
        grdBilan.Pyjama()

        grdBilan.ColorLigne(grdBilan.Rows.Count - 1, CouleurTotal)
        grdBilan.ActiveRow = Nothing
        grdBilan.EndUpdate()
    End Sub

    ''' <summary>
    ''' Divisions are limited to authorised establishments and ordered by code; each one costs one
    ''' NbHoteDivision query.
    ''' </summary>
    Private Sub InsertLigneHoteDivision(ByRef dtBilan As DataTable)
        Dim Sql As String
        Sql = "SELECT Division_Id, Division_Divcod "
        Sql &= " FROM TSF_Division "
        Sql &= " WHERE Etab_Id IN (" & Autorisation.GetListEtab & ")"
        Sql &= " ORDER BY Division_Divcod "

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim Total As Integer = 0
        Dim TotDivision As Integer

        For Each rowDivision As DataRow In ds.Tables(0).Rows
            TotDivision = NbHoteDivision(rowDivision("Division_Id"))

            Dim row As DataRow = dtBilan.NewRow
            row("Division") = rowDivision("Division_Divcod")
            row("Total") = TotDivision
            dtBilan.Rows.Add(row)

            Total = Total + TotDivision
        Next

        Dim rowTotal As DataRow = dtBilan.NewRow
        rowTotal("Division") = rmLibelle.GetString(Me.Name & ".Total")
        rowTotal("Total") = Total
        dtBilan.Rows.Add(rowTotal)
    End Sub

    ''' <summary>
    ''' Counts the non-deleted hosts attached to one division, plus the Bilan selection when it is
    ''' checked. No stagiaire or leaving-division condition is added here.
    ''' </summary>
    Private Function NbHoteDivision(ByVal Division_Id As String) As Integer
        Dim Sql As String
        Dim ds As DataSet

        Sql = "SELECT COUNT(Hote_Id) AS NbHote "
        Sql &= "FROM TSF_Hote "
        Sql &= "WHERE TSF_Hote.Division_Id = " & Division_Id & " "
        Sql &= "	AND TSF_Hote.Hote_Supprime = " & False & " "
        If filtreBilan.Checked Then Sql &= filtreBilan.WhereValue & " "

        ds = New DataSet
        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If

        Return ds.Tables(0).Rows(0)("NbHote")
    End Function

    Private Sub InitGridVentilation()
        ' Emptying the grid makes grdVentilation_Cleared show the Apply button; counts are rebuilt
        ' only on Apply.
        grdVentilation.Clear()
    End Sub

    ''' <summary>
    ''' Reads the column source table and returns, for each record in label order, two Items: the
    ''' count column (id, label) and its twin (prefixed id, prefixed label). For example, id 7
    ''' labelled X gives "7"/"X" followed by "LISTE_HOTE 7"/"LISTE_HOTE X". Returns Nothing after
    ''' showing the error.
    ''' </summary>
    Private Function GetColonne(ByVal NomTable As String, ByVal ChampId As String, ByVal ChampLibelle As String) As ArrayList
        Dim Sql As String

        ' NomTable is inserted before ORDER BY, so callers may pass a table name followed by a
        ' WHERE clause, as the tariff ventilations do.
        Sql = "SELECT " & ChampId & ", " & ChampLibelle & " "
        Sql &= "FROM " & NomTable & " "
        Sql &= "ORDER BY " & ChampLibelle & " "

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Dim lstColonne As New ArrayList
        Dim Item As VELRELIA.Global.Item

        For Each row As DataRow In ds.Tables(0).Rows

            Item = New VELRELIA.Global.Item
            Item.Code = row(ChampId)
            Item.Libelle = row(ChampLibelle)
            lstColonne.Add(Item)

            Item = New VELRELIA.Global.Item
            Item.Code = ENTETE_LISTE_HOTE & row(ChampId)
            Item.Libelle = ENTETE_LISTE_HOTE & row(ChampLibelle)
            lstColonne.Add(Item)

        Next

        Return lstColonne
    End Function

    ''' <summary>
    ''' Creates the empty Ventilation table: a text label column named NameFirstCol, then the column
    ''' pairs from lstColonne in order, then Total and its twin. Count columns are Integer and twin
    ''' columns are String, matching what the InsertLigne methods store.
    ''' </summary>
    Private Function GetTable(ByVal lstColonne As ArrayList, ByVal NameFirstCol As String) As DataTable
        Dim dtVentilation As New DataTable
        Dim band As UltraGridBand

        'Définition des Champs
        band = grdVentilation.Bands(0)
        dtVentilation.Columns.Add(NameFirstCol, GetType(String))
        ' The caption comes from the resource key Me.Name & "." & NameFirstCol, for example
        ' ".Niveau" or ".Mode".
        dtVentilation.Columns(NameFirstCol).Caption = rmLibelle.GetString(Me.Name & "." & NameFirstCol)

        Dim liste As VELRELIA.Global.Item
        For Each liste In lstColonne
            If liste.Code.Contains(ENTETE_LISTE_HOTE) Then
                dtVentilation.Columns.Add(liste.Code, GetType(String))
            Else
                dtVentilation.Columns.Add(liste.Code, GetType(Integer))
            End If

            dtVentilation.Columns(liste.Code).Caption = liste.Libelle
        Next

        ' Total and its twin are added after every pair, so Total is not yet the last visible
        ' column; ModifGridVentilation moves it.
        dtVentilation.Columns.Add("Total", GetType(Integer))
        dtVentilation.Columns.Add(ENTETE_LISTE_HOTE & "Total", GetType(String))
        dtVentilation.Columns("Total").Caption = rmLibelle.GetString(Me.Name & ".Total")

        Return dtVentilation
    End Function

    ''' <summary>
    ''' Binds a filled Ventilation table, lays out the columns, hides the id twins and appends the
    ''' totals row.
    ''' </summary>
    Private Sub ModifGridVentilation(ByVal dtSource As DataTable, ByVal Name As String)
        grdVentilation.BeginUpdate()
        grdVentilation.DataSource = dtSource

        grdVentilation.Bands(0).Columns(0).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
        ' The band override right-aligns every cell, while the explicit setting on column 0 keeps
        ' the labels left-aligned.
        grdVentilation.Bands(0).Override.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' Total is placed after all other columns, so it shows last once the twins are hidden.
        grdVentilation.Bands(0).Columns("Total").Header.VisiblePosition = grdVentilation.Bands(0).Columns.Count - 1
        grdVentilation.Pyjama()

        grdVentilation.ColorColonne("Total", CouleurTotal)

        Dim Colonne As UltraGridColumn
        For Each Colonne In grdVentilation.Bands(0).Columns
            ' Cells can become active and selected but not edited; an active cell is what
            ' Click_AfficherListehote needs.
            Colonne.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
            Colonne.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect

            Colonne.Hidden = Colonne.Key.StartsWith(ENTETE_LISTE_HOTE)
        Next


        ' The totals row is built after binding because InsertTotal reads the grid rows, and it
        ' also fills the hidden twins of that row.
        InsertTotal(grdVentilation)
        grdVentilation.ActiveRow = Nothing
        grdVentilation.EndUpdate()
    End Sub

    ''' <summary>
    ''' Returns the conditions shared by every Ventilation counter. The text begins with AND, so it
    ''' must follow an existing WHERE clause.
    ''' </summary>
    Private Function WhereValueVentilation() As String
        ' cboHote.Value is the numeric host type; deleted hosts are always excluded.
        Dim Sql As String = " AND TSF_Hote.Hote_Elecom = " & cboHote.Value & " "
        Sql &= " AND TSF_Hote.Hote_Supprime = " & False & " "

        ' Hidden and blocked records are excluded unless their box is checked.
        If Not chkFicheCache.Checked Then Sql &= " AND TSF_Hote.Hote_Cache = " & False & " "
        If Not chkFicheBloque.Checked Then Sql &= " AND TSF_Hote.Hote_Fiche_Bloque = " & False & " "

        ' This condition names TSF_Division, so every query that appends this text must join
        ' TSF_Division; each caller does, with an INNER or LEFT join.
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            Sql &= " AND (TSF_Division.Division_Sortante = " & False & " "
            Sql &= " 	OR TSF_Hote.Division_Id IS Null) "
        End If

        ' A value of 0 is the "all" entry set up by InitTous, which falls back to all authorised
        ' establishments; any other value restricts to that one establishment.
        If cboEtabVentilation.Value <> 0 Then
            Sql &= " AND TSF_Hote.Etab_Id = " & cboEtabVentilation.Value & " "
        Else
            Sql &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        If filtreVentilation.Checked Then Sql &= filtreVentilation.WhereValue & " "

        Return Sql
    End Function

    ''' <summary>
    ''' Builds the title of the host list from the counts grid. For example, with option
    ''' NiveauQualite, 3 hosts, row "A" and column "B", the result reads "Liste des 3 &lt;plural
    ''' type&gt; ayant le niveau 'A' et la qualité 'B'".
    ''' </summary>
    Private Function GetTitreListeHoteVentilation(ByVal sTitreLigne As String, ByVal sTitreColonne As String, ByVal iNbHotes As Integer) As String
        Dim sTitre As String = "Liste des hôtes "
        ' Counts above 1 use the plural resource; a count of 1 uses "du seul" with the singular
        ' resource.
        If iNbHotes > 1 Then
            sTitre = "Liste " & IIf(filtreVentilation.Checked, "filtrée ", "") & "des " & iNbHotes & " " & rmTypeHotes.GetString(cboHote.Value) & " "
        Else
            sTitre = "Liste " & IIf(filtreVentilation.Checked, "filtrée ", "") & "du seul " & rmTypeHote.GetString(cboHote.Value) & " "
        End If

        Dim sEtab As String = ""
        ' The establishment is named only when a specific one is chosen, not when 0 (all) is
        ' selected.
        If cboEtabVentilation.Visible AndAlso cboEtabVentilation.Value <> 0 Then sEtab = "de l'établissement '" & cboEtabVentilation.Texte & "' "

        Dim sLigne As String = ""
        ' Row and column headers are compared with the literal "Total", so a total row or column
        ' is dropped from the criteria only when its resource caption is exactly that text.
        Dim sTotal As String = "Total"

        Dim iIdFiltre As Object = optVentilation.Value
        ' Each ventilation gives its own wording for the row criterion and the column criterion.
        ' When only the column criterion applies, some wordings add "ayant " themselves and others
        ' already contain it.
        If iIdFiltre = "NiveauQualite" Then
            If sTitreLigne <> sTotal Then sLigne = sLigne & "ayant le niveau '" & sTitreLigne & "'"
            If sTitreColonne <> sTotal Then sLigne = sLigne & IIf(sLigne.Length > 0, " et ", "ayant ") & "la qualité '" & sTitreColonne & "'"
        ElseIf iIdFiltre = "DivisionQualite" Then
            If sTitreLigne <> sTotal Then sLigne = sLigne & "de la division '" & sTitreLigne & "'"
            If sTitreColonne <> sTotal Then sLigne = sLigne & IIf(sLigne.Length > 0, " et ", "") & "ayant la qualité '" & sTitreColonne & "'"
        ElseIf iIdFiltre = "ModeQualite" Then
            If sTitreLigne <> sTotal Then sLigne = sLigne & "étant au mode '" & sTitreLigne & "'"
            If sTitreColonne <> sTotal Then sLigne = sLigne & IIf(sLigne.Length > 0, " et ", "") & "ayant la qualité '" & sTitreColonne & "'"
        ElseIf iIdFiltre = "QualiteTarifSelf" Then
            If sTitreLigne <> sTotal Then sLigne = sLigne & "ayant la qualité '" & sTitreLigne & "'"
            If sTitreColonne <> sTotal Then sLigne = sLigne & IIf(sLigne.Length > 0, " et ", "ayant ") & "le tarif Self '" & sTitreColonne & "'"
        ElseIf iIdFiltre = "ModeTarifSelf" Then
            If sTitreLigne <> sTotal Then sLigne = sLigne & "étant au mode '" & sTitreLigne & "'"
            If sTitreColonne <> sTotal Then sLigne = sLigne & IIf(sLigne.Length > 0, " et ", "") & "ayant le tarif Self '" & sTitreColonne & "'"
        ElseIf iIdFiltre = "QualitePlageSelf" Then
            If sTitreLigne <> sTotal Then sLigne = sLigne & "ayant la qualité '" & sTitreLigne & "'"
            If sTitreColonne <> sTotal Then sLigne = sLigne & IIf(sLigne.Length > 0, " et ", "ayant ") & "la plage Self '" & sTitreColonne & "'"
        ElseIf iIdFiltre = "ModePlageSelf" Then
            If sTitreLigne <> sTotal Then sLigne = sLigne & "étant au mode '" & sTitreLigne & "'"
            If sTitreColonne <> sTotal Then sLigne = sLigne & IIf(sLigne.Length > 0, " et ", "") & "ayant la plage Self '" & sTitreColonne & "'"
        End If
        ' When both the row and the column are totals, the title falls back to naming the
        ' ventilation itself.
        If sLigne.Length = 0 Then sLigne = "de la ventilation '" & optVentilation.Text & "'"

        Dim sCache As String = ""
        ' Both boxes checked give " (fiches bloquées et cachées incluses)"; only the hidden box
        ' gives " (fiches cachées incluses)".
        If chkFicheBloque.Checked Then sCache = "fiches bloquées "
        If chkFicheCache.Checked Then sCache = IIf(sCache.Length > 0, sCache & "et ", "fiches ") & "cachées "
        If sCache.Length > 0 Then sCache = " (" & sCache & "incluses)"

        Return sTitre & sEtab & sLigne & sCache
    End Function

    ''' <summary>
    ''' Levels form the rows and qualities (TSF_Regime) form the columns.
    ''' </summary>
    Private Sub SelectNiveauQualite()
        Dim lstColonne As ArrayList = GetColonne("TSF_Regime", "Regime_Id", "Regime_Lib")
        Dim dtVentilation As DataTable = GetTable(lstColonne, "Niveau")

        InsertLigneNiveauQualite(dtVentilation, lstColonne)
        ModifGridVentilation(dtVentilation, "Niveau")
    End Sub

    ''' <summary>
    ''' Fills one row per level in label order. Each count column gets the number of hosts for that
    ''' level and quality, and its twin gets their ids. Row Total and its twin accumulate them.
    ''' </summary>
    Private Sub InsertLigneNiveauQualite(ByRef dtVentilation As DataTable, ByVal lstColonne As ArrayList)
        Dim Sql As String
        Sql = "SELECT Niveau_Id, Niveau_Lib "
        Sql &= "FROM TSF_Niveau "
        Sql &= "ORDER BY Niveau_Lib "

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim liste As VELRELIA.Global.Item
        Dim tab As String
        Dim Row As DataRow
        Dim TotLigne As Integer
        Dim lstHote As String
        Dim NbHote As Integer
        For Each RowNiveau As DataRow In ds.Tables(0).Rows
            Row = dtVentilation.NewRow
            Row("Niveau") = RowNiveau("Niveau_Lib")

            TotLigne = 0
            tab = ""
            For Each liste In lstColonne
                If Not liste.Code.StartsWith(ENTETE_LISTE_HOTE) Then
                    lstHote = ""
                    ' One query runs per cell, so a table with L levels and C qualities costs L
                    ' times C round trips.
                    NbHote = NbNiveauQualite(RowNiveau("Niveau_Id"), liste.Code, lstHote)
                    ' A zero count leaves the cell DBNull so the grid shows it blank; its twin
                    ' stays unset, which keeps the double-click from opening anything.
                    If NbHote <> 0 Then
                        Row(liste.Code) = NbHote
                        Row(ENTETE_LISTE_HOTE & liste.Code) = lstHote
                        ' For example, cells of 2 hosts ("4,9") and 3 hosts ("11,12,20") give a
                        ' row Total of 5 and a Total list of "4,9,11,12,20".
                        TotLigne = TotLigne + NbHote
                        If lstHote.Length > 0 Then
                            If tab.Length > 0 Then tab = tab & ","
                            tab = tab & lstHote
                        End If
                    Else
                        Row(liste.Code) = DBNull.Value
                    End If
                End If
            Next
            Row("Total") = TotLigne
            Row(ENTETE_LISTE_HOTE & "Total") = tab
            dtVentilation.Rows.Add(Row)
        Next
    End Sub

    ''' <summary>
    ''' Returns the count of hosts in a level with a given quality and writes their ids into
    ''' lstHote. The INNER JOIN leaves out hosts without a division. On failure lstHote keeps the
    ''' caller's empty string and the function returns 0.
    ''' </summary>
    Private Function NbNiveauQualite(ByVal Niveau_Id As String, ByVal Regime_Id As String, ByRef lstHote As String) As Integer
        Dim Sql As String

        Sql = "SELECT COUNT(Hote_Id) AS NbHote, GROUP_CONCAT(Hote_Id::text) AS lstHote "
        Sql &= "FROM TSF_Hote "
        Sql &= "	INNER JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Sql &= "WHERE TSF_Division.Niveau_Id = " & Niveau_Id & " "
        Sql &= "	AND TSF_Hote.Regime_Id = " & Regime_Id & " "
        Sql &= WhereValueVentilation()

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            lstHote = Convert.SiDbNull(ds.Tables(0).Rows(0)("lstHote"), Convert.RetourDbNull.String)
            Return ds.Tables(0).Rows(0)("NbHote")
        End If
    End Function

    ''' <summary>
    ''' Divisions form the rows and qualities form the columns.
    ''' </summary>
    Private Sub SelectDivisionQualite()
        Dim lstColonne As ArrayList = GetColonne("TSF_Regime", "Regime_Id", "Regime_Lib")
        Dim dtVentilation As DataTable = GetTable(lstColonne, "Division")

        InsertLigneDivisionQualite(dtVentilation, lstColonne)
        ModifGridVentilation(dtVentilation, "Division")
    End Sub

    ''' <summary>
    ''' Fills one row per division code using the same cell and total pattern as
    ''' InsertLigneNiveauQualite.
    ''' </summary>
    Private Sub InsertLigneDivisionQualite(ByRef dtVentilation As DataTable, ByVal lstColonne As ArrayList)
        Dim Sql As String
        Sql = "SELECT Division_Id, Division_Divcod "
        Sql &= "FROM TSF_Division "
        ' The division list is limited only when one establishment is chosen. With 0 it lists
        ' every division, and the counts are still limited to authorised establishments by
        ' WhereValueVentilation.
        If cboEtabVentilation.Value <> 0 Then
            Sql &= "	WHERE Etab_Id = " & cboEtabVentilation.Value & " "
        End If
        Sql &= "ORDER BY Division_Divcod "

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim liste As VELRELIA.Global.Item
        Dim tab As String
        Dim Row As DataRow
        Dim TotLigne As Integer
        Dim lstHote As String
        Dim NbHote As Integer
        For Each rowDivision As DataRow In ds.Tables(0).Rows
            Row = dtVentilation.NewRow
            Row("Division") = rowDivision("Division_Divcod")

            TotLigne = 0
            tab = ""
            For Each liste In lstColonne
                If Not liste.Code.StartsWith(ENTETE_LISTE_HOTE) Then
                    lstHote = ""
                    NbHote = NbDivisionQualite(rowDivision("Division_Id"), liste.Code, lstHote)
                    If NbHote <> 0 Then
                        Row(liste.Code) = NbHote
                        Row(ENTETE_LISTE_HOTE & liste.Code) = lstHote
                        TotLigne = TotLigne + NbHote
                        If lstHote.Length > 0 Then
                            If tab.Length > 0 Then tab = tab & ","
                            tab = tab & lstHote
                        End If
                    Else
                        Row(liste.Code) = DBNull.Value
                    End If
                End If
            Next
            Row("Total") = TotLigne
            Row(ENTETE_LISTE_HOTE & "Total") = tab
            dtVentilation.Rows.Add(Row)
        Next
    End Sub

    ''' <summary>
    ''' The LEFT JOIN is there so the TSF_Division columns named in WhereValueVentilation exist. The
    ''' rows are already tied to one division through TSF_Hote.Division_Id.
    ''' </summary>
    Private Function NbDivisionQualite(ByVal Division_Id As String, ByVal Regime_Id As String, ByRef lstHote As String) As Integer
        Dim Sql As String

        Sql = "SELECT COUNT(Hote_Id) AS NbHote, GROUP_CONCAT(Hote_Id::text) AS lstHote "
        Sql &= " FROM TSF_Hote "
        Sql &= " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        Sql &= " WHERE TSF_Hote.Division_Id = " & Division_Id & " "
        Sql &= "	AND TSF_Hote.Regime_Id = " & Regime_Id & " "
        Sql &= WhereValueVentilation()

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            lstHote = Convert.SiDbNull(ds.Tables(0).Rows(0)("lstHote"), Convert.RetourDbNull.String)
            Return ds.Tables(0).Rows(0)("NbHote")
        End If
    End Function

    ''' <summary>
    ''' Modes form the rows and qualities form the columns.
    ''' </summary>
    Private Sub SelectModeQualite()
        Dim lstColonne As ArrayList = GetColonne("TSF_Regime", "Regime_Id", "Regime_Lib")
        Dim dtVentilation As DataTable = GetTable(lstColonne, "Mode")

        InsertLigneModeQualite(dtVentilation, lstColonne)
        ModifGridVentilation(dtVentilation, "Mode")
    End Sub

    ''' <summary>
    ''' Rows come from the values of the Mode enum in enum order, one per value, even when every
    ''' count in the row is zero.
    ''' </summary>
    Private Sub InsertLigneModeQualite(ByRef dtVentilation As DataTable, ByVal lstColonne As ArrayList)
        Dim Mode As Integer
        Dim rmMode As Resources.ResourceManager = _
        New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)

        Dim liste As VELRELIA.Global.Item
        Dim tab As String
        Dim Row As DataRow
        Dim TotLigne As Integer
        Dim lstHote As String
        Dim NbHote As Integer

        For Each Mode In System.Enum.GetValues(GetType(VELRELIA.Global.Mode))
            Row = dtVentilation.NewRow
            ' The resource key is the enum value as text, converted from the Integer Mode.
            Row("Mode") = rmMode.GetString(Mode)

            TotLigne = 0
            tab = ""
            For Each liste In lstColonne
                If Not liste.Code.StartsWith(ENTETE_LISTE_HOTE) Then
                    lstHote = ""
                    ' The Integer mode is passed as a String and concatenated into the query as a
                    ' number.
                    NbHote = NbModeQualite(Mode, liste.Code, lstHote)
                    If NbHote <> 0 Then
                        Row(liste.Code) = NbHote
                        Row(ENTETE_LISTE_HOTE & liste.Code) = lstHote
                        TotLigne = TotLigne + NbHote
                        If lstHote.Length > 0 Then
                            If tab.Length > 0 Then tab = tab & ","
                            tab = tab & lstHote
                        End If
                    Else
                        Row(liste.Code) = DBNull.Value
                    End If
                End If
            Next
            Row("Total") = TotLigne
            Row(ENTETE_LISTE_HOTE & "Total") = tab
            dtVentilation.Rows.Add(Row)
        Next
    End Sub

    ''' <summary>
    ''' Counts hosts in one mode with one quality and returns their ids through lstHote. The LEFT
    ''' JOIN keeps hosts without a division and supplies the division columns used by
    ''' WhereValueVentilation.
    ''' </summary>
    Private Function NbModeQualite(ByVal Mode As String, ByVal Regime_Id As String, ByRef lstHote As String) As Integer
        Dim Sql As String

        Sql = "SELECT COUNT(Hote_Id) AS NbHote, GROUP_CONCAT(Hote_Id::text) AS lstHote "
        Sql &= " FROM TSF_Hote "
        Sql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Sql &= " WHERE TSF_Hote.Hote_Mode = " & Mode & " "
        Sql &= "	AND TSF_Hote.Regime_Id = " & Regime_Id & " "
        Sql &= WhereValueVentilation()

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            lstHote = Convert.SiDbNull(ds.Tables(0).Rows(0)("lstHote"), Convert.RetourDbNull.String)
            Return ds.Tables(0).Rows(0)("NbHote")
        End If
    End Function

    ''' <summary>
    ''' The columns are the tariffs whose Appli_Id is 1; the condition travels inside the table name
    ''' given to GetColonne.
    ''' </summary>
    Private Sub SelectQualiteTarifSelf()
        Dim lstColonne As ArrayList = _
        GetColonne("TSC_Tarif WHERE Appli_Id = " & 1, "Tarif_Id", "Tarif_Lib")

        Dim dtVentilation As DataTable = GetTable(lstColonne, "Qualite")

        InsertLigneQualiteTarifSelf(dtVentilation, lstColonne)
        ModifGridVentilation(dtVentilation, "Qualite")
    End Sub

    ''' <summary>
    ''' Fills one row per quality in label order, with one column per tariff, using the same cell
    ''' and total pattern as the other ventilations.
    ''' </summary>
    Private Sub InsertLigneQualiteTarifSelf(ByRef dtVentilation As DataTable, ByVal lstColonne As ArrayList)
        Dim Sql As String
        Sql = "SELECT Regime_Id, Regime_Lib "
        Sql &= "FROM TSF_Regime "
        Sql &= "ORDER BY Regime_Lib "

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim liste As VELRELIA.Global.Item
        Dim tab As String
        Dim Row As DataRow
        Dim TotLigne As Integer
        Dim lstHote As String
        Dim NbHote As Integer
        For Each rowQualite As DataRow In ds.Tables(0).Rows
            Row = dtVentilation.NewRow
            Row("Qualite") = rowQualite("Regime_Lib")

            TotLigne = 0
            tab = ""
            For Each liste In lstColonne
                If Not liste.Code.StartsWith(ENTETE_LISTE_HOTE) Then
                    lstHote = ""
                    NbHote = NbQualiteTarifSelf(rowQualite("Regime_Id"), liste.Code, lstHote)
                    If NbHote <> 0 Then
                        Row(liste.Code) = NbHote
                        Row(ENTETE_LISTE_HOTE & liste.Code) = lstHote
                        TotLigne = TotLigne + NbHote
                        If lstHote.Length > 0 Then
                            If tab.Length > 0 Then tab = tab & ","
                            tab = tab & lstHote
                        End If
                    Else
                        Row(liste.Code) = DBNull.Value
                    End If
                End If
            Next
            Row("Total") = TotLigne
            Row(ENTETE_LISTE_HOTE & "Total") = tab
            dtVentilation.Rows.Add(Row)
        Next
    End Sub

    ''' <summary>
    ''' Hosts are reached through their TSC_HoteTarif links, so a host linked to several tariffs
    ''' appears in each of those columns. The row Total adds cells and does not count distinct
    ''' hosts.
    ''' </summary>
    Private Function NbQualiteTarifSelf(ByVal Regime_Id As String, ByVal Tarif_Id As String, ByRef lstHote As String) As Integer
        Dim Sql As String

        Sql = "SELECT COUNT(TSF_Hote.Hote_Id) AS NbHote, GROUP_CONCAT(TSF_Hote.Hote_Id::text) AS lstHote "
        Sql &= "FROM TSF_Hote "
        Sql &= "	INNER JOIN TSC_HoteTarif ON TSF_Hote.Hote_Id = TSC_HoteTarif.Hote_Id "
        Sql &= "	INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id "
        Sql &= " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Sql &= "WHERE TSF_Hote.Regime_Id = " & Regime_Id & " "
        Sql &= "	AND TSC_Tarif.Tarif_Id = " & Tarif_Id & " "
        ' Appli_Id 1 matches the filter used to build the tariff columns.
        Sql &= "	AND TSC_Tarif.Appli_Id = " & 1 & " "
        Sql &= WhereValueVentilation()

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            lstHote = Convert.SiDbNull(ds.Tables(0).Rows(0)("lstHote"), Convert.RetourDbNull.String)
            Return ds.Tables(0).Rows(0)("NbHote")
        End If
    End Function

    ''' <summary>
    ''' Modes form the rows and the tariffs with Appli_Id 1 form the columns.
    ''' </summary>
    Private Sub SelectModeTarifSelf()
        Dim lstColonne As ArrayList = _
        GetColonne("TSC_Tarif WHERE Appli_Id = " & 1, "Tarif_Id", "Tarif_Lib")

        Dim dtVentilation As DataTable = GetTable(lstColonne, "Mode")

        InsertLigneModeTarifSelf(dtVentilation, lstColonne)
        ModifGridVentilation(dtVentilation, "Mode")
    End Sub

    ''' <summary>
    ''' Rows follow the Mode enum values, with one tariff count per column.
    ''' </summary>
    Private Sub InsertLigneModeTarifSelf(ByRef dtVentilation As DataTable, ByVal lstColonne As ArrayList)
        Dim Mode As Integer
        Dim rmMode As Resources.ResourceManager = _
        New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)

        Dim liste As VELRELIA.Global.Item
        Dim tab As String
        Dim Row As DataRow
        Dim TotLigne As Integer
        Dim lstHote As String
        Dim NbHote As Integer

        For Each Mode In System.Enum.GetValues(GetType(VELRELIA.Global.Mode))
            Row = dtVentilation.NewRow
            Row("Mode") = rmMode.GetString(Mode)

            TotLigne = 0
            tab = ""
            For Each liste In lstColonne
                If Not liste.Code.StartsWith(ENTETE_LISTE_HOTE) Then
                    lstHote = ""
                    NbHote = NbModeTarifSelf(Mode, liste.Code, lstHote)
                    If NbHote <> 0 Then
                        Row(liste.Code) = NbHote
                        Row(ENTETE_LISTE_HOTE & liste.Code) = lstHote
                        TotLigne = TotLigne + NbHote
                        If lstHote.Length > 0 Then
                            If tab.Length > 0 Then tab = tab & ","
                            tab = tab & lstHote
                        End If
                    Else
                        Row(liste.Code) = DBNull.Value
                    End If
                End If
            Next
            Row("Total") = TotLigne
            Row(ENTETE_LISTE_HOTE & "Total") = tab
            dtVentilation.Rows.Add(Row)
        Next
    End Sub

    ''' <summary>
    ''' Same as NbQualiteTarifSelf, but the row criterion is the host's mode instead of its quality.
    ''' </summary>
    Private Function NbModeTarifSelf(ByVal Mode As String, ByVal Tarif_Id As String, ByRef lstHote As String) As Integer
        Dim Sql As String

        Sql = "SELECT COUNT(TSF_Hote.Hote_Id) AS NbHote, GROUP_CONCAT(TSF_Hote.Hote_Id::text) AS lstHote "
        Sql &= "FROM TSF_Hote "
        Sql &= "	INNER JOIN TSC_HoteTarif ON TSF_Hote.Hote_Id = TSC_HoteTarif.Hote_Id "
        Sql &= "	INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id "
        Sql &= " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Sql &= "WHERE TSF_Hote.Hote_Mode = " & Mode & " "
        Sql &= "	AND TSC_Tarif.Tarif_Id = " & Tarif_Id & " "
        Sql &= "	AND TSC_Tarif.Appli_Id = " & 1 & " "
        Sql &= WhereValueVentilation()

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            lstHote = Convert.SiDbNull(ds.Tables(0).Rows(0)("lstHote"), Convert.RetourDbNull.String)
            Return ds.Tables(0).Rows(0)("NbHote")
        End If
    End Function

    ''' <summary>
    ''' The columns list every TSF_DroitResto record, while the counts require Appli_Id 1. Columns
    ''' for other records therefore stay blank.
    ''' </summary>
    Private Sub SelectQualitePlageSelf()
        Dim lstColonne As ArrayList = GetColonne("TSF_DroitResto", "DroitResto_Id", "DroitResto_Lib")
        Dim dtVentilation As DataTable = GetTable(lstColonne, "Qualite")

        InsertLigneQualitePlageSelf(dtVentilation, lstColonne)
        ModifGridVentilation(dtVentilation, "Qualite")
    End Sub

    ''' <summary>
    ''' Fills one row per quality in label order with one column per restaurant right, using the
    ''' shared cell and total pattern.
    ''' </summary>
    Private Sub InsertLigneQualitePlageSelf(ByRef dtVentilation As DataTable, ByVal lstColonne As ArrayList)
        Dim Sql As String
        Sql = "SELECT Regime_Id, Regime_Lib "
        Sql &= "FROM TSF_Regime "
        Sql &= "ORDER BY Regime_Lib "

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim liste As VELRELIA.Global.Item
        Dim tab As String
        Dim Row As DataRow
        Dim TotLigne As Integer
        Dim lstHote As String
        Dim NbHote As Integer
        For Each rowQualite As DataRow In ds.Tables(0).Rows
            Row = dtVentilation.NewRow
            Row("Qualite") = rowQualite("Regime_Lib")

            TotLigne = 0
            tab = ""
            For Each liste In lstColonne
                If Not liste.Code.StartsWith(ENTETE_LISTE_HOTE) Then
                    lstHote = ""
                    NbHote = NbQualitePlageSelf(rowQualite("Regime_Id"), liste.Code, lstHote)
                    If NbHote <> 0 Then
                        Row(liste.Code) = NbHote
                        Row(ENTETE_LISTE_HOTE & liste.Code) = lstHote
                        TotLigne = TotLigne + NbHote
                        If lstHote.Length > 0 Then
                            If tab.Length > 0 Then tab = tab & ","
                            tab = tab & lstHote
                        End If
                    Else
                        Row(liste.Code) = DBNull.Value
                    End If
                End If
            Next
            Row("Total") = TotLigne
            Row(ENTETE_LISTE_HOTE & "Total") = tab
            dtVentilation.Rows.Add(Row)
        Next
    End Sub

    ''' <summary>
    ''' Counts hosts holding a right in two ways and adds the results. The first branch takes rights
    ''' set on the host itself. The second takes rights inherited from the host's quality, but only
    ''' for hosts with no Appli_Id 1 right of their own.
    ''' </summary>
    Private Function NbQualitePlageSelf(ByVal Regime_Id As String, ByVal DroitResto_Id As String, ByRef lstHote As String) As Integer
        Dim Sql As String

        ' The outer query adds the two branch counts and joins their id lists. A branch with no
        ' host yields a NULL list, which COALESCE turns into '0'. For example, branches "5,8" and
        ' none give 2 with "5,8,0", and two empty branches give 0 with "0,0".
        Sql = " SELECT SUM(NbHote) AS NbHote, GROUP_CONCAT(COALESCE(lstHote,'0')) AS lstHote "
        Sql &= " FROM ( "
        Sql &= " SELECT COUNT(TSF_Hote.Hote_Id) AS NbHote, GROUP_CONCAT(TSF_Hote.Hote_Id::text) AS lstHote "
        Sql &= " FROM TSF_Hote "
        Sql &= "	  INNER JOIN TSF_HoteDroitResto ON TSF_HoteDroitResto.Hote_Id = TSF_Hote.Hote_Id "
        Sql &= "	  INNER JOIN TSF_DroitResto ON TSF_DroitResto.DroitResto_Id = TSF_HoteDroitResto.DroitResto_Id "
        Sql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Sql &= " WHERE TSF_Hote.Regime_Id = " & Regime_Id & " "
        Sql &= "	  AND TSF_DroitResto.DroitResto_Id = " & DroitResto_Id & " "
        Sql &= "	  AND TSF_DroitResto.Appli_Id = " & 1 & " "
        Sql &= WhereValueVentilation()
        ' WhereValueVentilation is appended to each branch separately, because each SELECT needs
        ' its own filters before UNION ALL.
        Sql &= " UNION ALL "
        Sql &= " SELECT COUNT(TSF_Hote.Hote_Id) AS NbHote, GROUP_CONCAT(TSF_Hote.Hote_Id::text) AS lstHote "
        Sql &= " FROM TSF_Hote "
        Sql &= "	  INNER JOIN TSF_RegimeDroitResto ON TSF_RegimeDroitResto.Regime_Id = TSF_Hote.Regime_Id "
        Sql &= "	  INNER JOIN TSF_DroitResto ON TSF_DroitResto.DroitResto_Id = TSF_RegimeDroitResto.DroitResto_Id "
        Sql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Sql &= " WHERE TSF_Hote.Regime_Id = " & Regime_Id & " "
        Sql &= "	  AND TSF_DroitResto.DroitResto_Id = " & DroitResto_Id & " "
        Sql &= "	  AND TSF_DroitResto.Appli_Id = " & 1 & " "
        ' NOT EXISTS keeps a host with its own rights out of the inherited branch, so it is not
        ' counted twice.
        Sql &= "   AND NOT EXISTS (SELECT TSF_HoteDroitResto.Hote_Id FROM TSF_HoteDroitResto INNER JOIN TSF_DroitResto AS DR ON DR.DroitResto_Id = TSF_HoteDroitResto.DroitResto_Id WHERE DR.Appli_Id = " & 1 & " AND TSF_HoteDroitResto.Hote_Id = TSF_Hote.Hote_Id )"
        Sql &= WhereValueVentilation()
        Sql &= " ) AS Table1"

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' When the joined list ends with a comma, the comma is cut after trimming; for example
            ' "5,8," becomes "5,8".
            lstHote = Convert.SiDbNull(ds.Tables(0).Rows(0)("lstHote"), Convert.RetourDbNull.String)
            'Renvoyer l'identifiant des hôtes supprimer la dernière virgule si elle existre
            If lstHote.Trim.EndsWith(",") Then lstHote = lstHote.Trim.Substring(0, lstHote.Trim.Length - 1)
            Return ds.Tables(0).Rows(0)("NbHote")
        End If
    End Function

    ''' <summary>
    ''' Modes form the rows and restaurant rights form the columns.
    ''' </summary>
    Private Sub SelectModePlageSelf()
        Dim lstColonne As ArrayList = GetColonne("TSF_DroitResto", "DroitResto_Id", "DroitResto_Lib")
        Dim dtVentilation As DataTable = GetTable(lstColonne, "Mode")

        InsertLigneModePlageSelf(dtVentilation, lstColonne)
        ModifGridVentilation(dtVentilation, "Mode")
    End Sub

    ''' <summary>
    ''' Rows follow the Mode enum values, with one restaurant-right count per column.
    ''' </summary>
    Private Sub InsertLigneModePlageSelf(ByRef dtVentilation As DataTable, ByVal lstColonne As ArrayList)
        Dim Mode As Integer
        Dim rmMode As Resources.ResourceManager = _
        New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)

        Dim liste As VELRELIA.Global.Item
        Dim tab As String
        Dim Row As DataRow
        Dim TotLigne As Integer
        Dim lstHote As String
        Dim NbHote As Integer
        For Each Mode In System.Enum.GetValues(GetType(VELRELIA.Global.Mode))
            Row = dtVentilation.NewRow
            Row("Mode") = rmMode.GetString(Mode)

            TotLigne = 0
            tab = ""
            For Each liste In lstColonne
                If Not liste.Code.StartsWith(ENTETE_LISTE_HOTE) Then
                    lstHote = ""
                    NbHote = NbModePlageSelf(Mode, liste.Code, lstHote)
                    If NbHote <> 0 Then
                        Row(liste.Code) = NbHote
                        Row(ENTETE_LISTE_HOTE & liste.Code) = lstHote
                        TotLigne = TotLigne + NbHote
                        If lstHote.Length > 0 Then
                            If tab.Length > 0 Then tab = tab & ","
                            tab = tab & lstHote
                        End If
                    Else
                        Row(liste.Code) = DBNull.Value
                    End If
                End If
            Next
            Row("Total") = TotLigne
            Row(ENTETE_LISTE_HOTE & "Total") = tab
            dtVentilation.Rows.Add(Row)
        Next
    End Sub

    ''' <summary>
    ''' Same two-branch count as NbQualitePlageSelf, with the host's mode in place of its quality in
    ''' both branches.
    ''' </summary>
    Private Function NbModePlageSelf(ByVal Mode As String, ByVal DroitResto_Id As String, ByRef lstHote As String) As Integer
        Dim Sql As String

        ' Summing the two branch counts gives the cell value; the joined lists follow the same
        ' COALESCE and comma rules as NbQualitePlageSelf.
        Sql = " SELECT SUM(NbHote) AS NbHote, GROUP_CONCAT(COALESCE(lstHote,'0')) AS lstHote "
        Sql &= " FROM ( "
        Sql &= " SELECT COUNT(TSF_Hote.Hote_Id) AS NbHote, GROUP_CONCAT(TSF_Hote.Hote_Id::text) AS lstHote "
        Sql &= " FROM TSF_Hote "
        Sql &= "	  INNER JOIN TSF_HoteDroitResto ON TSF_HoteDroitResto.Hote_Id = TSF_Hote.Hote_Id "
        Sql &= "	  INNER JOIN TSF_DroitResto ON TSF_DroitResto.DroitResto_Id = TSF_HoteDroitResto.DroitResto_Id "
        Sql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Sql &= " WHERE TSF_Hote.Hote_Mode = " & Mode & " "
        Sql &= "	  AND TSF_DroitResto.DroitResto_Id = " & DroitResto_Id & " "
        Sql &= "	  AND TSF_DroitResto.Appli_Id = " & 1 & " "
        Sql &= WhereValueVentilation()
        Sql &= " UNION ALL "
        Sql &= " SELECT COUNT(TSF_Hote.Hote_Id) AS NbHote, GROUP_CONCAT(TSF_Hote.Hote_Id::text) AS lstHote "
        Sql &= " FROM TSF_Hote "
        Sql &= "	  INNER JOIN TSF_RegimeDroitResto ON TSF_RegimeDroitResto.Regime_Id = TSF_Hote.Regime_Id "
        Sql &= "	  INNER JOIN TSF_DroitResto ON TSF_DroitResto.DroitResto_Id = TSF_RegimeDroitResto.DroitResto_Id "
        Sql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Sql &= " WHERE TSF_Hote.Hote_Mode = " & Mode & " "
        Sql &= "	  AND TSF_DroitResto.DroitResto_Id = " & DroitResto_Id & " "
        Sql &= "	  AND TSF_DroitResto.Appli_Id = " & 1 & " "
        Sql &= "   AND NOT EXISTS (SELECT TSF_HoteDroitResto.Hote_Id FROM TSF_HoteDroitResto INNER JOIN TSF_DroitResto AS DR ON DR.DroitResto_Id = TSF_HoteDroitResto.DroitResto_Id WHERE DR.Appli_Id = " & 1 & " AND TSF_HoteDroitResto.Hote_Id = TSF_Hote.Hote_Id )"
        Sql &= WhereValueVentilation()
        Sql &= " ) AS Table1"

        Dim ds As New DataSet

        If Not BDD.ExecuteSelect(Sql, "Liste", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            lstHote = Convert.SiDbNull(ds.Tables(0).Rows(0)("lstHote"), Convert.RetourDbNull.String)
            'Renvoyer l'identifiant des hôtes supprimer la dernière virgule si elle existre
            If lstHote.Trim.EndsWith(",") Then lstHote = lstHote.Trim.Substring(0, lstHote.Trim.Length - 1)
            Return ds.Tables(0).Rows(0)("NbHote")
        End If
    End Function

#End Region

#End Region

#Region " Fonctions "

    'Initialisation du formulaire
    Public Overrides Sub ChargeFeuille()
        ' Prepares the form: it fills the combos, clears both grids so Apply is offered, opens the
        ' Bilan tab and points both filters at their saved files. The form stays hidden until all
        ' of this is done.
        Me.Visible = False

        ' InitTous supplies the 0 "all establishments" value that WhereValueVentilation and the
        ' title rely on.
        cboEtabVentilation.InitTous()

        ' The combo is filled from a clone of the host-type list, and the first type is selected
        ' so cboHote.Value is set before any ventilation query.
        VELRELIA.Global.Controls.RempliCombo(Liste.ListeTypeHote.Clone, cboHote)
        cboHote.Rows(0).Selected = True

        InitGridBilan()
        ' Both grids start empty; no count runs until the user clicks Apply.
        InitGridVentilation()

        tabStat.Tabs("Bilan").Selected = True

        ' Each filter reads its saved selection file from FilterDir, one file per tab.
        filtreBilan.Fichier = FilterDir & "\" & Theme.StatBilan
        filtreVentilation.Fichier = FilterDir & "\" & Theme.StatVentilation

        'On affiche le formulaire que lorsqu'il est complètement chargé
        Me.Visible = True
        Me.Focus()
    End Sub

#End Region

End Class
