' Manages two areas of the kiosk form: payment records and the kiosk configuration tab. For
' payments, it deletes selected records from KSK_Encaiss in one transaction and counts the cheques
' still to validate. For configuration, SelectListeKiosk loads the TSF_Borne rows into grdKiosk,
' and ModifGridKiosk adds three hidden columns to each row: "grille" (a Hashtable of seven-day
' string arrays), "active" (a Hashtable of Booleans) and "dataChanged". Both Hashtables are keyed
' by the function number as a string, which is also each tab's key in tabFonctionKiosk.
' AffectGrilleKiosk and RecupGrilleKiosk copy one function's values between those in-memory tables
' and GrilleKiosk/chkActiver, and InsertKiosk writes them back to KSK_Fonction. SelectListeKiosk
' must therefore have run before a row is shown or saved.
Imports VELRELIA.Ressources
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.Config
Imports VELRELIA.Database
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmKiosk
    Inherits Forms.FormTS


#Region "Declaration des variables"


    'Pour la gestion des bornes
    '---------------------------
#End Region

#Region "Methode Ave la grille des encaissements"

    ''' <summary>
    ''' Met a 0 les encaissements a cheval
    ''' </summary>
    ''' <param name="lstEncaiss">Liste des encaissements a remettre a 0</param>
    ''' <remarks></remarks>
    Private Sub RazEncaiss(ByVal lstEncaiss As ArrayList)

        ' Each element of lstEncaiss is cast to UltraGridRow and must have an "Encaiss_Id" cell.
        ' Any failed step jumps to Fin, which skips the commit, the close and the host-list
        ' refresh.
        Dim Row As UltraGridRow

        ' The wait cursor is set back to Normal at Fin, which every path reaches.
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' With an empty list, the loop does nothing, and the empty transaction is still committed
        ' before SelectListeHote runs.
        For Each Row In lstEncaiss

            'Supprimer l'encaissement ainsi que le lien avec le Kiosk
            Dim sql As String = "DELETE FROM " & _
                "KSK_Encaiss"
            ' The id comes from the cell's displayed text, so a row showing 42 gives "DELETE FROM
            ' KSK_Encaiss WHERE Encaiss_Id = 42".
            sql &= _
            " WHERE Encaiss_Id = " & Row.Cells("Encaiss_Id").Text

            If Not BDD.ExecuteDelete(sql, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

        Next

        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' The host list is reloaded only after the commit and close succeed, so the grid then
        ' shows the deletions.
        SelectListeHote()

Fin:
        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Rafraichit le nombre de chèques à valider
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshChequesAValider()

        ' Counts the payment records joined to their host. Under ELRETRA, only records with
        ' Compte_Id -1 are counted; under any other application, only records with Compte_Id above
        ' 0.
        Dim ds As New DataSet

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim sql As String
        sql = "SELECT COUNT(Encaiss_Id)"
        sql &= " FROM KSK_Encaiss As Encaiss"
        ' vbTab serves as the separator here; SQL treats a tab as whitespace, like a space.
        sql &= vbTab & "INNER JOIN TSF_Hote ON Encaiss.Hote_Id = TSF_Hote.Hote_Id"

        If _KioskAppli = KskAppli.ELRETRA Then
            sql &= " WHERE Compte_Id = -1 "
        Else
            sql &= " WHERE Compte_Id > 0 "
        End If
        ' A non-zero establishment filters on that one establishment. Zero widens the filter to
        ' the authorised list; for example, a list "1,3" gives "Etab_Id IN (1,3)".
        If cboEtab.Value <> 0 Then
            sql &= " AND Etab_Id = " & cboEtab.Value
        Else
            sql &= vbTab & "AND Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        If Not BDD.ExecuteSelect(sql, "NbEncaiss", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Me.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If Not ds Is Nothing Then
                ' COUNT returns a single row, so the first cell holds the number. Refresh repaints
                ' the text box at once, while the wait cursor is showing.
                If ds.Tables(0).Rows.Count() = 1 Then
                    txtChequesAValiderRefresh.Text = ds.Tables(0).Rows(0).Item(0)
                    txtChequesAValiderRefresh.Refresh()
                End If
            End If
        End If

    End Sub

#End Region


#Region "Methode Ave la grille Kiosk dans le Tab Configurations"

    ''' <summary>
    ''' Configure l'affichage de la grille des monnayeurs
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChargeTabPageConfiguration()

        ' The grid opens in view-only mode, and the function tabs stay hidden behind it until
        ' AfficheGrilleKiosk places them under a row.
        grdKiosk.ModeEdit = ModeEdit.Visualisation
        tabFonctionKiosk.SendToBack()
        tabFonctionKiosk.Visible = False

        SelectListeKiosk()

        ' Each call to this method adds one more subscription of the same handler.
        AddHandler tabFonctionKiosk.SelectedTabChanged, AddressOf tabFonctionKiosk_SelectedTabChanged

    End Sub

    ''' <summary>
    ''' Active la grille Kiosk et ses boutons selon le mode de saisie
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ModeControlConfiguration(ByVal Saisie As Boolean)

        ' All three controls need both input mode and the current function's checkbox. For
        ' example, Saisie True with chkActiver unchecked leaves them disabled.
        GrilleKiosk.Enabled = Saisie AndAlso chkActiver.Checked
        cmdTout.Enabled = Saisie AndAlso chkActiver.Checked
        cmdAucun.Enabled = Saisie AndAlso chkActiver.Checked

    End Sub
    ''' <summary>
    ''' Sélectionne la liste des bornes
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectListeKiosk()

        Dim ds As New DataSet

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' Amounts are stored as integers and divided by 100 for display; for example, 1250 is
        ' formatted by '9990D99' as 12 and 50 around the locale's decimal separator. RetourType is
        ' cast to VarChar so that it matches the string values "0" and "1" of GetListeTypeRetour.
        Dim sql As String = "SELECT Borne_Id, Borne_Lib, Borne_Num, "
        sql &= "   To_Char(Float8(Monnayeur_FondCaisse) / 100, '9990D99') As Monnayeur_FondCaisse,"
        sql &= "   To_Char(Float8(Monnayeur_RetourMnt) / 100, '9990D99') As Monnayeur_RetourMnt, "
        sql &= "   Monnayeur_RetourType::VarChar As Monnayeur_RetourType"
        sql &= " FROM TSF_Borne "

        ' Only kiosks with Appli_Id 20 are listed; InsertKiosk writes the same value, so new
        ' kiosks appear here.
        sql &= "   WHERE Appli_Id = " & CStr(20)
        sql &= " ORDER BY Borne_Lib"

        If Not BDD.ExecuteSelect(sql, "Borne", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Painting is suspended while ModifGridKiosk adds columns and per-cell editors, then
        ' resumed once.
        grdKiosk.BeginUpdate()
        grdKiosk.DataSource = ds
        ModifGridKiosk()
        grdKiosk.EndUpdate()

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Returns a new ValueList on each call, so each row's editor gets its own instance. The string
    ''' values are "0" for an amount and "1" for a coin-mechanism percentage.
    ''' </summary>
    Private Function GetListeTypeRetour() As ValueList

        Dim vl As New ValueList

        vl.ValueListItems.Add(CType(0, String), "Montant")
        vl.ValueListItems.Add(CType(1, String), "% monnayeur")

        GetListeTypeRetour = vl

    End Function

    ''' <summary>
    ''' Modifier la grille Kioski en ajoutant toutes les colonnes
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ModifGridKiosk()

        Dim band As UltraGridBand = grdKiosk.Bands(0)
        Dim aCol As UltraGridColumn

        ' Column captions are looked up case-insensitively under "<form name>.<column key>".
        rmLibelle.IgnoreCase = True

        For Each aCol In band.Columns
            aCol.Header.Caption = rmLibelle.GetString(Me.Name & "." & aCol.Key)
        Next aCol

        'Charger les types de règles
        Dim ds As New DataSet
        ' Every function row is read once, then filtered per kiosk in memory with
        ' DataTable.Select, rather than by one query per kiosk.
        Dim sql As String = "SELECT * "
        sql &= " FROM KSK_Fonction "

        If Not BDD.ExecuteSelect(sql, "Fonction", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim lstGrille As New ValueList
        Dim htbGrille As New Hashtable
        Dim htbActive As New Hashtable
        Dim row As UltraGridRow

        ' Removing the unbound columns first means a reload does not keep the helper columns from
        ' an earlier load.
        band.Columns.ClearUnbound()
        band.Columns.Add("grille")
        band.Columns.Add("active")
        band.Columns.Add("dataChanged")

        band.Columns("grille").DataType = GetType(Hashtable)
        band.Columns("active").DataType = GetType(Hashtable)
        band.Columns("dataChanged").DataType = GetType(Boolean)

        ' Each row starts from SetDefautValue, where every function is inactive and every day is
        ' C_TOUT. Each stored KSK_Fonction row of that kiosk then replaces its function's array
        ' (indexes 0 to 6 for Monday to Sunday) and marks it active. For example, Fonction_Menu 3
        ' overrides key "3".
        For Each row In grdKiosk.Rows

            htbGrille = New Hashtable
            htbActive = New Hashtable
            SetDefautValue(htbGrille, htbActive)

            ' For a kiosk with id 7, the filter expression reads "Borne_Id = 7".
            Dim rows() As DataRow = ds.Tables(0).Select("Borne_Id = " & row.Cells("Borne_Id").Value)
            Dim r As DataRow


            For Each r In rows

                Dim row_value(6) As String
                row_value(0) = r("Fonction_Lun")
                row_value(1) = r("Fonction_Mar")
                row_value(2) = r("Fonction_Mer")
                row_value(3) = r("Fonction_Jeu")
                row_value(4) = r("Fonction_Ven")
                row_value(5) = r("Fonction_Sam")
                row_value(6) = r("Fonction_Dim")
                htbGrille.Item(r("Fonction_Menu").ToString) = row_value
                htbActive.Item(r("Fonction_Menu").ToString) = True

            Next

            row.Cells("grille").Value = htbGrille
            row.Cells("active").Value = htbActive

            ' Each row's return-type cell gets an option-set editor built on the two values of
            ' GetListeTypeRetour.
            Dim oeoo As New DefaultEditorOwnerSettings
            oeoo.DataType = GetType(String)
            oeoo.ValueList = GetListeTypeRetour()
            Dim oeItalique As New OptionSetEditor(New DefaultEditorOwner(oeoo))
            row.Cells("Monnayeur_RetourType").Editor = oeItalique

        Next

        ' The helper columns are hidden, but their values stay on each row for the tab editor and
        ' for InsertKiosk.
        band.Columns("Borne_Id").Hidden = True
        band.Columns("grille").Hidden = True
        band.Columns("active").Hidden = True
        band.Columns("dataChanged").Hidden = True

        ' Input limits: a label of up to 20 characters, a positive number up to 99, and amounts up
        ' to 999.99, which fits the '9990D99' display format.
        band.Columns("Borne_Lib").MaxLength = 20
        band.Columns("Borne_Lib").Width = 200
        band.Columns("Borne_Num").Style = ColumnStyle.IntegerPositive
        band.Columns("Borne_Num").MaxValue = 99
        band.Columns("Borne_Num").Width = 70
        band.Columns("Borne_Num").CellAppearance.TextHAlign = HAlign.Center
        band.Columns("Borne_Num").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        band.Columns("Monnayeur_FondCaisse").Style = ColumnStyle.DoublePositive
        band.Columns("Monnayeur_FondCaisse").MaxValue = 999.99
        band.Columns("Monnayeur_FondCaisse").Width = 90
        band.Columns("Monnayeur_FondCaisse").CellAppearance.TextHAlign = HAlign.Center
        band.Columns("Monnayeur_FondCaisse").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        band.Columns("Monnayeur_RetourMnt").Style = ColumnStyle.DoublePositive
        band.Columns("Monnayeur_RetourMnt").MaxValue = 999.99
        band.Columns("Monnayeur_RetourMnt").Width = 90
        band.Columns("Monnayeur_RetourMnt").CellAppearance.TextHAlign = HAlign.Center
        band.Columns("Monnayeur_RetourMnt").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate


        grdKiosk.SelectTypeRow = SelectType.Single
        grdKiosk.UnSelectRow = True
        ' UpdateData pushes any pending cell edit into the data source before the grid is striped
        ' and resized.
        grdKiosk.UpdateData()
        grdKiosk.Pyjama()
        grdKiosk.AutoFitStyle = AutoFitStyle.ExtendLastColumn
        tabFonctionKiosk.Visible = False

        ' Copying needs a source kiosk and at least one other kiosk, so the button needs two or
        ' more rows.
        cmdKioskCopy.Enabled = grdKiosk.Rows.Count() > 1


    End Sub

    ''' <summary>
    ''' Retourne le tableau ds de string[] de grille
    ''' </summary>
    ''' <param name="rows"></param>
    ''' <param name="ColName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetGrilles(ByVal rows() As DataRow, ByVal ColName As String) As String()

        ' Returns one string per row from ColName, in row order. An empty array gives ReDim an
        ' upper bound of -1, which yields a zero-length array.
        Dim i As Integer
        Dim aGrille() As String

        ReDim aGrille(rows.Length - 1)

        For i = 0 To rows.Length - 1
            aGrille(i) = rows(i).Item(ColName)
        Next

        GetGrilles = aGrille

    End Function

    ''' <summary>
    ''' Affiche la grille Kiosk pour la ligne sélectionnée
    ''' </summary>
    ''' <param name="Row"></param>
    ''' <remarks></remarks>
    Private Sub AfficheGrilleKiosk(ByVal Row As UltraGridRow)

        ' The editor is loaded with the selected tab's function before the panel is positioned.
        AffectGrilleKiosk(Row, tabFonctionKiosk.SelectedTab.Key)

        Dim iHeight As Integer
        Dim iHeightAfter As Integer
        Dim iWidth As Integer

        iHeight = tabFonctionKiosk.Height
        ' The row's original spacing is kept in iRowSpace for later restoring. The spacing is then
        ' widened to the tab height plus 4, which opens a gap under the row for the overlaid tab
        ' control.
        iRowSpace = Row.RowSpacingAfter
        Row.RowSpacingAfter = iHeight + 4

        ' The row is scrolled into view so that it has a UI element. If GetUIElement still returns
        ' Nothing, the tab control keeps its previous location.
        grdKiosk.ActiveRowScrollRegion.ScrollRowIntoView(Row)

        Dim ui As UIElement
        ui = Row.GetUIElement(grdKiosk.ActiveRowScrollRegion)

        If Not ui Is Nothing Then

            iHeightAfter = ui.Rect.Bottom + 2
            ' x is the band's cell-area origin plus the Left of the column scroll region; y sits 2
            ' pixels below the row's bottom.
            iWidth = grdKiosk.Bands(0).GetOrigin(BandOrigin.RowCellArea) + grdKiosk.ActiveColScrollRegion.Left

            'Pour le positionnement de la grille des fonctions, 
            ' on teste si la liste déborde de la fenêtre principale, si c'est le cas on ajuste la hauteur
            If iHeight > grdKiosk.Height - iHeightAfter Then
                ' For example, with a grid 400 high, a row bottom at 300 and tabs 150 high,
                ' iHeight becomes 400 - 302 = 98.
                iHeight = grdKiosk.Height - iHeightAfter
            End If

            ' Adding the grid's Left and Top turns grid coordinates into coordinates of the grid's
            ' container.
            tabFonctionKiosk.Location = New Point(iWidth + grdKiosk.Left, iHeightAfter + grdKiosk.Top)

        End If

        tabFonctionKiosk.BringToFront()
        tabFonctionKiosk.Visible = True

    End Sub
    ''' <summary>
    ''' Affecte les valeurs de la grille Kiosk avec les valeurs enregistrer en memoire
    ''' </summary>
    ''' <param name="Row"></param>
    ''' <remarks></remarks>
    Private Sub AffectGrilleKiosk(ByVal Row As UltraGridRow, ByVal tabKey As String)
        ' A key missing from the Hashtables gives Nothing, which leaves Valeur as Nothing and
        ' converts the checkbox value to False.
        GrilleKiosk.Valeur = CType(CType(Row.Cells("grille").Value, Hashtable).Item(tabKey), String())
        chkActiver.Checked = CType(CType(Row.Cells("active").Value, Hashtable).Item(tabKey), Boolean)
    End Sub

    ''' <summary>
    ''' Récupère les valeurs dans la grille Kiosk pour les sauvegarder en memoire
    ''' </summary>
    ''' <param name="Row"></param>
    ''' <remarks></remarks>
    Private Sub RecupGrilleKiosk(ByVal Row As UltraGridRow, ByVal tabKey As String)

        ' Must be called with the tab key that was on display, before the tab changes; otherwise
        ' the values are stored under another function.
        CType(Row.Cells("grille").Value, Hashtable).Item(tabKey) = GrilleKiosk.Valeur
        CType(Row.Cells("active").Value, Hashtable).Item(tabKey) = chkActiver.Checked
        ' The flag is True only outside view mode, and a call made in view mode overwrites it with
        ' False.
        Row.Cells("dataChanged").Value = (grdKiosk.ModeEdit <> ModeEdit.Visualisation)

    End Sub

    ''' <summary>
    ''' Délie une borne de son appli
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteKiosk()

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' Acts on the first selected row, so a row must be selected. On success the list is
        ' reloaded, which rebuilds all in-memory tables.
        Dim sql As String = "DELETE "
        sql &= " FROM TSF_Borne "
        sql &= " WHERE Borne_Id = " & grdKiosk.Selected.Rows(0).Cells("Borne_Id").Text

        If Not BDD.ExecuteDelete(sql) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeKiosk()
        End If

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Insert un kiosk
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InsertKiosk()

        ' The new kiosk is taken to be the last grid row. Its id, its kiosk row and its function
        ' rows are all written inside one transaction, before the single commit.
        Dim Row As UltraGridRow = grdKiosk.Rows(grdKiosk.Rows.Count - 1)
        Dim Borne_Id As Integer
        Dim ds As New DataSet
        Dim Active As Hashtable
        Dim Grille As Hashtable

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim sql As String = " SELECT NextId('TSF_Borne');"
        If Not BDD.ExecuteStoredProcedure(sql, ds, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The id is read first because it is needed by the kiosk insert and by every function row
        ' that follows.
        Borne_Id = CInt(ds.Tables(0).Rows(0).Item(0))

        sql = " INSERT INTO TSF_Borne "
        sql &= " (Borne_Id, Borne_Lib, Borne_Num, Appli_Id, Monnayeur_FondCaisse, Monnayeur_RetourMnt, Monnayeur_RetourType"
        sql &= " ) VALUES ( "
        sql &= Borne_Id & ","
        sql &= Conversion.Convert.ToTxtBDD(Row.Cells("Borne_Lib").Text) & ","
        ' The number uses Value while the other fields use Text; Value is the numeric cell value.
        sql &= Row.Cells("Borne_Num").Value & ","
        sql &= CStr(20) & ","
        ' Amounts are converted to the integer form that SelectListeKiosk divides by 100 for
        ' display.
        sql &= CStr(Conversion.Convert.AmountToInteger(Row.Cells("Monnayeur_FondCaisse").Text)) & ","
        sql &= CStr(Conversion.Convert.AmountToInteger(Row.Cells("Monnayeur_RetourMnt").Text)) & ","
        sql &= Conversion.Convert.ToTxtBDD(Row.Cells("Monnayeur_RetourType").Text)
        sql &= ")"

        If Not BDD.ExecuteInsert(sql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Active = CType(Row.Cells("active").Value, Hashtable)
        Grille = CType(Row.Cells("grille").Value, Hashtable)
        Dim cle As String

        ' Only active functions are written. An inactive one leaves no row, which ModifGridKiosk
        ' reads back as inactive with the defaults.
        For Each cle In Active.Keys
            If CType(Active.Item(cle), Boolean) Then

                sql = " INSERT INTO KSK_Fonction "
                sql &= " (Fonction_Id, Fonction_Lun, Fonction_Mar, Fonction_Mer, Fonction_Jeu, Fonction_Ven, Fonction_Sam, Fonction_Dim, Fonction_Menu, Borne_Id"
                sql &= " ) VALUES ( "
                ' Each function row's id is generated by NextId inside the insert itself.
                sql &= " NextId('KSK_Fonction'),"
                sql &= "'" & CType(Grille.Item(cle), String())(0) & "',"
                sql &= "'" & CType(Grille.Item(cle), String())(1) & "',"
                sql &= "'" & CType(Grille.Item(cle), String())(2) & "',"
                sql &= "'" & CType(Grille.Item(cle), String())(3) & "',"
                sql &= "'" & CType(Grille.Item(cle), String())(4) & "',"
                sql &= "'" & CType(Grille.Item(cle), String())(5) & "',"
                sql &= "'" & CType(Grille.Item(cle), String())(6) & "',"
                ' The key is the function number as a string, inserted unquoted as Fonction_Menu.
                sql &= cle & ","
                sql &= Borne_Id
                sql &= ")"

                If Not BDD.ExecuteInsert(sql, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If


            End If

        Next
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Reloading replaces the edited row with the stored data, and each row gets fresh
        ' Hashtables.
        SelectListeKiosk()
    End Sub

    ''' <summary>
    ''' Adds one entry per value of KioskFonctionUsed, keyed by its integer as a string, with all
    ''' seven days C_TOUT and the function inactive. Hashtable.Add throws on an existing key, so the
    ''' tables passed in must be new, as ModifGridKiosk provides.
    ''' </summary>
    Private Sub SetDefautValue(ByRef htbGrille As Hashtable, ByRef htbActive As Hashtable)

        Dim rmKiosk As New System.Resources.ResourceManager("VELRELIA.Ressources.KioskFonctionUsed", GetType(Ressources.Ressources).Assembly)
        Dim kioskFonction As Integer
        Dim row_values() As String

        For Each kioskFonction In System.Enum.GetValues(GetType(KioskFonctionUsed))

            ' A new array per function keeps each function's days separate from the others' days.
            Dim row_value(6) As String
            row_value(0) = C_TOUT
            row_value(1) = C_TOUT
            row_value(2) = C_TOUT
            row_value(3) = C_TOUT
            row_value(4) = C_TOUT
            row_value(5) = C_TOUT
            row_value(6) = C_TOUT
            row_values = row_value
            htbGrille.Add(kioskFonction.ToString, row_values)
            htbActive.Add(kioskFonction.ToString, False)

            ' A tab is created once per function with that same key, and its caption comes from
            ' the KioskFonctionUsed resources under the number. That shared key is what lets the
            ' selected tab index the Hashtables.
            If Not tabFonctionKiosk.Tabs.Exists(kioskFonction.ToString) Then
                tabFonctionKiosk.Tabs.Add(kioskFonction.ToString)
                tabFonctionKiosk.Tabs(kioskFonction.ToString).Text = rmKiosk.GetString(CStr(kioskFonction))
            End If

        Next


    End Sub

#End Region

End Class
