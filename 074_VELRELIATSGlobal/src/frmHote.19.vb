' Manages two host grids on the form: oppositions and quotas, with _Hote_Id as the current host in
' every query and BDD as the database access. NettoyerOpposition deletes the host's expired
' oppositions and reloads the list. PropagerOpposition copies the selected opposition to every
' host id in sHoteSelect inside one transaction. On the quota side, SelectListeQuota loads two
' result sets linked by Quota_Id and binds them to grdQuota. ModifGridQuota then rebuilds the
' layout, adds unbound borne and reader columns, and fills them from Quota_Borne through
' AfficheBornesQuota. IsSaisieValideQuota checks every quota row before it is saved.
Imports VELRELIA.Ressources
Imports VELRELIA.Forms
Imports VELRELIA.Conversion
Imports VELRELIA.Config
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global.Data
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

#Region " Attributs "

#End Region

#Region " Attributs de classe "

#End Region

#Region " ValueList "

    ' ListLecteurQuota : Liste des lecteurs

#End Region

#Region " Composants "

#End Region

#Region " Methodes Opposition "

    ''' <summary>
    ''' The comparison is strict against today's date, so an opposition ending today is kept. A row
    ''' with a Null Opposition_Fin never satisfies the SQL comparison and is never deleted.
    ''' </summary>
    Private Sub NettoyerOpposition()
        Dim sSQL As String

        Cursor.Current = Affichage.Curseur(Curseurs.Blocage)

        ' Requete de supression des oppositions expirées a hier
        sSQL = "DELETE "
        sSQL &= "FROM TSF_Opposition "
        sSQL &= "WHERE Hote_Id = " & _Hote_Id & " "
        sSQL &= "AND Opposition_Fin < " & VELRELIA.Conversion.Convert.ToDateBDD(Now.ToShortDateString) & " "

        ' Only on success is the list reloaded, so the grid matches the table. On failure the grid
        ' keeps the rows it already shows.
        If Not BDD.ExecuteDelete(sSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            SelectListeOpposition()
        End If

        Cursor.Current = Affichage.Curseur(Curseurs.Standard)

    End Sub

    ''' <summary>
    ''' Inserts one copy of the selected opposition for each host id listed in sHoteSelect. The
    ''' connection is opened and the transaction is begun once, before the loop. Every error path
    ''' jumps to FinTraitement and StopTraitement. A cancel instead calls AnnulePropager and leaves
    ''' without reaching StopTraitement.
    ''' </summary>
    Private Sub PropagerOpposition()
        Dim bOpposition As Decimal
        Dim nIndice As Integer = 0
        Dim sSQL As String

        Dim sHote() As String
        ' Each piece is concatenated into the SQL unquoted as Hote_Id, so it must be a numeric id.
        ' For example, "12,15,20" gives three inserts.
        sHote = sHoteSelect.Split(CChar(","))
        Dim rowOpp As UltraGridRow

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinTraitement
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinTraitement
        End If

        fMain.ProgressBar.Visible = True

        ' At least one row must be selected in grdOpposition, or this indexing fails.
        rowOpp = grdOpposition.Selected.Rows.All(0)

        ' If a child-band row is selected, the code climbs to its parent, because Appli_Id, the
        ' dates, Usage and Generer_Par are read from parent-band cells.
        If rowOpp.ParentRow IsNot Nothing Then rowOpp = rowOpp.ParentRow

        For nIndice = 0 To sHote.Length - 1
            sSQL = "INSERT INTO TSF_Opposition "
            sSQL &= "(Opposition_Id, Hote_Id, Appli_Id, Groupe_Id, Opposition_Debut, Opposition_Fin, Opposition_Raison, Opposition_Usage, Opposition_Borne, Opposition_Generer_Par) "
            sSQL &= "VALUES ("
            ' The database evaluates NextId to produce the key of each new row.
            sSQL &= "NextId('TSF_Opposition'), "
            sSQL &= sHote(nIndice) & ", "
            sSQL &= rowOpp.Cells("Appli_Id").Value & ", "
            ' The copy is attached to a host only, so Groupe_Id is always written as Null.
            sSQL &= "Null, "
            sSQL &= VELRELIA.Conversion.Convert.ToDateBDD(CStr(rowOpp.Cells("Opposition_Debut").Value)) & ", "
            ' A Null end date is copied as Null, which keeps the copy open-ended like its source.
            If IsDBNull(rowOpp.Cells("Opposition_Fin").Value) Then
                sSQL &= "Null, "
            Else
                sSQL &= VELRELIA.Conversion.Convert.ToDateBDD(CStr(rowOpp.Cells("Opposition_Fin").Value)) & ", "
            End If
            ' The reason is read from the first row of the parent's first child band, not from the
            ' parent row itself.
            sSQL &= Convert.ToTxtBDD(rowOpp.ChildBands(0).Rows(0).Cells("Opposition_Raison").Value) & ", "
            sSQL &= rowOpp.Cells("Opposition_Usage").Value & ", "
            ' OppositionBornes derives the Opposition_Borne value from the whole row.
            sSQL &= OppositionBornes(rowOpp) & ", "
            sSQL &= rowOpp.Cells("Opposition_Generer_Par").Value & " "
            sSQL &= ")"

            If Not BDD.ExecuteInsert(sSQL, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo FinTraitement
            End If

            ' Cancellation is polled after each successful insert, so the commit below is reached
            ' only if the loop runs to the end.
            If TraitementAnnule Then
                AnnulePropager()
                Exit Sub
            Else
                ' Each host adds 100 / count percent. With 4 hosts the bar moves to 25, 50, 75 and
                ' 100, and the label reads "25.0%" through "100.0%".
                bOpposition = CDec(bOpposition + 100 / sHote.Length)
                fMain.ProgressBar.Position = bOpposition
                fMain.ProgressBar.LabelMessage = bOpposition.ToString("0.0") & "%"
            End If
        Next

        ' The progress bar is hidden before the commit, so it is also hidden when the commit
        ' fails.
        fMain.ProgressBar.Visible = False

        ' The commit runs only after every insert succeeded. A failed insert jumps to
        ' FinTraitement and skips this commit.
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinTraitement
        End If

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinTraitement
        End If

FinTraitement:
        StopTraitement()
    End Sub

#End Region

#Region " Methodes Quotas "

#Region " Oppositions "

    ''' <summary>
    ''' Builds the drop-down for Opposition_Generer_Par from every value of the OppositionGenererPar
    ''' enum. Labels come from the OppositionGenererPar resource set, looked up by the value's
    ''' number as a string, for example "1". Value 1 is listed only when ListAppli(20) is activated;
    ''' every other value is always listed.
    ''' </summary>
    Private Function GetListOppositionGenererPar() As ValueList
        Dim Liste As New ValueList
        Dim rm As New Resources.ResourceManager("VELRELIA.Ressources.OppositionGenererPar", GetType(Ressources.Ressources).Assembly)
        Dim bListe As Boolean
        Dim nEnum As Integer

        bListe = True

        For Each nEnum In [Enum].GetValues(GetType(OppositionGenererPar))
            ' The flag is reset for each value, so excluding value 1 does not hide the values
            ' after it.
            bListe = True

            ' 1 = Assistant Quota
            If nEnum = 1 Then bListe = ListAppli(20).IsActivate

            If bListe Then Liste.ValueListItems.Add(nEnum, rm.GetString(nEnum.ToString))
        Next

        Return Liste
    End Function

#End Region

#Region " Quotas "

    ''' <summary>
    ''' Both queries read the same TSF_Quota rows for the host in the same order. Band A holds the
    ''' heading fields and band B holds quantity, amount and borne. Quota_Mnt is cast to varchar
    ''' here and turned back into a decimal in ModifGridQuota.
    ''' </summary>
    Private Sub SelectListeQuota()
        Dim dtsQuota As New DataSet
        Dim colId As DataColumn
        Dim colIdB As DataColumn
        Dim rel As DataRelation
        Dim sSQL As String

        Cursor.Current = Affichage.Curseur(Curseurs.Blocage)

        sSQL = "SELECT Quota_Id, Appli_Id, Quota_Usage, Quota_Debut, Quota_Fin, Quota_Frequence "
        sSQL &= "FROM TSF_Quota "
        sSQL &= "WHERE Hote_Id = " & _Hote_Id & " "
        sSQL &= "ORDER BY Appli_Id, Quota_Debut "

        If Not BDD.ExecuteSelect(sSQL, "oppBandA", dtsQuota) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        sSQL = "SELECT Quota_Id, Quota_Qte, CAST(Quota_Mnt AS varchar) AS Quota_Mnt, Quota_Borne "
        sSQL &= "FROM TSF_Quota "
        sSQL &= "WHERE Hote_Id = " & _Hote_Id & " "
        sSQL &= "ORDER BY Appli_Id, Quota_Debut "

        If Not BDD.ExecuteSelect(sSQL, "oppBandB", dtsQuota) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        colId = dtsQuota.Tables("oppBandA").Columns("Quota_Id")

        colIdB = dtsQuota.Tables("oppBandB").Columns("Quota_Id")

        ' Passing False creates no constraints; the relation only nests each band B row under the
        ' band A row with the same Quota_Id, so each parent has exactly one child.
        rel = New DataRelation("rel", colId, colIdB, False)

        dtsQuota.Relations.Add(rel)

        ' Painting is suspended while ModifGridQuota adds columns and rewrites cells, and resumed
        ' once afterwards.
        grdQuota.BeginUpdate()
        grdQuota.DataSource = dtsQuota
        grdQuota.DataBind()
        ModifGridQuota()
        grdQuota.EndUpdate()

        ' An empty grid disables modify and delete, and hides the calculation and cleaning
        ' buttons, since they have no row to act on.
        If grdQuota.Rows.Count = 0 Then
            BoutonsQuota.Modification = False
            BoutonsQuota.Suppression = False
            cmdCalculQuota.Visible = False
            cmdNettoyerQuota.Visible = False
        Else
            BoutonsQuota.Modification = True
            BoutonsQuota.Suppression = True
            cmdCalculQuota.Visible = True
            cmdNettoyerQuota.Visible = True
        End If

        Cursor.Current = Affichage.Curseur(Curseurs.Standard)
    End Sub

    ''' <summary>
    ''' Rebuilds the layout after every bind. Captions come from rmLibelle under the key form name,
    ''' dot, column key. The technical ids and the raw Quota_Borne are hidden. Unbound
    ''' Bornes1..BornesN columns and a Lecteur_Id column are added to the "Borne" group. Each row's
    ''' borne cells are then filled from Quota_Borne.
    ''' </summary>
    Private Sub ModifGridQuota()
        Dim bandOpp As UltraGridBand = grdQuota.Bands(0)
        Dim bandOppB As UltraGridBand = grdQuota.Bands(1)
        Dim col As UltraGridColumn
        Dim nIndice As Integer
        Dim nNbBorne As Integer
        Dim sCaption As String
        Dim sKey As String

        ' Reset discards the layout of the previous bind, so repeated reloads start from the bound
        ' columns only.
        bandOpp.Reset()
        bandOppB.Reset()

        For Each col In bandOpp.Columns
            col.Header.Caption = rmLibelle.GetString(Name & "." & col.Key)
        Next
        For Each col In bandOppB.Columns
            col.Header.Caption = rmLibelle.GetString(Name & "." & col.Key)
        Next

        bandOpp.Columns("Quota_Id").Hidden = True

        bandOppB.Columns("Quota_Id").Hidden = True
        bandOppB.Columns("Quota_Borne").Hidden = True

        bandOppB.Columns("Quota_Qte").CellAppearance.TextHAlign = Win.HAlign.Right
        bandOppB.Columns("Quota_Mnt").CellAppearance.TextHAlign = Win.HAlign.Right

        bandOpp.Columns("Appli_Id").ValueList = CType(VELRELIA.Conversion.Convert.Clone(ListAppliQuota), IValueList)
        bandOpp.Columns("Appli_Id").Style = ColumnStyle.DropDownList
        bandOpp.Columns("Appli_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        bandOpp.Columns("Quota_Frequence").ValueList = ListFrequence
        bandOpp.Columns("Quota_Frequence").Style = ColumnStyle.DropDownList
        bandOpp.Columns("Quota_Frequence").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        bandOpp.Columns("Quota_Debut").Style = ColumnStyle.DropDownCalendar
        bandOpp.Columns("Quota_Debut").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
        bandOpp.Columns("Quota_Debut").MaskInput = "dd/mm/yy"
        bandOpp.Columns("Quota_Debut").MaskDataMode = Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        bandOpp.Columns("Quota_Debut").MaskDisplayMode = Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        bandOpp.Columns("Quota_Fin").Style = ColumnStyle.DropDownCalendar
        bandOpp.Columns("Quota_Fin").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate
        bandOpp.Columns("Quota_Fin").MaskInput = "dd/mm/yy"
        bandOpp.Columns("Quota_Fin").MaskDataMode = Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        bandOpp.Columns("Quota_Fin").MaskDisplayMode = Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals

        bandOpp.Columns("Quota_Usage").Style = ColumnStyle.DropDownList
        bandOpp.Columns("Quota_Usage").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        bandOpp.Columns("Appli_Id").Width = 80
        bandOpp.Columns("Quota_Debut").Width = 75
        bandOpp.Columns("Quota_Fin").Width = 75
        bandOpp.Columns("Quota_Usage").Width = 120
        bandOpp.Columns("Quota_Frequence").Width = 74

        bandOpp.Columns("Quota_Debut").SortIndicator = SortIndicator.Descending

        bandOppB.Columns("Quota_Qte").MaskInput = "nnnnn"
        bandOppB.Columns("Quota_Mnt").MaskInput = "nnn.nn"

        ' The Exists checks stop a second reload from adding the same group twice.
        If Not bandOppB.Groups.Exists("Complement") Then
            bandOppB.Groups.Add("Complement", rmLibelle.GetString(Name & ".quota_complement"))
        End If

        If Not bandOppB.Groups.Exists("Borne") Then
            bandOppB.Groups.Add("Borne", rmLibelle.GetString(Name & ".borne"))
        End If

        bandOppB.Columns("Quota_Id").Group = bandOppB.Groups("Complement")
        bandOppB.Columns("Quota_Qte").Group = bandOppB.Groups("Complement")
        bandOppB.Columns("Quota_Mnt").Group = bandOppB.Groups("Complement")

        ' ClearUnbound removes the Bornes and Lecteur_Id columns added by an earlier call, so
        ' re-adding the same keys does not collide.
        bandOppB.Columns.ClearUnbound()

        ' Ajout des colonnes pour les bornes
        nNbBorne = GetNbBorneMax(ListAppliQuota)

        If nNbBorne > 0 Then
            ' One column per borne, sized from the highest borne count among the quota
            ' applications. With nNbBorne = 3 it adds Bornes1/B1, Bornes2/B2 and Bornes3/B3, each
            ' 30 pixels wide.
            For nIndice = 1 To nNbBorne
                sKey = "Bornes" & nIndice.ToString
                sCaption = "B" & nIndice.ToString
                bandOppB.Columns.Add(sKey, sCaption)
                bandOppB.Columns(bandOppB.Columns.Count - 1).DataType = GetType(String)
                bandOppB.Columns(sKey).Width = 30
                bandOppB.Columns(sKey).Group = bandOppB.Groups("Borne")
            Next
        End If

        ' Ajout de la colonnes Lecteur (Type d'affectation 06)
        bandOppB.Columns.Add("Lecteur_Id", "Lecteur")
        ' Lecteur_Id is added after the borne columns, so it is always the last column.
        ' AfficheBornesQuota relies on that by stopping its loop at Count - 2. The column is
        ' hidden unless ListAppli(6) is activated.
        bandOppB.Columns(bandOppB.Columns.Count - 1).DataType = GetType(String)
        bandOppB.Columns("Lecteur_Id").Width = 80
        bandOppB.Columns("Lecteur_Id").Hidden = Not ListAppli(6).IsActivate
        bandOppB.Columns("Lecteur_Id").Group = bandOppB.Groups("Borne")
        bandOppB.Columns("Lecteur_Id").ValueList = ListLecteurQuota
        bandOppB.Columns("Lecteur_Id").Style = ColumnStyle.DropDownList
        bandOppB.Columns("Lecteur_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        Dim rowQta As UltraGridRow
        Dim row As UltraGridRow
        Dim nAppli As Integer
        Dim sColValues As String

        For Each rowQta In grdQuota.Rows
            ' A row without an application is treated as application 0.
            nAppli = CInt(VELRELIA.Conversion.Convert.SiDbNull(rowQta.Cells("Appli_Id").Value, VELRELIA.Conversion.Convert.RetourDbNull.Zero))

            ' Ajout de la liste des Usage pour l'affectation
            rowQta.Cells("Quota_Usage").ValueList = CType(VELRELIA.Global.Liste.ListeUsageQuota(CType(nAppli, VELRELIA.Global.Appli)), IValueList)

            ' This is the band B row that carries Quota_Borne, quantity and amount for this quota.
            row = rowQta.ChildBands(0).Rows(0)

            ' For AppliVLePass, Quota_Borne holds a reader id, which is shown in Lecteur_Id. For
            ' every other application it is a bit field, and column BornesN receives
            ' IsBitTrue(Quota_Borne, N).
            If nAppli = VELRELIA.Global.Appli.AppliVLePass Then
                row.Cells("Lecteur_Id").Value = row.Cells("Quota_Borne").Value
            Else
                ' Traitement de l'affichage des bornes
                If nNbBorne > 0 Then
                    For nIndice = 1 To nNbBorne
                        sColValues = "Bornes" & nIndice.ToString
                        row.Cells(sColValues).Value = VELRELIA.Conversion.Convert.IsBitTrue(CInt(row.Cells("Quota_Borne").Value), nIndice)
                    Next
                End If
            End If

            ' AfficheBornesQuota then sets the editor of each borne cell and writes its final
            ' value.
            AfficheBornesQuota(nAppli, row)

            ' Amounts arrive as text from the varchar cast. Numeric text is converted back with
            ' AmountToDecimal, and anything else, such as an empty amount, is left unchanged.
            If IsNumeric(rowQta.ChildBands(0).Rows(0).Cells("Quota_Mnt").Value) Then rowQta.ChildBands(0).Rows(0).Cells("Quota_Mnt").Value = Convert.AmountToDecimal(rowQta.ChildBands(0).Rows(0).Cells("Quota_Mnt").Value)
        Next

        ' UpdateData pushes the values written into the cells back to the bound rows.
        grdQuota.UpdateData()
    End Sub

    ''' <summary>
    ''' The loop covers only the unbound borne columns. They start at BoundColumnsCount and stop
    ''' before the trailing Lecteur_Id. With four bound columns and three bornes, Count is 8 and the
    ''' loop runs from 4 to 6.
    ''' </summary>
    Private Sub AfficheBornesQuota(ByVal _Appli_Id As Integer, ByVal _row As UltraGridRow)
        Dim nIndice As Integer
        Dim chk As Win.CheckEditor
        Dim eo As Win.UltraWinEditors.DefaultEditorOwnerSettings
        Dim nNbBorne As Integer
        Dim nIndice2 As Integer

        ' AppliVLePass uses a reader instead of bornes. An empty reader becomes 0, and every borne
        ' cell gets a blank text editor.
        If _Appli_Id = VELRELIA.Global.Appli.AppliVLePass Then
            If _row.Cells("Lecteur_Id").Value = "" Then _row.Cells("Lecteur_Id").Value = 0
            For nIndice = grdQuota.Bands(1).Columns.BoundColumnsCount To grdQuota.Bands(1).Columns.Count - 2
                eo = New Win.UltraWinEditors.DefaultEditorOwnerSettings
                eo.DataType = GetType(String)
                Dim ew As New Win.EditorWithText(New Win.UltraWinEditors.DefaultEditorOwner(eo))
                _row.Cells(nIndice).Editor = ew
                _row.Cells(nIndice).Value = ""
            Next
            Return
        End If

        ' Application 0 leaves nNbBorne at 0, so every borne cell is blanked.
        If _Appli_Id <> 0 Then nNbBorne = ListAppli(_Appli_Id).Appli_Nb_Bornes_Used

        For nIndice = grdQuota.Bands(1).Columns.BoundColumnsCount To grdQuota.Bands(1).Columns.Count - 2
            ' nIndice2 is the 1-based borne number of the current column, matching the N in
            ' BornesN.
            nIndice2 += 1

            eo = New Win.UltraWinEditors.DefaultEditorOwnerSettings

            ' Columns beyond the application's own borne count show blank text instead of a
            ' checkbox. An application using 2 of 3 bornes gets a blank B3.
            If nIndice2 > nNbBorne Then
                eo.DataType = GetType(String)
                Dim ew As New Win.EditorWithText(New Win.UltraWinEditors.DefaultEditorOwner(eo))
                _row.Cells(nIndice).Editor = ew
                _row.Cells(nIndice).Value = ""
            Else
                eo.DataType = GetType(Boolean)
                chk = New Win.CheckEditor(New Win.UltraWinEditors.DefaultEditorOwner(eo))

                chk.CheckAlign = ContentAlignment.MiddleCenter

                If Not IsDBNull(_row.Cells("Quota_Borne").Value) Then
                    _row.Cells(nIndice).Value = VELRELIA.Conversion.Convert.IsBitTrue(CInt(_row.Cells("Quota_Borne").Value), nIndice2)
                Else
                    ' A quota with no Quota_Borne value shows every used borne as checked.
                    _row.Cells(nIndice).Value = True
                End If

                _row.Cells(nIndice).Editor = chk
            End If
        Next

        ' Non-VLePass rows have no reader, so Lecteur_Id is cleared.
        _row.Cells("Lecteur_Id").Value = ""
    End Sub

    ''' <summary>
    ''' Checks rows one by one, in the order shown. The first failing check focuses the offending
    ''' cell and returns False. A row that passes is then compared with other rows of the same
    ''' application and usage, to reject duplicate borne sets.
    ''' </summary>
    Private Function IsSaisieValideQuota() As Boolean
        Dim bandOpp As UltraGridBand = grdQuota.Bands(0)
        Dim rowQta As UltraGridRow
        Dim ColNum As Integer
        Dim ColQte As Integer
        Dim Borne As Integer

        For Each rowQta In grdQuota.Rows
            If rowQta.Cells("Appli_Id").Text = String.Empty Then
                grdQuota.CellFocus(rowQta.Cells("Appli_Id"), "Indiquez sur quelle application sera affecté ce quota")
                Return False
            End If

            ' Quota_Usage may be empty only for AppliCareThHand.
            If rowQta.Cells("Quota_Usage").Text.Trim = String.Empty And rowQta.Cells("Appli_Id").Value <> VELRELIA.Global.Appli.AppliCareThHand Then
                grdQuota.CellFocus(rowQta.Cells("Quota_Usage"), "Indiquez sur quel repas sera affecté ce quota")
                Return False
            End If

            ' Dates are required only when no frequency is chosen. Equal start and end dates pass,
            ' and only a start after the end is refused.
            If rowQta.Cells("Quota_Frequence").Text = String.Empty Then
                If IsDBNull(rowQta.Cells("Quota_Debut").Value) Then
                    grdQuota.CellFocus(rowQta.Cells("Quota_Debut"), "Une date valide doit être saisie")
                    Return False
                ElseIf IsDBNull(rowQta.Cells("Quota_Fin").Value) Then
                    grdQuota.CellFocus(rowQta.Cells("Quota_Fin"), "Une date valide doit être saisie")
                    Return False
                ElseIf rowQta.Cells("Quota_Debut").Value > rowQta.Cells("Quota_Fin").Value Then
                    grdQuota.CellFocus(rowQta.Cells("Quota_Debut"), "La date de fin de quota ne peut être inférieure à la date de début")
                    Return False
                End If
            End If

            ' Either a quantity or an amount is required. For AppliActivRepas the amount must stay
            ' empty. Both failures put the quantity cell in edit mode without a message.
            If rowQta.ChildBands(0).Rows(0).Cells("Quota_Qte").Text.Trim = String.Empty And rowQta.ChildBands(0).Rows(0).Cells("Quota_Mnt").Text.Trim = String.Empty Then
                rowQta.ChildBands(0).Rows(0).Cells("Quota_Qte").Activate()
                grdQuota.PerformAction(Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                Return False
            ElseIf rowQta.Cells("Appli_Id").Value = VELRELIA.Global.Appli.AppliActivRepas AndAlso rowQta.ChildBands(0).Rows(0).Cells("Quota_Mnt").Text.Trim <> String.Empty Then
                rowQta.ChildBands(0).Rows(0).Cells("Quota_Qte").Activate()
                grdQuota.PerformAction(Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                Return False
            End If

            ' These filters leave visible only the rows with the same application and usage text
            ' as the current row. FilteredInRowCount counts those rows.
            bandOpp.ColumnFilters("Appli_Id").FilterConditions.Add(Win.UltraWinGrid.FilterComparisionOperator.Equals, rowQta.Cells("Appli_Id").Text)
            bandOpp.ColumnFilters("Quota_Usage").FilterConditions.Add(Win.UltraWinGrid.FilterComparisionOperator.Equals, rowQta.Cells("Quota_Usage").Text)

            ' Vérification qu'il n'y a pas une borne identique
            If grdQuota.Rows.FilteredInRowCount > 1 Then
                ColNum = 0
                ColQte = 0
                Borne = 0

                ' Each pair of visible rows is compared once by QuotaBornes. With three visible
                ' rows, the pairs are (0,1), (0,2) and (1,2).
                For ColNum = 0 To grdQuota.Rows.FilteredInRowCount - 1
                    Borne = QuotaBornes(grdQuota.Rows.GetRowAtVisibleIndex(ColNum))

                    For ColQte = ColNum + 1 To grdQuota.Rows.FilteredInRowCount - 1
                        If Borne = QuotaBornes(grdQuota.Rows.GetRowAtVisibleIndex(ColQte)) Then
                            ' Filters are cleared before the message, so the grid shows all rows
                            ' again when focus returns to the current row.
                            grdQuota.Rows.ColumnFilters.ClearAllFilters()
                            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxExisteQuota"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            rowQta.Activate()
                            Return False
                        End If
                    Next
                Next
            End If

            ' Clearing after each row lets the next row's filters start from an unfiltered grid.
            grdQuota.Rows.ColumnFilters.ClearAllFilters()
        Next

        Return True
    End Function

#End Region

#End Region

End Class
