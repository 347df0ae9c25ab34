' Provides the private helpers of the grid user control: Excel export, copying host e-mail
' addresses to the clipboard, adding hosts to the shared basket, text search with wrap-around, and
' keeping the status bar and overlay labels in step with the grid. The search entry points
' Recherche, RechercheSuivant and RecherchePrecedent choose a column and call Search, which walks
' sibling rows and hands each comparison to MatchText and then Match. The label and status-bar
' setters re-invoke themselves on the UI thread through delegates when called from another thread.
' ActiveRowSave and ActiveRowRestaure share the IndexRowActive list, so a save must come before
' the restore that consumes it.
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Config.UserConfig
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports VELRELIA.Ressources
Imports System.Drawing
Imports System.Drawing.Printing
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinGrid.ExcelExport
Imports Infragistics.Win.Printing
Imports VELRELIA.Data
Imports Infragistics.Shared
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinEditors

Partial Public Class TS_Grid
    Inherits System.Windows.Forms.UserControl

#Region " Private Methods "

    ''' <summary>
    ''' Asks the user for a target .xls path and passes it to the ExportExcel overload that takes a
    ''' file name; any exception from the dialog or the export ends in an error box instead of
    ''' propagating.
    ''' </summary>
    Private Sub ExportExcel()
        Try
            ' Créer le classeur
            Dim dlg As New SaveFileDialog()
            ' Configurer
            dlg.Filter = rmLibelle.GetString("TS_Grid.FichierExcel") & " (.xls)|*.xls"
            dlg.AddExtension = True
            ' The suggested file name is the control name with "grd" removed, so a control named
            ' grdHotes proposes Hotes.xls.
            dlg.FileName = Me.Name.Replace("grd", "") & ".xls"
            ' Selectionner un fichier de carte
            If dlg.ShowDialog() = DialogResult.OK Then
                ExportExcel(dlg.FileName)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Collects the host ids shown in the grid and puts on the clipboard the addresses from both
    ''' e-mail columns of the matching host records, joined by commas. Nothing happens unless band 0
    ''' has a Hote_Id column.
    ''' </summary>
    Private Sub ExportMail()
        'Ajout accès au panier
        If grd.DisplayLayout.Bands.Count > 0 AndAlso grd.DisplayLayout.Bands(0).Columns.Exists("Hote_Id") Then
            Dim ResultMail As DataSet
            Dim requete As String
            Dim filtre As String = ""
            Dim tbRow As UltraGridRow
            Dim idHote As Long
            ' Every row in grd.Rows is scanned, filtered or hidden ones included, and only cells
            ' whose trimmed text parses as Long are kept, so the IN list holds numbers only; cells
            ' "12", "" and "40" give "12, 40".
            For Each tbRow In grd.Rows
                If Long.TryParse(tbRow.Cells("Hote_Id").Text.Trim, idHote) Then
                    If filtre <> "" Then filtre &= ", "
                    filtre &= idHote.ToString
                End If
            Next
            ' With no parsable id the IN list becomes "0" instead of an empty IN (), so the query
            ' remains syntactically valid.
            If filtre.Trim.Length = 0 Then filtre = "0"

            Dim strMail1 As String
            ResultMail = New DataSet
            ' Group_Concat with no GROUP BY returns a single aggregated row, which is why the
            ' result is read from Rows(0) directly.
            requete = "SELECT Group_Concat(TSF_HoteInfos.HoteInfos_Mail2) AS Email "
            requete &= "FROM TSF_HoteInfos "
            requete &= "	INNER JOIN TSF_Hote ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
            requete &= "WHERE TSF_HoteInfos.HoteInfos_Mail2 <> '' "
            requete &= "AND TSF_Hote.Hote_Id IN (" & filtre & ") "
            If Variables.BDD.ExecuteSelect(requete, "Mail", ResultMail) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                ' When no host matches, the aggregate is DBNull and ToString gives an empty
                ' string, which the later checks treat as no address found.
                strMail1 = ResultMail.Tables(0).Rows(0).Item("Email").ToString
            End If

            ' A new DataSet is created so that Tables(0) refers to the second query's result and
            ' not to the first.
            ResultMail = New DataSet
            requete = "SELECT Group_Concat(TSF_HoteInfos.HoteInfos_Mail2_Bis) AS Email "
            requete &= "FROM TSF_HoteInfos "
            requete &= "	INNER JOIN TSF_Hote ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
            requete &= "WHERE TSF_HoteInfos.HoteInfos_Mail2_Bis <> '' "
            requete &= "AND TSF_Hote.Hote_Id IN (" & filtre & ") "
            If Variables.BDD.ExecuteSelect(requete, "Mail", ResultMail) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                ' The separator is added only when the first query returned addresses, so the
                ' combined text never starts with ", ".
                If strMail1 <> "" Then strMail1 = strMail1 & ", "
                strMail1 = strMail1 & ResultMail.Tables(0).Rows(0).Item("Email")
            End If

            ' The clipboard is written only when at least one address was found; otherwise the
            ' user gets a warning and the clipboard is left untouched.
            If strMail1 <> "" Then
                My.Computer.Clipboard.SetText(strMail1)
                MessageBox.Show("Les adresses mail des responsables ont été placés dans le presse-papier.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Aucune adresse mail trouvée !", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the hosts of the grid's visible rows to the shared basket, optionally only the checked
    ''' ones, after offering to empty a basket that already holds hosts. The band is inspected
    ''' through the first row, grd.Rows(0).
    ''' </summary>
    Private Sub AjoutPanier()
        ' Ajout d'hôtes dans le panier
        If grd.Rows(0).Band.Columns.Exists("Hote_Id") = True Then
            Try
                Dim ColonneSelect As String = ""
                ' The checkbox column is chosen by priority: B_SELECT first, then _ColonneSelect,
                ' then SelectColonne, each only if it exists in the band. If none qualifies,
                ' ColonneSelect stays empty, the question is skipped and every visible row is
                ' taken.
                If grd.Rows(0).Band.Columns.Exists("B_SELECT") = True Then
                    ColonneSelect = "B_SELECT"
                Else
                    If Not _ColonneSelect Is Nothing AndAlso _ColonneSelect.Length > 0 AndAlso _
                    grd.Rows(0).Band.Columns.Exists(_ColonneSelect) = True Then
                        ColonneSelect = _ColonneSelect
                    Else
                        If Not SelectColonne Is Nothing AndAlso SelectColonne.Length > 0 AndAlso _
                        grd.Rows(0).Band.Columns.Exists(SelectColonne) = True Then
                            ColonneSelect = SelectColonne
                        End If
                    End If
                End If

                If ColonneSelect.Length > 0 Then
                    ' Yes keeps the checkbox filter, No clears ColonneSelect so every visible row
                    ' is taken, and Cancel leaves before the basket is touched.
                    Select Case MessageBox.Show("Voulez-vous n'ajouter au panier que les personnes cochées ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        Case DialogResult.Yes
                        Case DialogResult.No
                            ColonneSelect = ""
                        Case DialogResult.Cancel
                            Exit Sub
                    End Select
                End If

                ' The previous size is kept so the number actually added can be reported as new
                ' size minus old size; emptying the basket resets it to 0 so that difference stays
                ' right.
                Dim TailleAncien As Integer = Variables.Panier.GetTaillePanier
                If TailleAncien > 0 Then
                    ' The default button is Button2 (No), so pressing Enter keeps the current
                    ' basket content; IIf picks the singular or plural wording for the count.
                    Select Case MessageBox.Show("Le panier n'est pas vide (il contient " & IIf(TailleAncien > 1, TailleAncien & " hôtes", "1 hôte") & ")." & ControlChars.CrLf & _
                                                "Voulez-vous le vider avant de rajouter les nouveaux hôtes ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        Case DialogResult.Yes
                            Variables.Panier.ViderPanier()
                            TailleAncien = 0
                        Case DialogResult.No
                        Case DialogResult.Cancel
                            Exit Sub
                    End Select
                End If

                Dim ListeAjout As String = ""
                Dim ColonneSelectOk As Boolean = True

                Dim tbRow As UltraGridRow
                For Each tbRow In grd.Rows
                    ' Only rows that pass the grid filter, are not hidden and have a non-null
                    ' Hote_Id are candidates.
                    If tbRow.IsFilteredOut = False AndAlso tbRow.Hidden = False AndAlso Not IsDBNull(tbRow.Cells("Hote_Id").Value) Then
                        ColonneSelectOk = True
                        If ColonneSelect.Length > 0 Then
                            ' A DBNull or Nothing check value counts as unchecked; any other value
                            ' goes through Not, so a false value excludes the row.
                            If Not IsDBNull(tbRow.Cells(ColonneSelect).Value) AndAlso Not tbRow.Cells(ColonneSelect).Value Is Nothing Then
                                If Not tbRow.Cells(ColonneSelect).Value Then ColonneSelectOk = False
                            Else
                                ColonneSelectOk = False
                            End If
                        End If
                        If ColonneSelectOk = True Then
                            ' Constitution de la liste d'id à ajouter dans le panier
                            If ListeAjout.Length > 0 Then ListeAjout &= ","
                            ' Ids are joined with commas and no spaces, so rows with ids 5, 8 and
                            ' 13 give "5,8,13".
                            ListeAjout &= tbRow.Cells("Hote_Id").Value
                        End If
                    End If
                Next
                ' Ajout des hôtes
                Variables.Panier.AddToPanier(ListeAjout)
                ' Messages
                Select Case Variables.Panier.GetTaillePanier - TailleAncien
                    Case 0
                        MessageBox.Show("Aucun hôte n'a été ajouté au panier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case 1
                        MessageBox.Show("1 hôte a été ajouté au panier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' The count shown is the growth of the basket, not the length of ListeAjout;
                    ' old size 4 and new size 7 give 3 and the plural message.
                    Case Else
                        MessageBox.Show((Variables.Panier.GetTaillePanier - TailleAncien) & " hôtes ont été ajoutés au panier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            Catch ex As Exception
                ' Ajout échoué
            End Try
        Else
            ' Implémentation non faite ou inutile car la grille n'affiche pas des hôtes
            MessageBox.Show("Ce tableau ne permet pas un ajout d'hôtes dans le panier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' In Ajout mode a header click selects the column instead of sorting; in every other mode it
    ''' sorts on that single column. Any blinking cell error is also stopped, so a mode switch drops
    ''' a pending error highlight.
    ''' </summary>
    Private Sub InitMode()
        If _ModeEdit = ControlsLook.ModeEdit.Ajout Then
            ' Selection de la ligne, on n'autorise pas le tri
            grd.DisplayLayout.Override.HeaderClickAction = HeaderClickAction.Select
        Else
            ' Tri, plus de selection de ligne
            grd.DisplayLayout.Override.HeaderClickAction = HeaderClickAction.SortSingle
        End If
        ' Annulation des erreurs
        ClearCellError()
    End Sub

    Private Sub Imprimer()
        PrintPreview(Me.Text)
    End Sub

    Private Delegate Sub SetNbLigneCallback(ByVal Value As String)
    ''' <summary>
    ''' Called off the UI thread, it re-invokes itself through the control with the same value; on
    ''' the UI thread it writes the NbLigne panel.
    ''' </summary>
    Private Sub SetNbLigne(ByVal Value As String)
        If StatusBarGrid.InvokeRequired Then
            Dim d As New SetNbLigneCallback(AddressOf SetNbLigne)
            Me.Invoke(d, New Object() {Value})
        Else
            StatusBarGrid.Panels("NbLigne").Text = Value
        End If
    End Sub

    ''' <summary>
    ''' Moves from the active row to the next (versLeBas) or previous matching sibling row,
    ''' activates the matching cell and enters edit mode. The first loop steps before testing, so it
    ''' starts one row past the active row and runs to the end of the collection. If nothing
    ''' matches, the second loop wraps around from the first or last row. With active row 3 of 5
    ''' searching down, rows 4 and 5 are tested, then 1 onward. With colSearch Nothing each
    ''' non-hidden column is tried in band order and the first hit wins. Returns False only when no
    ''' row matches.
    ''' </summary>
    Private Function Search(ByVal colSearch As UltraGridColumn, ByVal findString As String, ByVal commencePar As Boolean, ByVal versLeBas As Boolean, ByVal typeStringOnly As Boolean) As Boolean

        Dim rowEnCours As UltraGridRow = grd.ActiveRow

        If rowEnCours Is Nothing Then
            ' Without an active row the search starts from the first row; since the first loop
            ' moves before testing, that row itself is tested only in the wrap-around pass.
            rowEnCours = grd.GetRow(ChildRow.First)
        End If

        ' Only siblings of the starting row are visited, so rows of child bands are never
        ' searched.
        While Not rowEnCours Is Nothing
            If versLeBas Then
                rowEnCours = rowEnCours.GetSibling(SiblingRow.Next)
            Else
                rowEnCours = rowEnCours.GetSibling(SiblingRow.Previous)
            End If
            If Not rowEnCours Is Nothing Then
                If colSearch Is Nothing Then
                    Dim col As UltraGridColumn
                    For Each col In rowEnCours.Band.Columns
                        If Not col.Hidden Then
                            If MatchText(rowEnCours, col, findString, commencePar, typeStringOnly) Then
                                'Search Ok 
                                grd.ActiveRow = rowEnCours
                                grd.ActiveCell = rowEnCours.Cells(col.Key)
                                ' Entering edit mode on the found cell makes the hit visible and
                                ' ready to edit before returning.
                                grd.PerformAction(UltraGridAction.EnterEditMode, False, False)
                                Return True
                            End If
                        End If
                    Next
                ElseIf MatchText(rowEnCours, colSearch, findString, commencePar, typeStringOnly) Then
                    grd.ActiveRow = rowEnCours
                    If Not colSearch Is Nothing Then
                        grd.ActiveCell = rowEnCours.Cells(colSearch.Key)
                        grd.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    End If
                    Return True
                End If
            End If
        End While

        ' Wrap-around pass: it starts at the first row going down or the last row going up and
        ' tests before moving, so the originally active row can also match here.
        If versLeBas Then
            rowEnCours = grd.GetRow(ChildRow.First)
        Else
            rowEnCours = grd.GetRow(ChildRow.Last)
        End If

        While Not rowEnCours Is Nothing
            If colSearch Is Nothing Then
                Dim col As UltraGridColumn
                For Each col In rowEnCours.Band.Columns
                    If Not col.Hidden Then
                        If MatchText(rowEnCours, col, findString, commencePar, typeStringOnly) Then
                            'Search Ok 
                            grd.ActiveRow = rowEnCours
                            grd.ActiveCell = rowEnCours.Cells(col.Key)
                            grd.PerformAction(UltraGridAction.EnterEditMode, False, False)
                            Return True
                        End If
                    End If
                Next
            ElseIf MatchText(rowEnCours, colSearch, findString, commencePar, typeStringOnly) Then
                grd.ActiveRow = rowEnCours
                If Not colSearch Is Nothing Then
                    grd.ActiveCell = rowEnCours.Cells(colSearch.Key)
                    grd.PerformAction(UltraGridAction.EnterEditMode, False, False)
                End If
                Return True
            End If
            If versLeBas Then
                rowEnCours = rowEnCours.GetSibling(SiblingRow.Next)
            Else
                rowEnCours = rowEnCours.GetSibling(SiblingRow.Previous)
            End If
        End While

        Return False
    End Function

    ''' <summary>
    ''' With typeStringOnly, only cells whose Value is a String are compared and any other value
    ''' type gives False; otherwise the trimmed display text is compared and blank cells are
    ''' skipped. A column missing from the row also gives False.
    ''' </summary>
    Private Function MatchText(ByVal row As UltraGridRow, ByVal col As UltraGridColumn, _
    ByVal str As String, ByVal commencePar As Boolean, ByVal typeStringOnly As Boolean) As Boolean
        If (Not row Is Nothing) AndAlso row.Cells.Exists(col.Key) Then
            'On ne recherche que dans les types valeur
            If typeStringOnly Then
                If TypeOf row.Cells(col.Key).Value Is String Then
                    If Not row.Cells(col.Key).Value Is Nothing Then
                        If Not IsDBNull(row.Cells(col.Key).Value) Then
                            If Match(str, row.Cells(col.Key).Value, commencePar) Then
                                Return True
                            End If
                        End If
                    End If
                Else
                    Return False
                End If
            ElseIf row.Cells(col.Key).Text.Trim.Length > 0 Then
                If Match(str, row.Cells(col.Key).Text.Trim, commencePar) Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Case-insensitive through ToUpper, and symmetric: the shorter string is tested against the
    ''' longer. With commencePar it is a prefix test, so search "DUP" matches cell "DUPONT" and cell
    ''' "DU" also matches search "DUPONT"; without it, containment either way, so "PON" matches
    ''' "DUPONT".
    ''' </summary>
    Private Function Match(ByVal userString As String, ByVal cellValue As String, ByVal commencePar As Boolean) As Boolean
        userString = userString.ToUpper
        cellValue = cellValue.ToUpper
        If commencePar Then
            If userString.Length >= cellValue.Length Then
                ' When both lengths are equal the Substring covers the whole string, so only
                ' identical upper-cased strings match.
                Return userString.Substring(0, cellValue.Length) = cellValue
            Else
                Return cellValue.Substring(0, userString.Length) = userString
            End If
        Else
            If userString.Length >= cellValue.Length Then
                Return userString.Contains(cellValue)
            Else
                Return cellValue.Contains(userString)
            End If
        End If
    End Function

    ''' <summary>
    ''' Refreshes the empty-grid display: positions the no-data label, shows it only when the grid
    ''' has no rows and _AfficheAucuneDonnee is set, hides the click-to-add label, and raises NoData
    ''' whatever the row count.
    ''' </summary>
    Private Sub AucuneDonnee()
        ' Positionnement du label
        SetAucuneDonneeSize()
        ' Affichage du label
        SetAucuneDonneeVisible(grd.Rows.Count = 0 AndAlso _AfficheAucuneDonnee)
        ' Supprime le libellé cliquer ici pour ajouter une donnée
        SetClearLabel(False)
        ' Lancement de l'évènement qui indique qu'il n'y a plus de donnée
        RaiseEvent NoData()
    End Sub

    Private Sub Recherche()
        ' Lancement de la fenetre de recherche
        Dim frm As New frmGridSearch
        If frm.ShowDialog = DialogResult.OK Then
            Me.TexteRecherche = frm.TextToSearch
            ' Only the CommencePar criterion gives a prefix search; any other criterion gives a
            ' contains search in Match.
            Me.RechercheCommnencePar = (frm.CritereRecherche = frmGridSearch.Recherche.CommencePar)
            ' Recherche le premier element se rapprochant du texte
            Dim RechercheSuivantOk As Boolean = RechercheSuivant()
            ' Met à jour la barre d'état, bouton suivant et précédent
            StatusBarGrid.Panels("Suivant").Visible = RechercheSuivantOk And StatusBarGrid.Panels("Recherche").Visible
            StatusBarGrid.Panels("Precedent").Visible = RechercheSuivantOk And StatusBarGrid.Panels("Recherche").Visible
            ' Affichage de la barre d'état
            AfficheStatusBar()
        End If
    End Sub

    ''' <summary>
    ''' Blank search text returns False without searching. A search runs only in Visu mode or when
    ''' the search panel is visible; it always goes downward through Search.
    ''' </summary>
    Private Function RechercheSuivant() As Boolean
        If Me.TexteRecherche.Trim = String.Empty Then Return False
        Dim blnRet As Boolean = False
        ' Verification de la visibilité de la barre de recherche
        If _ModeEdit = ModeEdit.Visu OrElse _
        StatusBarGrid.Panels("Recherche").Visible = True Then
            ' When band 0 is sorted, only its first sort column is searched and _ColToSearch is
            ' ignored; otherwise _ColToSearch is used if set, else every visible column.
            If grd.DisplayLayout.Bands(0).SortedColumns.Count > 0 Then
                'Le tableau est trié on ne recherche que dans ce colonne
                blnRet = Search(grd.DisplayLayout.Bands(0).SortedColumns(0), Me.TexteRecherche, Me.RechercheCommnencePar, True, False)
            Else
                If _ColToSearch = "" Then
                    blnRet = Search(Nothing, Me.TexteRecherche, Me.RechercheCommnencePar, True, False)
                Else
                    blnRet = Search(grd.DisplayLayout.Bands(0).Columns.Item(_ColToSearch), Me.TexteRecherche, Me.RechercheCommnencePar, True, False)
                End If
            End If
        End If
        Return blnRet
    End Function

    ''' <summary>
    ''' Same column choice and guards as RechercheSuivant, but Search goes upward and wraps from the
    ''' last row.
    ''' </summary>
    Private Function RecherchePrecedent() As Boolean
        If Me.TexteRecherche.Trim = String.Empty Then Return False
        Dim blnRet As Boolean = False
        ' Verification de la visibilité de la barre de recherche
        If _ModeEdit = ModeEdit.Visu OrElse _
        StatusBarGrid.Panels("Recherche").Visible = True Then
            If grd.DisplayLayout.Bands(0).SortedColumns.Count > 0 Then
                blnRet = Search(grd.DisplayLayout.Bands(0).SortedColumns(0), Me.TexteRecherche, Me.RechercheCommnencePar, False, False)
            Else
                If _ColToSearch = "" Then
                    blnRet = Search(Nothing, Me.TexteRecherche, Me.RechercheCommnencePar, False, False)
                Else
                    blnRet = Search(grd.DisplayLayout.Bands(0).Columns.Item(_ColToSearch), Me.TexteRecherche, Me.RechercheCommnencePar, False, False)
                End If
            End If
        End If
        Return blnRet
    End Function


    ''' <summary>
    ''' Permet d'afficher ou de masquer le libellé
    ''' "Cliquer ici pour ajouter une donnée"
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <remarks></remarks>
    Private Delegate Sub SetClearLabelCallback(ByVal Value As Boolean)
    Private Sub SetClearLabel(ByVal Value As Boolean)
        If lblClear.InvokeRequired Then
            Dim d As New SetClearLabelCallback(AddressOf SetClearLabel)
            lblClear.Invoke(d, New Object() {Value})
        Else
            lblClear.Visible = Value
        End If
    End Sub

    ''' <summary>
    ''' Permet de positionner le libellé
    ''' "Cliquer ici pour ajouter une donnée"
    ''' </summary>
    ''' <param name="_Top"></param>
    ''' <param name="_Left"></param>
    ''' <param name="_Width"></param>
    ''' <remarks></remarks>
    Private Delegate Sub SetClearLabelPositionCallback(ByVal _Top As Integer, ByVal _Left As Integer, ByVal _Width As Integer)
    Private Sub SetClearLabelPosition(ByVal _Top As Integer, ByVal _Left As Integer, ByVal _Width As Integer)
        If lblClear.InvokeRequired Then
            Dim d As New SetClearLabelPositionCallback(AddressOf SetClearLabelPosition)
            lblClear.Invoke(d, New Object() {_Top, _Left, _Width})
        Else
            lblClear.Top = _Top
            lblClear.Left = _Left
            lblClear.Width = _Width
        End If
    End Sub

    ''' <summary>
    ''' Positionne le libellé "Aucune donnée présente"
    ''' </summary>
    ''' <remarks></remarks>
    Private Delegate Sub SetAucuneDonneeSizeCallback()
    Private Sub SetAucuneDonneeSize()
        If lblAucuneDonnee.InvokeRequired Then
            Dim d As New SetAucuneDonneeSizeCallback(AddressOf SetAucuneDonneeSize)
            lblAucuneDonnee.Invoke(d)
        Else
            lblAucuneDonnee.Top = grd.Top
            lblAucuneDonnee.Left = grd.Left
            lblAucuneDonnee.Width = grd.Width - 1 ' Pour faire apparaître le bord de la grille

        End If
    End Sub

    Private Delegate Sub SetAucuneDonneeVisibleCallback(ByVal Value As Boolean)
    Private Sub SetAucuneDonneeVisible(ByVal Value As Boolean)
        ' Afficher ou masquer le label "Aucune donnée afficher"
        If lblAucuneDonnee.InvokeRequired Then
            Dim d As New SetAucuneDonneeVisibleCallback(AddressOf SetAucuneDonneeVisible)
            lblAucuneDonnee.Invoke(d, New Object() {Value})
        Else
            lblAucuneDonnee.Visible = Value
        End If
        ' Column headers are hidden whenever the no-data label is shown and shown again when it is
        ' hidden, so the label covers an empty grid without a header row behind it.
        grd.DisplayLayout.Bands(0).ColHeadersVisible = Not Value
    End Sub

    ''' <summary>
    ''' Hides the no-data label and shows the click-to-add label inside the grid borders, inset by
    ''' one pixel on each side: top + 1, left + 1, width - 2.
    ''' </summary>
    Private Sub SetClearDonnee()
        ' On masque d'abord le message "aucune donnée présente"
        SetAucuneDonneeVisible(False)
        ' On positionne correctement le libellé "cliquer ici pour ajouter une donnée"
        SetClearLabelPosition(grd.Top + 1, grd.Left + 1, grd.Width - 2)
        ' Affiche le libellé "cliquer ici pour ajouter une donnée"
        SetClearLabel(True)
    End Sub

    Private Delegate Sub UpdateLigneActiveCallback()
    ''' <summary>
    ''' Mise à jour de l'affichage du numéro de ligne actif
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateLigneActive()
        If StatusBarGrid.InvokeRequired Then
            Dim d As New UpdateLigneActiveCallback(AddressOf UpdateLigneActive)
            Me.Invoke(d)
        Else
            If Not grd.ActiveRow Is Nothing Then
                ' VisibleIndex is zero-based, so the panel shows a one-based number: the third
                ' visible row displays 3. _LigneActive is 0 when no row is active.
                _LigneActive = grd.ActiveRow.VisibleIndex + 1
                StatusBarGrid.Panels("LigneActive").Text = rmLibelle.GetObject("TS_Grid.ligneactive") & _LigneActive.ToString
            Else
                _LigneActive = 0
                StatusBarGrid.Panels("LigneActive").Text = String.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restauration de la ligne qui était active précédement
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ActiveRowRestaure()
        ' ActiveRowSave stores indexes from the active row up to its root, so the list is read
        ' backwards to descend from the root level. An index past the end of its collection is
        ' clamped to the last row, so saved index 9 in a collection of 4 rows becomes 3. When an
        ' activated row has children, the next index applies to the rows of its first child band.
        If Not IndexRowActive.Count = 0 And grd.Rows.Count > 0 Then
            ' On commence par la racine
            Dim i As Integer
            Dim tbRowCollection As RowsCollection
            tbRowCollection = grd.Rows
            For i = IndexRowActive.Count - 1 To 0 Step -1
                If IndexRowActive.Item(i) > tbRowCollection.Count - 1 Then IndexRowActive.Item(i) = tbRowCollection.Count - 1
                tbRowCollection(IndexRowActive.Item(i)).Activate()
                If grd.ActiveRow.HasChild Then
                    tbRowCollection = grd.ActiveRow.ChildBands(0).Rows
                End If
            Next
            ' On sélectionne la ligne
            grd.ActiveRow.Selected = True
        End If
        ' The list is emptied whether or not a restore took place, so each restore consumes the
        ' most recent save.
        IndexRowActive.Clear()
    End Sub

    ''' <summary>
    ''' Enregistrement de la ligne qui est active actuellement
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ActiveRowSave()
        ' Appends the Index of the active row and then of each parent, innermost first, until the
        ' root is reached. Entries are only appended, so each save needs its ActiveRowRestaure
        ' before the next save.
        Dim tbRowActiveRow As UltraGridRow
        tbRowActiveRow = grd.ActiveRow
        While Not tbRowActiveRow Is Nothing
            IndexRowActive.Add(tbRowActiveRow.Index)
            tbRowActiveRow = tbRowActiveRow.ParentRow
        End While
    End Sub

    Public Function ActiveColScrollRegion() As ColScrollRegion
        Return grd.ActiveColScrollRegion
    End Function

    Public Function ActiveRowScrollRegion() As RowScrollRegion
        Return grd.ActiveRowScrollRegion
    End Function

    Public Sub BeginUpdate()
        grd.BeginUpdate()
    End Sub

    Public Sub CellFocus(ByVal cell As UltraGridCell, ByVal TextError As String)
        ' Converts the cell to its row and column indexes and refocuses it as a top-level row
        ' (Child False), passing the error text on.
        CellFocus(cell.Row.Index, cell.Column.Index, False, TextError)
    End Sub

    ''' <summary>
    ''' Permet de mettre le focus sur une cellule
    ''' </summary>
    ''' <param name="IndexRow">Index de la ligne</param>
    ''' <param name="Colonne">Index (ou clé) de la colonne</param>
    ''' <remarks></remarks>
    Public Sub CellFocus(ByVal IndexRow As Integer, ByVal Colonne As Object)
        CellFocus(IndexRow, Colonne, False)
    End Sub
    Public Sub CellFocus(ByVal IndexRow As Integer, ByVal Colonne As Object, ByVal Child As Boolean)
        CellFocus(IndexRow, Colonne, Child, String.Empty)
    End Sub
    ''' <summary>
    ''' Switches band 0 clicks to Edit and activates the target cell; with Child, that is the
    ''' Colonne cell of the first row of the first child band of row IndexRow. It then enters edit
    ''' mode and, for a non-empty TextError, marks the cell through SetCellError.
    ''' </summary>
    Public Sub CellFocus(ByVal IndexRow As Integer, ByVal Colonne As Object, ByVal Child As Boolean, ByVal TextError As String)
        Dim cell As UltraGridCell = Nothing
        grd.DisplayLayout.Bands(0).Override.CellClickAction = CellClickAction.Edit
        If Child Then
            ' Focus sur un child
            cell = grd.Rows(IndexRow).ChildBands(0).Rows(0).Cells.Item(Colonne)
            cell.Activate()
        Else
            ' Focus sur un cell
            cell = grd.Rows(IndexRow).Cells.Item(Colonne)
            cell.Activate()
        End If
        grd.PerformAction(UltraGridAction.EnterEditMode)
        If Not TextError.Equals(String.Empty) Then SetCellError(cell, TextError)
    End Sub

    Public Sub Clear()
        ' DataSource is typed Object, so Clear is a late-bound call and the bound source must
        ' expose a Clear method. Afterwards the row count reads "0", the click-to-add label is
        ' shown and Cleared is raised; with no data source nothing happens and no event is raised.
        If Not grd.DataSource Is Nothing Then
            grd.DataSource.Clear()
            SetNbLigne("0 " & rmLibelle.GetString("TS_Grid.nbligne"))
            SetClearDonnee()
            RaiseEvent Cleared()
        End If
    End Sub

    Public Sub ClearCellError()
        ' Stops the blinking timer and returns the error cell's foreground and background alpha to
        ' their defaults; a cell whose row has been deleted is left unchanged.
        tmrClignote.Enabled = False
        If Not cellError Is Nothing AndAlso Not cellError.Row.IsDeleted Then
            cellError.Appearance.ForegroundAlpha = Alpha.Default
            cellError.Appearance.BackColorAlpha = Alpha.Default
        End If
    End Sub

    Public Sub CollapseRow()
        ' Acts only in Simule expand mode and only when a row is active, collapsing it.
        If _ModeExpand = ModeExpand.Simule AndAlso Not grd.ActiveRow Is Nothing Then grd.ActiveRow.Expanded = False 'Refermer la ligne si elle est dépliée alors qu'aucun enfant n'est affecté
    End Sub
#End Region
End Class
