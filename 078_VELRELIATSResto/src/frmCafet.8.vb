' Reads, lists and saves the cafeteria articles shown in the two-band grdArticle grid, which is
' backed by the CFT_Article table. SelectListeArticle fills the grid with one parent row per
' article and a child row holding that article's display settings. InsertArticle and UpdateArticle
' read both rows, build SQL statements, and then call SelectListeArticle again so the grid shows
' what the database now holds. FiltreSousFamille limits the sub-family dropdown to the chosen
' family, and EditionArticleConfig builds a separate DataSet of articles and families. Every
' database error is shown in a message box and stops the method.
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Graphisme
Imports VELRELIA.Config
Imports VELRELIA.Database
Imports VELRELIA.Validation
Imports VELRELIA.Global.Variables
Imports Infragistics.Win
Imports System.Resources
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports VELRELIA.Edition
Imports VELRELIA.Forms
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Crystal
Imports VELRELIA.IO
Imports VELRELIA.Passe

Partial Public Class frmCafet
    Inherits FormTS

    ''' <summary>
    ''' Returns a DataSet with two tables: "Article", and "Famille" holding every row of
    ''' CFT_Famille. If either query fails, it shows the error and returns Nothing.
    ''' </summary>
    Private Function EditionArticleConfig() As DataSet
        Dim ds As DataSet = Nothing
        Dim sCritere As String = ""

        'Charge le DataSet avec les données des articles
        ' -------- Articles ----------
        ds = New DataSet
        ' Because of the left joins on screens and cash registers, an article placed on several
        ' screens comes back once per screen, each time with that screen's Caisse_Lib and
        ' Caisse_Num. An article on no screen still appears, with those fields null.
        Dim SQL As String = "SELECT CFT_Article.Article_Id, CFT_Article.Article_Lib, CFT_Article.Article_Code, "
        ' Chr turns the stored keyboard code into its character.
        SQL &= " Article_Nom, Article_Note, Chr(Article_Clavier) As Article_Clavier, CFT_Article.Article_Detache, "
        ' Splits the stored family into two levels. If the article's family has a parent, Famille
        ' is the parent and SousFamille is the article's own family: family 12 with parent 3 gives
        ' Famille 3 and SousFamille 12. A family with no parent, such as 5, gives Famille 5 and a
        ' null SousFamille, because the ELSE branch returns the null parent.
        SQL &= " COALESCE(Famille_Famille_Id, CFT_Article.Famille_Id) As Famille,"
        SQL &= " CASE "
        SQL &= "	WHEN Famille_Famille_Id Is Not Null THEN CFT_Famille.Famille_Id"
        SQL &= "	ELSE Famille_Famille_Id"
        SQL &= " END As SousFamille,"
        ' Points and cost are stored as whole hundredths and returned as text with two decimals,
        ' so 1250 becomes 12.50, using the database's locale decimal separator.
        SQL &= "	To_Char(Float4(CFT_Article.Article_Nb_Points) / 100, '9999990D99') AS Article_Nb_Points, "
        SQL &= "	To_Char(Float4(CFT_Article.Article_Prix_Revient) / 100, '9999990D99') AS Article_Prix_Revient, "
        SQL &= "	CFT_Article.Tva_Id, Caisse_Lib, Caisse_Num "
        SQL &= " FROM CFT_Article "
        SQL &= "	LEFT JOIN CFT_Famille ON CFT_Article.Famille_Id = CFT_Famille.Famille_Id "
        SQL &= "	LEFT JOIN CFT_ArticleEcran ON CFT_Article.Article_Id = CFT_ArticleEcran.Article_Id"
        SQL &= "	LEFT JOIN CFT_Ecran ON CFT_ArticleEcran.Ecran_Id = CFT_Ecran.Ecran_Id"
        SQL &= "	LEFT JOIN CFT_Caisse ON CFT_Ecran.Caisse_Id = CFT_Caisse.Caisse_Id"
        SQL &= " ORDER BY CFT_Article.Article_Lib "
        If Not BDD.ExecuteSelect(SQL, "Article", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        ' -------- ------- ----------
        ' -------- Familles ----------
        SQL = "SELECT *"
        SQL &= " FROM CFT_Famille"
        If Not BDD.ExecuteSelect(SQL, "Famille", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        ' -------- -------- -------
        Return ds
    End Function

    ''' <summary>
    ''' Limits the sub-family dropdown of the given row to the families allowed by its Famille cell.
    ''' Old filters are cleared first so that conditions from a previously edited row don't pile up.
    ''' </summary>
    Private Sub FiltreSousFamille(ByVal row As UltraGridRow)
        Dim combo As UltraCombo = CType(row.Cells("SousFamille").Column.EditorControl, UltraCombo)
        combo.DisplayLayout.Bands(0).ColumnFilters.ClearAllFilters()
        ' With no family chosen, only top-level families (those with no parent) are offered.
        If row.Cells("Famille").Text = "" Then
            combo.DisplayLayout.Bands(0).ColumnFilters("Famille_Famille_Id").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, DBNull.Value)
        Else
            ' With a family chosen, the dropdown offers the entries whose parent is that family,
            ' plus the top-level families.
            combo.DisplayLayout.Bands(0).ColumnFilters("Famille_Famille_Id").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, row.Cells("Famille").Value)
            combo.DisplayLayout.Bands(0).ColumnFilters("Famille_Famille_Id").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, DBNull.Value)
            ' Or lets an entry pass when either condition holds, since a single value can never
            ' equal both the family id and null.
            combo.DisplayLayout.Bands(0).ColumnFilters("Famille_Famille_Id").LogicalOperator = Infragistics.Win.UltraWinGrid.FilterLogicalOperator.Or
        End If
    End Sub

    ''' <summary>
    ''' Rebinds grdArticle from two fresh queries, which drops any unsaved edits in the grid. The
    ''' wait cursor is put back to the default on each exit path.
    ''' </summary>
    Private Sub SelectListeArticle()
        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Attendre)

        Dim ds As New DataSet
        ' *********************************************
        ' * Charge la grille au maximum
        ' *********************************************
        ' -------- BandA ----------
        Dim SQL As String = "SELECT CFT_Article.Article_Id, CFT_Article.Article_Lib, CFT_Article.Article_Code, "
        ' Same two-level family split as in EditionArticleConfig, so the Famille cell holds the
        ' parent and the SousFamille cell holds the article's own family.
        SQL &= " COALESCE(Famille_Famille_Id, CFT_Article.Famille_Id) As Famille,"
        SQL &= " CASE "
        SQL &= "	WHEN Famille_Famille_Id Is Not Null THEN CFT_Famille.Famille_Id"
        SQL &= "	ELSE Famille_Famille_Id"
        SQL &= " END As SousFamille,"
        SQL &= "	To_Char(Float4(CFT_Article.Article_Nb_Points) / 100, '9999990D99') AS Article_Nb_Points, "
        SQL &= "	To_Char(Float4(CFT_Article.Article_Prix_Revient) / 100, '9999990D99') AS Article_Prix_Revient, "
        SQL &= "	CFT_Article.Tva_Id "
        SQL &= " FROM CFT_Article "
        SQL &= "	LEFT JOIN CFT_Famille ON CFT_Article.Famille_Id = CFT_Famille.Famille_Id "
        SQL &= " ORDER BY CFT_Article.Article_Lib "
        If Not BDD.ExecuteSelect(SQL, "BandA", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)
            Exit Sub
        End If
        ' -------- ------- ----------

        ' -------- BandB ----------
        SQL = "SELECT Article_Id, Article_Nom, Article_Note, Article_Clavier::VarChar As Article_Clavier, "
        ' The second band reads the display fields from the same table with no join, so each
        ' article's child band gets the row carrying its Article_Id. InsertArticle and
        ' UpdateArticle read ChildBands(0).Rows(0) on that basis. Article_Clavier is cast to text
        ' here instead of going through Chr.
        SQL &= " Article_Back_Color, Article_Fore_Color, Article_Font_Size, Article_Icon, CFT_Article.Article_Detache "
        SQL &= " FROM CFT_Article "
        SQL &= " ORDER BY Article_Lib "
        If Not BDD.ExecuteSelect(SQL, "BandB", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)
            Exit Sub
        End If
        ' -------- ------- ----------

        Dim myParentColumn As DataColumn = ds.Tables("BandA").Columns("Article_Id")
        Dim myChildColumn As DataColumn = ds.Tables("BandB").Columns("Article_Id")
        ' Links each BandA row to its BandB rows by Article_Id. Passing False creates the relation
        ' without adding constraints to the two tables.
        Dim myDataRelation As DataRelation = New DataRelation("rel", myParentColumn, myChildColumn, False)
        ds.Relations.Add(myDataRelation)

        With Me.grdArticle
            ' BeginUpdate and EndUpdate hold back repainting while the data source, the bands and
            ' the layout change.
            .BeginUpdate()

            'Source de donnees
            .DataSource = ds
            .DataBind()

            'Reinit les bandes
            .Bands(0).Reset()
            ' Both bands are reset to drop the previous layout, so ModifGridArticle applies its
            ' settings to the newly bound bands.
            .Bands(1).Reset()

            'Proprietes specifique de la grille
            ModifGridArticle()

            .EndUpdate()
        End With  'grdArticle

        System.Windows.Forms.Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Saves the new article typed into the grid. It expects that article to be the last parent
    ''' row, with its display settings in that row's first child row.
    ''' </summary>
    Private Sub InsertArticle()
        Dim SQL As String = String.Empty
        Dim rowMain As UltraGridRow = grdArticle.Rows(grdArticle.Rows.Count - 1)
        Dim rowBandB As UltraGridRow = grdArticle.Rows(grdArticle.Rows.Count - 1).ChildBands(0).Rows(0)

        Cursor.Current = Curseur(Curseurs.Attendre)

        SQL = "INSERT INTO CFT_Article "
        SQL &= "(Article_Id, Famille_Id, Tva_Id, Article_Nom, Article_Lib, Article_Code, Article_Nb_Points, Article_Note, Article_Prix_Revient, Article_Back_Color, Article_Fore_Color, Article_Font_Size, Article_Icon, Article_Detache) "
        SQL &= "VALUES ("
        ' The id is produced in the database by NextId, so the grid row has no id until the reload
        ' at the end.
        SQL &= "NextId('CFT_Article'), "
        ' Stores the most precise family available: the sub-family if set, else the family, else
        ' null. For example, Famille 3 with SousFamille 12 stores 12.
        If rowMain.Cells("SousFamille").Text = "" Then
            If rowMain.Cells("Famille").Text = "" Then
                SQL &= "Null, "
            Else
                SQL &= CLng(rowMain.Cells("Famille").Value) & ", "
            End If
        Else
            SQL &= CLng(rowMain.Cells("SousFamille").Value) & ", "
        End If
        If IsDBNull(rowMain.Cells("Tva_Id").Value) Then
            SQL &= "Null, "
        Else
            SQL &= CLng(rowMain.Cells("Tva_Id").Value) & ", "
        End If
        SQL &= Conversion.Convert.ToTxtBDD(rowBandB.Cells("Article_Nom").Value) & ", "
        SQL &= Conversion.Convert.ToTxtBDD(rowMain.Cells("Article_Lib").Value) & ", "
        SQL &= Conversion.Convert.ToTxtBDD(rowMain.Cells("Article_Code").Value) & ", "
        ' Amounts shown with decimals go through AmountToInteger before being written to the
        ' integer columns.
        SQL &= Conversion.Convert.AmountToInteger(rowMain.Cells("Article_Nb_Points").Value) & ", "
        SQL &= Conversion.Convert.ToTxtBDD(rowBandB.Cells("Article_Note").Value) & ", "
        SQL &= Conversion.Convert.AmountToInteger(rowMain.Cells("Article_Prix_Revient").Value) & ", "
        ' The colours are read from the *_Edit cells and stored as their ARGB integer value.
        SQL &= Conversion.Convert.ToNumberBDD(rowBandB.Cells("Article_Back_Color_Edit").Value.ToArgb()) & ", "
        SQL &= Conversion.Convert.ToNumberBDD(rowBandB.Cells("Article_Fore_Color_Edit").Value.ToArgb()) & ", "
        SQL &= Conversion.Convert.ToNumberBDD(rowBandB.Cells("Article_Font_Size").Value) & ", "
        SQL &= Conversion.Convert.ToTxtBDD(rowBandB.Cells("Article_Icon").Value) & ", "
        ' CBool gives a Boolean, which string concatenation writes as True or False.
        SQL &= CBool(rowBandB.Cells("Article_Detache").Value)
        SQL &= ")"
        If Not BDD.ExecuteInsert(SQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Defaut)
            Exit Sub
        End If

        ' Reloading shows the inserted row with its database id. If the insert fails, the method
        ' exits first and the grid is left as it was.
        SelectListeArticle()

        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Writes back every article whose parent row or display row was edited, then reloads the grid
    ''' and returns to the row that was active.
    ''' </summary>
    Private Sub UpdateArticle()
        Dim SQL As String = ""
        Cursor.Current = Curseur(Curseurs.Attendre)

        ' The connection is opened once before the loop and closed after it, around all the
        ' updates.
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Defaut)
            Exit Sub
        End If

        Dim i As Integer
        For i = 0 To grdArticle.Rows.Count - 1
            ' Or tests both rows, so an edit in either band alone is enough to rewrite every
            ' column of the article.
            If grdArticle.Rows(i).DataChanged() Or grdArticle.Rows(i).ChildBands(0).Rows(0).DataChanged Then
                SQL = "UPDATE CFT_Article "
                SQL &= "SET "

                ' Same choice of family level as in InsertArticle: sub-family first, then family,
                ' then null.
                If grdArticle.Rows(i).Cells("SousFamille").Text = "" Then
                    If grdArticle.Rows(i).Cells("Famille").Text = "" Then
                        SQL &= "Famille_Id = Null, "
                    Else
                        SQL &= "Famille_Id = " & CLng(grdArticle.Rows(i).Cells("Famille").Value) & ", "
                    End If
                Else
                    SQL &= "Famille_Id = " & CLng(grdArticle.Rows(i).Cells("SousFamille").Value) & ", "
                End If

                If IsDBNull(grdArticle.Rows(i).Cells("Tva_Id").Value) Then
                    SQL &= "Tva_Id = Null, "
                Else
                    SQL &= "Tva_Id = " & CLng(grdArticle.Rows(i).Cells("Tva_Id").Value) & ", "
                End If
                Dim codeClavier As Integer = 0
                If grdArticle.Rows(i).ChildBands(0).Rows(0).Cells("Article_Clavier").Text.Trim().Length = 1 Then
                    codeClavier = Conversion.Convert.ToInt(Asc(grdArticle.Rows(i).ChildBands(0).Rows(0).Cells("Article_Clavier").Text))
                End If
                SQL &= "Article_Nom = " & Conversion.Convert.ToTxtBDD(grdArticle.Rows(i).ChildBands(0).Rows(0).Cells("Article_Nom").Value) & ", "
                SQL &= "Article_Lib = " & Conversion.Convert.ToTxtBDD(grdArticle.Rows(i).Cells("Article_Lib").Value) & ", "
                SQL &= "Article_Code = " & Conversion.Convert.ToTxtBDD(grdArticle.Rows(i).Cells("Article_Code").Value) & ", "
                SQL &= "Article_Nb_Points = " & Conversion.Convert.AmountToInteger(grdArticle.Rows(i).Cells("Article_Nb_Points").Value) & ", "
                SQL &= "Article_Note = " & Conversion.Convert.ToTxtBDD(grdArticle.Rows(i).ChildBands(0).Rows(0).Cells("Article_Note").Value) & ", "
                SQL &= "Article_Prix_Revient = " & Conversion.Convert.AmountToInteger(grdArticle.Rows(i).Cells("Article_Prix_Revient").Value) & ", "
                ' Colours come from the *_Edit cells as their ARGB integer and are placed directly
                ' into the statement.
                SQL &= "Article_Back_Color = " & grdArticle.Rows(i).ChildBands(0).Rows(0).Cells("Article_Back_Color_Edit").Value.ToArgb() & ", "
                SQL &= "Article_Fore_Color = " & grdArticle.Rows(i).ChildBands(0).Rows(0).Cells("Article_Fore_Color_Edit").Value.ToArgb() & ", "
                SQL &= "Article_Font_Size = " & Conversion.Convert.ToNumberBDD(grdArticle.Rows(i).ChildBands(0).Rows(0).Cells("Article_Font_Size").Value) & ", "
                SQL &= "Article_Icon = " & Conversion.Convert.ToTxtBDD(grdArticle.Rows(i).ChildBands(0).Rows(0).Cells("Article_Icon").Value) & ", "
                SQL &= "Article_Detache = " & CBool(grdArticle.Rows(i).ChildBands(0).Rows(0).Cells("Article_Detache").Value) & " "
                ' Each statement targets only the article whose id is in this parent row.
                SQL &= "WHERE Article_Id = " & CLng(grdArticle.Rows(i).Cells("Article_Id").Value)
                If Not BDD.ExecuteUpdate(SQL, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Defaut)
                    Exit Sub
                End If
            End If
        Next

        ' If closing fails, the error is shown and the grid is not reloaded.
        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Defaut)
            Exit Sub
        End If

        'On sauvegarde la ligne courante
        grdArticle.ActiveRowSave()

        ' The reload replaces every grid row, so the active row is saved just before it and
        ' restored just after it to keep the user's place.
        SelectListeArticle()

        '-Puis on se re-positionne sur la ligne courante
        grdArticle.ActiveRowRestaure()

        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub


End Class
