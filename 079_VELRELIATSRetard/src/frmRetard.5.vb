' Maintains two editable lists on this form, the message texts of RTD_Config and the lateness
' reasons of RTD_RetardMotif, each shown in a grid. A Select method fills a grid from SQL and then
' calls the matching Modif method, which sets captions, hidden key columns and sizes. Save methods
' send one UPDATE for each changed row, in one transaction between BDD.Open and BDD.Close. Insert
' and delete send a single statement and reload the list. The IsSaisieValide functions check the
' grid rows before saving. Public Affiche methods switch the tab, and ChargeFeuille loads the tabs
' and shows the form.
#Region "imports"
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Edition.Edition
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Imports VELRELIA.Conversion
Imports System.Data.OleDb
Imports System.Resources
Imports VELRELIA.DateTime
Imports VELRELIA.Global.Autorisation
#End Region

Partial Public Class frmRetard
    Inherits VELRELIA.Forms.FormTS

#Region "Configuration"
    ''' <summary>
    ''' Each step stops at its first failure: the BDD error message is shown and control jumps to
    ''' Fin, which only restores the cursor, so later steps and SelectListeConfig are skipped.
    ''' </summary>
    Private Sub UpdateConfig()
        Cursor.Current = Curseur(Curseurs.Attente)

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Only rows whose DataChanged flag is set produce an UPDATE, so a grid with no edits just
        ' opens and commits an empty transaction.
        For Each ligneConfig As Infragistics.Win.UltraWinGrid.UltraGridRow In grdConfig.Rows
            If ligneConfig.DataChanged = True Then
                Dim req As String

                ' Requête SQL
                req = "UPDATE RTD_Config "
                req &= "SET "
                req &= "Config_Message_Prof = " & Convert.ToTxtBDD(ligneConfig.Cells("Config_Message_Prof").Text) & ", "
                req &= "Config_Message_Tut = " & Convert.ToTxtBDD(ligneConfig.Cells("Config_Message_Tut").Text) & ", "
                req &= "Config_Message_Sms = " & Convert.ToTxtBDD(ligneConfig.Cells("Config_Message_Sms").Text) & " "
                ' Config_Id is hidden in the grid but still read here as the row key; it is
                ' appended as raw text, while the message texts go through Convert.ToTxtBDD.
                req &= "WHERE Config_Id = " & ligneConfig.Cells("Config_Id").Text & " "

                If Not BDD.ExecuteUpdate(req, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If
            End If
        Next

        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Reached only when the update, the commit and the close all succeeded.
        SelectListeConfig()

Fin:
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub DeleteConfig()
        Cursor.Current = Curseur(Curseurs.Attente)

        Dim req As String
        req = "DELETE "
        req &= "FROM RTD_Config "
        ' Only the first selected row is deleted, so at least one row must be selected when this
        ' runs.
        req &= "WHERE Config_Id = " & grdConfig.Selected.Rows(0).Cells("Config_Id").Text & " "

        ' A single statement, sent without the explicit Open and transaction used by UpdateConfig.
        If Not BDD.ExecuteDelete(req) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        SelectListeConfig()

Fin:
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub ModifGridConfig()
        With grdConfig.Bands(0)

            ' Traduction
            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                ' Each caption comes from rmLibelle under the key made of the form's Name, a dot
                ' and the column key, for example Name & ".Config_Message_Prof".
                col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
            Next

            .Columns("Config_Id").Hidden = True
            .Columns("Config_Message_Sms").Hidden = True

            ' These limits cap user input at 100 characters for the teacher and tutor messages and
            ' 120 for the SMS text.
            .Columns("Config_Message_Prof").MaxLength = 100
            .Columns("Config_Message_Tut").MaxLength = 100
            .Columns("Config_Message_Sms").MaxLength = 120

            .Columns("Config_Message_Prof").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.Word
            .Columns("Config_Message_Tut").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.Word
            .Columns("Config_Message_Sms").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.Word

            .Columns("Config_Message_Prof").CellMultiLine = Infragistics.Win.DefaultableBoolean.True
            .Columns("Config_Message_Tut").CellMultiLine = Infragistics.Win.DefaultableBoolean.True
            .Columns("Config_Message_Sms").CellMultiLine = Infragistics.Win.DefaultableBoolean.True

            ' Hauteur identique pour chaque rangée
            grdConfig.DefaultRowHeight = (.Columns(0).Header.Height) * 4


            .Columns("Config_Message_Prof").Width = 175
            .Columns("Config_Message_Tut").Width = 200
            .Columns("Config_Message_Sms").Width = 150

            ' Taille de la grille
            grdConfig.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        End With
    End Sub

    ''' <summary>
    ''' Only Config_Message_Prof is required; the other messages may stay empty. Trim makes text of
    ''' spaces only count as empty.
    ''' </summary>
    Private Function IsSaisieValideConfig() As Boolean
        For Each ligneConfig As Infragistics.Win.UltraWinGrid.UltraGridRow In grdConfig.Rows
            If ligneConfig.Cells("Config_Message_Prof").Text.Trim.Equals(String.Empty) Then
                ligneConfig.Cells("Config_Message_Prof").Activate()
                ' The first empty row gets the focus in edit mode so the user can type at once,
                ' and the check stops there.
                grdConfig.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.EnterEditMode)
                Return False
            End If
        Next

        Return True
    End Function
