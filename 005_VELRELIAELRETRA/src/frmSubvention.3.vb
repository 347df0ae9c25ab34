' Handles the user actions of the subvention form, whose tab pages each pair a grid with a button
' bar (Ajouter, Modifier, Supprimer, Valider, Annuler). The Ajouter and Modifier handlers set the
' grid's ModeEdit and turn on entry mode through ModeSaisieSubvention, then delegate persistence
' to the class's Insert, Update and Delete methods. Each Valider handler validates first and stays
' in entry mode if the save returns False, and each Annuler handler leaves entry mode and reloads
' its list. The period combos store the current and previous period in shared fields that the
' reload and recall-previous-period buttons read later. Bloque and PeriodeBloque flags, and the
' configured RENMEMEX aid when that specificity is active, stop some edits and deletions.
#Region "Imports"
Imports VELRELIA.ControlsLook
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.Environnement
Imports VELRELIA.Message
#End Region

Partial Public Class frmSubvention
    Inherits Forms.FormTS

    ''' <summary>
    ''' Passes straight through to _PeriodeInitiale with no check, so any Integer is accepted.
    ''' </summary>
    Public Property PeriodeInitiale() As Integer
        Get
            Return _PeriodeInitiale
        End Get
        Set(ByVal Value As Integer)
            _PeriodeInitiale = Value
        End Set
    End Property

#Region "Chargement du formulaire"

    ''' <summary>
    ''' Tab visibility and the tab-change handler are set on every load, but the sheet and the
    ''' period display are loaded only when the form is shown modally.
    ''' </summary>
    Private Sub frmSubvention_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both variable-subvention tabs follow the same configuration flag, so they are shown or
        ' hidden together.
        tabSubvention.Tabs.Item("SubventionVar").Visible = Config_bUseSubventionVar
        tabSubvention.Tabs.Item("SubventionVarTranche").Visible = Config_bUseSubventionVar

        ' The handler is attached here rather than with a Handles clause, so a tab change raised
        ' before Load does not reach ChargeTabSubvention.
        AddHandler tabSubvention.SelectedTabChanged, AddressOf tabSubvention_SelectedTabChanged

        If Me.Modal = True Then
            Me.CenterToParent()
            ChargeFeuille()
            AfficheSubventionPeriode()
        End If
    End Sub

    Private Sub tabSubvention_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' The tab's Tag is used as a loaded flag: while it is unset or False, selecting the tab
        ' calls ChargeTabSubvention, and once it holds True the tab is not reloaded.
        If tabSubvention.SelectedTab.Tag Is Nothing Or tabSubvention.SelectedTab.Tag = False Then
            ChargeTabSubvention()
        End If
    End Sub

#End Region

#Region "Grid Subvention"

    ''' <summary>
    ''' A row with a Bloque column is judged only on Bloque, and PeriodeBloque is consulted only
    ''' when Bloque is absent. Cancelling stops activation, so the regime dialog below never opens
    ''' for a blocked row.
    ''' </summary>
    Private Sub grdSubvention_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs)
        ' Gestion "Blocage de Saisie"
        If e.Cell.Row.Cells.Exists("Bloque") Then
            ' Empêche la saisie si la subvention est bloquée
            If CBool(e.Cell.Row.Cells("Bloque").Value) Then e.Cancel = True
        ElseIf e.Cell.Row.Cells.Exists("PeriodeBloque") Then
            ' Empêche la saisie si la subvention est bloquée pour la période sélectionnée
            If CBool(e.Cell.Row.Cells("PeriodeBloque").Value) Then e.Cancel = True
        End If

        If e.Cancel = False Then
            ' The key is compared with the lower-cased literal "regime_libs", so the column key
            ' must be stored in lower case for the dialog to open.
            If e.Cell.Column.Key = "Regime_Libs".ToLower Then
                Dim frm As Forms.frmRegimeSelect
                Dim sValeurPourSel As String = ""

                ' The current Regime_Ids seed the selection dialog. DBNull leaves the seed empty,
                ' and a failed conversion also falls back to an empty string.
                Try
                    If Not IsDBNull(e.Cell.Row.Cells("Regime_Ids").Value) Then _
                        sValeurPourSel = CType(e.Cell.Row.Cells("Regime_Ids").Value, String)
                Catch ex As Exception
                    sValeurPourSel = ""
                End Try

                frm = New Forms.frmRegimeSelect(sValeurPourSel)
                ' The row changes only when the dialog returns OK. Ids and labels are written
                ' together so they stay in step, and cancelling leaves both cells untouched.
                If frm.ShowDialog() = DialogResult.OK Then
                    e.Cell.Row.Cells("Regime_Ids").Value = frm.Regime_Ids
                    e.Cell.Row.Cells("Regime_Libs").Value = frm.Regime_Libs
                End If
            End If
        End If
    End Sub

