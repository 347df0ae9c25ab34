' Builds a SQL report query over RTD_Retard and runs it, and edits two small tables, RTD_Grille
' and RTD_Config, through Infragistics grids. EditionRetard combines the period picker, the
' acquittal combo, either the custom filter control or default visibility rules, and the sort
' selector into one SELECT. For each grid, a Charge… method sets access rights and consultation
' mode and then calls a SelectListe… method to load it. Insert, update and delete write to the
' database and then reload, so the grid is always rebuilt from stored rows. AffectGrille and
' RecupGrille move each weekday value between a grid row and the two section controls, GrilleM and
' GrilleAP.
#Region "Imports"

Imports VELRELIA.Conversion
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsLook
Imports VELRELIA.Edition
Imports VELRELIA.Forms
Imports VELRELIA.[Global]

#End Region

Partial Public Class frmRetard
    Inherits FormTS

#Region "DÃ©clarations"

#End Region


#Region "Edition"

    ''' <summary>
    ''' Returns Nothing both when the SELECT fails and when it finds no rows, so callers must test
    ''' for Nothing rather than for an empty table.
    ''' </summary>
    Private Function EditionRetard() As DataSet
        Dim sRequete, sTriRequete As String
        sRequete = String.Empty

        Dim ds As New DataSet

        sRequete = "SELECT TSF_Hote.Hote_Id, "
        sRequete &= "TSF_Hote.Hote_EleNom, "
        sRequete &= "TSF_Hote.Hote_ElePre, "
        sRequete &= "TSF_Hote.Hote_Carte, "
        sRequete &= "Retard_Date_Heure, "
        sRequete &= "Retard_Acquitte, "
        sRequete &= "Retard_Manuel, "
        sRequete &= "Retard_Sms, "
        sRequete &= "Retard_Lettre, "
        sRequete &= "RetardMotif_Code, "
        sRequete &= "RetardMotif_Lib, "
        ' Each WHEN puts the numeric enum value and its quoted resource label into the SQL, so the
        ' label comes back as text; any other mode value yields NULL for Hote_Mode.
        sRequete &= "CASE TSF_Hote.Hote_Mode "
        sRequete &= "WHEN " & Mode.Demipension & " THEN '" & rmMode.GetString(CType(Mode.Demipension, String)) & "' "
        sRequete &= "WHEN " & Mode.Externe & " THEN '" & rmMode.GetString(CType(Mode.Externe, String)) & "' "
        sRequete &= "WHEN " & Mode.Interne & " THEN '" & rmMode.GetString(CType(Mode.Interne, String)) & "' "
        sRequete &= "END AS Hote_Mode, "
        sRequete &= "TSF_Division.Division_DivCod, "
        sRequete &= "TSF_Regime.Regime_Lib "

        sRequete &= "FROM RTD_Retard "
        sRequete &= "INNER JOIN TSF_Hote ON RTD_Retard.Hote_Id = TSF_Hote.Hote_Id "
        ' LEFT JOINs keep hosts that have no division or regime; for those hosts Division_DivCod
        ' and Regime_Lib come back NULL.
        sRequete &= "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sRequete &= "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "

        ' The range is half-open: the start is inclusive and the end is the day after DateFin,
        ' exclusive, so every time on the last day counts. For example, a period from the 3rd to
        ' the 5th gives >= the 3rd and < the 6th.
        sRequete &= "WHERE RTD_Retard.Retard_Date_Heure >= " & Convert.ToDateBDD(tsPeriodeEdition.DateDebut.ToString) & " "
        sRequete &= "AND RTD_Retard.Retard_Date_Heure < " & Convert.ToDateBDD(tsPeriodeEdition.DateFin.AddDays(1).ToString) & " "


        ' Acquittal is judged only by whether Retard_Acquitte is null; any other combo value adds
        ' no condition, so both kinds are listed.
        If cboAcquitte.Value = "Acquitte" Then
            sRequete &= "AND Not Retard_Acquitte Is Null "
        ElseIf cboAcquitte.Value = "NonAcquitte" Then
            sRequete &= "AND Retard_Acquitte Is Null "
        End If

        ' When the filter control is checked, its WhereValue replaces all of the default
        ' conditions below. It is appended straight after the date clauses, so it must start with
        ' its own connective such as AND.
        If filterRetard.Checked Then
            'Récupération des filtres
            sRequete &= filterRetard.WhereValue & " "
        Else

            sRequete &= "AND TSF_Hote.Hote_Supprime = False "
            sRequete &= "AND TSF_Hote.Hote_Cache = False "
            sRequete &= "AND TSF_Hote.Hote_Fiche_Bloque = False "
            'Récupération des établissements autorisés
            sRequete &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "

            ' When this parameter converts to False, hosts whose Hote_Elecom equals
            ' TypeHote.Stagiaire are left out.
            If Not CType(ListParametre("UseStagiaire").Parametre_Valeur, Boolean) Then
                sRequete &= "AND TSF_Hote.Hote_Elecom <> " & TypeHote.Stagiaire & " "
            End If

            'Utilisation des divisions sortantes
            If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
                ' Because this is a WHERE condition on a LEFT-joined table, it also drops hosts
                ' that have no division row.
                sRequete &= "AND TSF_Division.Division_Sortante = False "
            End If


        End If


        ' Sort key 5 sorts by date and time, 2 by division code, and any other value by surname.
        ' triRetard.Ordre's text applies only to the first key; the name tie-breakers keep their
        ' default order.
        Select Case CInt(triRetard.DataValue)
            Case 5 'Date heure
                sTriRequete = "ORDER BY RTD_Retard.Retard_Date_Heure " & triRetard.Ordre.ToString & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case 2 'Classe
                sTriRequete = "ORDER BY TSF_Division.Division_Divcod " & triRetard.Ordre.ToString & ", TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
            Case Else 'Nom alphabétique
                sTriRequete = "ORDER BY TSF_Hote.Hote_EleNom " & triRetard.Ordre.ToString & ", TSF_Hote.Hote_ElePre "
        End Select

        sRequete &= sTriRequete

        ' OrElse ensures Tables(0) is read only after a successful select.
        If Not BDD.ExecuteSelect(sRequete, "Retard", ds) OrElse ds.Tables(0).Rows.Count = 0 Then
            Return Nothing
        End If

        Return ds

    End Function

