' Manages a host's quotas in the grdQuota grid and lists surcharges in grdMajoration, writing
' quota changes to the TSF_Quota table as SQL text built from grid cells. Each quota is shown as a
' parent row and a first child row. The parent holds application, dates, frequency and usage; the
' child holds quantity, amount and terminal selections. The insert, update and copy routines read
' the same cells and share QuotaBornes to pack the terminal checkboxes into one integer. The
' update and the copy to several hosts run inside one BDD transaction, opened before the first
' statement and committed after the last, and successful writes reload the list through
' SelectListeQuota.
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global
Imports VELRELIA.Affichage.Affichage
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

#Region " Déclaration des variables "

#Region " Tab Quota "

    'Private

#End Region

#Region " Tab Majoration "

#End Region

#End Region

#Region " Méthodes Formulaire "

#Region " Tab Quota "

#Region " Affichage "

    ''' <summary>
    ''' Inserts the quota in the grid's last top-level row for the current host (_Hote_Id); an empty
    ''' grid gives index -1 for that row. Values are appended in the same order as the column list,
    ''' so an added column needs a matching value in the same position. Quantity and amount come
    ''' from the row's first child row, and the amount goes through AmountToInteger before being
    ''' written.
    ''' </summary>
    Private Sub InsertQuota()

        Dim Row As UltraGridRow
        Dim sQuery As String

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        'Renseigner la ligne du quota
        Row = Me.grdQuota.Rows(Me.grdQuota.Rows.Count - 1)

        'Insertion requete
        sQuery = "INSERT INTO TSF_Quota "
        sQuery = sQuery & "(Quota_Id, Hote_Id, Appli_Id, Quota_Debut, Quota_Fin, Quota_Frequence, Quota_Qte, Quota_Mnt, Quota_Usage, Quota_Borne) "
        sQuery = sQuery & "VALUES ("
        sQuery = sQuery & "NextId('TSF_Quota'), "
        sQuery = sQuery & Me._Hote_Id & ", "
        sQuery = sQuery & Row.Cells("Appli_Id").Value() & ", "

        ' A DBNull cell is written as SQL Null; otherwise the date is formatted by ToDateBDD for
        ' the query text. The same pattern repeats for the end date, frequency, quantity and
        ' amount.
        If IsDBNull(Row.Cells("Quota_Debut").Value) Then
            sQuery = sQuery & "Null, "
        Else
            sQuery = sQuery & Conversion.Convert.ToDateBDD(Row.Cells("Quota_Debut").Value) & ", "
        End If
        If IsDBNull(Row.Cells("Quota_Fin").Value) Then
            sQuery = sQuery & "Null, "
        Else
            sQuery = sQuery & Conversion.Convert.ToDateBDD(Row.Cells("Quota_Fin").Value) & ", "
        End If
        If IsDBNull(Row.Cells("Quota_Frequence").Value) Then
            sQuery = sQuery & "Null, "
        Else
            sQuery = sQuery & Row.Cells("Quota_Frequence").Value & ", "
        End If

        If IsDBNull(Row.ChildBands(0).Rows(0).Cells("Quota_Qte").Value()) Then
            sQuery = sQuery & "Null, "
        Else
            sQuery = sQuery & Row.ChildBands(0).Rows(0).Cells("Quota_Qte").Value() & ", "
        End If
        If IsDBNull(Row.ChildBands(0).Rows(0).Cells("Quota_Mnt").Value()) Then
            sQuery = sQuery & "Null, "
        Else
            sQuery = sQuery & Conversion.Convert.AmountToInteger(Row.ChildBands(0).Rows(0).Cells("Quota_Mnt").Value()) & ", "
        End If

        sQuery = sQuery & Row.Cells("Quota_Usage").Value() & ", "

        ' Terminal selections are stored as the single integer built by QuotaBornes.
        sQuery = sQuery & QuotaBornes(Row) & " "

        sQuery = sQuery & ")"

        If Not BDD.ExecuteInsert(sQuery) Then
            Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Else
            ' The grid is reloaded from the database only when the insert succeeded.
            SelectListeQuota()
        End If

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Writes back every top-level quota row whose own cells or first child row changed, all inside
    ''' one transaction. Unchanged rows are skipped, so an untouched grid commits an empty
    ''' transaction and still reloads the list.
    ''' </summary>
    Private Sub UpdateQuota()

        Dim Row As UltraGridRow

        Dim sQuery As String

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        ' The connection is opened and a transaction started before the loop; a failure at either
        ' step shows the database error and no statement is sent.
        If Not BDD.Open() Then
            Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not BDD.BeginTransaction(False) Then
            Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Else

            With Me.grdQuota
                For Each Row In Me.grdQuota.Rows
                    ' A change in either the parent row or its detail child row triggers the
                    ' update. The WHERE clause identifies the record by the Quota_Id cell text.
                    If Row.DataChanged Or Row.ChildBands(0).Rows(0).DataChanged Then

                        'Mettre à jour la ligne si modifiée
                        sQuery = "UPDATE TSF_Quota "
                        sQuery = sQuery & "SET "
                        sQuery = sQuery & "Appli_Id = " & Row.Cells("Appli_Id").Value() & ", "
                        If IsDBNull(Row.Cells("Quota_Debut").Value) Then
                            sQuery = sQuery & "Quota_Debut = Null, "
                        Else
                            sQuery = sQuery & "Quota_Debut = " & Conversion.Convert.ToDateBDD(Row.Cells("Quota_Debut").Value) & ", "
                        End If
                        If IsDBNull(Row.Cells("Quota_Fin").Value) Then
                            sQuery = sQuery & "Quota_Fin = Null, "
                        Else
                            sQuery = sQuery & "Quota_Fin = " & Conversion.Convert.ToDateBDD(Row.Cells("Quota_Fin").Value) & ", "
                        End If
                        If IsDBNull(Row.Cells("Quota_Frequence").Value) Then
                            sQuery = sQuery & "Quota_Frequence = Null, "
                        Else
                            sQuery = sQuery & "Quota_Frequence = " & Row.Cells("Quota_Frequence").Value() & ", "
                        End If
                        If IsDBNull(Row.ChildBands(0).Rows(0).Cells("Quota_Qte").Value()) Then
                            sQuery = sQuery & "Quota_Qte = Null, "
                        Else
                            sQuery = sQuery & "Quota_Qte = " & Row.ChildBands(0).Rows(0).Cells("Quota_Qte").Value() & ", "
                        End If
                        If IsDBNull(Row.ChildBands(0).Rows(0).Cells("Quota_Mnt").Value()) Then
                            sQuery = sQuery & "Quota_Mnt = Null, "
                        Else
                            sQuery = sQuery & "Quota_Mnt = " & Conversion.Convert.AmountToInteger(Row.ChildBands(0).Rows(0).Cells("Quota_Mnt").Value()) & ", "
                        End If
                        sQuery = sQuery & "Quota_Usage = " & Row.Cells("Quota_Usage").Value() & ", "
                        sQuery = sQuery & "Quota_Borne = " & QuotaBornes(Row) & " "
                        sQuery = sQuery & "WHERE Quota_Id = " & Row.Cells("Quota_Id").Text & " "
                        If Not BDD.ExecuteUpdate(sQuery, False) Then
                            ' On the first failing statement the error is shown, the cursor
                            ' restored and the method returns before the commit, so later changed
                            ' rows are not sent.
                            Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                            Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)
                            Exit Sub
                        End If

                    End If
                Next
            End With

            If Not BDD.CommitTransaction(False) Then
                Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            Else
                If Not BDD.Close() Then
                    Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    Exit Sub
                End If

                ' The list is reloaded only after both the commit and Close succeed.
                SelectListeQuota()
            End If

        End If

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Deletes the quota of the first selected grid row by its Quota_Id, so at least one row must
    ''' be selected.
    ''' </summary>
    Private Sub DeleteQuota()

        Dim sQuery As String

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        sQuery = "DELETE "
        sQuery = sQuery & "FROM TSF_Quota "
        sQuery = sQuery & "WHERE Quota_Id = " & Me.grdQuota.Selected.Rows(0).Cells("Quota_Id").Text & " "

        If Not BDD.ExecuteDelete(sQuery) Then
            Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Else
            ' The active row is saved before the reload and restored after it, so the user's
            ' position in the grid can be brought back once the rows are rebuilt.
            Me.grdQuota.ActiveRowSave()
            Me.SelectListeQuota()
            Me.grdQuota.ActiveRowRestaure()
        End If

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Packs the checked terminal checkboxes of the row's detail child into a bit field, where
    ''' checkbox BornesN sets bit N-1. For example, with three terminals used and Bornes1 and
    ''' Bornes3 checked, the result is 1 + 4 = 5. The number of checkboxes read comes from ListAppli
    ''' for the row's application; when that number is 0 the result is 0.
    ''' </summary>
    Private Function QuotaBornes(ByVal Row As UltraGridRow) As Integer

        Dim Appli_Id As Integer
        Dim Nb_Bornes As Integer
        Dim Borne As String
        Dim iBorne As Integer

        'Récupération des bornes sélectionnées
        Appli_Id = Me.grdQuota.Rows(Row.Index).Cells("Appli_Id").Value()
        ' The application id is read through Row.Index among the grid's top-level rows, so Row
        ' must be a top-level quota row. For application 6 the value stored is the detail row's
        ' Lecteur_Id instead of a bit field.
        If Appli_Id = 6 Then    'Lecteur
            QuotaBornes = Row.ChildBands(0).Rows(0).Cells("Lecteur_Id").Value()
        Else
            Nb_Bornes = ListAppli(Appli_Id).Appli_Nb_Bornes_Used
            If Nb_Bornes > 0 Then
                For iBorne = 1 To Nb_Bornes
                    Borne = "Bornes" & iBorne.ToString
                    If CBool(Row.ChildBands(0).Rows(0).Cells(Borne).Value()) Then
                        ' Each iBorne is visited once, so each bit is added at most once and the
                        ' sum equals a bitwise OR of the checked positions.
                        QuotaBornes += 2 ^ (iBorne - 1)
                    End If
                Next
            Else
                QuotaBornes = 0
            End If
        End If

    End Function

    ''' <summary>
    ''' Deletes this host's quotas whose end date lies before today. ToShortDateString drops the
    ''' time, so a quota ending today is kept. Rows with a Null Quota_Fin do not satisfy the SQL
    ''' comparison and are kept as well.
    ''' </summary>
    Private Sub NettoyerQuota()

        Dim sQuery As String

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        sQuery = "DELETE "
        sQuery = sQuery & "FROM TSF_Quota "
        sQuery = sQuery & "WHERE Hote_Id = " & Me._Hote_Id & " "
        sQuery = sQuery & "AND Quota_Fin < " & Conversion.Convert.ToDateBDD(Now.ToShortDateString()) & " "

        If Not BDD.ExecuteDelete(sQuery) Then
            Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Else
            'Mise à jour du Grid
            Me.SelectListeQuota()
        End If

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Copies the selected quota to each host id in sHoteSelect, a comma-separated string. One new
    ''' TSF_Quota row is inserted per host inside one transaction, and the main progress bar
    ''' advances after each insert.
    ''' </summary>
    Private Sub PropagerQuota()

        Dim sQuery As String
        Dim aHote_Id As String()
        Dim Row As UltraGridRow
        Dim i As Integer
        Dim iAvance As Decimal

        'Récupérer tous les hotes
        i = 0
        aHote_Id = Me.sHoteSelect.Split(CChar(","))

        If Not BDD.Open Then
            Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction(False) Then
            Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Else

            fMain.ProgressBar.Visible = True

            'Pour chacun des hotes
            For i = 0 To aHote_Id.Length - 1

                ' If a detail child row is selected, its parent quota row is used, so the same
                ' source quota is copied to every host.
                Row = Me.grdQuota.Selected.Rows(0)
                If Row.HasParent Then
                    Row = Row.ParentRow
                End If

                'Mise ajour du quota
                sQuery = "INSERT INTO TSF_Quota "
                sQuery = sQuery & "(Quota_Id, Hote_Id, Appli_Id, Quota_Debut, Quota_Fin, Quota_Frequence, Quota_Qte, Quota_Mnt, Quota_Usage, Quota_Borne) "
                sQuery = sQuery & "VALUES ("
                sQuery = sQuery & "NextId('TSF_Quota'), "
                sQuery = sQuery & aHote_Id(i) & ", "
                sQuery = sQuery & Row.Cells("Appli_Id").Value() & ", "
                If IsDBNull(Row.Cells("Quota_Debut").Value) Then
                    sQuery = sQuery & "Null, "
                Else
                    sQuery = sQuery & Conversion.Convert.ToDateBDD(Row.Cells("Quota_Debut").Value) & ", "
                End If
                If IsDBNull(Row.Cells("Quota_Fin").Value) Then
                    sQuery = sQuery & "Null, "
                Else
                    sQuery = sQuery & Conversion.Convert.ToDateBDD(Row.Cells("Quota_Fin").Value) & ", "
                End If
                If IsDBNull(Row.Cells("Quota_Frequence").Value) Then
                    sQuery = sQuery & "Null, "
                Else
                    sQuery = sQuery & Row.Cells("Quota_Frequence").Value & ", "
                End If
                If IsDBNull(Row.ChildBands(0).Rows(0).Cells("Quota_Qte").Value()) Then
                    sQuery = sQuery & "Null, "
                Else
                    sQuery = sQuery & Row.ChildBands(0).Rows(0).Cells("Quota_Qte").Value() & ", "
                End If
                If IsDBNull(Row.ChildBands(0).Rows(0).Cells("Quota_Mnt").Value()) Then
                    sQuery = sQuery & "Null, "
                Else
                    sQuery = sQuery & Conversion.Convert.AmountToInteger(Row.ChildBands(0).Rows(0).Cells("Quota_Mnt").Value()) & ", "
                End If
                sQuery = sQuery & Row.Cells("Quota_Usage").Value() & ", "
                sQuery = sQuery & QuotaBornes(Row) & " "
                sQuery = sQuery & ")"

                'Exécuter la requete
                If Not BDD.ExecuteInsert(sQuery, False) Then
                    Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                    ' On an insert failure the error is shown and StopTraitement is called before
                    ' leaving, skipping the commit.
                    StopTraitement()
                    Exit Sub
                End If

                ' The cancel flag is checked after each host's insert. AnnulePropager handles the
                ' cancelled case and the method returns without committing.
                If TraitementAnnule Then
                    AnnulePropager()
                    Exit Sub
                End If

                'Augmenter la barre de progrès
                iAvance += (100 / aHote_Id.Length)
                ' Each host adds 100 divided by the host count; with 3 hosts the label reads
                ' 33.3%, 66.7% and then 100.0%.
                fMain.ProgressBar.Position = iAvance
                fMain.ProgressBar.LabelMessage = iAvance.ToString("0.0") & "%"

            Next

            fMain.ProgressBar.Visible = False

            If Not BDD.CommitTransaction(False) Then
                Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            ElseIf Not BDD.Close() Then
                Windows.Forms.MessageBox.Show(BDD.ErrorMessage, Application.ProductName, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            End If

        End If

        ' StopTraitement also runs when opening the connection or starting the transaction failed,
        ' not only after a completed copy.
        StopTraitement()

    End Sub

    ''' <summary>
    ''' Adds a display column Reste at visible position 3 and fills it for each quota with the state
    ''' returned by Journal.GetEtatQuota for the current time and this host.
    ''' </summary>
    Private Sub CalculQuota()

        Dim Row As UltraGridRow
        Dim Montant As Integer

        Me.grdQuota.Bands(0).Columns.Add("Reste", "Etat quota")
        Me.grdQuota.Bands(0).Columns("Reste").DataType = GetType(System.String)
        Me.grdQuota.Bands(0).Columns("Reste").Header.VisiblePosition = 3

        For Each Row In Me.grdQuota.Rows

            'Calculer l'état du quota
            If IsDBNull(Row.ChildBands(0).Rows(0).Cells("Quota_Mnt").Value) Then
                ' With no amount, the DBNull cell is passed through unchanged. Otherwise the
                ' trimmed amount text is first converted with AmountToInteger, the same conversion
                ' used when writing quotas.
                Row.Cells("Reste").Value = [Global].Journal.GetEtatQuota(Now, Me._Hote_Id, CInt(Row.Cells("Appli_Id").Value()), CInt(Row.Cells("Quota_Usage").Value), Row.Cells("Quota_Frequence").Value, Row.Cells("Quota_Debut").Value, Row.Cells("Quota_Fin").Value, Row.ChildBands(0).Rows(0).Cells("Quota_Qte").Value, Row.ChildBands(0).Rows(0).Cells("Quota_Mnt").Value, Row.ChildBands(0).Rows(0).Cells("Quota_Borne").Value)
            Else
                Montant = Convert.AmountToInteger(Row.ChildBands(0).Rows(0).Cells("Quota_Mnt").Value.ToString.Trim)
                Row.Cells("Reste").Value = [Global].Journal.GetEtatQuota(Now, Me._Hote_Id, CInt(Row.Cells("Appli_Id").Value()), CInt(Row.Cells("Quota_Usage").Value), Row.Cells("Quota_Frequence").Value, Row.Cells("Quota_Debut").Value, Row.Cells("Quota_Fin").Value, Row.ChildBands(0).Rows(0).Cells("Quota_Qte").Value, Montant, Row.ChildBands(0).Rows(0).Cells("Quota_Borne").Value)
            End If

            'Afficher l'état du quota
            If Row.Cells("Reste").Value = "Quota atteint" Then
                ' Only the exact text "Quota atteint" turns the cell red; any other state is shown
                ' green, both with white text.
                Row.Cells("Reste").Appearance.BackColor = Drawing.Color.Red
            Else
                Row.Cells("Reste").Appearance.BackColor = Drawing.Color.Green
            End If
            Row.Cells("Reste").Appearance.ForeColor = Drawing.Color.White

        Next

        Me.grdQuota.UpdateData()

        ' Disabling the button prevents a second run, which would add the Reste column again to
        ' the same band.
        Me.cmdCalculQuota.Enabled = False

    End Sub

#End Region

#End Region

#Region " Tab Majoration "
#Region " Affichage "

    ''' <summary>
    ''' Loads every surcharge from TSC_Majoration into grdMajoration, ordered by application and
    ''' then usage. A constant Selection column is added to serve as the row checkbox.
    ''' </summary>
    Private Sub SelectListeMajoration()

        'Déclaration variable
        Dim sQuery As String
        Dim ds As New DataSet

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Attente)

        'Créer la requete
        sQuery = "SELECT Majoration_Id, False::boolean As Selection, Appli_Id, Majoration_Usage, Majoration_Lib, Majoration_Objet, Majoration_Montant, Majoration_Type"
        sQuery &= " FROM TSC_Majoration "
        sQuery &= " ORDER BY Appli_Id, Majoration_Usage"

        'Exécuter la requete
        Me.grdMajoration.BeginUpdate()
        ' Filling, layout changes, host list loading and selection display all happen between
        ' BeginUpdate and EndUpdate, so the grid repaints once after all of them.
        Me.grdMajoration.RempliGrid(sQuery, True, False, False, False)
        Me.ModifGridMajoration()
        Me.SelectListeHoteMajoration()
        Me.grdMajoration.ShowSelect("Selection")

        Me.grdMajoration.EndUpdate()

        ' Editing is enabled only when at least one surcharge was loaded.
        Me.BoutonsMajoration.Modification = (Me.grdMajoration.Rows.Count > 0)

        Windows.Forms.Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

#End Region
#End Region

#End Region

End Class