#Region "Gestion Boutons"
    ''' <summary>
    ''' ModeEdit is set before AddNew so the grid is already in insert mode when the new row
    ''' appears.
    ''' </summary>
    Private Sub BoutonsSubvention_AjouterClick() Handles BoutonsSubvention.AjouterClick
        grdSubvention.ModeEdit = ModeEdit.Insert
        ModeSaisieSubvention(True)
        grdSubvention.Bands(0).AddNew()
        ' The new row is taken to be the last one: with 3 existing rows, AddNew gives index 3,
        ' which is Rows.Count - 1. The three flags start as False rather than DBNull.
        grdSubvention.Rows(grdSubvention.Rows.Count - 1).Cells("Subvention_Paiement_Separe").Value = False
        grdSubvention.Rows(grdSubvention.Rows.Count - 1).Cells("Subvention_Avant_RP").Value = False
        grdSubvention.Rows(grdSubvention.Rows.Count - 1).Cells("Bloque").Value = False
        grdSubvention.CellFocus(grdSubvention.Rows.Count - 1, "Subvention_Lib")
    End Sub

    ''' <summary>
    ''' With an empty grid there is nothing to modify, so Cancel is set on the button bar instead of
    ''' entering update mode.
    ''' </summary>
    Private Sub BoutonsSubvention_ModifierClick() Handles BoutonsSubvention.ModifierClick
        If grdSubvention.Rows.Count > 0 Then
            grdSubvention.ModeEdit = ModeEdit.Update
            ModeSaisieSubvention(True)
            If grdSubvention.ActiveRow IsNot Nothing Then grdSubvention.CellFocus(grdSubvention.ActiveRow.Index, "Subvention_Lib")
        Else
            BoutonsSubvention.Cancel = True
        End If
    End Sub

    Private Sub BoutonsSubvention_SupprimerClick() Handles BoutonsSubvention.SupprimerClick
        If grdSubvention.Selected.Rows.Count > 0 Then
            ' Only the first selected row's Bloque flag is checked before DeleteSubvention runs.
            If Not grdSubvention.Selected.Rows(0).Cells("Bloque").Value Then
                DeleteSubvention()
            Else
                msgBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxNonSupprSubvention"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        Else
            msgBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectSubvention"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
    End Sub

    ''' <summary>
    ''' The insert or update choice follows the button bar's ModeEdit. A save returning False exits
    ''' before entry mode is turned off, so the user can correct and retry.
    ''' </summary>
    Private Sub BoutonsSubvention_ValiderClick() Handles BoutonsSubvention.ValiderClick
        If IsSaisieValideSubvention() Then
            If BoutonsSubvention.ModeEdit = ModeEdit.Insert Then
                If Not InsertSubvention() Then Exit Sub
            ElseIf BoutonsSubvention.ModeEdit = ModeEdit.Update Then
                If Not UpdateSubvention() Then Exit Sub
            End If
            grdSubvention.ModeEdit = ModeEdit.None
            ModeSaisieSubvention(False)
        Else
            BoutonsSubvention.Cancel = True
        End If
    End Sub

    Private Sub BoutonsSubvention_AnnulerClick() Handles BoutonsSubvention.AnnulerClick
        grdSubvention.ModeEdit = ModeEdit.None
        ModeSaisieSubvention(False)
        ' Reloading from the source discards any unsaved rows or edits left in the grid.
        SelectListeSubvention()
    End Sub

    ''' <summary>
    ''' Without fMain the report runs directly on the calling thread. Otherwise StartTraitement runs
    ''' it with the main form's progress bar.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' Mise en place de la barre d'état
        If fMain Is Nothing Then
            EditionImpression()
        Else
            StartTraitement(AddressOf EditionImpression, fMain.ProgressBar)
        End If
    End Sub

#End Region


#End Region

#Region "Période"

    ''' <summary>
    ''' Selecting a period records both the new value and the combo's ValuePrecedent, then reloads
    ''' the period grid for the new value.
    ''' </summary>
    Private Sub cboFiltrePeriode_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboFiltrePeriode.RowSelected
        If cboFiltrePeriode.SelectedRow IsNot Nothing Then
            iPeriode = CType(cboFiltrePeriode.Value, Integer)
            ' iPeriodePrecedent is what cmdRappelPeriodePrecedent_Click later loads into the grid.
            iPeriodePrecedent = CType(cboFiltrePeriode.ValuePrecedent, Integer)
            SelectListeSubventionPeriode(iPeriode)
        End If
    End Sub
#End Region

#Region "Montant par défault"
    ''' <summary>
    ''' The default amount and the default rate exclude each other: typing in one clears the other.
    ''' bCellChangeEnCours stops the clearing itself from re-entering this handler.
    ''' </summary>
    Private Sub grdSubventionPeriode_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdSubventionPeriode.CellChange
        If bCellChangeEnCours = True Then Exit Sub

        bCellChangeEnCours = True
        If Not grdSubventionPeriode.ActiveRow Is Nothing Then
            Try
                ' Keys are compared in lower case, so the case used for the column key does not
                ' matter here. Errors while clearing are swallowed.
                Select Case e.Cell.Column.Key.ToLower()
                    Case "subventionperiode_mnt_defo"
                        e.Cell.Row.Cells("SubventionPeriode_Taux_Defo").Value = DBNull.Value
                    Case "subventionperiode_taux_defo"
                        e.Cell.Row.Cells("SubventionPeriode_Mnt_Defo").Value = DBNull.Value
                End Select
            Catch ex As Exception
            End Try
            bCellChangeEnCours = False
        End If

    End Sub
#End Region


#Region "Gestion Boutons période"
    ''' <summary>
    ''' Copies the previous period's values into the grid as a starting point: it loads them, enters
    ''' modify mode, then writes every amount cell.
    ''' </summary>
    Private Sub cmdRappelPeriodePrecedent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRappelPeriodePrecedente.Click
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        SelectListeSubventionPeriode(iPeriodePrecedent)
        BoutonsSubventionPeriode.PerformModifierClick()
        ' Each amount is written back to itself. A DBNull amount goes through 0.0 first, so every
        ' cell receives a real change while keeping its loaded value.
        Dim rEnu As Infragistics.Win.UltraWinGrid.RowEnumerator = Me.grdSubventionPeriode.Rows.GetEnumerator()
        While rEnu.MoveNext()
            row = rEnu.Current
            If IsDBNull(row.Cells("SubventionPeriode_Mnt_Defo").Value) Then
                row.Cells("SubventionPeriode_Mnt_Defo").Value = 0.0
                row.Cells("SubventionPeriode_Mnt_Defo").Value = DBNull.Value
            Else
                row.Cells("SubventionPeriode_Mnt_Defo").Value = CType(row.Cells("SubventionPeriode_Mnt_Defo").Value, Double)
            End If
        End While
    End Sub

    ''' <summary>
    ''' Focus goes to the cell that is in use: the amount when the rate is DBNull, otherwise the
    ''' rate.
    ''' </summary>
    Private Sub BoutonsSubventionPeriode_ModifierClick() Handles BoutonsSubventionPeriode.ModifierClick
        If grdSubventionPeriode.Rows.Count > 0 Then
            grdSubventionPeriode.ModeEdit = ModeEdit.Update
            ModeSaisieSubvention(True)
            If grdSubventionPeriode.ActiveRow IsNot Nothing Then
                If IsDBNull(grdSubventionPeriode.ActiveRow.Cells("SubventionPeriode_Taux_Defo").Value) Then
                    grdSubventionPeriode.CellFocus(grdSubventionPeriode.ActiveRow.Index, "SubventionPeriode_Mnt_Defo")
                Else
                    grdSubventionPeriode.CellFocus(grdSubventionPeriode.ActiveRow.Index, "SubventionPeriode_Taux_Defo")
                End If
            End If
        Else
            BoutonsSubventionPeriode.Cancel = True
        End If
    End Sub

    Private Sub BoutonsSubventionPeriode_ValiderClick() Handles BoutonsSubventionPeriode.ValiderClick
        If IsSaisieValideSubventionPeriode() Then

            ' This grid only has an update path. Outside Update mode nothing is saved, yet entry
            ' mode is still turned off.
            If BoutonsSubventionPeriode.ModeEdit = ModeEdit.Update Then
                If Not UpdateSubventionPeriode() Then Exit Sub
            End If
            grdSubventionPeriode.ModeEdit = ModeEdit.None
            ModeSaisieSubvention(False)
        Else
            BoutonsSubventionPeriode.Cancel = True
        End If
    End Sub

    Private Sub BoutonsSubventionPeriode_AnnulerClick() Handles BoutonsSubventionPeriode.AnnulerClick
        grdSubventionPeriode.ModeEdit = ModeEdit.None
        ModeSaisieSubvention(False)

        ' Reloads the current period, which also discards values copied by the
        ' recall-previous-period button.
        SelectListeSubventionPeriode(iPeriode)
    End Sub

#End Region

#Region "Grid Subvention Motif"
#Region "Gestion Boutons Motif"
    ''' <summary>
    ''' New motifs start with SubventionMotif_Supprime and Bloque set to False.
    ''' </summary>
    Private Sub BoutonsSubventionMotif_AjouterClick() Handles BoutonsSubventionMotif.AjouterClick
        grdSubventionMotif.ModeEdit = ModeEdit.Insert
        ModeSaisieSubvention(True)
        grdSubventionMotif.Bands(0).AddNew()
        grdSubventionMotif.Rows(grdSubventionMotif.Rows.Count - 1).Cells("SubventionMotif_Supprime").Value = False
        grdSubventionMotif.Rows(grdSubventionMotif.Rows.Count - 1).Cells("Bloque").Value = False
        grdSubventionMotif.CellFocus(grdSubventionMotif.Rows.Count - 1, "SubventionMotif_Lib")
    End Sub

    Private Sub BoutonsSubventionMotif_ModifierClick() Handles BoutonsSubventionMotif.ModifierClick
        If grdSubventionMotif.Rows.Count > 0 Then
            grdSubventionMotif.ModeEdit = ModeEdit.Update
            ModeSaisieSubvention(True)
            If grdSubventionMotif.ActiveRow IsNot Nothing Then grdSubventionMotif.CellFocus(grdSubventionMotif.ActiveRow.Index, "SubventionMotif_Lib")
        Else
            BoutonsSubventionMotif.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the subvention and variable grids, motif deletion does not check a Bloque flag before
    ''' DeleteSubventionMotif.
    ''' </summary>
    Private Sub BoutonsSubventionMotif_SupprimerClick() Handles BoutonsSubventionMotif.SupprimerClick
        If grdSubventionMotif.Selected.Rows.Count > 0 Then
            DeleteSubventionMotif()
        Else
            msgBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectSubventionMotif"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
    End Sub

    Private Sub BoutonsSubventionMotif_ValiderClick() Handles BoutonsSubventionMotif.ValiderClick
        If IsSaisieValideSubventionMotif() Then
            If BoutonsSubventionMotif.ModeEdit = ModeEdit.Insert Then
                If Not InsertSubventionMotif() Then Exit Sub
            ElseIf BoutonsSubventionMotif.ModeEdit = ModeEdit.Update Then
                If Not UpdateSubventionMotif() Then Exit Sub
            End If
            grdSubventionMotif.ModeEdit = ModeEdit.None
            ModeSaisieSubvention(False)
        Else
            BoutonsSubventionMotif.Cancel = True
        End If
    End Sub

    Private Sub BoutonsSubventionMotif_AnnulerClick() Handles BoutonsSubventionMotif.AnnulerClick
        grdSubventionMotif.ModeEdit = ModeEdit.None
        ModeSaisieSubvention(False)
        SelectListeSubventionMotif()
    End Sub
