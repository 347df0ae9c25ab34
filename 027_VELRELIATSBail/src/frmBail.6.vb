' Manages the grid of host-to-Bail assignments (grdAffectation) and the deposits (cautions)
' attached to them: it changes or removes assignments, adds hosts to the grid, and cashes or
' cancels deposits through journal entries. Each database write follows one pattern. It opens BDD,
' begins a transaction, builds one SQL statement per affected grid row from cell values, commits
' and closes, then calls SelectListeAffectation so the grid reloads from the database. A failed
' step shows BDD.ErrorMessage and jumps to the Fin label, which only resets the cursor. An
' assignment row is identified by the triple Hote_Id, Bail_Id and Caution_Id.
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global.Variables

Partial Public Class frmBail
    Inherits Forms.FormTS

#Region "Déclaration des variables globales"

#End Region

#Region "Procédures privées"

    ''' <summary>
    ''' Saves Bail changes made in grdAffectation. Only rows flagged DataChanged produce an UPDATE,
    ''' and all of them are committed together in one transaction after the loop.
    ''' </summary>
    Private Sub UpdateAffectation()
        Dim sSQL As String

        ' The wait cursor stays set until the Fin label, which every exit path reaches.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' The transaction is begun before any row is written, so the updates of all changed rows
        ' are committed together at the end rather than one by one.
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdAffectation.Rows
            ' Unchanged rows are skipped, so an edited grid with 10 rows but 2 edits sends only 2
            ' UPDATE statements.
            If row.DataChanged Then
                ' Mise à jour d'une affectation
                ' -----------------------------

                ' Création de la requete de mise à jour
                ' -------------------------------------

                ' Table
                ' -----
                sSQL = "UPDATE BAI_HoteBail "
                sSQL = sSQL & "SET "

                ' Nouveau Bail
                ' -------------
                sSQL = sSQL & vbTab & "Bail_Id = " & row.Cells("Bail_Id").Value & " "

                ' Conditions
                ' ----------
                sSQL = sSQL & "WHERE Hote_Id = " & row.Cells("Hote_Id").Value & " "
                ' The record is found by its previous Bail_Id kept in Bail_Id_Old, because the
                ' Bail_Id cell already holds the new value set in the SET clause. Matching on the
                ' new value would find nothing.
                sSQL = sSQL & vbTab & "AND Bail_Id = " & row.Cells("Bail_Id_Old").Value & " "
                sSQL = sSQL & vbTab & "AND Caution_Id = " & row.Cells("Caution_Id").Value & " "

                ' Cell values are placed in the text without quotes, so all three key cells must
                ' hold numbers. IsSaisieValideAffectation is what reports a row whose Bail_Id is
                ' blank.
                If Not BDD.ExecuteUpdate(sSQL, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If
            End If

        Next

        ' Commit runs only after the loop ends without a failed UPDATE.
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Rafraichissement de l'afffichage
        SelectListeAffectation()

' Common exit reached on success and after any error message.
Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
    End Sub

    ''' <summary>
    ''' Removes the selected assignments from BAI_HoteBail in one transaction while advancing the
    ''' grid's progress bar. It also builds a TSC_Caution delete for rows whose deposit is not
    ''' cashed.
    ''' </summary>
    Private Sub DeleteAffectation()
        ' Running percentage shown on the progress bar. It starts at zero because a Decimal local
        ' is zero-initialised.
        Dim Progress As Decimal
        Dim sSQL As String = ""

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Initialisation de la barre de progression
        ' -----------------------------------------
        grdAffectation.ProgressBar.Position = 0
        grdAffectation.ProgressBar.Visible = True

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdAffectation.Selected.Rows
            ' Rows whose deposit is cashed but not yet returned fall into the empty branch and are
            ' left in place. Every other selected row has its assignment deleted.
            If row.Cells("Caution_Encaisse").Value And Not row.Cells("Caution_Rendue").Value Then
            Else

                ' Suppression de l'affectation
                ' -----------------------------

                ' Création de la requete de suppression
                ' -------------------------------------

                ' Table
                ' -----
                sSQL = "DELETE "
                sSQL = sSQL & "FROM BAI_HoteBail "

                ' Conditions
                ' ----------
                sSQL = sSQL & "WHERE Hote_Id = " & row.Cells("Hote_Id").Value & " "
                ' The delete uses the row's current Bail_Id cell. Unlike UpdateAffectation, it
                ' does not use Bail_Id_Old.
                sSQL = sSQL & vbTab & "AND Bail_Id = " & row.Cells("Bail_Id").Value & " "
                sSQL = sSQL & vbTab & "AND Caution_Id = " & row.Cells("Caution_Id").Value & " "

                If Not BDD.ExecuteDelete(sSQL) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If

                ' On teste si la caution n'est pas encaissée
                ' ------------------------------------------
                If Not row.Cells("Caution_Encaisse").Value Then

                    ' Suppression de la caution
                    ' -------------------------

                    ' Création de la requete de suppression
                    ' -------------------------------------

                    ' Table
                    ' -----
                    sSQL = "DELETE "
                    sSQL = sSQL & "FROM TSC_Caution "

                    ' Conditions
                    ' ----------
                    sSQL = sSQL & "WHERE Caution_Id = " & row.Cells("Caution_Id").Value & " "

                End If ' Fin du test
            End If

            ' Incrémentation de la barre de progression
            ' -----------------------------------------
            Progress = Progress + 100 / grdAffectation.Selected.Rows.Count
            ' The Decimal is rounded to an integer for the bar position, while the label keeps one
            ' decimal place.
            grdAffectation.ProgressBar.Position = CType(Progress, Int32)
            grdAffectation.ProgressBar.LabelMessage = Progress.ToString("0.0") & "%"

        Next

        ' Suppression des cautions
        ' ------------------------

        ' Fermeture de la barre de progression
        ' ------------------------------------
        grdAffectation.ProgressBar.Visible = False

        If Not BDD.ExecuteDelete(sSQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Rafraichissement de l'afffichage
        SelectListeAffectation()

Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
    End Sub

#End Region

#Region "Liste valeurs"

    ''' <summary>
    ''' Loads every Bail id and label, ordered by label, into the ListBail value list and into
    ''' cboBailAffecte. It then preselects the first entry so the combo never starts empty when data
    ''' exists.
    ''' </summary>
    Private Sub SelectValueListBail()
        Dim sSQL As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        sSQL = "SELECT Bail_Id, Bail_Lib "
        sSQL = sSQL & "FROM BAI_Bail "
        sSQL = sSQL & "ORDER BY Bail_Lib "

        ' RempliValueList maps Bail_Id as the stored value and Bail_Lib as the displayed text.
        ListBail = VELRELIA.Global.Controls.RempliValueList(sSQL, "Bail_Id", "Bail_Lib")
        VELRELIA.Global.Controls.RempliCombo(ListBail, cboBailAffecte)

        ' Guarded by the row count so an empty BAI_Bail table leaves the combo with no selection
        ' instead of indexing a missing row.
        If cboBailAffecte.Rows.Count > 0 Then cboBailAffecte.SelectedRow = cboBailAffecte.Rows(0)

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
    End Sub

#End Region

#Region "Gestion des hotes"

    ''' <summary>
    ''' Appends one host to grdAffectation from its TSF_Hote record, with both deposit flags set to
    ''' false.
    ''' </summary>
    Private Sub AjouteHote(ByVal Hote_Id As Integer)
        Dim sSQL As String
        Dim dsHote As DataSet

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' Récupératon des informations pour l'hôte
        ' ----------------------------------------

        ' Création de la commande de sélection
        ' ------------------------------------

        ' Colonnes à retourner
        ' --------------------
        sSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Carte, TSF_Hote.Etab_Id "

        ' Tables
        ' ------
        sSQL = sSQL & "FROM TSF_Hote "

        ' Conditions
        ' ----------
        sSQL = sSQL & "WHERE TSF_Hote.Hote_Id = " & Hote_Id & " "

        dsHote = New DataSet
        ' No transaction or BDD.Open here. The single SELECT is executed directly.
        If Not BDD.ExecuteSelect(sSQL, "Liste", dsHote) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Chargement de la grille
            ' -----------------------
            grdAffectation.Bands(0).AddNew()
            ' The first result row is read without a count check, so Hote_Id must exist in
            ' TSF_Hote for this to succeed.
            grdAffectation.Rows(grdAffectation.Rows.Count - 1).Cells("Hote_Id").Value = dsHote.Tables(0).Rows(0)("Hote_Id")
            grdAffectation.Rows(grdAffectation.Rows.Count - 1).Cells("Hote_EleNom").Value = dsHote.Tables(0).Rows(0)("Hote_EleNom")
            grdAffectation.Rows(grdAffectation.Rows.Count - 1).Cells("Hote_ElePre").Value = dsHote.Tables(0).Rows(0)("Hote_ElePre")
            grdAffectation.Rows(grdAffectation.Rows.Count - 1).Cells("Hote_Carte").Value = dsHote.Tables(0).Rows(0)("Hote_Carte")
            grdAffectation.Rows(grdAffectation.Rows.Count - 1).Cells("Etab_Id").Value = dsHote.Tables(0).Rows(0)("Etab_Id")
            ' A new assignment starts with its deposit neither cashed nor returned.
            grdAffectation.Rows(grdAffectation.Rows.Count - 1).Cells("Caution_Encaisse").Value = False
            grdAffectation.Rows(grdAffectation.Rows.Count - 1).Cells("Caution_Rendue").Value = False
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
    End Sub

    ''' <summary>
    ''' Adds several hosts to grdAffectation from a comma-separated id list. It fetches all new
    ''' hosts in one query and selects each added row.
    ''' </summary>
    Private Sub AjouteHotes(ByVal lstHotes As String)
        Dim sSQL As String
        Dim Progress As Decimal
        Dim dsHote As DataSet
        Dim hoteRow As DataRow
        Dim tabHotes() As String
        Dim dtAffectation As DataTable
        Dim drExistants() As DataRow
        Dim Hote As String
        Dim idHote As Integer

        ' Lets pending window messages be processed before the wait cursor is set and the work
        ' starts.
        Application.DoEvents()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        Dim lstNouveaux As String = ""

        ' Liste des hôtes absents de la grille
        ' ------------------------------------
        dtAffectation = CType(grdAffectation.DataSource, DataTable)
        ' RemoveEmptyEntries drops the gaps left by doubled or trailing commas. For example,
        ' "12,,7,abc," becomes {"12","7","abc"}.
        tabHotes = lstHotes.Split(New String() {","}, StringSplitOptions.RemoveEmptyEntries)
        For Each Hote In tabHotes
            ' Seuls les identifiants numériques sont retenus
            If Integer.TryParse(Hote, idHote) Then
                ' A token is kept only if it parses as an integer and no grid row already has that
                ' Hote_Id. With 7 already in the grid, {"12","7","abc","12"} gives lstNouveaux =
                ' "12,12".
                drExistants = dtAffectation.Select("Hote_Id = " & Hote)
                ' A duplicate id in the input is not filtered here, because the check looks at the
                ' grid and not at lstNouveaux. The IN clause still returns that host only once.
                If drExistants.Length = 0 Then
                    ' The comma is added only between ids, so the list never starts with a
                    ' separator.
                    If lstNouveaux.Length > 0 Then
                        lstNouveaux = lstNouveaux & ","
                    End If
                    lstNouveaux = lstNouveaux & Hote
                End If
            End If
        Next

        ' If every id was invalid or already present, nothing is queried and the grid is left
        ' untouched.
        If lstNouveaux.Length > 0 Then

            ' Récupératon des informations pour les hôtes
            ' -------------------------------------------

            ' Création de la commande de sélection
            ' ------------------------------------

            ' Colonnes à retourner
            ' --------------------
            sSQL = "SELECT TSF_Hote.Hote_Id, TSF_Hote.Etab_Id, TSF_Hote.Hote_Carte, TSF_Hote.Hote_Mode, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, "
            ' The Division join is a LEFT JOIN, so hosts without a division are still returned.
            sSQL = sSQL & vbTab & "TSF_Division.Division_Divcod "

            ' Tables
            ' ------
            sSQL = sSQL & " FROM TSF_Hote "
            sSQL = sSQL & vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "

            ' Conditions
            ' ----------
            sSQL = sSQL & " WHERE TSF_Hote.Hote_Id IN (" & lstNouveaux & ") "

            dsHote = New DataSet
            If Not BDD.ExecuteSelect(sSQL, "Liste", dsHote) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                ' Mise à jour de la grille
                ' ------------------------
                grdAffectation.BeginUpdate()

                ' Initialisation de la barre de progression
                ' -----------------------------------------
                grdHote.ProgressBar.Position = 0
                grdHote.ProgressBar.Visible = True

                For Each hoteRow In dsHote.Tables(0).Rows

                    ' Chargement de la grille
                    ' -----------------------
                    With grdAffectation.Bands(0).AddNew()
                        .Cells("Hote_Id").Value = hoteRow("Hote_Id")
                        .Cells("Etab_Id").Value = hoteRow("Etab_Id")
                        .Cells("Hote_EleNom").Value = hoteRow("Hote_EleNom")
                        .Cells("Hote_ElePre").Value = hoteRow("Hote_ElePre")
                        .Cells("Hote_Carte").Value = hoteRow("Hote_Carte")
                        .Cells("Caution_Encaisse").Value = False
                        .Cells("Caution_Rendue").Value = False
                        ' Each added row is selected, so the newly added hosts form the grid's
                        ' current selection afterwards.
                        .Selected = True
                    End With

                    ' Incrémentation de la barre de progression
                    ' -----------------------------------------
                    Progress = Progress + 100 / dsHote.Tables(0).Rows.Count
                    grdHote.ProgressBar.Position = CType(Progress, Int32)
                    grdHote.ProgressBar.LabelMessage = Progress.ToString("0.0") & "%"

                Next

                ' Fermeture de la barre de progression
                ' ------------------------------------
                grdHote.ProgressBar.Visible = False

                ' Mise à jour de la grille
                ' ------------------------
                grdAffectation.UpdateData()
                grdAffectation.EndUpdate()

            End If

        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

    End Sub

#End Region

#Region "Validation saisie"

    ''' <summary>
    ''' Returns False at the first row whose Bail_Id text is blank or whitespace, after putting
    ''' focus on that cell with the message "Saisie obligatoire". An empty grid returns True.
    ''' </summary>
    Private Function IsSaisieValideAffectation() As Boolean

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdAffectation.Rows
            ' Vérification Nouveau bail
            ' ---------------------
            If row.Cells("Bail_Id").Text.Trim.Equals(String.Empty) Then
                grdAffectation.CellFocus(row.Index, "Bail_Id", False, "Saisie obligatoire")
                Return False
            End If
        Next

        Return True
    End Function

#End Region

#Region "Gestion des cautions"

    ''' <summary>
    ''' Returns True when no journal entry exists for the deposit that has a Journal_Piece and no
    ''' Be_Id, Fqe_Id or Bfm_Id. These are the same conditions DeleteCaution uses to allow
    ''' cancelling. One or more such entries makes the result False.
    ''' </summary>
    Private Function IsCautionValidee(ByVal Caution_Id As Integer) As Boolean
        Dim sSQL As String = String.Empty
        Dim Caution As New DataSet

        ' Récupératon des informations pour la caution
        ' ---------------------------------------------

        ' Création de la commande de sélection
        ' ------------------------------------

        ' Colonnes à retourner
        ' --------------------
        sSQL = "SELECT TSC_Journal.Journal_Id "

        ' Tables
        ' ------
        sSQL = sSQL & "FROM TSC_Journal "
        ' The INNER JOIN keeps only journal lines that have an encashment record in
        ' TSC_JournalEncaiss.
        sSQL = sSQL & vbTab & "INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "

        ' Conditions
        ' ----------
        sSQL = sSQL & "WHERE TSC_Journal.Caution_Id = " & Caution_Id & " "
        sSQL = sSQL & vbTab & "AND TSC_JournalEncaiss.Be_Id IS Null "
        sSQL = sSQL & vbTab & "AND TSC_Journal.Journal_Piece IS NOT Null "
        sSQL = sSQL & vbTab & "AND TSC_Journal.Fqe_Id IS Null "
        sSQL = sSQL & vbTab & "AND TSC_Journal.Bfm_Id IS Null "

        ' When the query itself fails, the cursor is reset, the error is shown and True is
        ' returned.
        If Not BDD.ExecuteSelect(sSQL, "Caution", Caution) Then
            Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        End If

        Return Caution.Tables("Caution").Rows.Count = 0

    End Function

    ''' <summary>
    ''' Cashes the deposit of each selected row that is not yet cashed, by writing an encashment
    ''' journal entry for it. It stops at the first failed insert and then reloads the grid.
    ''' </summary>
    Private Sub InsertCautions(ByVal _DetailCredit As VELRELIA.Global.Journal.DetailCredit, ByVal _DetailEncaiss As VELRELIA.Global.Journal.DetailEncaiss, ByVal _Compte5_Id As Integer)
        Dim Compte4_Id As Integer

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdAffectation.Selected.Rows

            ' La caution ne doit pas encore être encaissée
            ' --------------------------------------------
            If row.Cells("Caution_Encaisse").Value Is DBNull.Value OrElse Not row.Cells("Caution_Encaisse").Value Then
                ' Encaissement de la caution
                ' --------------------------

                ' On récupére le compte 4 par défaut
                ' ----------------------------------
                Compte4_Id = VELRELIA.Global.Data.GetDefaultCompte(CType(row.Cells("Etab_Id").Value, Integer), VELRELIA.Global.CompteAffecte.Caution, 4)
                ' The same _DetailCredit object is reused for every row. Its credit account is
                ' overwritten just before each insert, so each entry uses its own row's account.
                _DetailCredit.Compte_Credit_Id = Compte4_Id
                ' Every row is cashed for the same amount, _DetailCredit.Mnt_Credit, against the
                ' same class-5 account, and is tied to that row's host and deposit ids.
                If Not VELRELIA.Global.Journal.InsertEncaiss(_DetailCredit, _DetailEncaiss, _Compte5_Id, _DetailCredit.Mnt_Credit, VELRELIA.Global.Journal.TypeEncaiss.Caution, CType(row.Cells("Hote_Id").Value, Integer), CType(row.Cells("Caution_Id").Value, Integer)) Then
                    Exit For
                End If

            End If

        Next

        ' The grid is reloaded even when the loop stopped early, so it shows which deposits were
        ' actually cashed.
        SelectListeAffectation()

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
    End Sub

    ''' <summary>
    ''' Cancels the cashing of the selected deposits in one transaction. For each eligible row it
    ''' resets TSC_Caution.Caution_Encaisse and deletes the journal lines carrying that row's
    ''' Journal_Piece.
    ''' </summary>
    Private Sub DeleteCaution()
        Dim sSQL As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.BeginTransaction() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Collects "last first" names of the selected rows that do not meet the cancellation
        ' conditions.
        Dim alNomPrenom As New ArrayList

        ' Pour chaque caution sélectionnée
        ' --------------------------------
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdAffectation.Selected.Rows

            ' La caution ne doit pas avoir été encaissée
            ' ------------------------------------------
            If Not IsDBNull(row.Cells("Journal_Piece").Value) _
            AndAlso IsDBNull(row.Cells("Be_Id").Value) _
            AndAlso IsDBNull(row.Cells("Fqe_Id").Value) _
            AndAlso IsDBNull(row.Cells("Bfm_Id").Value) Then

                ' Modification d'une caution
                ' ---------------------------

                ' Création de la requete de mise à jour
                ' -------------------------------------

                ' Table
                ' -----
                sSQL = "UPDATE TSC_Caution "
                sSQL = sSQL & "SET "

                ' Colonnes à mettre à jour
                ' ------------------------
                sSQL = sSQL & vbTab & "Caution_Encaisse = False "

                ' Conditions
                ' ----------
                sSQL = sSQL & "WHERE Caution_Id = " & row.Cells("Caution_Id").Value & " "

                ' The flag is reset before the journal delete, and both statements run inside the
                ' same transaction opened above.
                If Not BDD.ExecuteUpdate(sSQL, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If

                ' Suppression d'un journal
                ' ------------------------

                ' Création de la requete de suppression
                ' -------------------------------------

                ' Table
                ' -----
                sSQL = "DELETE "
                ' The journal lines are matched by piece number rather than by Caution_Id, so
                ' every line sharing that piece is removed.
                sSQL = sSQL & "FROM TSC_Journal "

                ' Conditions
                ' ----------
                sSQL = sSQL & "WHERE Journal_Piece = " & row.Cells("Journal_Piece").Value & " "

                If Not BDD.ExecuteDelete(sSQL, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If
            Else
                ' Ineligible rows are not modified. Only their displayed names are recorded.
                alNomPrenom.Add(row.Cells("Hote_Elenom").Text & " " & row.Cells("Hote_Elepre").Text)
            End If

        Next

        ' Commit happens once, after every selected row has been processed without error.
        If Not BDD.CommitTransaction() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        SelectListeAffectation()

Fin:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

    End Sub

#End Region

#Region "Gestion des paiement"

#Region "Encaissement"

    ''' <summary>
    ''' Looks up the journal entry of the deposit on the first selected row of grdAffectation and
    ''' reads its Journal_Id and Journal_Piece into locals.
    ''' </summary>
    Private Sub SelectEncaiss()
        Dim dsJournal As DataSet
        Dim Etab_Id As Integer
        Dim Journal_Id, Journal_Piece As Integer
        Dim sSQL As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        dsJournal = New DataSet

        ' Récupératon des informations pour les journal
        ' ---------------------------------------------

        ' Création de la commande de sélection
        ' ------------------------------------

        ' Colonnes à retourner
        ' --------------------
        sSQL = "SELECT TSC_Journal.Journal_Id, TSC_Journal.Journal_Piece "

        ' Tables
        ' ------
        sSQL = sSQL & "FROM TSC_Journal "
        sSQL = sSQL & vbTab & "INNER JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "

        ' Conditions
        ' ----------
        sSQL = sSQL & "WHERE TSC_Journal.Caution_Id = " & grdAffectation.Selected.Rows(0).Cells("Caution_Id").Value & " "

        If Not BDD.ExecuteSelect(sSQL, "Caution", dsJournal) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The first journal row is read without a count check, so the deposit must already
            ' have an encashment entry.
            Journal_Id = dsJournal.Tables(0).Rows(0)("Journal_Id")
            Journal_Piece = dsJournal.Tables(0).Rows(0)("Journal_Piece")
            Etab_Id = grdAffectation.Selected.Rows(0).Cells("Hote_Id").Value
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)
    End Sub

#End Region

#End Region

#Region "Initialisation de la page"

    ''' <summary>
    ''' Prepares the Remboursements tab. It applies the Acte_Affectation rights to the tab and to
    ''' the cmdExecuter buttons, initialises the establishment combo, loads the payment methods and
    ''' sets the detail caption.
    ''' </summary>
    Private Sub ChargeTabPageRemboursement()

        ' Chargement des privilèges de la page de remboursement
        VELRELIA.Global.Autorisation.AccesTab(VELRELIA.Global.Droit.Acte_Affectation, tabBail.Tabs("Remboursements"))

        ' Chargement des privilèges des controles de la page
        cmdExecuter.AccesBoutons(VELRELIA.Global.Droit.Acte_Affectation)

        ' Initialisation du contrôle établissement
        ' ----------------------------------------
        cboEtab.Init()

        ' Remplissage de la grille paiement
        SelectListeMoyPaiement()

        ' Affichage du détail du paiement
        ' -------------------------------
        txtDetail.Text = rmActe.GetString(CStr(1003)) & " Caution"

    End Sub

#End Region

End Class
