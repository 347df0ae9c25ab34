' Handles the invoice-article and host-assignment tabs of frmBail. Article rows in grdArticle are
' written to BAI_ArticleFacture by insert, update and delete methods that each reload the article
' list afterwards, with TVA rates loaded first into ListTva to feed the grid's dropdown. For
' assignments, SelectListeAffectation queries hosts, their caution and its debit journal line for
' the bail chosen in cboBailAffecte, and ModifGridAffectation lays out the grid and turns the
' encashed and returned flags into icons. InsertAffectation creates a caution and a host-bail link
' for each new host inside one transaction, then refreshes the grid. Multi-statement writes open
' the connection, begin a transaction, commit and close through BDD, and any BDD failure is shown
' in a message box.
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Validation
Imports VELRELIA.DateTime
Imports VELRELIA.Affichage
Imports VELRELIA.Graphisme
Imports System.Resources
Imports VELRELIA.Config

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.Misc
Imports VELRELIA.ControlsLook
Imports VELRELIA.Database
Imports VELRELIA.Edition

Partial Public Class frmBail
    Inherits VELRELIA.Forms.FormTS

#Region "Déclaration des variables"

#Region "Declaration des variables : Gestion du formulaire"

#End Region

#Region "Declaration des variables : Gestion des controles"

#Region "Declaration des variables : Gestion de l'onglet 'Article'"

#End Region

#Region "Declaration des variables : Gestion de l'onglet 'Affectation'"

#End Region

#End Region

#End Region

#Region "Méthodes liés à l'article"