#End Region

#End Region

#Region "Grid Subvention Variable"

#Region "Gestion Boutons Variable"
    ''' <summary>
    ''' Same insert sequence as the other grids: set insert mode, add a row, set the new last row's
    ''' flags to False, then focus the label.
    ''' </summary>
    Private Sub BoutonsSubventionVar_AjouterClick() Handles BoutonsSubventionVar.AjouterClick
        grdSubventionVar.ModeEdit = ModeEdit.Insert
        ModeSaisieSubvention(True)
        grdSubventionVar.Bands(0).AddNew()
        grdSubventionVar.Rows(grdSubventionVar.Rows.Count - 1).Cells("SubventionVar_SansExcedent").Value = False
        grdSubventionVar.Rows(grdSubventionVar.Rows.Count - 1).Cells("Bloque").Value = False
        grdSubventionVar.CellFocus(grdSubventionVar.Rows.Count - 1, "SubventionVar_Lib")
    End Sub

    Private Sub BoutonsSubventionVar_ModifierClick() Handles BoutonsSubventionVar.ModifierClick
        If grdSubventionVar.Rows.Count > 0 Then
            grdSubventionVar.ModeEdit = ModeEdit.Update
            ModeSaisieSubvention(True)
            If grdSubventionVar.ActiveRow IsNot Nothing Then grdSubventionVar.CellFocus(grdSubventionVar.ActiveRow.Index, "SubventionVar_Lib")
        Else
            BoutonsSubventionVar.Cancel = True
        End If
    End Sub

    Private Sub BoutonsSubventionVar_SupprimerClick() Handles BoutonsSubventionVar.SupprimerClick
        If grdSubventionVar.Selected.Rows.Count > 0 Then
            ' Only the first selected row's Bloque flag decides whether DeleteSubventionVar is
            ' called.
            If Not grdSubventionVar.Selected.Rows(0).Cells("Bloque").Value Then
                DeleteSubventionVar()
            Else
                msgBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxNonSupprSubventionVar"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        Else
            msgBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectSubventionVar"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
    End Sub

    Private Sub BoutonsSubventionVar_ValiderClick() Handles BoutonsSubventionVar.ValiderClick
        If IsSaisieValideSubventionVar() Then
            If BoutonsSubventionVar.ModeEdit = ModeEdit.Insert Then
                If Not InsertSubventionVar() Then Exit Sub
            ElseIf BoutonsSubventionVar.ModeEdit = ModeEdit.Update Then
                If Not UpdateSubventionVar() Then Exit Sub
            End If
            grdSubventionVar.ModeEdit = ModeEdit.None
            ModeSaisieSubvention(False)
        Else
            BoutonsSubventionVar.Cancel = True
        End If
    End Sub

    Private Sub BoutonsSubventionVar_AnnulerClick() Handles BoutonsSubventionVar.AnnulerClick
        grdSubventionVar.ModeEdit = ModeEdit.None
        ModeSaisieSubvention(False)
        SelectListeSubventionVar()
    End Sub
