Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

Partial Public Class frmCafet
    Inherits VELRELIA.Forms.FormTS

#Region "Declaration"
    ' Heure (en millisecondes) du dernier changement d'onglet pendant un glisser de bouton
    Private dtTime As Double
    ' Vrai tant que le premier onglet d'écran (celui de GroupeBoutons) n'a pas reçu d'écran de la caisse
    Private bPremierEcranLibre As Boolean
#End Region

#Region "Changement de mode de saisie"
    ''' <summary>
    ''' En saisie, seul l'onglet sélectionné reste accessible (et, sur la configuration, seul le
    ''' sous-onglet sélectionné).
    ''' </summary>
    Private Sub ModeControlCafeteria(ByVal Saisie As Boolean)
        For Each _Tab As UltraTab In tabCafeteria.Tabs
            _Tab.Enabled = _Tab.Selected OrElse Not Saisie
        Next
        If tabCafeteria.SelectedTab.Key = "Configuration" Then ModeControlConfiguration(Saisie)
        ModeSaisie = Saisie
    End Sub

    Private Sub ModeControlConfiguration(ByVal Saisie As Boolean)
        For Each _Tab As UltraTab In tabConfiguration.Tabs
            _Tab.Enabled = _Tab.Selected OrElse Not Saisie
        Next
    End Sub
#End Region