#Region "Méthodes : SELECT sur l'article"

    ''' <summary>
    ''' Loads every TVA rate as a ValueList keyed by Tva_Id, with Tva_Taux as display text and
    ''' sorted by ascending rate, and stores it in ListTva. ModifGridArticle attaches ListTva to the
    ''' Tva_Id column, so this must run first for the dropdown to show rates.
    ''' </summary>
    Private Sub SelectListeTva()

        Dim lstrSql As String
        Dim lListTva As ValueList

        ' Affichage du sablier
        Cursor.Current = Curseur(Curseurs.Sablier)

        ' Chaine Sql
        lstrSql = "SELECT Tva_Id, Tva_Taux "
        lstrSql = lstrSql & "FROM TSC_Tva "
        lstrSql = lstrSql & "ORDER BY Tva_Taux "

        ' Execution de la requete
        lListTva = [Global].Controls.RempliValueList(lstrSql, "Tva_Id", "Tva_Taux", True)

        ListTva = lListTva

        ' Affichage de la fleche
        Cursor.Current = Curseur(Curseurs.Fleche)

    End Sub

#End Region

#Region "Méthodes : INSERT sur l'article"

    ''' <summary>
    ''' Inserts the article held in the grid's last row, so the row being added must be the last
    ''' one. On success the article list is reloaded from the database.
    ''' </summary>
    Private Sub InsertArticle()

        Dim lrowArticle As UltraGridRow
        Dim lstrSql As String

        ' Affichage du sablier
        Cursor.Current = Curseur(Curseurs.Sablier)

        lrowArticle = grdArticle.Rows(grdArticle.Rows.Count - 1)

        ' Chaine Sql
        lstrSql = "INSERT INTO BAI_ArticleFacture "
        lstrSql = lstrSql & "	(ArticleFacture_Id, Tva_Id, ArticleFacture_Designation, ArticleFacture_Reference, ArticleFacture_Mnt) "
        lstrSql = lstrSql & "VALUES ("
        ' The key is generated by the database's NextId function inside the statement itself, so
        ' no separate query for the id is needed.
        lstrSql = lstrSql & "	NextId('BAI_ArticleFacture'), "
        lstrSql = lstrSql & lrowArticle.Cells("Tva_Id").Value & ", "
        lstrSql = lstrSql & Convert.ToTxtBDD(lrowArticle.Cells("ArticleFacture_Designation").Value) & ", "
        lstrSql = lstrSql & Convert.ToTxtBDD(lrowArticle.Cells("ArticleFacture_Reference").Value) & ", "
        ' The amount goes through Convert.AmountToInteger before being written, the same
        ' conversion UpdateArticle applies to ArticleFacture_Mnt.
        lstrSql = lstrSql & Convert.AmountToInteger(lrowArticle.Cells("ArticleFacture_Mnt").Value) & " "
        lstrSql = lstrSql & ")"


        ' Execution de la requete
        If (Not BDD.ExecuteInsert(lstrSql)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Selection des articles
            SelectListeArticle()
        End If

        ' Affichage de la fleche
        Cursor.Current = Curseur(Curseurs.Fleche)

    End Sub

#End Region

#Region "Méthodes : UPDATE sur l'article"

    ''' <summary>
    ''' Saves every edited article row in one transaction. Rows whose DataChanged flag is set each
    ''' get an UPDATE keyed by ArticleFacture_Id, unchanged rows are skipped, and the list is
    ''' reloaded only after both commit and close succeed.
    ''' </summary>
    Private Sub UpdateArticle()

        Dim lrowArticle As UltraGridRow
        Dim lstrSql As String

        ' Affichage du sablier
        Cursor.Current = Curseur(Curseurs.Sablier)

        ' The connection is opened explicitly because several statements must share one
        ' transaction.
        If (Not BDD.Open()) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If (Not BDD.BeginTransaction()) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        For Each lrowArticle In grdArticle.Rows
            If (lrowArticle.DataChanged) Then
                ' Chaine Sql
                lstrSql = "UPDATE BAI_ArticleFacture "
                lstrSql = lstrSql & "SET "
                lstrSql = lstrSql & "	Tva_Id = " & lrowArticle.Cells("Tva_Id").Value & ", "
                lstrSql = lstrSql & "	ArticleFacture_Designation = " & Convert.ToTxtBDD(lrowArticle.Cells("ArticleFacture_Designation").Value) & ", "
                lstrSql = lstrSql & "	ArticleFacture_Reference = " & Convert.ToTxtBDD(lrowArticle.Cells("ArticleFacture_Reference").Value) & ", "
                lstrSql = lstrSql & "	ArticleFacture_Mnt = " & Convert.AmountToInteger(lrowArticle.Cells("ArticleFacture_Mnt").Value) & " "
                ' The key is taken from the cell's Text rather than its Value and is placed
                ' directly into the WHERE clause.
                lstrSql = lstrSql & "WHERE ArticleFacture_Id = " & lrowArticle.Cells("ArticleFacture_Id").Text & " "

                ' Mise à jour de l'article
                If (Not BDD.ExecuteUpdate(lstrSql, False)) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                    ' Affichage de la fleche
                    Cursor.Current = Curseur(Curseurs.Fleche)
                    Exit Sub
                End If
            End If
        Next

        ' Commit comes after the loop so all changed rows are written together; execution gets
        ' here only when every changed row updated without error.
        If (Not BDD.CommitTransaction()) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If (Not BDD.Close()) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Selection des articles
        SelectListeArticle()

        ' Affichage de la fleche
        Cursor.Current = Curseur(Curseurs.Fleche)

    End Sub

#End Region