#End Region

#Region "Période Tranche"

    ''' <summary>
    ''' One period combo drives both the tranche grid and the scale grid. The recall buttons for
    ''' both grids read the same iPeriodePrecedentTranche.
    ''' </summary>
    Private Sub cboFiltrePeriodeTranche_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboFiltrePeriodeTranche.RowSelected
        If cboFiltrePeriodeTranche.SelectedRow IsNot Nothing Then
            iPeriodeTranche = CType(cboFiltrePeriodeTranche.Value, Integer)
            iPeriodePrecedentTranche = CType(cboFiltrePeriodeTranche.ValuePrecedent, Integer)
            SelectListeSubventionVarTranche(iPeriodeTranche)
            SelectBareme(iPeriodeTranche)
        End If
    End Sub
#End Region

#Region "Grid Subvention Variable Tranche"
    Private Sub grdSubventionVarTranche_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdSubventionVarTranche.BeforeCellActivate
        ' The RENMEMEX block only applies in Update mode. A configured id of 0 or less disables it,
        ' and if the lookup throws, the edit is allowed.
        If grdSubventionVarTranche.ModeEdit = ModeEdit.Update Then
            ' RENMEMEX : aide forfaitaire non modifiable
            If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.RENMEMEX_IDF) Then
                Try
                    Dim iSubventionVarId As Integer = CollectiviteValraZo.GetConfigSubventionVar
                    If iSubventionVarId > 0 AndAlso _
                       e.Cell.Row.Cells("SubventionVar_Id").Value = iSubventionVarId Then
                        msgBox.Show("Les aides de la Région Ile de France (RENMEMEX) ne sont pas modifiables.", _
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        e.Cancel = True
                        Exit Sub
                    End If
                Catch
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike BeforeCellActivate, this check is not limited to Update mode, so it also catches a
    ''' new row whose SubventionVar_Id is changed to the configured RENMEMEX id.
    ''' </summary>
    Private Sub grdSubventionVarTranche_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdSubventionVarTranche.CellChange
        ' RENMEMEX : aide forfaitaire non modifiable
        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.RENMEMEX_IDF) Then
            Try
                Dim iSubventionVarId As Integer = CollectiviteValraZo.GetConfigSubventionVar
                If iSubventionVarId > 0 Then
                    ' The pending edit is committed first so the row's SubventionVar_Id reflects
                    ' what was just typed before it is compared.
                    grdSubventionVarTranche.UpdateData()
                    If e.Cell.Row.Cells("SubventionVar_Id").Value = iSubventionVarId Then
                        msgBox.Show("Les aides de la Région Ile de France (RENMEMEX) ne sont pas modifiables.", _
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' The cell is reset to its original value and committed again, undoing the
                        ' refused change in the bound data as well as on screen.
                        e.Cell.Value = e.Cell.OriginalValue
                        grdSubventionVarTranche.UpdateData()
                        Exit Sub
                    End If
                End If
            Catch
            End Try
        End If

    End Sub
#End Region

#Region "Gestion Boutons période tranche"
    Private Sub cmdRappelPeriodePrecedenteSubventionVarTranche_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRappelPeriodePrecedenteSubventionVarTranche.Click
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Loads the tranche rows of the previous period into the grid as a starting point for the
        ' current period.
        SelectListeSubventionVarTranche(iPeriodePrecedentTranche)
        BoutonsSubventionVarTranche.PerformModifierClick()
        ' As with the period grid, each tranche amount is written back to itself, with DBNull
        ' going through 0.0, so every row receives a change.
        Dim rEnu As Infragistics.Win.UltraWinGrid.RowEnumerator = Me.grdSubventionVarTranche.Rows.GetEnumerator()
        While rEnu.MoveNext()
            row = rEnu.Current
            If IsDBNull(row.Cells("SubventionVarTranche_Mnt").Value) Then
                row.Cells("SubventionVarTranche_Mnt").Value = 0.0
                row.Cells("SubventionVarTranche_Mnt").Value = DBNull.Value
            Else
                row.Cells("SubventionVarTranche_Mnt").Value = CType(row.Cells("SubventionVarTranche_Mnt").Value, Double)
            End If
        End While
    End Sub

    ''' <summary>
    ''' New tranches default to SubventionVarTranche_Base_Sur_Jour = True and PeriodeBloque = False.
    ''' Focus starts on SubventionVar_Id, where the aid is chosen.
    ''' </summary>
    Private Sub BoutonsSubventionVarTranche_AjouterClick() Handles BoutonsSubventionVarTranche.AjouterClick

        grdSubventionVarTranche.ModeEdit = ModeEdit.Insert
        ModeSaisieSubvention(True)
        grdSubventionVarTranche.Bands(0).AddNew()
        grdSubventionVarTranche.Rows(grdSubventionVarTranche.Rows.Count - 1).Cells("SubventionVarTranche_Base_Sur_Jour").Value = True
        grdSubventionVarTranche.Rows(grdSubventionVarTranche.Rows.Count - 1).Cells("PeriodeBloque").Value = False
        grdSubventionVarTranche.CellFocus(grdSubventionVarTranche.Rows.Count - 1, "SubventionVar_Id")
    End Sub

    ''' <summary>
    ''' In update mode focus goes to the amount column, the value usually edited for a tranche.
    ''' </summary>
    Private Sub BoutonsSubventionVarTranche_ModifierClick() Handles BoutonsSubventionVarTranche.ModifierClick
        If grdSubventionVarTranche.Rows.Count > 0 Then
            grdSubventionVarTranche.ModeEdit = ModeEdit.Update
            ModeSaisieSubvention(True)
            If grdSubventionVarTranche.ActiveRow IsNot Nothing Then grdSubventionVarTranche.CellFocus(grdSubventionVarTranche.ActiveRow.Index, "SubventionVarTranche_Mnt")
        Else
            BoutonsSubventionVarTranche.Cancel = True
        End If
    End Sub

    Private Sub BoutonsSubventionVarTranche_SupprimerClick() Handles BoutonsSubventionVarTranche.SupprimerClick
        If grdSubventionVarTranche.Selected.Rows.Count > 0 Then
            ' Rows blocked for the period are refused before the RENMEMEX check runs.
            If Not grdSubventionVarTranche.Selected.Rows(0).Cells("PeriodeBloque").Value Then
                ' RENMEMEX : aide forfaitaire non supprimable
                If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.RENMEMEX_IDF) Then
                    Try
                        Dim iSubventionVarId As Integer = CollectiviteValraZo.GetConfigSubventionVar
                        ' A selected RENMEMEX row is never deleted. As with editing, if the lookup
                        ' fails, the deletion goes ahead.
                        If iSubventionVarId > 0 AndAlso _
                           grdSubventionVarTranche.Selected.Rows(0).Cells("SubventionVar_Id").Value = iSubventionVarId Then
                            msgBox.Show("Les aides de la Région Ile de France (RENMEMEX) ne sont pas supprimables.", _
                                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Catch
                    End Try
                End If
                ' Reached when the row is not period-blocked and either the specificity is off,
                ' the configured id is 0 or less, the id differs, or the lookup threw.
                DeleteSubventionVarTranche()
            Else
                msgBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxNonSupprSubventionVarTranche"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If
        Else
            msgBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectSubventionVarTranche"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
    End Sub

    Private Sub BoutonsSubventionVarTranche_ValiderClick() Handles BoutonsSubventionVarTranche.ValiderClick
        If IsSaisieValideSubventionVarTranche() Then

            ' A save returning False exits here and keeps the grid in entry mode.
            If BoutonsSubventionVarTranche.ModeEdit = ModeEdit.Insert Then
                If Not InsertSubventionVarTranche() Then Exit Sub
            ElseIf BoutonsSubventionVarTranche.ModeEdit = ModeEdit.Update Then
                If Not UpdateSubventionVarTranche() Then Exit Sub
            End If
            grdSubventionVarTranche.ModeEdit = ModeEdit.None
            ModeSaisieSubvention(False)
        Else
            BoutonsSubventionVarTranche.Cancel = True
        End If
    End Sub

    Private Sub BoutonsSubventionVarTranche_AnnulerClick() Handles BoutonsSubventionVarTranche.AnnulerClick
        grdSubventionVarTranche.ModeEdit = ModeEdit.None
        ModeSaisieSubvention(False)
        ' Reloads iPeriodeTranche, discarding unsaved changes and any rows copied from the
        ' previous period.
        SelectListeSubventionVarTranche(iPeriodeTranche)
    End Sub

#End Region

#End Region

#Region "Grid Bareme CAF"

    ''' <summary>
    ''' Copies the previous tranche period's scale into the grid. Only Bareme_Plafond_1_Enfant is
    ''' rewritten, using the same DBNull-through-0.0 trick as the other recall buttons.
    ''' </summary>
    Private Sub cmdRappelPeriodePrecedenteBareme_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRappelPeriodePrecedenteBareme.Click
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow

        ' Uses iPeriodePrecedentTranche, which cboFiltrePeriodeTranche_RowSelected also sets for
        ' the tranche grid.
        SelectBareme(iPeriodePrecedentTranche)
        BoutonsBareme.PerformModifierClick()
        Dim rEnu As Infragistics.Win.UltraWinGrid.RowEnumerator = Me.grdBareme.Rows.GetEnumerator()
        While rEnu.MoveNext()
            row = rEnu.Current
            If IsDBNull(row.Cells("Bareme_Plafond_1_Enfant").Value) Then
                row.Cells("Bareme_Plafond_1_Enfant").Value = 0.0
                row.Cells("Bareme_Plafond_1_Enfant").Value = DBNull.Value
            Else
                row.Cells("Bareme_Plafond_1_Enfant").Value = CType(row.Cells("Bareme_Plafond_1_Enfant").Value, Double)
            End If
        End While
    End Sub

    ''' <summary>
    ''' A typed "." is suppressed and replaced by the environment's decimal separator. For example,
    ''' with a comma separator, pressing the dot key enters a comma in the scale grid.
    ''' </summary>
    Private Sub grdBareme_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdBareme.KeyPress
        If CStr(e.KeyChar) = "." Then
            e.Handled = True
            SendKeys.Send(Environnement.Environnement.GetDecimalSeparator)
        End If
    End Sub

#End Region


End Class