#End Region

#Region "Access"

#End Region

#Region "Grille"

    ''' <summary>
    ''' Rights are applied to the tab and buttons first, then consultation mode is set, the day
    ''' editors are disabled, and the rows are loaded last.
    ''' </summary>
    Private Sub ChargeTabPageGrille()
        AccesTab(Droit.eModule_TS_Retard, CType(Me.tabRetard.Tabs.Item("Grille"), Infragistics.Win.UltraWinTabControl.UltraTab))

        BoutonsGrille.AccesBoutons(Droit.eModule_TS_Retard)

        BoutonsGrille.ModeEdit = ModeEdit.eConsultation
        grdGrille.ModeEdit = ModeEdit.eConsultation

        ModeGrille(False)

        SelectListeGrille()
    End Sub

    ''' <summary>
    ''' Reloads every RTD_Grille row sorted by label. ModifGridGrille also hides tabGrille, so any
    ''' reload closes an open day editor.
    ''' </summary>
    Private Sub SelectListeGrille()
        Dim sRequete As String

        Cursor.Current = Affichage.Curseur(Curseurs.eAttendre)

        sRequete = "SELECT * "
        sRequete &= "FROM RTD_Grille "
        sRequete &= "ORDER BY Grille_Lib "

        ' BeginUpdate and EndUpdate wrap both the fill and the column layout, so the grid repaints
        ' once.
        grdGrille.BeginUpdate()

        grdGrille.RempliGrid(sRequete, True, False, False, False)

        ModifGridGrille()

        grdGrille.EndUpdate()

        Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)

    End Sub

    ''' <summary>
    ''' Treats the last grid row as the new one; its id comes from NextId('RTD_Grille') inside the
    ''' SQL. Cell Text is stored for each column. On success the whole list is reloaded; on failure
    ''' the message is shown and the row stays in the grid.
    ''' </summary>
    Private Sub InsertGrille()
        Dim sRequete As String
        Cursor.Current = Affichage.Curseur(Curseurs.eAttendre)

        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow = grdGrille.Rows(grdGrille.Rows.Count - 1)

        sRequete = "INSERT INTO RTD_Grille "
        sRequete &= "(Grille_Id, Grille_Lib, Grille_Lun, Grille_Mar, Grille_Mer, Grille_Jeu, Grille_Ven, Grille_Sam, Grille_Dim) "
        sRequete &= "VALUES ("
        sRequete &= "NextId('RTD_Grille'), "
        sRequete &= Convert.ToTxtBDD(Row.Cells("Grille_Lib").Text) & ", "
        sRequete &= Convert.ToTxtBDD(Row.Cells("Grille_Lun").Text) & ", "
        sRequete &= Convert.ToTxtBDD(Row.Cells("Grille_Mar").Text) & ", "
        sRequete &= Convert.ToTxtBDD(Row.Cells("Grille_Mer").Text) & ", "
        sRequete &= Convert.ToTxtBDD(Row.Cells("Grille_Jeu").Text) & ", "
        sRequete &= Convert.ToTxtBDD(Row.Cells("Grille_Ven").Text) & ", "
        sRequete &= Convert.ToTxtBDD(Row.Cells("Grille_Sam").Text) & ", "
        sRequete &= Convert.ToTxtBDD(Row.Cells("Grille_Dim").Text) & " "
        sRequete &= ")"

        If Not BDD.ExecuteInsert(sRequete) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Else
            SelectListeGrille()
        End If

        Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)
    End Sub

    ''' <summary>
    ''' Opens the connection and a transaction, then updates every row whose DataChanged flag is
    ''' set.
    ''' </summary>
    Private Sub UpdateGrille()
        Dim sRequete As String

        Cursor.Current = Affichage.Curseur(Curseurs.eAttendre)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)
            Exit Sub
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)
            Exit Sub
        End If

        For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdGrille.Rows

            If Row.DataChanged Then

                sRequete = "UPDATE RTD_Grille "
                sRequete &= "SET "
                sRequete &= "Grille_Lib = " & Convert.ToTxtBDD(Row.Cells("Grille_Lib").Text) & ", "
                sRequete &= "Grille_Lun = " & Convert.ToTxtBDD(Row.Cells("Grille_Lun").Text) & ", "
                sRequete &= "Grille_Mar = " & Convert.ToTxtBDD(Row.Cells("Grille_Mar").Text) & ", "
                sRequete &= "Grille_Mer = " & Convert.ToTxtBDD(Row.Cells("Grille_Mer").Text) & ", "
                sRequete &= "Grille_Jeu = " & Convert.ToTxtBDD(Row.Cells("Grille_Jeu").Text) & ", "
                sRequete &= "Grille_Ven = " & Convert.ToTxtBDD(Row.Cells("Grille_Ven").Text) & ", "
                sRequete &= "Grille_Sam = " & Convert.ToTxtBDD(Row.Cells("Grille_Sam").Text) & ", "
                sRequete &= "Grille_Dim = " & Convert.ToTxtBDD(Row.Cells("Grille_Dim").Text) & " "
                ' Grille_Id text is inserted unquoted, so it must be numeric.
                sRequete &= "WHERE Grille_Id = " & Row.Cells("Grille_Id").Text & " "

                ' The first failed update stops the loop: later rows are not attempted and the
                ' commit is not reached.
                If Not BDD.ExecuteUpdate(sRequete, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)
                    Exit Sub
                End If

            End If

        Next

        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)
            Exit Sub
        End If

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)
            Exit Sub
        End If

        SelectListeGrille()

        Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)

    End Sub

    ''' <summary>
    ''' Works on the first selected row, so at least one row must be selected or Selected.Rows(0)
    ''' throws.
    ''' </summary>
    Private Sub DeleteGrille()
        Dim sRequete As String

        Cursor.Current = Affichage.Curseur(Curseurs.eAttendre)


        Cursor.Current = Affichage.Curseur(Curseurs.eAttendre)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)
            Exit Sub
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)
            Exit Sub
        End If

        ' Divisions are detached from the grid before it is deleted, inside the same transaction,
        ' so no TSF_Division row keeps a removed Grille_Id.
        sRequete = "UPDATE TSF_Division "
        sRequete &= "SET Grille_Id = Null "
        sRequete &= "WHERE Grille_Id = " & grdGrille.Selected.Rows(0).Cells("Grille_Id").Text & " "

        If Not BDD.ExecuteUpdate(sRequete, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)
            Exit Sub
        End If

        sRequete = "DELETE "
        sRequete &= "FROM RTD_Grille "
        sRequete &= "WHERE Grille_Id = " & grdGrille.Selected.Rows(0).Cells("Grille_Id").Text & " "

        If Not BDD.ExecuteDelete(sRequete, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)
            Exit Sub
        End If

        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)
            Exit Sub
        End If

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)
            Exit Sub
        End If

        SelectListeGrille()

        Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)

    End Sub

    ''' <summary>
    ''' Each header is taken from rmLibelle with the key "form name.column key". All columns are
    ''' hidden, then only Grille_Lib is shown, limited to 20 characters. The day columns stay hidden
    ''' because they are shown through GrilleM and GrilleAP in tabGrille.
    ''' </summary>
    Private Sub ModifGridGrille()
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdGrille.Bands(0)

        For Each Column As Infragistics.Win.UltraWinGrid.UltraGridColumn In Band.Columns
            Column.Header.Caption = rmLibelle.GetString(Me.Name & "." & Column.Key)
            Column.Hidden = True
        Next

        Band.Columns("Grille_Lib").Hidden = False
        Band.Columns("Grille_Lib").MaxLength = 20
        Band.Columns("Grille_Lib").Width = 180

        grdGrille.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

        tabGrille.Visible = False
        tabGrille.SendToBack()

    End Sub

    ''' <summary>
    ''' Stops at the first row whose trimmed label is empty, puts focus on that cell and returns
    ''' False; otherwise returns True.
    ''' </summary>
    Private Function IsSaisieValideGrille() As Boolean
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing

        For Each Row In grdGrille.Rows
            If Row.Cells("Grille_Lib").Text.Trim Is String.Empty Then
                grdGrille.CellFocus(Row.Index, "Grille_Lib")
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Loads the row into the day editors, then widens the row's trailing spacing to tabGrille's
    ''' height plus 4 to open a gap under it. The previous spacing is kept in iRowSpace so it can be
    ''' restored.
    ''' </summary>
    Private Sub AfficheGrille(ByVal Row As Infragistics.Win.UltraWinGrid.UltraGridRow)
        Dim iMarge As Integer
        Dim i As Integer

        AffectGrille(Row)

        i = tabGrille.Height

        Me.iRowSpace = Row.RowSpacingAfter
        Row.RowSpacingAfter = i + 4

        grdGrille.ActiveRowScrollRegion.ScrollRowIntoView(Row)

        Dim ui As Infragistics.Win.UIElement

        ' Now that the row is scrolled into view, we can get it's boundaries.
        ui = Row.GetUIElement(grdGrille.ActiveRowScrollRegion)

        ' Set the bounds
        iMarge = ui.Rect.Bottom + 2


        ' j is the x position of the band's cell area plus ActiveColScrollRegion.Left. The panel
        ' runs from there to 20 pixels short of the grid's right edge.
        Dim j As Integer = grdGrille.Bands(0).GetOrigin(Infragistics.Win.UltraWinGrid.BandOrigin.RowCellArea) + grdGrille.ActiveColScrollRegion.Left

        ' Height is clipped to the space below the row. For example, a grid height of 300 and a
        ' row bottom of 250 give iMarge 252 and a panel at most 48 pixels tall.
        If i > grdGrille.Height - iMarge Then
            i = grdGrille.Height - iMarge
        End If

        ' Adding grdGrille.Left and Top turns the grid-relative values into coordinates in the
        ' container that tabGrille and the grid share.
        tabGrille.SetBounds(j + grdGrille.Left, iMarge + grdGrille.Top, grdGrille.Left + grdGrille.Width - 20 - (j + grdGrille.Left), i)
        tabGrille.Visible = True
        tabGrille.BringToFront()

    End Sub

    ''' <summary>
    ''' True enables both section editors and the quick-entry button; False disables them.
    ''' </summary>
    Private Sub ModeGrille(ByVal Saisie As Boolean)
        ' Activation de la grille de saisie
        Me.GrilleM.Enabled = Saisie
        Me.GrilleAP.Enabled = Saisie
        Me.cmdSaisieRapide.Enabled = Saisie
    End Sub

    ''' <summary>
    ''' Day index 0 is Grille_Lun and the index rises to 6 for Grille_Dim; RecupGrille uses the same
    ''' order.
    ''' </summary>
    Private Sub AffectGrille(ByVal Row As Infragistics.Win.UltraWinGrid.UltraGridRow)
        AffectJour(Row.Cells("Grille_Lun"), 0)
        AffectJour(Row.Cells("Grille_Mar"), 1)
        AffectJour(Row.Cells("Grille_Mer"), 2)
        AffectJour(Row.Cells("Grille_Jeu"), 3)
        AffectJour(Row.Cells("Grille_Ven"), 4)
        AffectJour(Row.Cells("Grille_Sam"), 5)
        AffectJour(Row.Cells("Grille_Dim"), 6)
    End Sub

    ''' <summary>
    ''' A stored value holds GrilleM.NbSections characters followed by GrilleAP.NbSections
    ''' characters. For example, with 4 and 4 sections an 8-character value sends characters 0–3 to
    ''' GrilleM and 4–7 to GrilleAP. A non-empty value shorter than that makes Substring throw. A
    ''' null or empty cell clears both controls.
    ''' </summary>
    Private Sub AffectJour(ByVal Cell As Infragistics.Win.UltraWinGrid.UltraGridCell, ByVal IndexJour As Integer)
        If (IsDBNull(Cell.Value) OrElse Cell.Value = "") Then
            Me.GrilleM.Valeur(IndexJour) = ""
            Me.GrilleAP.Valeur(IndexJour) = ""
        Else
            Me.GrilleM.Valeur(IndexJour) = Cell.Value.Substring(0, Me.GrilleM.NbSections)
            Me.GrilleAP.Valeur(IndexJour) = Cell.Value.Substring(Me.GrilleM.NbSections, Me.GrilleAP.NbSections)
        End If
    End Sub

    ''' <summary>
    ''' Reverses AffectJour by joining morning then afternoon for each day. The values go only to
    ''' the cells; the database is written later by UpdateGrille or InsertGrille.
    ''' </summary>
    Private Sub RecupGrille(ByVal Row As Infragistics.Win.UltraWinGrid.UltraGridRow)
        Row.Cells("Grille_Lun").Value = Me.GrilleM.Valeur(0) & Me.GrilleAP.Valeur(0)
        Row.Cells("Grille_Mar").Value = Me.GrilleM.Valeur(1) & Me.GrilleAP.Valeur(1)
        Row.Cells("Grille_Mer").Value = Me.GrilleM.Valeur(2) & Me.GrilleAP.Valeur(2)
        Row.Cells("Grille_Jeu").Value = Me.GrilleM.Valeur(3) & Me.GrilleAP.Valeur(3)
        Row.Cells("Grille_Ven").Value = Me.GrilleM.Valeur(4) & Me.GrilleAP.Valeur(4)
        Row.Cells("Grille_Sam").Value = Me.GrilleM.Valeur(5) & Me.GrilleAP.Valeur(5)
        Row.Cells("Grille_Dim").Value = Me.GrilleM.Valeur(6) & Me.GrilleAP.Valeur(6)
    End Sub

