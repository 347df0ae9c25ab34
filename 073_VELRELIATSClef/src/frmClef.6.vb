' Drives the key-management form's tabs. The host, key and door pages first fill their filter
' combos. They then build a SQL string from the combo values and load it into a grid through
' RempliGrid, and a matching ModifGrid routine sets captions, hidden id columns and drop-down
' value lists. The host, key and door loaders raise a wait flag while they refill their combos, so
' the list routine exits early and runs only once at the end. During input, the configuration
' button handlers lock every tab except the current one through ModeControlConfig and
' ModeControlClef. After a save, ResetTabClef leaves the Tag flag set only on the selected tab.
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global.Controls
Imports VELRELIA.Affichage.Name
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.BDD.BDD.ConnectionManager
Imports VELRELIA.BDD.BDD
Imports VELRELIA.BDD.BDDFonction
Imports VELRELIA.Forms
Imports VELRELIA.Conversion
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsLook.TS_LookGrid
Imports VELRELIA.IO.Fichier
Imports VELRELIA.Edition


Partial Public Class frmClef
    Inherits FormTS

#Region "Configuration - Clef"

    ''' <summary>
    ''' Deletion needs at least one selected row in grdConfigClef and a Yes on the confirmation box.
    ''' With no selection, only an information message is shown and nothing is deleted.
    ''' </summary>
    Private Sub BoutonsConfigClef_SupprimerClick() Handles BoutonsConfigClef.SupprimerClick
        If Me.grdConfigClef.Selected.Rows.Count > 0 Then
            If (Windows.Forms.MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprConfigClef"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes) Then
                Me.DeleteConfigClef()
            End If
        Else
            Windows.Forms.MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectConfigClef"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' On valid input, the button bar's edit mode picks insert (Ajout) or update (Edit). Afterwards
    ''' the grid leaves edit mode, the tabs are unlocked and the tab flags are reset. On invalid
    ''' input only Cancel is set on the button bar, and no edit state changes here, so the user
    ''' stays in input.
    ''' </summary>
    Private Sub BoutonsConfigClef_ValiderClick() Handles BoutonsConfigClef.ValiderClick
        If IsSaisieValideConfigClef() Then
            If BoutonsConfigClef.ModeEdit = ModeEdit.Ajout Then
                InsertConfigClef()
            ElseIf BoutonsConfigClef.ModeEdit = ModeEdit.Edit Then
                UpdateConfigClef()
            End If
            Me.grdConfigClef.ModeEdit = False
            ModeControlConfig(False)

            ResetTabClef()
        Else
            BoutonsConfigClef.Cancel = True
        End If
    End Sub


#End Region

#Region "Configuration - Porte"

    ''' <summary>
    ''' Puts the grid in add mode, locks the other tabs, appends an empty row and focuses its
    ''' Porte_Lib cell. The focused index is Rows.Count - 1 read after AddNew: with 3 existing rows
    ''' the count becomes 4 and index 3 is focused.
    ''' </summary>
    Private Sub BoutonsConfigPorte_AjouterClick() Handles BoutonsConfigPorte.AjouterClick
        Me.grdConfigPorte.ModeEdit = ModeEdit.Ajout
        ModeControlConfig(True)

        Me.grdConfigPorte.Bands(0).AddNew()
        Me.grdConfigPorte.CellFocus(Me.grdConfigPorte.Rows.Count - 1, "Porte_Lib")
    End Sub

    ''' <summary>
    ''' No insert or update is called on this path. The grid leaves edit mode, the tabs are
    ''' unlocked, and the grid is then refilled by SelectListeConfigPorte.
    ''' </summary>
    Private Sub BoutonsConfigPorte_AnnulerClick() Handles BoutonsConfigPorte.AnnulerClick
        Me.grdConfigPorte.ModeEdit = ModeEdit.Aucun
        ModeControlConfig(False)
        SelectListeConfigPorte()
    End Sub

    ''' <summary>
    ''' Editing needs at least one row; on an empty grid Cancel is set and no tab is locked. Focus
    ''' goes to the Porte_Lib cell of row 0, whatever row is currently selected.
    ''' </summary>
    Private Sub BoutonsConfigPorte_ModifierClick() Handles BoutonsConfigPorte.ModifierClick
        If Me.grdConfigPorte.Rows.Count > 0 Then
            Me.grdConfigPorte.ModeEdit = ModeEdit.Edit
            ModeControlConfig(True)
            Me.grdConfigPorte.CellFocus(0, "Porte_Lib")
        Else
            BoutonsConfigPorte.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule as for key configuration: a selected row plus a Yes answer are both needed before
    ''' DeleteConfigPorte runs.
    ''' </summary>
    Private Sub BoutonsConfigPorte_SupprimerClick() Handles BoutonsConfigPorte.SupprimerClick
        If Me.grdConfigPorte.Selected.Rows.Count > 0 Then
            If (Windows.Forms.MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprConfigPorte"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes) Then
                Me.DeleteConfigPorte()
            End If
        Else
            Windows.Forms.MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectConfigPorte"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the key configuration save: validate, insert or update according to the button
    ''' bar's mode, then leave edit mode, unlock the tabs and reset the tab flags. A failed
    ''' validation only sets Cancel.
    ''' </summary>
    Private Sub BoutonsConfigPorte_ValiderClick() Handles BoutonsConfigPorte.ValiderClick
        If IsSaisieValideConfigPorte() Then
            If BoutonsConfigPorte.ModeEdit = ModeEdit.Ajout Then
                InsertConfigPorte()
            ElseIf BoutonsConfigPorte.ModeEdit = ModeEdit.Edit Then
                UpdateConfigPorte()
            End If
            Me.grdConfigPorte.ModeEdit = False
            ModeControlConfig(False)

            ResetTabClef()
        Else
            BoutonsConfigPorte.Cancel = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Clears the Tag flag on every tabClef tab, then sets it on the selected one. ChargeTabClef
    ''' sets the same flag on the page it loads, so after this call only the current page is flagged
    ''' and every other tab holds False.
    ''' </summary>
    Private Sub ResetTabClef()
        Dim myTab As Infragistics.Win.UltraWinTabControl.UltraTab

        For Each myTab In Me.tabClef.Tabs
            myTab.Tag = False
        Next myTab

        Me.tabClef.SelectedTab.Tag = True
    End Sub

    ''' <summary>
    ''' Locks tab navigation during input: each non-selected tab gets Enabled = Not Saisie, while
    ''' the selected one stays enabled. For example, with Saisie True and "Cle" selected, only "Cle"
    ''' is usable; with Saisie False all tabs are enabled again. The same value is stored in
    ''' ModeSaisie.
    ''' </summary>
    Private Sub ModeControlClef(ByVal Saisie As Boolean)
        Dim myTab As Infragistics.Win.UltraWinTabControl.UltraTab

        'controle des onglets
        For Each myTab In Me.tabClef.Tabs
            If myTab.Selected Then
                myTab.Enabled = True
            Else
                myTab.Enabled = Not (Saisie)
            End If
        Next myTab

        Select Case Me.tabClef.SelectedTab.Key
            'Hote
            Case "Hote"

                'Clef
            Case "Cle"

                'Porte
            Case "Porte"

                'Edition
            Case "Edition"

                'Liste
            Case "Liste"

                'Configuration
            Case "Configuration"

        End Select

        Me.ModeSaisie = Saisie
    End Sub

    ''' <summary>
    ''' Saisie de la configuration : seuls l'onglet Configuration et son sous-onglet sélectionné
    ''' restent accessibles.
    ''' </summary>
    Private Sub ModeControlConfig(ByVal Saisie As Boolean)
        ' Applies the ModeControlClef rule to the sub-tabs of tabConfig, then locks or unlocks the
        ' outer tabClef the same way, so both tab levels change together.
        For Each myTab As Infragistics.Win.UltraWinTabControl.UltraTab In Me.tabConfig.Tabs
            myTab.Enabled = myTab.Selected OrElse Not Saisie
        Next myTab
        ModeControlClef(Saisie)
    End Sub

    ''' <summary>
    ''' Flags the selected tabClef page in Tag and loads it according to its Key. It then calls
    ''' ModeControlClef(False), so every tab ends enabled and ModeSaisie is False. The "Liste" page
    ''' has no loader here.
    ''' </summary>
    Private Sub ChargeTabClef()
        Me.tabClef.SelectedTab.Tag = True
        Select Case Me.tabClef.SelectedTab.Key
            'Hote
            Case "Hote"
                ChargeTabPageHote()

                'Clef
            Case "Cle"
                ChargeTabPageClef()

                'Porte
            Case "Porte"
                ChargeTabPagePorte()

                'Edition
            Case "Edition"
                ChargeTabEdition()

                'Liste
            Case "Liste"

                'Configuration
            Case "Configuration"
                ChargeTabConfig()
        End Select
        ModeControlClef(False)
    End Sub

    ''' <summary>
    ''' The wait flag is held while the establishment, type and group combos are refilled, so
    ''' SelectListeHote returns at once if it is called during that refill. The host list is then
    ''' built once, after all three filters hold their first row.
    ''' </summary>
    Private Sub ChargeTabPageHote()
        Me._bAttendreAvantMajListeHote = True
        Me.cboEtabHote.InitTous()
        Me.SelectComboTypeHote()
        Me.SelectComboGroupe()
        Me._bAttendreAvantMajListeHote = False
        Me.SelectListeHote(Me.grdHoteHote)
    End Sub

    ''' <summary>
    ''' Builds the host type list by hand. Code -1 stands for all types, and SelectListeHote filters
    ''' only on values above -1, so picking "Elèves" with code 0 still adds Hote_Elecom = 0. Code 2
    ''' is added only while the UseStagiaire parameter is set.
    ''' </summary>
    Private Sub SelectComboTypeHote()
        Dim myListTypeHote As ArrayList
        Dim itemTypeHote As Item

        myListTypeHote = New ArrayList
        itemTypeHote = New Item
        itemTypeHote.Code = "-1"
        itemTypeHote.Libelle = "Tous les types"
        myListTypeHote.Add(itemTypeHote)

        itemTypeHote = New Item
        itemTypeHote.Code = "0"
        itemTypeHote.Libelle = "Elèves"
        myListTypeHote.Add(itemTypeHote)

        itemTypeHote = New Item
        itemTypeHote.Code = "1"
        itemTypeHote.Libelle = "Commensaux"
        myListTypeHote.Add(itemTypeHote)

        'Si utilisation des stagaires
        If ListParametre("UseStagiaire").Parametre_Valeur Then

            itemTypeHote = New Item
            itemTypeHote.Code = "2"
            itemTypeHote.Libelle = "Stagiaires"
            myListTypeHote.Add(itemTypeHote)
        End If

        With Me.cboTypeHote
            .DataSource = myListTypeHote
            .ValueMember = "Code"
            .DisplayMember = "Libelle"
            .DataBind()
            .DisplayLayout.Bands(0).ColHeadersVisible = False ' Entetes Colonne non visible

            ' The Libelle column is stretched to the combo width when its text needs less room;
            ' otherwise it is autosized to the visible rows.
            If myListTypeHote.Count > 0 Then
                .DisplayLayout.Bands(0).Columns("Code").Hidden = True
                If .DisplayLayout.Bands(0).Columns("Libelle").CalculateAutoResizeWidth(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, False) < Me.cboTypeHote.Width Then
                    .DisplayLayout.Bands(0).Columns("Libelle").Width = Me.cboTypeHote.Width
                Else
                    .DisplayLayout.Bands(0).Columns("Libelle").PerformAutoResize(Infragistics.Win.UltraWinGrid.PerformAutoSizeType.VisibleRows, False)
                End If

                .MaxDropDownItems = 30
            End If

            ' Selecting row 0 makes "Tous les types" the starting value, which adds no type
            ' filter.
            If .Rows.Count > 0 Then .Rows(0).Selected = True
        End With
    End Sub

    ''' <summary>
    ''' RempliCombo fills cboGroupe from TSF_Groupe, sorted by label. The ArrayList it leaves as
    ''' DataSource then gets a "Tous les groupes" item with code 0 at index 0 and is bound again;
    ''' CType throws if that source is not an ArrayList. Code 0 means no group filter, since
    ''' SelectListeHote filters only on values above 0.
    ''' </summary>
    Private Sub SelectComboGroupe()
        Dim sfwSql As String
        Dim myListGroupe As ArrayList
        Dim itemGroupe As Item

        sfwSql = "SELECT Groupe_Id, Groupe_Lib "
        sfwSql &= "FROM TSF_Groupe "
        sfwSql &= "ORDER BY Groupe_Lib "

        Call VELRELIA.Global.Controls.RempliCombo(sfwSql, Me.cboGroupe, "Groupe_Id", "Groupe_Lib")
        myListGroupe = CType(Me.cboGroupe.DataSource, ArrayList)
        itemGroupe = New Item
        itemGroupe.Code = "0"
        itemGroupe.Libelle = "Tous les groupes"
        myListGroupe.Insert(0, itemGroupe)

        Me.cboGroupe.DataSource = myListGroupe
        Me.cboGroupe.DataBind()

        If Me.cboGroupe.Rows.Count > 0 Then Me.cboGroupe.Rows(0).Selected = True
    End Sub

    ''' <summary>
    ''' Builds the host query from the three filter combos and loads it into the grid passed in.
    ''' Example: type "Commensaux" (1), group "Tous les groupes" (0) and establishment 0 give WHERE
    ''' True AND Hote_Elecom = 1 AND TSF_Hote.Hote_Supprime = False. The Etab_Id IN clause from
    ''' Autorisation.GetListEtab() follows, and rows are ordered by name, then first name.
    ''' </summary>
    Private Sub SelectListeHote(ByVal grdHote As TS_Grid)
        Dim bAjoutTypeHote As Boolean
        Dim bAjoutGroupe As Boolean
        Dim sfwSQL As String


        ' Returns while a page loader is still refilling the filter combos.
        If Me._bAttendreAvantMajListeHote Then Exit Sub
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Execution)

        'Init var
        bAjoutTypeHote = Not (Me.cboTypeHote.Value Is Nothing) And (Me.cboTypeHote.Value > -1)
        bAjoutGroupe = Not (Me.cboGroupe.Value Is Nothing) And (Me.cboGroupe.Value > 0)

        'Construction de la requete
        sfwSQL = " SELECT TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, Hote_Supprime"
        sfwSQL &= " FROM TSF_Hote"
        sfwSQL &= " LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        ' A chosen group adds an inner join on TSF_GroupeHote, so only members of that group
        ' remain. Otherwise WHERE True lets every later condition start with AND.
        If bAjoutGroupe Then
            sfwSQL &= " INNER JOIN TSF_GroupeHote ON TSF_Hote.Hote_Id = TSF_GroupeHote.Hote_Id"
            sfwSQL &= " WHERE TSF_GroupeHote.Groupe_Id = " & Me.cboGroupe.Value
        Else
            sfwSQL &= " WHERE True "
        End If
        If bAjoutTypeHote Then
            sfwSQL &= " AND Hote_Elecom = " & Me.cboTypeHote.Value
        End If
        sfwSQL &= " AND TSF_Hote.Hote_Supprime = False "
        ' Unless bVisuDivisionSortante is set, hosts in a division marked Division_Sortante are
        ' dropped. Hosts with no division are kept, which is why TSF_Division is joined with LEFT
        ' JOIN.
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            sfwSQL &= " AND ((TSF_Hote.Division_Id IS NOT Null "
            sfwSQL &= " AND TSF_Division.Division_Sortante = False) "
            sfwSQL &= " OR TSF_Hote.Division_Id IS Null) "
        End If

        'Construction de la liste des établissements
        If Not Me.cboEtabHote.Value Is Nothing AndAlso Me.cboEtabHote.Value > 0 Then
            ' A positive establishment narrows the list to that one; otherwise the query is
            ' limited to the list returned by Autorisation.GetListEtab().
            sfwSQL &= " AND TSF_Hote.Etab_Id = " & Me.cboEtabHote.Value
        Else
            sfwSQL &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If

        sfwSQL &= " ORDER BY Hote_Elenom, Hote_Elepre"


        ' BeginUpdate and EndUpdate bracket the refill. Column setup runs only when RempliGrid
        ' returns True, so an empty result skips the captions, hidden columns and first-row
        ' selection.
        grdHote.BeginUpdate()
        If grdHote.RempliGrid(sfwSQL, True, False, False, False) Then
            'grd non vide
            ModifGridHote(grdHote)
        End If
        grdHote.EndUpdate()
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Captions come from the rmLibelle resources under Me.Name &amp; "." &amp; column key. The id
    ''' and deleted-flag columns are loaded but hidden, and the first row is selected when there is
    ''' one.
    ''' </summary>
    Private Sub ModifGridHote(ByVal grdHote As TS_Grid)
        Dim bandGrd As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim colGrd As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing

        bandGrd = grdHote.Bands(0)
        For Each colGrd In bandGrd.Columns
            colGrd.Header.Caption = rmLibelle.GetString(Me.Name & "." & colGrd.Key)
        Next colGrd

        bandGrd.Columns("Hote_Id").Hidden = True
        bandGrd.Columns("Hote_Supprime").Hidden = True
        grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        grdHote.UnSelectRow = True

        If grdHote.Rows.Count > 0 Then grdHote.Rows(0).Selected = True
    End Sub

    ''' <summary>
    ''' Lists the keys lent to one host through GCL_Pret, with their family and category. The GROUP
    ''' BY merges repeated loans of the same key: two GCL_Pret rows for one Clef_Id give a single
    ''' grid row.
    ''' </summary>
    Private Sub SelectHoteClef(ByVal Hote_Id As Integer)
        Dim sfwSQL As String

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Execution)

        sfwSQL = " SELECT GCL_Clef.Clef_Id, GCL_Clef.FamilleClef_Id, FamilleClef_Lib, CategorieClef_Id"
        sfwSQL &= " FROM GCL_Pret"
        sfwSQL &= "	INNER JOIN GCL_Clef ON GCL_Pret.Clef_Id = GCL_Clef.Clef_Id"
        sfwSQL &= " 	INNER JOIN GCL_FamilleClef ON GCL_Clef.FamilleClef_Id = GCL_FamilleClef.FamilleClef_Id "
        sfwSQL &= " WHERE GCL_Pret.Hote_Id = " & Hote_Id
        sfwSQL &= " GROUP BY GCL_Clef.Clef_Id, GCL_Clef.FamilleClef_Id, FamilleClef_Lib, CategorieClef_Id"
        sfwSQL &= " ORDER BY FamilleClef_Lib"

        Me.grdHoteClef.BeginUpdate()
        If Me.grdHoteClef.RempliGrid(sfwSQL, True, False, False, False) Then
            'grd non vide
            ModifGridHoteClef()
        End If
        Me.grdHoteClef.EndUpdate()
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Uses the same caption and hiding rules as ModifGridHote. The category id column is shown as
    ''' a drop-down backed by the ListCategorie value list, so each stored id appears as its entry
    ''' from that list.
    ''' </summary>
    Private Sub ModifGridHoteClef()
        Dim bandGrd As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim colGrd As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing

        bandGrd = Me.grdHoteClef.Bands(0)
        For Each colGrd In bandGrd.Columns
            colGrd.Header.Caption = rmLibelle.GetString(Me.Name & "." & colGrd.Key)
        Next colGrd

        bandGrd.Columns("Clef_Id").Hidden = True
        bandGrd.Columns("FamilleClef_Id").Hidden = True

        bandGrd.Columns("CategorieClef_Id").ValueList = ListCategorie()
        bandGrd.Columns("CategorieClef_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        bandGrd.Columns("CategorieClef_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivation

        If Me.grdHoteClef.Rows.Count > 0 Then Me.grdHoteClef.Rows(0).Selected = True

        Me.grdHoteClef.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdHoteClef.UnSelectRow = False
    End Sub

    ''' <summary>
    ''' Lists the doors that a key family opens, via GCL_Open joined to GCL_Porte, into the grid
    ''' passed in. The building id is kept for the value list set in ModifGridClefPorte.
    ''' </summary>
    Private Sub SelectClefPorte(ByVal _grdPorte As TS_Grid, ByVal FamilleClef_Id As Integer)
        Dim sfwSQL As String

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Execution)

        sfwSQL = " SELECT GCL_Open.Porte_Id, GCL_Porte.Porte_Lib, Batiment_Id"
        sfwSQL &= " FROM GCL_Open"
        sfwSQL &= "	INNER JOIN GCL_Porte ON GCL_Open.Porte_Id = GCL_Porte.Porte_Id"
        sfwSQL &= " WHERE GCL_Open.FamilleClef_Id = " & FamilleClef_Id
        sfwSQL &= " ORDER BY Porte_Lib"

        _grdPorte.BeginUpdate()
        If _grdPorte.RempliGrid(sfwSQL, True, False, False, False) Then
            'grd non vide
            ModifGridClefPorte(_grdPorte)
        End If
        _grdPorte.EndUpdate()
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    Private Sub ModifGridClefPorte(ByVal _grdPorte As TS_Grid)
        Dim bandGrd As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim colGrd As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing

        bandGrd = _grdPorte.Bands(0)
        For Each colGrd In bandGrd.Columns
            colGrd.Header.Caption = rmLibelle.GetString(Me.Name & "." & colGrd.Key)
        Next colGrd

        bandGrd.Columns("Porte_Id").Hidden = True
        ' Batiment_Id is displayed through the ListBatiment value list, as a drop-down whose
        ' button appears when the cell is activated.
        bandGrd.Columns("Batiment_Id").ValueList = ListBatiment()
        bandGrd.Columns("Batiment_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        bandGrd.Columns("Batiment_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivation


        If _grdPorte.Rows.Count > 0 Then _grdPorte.Rows(0).Selected = True

        _grdPorte.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        _grdPorte.UnSelectRow = False
    End Sub

    ''' <summary>
    ''' Same wait-flag pattern as ChargeTabPageHote: the category combo is refilled first, then the
    ''' family list is built once.
    ''' </summary>
    Private Sub ChargeTabPageClef()
        Me._bAttendreAvantMajListeClef = True
        Me.SelectComboCategorie()
        Me._bAttendreAvantMajListeClef = False
        Me.SelectListeClef()
    End Sub

    ''' <summary>
    ''' Category combo with an added "Toutes les catégories" item of code 0 at the top;
    ''' SelectListeClef treats 0 as no category filter.
    ''' </summary>
    Private Sub SelectComboCategorie()
        Dim sfwSql As String
        Dim myListCategorie As ArrayList
        Dim itemCategorie As Item

        sfwSql = "SELECT Categorieclef_Id, Categorieclef_Lib "
        sfwSql &= "FROM GCL_CategorieClef "
        sfwSql &= "ORDER BY Categorieclef_Lib "

        Call VELRELIA.Global.Controls.RempliCombo(sfwSql, Me.cboCategorie, "Categorieclef_Id", "Categorieclef_Lib")

        myListCategorie = CType(Me.cboCategorie.DataSource, ArrayList)

        itemCategorie = New Item
        itemCategorie.Code = "0"
        itemCategorie.Libelle = "Toutes les catégories"
        myListCategorie.Insert(0, itemCategorie)

        Me.cboCategorie.DataSource = myListCategorie
        Me.cboCategorie.DataBind()
        If Me.cboCategorie.Rows.Count > 0 Then Me.cboCategorie.Rows(0).Selected = True
    End Sub

    Private Sub SelectListeClef()
        Dim bAjoutCategorie As Boolean
        Dim sfwSQL As String

        If Me._bAttendreAvantMajListeClef Then Exit Sub

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Execution)

        'Init var
        bAjoutCategorie = Not (Me.cboCategorie.Value Is Nothing) And (Me.cboCategorie.Value > 0)

        'Construction de la requete
        sfwSQL = "  SELECT FamilleClef_Id, FamilleClef_Lib, CategorieClef_Id"
        sfwSQL &= " FROM	GCL_FamilleClef"

        ' With category 0 or no value, the query has no WHERE clause and returns every key family.
        ' A positive category keeps only its own families.
        If bAjoutCategorie Then
            sfwSQL &= " WHERE CategorieClef_Id = " & Me.cboCategorie.Value
        End If

        sfwSQL &= " ORDER BY FamilleClef_Lib"

        Me.grdClefClef.BeginUpdate()
        If Me.grdClefClef.RempliGrid(sfwSQL, True, False, False, False) Then
            'grd non vide
            Me.ModifGridClef()
        End If
        Me.grdClefClef.EndUpdate()

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    Private Sub ModifGridClef()
        Dim bandGrd As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim colGrd As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing

        bandGrd = Me.grdClefClef.Bands(0)
        For Each colGrd In bandGrd.Columns
            colGrd.Header.Caption = rmLibelle.GetString(Me.Name & "." & colGrd.Key)
        Next colGrd

        bandGrd.Columns("FamilleClef_Id").Hidden = True

        bandGrd.Columns("CategorieClef_Id").ValueList = ListCategorie()
        bandGrd.Columns("CategorieClef_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        bandGrd.Columns("CategorieClef_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivation

        If Me.grdClefClef.Rows.Count > 0 Then Me.grdClefClef.Rows(0).Selected = True
        Me.grdClefClef.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.grdClefClef.UnSelectRow = False
    End Sub

    ''' <summary>
    ''' Lists the hosts who hold a key of the given family, using the same deleted,
    ''' outgoing-division and establishment rules as SelectListeHote. There is no GROUP BY, so a
    ''' host with two loans of keys in that family appears on two rows.
    ''' </summary>
    Private Sub SelectClefHote(ByVal _grdClef As TS_Grid, ByVal Famille_Id As Integer)
        Dim sfwSQL As String

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Execution)

        sfwSQL = " SELECT GCL_Clef.FamilleClef_Id, Hote_Elenom, Hote_Elepre"
        sfwSQL &= " FROM GCL_Pret"
        sfwSQL &= "	INNER JOIN GCL_Clef ON GCL_Pret.Clef_Id = GCL_Clef.Clef_Id"
        sfwSQL &= "	INNER JOIN TSF_Hote ON GCL_Pret.Hote_Id = TSF_Hote.Hote_Id"
        sfwSQL &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        sfwSQL &= " WHERE GCL_Clef.FamilleClef_Id = " & Famille_Id
        sfwSQL &= "   AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        sfwSQL &= " AND TSF_Hote.Hote_Supprime = False "
        If Not ConfigTS.Value("bVisuDivisionSortante", False) Then
            sfwSQL &= " AND ((TSF_Hote.Division_Id IS NOT Null "
            sfwSQL &= " AND TSF_Division.Division_Sortante = False) "
            sfwSQL &= " OR TSF_Hote.Division_Id IS Null) "
        End If

        'Construction de la liste des établissements
        If Not Me.cboEtabHote.Value Is Nothing AndAlso Me.cboEtabHote.Value > 0 Then
            sfwSQL &= " AND TSF_Hote.Etab_Id = " & Me.cboEtabHote.Value
        Else
            sfwSQL &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        End If

        sfwSQL &= " ORDER BY Hote_Elenom"


        _grdClef.BeginUpdate()
        If _grdClef.RempliGrid(sfwSQL, True, False, False, False) Then
            'grd non vide
            ModifGridClefHote(_grdClef)
        End If
        _grdClef.EndUpdate()

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Only the family id is hidden; the host name columns stay visible with captions from the
    ''' resources.
    ''' </summary>
    Private Sub ModifGridClefHote(ByVal _grdClef As TS_Grid)
        Dim bandGrd As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim colGrd As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing

        bandGrd = _grdClef.Bands(0)
        For Each colGrd In bandGrd.Columns
            colGrd.Header.Caption = rmLibelle.GetString(Me.Name & "." & colGrd.Key)
        Next colGrd

        bandGrd.Columns("FamilleClef_Id").Hidden = True

        If _grdClef.Rows.Count > 0 Then _grdClef.Rows(0).Selected = True
        _grdClef.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        _grdClef.UnSelectRow = False
    End Sub

    ''' <summary>
    ''' Same wait-flag pattern as the other loaders. The establishment combo is reset before
    ''' SelectComboBatiment because the building query reads cboEtabPorte.Value.
    ''' </summary>
    Private Sub ChargeTabPagePorte()
        Me._bAttendreAvantMajListePorte = True
        Me.cboEtabPorte.InitTous()
        Me.SelectComboBatiment()
        Me._bAttendreAvantMajListePorte = False
        Me.SelectListePorte()
    End Sub

    ''' <summary>
    ''' Buildings come from GCL_Batiment, limited to the chosen establishment when its value is
    ''' positive, with a "Tous les bâtiments" item of code 0 inserted first. Example: establishment
    ''' 3 gives WHERE Etab_Id = 3, while establishment 0 or no value lists every building.
    ''' </summary>
    Private Sub SelectComboBatiment()
        Dim sfwSql As String
        Dim myListBatiment As ArrayList
        Dim itemBatiment As Item


        sfwSql = " SELECT Batiment_Id, Batiment_Lib"
        sfwSql &= " FROM GCL_Batiment"
        If Not Me.cboEtabPorte.Value Is Nothing AndAlso Me.cboEtabPorte.Value > 0 Then
            sfwSql &= " WHERE Etab_Id = " & Me.cboEtabPorte.Value
        End If
        sfwSql &= " ORDER BY Batiment_Lib "
        Call VELRELIA.Global.Controls.RempliCombo(sfwSql, Me.cboBatiment, "Batiment_Id", "Batiment_Lib")
        myListBatiment = CType(Me.cboBatiment.DataSource, ArrayList)
        itemBatiment = New Item
        itemBatiment.Code = "0"
        itemBatiment.Libelle = "Tous les bâtiments"
        myListBatiment.Insert(0, itemBatiment)
        Me.cboBatiment.DataSource = myListBatiment
        Me.cboBatiment.DataBind()
        If Me.cboBatiment.Rows.Count > 0 Then Me.cboBatiment.Rows(0).Selected = True

    End Sub

End Class
