' Manages the scale (barème) buttons and the subsidy tabs of the subsidy form. The scale handlers
' switch grdBareme between adding, modifying and viewing through ModeEdit and
' ModeSaisieSubvention, and hand the actual writes to InsertBareme, UpdateBareme and DeleteBareme.
' Tab pages are filled through ChargeTabSubvention, and each tab's Tag flag records whether its
' page has been loaded. Subsidy rows are read with one grouped query, checked row by row, and
' written by building SQL text that BDD runs. After every successful write the list is re-read
' through SelectListeSubvention, which also reloads the period list when iPeriode is not zero.
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Convert = VELRELIA.Conversion.Convert


Partial Public Class frmSubvention
    Inherits VELRELIA.Forms.FormTS

    'Ressources

#Region " Windows Form Designer generated code "

#End Region

#Region " BARREME "
    ''' <summary>
    ''' Les tranches pilotées par la Région (RENMEMEX) ne sont ni ajoutées, ni modifiées, ni supprimées :
    ''' la personne en est avertie et l'action du bouton est annulée.
    ''' </summary>
    Private Function IsBaremePiloteParRegion() As Boolean
        ' When the RENMEMEX specificity is off, this returns False at once, so the caller goes on
        ' with no message. Otherwise Cancel is set on the button bar before returning True, so the
        ' click is refused there and the calling handler exits.
        If Not VELRELIA.Global.Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.RENMEMEX) Then Return False
        msgBox.Show("Les tranches de barèmes étant pilotées par la Région Ile de France (module RENMEMEX), elles ne sont pas modifiables.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        BoutonsBareme.Cancel = True
        Return True
    End Function

    Private Sub BoutonsBareme_AjouterClick() Handles BoutonsBareme.AjouterClick
        If IsBaremePiloteParRegion() Then Exit Sub
        ' The grid is put in Ajout mode before entry mode is switched on, so the add is under way
        ' by the time ModeSaisieSubvention(True) runs.
        grdBareme.ModeEdit = ModeEdit.Ajout
        ModeSaisieSubvention(True)
        ' The focus call targets Rows.Count - 1, taken as the row AddNew has just added: with 4
        ' stored scales, the new row is index 4.
        grdBareme.Bands(0).AddNew()
        grdBareme.CellFocus(grdBareme.Rows.Count - 1, "Bareme_Lib")
    End Sub

    Private Sub BoutonsBareme_ModifierClick() Handles BoutonsBareme.ModifierClick
        If IsBaremePiloteParRegion() Then Exit Sub
        ' Modifying needs at least one row: on an empty grid the click is cancelled and entry mode
        ' is never entered.
        If grdBareme.Rows.Count > 0 Then
            grdBareme.ModeEdit = ModeEdit.Modification
            ModeSaisieSubvention(True)
            ' Entry mode is switched on even without an active row, but then no cell receives the
            ' focus.
            If grdBareme.ActiveRow IsNot Nothing Then grdBareme.CellFocus(grdBareme.ActiveRow.Index, "Bareme_Lib")
        Else
            BoutonsBareme.Cancel = True
        End If
    End Sub

    Private Sub BoutonsBareme_SupprimerClick() Handles BoutonsBareme.SupprimerClick

        ' The regional-control check runs before the selection check, so no selection or
        ' confirmation is asked for while RENMEMEX drives the scales. Cancel is raised as on every
        ' refused action.
        If IsBaremePiloteParRegion() Then Exit Sub

        ' A deletion has to pass three gates in order: a row must be selected, IsSupprimableBareme
        ' must accept it, and the user must answer Yes. Each refusal shows its own message.
        If grdBareme.Selected.Rows.Count > 0 Then
            If IsSupprimableBareme() Then
                If msgBox.Show(rmMessage_TSResto.GetString("frmAide.MsgBoxSupprBareme"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                    Call DeleteBareme()
                    ' ResetTab clears the loaded flag of every other tab after the delete, so only
                    ' the current tab stays marked as loaded.
                    Call ResetTab()
                End If
            Else
                msgBox.Show(rmMessage_TSResto.GetString("frmAide.MsgBoxNonSupprBareme"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            msgBox.Show(rmMessage_TSResto.GetString("frmAide.MsgBoxSelectBareme"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Exit Sub
    End Sub

    Private Sub BoutonsBareme_ValiderClick() Handles BoutonsBareme.ValiderClick
        'Validation
        If IsSaisieValideBareme() Then
            If BoutonsBareme.ModeEdit = ModeEdit.Ajout Then
                ' If the insert or update fails, the handler exits without touching ModeEdit or
                ' ModeSaisieSubvention, so the grid stays in entry mode with the typed values.
                If Not InsertBareme() Then Exit Sub
            ElseIf BoutonsBareme.ModeEdit = ModeEdit.Modification Then
                If Not UpdateBareme() Then Exit Sub
            End If
            ' When BoutonsBareme.ModeEdit is neither Ajout nor Modification, nothing is written,
            ' but the grid still returns to viewing mode.
            grdBareme.ModeEdit = ModeEdit.Aucun
            'Remontée en consultation
            ModeSaisieSubvention(False)
            Call ResetTab()
        Else
            BoutonsBareme.Cancel = True
        End If
    End Sub

    Private Sub BoutonsBareme_AnnulerClick() Handles BoutonsBareme.AnnulerClick
        grdBareme.ModeEdit = ModeEdit.Aucun
        'Remontée en consultation
        ModeSaisieSubvention(False)
        ' After leaving entry mode, the scales are selected again for the period held in
        ' iPeriodeTranche so the grid is refilled for that period.
        Call SelectBareme(iPeriodeTranche)
    End Sub
#End Region

    Private Sub ChargeTabSubvention()

        ' The selected tab is flagged as loaded before its page is filled. An unknown Key fills
        ' nothing but still sets the flag and leaves entry mode.
        tabSubvention.SelectedTab.Tag = True

        Select Case tabSubvention.SelectedTab.Key
            Case "Subvention"
                Call ChargeTabPageSubvention()
            Case "SubventionPeriode"
                Call ChargeTabPageSubventionPeriode()
            Case "SubventionMotif"
                Call ChargeTabPageSubventionMotif()
            Case "SubventionVar"
                Call ChargeTabPageSubventionVar()
            Case "SubventionVarTranche"
                Call ChargeTabPageSubventionVarTranche()
        End Select

        ' Whatever page was loaded, the form always returns to viewing mode afterwards.
        Call ModeSaisieSubvention(False)

    End Sub

    ''' <summary>
    ''' Every tab is marked as not loaded, then the selected tab is marked again, so after a change
    ''' only the tab on screen counts as loaded.
    ''' </summary>
    Private Sub ResetTab()
        Dim i As Integer
        For i = 0 To tabSubvention.Tabs.Count - 1
            tabSubvention.Tabs(i).Tag = False
        Next
        tabSubvention.SelectedTab.Tag = True
    End Sub

#Region "Manipule Grid Subvention"

    ''' <summary>
    ''' All five subsidy grids share the one BeforeCellActivate handler. Calls with True and False
    ''' must be paired, because adding the same handler twice makes it run twice per event.
    ''' </summary>
    Private Sub InitHandler(ByVal Add As Boolean)
        If Add Then
            AddHandler grdSubvention.BeforeCellActivate, AddressOf grdSubvention_BeforeCellActivate
            AddHandler grdSubventionPeriode.BeforeCellActivate, AddressOf grdSubvention_BeforeCellActivate
            AddHandler grdSubventionMotif.BeforeCellActivate, AddressOf grdSubvention_BeforeCellActivate
            AddHandler grdSubventionVar.BeforeCellActivate, AddressOf grdSubvention_BeforeCellActivate
            AddHandler grdSubventionVarTranche.BeforeCellActivate, AddressOf grdSubvention_BeforeCellActivate
        Else
            RemoveHandler grdSubvention.BeforeCellActivate, AddressOf grdSubvention_BeforeCellActivate
            RemoveHandler grdSubventionPeriode.BeforeCellActivate, AddressOf grdSubvention_BeforeCellActivate
            RemoveHandler grdSubventionMotif.BeforeCellActivate, AddressOf grdSubvention_BeforeCellActivate
            RemoveHandler grdSubventionVar.BeforeCellActivate, AddressOf grdSubvention_BeforeCellActivate
            RemoveHandler grdSubventionVarTranche.BeforeCellActivate, AddressOf grdSubvention_BeforeCellActivate
        End If
    End Sub

    Private Sub ChargeTabPageSubvention()
        'Gestion des boutons
        Call BoutonsSubvention.AccesBoutons(Droit.DEF_EDT)
        Call SelectListeSubvention()
    End Sub

    Private Sub SelectListeSubvention()
        Dim sSQL As String

        Cursor.Current = Curseur(Curseurs.Sablier)

        ' The LEFT JOIN keeps subsidies that have no attribution. Bloque is true as soon as one
        ' attribution refers to the subsidy: 2 attributions give COUNT 2 and True, while none
        ' gives COUNT 0 on the null ids and False. GROUP BY repeats every selected column that is
        ' not aggregated.
        sSQL = "  SELECT ELRETRA_Subvention.Subvention_Id, Subvention_Lib, Subvention_Lib_Court, "
        sSQL += "    Subvention_Paiement_Separe, Subvention_Avant_RP, "
        sSQL += "    Source_Id, SubventionVar_Id, "
        sSQL += "    (COUNT (ELRETRA_SubventionAttrib.SubventionAttrib_Id) > 0) AS Bloque "
        sSQL += " FROM ELRETRA_Subvention "
        sSQL += "    LEFT JOIN ELRETRA_SubventionAttrib ON ELRETRA_SubventionAttrib.Subvention_Id = ELRETRA_Subvention.Subvention_Id "
        sSQL += " GROUP BY ELRETRA_Subvention.Subvention_Id, Subvention_Lib, Subvention_Lib_Court, "
        sSQL += "    Source_Id, SubventionVar_Id, Subvention_Paiement_Separe, Subvention_Avant_RP "
        sSQL += " ORDER BY Subvention_Lib"
        ' BeginUpdate and EndUpdate wrap both the fill and the layout changes, so the grid
        ' repaints once at the end.
        grdSubvention.BeginUpdate()
        grdSubvention.RempliGrid(sSQL, True, False, False, False)
        Call ModifGridSubvention()
        grdSubvention.EndUpdate()
        Cursor.Current = Curseur(Curseurs.Normal)

        ' The period list depends on the subsidies just read, so it is reloaded only when a period
        ' is current (iPeriode not zero).
        If iPeriode <> 0 Then
            Call SelectListeSubventionPeriode(iPeriode)
        End If
    End Sub

    Private Sub ModifGridSubvention()
        Dim ugBand As Infragistics.Win.UltraWinGrid.UltraGridBand = grdSubvention.Bands(0)
        Dim ugCol As UltraGridColumn
        Dim ugRow As UltraGridRow

        'CHARGE LES LIBELLES DES COLONNES
        For Each ugCol In ugBand.Columns
            ' Each header caption is looked up in rmLibelle under the key FormName.ColumnKey.
            ugCol.Header.Caption = rmLibelle.GetString(Me.Name & "." & ugCol.Key)
        Next

        'MODIFIE LE GRID
        ugBand.Columns("Subvention_Id").Hidden = True
        ' Bloque is hidden from view but still drives the bold rows set below.
        ugBand.Columns("Bloque").Hidden = True
        ' The SubventionVar_Id column is shown only when the configuration enables subsidy
        ' variables.
        ugBand.Columns("SubventionVar_Id").Hidden = Not VELRELIA.Global.ELRETRA.Config_bUseSubventionVar

        ' These lengths cap what can be typed: 50 characters for the label and 5 for the
        ' abbreviation.
        ugBand.Columns("Subvention_Lib").MaxLength = 50
        ugBand.Columns("Subvention_Lib_Court").MaxLength = 5

        'Source
        ugBand.Columns("Source_Id").ValueList = ListSource()
        ' DropDownList lets the user pick only entries from ListSource, not free text.
        ugBand.Columns("Source_Id").Style = UltraWinGrid.ColumnStyle.DropDownList
        ugBand.Columns("Source_Id").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        'SubventionVar
        ugBand.Columns("SubventionVar_Id").ValueList = ListSubventionVar(True)
        ugBand.Columns("SubventionVar_Id").Style = UltraWinGrid.ColumnStyle.DropDownList
        ugBand.Columns("SubventionVar_Id").ButtonDisplayStyle = UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        'AJUSTE LES COLONNES
        ugBand.Columns("Subvention_Lib").Width = 190
        ugBand.Columns("Subvention_Lib_Court").Width = 80
        ugBand.Columns("Subvention_Paiement_Separe").Width = 100
        ugBand.Columns("Subvention_Avant_RP").Width = 90
        ugBand.Columns("Source_Id").Width = 100
        ugBand.Columns("SubventionVar_Id").Width = 120
        grdSubvention.AutoFitStyle = AutoFitStyle.ExtendLastColumn

        ' Rows of subsidies that already have attributions are shown in bold, and all other rows
        ' are set back to normal weight.
        For Each ugRow In grdSubvention.Rows
            If CType(ugRow.Cells("Bloque").Value, Boolean) Then
                ugRow.Appearance.FontData.Bold = DefaultableBoolean.True
            Else
                ugRow.Appearance.FontData.Bold = DefaultableBoolean.False
            End If
        Next

        'Met à jour
        grdSubvention.UpdateData()
    End Sub

    Private Function IsSaisieValideSubvention() As Boolean
        Dim lRow, ilRow As Integer
        Dim sLib As String
        Dim ugRow As UltraGridRow

        ' Rows are checked in order, and the first failure focuses the faulty cell and returns
        ' False. The label and abbreviation are compared with "" without trimming, so a value made
        ' only of spaces passes, while the source is trimmed first.
        For lRow = 0 To grdSubvention.Rows.Count - 1
            ugRow = grdSubvention.Rows(lRow)
            If ugRow.Cells("Subvention_Lib").Text = "" Then
                grdSubvention.CellFocus(ugRow.Cells("Subvention_Lib"), "Un libellé doit être saisi")
                Return False
            ElseIf ugRow.Cells("Subvention_Lib_Court").Text = "" Then
                grdSubvention.CellFocus(ugRow.Cells("Subvention_Lib_Court"), "Une abréviation doit être saisie")
                Return False
            ElseIf ugRow.Cells("Source_Id").Text.Trim = String.Empty Then
                grdSubvention.CellFocus(ugRow.Cells("Source_Id"), "Une source doit être sélectionnée")
                Return False
            Else
                sLib = ugRow.Cells("Subvention_Lib").Text
                ' The duplicate search only scans from the current row onward, so each pair is
                ' compared once. Because both sides are upper-cased, "Repas" on row 1 and "REPAS"
                ' on row 3 are caught when lRow is 1, and the focus goes to row 3.
                For ilRow = lRow To grdSubvention.Rows.Count - 1
                    If ugRow.Index <> grdSubvention.Rows(ilRow).Index Then
                        If grdSubvention.Rows(ilRow).Cells("Subvention_Lib").Text.ToUpper = sLib.ToUpper Then
                            msgBox.Show(CType(rmMessage.GetObject(Me.Name & ".MsgBoxSubventionExiste"), String), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            grdSubvention.CellFocus(ilRow, "Subvention_Lib")
                            Return False
                        End If
                    End If
                Next
            End If
        Next
        Return True
    End Function

    Private Function InsertSubvention() As Boolean
        Dim bRetour As Boolean = False
        Dim ugRow As UltraGridRow

        ' The last grid row is taken as the one being added.
        ugRow = grdSubvention.Rows(grdSubvention.Rows.Count - 1)

        Cursor.Current = Curseur(Curseurs.Sablier)

        Dim sSQL As String = " INSERT INTO ELRETRA_Subvention ("
        sSQL += "Subvention_Id, "
        sSQL += "Subvention_Lib, "
        sSQL += "Subvention_Lib_Court, "
        sSQL += "Subvention_Paiement_Separe, "
        sSQL += "Subvention_Avant_RP, "
        sSQL += "Source_Id, "
        sSQL += "SubventionVar_Id "
        sSQL += ") "
        sSQL += "VALUES ("
        'Sub_Id
        sSQL += "NextId('ELRETRA_Subvention'), "
        'Sub_Lib          
        sSQL &= Convert.ToTxtBDD(ugRow.Cells("Subvention_Lib").Value) & ", "
        'Sub_Lib_Court          
        sSQL &= Convert.ToTxtBDD(ugRow.Cells("Subvention_Lib_Court").Value) & ", "
        'Sub_Dcourt
        sSQL &= ugRow.Cells("Subvention_Paiement_Separe").Value & ", "
        'Sub_Reapp
        sSQL &= ugRow.Cells("Subvention_Avant_RP").Value & ", "
        'Sub_Cons
        sSQL &= ugRow.Cells("Source_Id").Value & ", "
        'Sub_Cons
        sSQL &= Convert.SiDbNull(ugRow.Cells("SubventionVar_Id").Value, Convert.RetourDbNull.Zero) & ") "

        ' On failure, the message from BDD is shown and False is returned with the grid left as it
        ' was. On success, the list is re-read before True is returned.
        If Not BDD.ExecuteInsert(sSQL) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Call SelectListeSubvention()
            bRetour = True
        End If
        Cursor.Current = Curseur(Curseurs.Normal)
        Return bRetour
    End Function

    Private Function UpdateSubvention() As Boolean
        Dim bRetour As Boolean = False
        Dim sSQL As String = ""
        Dim lRow As Integer = 0

        Cursor.Current = Curseur(Curseurs.Sablier)

        ' All changed rows are written in one transaction that is opened only after the connection
        ' has opened.
        If Not BDD.Open Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim ugRow As UltraGridRow

            For lRow = 0 To grdSubvention.Rows.Count - 1
                ugRow = grdSubvention.Rows(lRow)
                ' Only rows flagged DataChanged get an UPDATE, and the row is found by its
                ' Subvention_Id.
                If ugRow.DataChanged Then
                    sSQL = "  UPDATE ELRETRA_Subvention"
                    sSQL += " SET"
                    sSQL &= " Subvention_Id = " & ugRow.Cells("Subvention_Id").Value
                    sSQL &= ",Subvention_Lib = " & Convert.ToTxtBDD(ugRow.Cells("Subvention_Lib").Value)
                    sSQL &= ",Subvention_Lib_Court = " & Convert.ToTxtBDD(ugRow.Cells("Subvention_Lib_Court").Value)
                    sSQL &= ",Subvention_Paiement_Separe = " & ugRow.Cells("Subvention_Paiement_Separe").Value
                    sSQL &= ",Subvention_Avant_RP = " & ugRow.Cells("Subvention_Avant_RP").Value
                    sSQL &= ",Source_Id = " & ugRow.Cells("Source_Id").Value
                    sSQL &= ",SubventionVar_Id = " & Convert.SiDbNull(ugRow.Cells("SubventionVar_Id").Value, Convert.RetourDbNull.Zero)
                    sSQL &= " WHERE Subvention_Id = " & ugRow.Cells("Subvention_Id").Value

                    If Not BDD.ExecuteUpdate(sSQL, False) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' The first failing UPDATE jumps to Fin, which skips commit, close and
                        ' reload, so the function returns False.
                        GoTo Fin
                    End If
                End If
            Next

            ' The list is re-read and True returned only when both the commit and the close
            ' succeed.
            If Not BDD.CommitTransaction(False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Not BDD.Close() Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Call SelectListeSubvention()
                bRetour = True
            End If
        End If

Fin:
        Cursor.Current = Curseur(Curseurs.Normal)
        Return bRetour
    End Function

    Private Sub DeleteSubvention()

        Dim sSQL As String
        ' Any answer other than No goes ahead, which with Yes/No buttons means Yes.
        If msgBox.Show(CType(rmMessage.GetObject(Me.Name & ".MsgBoxSupprSubvention"), String), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.No Then
            Cursor.Current = Curseur(Curseurs.Sablier)

            If Not BDD.Open Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Not BDD.BeginTransaction(False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' The dependent rows go first, attributions and then periods, before the subsidy
                ' itself. Each DELETE runs only if the previous one succeeded, all inside one
                ' transaction. The id is read from the first selected row, so a row must be
                ' selected.
                sSQL = "  DELETE"
                sSQL += " FROM ELRETRA_SubventionAttrib"
                sSQL &= " WHERE Subvention_Id = " & grdSubvention.Selected.Rows(0).Cells("Subvention_Id").Value
                If Not BDD.ExecuteDelete(sSQL, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    sSQL = "  DELETE"
                    sSQL += " FROM ELRETRA_SubventionPeriode"
                    sSQL &= " WHERE Subvention_Id = " & grdSubvention.Selected.Rows(0).Cells("Subvention_Id").Value
                    If Not BDD.ExecuteDelete(sSQL, False) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        sSQL = "  DELETE"
                        sSQL += " FROM ELRETRA_Subvention"
                        sSQL &= " WHERE Subvention_Id = " & grdSubvention.Selected.Rows(0).Cells("Subvention_Id").Value
                        If Not BDD.ExecuteDelete(sSQL, False) Then
                            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ElseIf Not BDD.CommitTransaction(False) Then
                            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ElseIf Not BDD.Close Then
                            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            ' The reload is wrapped in ActiveRowSave and ActiveRowRestaure on the
                            ' grid so the grid's active row is handled across the refill.
                            grdSubvention.ActiveRowSave()
                            Call SelectListeSubvention()
                            grdSubvention.ActiveRowRestaure()
                        End If
                    End If
                End If
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Normal)

    End Sub

#End Region

#Region "Manipule Grid Subvention Periode"

    Private Sub ChargeTabPageSubventionPeriode()

        'Gestion des boutons
        BoutonsSubventionPeriode.AccesBoutons(VELRELIA.Global.Droit.DEF_EDT)
        ' The same DEF_EDT right governs both the button bar and the command that recalls the
        ' previous period.
        Autorisation.AccesControl(Droit.DEF_EDT, cmdRappelPeriodePrecedente)

        cboFiltrePeriode.Init(Appli.RONDEAU)
        ' A value of -1 in _PeriodeInitiale means no period is preset in the filter combo.
        If _PeriodeInitiale <> -1 Then
            cboFiltrePeriode.Value = _PeriodeInitiale
        End If

        'remplissage grid
        Call SelectListeSubventionPeriode(iPeriode)
    End Sub

#End Region

End Class
