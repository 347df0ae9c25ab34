' Lets the user pick cafeteria articles and quantities, starting from a previous selection and
' returning the new one through ListeArticles. On load, SelectListeArticle fills the grid with
' every article from the database and ModifGridArticle shapes its columns. MajQuantiteInitiale
' then copies quantities and Debiter flags from the table passed to the constructor, matched by
' Article_Id. Each edit of a quantity or Debiter cell, and the clear button, recomputes the points
' total. On OK the grid table is copied, rows without a positive quantity are dropped and Id is
' renumbered, so _ListeArticles is both the input and the result.
Imports VELRELIA.Global
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports VELRELIA.ControlsLook.TS_Grid


Public Class frmSelectionArticlesCafet

    'Déclaration des variables
    Private _ListeArticles As DataTable
    ''' <summary>
    ''' Supplies the column header captions, looked up in ModifGridArticle by form name plus column
    ''' key.
    ''' </summary>
    Private rmLibelle As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)

#Region " Déclaration des propriétés du formulaire "
    Public Property ListeArticles() As DataTable
        Get
            Return _ListeArticles
        End Get
        Set(ByVal Value As DataTable)
            _ListeArticles = Value
        End Set
    End Property
#End Region


    Public Sub New(ByVal ListeArticlesCafet As DataTable)
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        _ListeArticles = ListeArticlesCafet

    End Sub
#Region " Fontions du formulaire "
    Private Sub frmSelectionArticlesCafet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.aideajouter.png")

        cmdOk.AccesBoutons(Droit.Ajouter Or Droit.Imprimer)

        ' Order matters: MajQuantiteInitiale reads the grid rows, so the grid must be filled
        ' first.
        SelectListeArticle()
        MajQuantiteInitiale()

    End Sub
#End Region

#Region " Boutons "
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        ' Works on a copy, so deleting rows here leaves the grid's bound table untouched.
        _ListeArticles = CType(grdArticle.DataSource, DataTable).Copy

        ' Walks backwards so RemoveAt does not shift rows still to be checked; rows with Debiter
        ' false but a positive quantity are kept.
        For i As Integer = _ListeArticles.Rows.Count - 1 To 0 Step -1
            If IsDBNull(_ListeArticles.Rows(i)("Nb_Article")) OrElse _ListeArticles.Rows(i)("Nb_Article") <= 0 Then
                '(Données 0 ou manquantes > non saisies) > suppression de la ligne
                _ListeArticles.Rows.RemoveAt(i)
            End If

        Next

        ' Renumbers Id from 0 in the surviving order; quantities 2, 0, 1 leave two rows with Id 0
        ' and 1.
        Dim Indice As Integer = 0
        For Each RowDT As DataRow In _ListeArticles.Rows
            RowDT("Id") = Indice
            Indice += 1
        Next

    End Sub
    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me.Close()
    End Sub
    Private Sub grdArticle_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdArticle.CellChange
        ' Keys are compared in lower case so their casing does not matter; UpdateData commits the
        ' edit in progress so CalculTotal reads the new value rather than the previous one.
        If e.Cell.Column.Key.ToLower = "Nb_Article".ToLower OrElse e.Cell.Column.Key.ToLower = "Debiter".ToLower Then
            grdArticle.UpdateData()
            CalculTotal()
        End If
    End Sub
    Private Sub cmdVider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVider.Click
        Dim Row As UltraGridRow
        For Each Row In grdArticle.Rows
            ' Only quantities are reset and Debiter flags keep their values, so the total becomes
            ' zero.
            Row.Cells("Nb_Article").Value = 0
        Next
        CalculTotal()
    End Sub
#End Region

