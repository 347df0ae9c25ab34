' Part of the frmClef form that maintains three lookup tables shown in grids on configuration
' tabs: buildings (GCL_Batiment), key categories (GCL_CategorieClef) and key suppliers
' (GCL_FournisseurClef). Each tab loader checks access rights, then fills its grid through a
' SelectListe method, which calls a ModifGrid method only when the grid was filled. ModifGrid
' translates the headers, hides the Id column and limits input lengths. Edits are written back by
' Insert (the last grid row), Update (every changed row, in one transaction) or Delete (the first
' selected row). Each of these reloads its grid after a successful write so the grid shows the
' stored data.
Option Strict Off
Option Explicit On

Imports System.Resources
Imports VELRELIA.Global.Variables

Imports VELRELIA.Constantes
Imports VELRELIA.Libelles
Imports VELRELIA.Global
Imports VELRELIA.Global.Enumere
Imports VELRELIA.Forms
Imports VELRELIA.Messages
Imports VELRELIA.Affichage
Imports VELRELIA.Database
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Edition
Imports VELRELIA.Fichier
Imports VELRELIA.Conversion
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win

Partial Public Class frmClef
	Inherits FormTS

#Region "Variables"
#End Region

#Region "Config Batiment: Batiment"
	''' <summary>
	''' Saves edited building labels by opening the connection and a transaction itself, so all row
	''' updates are committed together. Only Batiment_Lib is written, matched on Batiment_Id; if two
	''' rows were edited, two UPDATE statements run before a single commit.
	''' </summary>
	Private Sub UpdateConfigBatiment()
		Dim requete As String = ""
		Dim ro As UltraGridRow

		' The hourglass cursor is reset to normal on every exit path below, including each early
		' Exit Sub.
		Cursor.Current = Curseur(Curseurs.Sablier)

		' ElseIf means a transaction is only begun once Open has succeeded.
		If Not BDD.Open Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Cursor.Current = Curseur(Curseurs.Normal)
			Exit Sub
        ElseIf Not BDD.BeginTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        For Each ro In grdConfigBatiment.Rows
            ' Unchanged rows are skipped, so a grid with no edits just commits an empty
            ' transaction and reloads.
            If (ro.DataChanged = True) Then
                requete = "  UPDATE GCL_Batiment "
                requete &= " SET "
                requete &= " Batiment_Lib = " & Convert.ToTxtBDD(ro.Cells("Batiment_Lib").Value)

                ' The Id is appended without conversion, unlike the label, which goes through
                ' Convert.ToTxtBDD.
                requete &= " WHERE Batiment_Id = " & ro.Cells("Batiment_Id").Value

                ' The first failing row stops the loop; the reload is skipped, so the grid still
                ' shows the user's edits.
                If (BDD.ExecuteUpdate(requete) = False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Normal)
                    Exit Sub
                End If
            End If
        Next ro

        ' Commit comes before Close, and the grid is reloaded only when both succeed.
        If Not BDD.CommitTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            SelectListeConfigBatiment()
        End If

		Cursor.Current = Curseur(Curseurs.Normal)
	End Sub

	''' <summary>
	''' Deletes only the first selected row of the building grid, so at least one row must be
	''' selected. The statement runs through ExecuteDelete alone, with no explicit Open or
	''' transaction as in the update.
	''' </summary>
	Private Sub DeleteConfigBatiment()
		Dim requete As String

		Cursor.Current = Curseur(Curseurs.Sablier)

		requete = "  DELETE"
		requete &= " FROM	GCL_Batiment "
        requete &= " WHERE	Batiment_id = " & grdConfigBatiment.Selected.Rows.Item(0).Cells("Batiment_Id").Value

		If (BDD.ExecuteDelete(requete) = False) Then
			MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
		Else
			SelectListeConfigBatiment()
		End If

		Cursor.Current = Curseur(Curseurs.Normal)
	End Sub

#End Region