#End Region

#Region " Motif de retard "

    ''' <summary>
    ''' Rights are applied to the tab and its buttons before the list loads, and both the buttons
    ''' and the grid start in read mode.
    ''' </summary>
    Private Sub ChargeTabPageMotif()
        ' Vérification des accés
        AccesTab(Droit.Retard_Motif, Me.tabRetard.Tabs("Motif"))
        BoutonsRetardMotif.AccesBoutons(Droit.Retard_Motif)

        ' Mode d'affichage par défaut
        BoutonsRetardMotif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture
        grdRetardMotif.ModeEdit = VELRELIA.ControlsLook.ModeEdit.Lecture

        ' Chargement de la liste des motifs de retards
        SelectListeRetardMotif()
    End Sub

    Private Sub ModeMotif(ByVal Saisie As Boolean)
    End Sub

    Private Sub SelectListeRetardMotif()
        Cursor.Current = Curseur(Curseurs.Attente)

        ' Requête SQL
        Dim req As String
        req = " SELECT RetardMotif_Id, RetardMotif_Code, RetardMotif_Lib "
        req &= "FROM RTD_RetardMotif "
        ' Sorted by code, so the grid order matches the order the duplicate check in
        ' IsSaisieValideMotif walks through.
        req &= "ORDER BY RetardMotif_Code "

        ' Chargement de la grille
        grdRetardMotif.BeginUpdate()
        grdRetardMotif.RempliGrid(req, True, False, False, False)
        ' Layout is set after RempliGrid because the columns exist only once the grid is filled;
        ' BeginUpdate and EndUpdate hold back repainting until both steps are done.
        ModifGridRetardMotif()
        grdRetardMotif.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub ModifGridRetardMotif()
        With grdRetardMotif.Bands(0)

            ' Traduction
            For Each col As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
            Next

            ' The hidden id stays in the grid because UpdateRetardMotif and DeleteRetardMotif use
            ' it in their WHERE clauses.
            .Columns("RetardMotif_Id").Hidden = True
            .Columns("RetardMotif_Code").MaxLength = 20
            .Columns("RetardMotif_Lib").MaxLength = 50

            .Columns("RetardMotif_Code").Width = 150
            .Columns("RetardMotif_Lib").Width = 300

            ' Taille de la grille
            grdRetardMotif.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        End With
    End Sub

    Private Sub InsertRetardMotif()
        Cursor.Current = Curseur(Curseurs.Attente)

        ' The new reason is read from the last grid row, so the row being added must be at the end
        ' and the grid must not be empty.
        With grdRetardMotif.Rows(grdRetardMotif.Rows.Count - 1)

            Dim req As String
            req = "INSERT INTO RTD_RetardMotif "
            req &= "(RetardMotif_Id, RetardMotif_Code, RetardMotif_Lib) "
            req &= "VALUES ("
            ' The id comes from the NextId expression in the SQL, not from the grid; code and
            ' label are passed through Convert.ToTxtBDD.
            req &= "NextId('RTD_RetardMotif'), "
            req &= Convert.ToTxtBDD(.Cells("RetardMotif_Code").Value) & ", "
            req &= Convert.ToTxtBDD(.Cells("RetardMotif_Lib").Value) & " "
            req &= ")"

            If Not BDD.ExecuteInsert(req) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            ' The reload brings the row back with the id the database gave it, so later updates
            ' and deletes on that row can use its id.
            SelectListeRetardMotif()

        End With