#End Region

#Region "Configuration"
    ''' <summary>
    ''' Follows the same order as the grid tab (rights, consultation mode, load) but does not switch
    ''' any editors.
    ''' </summary>
    Private Sub ChargeTabPageConfiguration()
        AccesTab(Droit.eModule_TS_Retard, tabRetard.Tabs("Configuration"))

        Me.BoutonsConfig.AccesBoutons(Droit.eModule_TS_Retard)

        Me.BoutonsConfig.ModeEdit = ModeEdit.eConsultation
        Me.grdConfig.ModeEdit = ModeEdit.eConsultation

        SelectListeConfig()
    End Sub

    ''' <summary>
    ''' The apply button is enabled only outside input mode.
    ''' </summary>
    Private Sub ModeConfiguration(ByVal Saisie As Boolean)
        ' Activation de la grille de saisie
        Me.cmdAppliquerConfig.Enabled = Not Saisie
    End Sub

    ''' <summary>
    ''' Loads the four message columns sorted by id; ModifGridConfig then lays out the columns.
    ''' </summary>
    Private Sub SelectListeConfig()
        Dim sRequete As String

        Cursor.Current = Affichage.Curseur(Curseurs.eAttendre)


        sRequete = " SELECT Config_Id, Config_Message_Prof, Config_Message_Tut, Config_Message_Sms "
        sRequete &= "FROM RTD_Config "
        sRequete &= "ORDER BY Config_Id "


        Me.grdConfig.BeginUpdate()

        Me.grdConfig.RempliGrid(sRequete, True, False, False, False)

        ModifGridConfig()

        Me.grdConfig.EndUpdate()

        Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)
    End Sub

    ''' <summary>
    ''' Like InsertGrille, it takes the last row as the new one and gets its id from NextId, but it
    ''' passes each cell's Value instead of its Text to ToTxtBDD. On success the grid is reloaded;
    ''' on failure the error is shown.
    ''' </summary>
    Private Sub InsertConfig()
        Dim sRequete As String


        Cursor.Current = Affichage.Curseur(Curseurs.eAttendre)

        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow = grdConfig.Rows(grdConfig.Rows.Count - 1)

        sRequete = "INSERT INTO RTD_Config "
        sRequete &= "(Config_Id, Config_Message_Prof, Config_Message_Tut, Config_Message_Sms) "
        sRequete &= "VALUES ("
        sRequete &= "NextId('RTD_Config'), "
        sRequete &= Convert.ToTxtBDD(Row.Cells("Config_Message_Prof").Value) & ", "
        sRequete &= Convert.ToTxtBDD(Row.Cells("Config_Message_Tut").Value) & ", "
        sRequete &= Convert.ToTxtBDD(Row.Cells("Config_Message_Sms").Value) & " "
        sRequete &= ")"

        If Not BDD.ExecuteInsert(sRequete) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Else
            SelectListeConfig()
        End If

        Cursor.Current = Affichage.Curseur(Curseurs.eDefaut)
    End Sub

#End Region

End Class