#Region "Config Categorie"
    ''' <summary>
    ''' Rights on the tab and its buttons are applied before the grid is filled; the edit mode is
    ''' set last, after the grid has its columns.
    ''' </summary>
    Private Sub ChargeTabPageConfigCatClef()
        'Vérifie les droits d'accès de l'utilisateur au TabPage
        Autorisation.AccesTab(Droit.ConfigClef, tabConfig.Tabs("Categorie"))

        'Vérifie les droits d'accès de l'utilisateur aux boutons
        BoutonsConfigCategorie.AccesBoutons(Droit.ConfigClef)

        'Remplisage de la grille
        SelectListeConfigCatClef()
        'Mode de saisie de la grille
        grdConfigCategorie.ModeEdit = ModeEdit.DetailClick
    End Sub

    Private Sub SelectListeConfigCatClef()
        Dim requete As String

        Cursor.Current = Curseur(Curseurs.Sablier)

        ' Sorting on the label means a row that was just inserted appears in label order after the
        ' reload.
        requete = "  SELECT CategorieClef_Id, CategorieClef_Lib"
        requete &= " FROM	GCL_CategorieClef "
        requete &= " ORDER BY CategorieClef_Lib"

        ' BeginUpdate and EndUpdate bracket the fill and the column setup, so the grid is redrawn
        ' once at the end.
        grdConfigCategorie.BeginUpdate()
        If grdConfigCategorie.RempliGrid(requete, True) Then
            ModifGridConfigCatClef()
        End If
        grdConfigCategorie.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub ModifGridConfigCatClef()
        Dim Band As UltraGridBand
        Dim Column As UltraGridColumn

        Band = grdConfigCategorie.Bands(0)

        'Traducteur de la grille
        For Each Column In Band.Columns
            ' The caption is looked up under the form's Name plus the column key; for a form named
            ' frmClef, the label column uses "frmClef.CategorieClef_Lib".
            Column.Header.Caption = rmLibelle.GetString(Name & "." & Column.Key)
        Next Column

        'Largeur des colonnes
        Band.Columns("CategorieClef_Id").Hidden = True
        ' Caps typing in the grid at 50 characters for the category label.
        Band.Columns("CategorieClef_Lib").MaxLength = 50

        'Ajustement
        grdConfigCategorie.AutoFitStyle = AutoFitStyle.ResizeAllColumns
    End Sub

    ''' <summary>
    ''' Walks every row and stops at the first label that is empty or only spaces, focusing that
    ''' cell with the message and returning False. It returns True when all labels are filled,
    ''' including when the grid has no rows.
    ''' </summary>
    Private Function IsSaisieValideConfigCatClef() As Boolean
        Dim ro As UltraGridRow

        For Each ro In grdConfigCategorie.Rows
            'CategorieClef_Lib
            If (ro.Cells("CategorieClef_Lib").Text.Trim = "") Then
                grdConfigCategorie.CellFocus(ro.Cells("CategorieClef_Lib"), "Ce champ doit être rempli")
                Return False
            End If
        Next ro

        Return True
    End Function

    ''' <summary>
    ''' Inserts only the last grid row, which is expected to be the newly added one. The Id is not
    ''' taken from the grid: NextId('GCL_CategorieClef') is part of the SQL text, so the database
    ''' computes it. The reload after success replaces the new grid row with the stored one, Id
    ''' included.
    ''' </summary>
    Private Sub InsertConfigCatClef()
        Dim requete As String
        'Récupère la ligne à inserer
        Dim ro As UltraGridRow = grdConfigCategorie.Rows(grdConfigCategorie.Rows.Count - 1)

        Cursor.Current = Curseur(Curseurs.Sablier)

        requete = "INSERT INTO GCL_CategorieClef ( "
        requete &= "CategorieClef_Id, "
        requete &= "CategorieClef_Lib "
        requete &= ") VALUES ( "
        requete &= "NextId('GCL_CategorieClef'), "
        requete &= Convert.ToTxtBDD(ro.Cells("CategorieClef_Lib").Value)
        requete &= ") "

        If BDD.ExecuteInsert(requete) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeConfigCatClef()
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Same flow as the building update: one transaction over every row whose DataChanged is set,
    ''' writing only CategorieClef_Lib matched on CategorieClef_Id.
    ''' </summary>
    Private Sub UpdateConfigCatClef()
        Dim requete As String = ""
        Dim ro As UltraGridRow
        Cursor.Current = Curseur(Curseurs.Sablier)

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        ElseIf Not BDD.BeginTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Sub
        End If

        For Each ro In grdConfigCategorie.Rows
            If ro.DataChanged Then
                requete = "  UPDATE GCL_CategorieClef "
                requete &= " SET "
                requete &= " CategorieClef_Lib = " & Convert.ToTxtBDD(ro.Cells("CategorieClef_Lib").Value)
                requete &= " WHERE CategorieClef_Id = " & ro.Cells("CategorieClef_Id").Value

                ' On failure the method returns without committing, closing or reloading, so the
                ' edits stay in the grid.
                If Not BDD.ExecuteUpdate(requete) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Normal)
                    Exit Sub
                End If
            End If
        Next ro

        ' The grid is reloaded only after both the commit and the close succeed.
        If Not BDD.CommitTransaction Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeConfigCatClef()
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Removes the first selected category row only, so a selection must exist; the grid is
    ''' reloaded when the delete succeeds.
    ''' </summary>
    Private Sub DeleteConfigCatClef()
        Dim requete As String

        Cursor.Current = Curseur(Curseurs.Sablier)

        requete = "  DELETE"
        requete &= " FROM	GCL_CategorieClef "
        requete &= " WHERE	CategorieClef_Id = " & grdConfigCategorie.Selected.Rows.Item(0).Cells("CategorieClef_Id").Value

        If BDD.ExecuteDelete(requete) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeConfigCatClef()
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub
#End Region

#Region "Config Fournisseur"
    ''' <summary>
    ''' Same loading order as the category tab: rights on the tab and buttons first, then the fill,
    ''' then the edit mode.
    ''' </summary>
    Private Sub ChargeTabPageConfigFourClef()
        'Vérifie les droits d'accès de l'utilisateur au TabPage
        Autorisation.AccesTab(Droit.ConfigClef, tabConfig.Tabs("Fournisseur"))

        'Vérifie les droits d'accès de l'utilisateur aux boutons
        BoutonsConfigFournisseur.AccesBoutons(Droit.ConfigClef)

        'Remplisage de la grille
        SelectListeConfigFourClef()
        'Mode de saisie de la grille
        grdConfigFournisseur.ModeEdit = ModeEdit.DetailClick
    End Sub

    Private Sub SelectListeConfigFourClef()
        Dim requete As String

        Cursor.Current = Curseur(Curseurs.Sablier)

        ' These ten column names must match the keys used in ModifGridConfigFourClef and
        ' InsertConfigFourClef, which look the cells up by name.
        requete = "  SELECT FournisseurClef_Id, FournisseurClef_Lib,"
        requete &= "	FournisseurClef_Adr1, FournisseurClef_Adr2, FournisseurClef_Cp,"
        requete &= "	FournisseurClef_Ville, FournisseurClef_Tel, FournisseurClef_Fax,"
        requete &= "	FournisseurClef_Interloc, FournisseurClef_Note"
        requete &= " FROM	GCL_FournisseurClef "
        requete &= "	ORDER BY FournisseurClef_Lib"

        grdConfigFournisseur.BeginUpdate()
        If grdConfigFournisseur.RempliGrid(requete, True) Then
            ModifGridConfigFourClef()
        End If
        grdConfigFournisseur.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub ModifGridConfigFourClef()
        Dim Band As UltraGridBand
        Dim Column As UltraGridColumn

        Band = grdConfigFournisseur.Bands(0)

        'Traducteur de la grille
        For Each Column In Band.Columns
            Column.Header.Caption = rmLibelle.GetString(Name & "." & Column.Key)
        Next Column

        'Largeur des colonnes
        Band.Columns("FournisseurClef_Id").Hidden = True
        Band.Columns("FournisseurClef_Lib").MaxLength = 50
        Band.Columns("FournisseurClef_Adr1").MaxLength = 40
        Band.Columns("FournisseurClef_Adr2").MaxLength = 40
        ' The postal code is limited to five characters, which matches its five-digit mask below.
        Band.Columns("FournisseurClef_Cp").MaxLength = 5
        Band.Columns("FournisseurClef_Ville").MaxLength = 30
        Band.Columns("FournisseurClef_Tel").MaxLength = 20
        Band.Columns("FournisseurClef_Fax").MaxLength = 20
        Band.Columns("FournisseurClef_Interloc").MaxLength = 20
        Band.Columns("FournisseurClef_Note").MaxLength = 50

        'Mask
        Band.Columns("FournisseurClef_Tel").MaskInput = "99 99 99 99 99"
        ' Telephone and fax masks take ten digits typed as five pairs; the postal code mask takes
        ' five digits.
        Band.Columns("FournisseurClef_Fax").MaskInput = "99 99 99 99 99"
        Band.Columns("FournisseurClef_Cp").MaskInput = "99999"

        'Ajustement
        grdConfigFournisseur.AutoFitStyle = AutoFitStyle.ExtendLastColumn

    End Sub

    ''' <summary>
    ''' Only the supplier name is required; address, phone, fax, contact and note may stay blank.
    ''' The first blank name found gets the focus and the message.
    ''' </summary>
    Private Function IsSaisieValideConfigFourClef() As Boolean
        Dim ro As UltraGridRow

        For Each ro In grdConfigFournisseur.Rows
            'FournisseurClef_Lib
            If (ro.Cells("FournisseurClef_Lib").Text.Trim = "") Then
                grdConfigFournisseur.CellFocus(ro.Cells("FournisseurClef_Lib"), "Ce champ doit être rempli")
                Return False
            End If
        Next ro

        Return True
    End Function

    ''' <summary>
    ''' Inserts the last grid row as a new supplier, with the Id computed in SQL by
    ''' NextId('GCL_FournisseurClef'). The nine values are passed through Convert.ToTxtBDD in the
    ''' same order as the column list, so adding a column means changing both lists in step.
    ''' </summary>
    Private Sub InsertConfigFourClef()
        Dim requete As String
        'Récupère la ligne à inserer
        Dim ro As UltraGridRow = grdConfigFournisseur.Rows(grdConfigFournisseur.Rows.Count - 1)

        Cursor.Current = Curseur(Curseurs.Sablier)

        requete = "INSERT INTO GCL_FournisseurClef ("
        requete &= " FournisseurClef_Id,"
        requete &= " FournisseurClef_Lib,"
        requete &= " FournisseurClef_Adr1,"
        requete &= " FournisseurClef_Adr2,"
        requete &= " FournisseurClef_Cp,"
        requete &= " FournisseurClef_Ville,"
        requete &= " FournisseurClef_Tel,"
        requete &= " FournisseurClef_Fax,"
        requete &= " FournisseurClef_Interloc,"
        requete &= " FournisseurClef_Note"
        requete &= " ) VALUES ( "
        requete &= " NextId('GCL_FournisseurClef'), "
        requete &= Convert.ToTxtBDD(ro.Cells("FournisseurClef_Lib").Value) & ","
        requete &= Convert.ToTxtBDD(ro.Cells("FournisseurClef_Adr1").Value) & ","
        requete &= Convert.ToTxtBDD(ro.Cells("FournisseurClef_Adr2").Value) & ","
        requete &= Convert.ToTxtBDD(ro.Cells("FournisseurClef_Cp").Value) & ","
        requete &= Convert.ToTxtBDD(ro.Cells("FournisseurClef_Ville").Value) & ","
        requete &= Convert.ToTxtBDD(ro.Cells("FournisseurClef_Tel").Value) & ","
        requete &= Convert.ToTxtBDD(ro.Cells("FournisseurClef_Fax").Value) & ","
        requete &= Convert.ToTxtBDD(ro.Cells("FournisseurClef_Interloc").Value) & ","
        ' The last value closes the VALUES list, so it has no trailing comma.
        requete &= Convert.ToTxtBDD(ro.Cells("FournisseurClef_Note").Value) & ")"

        ' After a successful insert, the reload shows the new supplier sorted by name with its
        ' stored Id.
        If BDD.ExecuteInsert(requete) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeConfigFourClef()
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

#End Region

End Class