Fin:
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub UpdateRetardMotif()
        Cursor.Current = Curseur(Curseurs.Attente)

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        For Each ligneMotif As Infragistics.Win.UltraWinGrid.UltraGridRow In grdRetardMotif.Rows
            ' Same pattern as UpdateConfig: one UPDATE for each changed row inside the
            ' transaction, and the first failure goes to Fin without a commit.
            If ligneMotif.DataChanged = True Then
                Dim req As String

                ' Requête SQL
                req = "  UPDATE RTD_RetardMotif "
                req &= " SET "
                req &= "   RetardMotif_Code = " & Convert.ToTxtBDD(ligneMotif.Cells("RetardMotif_Code").Text) & ", "
                req &= "   RetardMotif_Lib = " & Convert.ToTxtBDD(ligneMotif.Cells("RetardMotif_Lib").Text) & " "
                req &= " WHERE RetardMotif_Id = " & ligneMotif.Cells("RetardMotif_Id").Text & " "

                If Not BDD.ExecuteUpdate(req, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If
            End If
        Next

        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        SelectListeRetardMotif()

Fin:
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    Private Sub DeleteRetardMotif()
        Cursor.Current = Curseur(Curseurs.Attente)

        Dim req As String
        req = "DELETE "
        req &= "FROM RTD_RetardMotif "
        ' Like DeleteConfig, this needs a selected row and deletes only the first one.
        req &= "WHERE RetardMotif_Id = " & grdRetardMotif.Selected.Rows(0).Cells("RetardMotif_Id").Text & " "

        If Not BDD.ExecuteDelete(req) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        SelectListeRetardMotif()

Fin:
        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub

    ''' <summary>
    ''' Rows are checked from top to bottom, and the first problem found moves the focus to its cell
    ''' with a message and returns False.
    ''' </summary>
    Private Function IsSaisieValideMotif() As Boolean
        For i As Integer = 0 To grdRetardMotif.Rows.Count - 1
            With grdRetardMotif.Rows(i)
                If .Cells("RetardMotif_Code").Text.Trim.Equals(String.Empty) Then
                    grdRetardMotif.CellFocus(.Cells("RetardMotif_Code"), "Veuillez indiquer un code pour ce motif")
                    Return False
                End If
                If .Cells("RetardMotif_Lib").Text.Trim.Equals(String.Empty) Then
                    grdRetardMotif.CellFocus(.Cells("RetardMotif_Lib"), "Veuillez indiquer un libellé pour ce motif")
                    Return False
                End If

                ' Each row is compared with all rows above it after Trim and ToLower, so "ABS"
                ' followed by " abs " flags the second row as a duplicate code. For row 0 the loop
                ' runs from 0 To -1 and does nothing.
                For y As Integer = 0 To i - 1
                    If grdRetardMotif.Rows(y).Cells("RetardMotif_Code").Text.Trim.ToLower = .Cells("RetardMotif_Code").Text.Trim.ToLower Then
                        grdRetardMotif.CellFocus(.Cells("RetardMotif_Code"), "Ce code n'est pas unique")
                        Return False
                    End If
                    If grdRetardMotif.Rows(y).Cells("RetardMotif_Lib").Text.Trim.ToLower = .Cells("RetardMotif_Lib").Text.Trim.ToLower Then
                        grdRetardMotif.CellFocus(.Cells("RetardMotif_Lib"), "Ce libellé n'est pas unique")
                        Return False
                    End If
                Next

            End With
        Next

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Each Affiche method only selects the tab with the given key; loading happens elsewhere.
    ''' </summary>
    Public Sub AfficheConfig()
        Me.tabRetard.SelectedTab = Me.tabRetard.Tabs("Configuration")
    End Sub

    Public Sub AfficheEdit()
        Me.tabRetard.SelectedTab = Me.tabRetard.Tabs("Edition")
    End Sub

    Public Sub AfficheHisto()
        Me.tabRetard.SelectedTab = Me.tabRetard.Tabs("Historique")
    End Sub

    Public Sub AfficheMotif()
        Me.tabRetard.SelectedTab = Me.tabRetard.Tabs("Motif")
    End Sub


    ''' <summary>
    ''' The Historique tab is tagged and selected before the tab data loads, and ResetTab then runs
    ''' as a final step.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        ' Vérification de l'accés à la première page
        Me.tabRetard.Tabs("Historique").Tag = True
        Me.tabRetard.Tabs("Historique").Selected = True

        ' tabGrille is sent to the back of the form's z-order so other controls draw above it.
        Me.tabGrille.SendToBack()

        ' Chargement des données des onglets
        ChargeTabRetard()

        ' Reset sur la premiére page
        ResetTab()

        ' The form is shown and focused only after all the tabs are loaded.
        Me.Visible = True
        Me.Focus()
    End Sub

End Class