#Region "Article"
    Private Sub ModifGridArticle()
        Dim col As UltraGridColumn
        Dim cboSousFamille As New UltraCombo
        Dim txtIcon As New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Dim editor As New Infragistics.Win.ColorPickerEditor(New Infragistics.Win.UltraWinEditors.DefaultEditorOwner(New Infragistics.Win.UltraWinEditors.DefaultEditorOwnerSettings With {.DataType = GetType(Color)}))

        For Each col In grdArticle.Bands(0).Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next
        For Each col In grdArticle.Bands(1).Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next

        With grdArticle.Bands(0)
            .Columns("Article_Id").Hidden = True
            .Columns("Famille").ValueList = ListFamille
            .Columns("Tva_Id").ValueList = ListTva
            ' Les sous-familles se choisissent dans un combo que FiltreSousFamille filtre sur la famille de la ligne
            cboSousFamille.DataSource = SelectListeArticleSousFamille()
            cboSousFamille.ValueMember = "Famille_Id"
            cboSousFamille.DisplayMember = "Famille_Lib"
            cboSousFamille.Visible = False
            Me.Controls.Add(cboSousFamille)
            cboSousFamille.DisplayLayout.Bands(0).Columns("Famille_Id").Hidden = True
            cboSousFamille.DisplayLayout.Bands(0).Columns("Famille_Famille_Id").Hidden = True
            .Columns("SousFamille").EditorControl = cboSousFamille
            .Columns("Article_Lib").MaxLength = 50
            .Columns("Article_Nb_Points").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
            .Columns("Article_Prix_Revient").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        End With

        With grdArticle.Bands(1)
            .Columns("Article_Id").Hidden = True
            ' Les couleurs, entiers ARGB en base, se choisissent dans deux colonnes de couleur
            .Columns("Article_Back_Color").Hidden = True
            .Columns("Article_Fore_Color").Hidden = True
            If Not .Columns.Exists("Article_Back_Color_Edit") Then .Columns.Add("Article_Back_Color_Edit", rmLibelle.GetString(Me.Name & ".Article_Back_Color"))
            If Not .Columns.Exists("Article_Fore_Color_Edit") Then .Columns.Add("Article_Fore_Color_Edit", rmLibelle.GetString(Me.Name & ".Article_Fore_Color"))
            .Columns("Article_Back_Color_Edit").DataType = GetType(Color)
            .Columns("Article_Fore_Color_Edit").DataType = GetType(Color)
            .Columns("Article_Back_Color_Edit").Editor = editor
            .Columns("Article_Fore_Color_Edit").Editor = editor
            ' Même minimum que la taille de police des boutons de la caisse
            .Columns("Article_Font_Size").MinValue = 7
            .Columns("Article_Clavier").MaxLength = 1
            ' L'icône se choisit par le bouton de la cellule (EditorClick)
            txtIcon.ButtonsRight.Add(New Infragistics.Win.UltraWinEditors.EditorButton)
            AddHandler txtIcon.EditorButtonClick, AddressOf EditorClick
            .Columns("Article_Icon").EditorControl = txtIcon
        End With

        For Each rowArticle As UltraGridRow In grdArticle.Rows
            For Each rowDetail As UltraGridRow In rowArticle.ChildBands(0).Rows
                rowDetail.Cells("Article_Back_Color_Edit").Value = Color.FromArgb(CInt(Conversion.Convert.SiDbNull(rowDetail.Cells("Article_Back_Color").Value, Conversion.Convert.RetourDbNull.Zero)))
                rowDetail.Cells("Article_Fore_Color_Edit").Value = Color.FromArgb(CInt(Conversion.Convert.SiDbNull(rowDetail.Cells("Article_Fore_Color").Value, Conversion.Convert.RetourDbNull.Zero)))
                ' Le raccourci est gardé en base sous son code de caractère ; la cellule montre le caractère
                If IsNumeric(rowDetail.Cells("Article_Clavier").Text) Then rowDetail.Cells("Article_Clavier").Value = Chr(CInt(rowDetail.Cells("Article_Clavier").Text)).ToString
            Next
        Next
        grdArticle.UpdateData()
        If TypeOf grdArticle.DataSource Is DataSet Then CType(grdArticle.DataSource, DataSet).AcceptChanges()

        grdArticle.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
    End Sub

    Private Function IsSaisieValideArticle() As Boolean
        Dim idx As Integer
        For idx = 0 To grdArticle.Rows.Count - 1
            If grdArticle.Rows(idx).Cells("Article_Lib").Text.Trim = String.Empty Then
                grdArticle.CellFocus(idx, "Article_Lib")
                Return False
            End If
            If grdArticle.Rows(idx).Cells("Article_Nb_Points").Text.Trim <> String.Empty AndAlso Not IsNumeric(grdArticle.Rows(idx).Cells("Article_Nb_Points").Text) Then
                grdArticle.CellFocus(idx, "Article_Nb_Points")
                Return False
            End If
            If grdArticle.Rows(idx).Cells("Article_Prix_Revient").Text.Trim <> String.Empty AndAlso Not IsNumeric(grdArticle.Rows(idx).Cells("Article_Prix_Revient").Text) Then
                grdArticle.CellFocus(idx, "Article_Prix_Revient")
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Supprime les articles sélectionnés et leurs places sur les écrans des caisses.
    ''' </summary>
    Private Sub DeleteArticle()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        For Each rowArticle As UltraGridRow In grdArticle.Selected.Rows
            If rowArticle.Band.Index = 0 Then
                Dim Article_Id As Integer = CInt(rowArticle.Cells("Article_Id").Value)
                If Not BDD.ExecuteCommandParam("DELETE FROM CFT_ArticleEcran WHERE Article_Id = @p0", Article_Id) Then Exit For
                If Not BDD.ExecuteCommandParam("DELETE FROM CFT_Article WHERE Article_Id = @p0", Article_Id) Then Exit For
            End If
        Next
        SelectListeArticle()
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub
#End Region

#Region " Disposition des boutons "
    Private Sub ChargeTabPageBoutons()
        Dim ds As New DataSet
        Dim CaissePrec As Object = cboCaisse.Value
        ' Les écrans ne se composent qu'avec le droit complet sur la configuration de la cafétéria
        Dim bModif As Boolean = Autorisation.TypeAcces(Droit.ConfigCafe, True) = TypeAcces.Complet
        cmdAjouterGroupe.Enabled = bModif
        cmdSupprimerGroupe.Enabled = bModif
        cmdEffacerTout.Enabled = bModif
        cmdLoadBouton.Enabled = bModif
        cmdPlaceBouton.Enabled = bModif
        GroupeBoutons.ModeEdit = IIf(bModif, BoutonCafet.AllowEdit, BoutonCafet.NoEdit)

        If Not BDD.ExecuteSelect("SELECT Caisse_Id, Caisse_Lib, Caisse_Num FROM CFT_Caisse ORDER BY Caisse_Num", "Caisse", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        cboCaisse.DataSource = ds
        cboCaisse.ValueMember = "Caisse_Id"
        cboCaisse.DisplayMember = "Caisse_Lib"
        With cboCaisse.DisplayLayout.Bands(0)
            .Columns("Caisse_Id").Hidden = True
            .Columns("Caisse_Lib").Header.Caption = rmLibelle.GetString("frmCafet.caisse_lib")
            .Columns("Caisse_Num").Header.Caption = "N°"
        End With
        ' La première caisse est choisie ; cboCaisse_ValueChanged construit alors ses écrans
        If cboCaisse.Rows.Count > 0 Then cboCaisse.SelectedRow = cboCaisse.Rows(0)
        If cboCaisse.Value IsNot Nothing AndAlso Object.Equals(CaissePrec, cboCaisse.Value) Then InitGroupeBoutons()
    End Sub

    ''' <summary>
    ''' Construit un onglet par écran (CFT_Ecran) de la caisse choisie, dans l'ordre des numéros
    ''' d'écran. Une caisse sans écran en reçoit un.
    ''' </summary>
    Private Sub InitGroupeBoutons()
        Dim ds As New DataSet
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        txtModifTextOnglet.Visible = False

        ' Le premier onglet garde GroupeBoutons ; les autres sont retirés avec leur groupe
        For i As Integer = tabEcrans.Tabs.Count - 1 To 1 Step -1
            Dim page As UltraTabPageControl = tabEcrans.Tabs(i).TabPage
            tabEcrans.Tabs.RemoveAt(i)
            If page IsNot Nothing Then page.Dispose()
        Next
        bPremierEcranLibre = True

        If BDD.ExecuteSelectParam("SELECT Ecran_Num, Ecran_Lib FROM CFT_Ecran WHERE Caisse_Id = @p0 ORDER BY Ecran_Num", "Ecran", ds, CInt(cboCaisse.Value)) Then
            If ds.Tables("Ecran").Rows.Count = 0 Then
                AddEcran(True)
            Else
                For Each dr As DataRow In ds.Tables("Ecran").Rows
                    AddEcran(False, CInt(dr("Ecran_Num")), CStr(Conversion.Convert.SiDbNull(dr("Ecran_Lib"), Conversion.Convert.RetourDbNull.Empty)))
                Next
            End If
            tabEcrans.SelectedTab = tabEcrans.Tabs(0)
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Ajoute l'onglet d'un écran de la caisse choisie. Nouveau crée l'écran en base, numéroté après
    ''' le dernier écran de la caisse.
    ''' </summary>
    Private Sub AddEcran(ByVal Nouveau As Boolean, Optional ByVal Ecran_Num As Integer = 0, Optional ByVal Ecran_Lib As String = "")
        Dim Caisse_Id As Integer = CInt(cboCaisse.Value)
        Dim grp As TS_BoutonCafetGroupe
        Dim tab As UltraTab

        If Nouveau Then
            Dim ds As New DataSet
            If Not BDD.ExecuteSelectParam("SELECT COALESCE(Max(Ecran_Num) + 1, 0) AS Ecran_Num FROM CFT_Ecran WHERE Caisse_Id = @p0", "Num", ds, Caisse_Id) Then Exit Sub
            Ecran_Num = CInt(ds.Tables("Num").Rows(0)("Ecran_Num"))
            Ecran_Lib = "Ecran" & (Ecran_Num + 1).ToString
            If Not BDD.ExecuteCommandParam("INSERT INTO CFT_Ecran (Ecran_Id, Ecran_Num, Ecran_Lib, Caisse_Id) VALUES (NextId('CFT_Ecran'), @p0, @p1, @p2)", Ecran_Num, Ecran_Lib, Caisse_Id) Then Exit Sub
        End If

        If bPremierEcranLibre Then
            tab = tabEcrans.Tabs(0)
            grp = GroupeBoutons
            bPremierEcranLibre = False
        Else
            tab = tabEcrans.Tabs.Add()
            grp = New TS_BoutonCafetGroupe
            grp.Location = GroupeBoutons.Location
            grp.Size = GroupeBoutons.Size
            grp.ModeEdit = GroupeBoutons.ModeEdit
            tab.TabPage.Controls.Add(grp)
            AddHandler grp.ArticleChanged, AddressOf GroupeBoutons_ArticleChanged
        End If
        tab.Key = Ecran_Num.ToString
        tab.Text = Ecran_Lib
        grp.Init(Caisse_Id, Ecran_Num)
    End Sub

    ''' <summary>
    ''' Supprime l'écran de l'onglet sélectionné, avec ses boutons, puis reconstruit les onglets.
    ''' </summary>
    Private Sub RemoveEcran()
        Dim grp As TS_BoutonCafetGroupe = GetGroupeBoutons(tabEcrans.SelectedTab)
        If grp Is Nothing Then Exit Sub
        If Not BDD.ExecuteCommandParam("DELETE FROM CFT_ArticleEcran WHERE Ecran_Id IN (SELECT Ecran_Id FROM CFT_Ecran WHERE Caisse_Id = @p0 AND Ecran_Num = @p1)", CInt(cboCaisse.Value), grp.Ecran) Then Exit Sub
        If Not BDD.ExecuteCommandParam("DELETE FROM CFT_Ecran WHERE Caisse_Id = @p0 AND Ecran_Num = @p1", CInt(cboCaisse.Value), grp.Ecran) Then Exit Sub
        InitGroupeBoutons()
    End Sub

    Private Function GetGroupeBoutons(ByVal tab As UltraTab) As TS_BoutonCafetGroupe
        If tab Is Nothing OrElse tab.TabPage Is Nothing Then Return Nothing
        For Each ctl As Control In tab.TabPage.Controls
            If TypeOf ctl Is TS_BoutonCafetGroupe Then Return CType(ctl, TS_BoutonCafetGroupe)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Coin haut gauche de l'en-tête de l'onglet sélectionné, dans tabEcrans : les en-têtes ont tous
    ''' la largeur TabSize.Width et partent du premier onglet affiché.
    ''' </summary>
    Private Function GetTabLocation() As Point
        Return New Point((tabEcrans.SelectedTab.Index - tabEcrans.FirstDisplayedTab.Index) * tabEcrans.TabSize.Width, 0)
    End Function

    ''' <summary>
    ''' Ouvre la zone de saisie du nom de l'onglet sélectionné sur son en-tête.
    ''' </summary>
    Private Sub ModifTextOnglet(ByVal _Point As Point)
        txtModifTextOnglet.Location = New Point(tabEcrans.Left + _Point.X, tabEcrans.Top + _Point.Y)
        txtModifTextOnglet.Size = New Size(tabEcrans.TabSize.Width, tabEcrans.TabSize.Height)
        txtModifTextOnglet.Text = tabEcrans.SelectedTab.Text
        txtModifTextOnglet.Visible = True
        txtModifTextOnglet.BringToFront()
        txtModifTextOnglet.Focus()
    End Sub

    ''' <summary>
    ''' Enregistre le nom saisi comme libellé de l'écran de l'onglet sélectionné.
    ''' </summary>
    Private Sub ValideTextOnglet()
        Dim grp As TS_BoutonCafetGroupe = GetGroupeBoutons(tabEcrans.SelectedTab)
        txtModifTextOnglet.Visible = False
        If grp Is Nothing OrElse txtModifTextOnglet.Text.Trim = String.Empty Then Exit Sub
        If BDD.ExecuteCommandParam("UPDATE CFT_Ecran SET Ecran_Lib = @p0 WHERE Caisse_Id = @p1 AND Ecran_Num = @p2", txtModifTextOnglet.Text.Trim, CInt(cboCaisse.Value), grp.Ecran) Then
            tabEcrans.SelectedTab.Text = txtModifTextOnglet.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Ecrit la disposition des boutons de la caisse choisie dans le fichier XML que LoadBouton relit :
    ''' les tables CFT_EcranCaisse (Ecran_Num, Ecran_Lib) et CFT_ArticleEcran (Ecran_Num, Article_Id,
    ''' ArticleEcran_Index_Bouton).
    ''' </summary>
    Private Sub SaveBouton(ByVal FileName As String)
        Dim ds As New DataSet
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        If BDD.ExecuteSelectParam("SELECT Ecran_Num, Ecran_Lib FROM CFT_Ecran WHERE Caisse_Id = @p0 ORDER BY Ecran_Num", "CFT_EcranCaisse", ds, CInt(cboCaisse.Value)) _
           AndAlso BDD.ExecuteSelectParam("SELECT CFT_Ecran.Ecran_Num, CFT_ArticleEcran.Article_Id, CFT_ArticleEcran.ArticleEcran_Index_Bouton FROM CFT_ArticleEcran INNER JOIN CFT_Ecran ON CFT_ArticleEcran.Ecran_Id = CFT_Ecran.Ecran_Id WHERE CFT_Ecran.Caisse_Id = @p0 ORDER BY CFT_Ecran.Ecran_Num, CFT_ArticleEcran.ArticleEcran_Index_Bouton", "CFT_ArticleEcran", ds, CInt(cboCaisse.Value)) Then
            Try
                ds.WriteXml(FileName, XmlWriteMode.WriteSchema)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End Try
        End If
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub
#End Region

End Class