#Region " Fonctions génériques "

    Private Sub SelectListeArticle()
    'Récupère les différentes articles 
        Dim Ds As DataSet = New DataSet
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Chargement)
        ' Nb_Article, Debiter, Reprise, Prix_Montant and Id are constant placeholder columns
        ' filled later by the grid or cmdOk_Click; every article starts at quantity 0 with Debiter
        ' true.
        Dim sql As String = "  SELECT Article_Lib, 0::integer as Nb_Article, 'x'::char as Char, True::Bool As Debiter,"

        ' When the article's family has a parent, the parent's label is shown as family and the
        ' family's own label as sub-family; otherwise the family label is used and the sub-family
        ' is empty.
        sql &= " CASE CFT_Famille.Famille_Famille_Id IS NOT Null "
        sql &= "   WHEN True THEN FamilleMere.Famille_Lib "
        sql &= "   WHEN False THEN CFT_Famille.Famille_Lib "
        sql &= " END AS Famille_Lib, "
        sql &= " CASE CFT_Famille.Famille_Famille_Id IS NOT Null "
        sql &= "   WHEN True THEN CFT_Famille.Famille_Lib "
        sql &= "   WHEN False THEN '' "
        sql &= " END AS SousFamille_Lib, "
            sql &= " Article_Prix_Revient, Article_Id, False::Bool as Reprise, "
        ' Remise is true for articles whose point count is negative.
        sql &= " CASE "
        sql &= "    WHEN Article_Nb_Points < 0 THEN True"
        sql &= "    ELSE False"
        sql &= " END As Remise,"

        sql &= "''::text as Prix_Montant,"
        ' Points are shown divided by 100, so 250 becomes 2.50, using the database's decimal
        ' separator.
        sql &= " TO_CHAR(FLOAT4(Article_Nb_Points)/100, '9990D99') as Point_Montant,"
            sql &= " Article_Nb_Points, "
            sql &= " Article_Detache, "
            ' True only when the family id equals -1; a missing family or any other id gives
            ' false.
            sql &= " NOT (CFT_Famille.Famille_Id Is Null OR CFT_Famille.Famille_Id <> " & CStr(-1) & " ) AS Article_Plateau, "
        sql &= " Null::integer as Id, "
        sql &= " TSC_Tva.Tva_Taux "

        sql &= " FROM CFT_Article "
        sql &= "   LEFT JOIN CFT_Famille ON CFT_Famille.Famille_Id = CFT_Article.Famille_Id "
        sql &= "   LEFT JOIN CFT_Famille AS FamilleMere ON FamilleMere.Famille_Id = CFT_Famille.Famille_Famille_Id "
        sql &= vbTab & "LEFT JOIN TSC_Tva ON CFT_Article.Tva_Id = TSC_Tva.Tva_Id"
        sql &= " ORDER BY CFT_Article.Article_Lib "
        ' On failure the error is shown and the grid stays unbound.
        If BDD.ExecuteSelect(sql, "BandA", Ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Repainting is suspended while the source is bound and the columns are reshaped.
        grdArticle.BeginUpdate()
        grdArticle.DataSource = Ds.Tables(0)
        grdArticle.DataBind()
        ModifGridArticle()
        grdArticle.EndUpdate()

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.FlechePostIt)

    End Sub

    Private Sub ModifGridArticle()

        grdArticle.ModeEdit = ControlsLook.ModeEdit.ModificationPossible

        Dim Band As UltraGridBand = grdArticle.Bands(0)

        Dim Column As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each Column In Band.Columns
            Column.Header.Caption = rmLibelle.GetString(Me.Name & "." & Column.Key)
        Next
        Band.Columns("Nb_Article").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns("Prix_Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns("Point_Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns("Article_Prix_Revient").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns("Article_Nb_Points").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns("Article_Id").Hidden = True
        Band.Columns("Prix_Montant").Hidden = True
        Band.Columns("Article_Prix_Revient").Hidden = True
        Band.Columns("Char").Hidden = True
        Band.Columns("Reprise").Hidden = True
        Band.Columns("Remise").Hidden = True
        Band.Columns("Article_Detache").Hidden = True
            Band.Columns("Article_Plateau").Hidden = True
            Band.Columns("Article_Nb_Points").Hidden = True
        Band.Columns("Id").Hidden = True
        Band.Columns("Article_Lib").CellActivation = Activation.NoEdit
        Band.Columns("Point_Montant").CellActivation = Activation.NoEdit
        Band.Columns("Article_Prix_Revient").CellActivation = Activation.NoEdit
        Band.Columns("Article_Id").CellActivation = Activation.NoEdit
        Band.Columns("Article_Nb_Points").CellActivation = Activation.NoEdit
        Band.Columns("Article_Detache").CellActivation = Activation.NoEdit
        Band.Columns("Article_Plateau").CellActivation = Activation.NoEdit
        Band.Columns("Id").CellActivation = Activation.NoEdit
        Band.Columns("Famille_Lib").CellActivation = Activation.NoEdit
        Band.Columns("SousFamille_Lib").CellActivation = Activation.NoEdit

        ' Nb_Article is the only column given edit access here; mask nnn and MaxValue 999 keep
        ' entries to three digits, 0 to 999.
        Band.Columns("Nb_Article").Style = ColumnStyle.Numeric
        Band.Columns("Nb_Article").CellActivation = Activation.AllowEdit
        Band.Columns("Nb_Article").CellAppearance.BackColor = Color.LightGreen
        Band.Columns("Nb_Article").MaskInput = "nnn"
        Band.Columns("Nb_Article").MaxValue = 999
        Band.Columns("Nb_Article").PromptChar = " "c

        Dim Row As UltraGridRow
        For Each Row In grdArticle.Rows
            'Affiche le montant de l'article sans les 00 en trop à la fin
            If Row.Cells("Point_Montant").Value.ToString.EndsWith("00") Then
                ' Drops the last three characters, the decimal separator and its two zeros, so
                ' 2.00 becomes 2 while 2.50 is kept.
                Row.Cells("Point_Montant").Value = Row.Cells("Point_Montant").Value.ToString.Substring(0, Row.Cells("Point_Montant").Value.ToString.Length - 3)
            End If
        Next

        grdArticle.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized
        grdArticle.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

        'Repositionnement de la table en première position
        grdArticle.UpdateData()
        ' Clearing the active row leaves no row selected when the form opens.
        grdArticle.ActiveRow = Nothing

    End Sub

    ''' <summary>
    ''' Sums quantity times Article_Nb_Points over rows with a positive quantity and Debiter
    ''' checked, and skips null quantities. For example, 3 of a 150-point article plus 2 of a
    ''' 200-point article gives 850. Articles with negative points lower the total.
    ''' </summary>
    Private Sub CalculTotal()

        'Calcul et affiche le montant total
        Dim MontantTotal As Integer = 0
        Dim Row As UltraGridRow

        For Each Row In grdArticle.Rows
            If Not IsDBNull(Row.Cells("Nb_Article").Value) Then
                Dim Var As Integer
                If Row.Cells("Nb_Article").Value > 0 Then Var = 1 Else Var = 0
                If CBool(Var) AndAlso CBool(Row.Cells("Debiter").Value) = True Then
                    MontantTotal += Row.Cells("Nb_Article").Value * Row.Cells("Article_Nb_Points").Value
                End If
            End If
        Next
        ' The point total is formatted by AmountToDecimal, then a trailing zero decimal part is
        ' trimmed as in ModifGridArticle.
        txtTotal.Text = Conversion.Convert.AmountToDecimal(MontantTotal)
        If txtTotal.Text.EndsWith("00") Then
            txtTotal.Text = txtTotal.Text.Substring(0, txtTotal.Text.Length - 3)
        End If

    End Sub

    Private Sub MajQuantiteInitiale()
        If _ListeArticles IsNot Nothing Then
            Dim DT As DataTable = CType(grdArticle.DataSource, DataTable)
            ' Rows.Find needs a primary key, so Article_Id becomes the key of the caller's table
            ' when none is set; this requires its Article_Id values to be unique.
            If _ListeArticles.PrimaryKey.Length = 0 Then _ListeArticles.PrimaryKey = New DataColumn() {_ListeArticles.Columns("Article_Id")}
            Dim Row As DataRow, RowGrille As UltraGridRow
            For Each RowGrille In grdArticle.Rows
                ' Articles in the previous list that are no longer in the grid are ignored, and
                ' grid articles not found keep quantity 0 and Debiter true.
                Row = _ListeArticles.Rows.Find(RowGrille.Cells("Article_Id").Value)
                If Row IsNot Nothing Then
                    RowGrille.Cells("Nb_Article").Value = Row("Nb_Article")
                    RowGrille.Cells("Debiter").Value = Row("Debiter")
                End If
            Next
            ' Commits the restored values before the initial total is computed.
            grdArticle.UpdateData()
            CalculTotal()
        End If
    End Sub
#End Region

End Class
