' Maintains the reason records of table ELRETRA_ROMotif in a grid with three columns: an id, a
' label and an active flag. The toolbar events put the grid into add or modify mode. Validation
' checks every row, then either inserts the new last row or updates the changed rows. Each
' successful write, and each cancel, reloads the grid from the database through SelectMotifs.
' ChargeFeuille must run first: it loads the data, sets the button state and closes the form when
' the user's rights give no access.
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Affichage
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.Forms
Imports VELRELIA.Ressources
Imports VELRELIA.ControlsLook
Imports VELRELIA.Conversion.Convert


Public Class frmMotifRO
    Inherits VELRELIA.Forms.FormTS

#Region " Declarations des variables "

    ''' <summary>
    ''' Message and label resources are looked up with keys prefixed by the form name, for example
    ''' "frmMotifRO.MsgBoxSelectMotif".
    ''' </summary>
    Dim rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(Ressources.Ressources).Assembly)
    Dim rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(Ressources.Ressources).Assembly)

#End Region

#Region " Gestion des Motifs de remises d'ordre "

#Region " Boutons de gestion "

    ''' <summary>
    ''' The new row is appended at the end of the band, so InsertMotif later reads the last row as
    ''' the row to insert.
    ''' </summary>
    Private Sub BoutonsMotifs_AjouterClick() Handles BoutonsMotifs.AjouterClick

        ' on place la grille en mode insertion
        grdMotifs.ModeEdit = ModeEdit.Ajouter

        ' Gestion des boutons
        ModeControlMotifRO(True)

        ' on rajoute une ligne
        grdMotifs.Bands.Item(0).AddNew()
        ' The active flag is set to True by default so that the INSERT always has a flag value to
        ' concatenate.
        grdMotifs.Rows(grdMotifs.Rows.Count - 1).Cells("ROMotif_Actif").Value = True
        ' Column index 1 is ROMotif_Lib, because columns follow the SELECT order and column 0 is
        ' the hidden id.
        grdMotifs.CellFocus(grdMotifs.Rows.Count - 1, 1)

    End Sub

    Private Sub BoutonsMotifs_ModifierClick() Handles BoutonsMotifs.ModifierClick

        ' Si motif dispo
        If grdMotifs.Rows.Count > 0 Then
            ' on place la grille en mode modification
            grdMotifs.ModeEdit = ModeEdit.Modifier

            ' Gestion des boutons
            ModeControlMotifRO(True)

            ' on se place sur le libellé
            If Not grdMotifs.ActiveRow Is Nothing Then
                grdMotifs.CellFocus(grdMotifs.ActiveRow.Index, 1)
            End If
        Else
            ' Setting Cancel with an empty grid refuses the switch into modify mode.
            BoutonsMotifs.Cancel = True
        End If

    End Sub

    Private Sub BoutonsMotifs_SupprimerClick() Handles BoutonsMotifs.SupprimerClick
        ' on verifie qu'il y a bien une ligne selectionnee
        If grdMotifs.Selected.Rows.Count > 0 Then
            ' Message de  confirmation
            DeleteMotif()
        Else
            ' message  : "Veuillez sélectionner un motif."
            msgBox.Show(rmMessage.GetObject(Me.Name + ".MsgBoxSelectMotif"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub BoutonsMotifs_ValiderClick() Handles BoutonsMotifs.ValiderClick

        ' When the insert or update fails, Exit Sub skips the return to Init, so the grid stays
        ' editable and the user can correct the entry.
        If IsSaisieValideMotif() Then
            If BoutonsMotifs.ModeEdit = ModeEdit.Ajouter Then
                If Not InsertMotif() Then
                    Exit Sub
                End If
            ElseIf BoutonsMotifs.ModeEdit = ModeEdit.Modifier Then
                If Not UpdateMotif() Then
                    Exit Sub
                End If
            End If

            grdMotifs.ModeEdit = ModeEdit.Init
            ModeControlMotifRO(False)
        Else
            ' Setting Cancel on a failed validation keeps the buttons in edit mode.
            BoutonsMotifs.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Reloading from the database throws away any unsaved grid edits.
    ''' </summary>
    Private Sub BoutonsMotifs_AnnulerClick() Handles BoutonsMotifs.AnnulerClick

        ' on stope le mode saisie
        grdMotifs.ModeEdit = ModeEdit.Init

        ' on regle les boutons pour l'etat initial
        ModeControlMotifRO(False)

        ' on supprime les maj en cours
        SelectMotifs()

    End Sub

#End Region

#Region " Méthodes privées "

    ''' <summary>
    ''' Called after every successful insert, update or delete, and on cancel. Rows come back sorted
    ''' by label.
    ''' </summary>
    Private Sub SelectMotifs()

        Cursor.Current = Curseur(Curseurs.Attente)
        Dim sqlSelect As String
        'Création de la clause SELECT
        sqlSelect = "  SELECT ROMotif_Id, ROMotif_Lib, ROMotif_Actif "
        sqlSelect += " FROM ELRETRA_ROMotif"
        sqlSelect += " ORDER BY ROMotif_Lib"

        ' BeginUpdate and EndUpdate wrap both the refill and the column setup, so the grid
        ' repaints only once.
        grdMotifs.BeginUpdate()
        grdMotifs.RempliGrid(sqlSelect, True, False, False, False)
        ' This must run after RempliGrid, because the refill rebuilds the columns and their
        ' settings.
        ModifGridMotifs()
        grdMotifs.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub ModifGridMotifs()
        Dim uBand As UltraGridBand = grdMotifs.Bands(0)
        Dim uCol As UltraGridColumn
        Dim uColEnum As ColumnEnumerator = uBand.Columns.GetEnumerator
        While uColEnum.MoveNext
            uCol = uColEnum.Current
            ' Header captions are looked up as "frmMotifRO.<column key>" in Libelle_ELRETRA.
            uCol.Header.Caption = rmLibelle.GetString(Me.Name + "." + uCol.Key)
        End While
        ' The id is hidden but stays in the grid, because UpdateMotif and DeleteMotif read it to
        ' build their WHERE clauses.
        uBand.Columns("ROMotif_Id").Hidden = True
        ' MaxLength caps label entry at 40 characters in the grid.
        uBand.Columns("ROMotif_Lib").MaxLength = 40
        uBand.Columns("ROMotif_Lib").Width = 250
        uBand.Columns("ROMotif_Actif").Width = 60
        grdMotifs.AutoFitStyle = AutoFitStyle.ExtendLastColumn
    End Sub


    ''' <summary>
    ''' Checks every row, not only the new or changed one. Each label must be non-blank after
    ''' trimming, and labels must be unique ignoring case and surrounding spaces, so "Retard " and
    ''' "retard" count as duplicates. The check stops at the first failure.
    ''' </summary>
    Private Function IsSaisieValideMotif() As Boolean
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim row As UltraGridRow
        Dim libelle As String

        For i = 0 To grdMotifs.Rows.Count - 1
            row = grdMotifs.Rows(i)
            If row.Cells("ROMotif_Lib").Text.Trim = "" Then
                ' The blank-label message is a literal string rather than a resource.
                grdMotifs.CellFocus(row.Cells("ROMotif_Lib"), "Un libellé de motif doit être saisi")
                Return False
            End If
            libelle = row.Cells("ROMotif_Lib").Text.Trim

            ' Starting j at i + 1 compares each pair of rows only once. With 3 rows the pairs are
            ' (0,1), (0,2) and (1,2).
            For j = i + 1 To grdMotifs.Rows.Count - 1
                If grdMotifs.Rows(j).Cells("ROMotif_Lib").Text.Trim.ToUpper = libelle.ToUpper Then
                    msgBox.Show(rmMessage.GetObject(Me.Name + ".MsgBoxMotifExiste"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            Next
        Next

        Return True
    End Function

    ''' <summary>
    ''' Relies on the row to insert being the last grid row, as added by the add button. The
    ''' function returns False unless the insert succeeds.
    ''' </summary>
    Private Function InsertMotif() As Boolean
        Dim row As UltraGridRow = grdMotifs.Rows(grdMotifs.Rows.Count - 1)

        Cursor.Current = Curseur(Curseurs.Attente)

        If row.Cells("ROMotif_Lib").Text.Trim = "" Then
            grdMotifs.CellFocus(grdMotifs.Rows.Count - 1, "ROMotif_Lib")
            Return False
        End If

        Dim sqlInsert As String = "INSERT INTO	ELRETRA_ROMotif ("
        sqlInsert += "ROMotif_Id, "
        sqlInsert += "ROMotif_Lib, "
        sqlInsert += "ROMotif_Actif "
        sqlInsert += ") "
        sqlInsert += "VALUES ("
        ' The new id is produced inside the SQL by NextId, so the grid never supplies it.
        sqlInsert += "NextId('ELRETRA_ROMotif'), "
        ' ToTxtBDD formats the label as a SQL text literal. The active flag on the next line is
        ' appended as its string form without that formatting.
        sqlInsert += ToTxtBDD(row.Cells("ROMotif_Lib").Text.Trim) + ", "
        sqlInsert &= row.Cells("ROMotif_Actif").Value & ")"

        ' on insere dans la base
        If Not BDD.ExecuteInsert(sqlInsert) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' maj du grid
            SelectMotifs()
            ' Assigning the function name sets the return value. Every other path leaves the
            ' default, False.
            InsertMotif = True
        End If

        Cursor.Current = Curseur(Curseurs.Normal)

    End Function

    ''' <summary>
    ''' Opens the connection once, then sends one UPDATE for each row whose DataChanged is set. Rows
    ''' the user did not touch are skipped.
    ''' </summary>
    Private Function UpdateMotif() As Boolean
        Dim request As String = ""
        Dim i As Integer = 0
        Dim row As UltraGridRow
        Dim error_ As Boolean = False

        Cursor.Current = Curseur(Curseurs.Attente)
        ' on ouvre la connexion
        If Not BDD.Open() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Function
        End If

        For i = 0 To grdMotifs.Rows.Count - 1
            row = grdMotifs.Rows(i)
            ' on traite les updates
            If row.DataChanged Then
                ' verifications
                If row.Cells("ROMotif_Lib").Text.Trim = "" Then
                    grdMotifs.CellFocus(row.Index, "ROMotif_Lib")
                    ' The error flag stops the loop but still lets the connection close. The grid
                    ' is then not reloaded and the function returns False, so the user's edits
                    ' stay visible.
                    error_ = True
                    Exit For
                End If

                ' construction du update
                request = "  UPDATE ELRETRA_ROMotif"
                request += " SET"
                request += "   ROMotif_Lib = " + ToTxtBDD(row.Cells("ROMotif_Lib").Text.Trim)
                request &= " , ROMotif_Actif = " & row.Cells("ROMotif_Actif").Value

                ' Each UPDATE targets exactly one record through its hidden id.
                request &= " WHERE ROMotif_Id = " & row.Cells("ROMotif_Id").Value

                ' on update
                If Not BDD.ExecuteUpdate(request, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor.Current = Curseur(Curseurs.Normal)
                    ' An UPDATE failure leaves the function without reaching the Close call below.
                    ' Earlier updates in the loop have already been sent.
                    Exit Function
                End If
            End If
        Next

        ' on ferme la connexion
        If Not BDD.Close() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor.Current = Curseur(Curseurs.Normal)
            Exit Function
        End If

        If error_ = False Then
            'mise à jour et selection dans le grid
            SelectMotifs()
            UpdateMotif = True
        End If
        Cursor.Current = Curseur(Curseurs.Normal)

    End Function

    ''' <summary>
    ''' Deletes only the first selected row. Any answer other than No goes ahead with the delete.
    ''' </summary>
    Private Sub DeleteMotif()

        ' demande de confirmation
        ' "Ce motif sera supprimé. Confirmez-vous cette suppression ? "
        If msgBox.Show(rmMessage.GetObject(Me.Name + ".MsgBoxSupprMotifRO"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.No Then

            Cursor.Current = Curseur(Curseurs.Attente)

            Dim request As String
            'Création de la clause DELETE
            request = "  DELETE"
            request += " FROM ELRETRA_ROMotif "
            request &= " WHERE ROMotif_Id = " & grdMotifs.Selected.Rows(0).Cells("ROMotif_Id").Value

            ' on deletee dans la base
            If Not BDD.ExecuteDelete(request) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' maj du grid
                grdMotifs.ActiveRowSave()
                SelectMotifs()
                grdMotifs.ActiveRowRestaure()
            End If
        End If

        ' The cursor is reset on every path, including when the user declines the delete.
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

#End Region

    ''' <summary>
    ''' The form stays hidden while the button rights, the data and the initial mode are set up, so
    ''' the user never sees a half-loaded grid.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()

        ' On désaffiche la feuille
        Me.Visible = False

        ' On adapte les boutons
        BoutonsMotifs.AccesBoutons(Droit.ELRETRA_ROMotif)

        ' on chargle les données
        SelectMotifs()

        ' Initialisation des modes
        ModeControlMotifRO(False)

        ' On reaffiche la feuille
        Me.Visible = True
        ' The access check runs after the form is shown. With no access on ELRETRA_ROMotif, the
        ' form closes immediately.
        Me.Focus()

        ' si pas acces , on referme la feuille
        If Autorisation.TypeAcces(Droit.ELRETRA_ROMotif, True) = TypeAcces.Aucun Then Me.Close()

    End Sub

#End Region

End Class
