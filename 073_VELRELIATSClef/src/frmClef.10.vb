' Maintains the key configuration tab of frmClef by reading and writing the supplier table and the
' key family table through the shared BDD object and showing their rows in two Infragistics grids.
' Loading the key tab first applies access rights; SelectListeConfigClef then fills grdConfigClef,
' and ModifGridConfigClef sets its captions, limits and drop-down lists. Edited supplier rows are
' saved in one transaction, and a selected supplier row is deleted with a single call; both reload
' the supplier list through SelectListeConfigFourClef when they succeed. IsSaisieValideConfigClef
' checks key family rows and stops at the first bad cell.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
Imports System.Resources
Imports VELRELIA.ControlsLook

Partial Public Class frmClef
    Inherits FormTS


#Region "Code généré par le Concepteur Windows Form "

#Region "Configuration : Clef"

    ''' <summary>
    ''' The transaction starts only if BDD.Open succeeds, and each row with DataChanged set becomes
    ''' one UPDATE keyed on its FournisseurClef_Id. The first UPDATE that fails shows the error,
    ''' sets bErreur and leaves the loop, so the commit, the close and the reload are all skipped.
    ''' </summary>
    Private Sub UpdateConfigFourClef()
        Dim sSql As String = ""
        Dim GridRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim bErreur As Boolean = False
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)
        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Rows the user has not touched are skipped, so a grid with no edits commits a
            ' transaction that contains no statements.
            For Each GridRow In grdConfigFournisseur.Rows
                If GridRow.DataChanged Then
                    sSql = "  UPDATE GCL_FournisseurClef "
                    sSql &= " SET "
                    ' Each text column goes through Convert.ToTxtBDD before it is concatenated,
                    ' and the last assignment has no trailing comma so the SET list stays valid.
                    sSql &= " FournisseurClef_Lib = " & Convert.ToTxtBDD(GridRow.Cells.Item("FournisseurClef_Lib").Value) & ","
                    sSql &= " FournisseurClef_Adr1 = " & Convert.ToTxtBDD(GridRow.Cells.Item("FournisseurClef_Adr1").Value) & ","
                    sSql &= " FournisseurClef_Adr2 = " & Convert.ToTxtBDD(GridRow.Cells.Item("FournisseurClef_Adr2").Value) & ","
                    sSql &= " FournisseurClef_Cp = " & Convert.ToTxtBDD(GridRow.Cells.Item("FournisseurClef_Cp").Value) & ","
                    sSql &= " FournisseurClef_Ville = " & Convert.ToTxtBDD(GridRow.Cells.Item("FournisseurClef_Ville").Value) & ","
                    sSql &= " FournisseurClef_Tel = " & Convert.ToTxtBDD(GridRow.Cells.Item("FournisseurClef_Tel").Value) & ","
                    sSql &= " FournisseurClef_Fax = " & Convert.ToTxtBDD(GridRow.Cells.Item("FournisseurClef_Fax").Value) & ","
                    sSql &= " FournisseurClef_Interloc = " & Convert.ToTxtBDD(GridRow.Cells.Item("FournisseurClef_Interloc").Value) & ","
                    sSql &= " FournisseurClef_Note = " & Convert.ToTxtBDD(GridRow.Cells.Item("FournisseurClef_Note").Value)
                    sSql &= " WHERE FournisseurClef_Id = " & GridRow.Cells("FournisseurClef_Id").Value
                    If Not BDD.ExecuteUpdate(sSql, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        bErreur = True
                        Exit For
                    End If
                End If
            Next

            ' The reload runs only when the commit and Close both succeed. If the commit fails,
            ' Close is not called and the grid keeps the user's edited values.
            If Not bErreur Then
                If Not BDD.CommitTransaction(False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf Not BDD.Close() Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    SelectListeConfigFourClef()
                End If
            End If
        End If
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Only the first selected supplier row is deleted, so at least one row must be selected before
    ''' this is called. The statement runs through ExecuteDelete without the Open and
    ''' BeginTransaction steps used by UpdateConfigFourClef.
    ''' </summary>
    Private Sub DeleteConfigFourClef()
        Dim sSql As String
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)
        sSql = "  DELETE"
        sSql &= " FROM	GCL_FournisseurClef "
        sSql &= " WHERE	FournisseurClef_Id = " & grdConfigFournisseur.Selected.Rows(0).Cells("FournisseurClef_Id").Value
        If Not BDD.ExecuteDelete(sSql) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeConfigFourClef()
        End If
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Rights are applied to the tab and the edit buttons before the list loads, and the grid is
    ''' left in ModeEdit.Aucun afterwards.
    ''' </summary>
    Private Sub ChargeTabPageConfigClef()
        'Autorise l'accès au tokken
        Autorisation.AccesTab(VELRELIA.Global.Droit.Configuration_Clef, Me.tabConfig.Tabs("Cle"))
        'Autorise l'accès aux boutons de modifications
        BoutonsConfigClef.AccesBoutons((VELRELIA.Global.Droit.Configuration_Clef))
        'Selection de la liste
        SelectListeConfigClef()
        grdConfigClef.ModeEdit = ModeEdit.Aucun
    End Sub
    ''' <summary>
    ''' The new row gets FamilleClef_Id -1 instead of an empty value, and UpdateData pushes that
    ''' cell value into the bound DataSet straight away.
    ''' </summary>
    Private Sub AddLineClef()
        Dim GridRow As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing

        GridRow = grdConfigClef.Bands(0).AddNew
        GridRow.Cells.Item("FamilleClef_Id").Value = -1
        grdConfigClef.UpdateData()
    End Sub

    Private Sub SelectListeConfigClef()
        Dim ds As New DataSet

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)
        Dim sSql As String = "  SELECT FamilleClef_Id, FamilleClef_Lib, CategorieClef_Id, FournisseurClef_Id,"
        sSql &= "	FamilleClef_Aspect, FamilleClef_Lieu, FamilleClef_Reference,"
        ' Price is stored as an integer number of hundredths. It is cast to float, divided by 100
        ' and formatted, so a stored 1250 appears as 12.50. The constant Change column is false on
        ' every row and is hidden by ModifGridConfigClef.
        sSql &= "	FamilleClef_Quantite, To_Char(Float4(FamilleClef_Prix) /100 ,'9990D99') As FamilleClef_Prix , FamilleClef_Note, False::boolean As Change "
        sSql &= " FROM	GCL_FamilleClef "
        sSql &= " ORDER BY FamilleClef_Lib"
        If Not BDD.ExecuteSelect(sSql, "Clef", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' ModifGridConfigClef has to run after DataBind because the band's columns exist only
            ' once the DataSet is bound. All of this runs between ActiveRowSave and
            ' ActiveRowRestaure, inside BeginUpdate and EndUpdate.
            grdConfigClef.BeginUpdate()
            grdConfigClef.ActiveRowSave()
            grdConfigClef.DataSource = ds
            grdConfigClef.DataBind()
            ModifGridConfigClef()
            grdConfigClef.ActiveRowRestaure()
            grdConfigClef.EndUpdate()
        End If
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Every column caption is looked up in rmLibelle under the key formed by the form Name, a dot
    ''' and the column key, so each bound column needs a matching resource entry.
    ''' </summary>
    Private Sub ModifGridConfigClef()
        Dim bande As Infragistics.Win.UltraWinGrid.UltraGridBand = grdConfigClef.Bands(0)
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing
        For Each col In grdConfigClef.Bands(0).Columns
            col.Header.Caption = rmLibelle.GetString(Name & "." & col.Key)
        Next
        bande.Columns.Item("FamilleClef_Id").Hidden = True
        bande.Columns.Item("Change").Hidden = True
        bande.Columns.Item("FamilleClef_Aspect").MaxLength = 50
        bande.Columns.Item("FamilleClef_Lieu").MaxLength = 50
        bande.Columns.Item("FamilleClef_Reference").MaxLength = 20
        bande.Columns.Item("FamilleClef_Note").MaxLength = 255

        ' Both lookup lists are queried again each time the grid is configured, so the id columns
        ' show labels that match the current supplier and category tables.
        bande.Columns.Item("FournisseurClef_Id").ValueList = ListFournisseur()
        bande.Columns.Item("FournisseurClef_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        bande.Columns.Item("FournisseurClef_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        bande.Columns.Item("CategorieClef_Id").ValueList = ListCategorie()
        bande.Columns.Item("CategorieClef_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        bande.Columns.Item("CategorieClef_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        bande.Columns.Item("FamilleClef_Quantite").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Integer
        ' The editor allows 0 to 999999, but IsSaisieValideConfigClef also rejects 0, so a saved
        ' quantity must be at least 1.
        bande.Columns.Item("FamilleClef_Quantite").MaxValue = 999999
        bande.Columns.Item("FamilleClef_Quantite").MinValue = 0
        bande.Columns.Item("FamilleClef_Quantite").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        bande.Columns.Item("FamilleClef_Prix").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
        bande.Columns.Item("FamilleClef_Quantite").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bande.Columns.Item("FamilleClef_Prix").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        bande.Columns.Item("FamilleClef_Lib").Width = 150

        bande.Columns.Item("CategorieClef_Id").Width = 120
        bande.Columns.Item("FamilleClef_Quantite").Width = 60
        bande.Columns.Item("FamilleClef_Prix").Width = 60

        ' With synchronized sizing, a column's width changes together across the grid's rows
        ' instead of per row.
        grdConfigClef.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized

        grdConfigClef.UpdateData()
    End Sub

    ''' <summary>
    ''' The empty ValueList made at the start is replaced by the one that RempliValueList builds
    ''' from the query, with ids as values and labels as display text, sorted by label.
    ''' </summary>
    Private Function ListFournisseur() As Infragistics.Win.ValueList
        Dim sSql As String
        ListFournisseur = New Infragistics.Win.ValueList

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)
        sSql = "  SELECT FournisseurClef_Id, FournisseurClef_Lib"
        sSql &= " FROM	GCL_FournisseurClef "
        sSql &= "	ORDER BY FournisseurClef_Lib"
        ListFournisseur = VELRELIA.Global.Controls.RempliValueList(sSql, "FournisseurClef_Id", "FournisseurClef_Lib")
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Function

    ''' <summary>
    ''' Same pattern as ListFournisseur, applied to the category table.
    ''' </summary>
    Private Function ListCategorie() As Infragistics.Win.ValueList
        Dim sSql As String
        ListCategorie = New Infragistics.Win.ValueList

        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)
        sSql = "  SELECT CategorieClef_Id, CategorieClef_Lib"
        sSql &= " FROM	GCL_CategorieClef "
        sSql &= "	ORDER BY CategorieClef_Lib"
        ListCategorie = VELRELIA.Global.Controls.RempliValueList(sSql, "CategorieClef_Id", "CategorieClef_Lib")
        System.Windows.Forms.Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Function

    Private Function IsSaisieValideConfigClef() As Boolean
        Dim GridRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim quanCheckPret As Integer

        ' Rows are checked in grid order, and within a row the label, supplier, category and
        ' quantity are checked in that order. The first failing cell gets focus with a message and
        ' the method returns False, so later rows are not checked.
        For Each GridRow In grdConfigClef.Rows
            If GridRow.Cells.Item("FamilleClef_Lib").Text.Trim = "" Then grdConfigClef.CellFocus(GridRow.Cells("FamilleClef_Lib"), "Ce champ doit être rempli") : Return False
            If GridRow.Cells.Item("FournisseurClef_Id").Text.Trim = "" Then grdConfigClef.CellFocus(GridRow.Cells("FournisseurClef_Id"), "Ce champ doit être rempli") : Return False
            If GridRow.Cells.Item("CategorieClef_Id").Text.Trim = "" Then grdConfigClef.CellFocus(GridRow.Cells("CategorieClef_Id"), "Ce champ doit être rempli") : Return False
            ' A null quantity or one of zero or less gets the same "must be filled" message.
            ' OrElse makes sure the comparison never runs on DBNull.
            If IsDBNull(GridRow.Cells("FamilleClef_Quantite").Value) OrElse GridRow.Cells("FamilleClef_Quantite").Value <= 0 Then grdConfigClef.CellFocus(GridRow.Cells("FamilleClef_Quantite"), "Ce champ doit être rempli") : Return False
            ' Only in Modification mode, the quantity may not fall below the number of keys
            ' currently on loan for the family. For example, with 3 on loan a quantity of 2 is
            ' rejected and 3 is accepted.
            If Me.BoutonsConfigClef.ModeEdit = ModeEdit.Modification Then
                quanCheckPret = GestClef.GetQteClefEnPret(GridRow.Cells("FamilleClef_Id").Value)
                If GridRow.Cells("FamilleClef_Quantite").Value < quanCheckPret Then grdConfigClef.CellFocus(GridRow.Cells("FamilleClef_Quantite"), "La nouvelle quantité doit rester supérieure au nombre de prêts en cours de cette clé (" & quanCheckPret.ToString & " ici)") : Return False
            End If
        Next


        ' Reached only after every row has passed every check, and an empty grid also returns
        ' True.
        Return True
    End Function


#End Region
#End Region

End Class
