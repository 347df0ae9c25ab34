' Manages the regime grid of the form. It lays out the grid and its drop-downs, checks the rows,
' and writes inserts, updates and deletes to TSF_Regime together with the linked rows in
' TSF_RegimeDroitResto. ModifComboDroitResto prepares the Self or Cafet drop-down, and
' ModifGridRegime then binds that drop-down to the Appli_Self or Appli_Cafet column. The insert
' and update paths open the shared connection in [Global].Variables.BDD, call
' ModifierPlageParDefaut while it is still open, close it and reload the list through
' SelectListeRegime. ModifGridRegime derives each row's Bloque flag from IsRegimeUtilise, and
' IsSupprimableRegime later reads that flag.
Partial Public Class frmPlageHoraire
    Inherits VELRELIA.Forms.FormTS

#Region " Déclarations "

#End Region

#Region " Méthodes spécifiques "
    ''' <summary>
    ''' Rebuilds one of the two DroitResto drop-downs for the given application. It translates the
    ''' headers, hides the technical columns, recreates the image columns and fills them row by row
    ''' from DroitResto_En_Service and DroitResto_Borne. The result is the drop-down that
    ''' ModifGridRegime assigns as the ValueList of Appli_Self or Appli_Cafet.
    ''' </summary>
    Private Sub ModifComboDroitResto(ByVal _Appli As [Global].Appli)
        ' ===> Modification du combo des droits résto.
        Dim udb As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim grid As ControlsLook.TS_Grid
        Dim i As Integer
        Dim j As Integer
        Dim colName As String
        Dim colNameImg As String
        Dim NbBornes As Integer
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim Cell As Infragistics.Win.UltraWinGrid.UltraGridCell
        ' Typed as Object so the same code can serve either drop-down; every member call on it is
        ' resolved at run time.
        Dim udd As Object

        ' Drop down de l'application concernée.
        If _Appli = [Global].Appli.TS_Self Then
            udd = uddSelf
        Else
            udd = uddCafet
        End If

        ' Traduction des entêtes.
        udb = CType(udd.DisplayLayout.Bands(0), Infragistics.Win.UltraWinGrid.UltraGridBand)
        ' Caption keys are the form name plus the column key, so each bound column needs a
        ' matching resource entry.
        For Each ugc In udb.Columns
            ugc.Header.Caption = rmLibelle.GetString(Me.Name() & "." & ugc.Key)
        Next

        ' Rend non-visibles les colonnes techniques.
        udb.Columns("DroitResto_Id").Hidden = True
        ' These columns stay in the band because the row loop below reads DroitResto_En_Service
        ' and DroitResto_Borne to decide which images to show.
        udb.Columns("DroitResto_Borne").Hidden = True
        udb.Columns("DroitResto_En_Service").Hidden = True

        ' Dimensionnement des colonnes.
        udb.Columns("DroitResto_Lib").Width = 150

        ' Ajout colonnes.
        udb.Columns.ClearUnbound()
        ' ClearUnbound runs first so that a repeated call can add columns with the same keys again
        ' instead of finding them already present.
        udb.Columns.Add("DroitResto_En_Service_Img", rmLibelle.GetString(Me.Name() & ".DroitResto_En_Service_Img"))
        ' The column holds image bytes and is drawn by an image renderer, so it shows a picture
        ' rather than text.
        udb.Columns("DroitResto_En_Service_Img").DataType = GetType(Byte())
        udb.Columns("DroitResto_En_Service_Img").Width = 60
        udb.Columns("DroitResto_En_Service_Img").Editor = New Infragistics.Win.EmbeddableImageRenderer

        ' One narrow image column is added per used borne. For example, with NbBornes = 3 the keys
        ' are Bornes1, Bornes2 and Bornes3, with captions B1, B2 and B3. With zero bornes, no
        ' column is added.
        NbBornes = [Global].Variables.ListAppli(_Appli).Appli_Nb_Bornes_Used
        If NbBornes > 0 Then
            For i = 1 To NbBornes
                colName = "Bornes" & i.ToString
                colNameImg = "B" & i.ToString
                udb.Columns.Add(colName, colNameImg)
                udb.Columns(colName).DataType = GetType(Byte())
                udb.Columns(colName).Width = 30
                udb.Columns(colName).Editor = New Infragistics.Win.EmbeddableImageRenderer
            Next
        End If

        'Rendre visible l'image pour chaque ligne.
        For Each Row In udd.Rows
            ' Active rights get the centred ok2.gif image from the resources. Inactive rights get
            ' DBNull, which leaves the cell empty even if a value was set earlier.
            If CType(Row.Cells("DroitResto_En_Service").Value, Boolean) Then
                Row.Cells("DroitResto_En_Service_Img").Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                Row.Cells("DroitResto_En_Service_Img").Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle
                ' Insertion de l'image ok.
                Cell = Row.Cells("DroitResto_En_Service_Img")
                Call [Global].Controls.InsertCellImage(Cell, Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
            Else
                Row.Cells("DroitResto_En_Service_Img").Value = DBNull.Value
            End If

            If NbBornes > 0 Then
                For j = 1 To NbBornes
                    colName = "Bornes" & j.ToString
                    ' Column Bornesj gets the image only when Conversion.Convert.IsBitTrue reports
                    ' position j as set in the row's DroitResto_Borne integer. Otherwise its value
                    ' is cleared.
                    If Conversion.Convert.IsBitTrue(CType(Row.Cells("DroitResto_Borne").Value, Integer), j) Then
                        Row.Cells(colName).Appearance.ImageHAlign = Infragistics.Win.HAlign.Center
                        Row.Cells(colName).Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle
                        ' Insertion de l'image ok.
                        Cell = Row.Cells(colName)
                        Call [Global].Controls.InsertCellImage(Cell, Graphisme.Image.GetFromRessource("VELRELIA.Ressources.ok2.gif"))
                    Else
                        Row.Cells(colName).Value = DBNull.Value
                    End If
                Next
            End If
        Next

        'Augmente la visibilité des items du combo
        With udd
            ' Lets up to 30 entries show without scrolling.
            .MaxDropDownItems = 30
        End With

        ' Création style H1 identique à la grille
        grid = New ControlsLook.TS_Grid
        udd.DisplayLayout.Override.HeaderAppearance = grid.HeaderAppearance

        ' Définition des colonnes des drop down 
        udd.ValueMember = "DroitResto_Id"
        udd.DisplayMember = "DroitResto_Lib"
        If _Appli = [Global].Appli.TS_Self Then
            uddSelf.ValueMember = "DroitResto_Id"
            uddSelf.DisplayMember = "DroitResto_Lib"
        End If
    End Sub

    ''' <summary>
    ''' Inserts the new regime taken from the grid's last row. It first gets an id from
    ''' NextId('TSF_Regime'), then builds the INSERT, then rewrites the linked rights. For example,
    ''' if NextId returns 12 and Regime_Num is empty, the values become 12, the label formatted by
    ''' ToTxtBDD, then 0 as the fallback for the empty number, and so on.
    ''' </summary>
    Private Sub InsertRegime()
        ' ===> Insertion d'un régime.
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim DS As DataSet
        Dim CodeIdentifiant As Integer
        Dim sql As String
        Const sqlTemplate As String = "INSERT INTO TSF_Regime " & _
                                      "(Regime_Id, Regime_Lib, Regime_Num, Regime_Defaut_Mode, Regime_Defaut_Tarif_Self) " & _
                                      "VALUES ("
        Const sqlWhere As String = ")"

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
        ' Stops before any work if the connection cannot be opened. The message shows the
        ' connection's own error text.
        If [Global].Variables.BDD.Open() = False Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' La dernière ligne est toujours un vrai ajout qui peut être inséré.
        Row = grdRegime.Rows(grdRegime.Rows.Count - 1)

        ' Nouvel Id.
        CodeIdentifiant = 0
        DS = New DataSet
        ' The id query returns a single value, which is read from the first cell of the first
        ' table.
        If Not [Global].Variables.BDD.ExecuteStoredProcedure("SELECT NextId('TSF_Regime')", DS, False) Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On failure, control jumps to the label, which only resets the cursor; the list is
            ' not reloaded.
            GoTo ExitProcedure
        End If

        CodeIdentifiant = CType(DS.Tables(0).Rows(0).Item(0), Integer)

        ' Insertion de la table TSF_Regime.
        sql = sqlTemplate & _
                CodeIdentifiant & ", " & _
                Conversion.Convert.ToTxtBDD(Row.Cells("Regime_Lib").Value) & ", " & _
                Conversion.Convert.SiDbNull(Row.Cells("Regime_Num").Value, 0) & ", " & _
                Conversion.Convert.SiDbNull(Row.Cells("Regime_Defaut_Mode").Value, 0) & ", " & _
                Conversion.Convert.SiDbNull(Row.Cells("Regime_Defaut_Tarif_Self").Value, 0) & " "
        ' Closes the VALUES list opened by the template.
        sql &= sqlWhere

        ' Exécution de la requête.
        If [Global].Variables.BDD.ExecuteInsert(sql, False) = False Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo ExitProcedure
        End If

        ' The chosen Self and Cafet right ids are passed with RetourDbNull.Rien as the fallback
        ' for an empty cell. ModifierPlageParDefaut creates a link only for a non-zero id.
        If Not ModifierPlageParDefaut(CodeIdentifiant, Conversion.Convert.SiDbNull(Row.Cells("Appli_Self").Value, Conversion.Convert.RetourDbNull.Rien), Conversion.Convert.SiDbNull(Row.Cells("Appli_Cafet").Value, Conversion.Convert.RetourDbNull.Rien)) Then
            GoTo ExitProcedure
        End If

        ' Fermeture de la connexion à la base de données.
        If [Global].Variables.BDD.Close() = False Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Chargement de la liste des régimes.
        SelectListeRegime()
' Both the normal path and the failure jumps end here, so the hourglass cursor is reset.
ExitProcedure:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
    End Sub

    ''' <summary>
    ''' Sends one UPDATE per grid row whose DataChanged flag is set, then rewrites that row's linked
    ''' rights. Unchanged rows are skipped. The first failing statement stops the loop, and rows
    ''' already written keep their new values.
    ''' </summary>
    Private Sub UpdateRegime()
        ' ===> Mise à jour des régimes.
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim sql As String
        Const sqlTemplate As String = "UPDATE TSF_Regime " & _
                                      "SET "
        Const sqlWhere As String = "WHERE "

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
        If [Global].Variables.BDD.Open() = False Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Pour chaque enregistrement modifié ...
        For Each Row In grdRegime.Rows
            If Row.DataChanged Then
                ' Regime_Num, Regime_Defaut_Mode and Regime_Defaut_Tarif_Self fall back to 0 when
                ' the cell holds DBNull, as in InsertRegime.
                sql = sqlTemplate & _
                      "Regime_Lib = " & Conversion.Convert.ToTxtBDD(Row.Cells("Regime_Lib").Text) & ", " & _
                      "Regime_Num = " & Conversion.Convert.SiDbNull(Row.Cells("Regime_Num").Value, 0) & ", " & _
                      "Regime_Defaut_Mode = " & Conversion.Convert.SiDbNull(Row.Cells("Regime_Defaut_Mode").Value, 0) & ", " & _
                      "Regime_Defaut_Tarif_Self = " & Conversion.Convert.SiDbNull(Row.Cells("Regime_Defaut_Tarif_Self").Value, 0) & " "
                ' The row is matched on its displayed Regime_Id. For example, id 7 gives "WHERE
                ' Regime_Id = 7 ".
                sql &= sqlWhere & _
                       "Regime_Id = " & Row.Cells("Regime_Id").Text & " "
                If [Global].Variables.BDD.ExecuteUpdate(sql, False) = False Then
                    MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo ExitProcedure
                End If

                ' Modification du régime par défaut de l'application
                If Not ModifierPlageParDefaut(CType(Row.Cells("Regime_Id").Value, Integer), Conversion.Convert.SiDbNull(Row.Cells("Appli_Self").Value, Conversion.Convert.RetourDbNull.Rien), Conversion.Convert.SiDbNull(Row.Cells("Appli_Cafet").Value, Conversion.Convert.RetourDbNull.Rien)) Then
                    GoTo ExitProcedure
                End If
            End If
        Next

        ' Fermeture de la connexion à la base.
        If [Global].Variables.BDD.Close() = False Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Chargement de la liste des régimes.
        SelectListeRegime()
ExitProcedure:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
    End Sub

    ''' <summary>
    ''' Deletes the first selected row of the grid from TSF_Regime. The active row position is saved
    ''' before the list is reloaded and restored afterwards, so the user stays near the same place.
    ''' </summary>
    Private Sub DeleteRegime()
        ' ===> Suppression d'un régime.
        Dim sql As String
        Const sqlTemplate As String = "DELETE " & _
                                      "FROM TSF_Regime "
        Const sqlWhere As String = "WHERE "

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        sql = sqlTemplate
        ' Only the first entry of the selection is used, so a multi-row selection deletes a single
        ' regime.
        sql &= sqlWhere & _
               "Regime_Id = " & grdRegime.Selected.Rows(0).Cells("Regime_Id").Text & " "
        ' Exécution de la requête.
        If [Global].Variables.BDD.ExecuteDelete(sql) = False Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo ExitProcedure
        End If

        grdRegime.ActiveRowSave()
        ' Chargement de la liste des régimes.
        SelectListeRegime()
        grdRegime.ActiveRowRestaure()
ExitProcedure:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Neutre)
    End Sub

    ''' <summary>
    ''' Replaces the rights linked to a regime by deleting every TSF_RegimeDroitResto row for it,
    ''' then inserting up to two new links. An id of 0 means no link for that application. For
    ''' example, with Regime_Id 12, Self 3 and Cafet 0, the method runs one DELETE, then a single
    ''' INSERT of (12, 3). It returns False at the first failing statement, after showing the error.
    ''' </summary>
    Private Function ModifierPlageParDefaut(ByVal Regime_Id As Integer, ByVal DroitRestoSelf As Integer, ByVal DroitRestoCafet As Integer) As Boolean
        Dim sql As String

        'Supprimer lignes associees
        sql = "  DELETE FROM TSF_RegimeDroitResto "
        sql &= " WHERE Regime_Id = " & Regime_Id

        ' Exécution de la requète.
        If [Global].Variables.BDD.ExecuteDelete(sql, False) = False Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        'Créer les lignes associées 
        'si DroitRestoSelf est nulle, aucun droit ne doit etre associé au régime
        If DroitRestoSelf <> 0 Then
            sql = "INSERT INTO TSF_RegimeDroitResto "
            sql &= "(Regime_Id, DroitResto_Id) "
            sql &= "VALUES ("
            sql &= Regime_Id & ", "
            sql &= DroitRestoSelf & ")"

            ' Exécution de la requête.
            If [Global].Variables.BDD.ExecuteInsert(sql, False) = False Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        ' Handled independently of the Self link, so a regime can end up with zero, one or two
        ' links.
        If DroitRestoCafet <> 0 Then
            sql = "INSERT INTO TSF_RegimeDroitResto "
            sql &= "(Regime_Id, DroitResto_Id) "
            sql &= "VALUES ("
            sql &= Regime_Id & ", "
            sql &= DroitRestoCafet & ")"

            ' Exécution de la requête.
            If [Global].Variables.BDD.ExecuteInsert(sql, False) = False Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Sets up the regime grid: captions, widths, input mask and drop-down columns. It then
    ''' computes each row's Bloque flag and marks blocked rows in bold.
    ''' </summary>
    Private Sub ModifGridRegime()
        ' ===> Modification de la présentation de la grille des régimes.
        Dim udb As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim ugc As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim j As Integer
        Dim i, k As Integer
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Traduction des entêtes.
        udb = grdRegime.Bands(0)
        For Each ugc In udb.Columns
            ugc.Header.Caption = rmLibelle.GetString(Me.Name() & "." & ugc.Key)
        Next

        ' Entête sur 2 lignes.
        udb.ColHeaderLines = 2

        ' Longueur du libellé.
        udb.Columns("Regime_Lib").MaxLength = 30

        ' Rend non-visibles les colonnes techniques.
        udb.Columns("Regime_Id").Hidden = True
        ' The Cafet column is shown only when the Cafet application is active in ListAppli.
        udb.Columns("Appli_Cafet").Hidden = Not [Global].Variables.ListAppli.Item([Global].Appli.TS_Cafet).IsActivate
        udb.Columns("Bloque").Hidden = True

        ' InputMask
        udb.Columns("Regime_Num").MaskInput = "nnnnn"

        ' Dimensionnement des colonnes.
        udb.Columns("Regime_Num").Width = 60
        udb.Columns("Regime_Lib").Width = 130
        udb.Columns("Regime_Defaut_Mode").Width = 80
        udb.Columns("Regime_Defaut_Tarif_Self").Width = 100
        udb.Columns("Appli_Self").Width = 130
        udb.Columns("Appli_Cafet").Width = 130

        ' Alignement à droite
        udb.Columns("Regime_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' Chargement du ValueList des droits d'accès.
        ' Combo
        udb.Columns("Regime_Defaut_Mode").ValueList = ListMode
        ' DropDownValidate limits input to the entries of the list. OnCellActivate shows the
        ' button as soon as the cell is activated, so one click opens the list.
        udb.Columns("Regime_Defaut_Mode").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate

        ' Le clique de la souris ouvre bien le drop-down.
        udb.Columns("Regime_Defaut_Mode").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        udb.Columns("Regime_Defaut_Tarif_Self").ValueList = uddTarif
        udb.Columns("Regime_Defaut_Tarif_Self").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
        udb.Columns("Regime_Defaut_Tarif_Self").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        ' These drop-downs must already be prepared by ModifComboDroitResto so that their value
        ' and display members are set.
        udb.Columns("Appli_Self").ValueList = uddSelf
        udb.Columns("Appli_Self").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
        udb.Columns("Appli_Self").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        udb.Columns("Appli_Cafet").ValueList = uddCafet
        udb.Columns("Appli_Cafet").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
        udb.Columns("Appli_Cafet").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        For Each Row In grdRegime.Rows
            Row.Cells("Appli_Self").ToolTipText = "Cliquez sur le bouton ""Visualiser la grille"" à droite" + vbCrLf + _
                        "pour en consulter le détail par jour (et heure)."
            ' The counters are passed ByRef and reset for every row, so a failed query in
            ' IsRegimeUtilise leaves 0 instead of the previous row's counts.
            i = 0
            j = 0
            k = 0
            'Si déjà positionné à True ou si le régime utilisé dans le journal ou un hôte (supr ou non)
            Row.Cells("Bloque").Value = CBool(Row.Cells("Bloque").Value) OrElse IsRegimeUtilise(CInt(Row.Cells("Regime_Id").Value), i, j, k)
            If CBool(Row.Cells("Bloque").Value) Then
                Row.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            Else
                Row.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.Default
            End If
        Next
        ' Commits the Bloque values written into the cells to the bound data source.
        grdRegime.UpdateData()

        ' Pyjama.
        grdRegime.Pyjama()

        ' Auto-dimensionnement des colonnes.
        grdRegime.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
    End Sub

    ''' <summary>
    ''' Returns False only when the PassageHorsReseau specificity is used and the user either does
    ''' not answer Yes or the Passe.Hyper.IsHyperOk check fails. In every other case it returns
    ''' True.
    ''' </summary>
    Private Function IsModifRegimeAutorise() As Boolean
        ' ===> Fonction permettant de vérifier si l'utilisateur à le droit de modifier 
        ' un régime en fonction du mode de calcul des repas (argent ou quantité).
        ' Seulement si le cache "Passeport" est utilisé
        If [Global].Collectivite.IsSpecificiteUtilisee([Global].CollectiviteSpecificite.PassageHorsReseau) Then
            ' Contrôle de l'habilitation Renmemex Hyper            
            Dim HyperOk As Boolean = False
            ' No and Cancel both leave HyperOk False, so they refuse the change just like a failed
            ' check.
            If MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxModifRegimeValraZoHyper"), _
                               Application.ProductName, _
                               MessageBoxButtons.YesNoCancel) = DialogResult.Yes Then
                HyperOk = Passe.Hyper.IsHyperOk
            End If
            If Not HyperOk Then
                Return HyperOk
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Walks the rows in grid order and stops at the first invalid one, focusing the cell with a
    ''' message. An empty or blank label fails. A missing tariff fails when the mode is Argent or
    ''' ForfaitModule. A tariff set with an empty mode or the Nombre mode also fails. For example,
    ''' an empty tariff with the Nombre mode passes.
    ''' </summary>
    Private Function IsSaisieValideRegime() As Boolean
        ' ===> Contrôle avant l'update qui effectue les contrôles "basiques" normalement
        ' mais qui ici doivent être effectués pour une meilleur prise en compte dans
        ' les trigger assurant la cohérence des données.
        Dim Row As Infragistics.Win.UltraWinGrid.UltraGridRow

        For Each Row In grdRegime.Rows
            If Row.Cells("Regime_Lib").Text.Trim = String.Empty Then
                grdRegime.CellFocus(Row.Cells("Regime_Lib"), "Un libellé de régime doit être saisi")
                Return False
            End If
            If IsDBNull(Row.Cells("Regime_Defaut_Tarif_Self").Value) Then
                If Not IsDBNull(Row.Cells("Regime_Defaut_Mode").Value) AndAlso _
                    (Row.Cells("Regime_Defaut_Mode").Value = [Global].Mode.Argent OrElse _
                     Row.Cells("Regime_Defaut_Mode").Value = [Global].Mode.ForfaitModule) Then
                    grdRegime.CellFocus(Row.Cells("Regime_Defaut_Tarif_Self"), "Un tarif par défaut doit être sélectionné")
                    Return False
                End If
            ElseIf IsDBNull(Row.Cells("Regime_Defaut_Mode").Value) OrElse _
                   Row.Cells("Regime_Defaut_Mode").Value = [Global].Mode.Nombre Then
                grdRegime.CellFocus(Row.Cells("Regime_Defaut_Tarif_Self"), "Pour associer un tarif par défaut, le mode par défaut doit être Argent ou Forfait Modulé")
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' True when the first selected row is not blocked. This relies on the Bloque values computed
    ''' in ModifGridRegime.
    ''' </summary>
    Private Function IsSupprimableRegime() As Boolean
        ' ===> Est-ce-que toutes les lignes dont le statut supprimé n'est pas coché.

        Return Not grdRegime.Selected.Rows(0).Cells("Bloque").Value

    End Function

    ''' <summary>
    ''' Counts the hosts and the journal lines that use the regime and reports it as used when their
    ''' sum is above zero. For example, 2 hosts and 0 journal lines return True. NbHotesSupprimes is
    ''' filled for the caller but does not affect the result.
    ''' </summary>
    Private Function IsRegimeUtilise(ByVal Regime_Id As Integer, ByRef NbHotes As Integer, ByRef NbHotesSupprimes As Integer, ByRef NbLignesJournal As Integer) As Boolean
        ' ===> Fonction retournant si oui ou non le regime passé en paramètre est
        ' associé à un régime ou si il est inclus dans le journal. Auquel cas, aucun
        ' ajout, modification ou suppression ne peut avoir lieu sur la table des régimes
        Dim DS As DataSet
        Dim sql As String

        DS = New DataSet

        ' COALESCE turns an empty aggregate into 0, so the query still returns a row even for a
        ' regime with no hosts.
        sql = "  SELECT COALESCE(COUNT(Hote_Id), 0) AS NbHotesTotal, COALESCE(SUM(CASE Hote_Supprime IS NULL WHEN True THEN 1 ELSE 0 END), 0) AS NbHotesSupprimes "
        sql &= " FROM TSF_Hote "
        sql &= " WHERE Regime_Id = " & Regime_Id

        ' Both results go into the same DataSet under the table names Hotes and Journal, which the
        ' code below reads by name.
        If [Global].Variables.BDD.ExecuteSelect(sql, "Hotes", DS) = False Then
            MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            sql = "  SELECT DISTINCT COALESCE(COUNT( (COALESCE(Journal_Piece,0), COALESCE(Journal_Num_Serie,0))), 0) AS NbLignesJournal "
            sql &= " FROM TSC_Journal "
            sql &= " WHERE Regime_Id = " & Regime_Id

            ' If either query fails, the ByRef counters keep the values the caller passed in, and
            ' the result is computed from those.
            If [Global].Variables.BDD.ExecuteSelect(sql, "Journal", DS) = False Then
                MessageBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If DS.Tables("Hotes").Rows.Count > 0 Then
                    NbHotes = CInt(DS.Tables("Hotes").Rows(0).Item("NbHotesTotal"))
                    NbHotesSupprimes = CInt(DS.Tables("Hotes").Rows(0).Item("NbHotesSupprimes"))
                Else
                    NbHotes = 0
                    NbHotesSupprimes = 0
                End If
                If DS.Tables("Journal").Rows.Count > 0 Then
                    NbLignesJournal = CInt(DS.Tables("Journal").Rows(0).Item("NbLignesJournal"))
                Else
                    NbLignesJournal = 0
                End If
            End If
        End If

        ' Combines the hosts count and the journal lines count read above.
        Return (NbHotes + NbLignesJournal) > 0

    End Function
#End Region

#Region " Méthodes génériques "

    ''' <summary>
    ''' Prepares the recap tab in read-only mode, loads the establishment combo and the time-slot
    ''' combo, and only then subscribes to ValueChanged. Because of this order, filling the combo
    ''' does not reach the handler.
    ''' </summary>
    Private Sub ChargeTabPageRecapPlageHoraire()
        BoutonsRecapPlageHoraire.ModeEdit = 0
        BoutonsRecapPlageHoraire.AccesBoutons([Global].Droit.[Select])

        'cboEtab a été initialisé pour l'affichage des plages horaires
        cboEtab.InitTous()
        SelectComboPlageHoraire()

        AddHandler cboPlageHoraire.ValueChanged, AddressOf cboPlageHoraire_ValueChanged

    End Sub

#End Region

End Class