#Region "Méthodes : DELETE sur l'article"

    ''' <summary>
    ''' Deletes the article in the first selected grid row, so at least one row must be selected
    ''' when this is called.
    ''' </summary>
    Private Sub DeleteArticle()

        Dim lstrSql As String

        ' Affichage du sablier
        Cursor.Current = Curseur(Curseurs.Sablier)

        lstrSql = "DELETE "
        lstrSql = lstrSql & "FROM BAI_ArticleFacture "
        lstrSql = lstrSql & "WHERE ArticleFacture_Id = " & grdArticle.Selected.Rows(0).Cells("ArticleFacture_Id").Text & " "

        If (Not BDD.ExecuteDelete(lstrSql)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The active row is saved before SelectListeArticle refills the grid and restored
            ' afterwards, bracketing the reload.
            grdArticle.ActiveRowSave()

            ' Selection des articles
            SelectListeArticle()

            grdArticle.ActiveRowRestaure()
        End If

        ' Affichage de la fleche
        Cursor.Current = Curseur(Curseurs.Fleche)

    End Sub

#End Region

#Region "Méthodes : Gestion des controles liés à l'article"

    ''' <summary>
    ''' Sets up the article grid after its data is bound. Captions come from rmLibelle, keyed as
    ''' form name, dot, column key (for example frmBail.ArticleFacture_Designation); identifier
    ''' columns are hidden, Tva_Id becomes a dropdown over ListTva, and text lengths and the amount
    ''' mask are fixed.
    ''' </summary>
    Private Sub ModifGridArticle()

        Dim lBand As UltraGridBand
        Dim lColumn As UltraGridColumn

        lBand = grdArticle.Bands(0)

        ' Libelle des colonnes
        For Each lColumn In lBand.Columns
            lColumn.Header.Caption = rmLibelle.GetString(Me.Name & "." & lColumn.Key)
        Next

        ' Masque les colonnes
        lBand.Columns("ArticleFacture_Id").Hidden = True
        lBand.Columns("TVA_Id").Hidden = True

        ' Colonne TVA
        lBand.Columns("Tva_Id").ValueList = ListTva
        lBand.Columns("Tva_Id").Style = ColumnStyle.DropDownList
        lBand.Columns("Tva_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        ' Colonne Montant
        lBand.Columns("ArticleFacture_Mnt").CellAppearance.TextHAlign = HAlign.Right
        ' The mask nnn.nn allows at most three digits before the decimal point and two after, so
        ' 999.99 is the largest amount the cell accepts.
        lBand.Columns("ArticleFacture_Mnt").MaskInput = "nnn.nn"

        ' Colonne Designation
        lBand.Columns("ArticleFacture_Designation").MaxLength = 30

        ' Colonne Reference
        lBand.Columns("ArticleFacture_Reference").MaxLength = 15

        ' Columns are stretched to fill the grid width, unlike the assignment grid, which turns
        ' auto-fit off.
        grdArticle.AutoFitStyle = AutoFitStyle.ResizeAllColumns

        ' Clearing the active row leaves no article activated once the grid is set up.
        grdArticle.ActiveRow = Nothing

    End Sub

    ''' <summary>
    ''' Validation hook for article entry. It returns True without checking any cell, so every entry
    ''' is accepted.
    ''' </summary>
    Private Function IsSaisieValideArticle() As Boolean

        Return True

    End Function

#End Region

#End Region

#Region "Méthodes liés à l'affectation"

#Region "Méthodes : Gestion des controles"

    ''' <summary>
    ''' Puts the bail buttons and the bail grid into read mode, then loads the bail value list used
    ''' by the Bail_Id column of the assignment grid.
    ''' </summary>
    Private Sub ChargeTabPageAffectation()

        BoutonsBail.ModeEdit = ModeEdit.Reading
        grdBail.ModeEdit = ModeEdit.Reading

        SelectValueListBail()

    End Sub

#End Region

#Region "Méthodes : SELECT sur les affectations"

    ''' <summary>
    ''' Fills grdAffectation with the hosts linked to the bail chosen in cboBailAffecte, together
    ''' with their caution flags and, where one exists, the caution's debit journal line with its
    ''' account and payment details.
    ''' </summary>
    Private Sub SelectListeAffectation()

        Dim lstrSql As String

        ' Affichage du sablier
        Cursor.Current = Curseur(Curseurs.Sablier)

        lstrSql = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, TSF_Hote.Hote_Carte, TSF_Hote.Etab_Id,"
        ' Bail_Id is read twice, the second copy under the alias Bail_Id_Old; ModifGridAffectation
        ' hides both.
        lstrSql = lstrSql + "	BAI_HoteBail.Bail_Id, BAI_HoteBail.Bail_Id AS Bail_Id_Old, "
        lstrSql = lstrSql + "	TSC_Caution.Caution_Id, TSC_Caution.Caution_Encaisse, TSC_Caution.Caution_Rendue, "
        ' The stored debit is divided by 100 and formatted with two decimals, so a stored 12345
        ' shows as 123.45. The D pattern uses the session's decimal separator.
        lstrSql = lstrSql + "   To_Char(Float4(Journal_Mnt_Debit) / 100, '9990D99') As Journal_Mnt_Debit, "
        lstrSql = lstrSql + "   Compte_Lib, JournalEncaiss_Etab_Payeur, JournalEncaiss_Lieu_Compens, JournalEncaiss_Tireur, Be_Id, Fqe_Id, Bfm_Id, Journal_Piece"
        lstrSql = lstrSql + " FROM TSF_Hote "
        lstrSql = lstrSql + "	INNER JOIN BAI_HoteBail ON TSF_Hote.Hote_Id = BAI_HoteBail.Hote_Id "
        lstrSql = lstrSql + "	INNER JOIN TSC_Caution ON BAI_HoteBail.Caution_Id = TSC_Caution.Caution_Id "
        ' Left joins keep cautions that have no journal line. The debit condition sits in the ON
        ' clause, so only journal lines with a debit amount are joined.
        lstrSql = lstrSql + "   LEFT JOIN TSC_Journal ON TSC_Caution.Caution_Id = TSC_Journal.Caution_Id"
        lstrSql = lstrSql + "       AND Not Journal_Mnt_Debit Is Null"
        lstrSql = lstrSql + "   LEFT JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        lstrSql = lstrSql + "   LEFT JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id"
        ' Hosts are limited to the establishments returned by Autorisation.GetListEtab, inserted
        ' as an IN list.
        lstrSql = lstrSql + " WHERE TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ")"
        ' A row passes if its caution has no joined journal line, or if the joined line's
        ' Compte_Cpt_Affect begins with 5.
        lstrSql = lstrSql + " AND (TSC_Journal.Caution_Id Is null OR (TSC_Journal.Caution_Id Is Not Null AND Compte_Cpt_Affect Like '5%'))"

        ' Test si un bail est sélectionné
        If (Not cboBailAffecte.Value Is Nothing) Then
            lstrSql = lstrSql + " AND BAI_HoteBail.Bail_Id = " & cboBailAffecte.Value
        Else
            ' With no bail selected, the filter uses -1 so the statement stays well formed.
            lstrSql = lstrSql + " AND BAI_HoteBail.Bail_Id = -1"
        End If

        ' Filling and layout run between BeginUpdate and EndUpdate, so the grid is redrawn once
        ' after being refilled and restyled.
        grdAffectation.BeginUpdate()
        grdAffectation.RempliGrid(lstrSql, True, False, False, False)
        ModifGridAffectation()
        grdAffectation.EndUpdate()

        grdAffectation.UpdateData()

        ' Active/Désactive le bouton Supprimer
        BoutonsAffectation.Suppression = grdAffectation.Rows.Count > 0
        ' Like Suppression, the caution buttons are enabled only when the grid has at least one
        ' row; ActualiserAffectationChoisie can only enable them further.
        cmdCaution.Enabled = grdAffectation.Rows.Count > 0
        cmdAnnulerCaution.Enabled = grdAffectation.Rows.Count > 0

        ' The selection is cleared after the reload, so no row is selected until the user picks
        ' one.
        grdAffectation.Selected.Rows.Clear()

        ' Affichage de la fleche
        Cursor.Current = Curseur(Curseurs.Fleche)

    End Sub

#End Region

#Region "Méthodes : Gestion des controles liés aux affectations"

    ''' <summary>
    ''' Lays out the assignment grid after each refill. ClearUnbound first removes the two image
    ''' columns added by the previous call; otherwise adding them again under the same keys would
    ''' clash.
    ''' </summary>
    Private Sub ModifGridAffectation()

        Dim lBand As UltraGridBand
        Dim lColumn As UltraGridColumn
        Dim lRow As UltraGridRow
        Dim lstrChamp As String
        Dim lstrLibelle As String

        lBand = grdAffectation.Bands(0)

        lBand.Columns.ClearUnbound()

        ' Libelle des colonnes
        For Each lColumn In lBand.Columns
            lColumn.Header.Caption = rmLibelle.GetString(Me.Name & "." & lColumn.Key)
        Next

        ' Masque les colonnes
        lBand.Columns("Hote_Id").Hidden = True
        lBand.Columns("Etab_Id").Hidden = True
        lBand.Columns("Bail_Id_Old").Hidden = True
        lBand.Columns("Bail_Id").Hidden = True
        lBand.Columns("Caution_Id").Hidden = True
        lBand.Columns("Be_Id").Hidden = True
        lBand.Columns("Fqe_Id").Hidden = True
        lBand.Columns("Bfm_Id").Hidden = True
        lBand.Columns("Journal_Piece").Hidden = True

        ' Bail
        lBand.Columns("Bail_Id").ValueList = ListBail
        lBand.Columns("Bail_Id").Style = ColumnStyle.DropDownList
        lBand.Columns("Bail_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        ' Carte
        lBand.Columns("Hote_Carte").CellAppearance.TextHAlign = HAlign.Right

        ' Montant de la caution
        lBand.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = HAlign.Right

        ' Colonne caution_encaisse
        lstrChamp = "caution_encaisse_img"
        lstrLibelle = rmLibelle.GetString(Me.Name & "." & lstrChamp)
        lBand.Columns.Add(lstrChamp, lstrLibelle)
        ' The unbound column is typed as a byte array and drawn by an EmbeddableImageRenderer, and
        ' the boolean column it replaces on screen is hidden.
        lBand.Columns(lstrChamp).DataType = GetType(Byte())
        lBand.Columns(lstrChamp).Width = 30
        lBand.Columns(lstrChamp).Editor = New EmbeddableImageRenderer
        lBand.Columns("caution_encaisse").Hidden = True

        ' Colonne caution_rendue
        lstrChamp = "caution_rendue_img"
        lstrLibelle = rmLibelle.GetString(Me.Name & "." & lstrChamp)
        lBand.Columns.Add(lstrChamp, lstrLibelle)
        lBand.Columns(lstrChamp).DataType = GetType(Byte())
        lBand.Columns(lstrChamp).Width = 30
        lBand.Columns(lstrChamp).Editor = New EmbeddableImageRenderer
        lBand.Columns("caution_rendue").Hidden = True

        ' For each row, a true flag puts the centred ok2 image from resources into the matching
        ' image column. A false flag sets that cell to DBNull, so it stays blank.
        For Each lRow In grdAffectation.Rows
            ' Affichage des images de la colonne caution_encaisse
            lstrChamp = "caution_encaisse_img"
            ' CBool converts the row's flag; a row that is encashed but not returned shows the
            ' icon only in caution_encaisse_img.
            If (CBool(lRow.Cells("caution_encaisse").Value)) Then
                lRow.Cells(lstrChamp).Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                lRow.Cells(lstrChamp).Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle
                grdAffectation.InsertCellImage(lRow.Cells(lstrChamp), Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                lRow.Cells(lstrChamp).Value = DBNull.Value
            End If

            ' Affichage des images de la colonne caution_rendue
            lstrChamp = "caution_rendue_img"
            If (CBool(lRow.Cells("caution_rendue").Value)) Then
                lRow.Cells(lstrChamp).Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                lRow.Cells(lstrChamp).Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle
                grdAffectation.InsertCellImage(lRow.Cells(lstrChamp), Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                lRow.Cells(lstrChamp).Value = DBNull.Value
            End If
        Next lRow

        lBand.Columns("Hote_Elenom").Width = 100
        lBand.Columns("Hote_Elepre").Width = 100
        lBand.Columns("Hote_Carte").Width = 60
        lBand.Columns("Journal_Mnt_Debit").Width = 60
        lBand.Columns("caution_encaisse_img").Width = 60
        lBand.Columns("caution_rendue_img").Width = 60

        ' Pas de taille automatique des colonnes
        grdAffectation.AutoFitStyle = AutoFitStyle.None

        ' Mode de selection des lignes
        grdAffectation.SelectTypeRow = SelectType.Extended

        ' Gestion des entêtes
        lBand.ColHeaderLines = 2

        ' Pushes the image cell values set above to the grid's data.
        grdAffectation.UpdateData()

    End Sub

    ''' <summary>
    ''' Reacts to the first selected row. A caution not yet encashed enables cmdCaution; one
    ''' encashed but not returned enables cmdAnnulerCaution and shows its last encashment through
    ''' SelectEncaiss; one both encashed and returned only shows the encashment. With no selected
    ''' row, nothing changes.
    ''' </summary>
    Private Sub ActualiserAffectationChoisie()

        If (grdAffectation.Selected.Rows.Count > 0) Then
            If (Not grdAffectation.Selected.Rows(0).Cells("Caution_Encaisse").Value) Then
                cmdCaution.Enabled = True
            ElseIf (Not grdAffectation.Selected.Rows(0).Cells("Caution_Rendue").Value) Then
                cmdAnnulerCaution.Enabled = True

                ' Affichage de la derniere encaissement de la caution
                SelectEncaiss()
            Else
                ' Affichage de la derniere encaissement de la caution
                SelectEncaiss()
            End If
        End If

    End Sub

#End Region

#Region "Méthodes : INSERT sur les affectations"

    ''' <summary>
    ''' Assigns hosts, whose ids arrive as a comma-separated string, to the bail in cboBailAffecte.
    ''' Each host not already in the grid gets a new TSC_Caution row and a BAI_HoteBail row linking
    ''' host, bail and caution, all in one transaction committed after the loop, after which the
    ''' grid is reloaded.
    ''' </summary>
    Private Sub InsertAffectation(ByVal lstHotes As String)

        Dim lintIndex As Integer
        Dim ldecStep As Decimal
        Dim ldsTemp As New DataSet
        Dim ltblHote As DataTable
        Dim larHotes As String()
        Dim lstrSql As String
        Dim lHote As String

        ' Affichage du sablier
        Cursor.Current = Curseur(Curseurs.Sablier)

        ' Ouverture de la connexion
        If (Not BDD.Open()) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Fleche)
            Exit Sub
        End If

        If (Not BDD.BeginTransaction(False)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Fleche)
            Exit Sub
        End If

        ' Séparation de la chaine des hotes
        larHotes = lstHotes.Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries)

        ' Table des hotes de la grille
        ltblHote = grdAffectation.DataSource

        grdAffectation.ProgressBar.Position = 0
        grdAffectation.ProgressBar.Visible = True
        For Each lHote In larHotes
            ' On regarde si l'hote existe déjà dans la grille (lié à un bail ou non)
            If (ltblHote.Select("Hote_Id=" & lHote).Length = 0) Then
                ' Recupere l'identifiant de caution suivant
                If (Not BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Caution')", ldsTemp, False)) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Fleche)
                    Exit Sub
                Else
                    lintIndex = ldsTemp.Tables(0).Rows(0)(0)
                End If

                ' Requete Sql
                lstrSql = "INSERT INTO TSC_Caution "
                ' A new caution is dated now and starts neither encashed nor returned; Appli_Id
                ' and Caution_Usage are written as fixed values.
                lstrSql += "	(Caution_Id, Appli_Id, Hote_Id, Caution_Date_Enreg, Caution_Usage, Caution_Encaisse, Caution_Rendue) "
                lstrSql += "VALUES ("
                lstrSql += lintIndex & ", "
                lstrSql += 14 & ", "
                lstrSql += lHote & ", "
                lstrSql += Convert.ToDateBDD(Now) & ", "
                lstrSql += "-1, "
                lstrSql += "False, "
                lstrSql += "False "
                lstrSql += ")"

                ' Execution de la requete
                If (Not BDD.ExecuteInsert(lstrSql)) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Fleche)
                    Exit Sub
                End If

                ' Chaine sql
                lstrSql = "INSERT INTO BAI_HoteBail "
                lstrSql += "	(Hote_Id, Bail_Id, Caution_Id) "
                lstrSql += "VALUES ("
                lstrSql += lHote & ", "
                lstrSql &= cboBailAffecte.Value & ", "
                lstrSql += lintIndex & " "
                lstrSql += ")"

                ' Execution de la requete
                If (Not BDD.ExecuteInsert(lstrSql)) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Fleche)
                    Exit Sub
                End If
            End If

            ' Avancement de la barre de progression
            ldecStep += 100 / larHotes.Length
            grdAffectation.ProgressBar.Position = CType(ldecStep, Integer)
            grdAffectation.ProgressBar.LabelMessage = ldecStep.ToString("0.0") & "%"
        Next

        grdAffectation.ProgressBar.Visible = False

        ' Commit happens only after every host has been handled, so the inserts for all hosts are
        ' written together.
        If (Not BDD.CommitTransaction(False)) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Fleche)
            Exit Sub
        End If

        If (Not BDD.Close()) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Fleche)
            Exit Sub
        End If

        ' Affichage des affectations
        SelectListeAffectation()

        ' Affichage de la fleche
        Cursor.Current = Curseur(Curseurs.Fleche)

    End Sub

#End Region

#End Region

End Class
