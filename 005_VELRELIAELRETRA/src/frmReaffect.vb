' Lets a user move advance amounts from one Hote's Creance to another Creance or to an account,
' and lists, deletes and prints past moves of this kind. Each tab loads on first display: its Tag
' serves as a loaded flag, set by ChargeTabReaffect and cleared by ResetTab. On the Simple tab,
' control flows from IdentiteDonat to grdCreanceDonat, then to grdAvanceReaffect, where amounts
' are typed; CalculTotalReaffectSimple then enables cmdReaffecter, and the click validates the
' input and saves it through modFonctions.SauveReaffect in one Variables.BDD transaction. On the
' Historique tab, every filter change clears the grid, and the Apply button runs the query again.
' Deleting a move removes its journal rows and rebalances the affected Creance rows, and printing
' writes the visible, sorted rows to an XML file for frmCrystal.
Option Explicit On

Imports VELRELIA.Global
Imports VELRELIA.DateTime
Imports VELRELIA.Affichage
Imports VELRELIA.ControlsActif
Imports VELRELIA.TSGlobal
Imports System.Threading

Public Class frmReaffect
#Region "  Déclarations  "
    ''' <summary>
    ''' Source Hote_Id cached by IdentiteDonat_HoteSelected. SelectListeCreanceDonat, AjoutReaffect
    ''' and AfficheReaffectSimple read it. 0 means no host has been cached yet.
    ''' </summary>
    Private _Hote_Id As Integer = 0
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Val As Integer)
            ' The setter hands the value to IdentiteDonat and does not write _Hote_Id. The getter
            ' returns the cached field, which changes only when IdentiteDonat_HoteSelected runs.
            IdentiteDonat.Hote_Id = Val
        End Set
    End Property
    ''' <summary>
    ''' Beneficiary Hote_Id cached by IdentiteBenef_HoteSelected. SelectListeCreanceBenef and
    ''' AfficheReaffectSimple read it.
    ''' </summary>
    Private _Hote_Id_Benef As Integer = 0
    Public Property Hote_Id_Benef() As Integer
        Get
            Return _Hote_Id_Benef
        End Get
        Set(ByVal Val As Integer)
            ' Like Hote_Id, the setter forwards to IdentiteBenef and leaves _Hote_Id_Benef as it
            ' was.
            IdentiteBenef.Hote_Id = Val
        End Set
    End Property
    ''' <summary>
    ''' Creance_Id that AjoutReaffect and AfficheReaffectSimple pass to SelectListeCreanceDonat for
    ''' preselection. With 0, ModifGridCreance selects no row.
    ''' </summary>
    Private _Creance_Id As Integer = 0
    Public Property Creance_Id() As Integer
        Get
            Return _Creance_Id
        End Get
        Set(ByVal Val As Integer)
            _Creance_Id = Val
        End Set
    End Property

    Private _Creance_Id_Benef As Integer = 0
    Public Property Creance_Id_Benef() As Integer
        Get
            Return _Creance_Id_Benef
        End Get
        Set(ByVal Val As Integer)
            _Creance_Id_Benef = Val
        End Set
    End Property

    ''' <summary>
    ''' Keys are "frmReaffect.&lt;name&gt;". Libelle_ELRETRA holds the column captions and Message_ELRETRA
    ''' the message texts.
    ''' </summary>
    Dim rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)

#End Region

#Region "  Contrôles sur la fiche  "

    'Evénements standard du formulaire
    Private Sub frmReaffect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Wired at Load, so tab switches made before the form loads do not reach
        ' ChargeTabReaffect.
        AddHandler tabReaffect.SelectedTabChanged, AddressOf tabReaffect_SelectedTabChanged
    End Sub

    'Actions faites lorsque l'utilisateur clique sur un tab
    Private Sub tabReaffect_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' A Tag of Nothing (never loaded) or False (cleared by ResetTab) triggers a load. Once
        ' ChargeTabReaffect sets it to True, switching back to the tab keeps the controls as they
        ' are.
        If tabReaffect.SelectedTab.Tag Is Nothing OrElse tabReaffect.SelectedTab.Tag = False Then
            ChargeTabReaffect()
        End If
    End Sub

    'Evénements standard de l'identité des hôtes et de la grille des créances
    Private Sub IdentiteDonat_HoteSelected() Handles IdentiteDonat.HoteSelected
        ' IdentiteDonat reports -1 when no host is chosen. In that case only the grid is emptied
        ' and _Hote_Id keeps its previous value.
        If IdentiteDonat.Hote_Id = -1 Then
            grdCreanceDonat.Clear()
        Else
            _Hote_Id = IdentiteDonat.Hote_Id
            grdCreanceDonat.Clear()
            ' Passing 0 leaves every source Creance row unselected, so the user must pick one
            ' before advances are shown.
            SelectListeCreanceDonat(0)
            IdentiteBenef.Hote_Id = IdentiteDonat.Hote_Id 'Shortcut pour ne saisir qu'un seul hôte
        End If
        ' The advances shown belonged to the previous selection, so the grid is emptied in both
        ' branches. With no rows, CalculTotalReaffectSimple totals 0 and disables cmdReaffecter.
        grdAvanceReaffect.Clear()
        CalculTotalReaffectSimple()
    End Sub
    Private Sub IdentiteBenef_HoteSelected() Handles IdentiteBenef.HoteSelected
        ' Without a beneficiary no move can be made, so the target grid is emptied and the button
        ' disabled.
        If IdentiteBenef.Hote_Id = -1 Then
            grdCreanceBenef.Clear()
            cmdReaffecter.Enabled = False
        Else
            _Hote_Id_Benef = IdentiteBenef.Hote_Id
            ' The button is enabled here even if no amount is typed. cmdReaffecter_Click still
            ' rejects a zero total through IsSaisieValideSimple.
            cmdReaffecter.Enabled = True
            ' The account list is rebuilt because SelectListeCompte narrows it to
            ' IdentiteBenef.Etab_Id once a beneficiary is known.
            SelectListeCompte()
            SelectListeCreanceBenef()
            ' A selected row may be a child-band row. The code climbs to its ParentRow because
            ' Creance_Id is read from band 0.
            If grdCreanceDonat.Selected.Rows.Count <> 0 And IsNumeric(IdentiteDonat.Hote_Id) Then
                Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow = grdCreanceDonat.Selected.Rows(0)
                If aRow.ParentRow IsNot Nothing Then
                    aRow = aRow.ParentRow
                End If
                ' The beneficiary row with the same Creance_Id as the source is greyed as a visual
                ' cue. IsSaisieValideSimple refuses that pair when the button is clicked.
                GriserCreanceBeneficiaire(aRow.Cells.Item("Creance_Id").Value)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each selection change reloads the advance grid for the parent Creance of the first selected
    ''' row and recomputes the total. iCreance_Id stays -1 when nothing is selected, so beneficiary
    ''' rows whose Creance_Id is not -1 get their default colour back.
    ''' </summary>
    Private Sub grdCreanceDonat_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdCreanceDonat.AfterSelectChange
        Dim iCreance_Id As Integer = -1
        If grdCreanceDonat.Selected.Rows.Count <> 0 And IsNumeric(IdentiteDonat.Hote_Id) Then
            Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow = grdCreanceDonat.Selected.Rows(0)
            If aRow.ParentRow IsNot Nothing Then
                aRow = aRow.ParentRow
            End If
            SelectAvanceReaffect(aRow.Cells.Item("Creance_Id").Value, IdentiteDonat.Hote_Id)
            iCreance_Id = aRow.Cells.Item("Creance_Id").Value
        Else
            grdAvanceReaffect.Clear()
        End If
        GriserCreanceBeneficiaire(iCreance_Id)
        CalculTotalReaffectSimple()
    End Sub

    'Choix radio "Vers un compte" ou "Vers une créance"
    Private Sub optVersBenef_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optVersBenef.ValueChanged
        ' optVersBenef switches between the account combo and the target Creance grid.
        ' InitOptVersBenef enables exactly one of them.
        InitOptVersBenef()
    End Sub

    'Réaffectation
    Private Sub cmdReaffecter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReaffecter.Click
        ' True only between a successful BeginTransaction and a successful CommitTransaction. At
        ' Fin it decides whether to roll back.
        Dim bEnCours As Boolean = False
        ' Validation runs before the rights check. Without modification rights on
        ' Droit.CreanceReaffect the click does nothing and shows no message.
        If Not IsSaisieValideSimple() Then Exit Sub
        If Autorisation.TypeAcces(Droit.CreanceReaffect) <> TypeAcces.Modification Then Exit Sub
        Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim iCreance_Id_Donat As Integer, iCreance_Id_Benef As Integer, iCompte_Id_Benef As Integer

        ' Selected.Rows(0) relies on IsSaisieValideSimple having rejected an empty source
        ' selection.
        aRow = grdCreanceDonat.Selected.Rows(0)
        iCreance_Id_Donat = 0
        If aRow.ParentRow IsNot Nothing Then
            aRow = aRow.ParentRow
        End If
        iCreance_Id_Donat = aRow.Cells.Item("Creance_Id").Value

        ' Both targets start at 0. The Select Case fills only the one matching optVersBenef, so
        ' SauveReaffect receives either a Creance_Id or a Compte_Id, with 0 for the other.
        iCreance_Id_Benef = 0
        iCompte_Id_Benef = 0
        Select Case optVersBenef.Value
            Case "Creance"
                aRow = grdCreanceBenef.Selected.Rows(0)
                If aRow.ParentRow IsNot Nothing Then
                    aRow = aRow.ParentRow
                End If
                iCreance_Id_Benef = aRow.Cells.Item("Creance_Id").Value
            Case "Compte"
                ' IsSaisieValideSimple has already refused a Value of Nothing or -1 for the combo.
                iCompte_Id_Benef = cboCompteBenef.Value
        End Select

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        If Not Variables.BDD.Open Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' If BeginTransaction fails, bEnCours is still False, so Fin restores the cursor without
        ' attempting a rollback.
        If Not Variables.BDD.BeginTransaction() Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        bEnCours = True
        ' SauveReaffect receives both hosts with their modes, the source Creance, the chosen
        ' target and the advance grid's DataSource, which carries MontantReaffect per TypeAvance
        ' row. A return of -1 counts as failure, and Fin then rolls back because bEnCours is True.
        If modFonctions.SauveReaffect(IdentiteDonat.Hote_Id, IdentiteDonat.Hote_Mode, IdentiteBenef.Hote_Id, IdentiteBenef.Hote_Mode, iCreance_Id_Donat, iCreance_Id_Benef, iCompte_Id_Benef, grdAvanceReaffect.DataSource) = -1 Then
            modFonctions.Erreur("Réaffectation mal créée")
            GoTo Fin
        End If
        ' If the commit fails, bEnCours is still True, so Fin tries a rollback.
        If Not Variables.BDD.CommitTransaction Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        Else
            ' Cleared before Close so that the code at Fin does not try to roll back a transaction
            ' that is already committed.
            bEnCours = False
            If Not Variables.BDD.Close Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                msgBox.Show("Réaffectation réalisée avec succès", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

Fin:
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Flèche)

        ' If the rollback or the close that follows fails, the method leaves before reloading the
        ' lists.
        If bEnCours Then
            If Not Variables.BDD.RollbackTransaction Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                If Not Variables.BDD.Close Then
                    msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If
        End If
        ' Reached after success and after a clean rollback alike. The history grid is cleared (its
        ' Cleared handler shows Apply again), and both Creance lists are reread to show the new
        ' balances. The source list is reloaded without preselecting a row.
        grdHistoReaffect.Clear()
        SelectListeCreanceDonat()
        SelectListeCreanceBenef()

    End Sub

    ''' <summary>
    ''' UpdateData pushes the pending edit into the bound data, so the cell value read below matches
    ''' what was typed.
    ''' </summary>
    Private Sub grdAvanceReaffect_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdAvanceReaffect.CellChange
        grdAvanceReaffect.UpdateData()
        grdAvanceReaffect.Update()
        ' Only MontantReaffect is checked. Empty becomes 0, and a value above MontantAvance or
        ' below 0 goes back to the cell's OriginalValue. Example: with MontantAvance 120.50 and an
        ' original value of 0, typing 130 puts 0 back.
        If e.Cell.Column.Key.ToLower = "montantreaffect" Then
            ' MontantAvance is text built by TO_CHAR in SelectAvanceReaffect. Assigning it to a
            ' Double uses VB string-to-Double conversion under the current culture.
            Dim dMontantAvance As Double = grdAvanceReaffect.ActiveRow.Cells.Item("MontantAvance").Value
            If IsDBNull(grdAvanceReaffect.ActiveCell.Value) OrElse grdAvanceReaffect.ActiveCell.Value Is Nothing Then
                grdAvanceReaffect.ActiveCell.Value = 0.0
            End If
            If grdAvanceReaffect.ActiveCell.Value > dMontantAvance Then
                grdAvanceReaffect.ActiveCell.Value = e.Cell.OriginalValue
            End If
            If grdAvanceReaffect.ActiveCell.Value < 0 Then
                grdAvanceReaffect.ActiveCell.Value = e.Cell.OriginalValue
            End If
        End If
        ' Runs for any column, so the total and the button state follow every edit.
        CalculTotalReaffectSimple()
    End Sub

#End Region

#Region "  Events Historique  "

    ''' <summary>
    ''' The query runs only here. Apply is then hidden until a filter change clears the grid, and
    ''' printing is enabled only when rows came back.
    ''' </summary>
    Private Sub cmdHistoAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHistoAppliquer.Click
        SelectReaffectHisto()
        cmdHistoAppliquer.Visible = False
        If grdHistoReaffect.Rows.Count > 0 Then cmdHistoImprimer.Enabled = True
    End Sub

    ''' <summary>
    ''' Every filter handler below ends in InitGridHisto, which clears the grid. This handler then
    ''' shows Apply again and disables printing, so a printout cannot use rows from older filters.
    ''' </summary>
    Private Sub grdHistoReaffect_Cleared() Handles grdHistoReaffect.Cleared
        cmdHistoAppliquer.Visible = True
        cmdHistoImprimer.Enabled = False
    End Sub

    Private Sub tsPeriodeHisto_ValueChanged() Handles tsPeriodeHisto.ValueChanged
        InitGridHisto()
    End Sub

    Private Sub filterHote_SelectChanged() Handles filterHoteDonat.SelectChanged, filterHoteBenef.SelectChanged
        InitGridHisto()
    End Sub

    Private Sub cboHisto_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboHistoBenefPeriode.RowSelected, cboHistoDonatPeriode.RowSelected, cboHistoBenefCompte.RowSelected
        InitGridHisto()
    End Sub

    Private Sub chkHistoBenefCreance_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHistoBenefCreance.CheckedChanged
        ' The beneficiary period combo is enabled only while its check box is ticked.
        ' SelectReaffectHisto also ignores that combo when the box is clear.
        cboHistoBenefPeriode.Enabled = chkHistoBenefCreance.Checked
        InitGridHisto()
    End Sub

    Private Sub chkHistoBenefCompte_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHistoBenefCompte.CheckedChanged
        ' Same pattern for the account combo.
        cboHistoBenefCompte.Enabled = chkHistoBenefCompte.Checked
        InitGridHisto()
    End Sub

    Private Sub grdHistoTypeAvance_SelectChange() Handles grdHistoTypeAvance.SelectChange
        InitGridHisto()
    End Sub

    ''' <summary>
    ''' A child-band selection is climbed to its parent row, which holds Journal_Piece and the
    ''' deletability flags. After a confirmed delete, the history is requeried and both HoteSelected
    ''' handlers run again to refresh the Simple tab lists for the current hosts.
    ''' </summary>
    Private Sub BoutonsHisto_SupprimerClick() Handles BoutonsHisto.SupprimerClick
        If grdHistoReaffect.Selected.Rows.Count > 0 Then
            Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow = grdHistoReaffect.Selected.Rows(0)
            If aRow.ParentRow IsNot Nothing Then
                aRow = aRow.ParentRow
            End If
            If IsSupprimableReaffect(aRow) Then
                If msgBox.Show(rmMessage.GetString(Me.Name + ".MsgBoxSupprReaffect"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                    DeleteReaffectHisto(aRow)
                    SelectReaffectHisto()
                    ' Called directly rather than raised. With a Hote_Id of -1 each handler just
                    ' clears its grid.
                    IdentiteDonat_HoteSelected()
                    IdentiteBenef_HoteSelected()
                End If
            End If
        Else
            msgBox.Show(rmMessage.GetString(Me.Name + ".MsgBoxSelectReaffect"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

    Private Sub cmdHistoImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHistoImprimer.Click
        ' EditionImpressionHistoriqueReaffect is handed to StartTraitement as a ThreadStart
        ' together with the main form's progress bar. The method itself calls StopTraitement on
        ' every path where it finishes.
        StartTraitement(New ThreadStart(AddressOf EditionImpressionHistoriqueReaffect), Variables.fMain.ProgressBar)
    End Sub

#End Region

#Region "  Contrôles généraux  "

    ''' <summary>
    ''' In entry mode (Saisie True) every tab except the selected one is disabled, which keeps the
    ''' user on the current tab. In browse mode all tabs are enabled. Only the Simple tab has
    ''' controls of its own to toggle.
    ''' </summary>
    Private Sub ModeControlReaffect(ByVal Saisie As Boolean)
        Dim aTab As Infragistics.Win.UltraWinTabControl.UltraTab

        For Each aTab In tabReaffect.Tabs
            If aTab.Selected Then
                aTab.Enabled = True
            Else
                aTab.Enabled = Not Saisie
            End If
        Next
        With tabReaffect.SelectedTab
            Select Case .Key
                Case "Simple"
                    ModeControlSimple(Saisie)
                Case "Historique"
            End Select
        End With
        ModeSaisie = Saisie
    End Sub

    ''' <summary>
    ''' Tag is set before loading, so a SelectedTabChanged raised while loading finds it True and
    ''' does not start a second load. The tab is then put into browse mode.
    ''' </summary>
    Private Sub ChargeTabReaffect()
        tabReaffect.SelectedTab.Tag = True
        Select Case tabReaffect.SelectedTab.Key
            Case "Simple"
                ChargeTabPageSimple()
            Case "Historique"
                ChargeTabPageHisto()
        End Select
        ModeControlReaffect(False)
    End Sub

    Private Sub ResetTab()
        Dim aTab As Infragistics.Win.UltraWinTabControl.UltraTab
        'On marque tous les tabs comme non chargés pour éviter qu'un tab ne soit chargé 
        'avant que les enregistrements en cours ne soient sauvegardés
        For Each aTab In tabReaffect.Tabs
            aTab.Tag = False
        Next
        ' The visible tab stays marked as loaded. Actualiser reloads it explicitly, while
        ' AjoutReaffect and ChargeFeuille call ResetTab right after loading it.
        tabReaffect.SelectedTab.Tag = True
    End Sub

#End Region

#Region "  Fonctions Générales Réaffect Simple  "

    ''' <summary>
    ''' While entering, the source side and the button are locked. Elsewhere
    ''' CalculTotalReaffectSimple and IdentiteBenef_HoteSelected also set cmdReaffecter.Enabled, and
    ''' whichever runs last decides.
    ''' </summary>
    Private Sub ModeControlSimple(ByVal Saisie As Boolean)
        IdentiteDonat.Enabled = Not Saisie
        grdCreanceDonat.Enabled = Not Saisie
        cmdReaffecter.Enabled = Not Saisie
    End Sub

    ''' <summary>
    ''' Rights are applied to the tab and the button first. The account combo is filled before
    ''' IdentiteBenef.Init, so at this point it uses the beneficiary state present before Init.
    ''' </summary>
    Private Sub ChargeTabPageSimple()
        Autorisation.AccesTab(Droit.CreanceReaffect, tabReaffect.Tabs.Item("Simple"))
        Autorisation.AccesControl(Droit.CreanceReaffect, cmdReaffecter)
        SelectListeCompte()
        IdentiteDonat.Init()
        IdentiteBenef.Init()
        ' Aligns the combo and the grid with the radio value already set.
        InitOptVersBenef()
    End Sub

    ''' <summary>
    ''' Captions come from Libelle_ELRETRA under the key "frmReaffect.&lt;column key&gt;".
    ''' Default_Creance_Id 0 selects no row. Otherwise the first row with that Creance_Id is
    ''' selected.
    ''' </summary>
    Private Sub ModifGridCreance(ByVal grid As VELRELIA.ControlsLook.TS_Grid, Optional ByVal Default_Creance_Id As Integer = 0)
        Dim aBand As Infragistics.Win.UltraWinGrid.UltraGridBand = grid.Bands(0)
        For Each aColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In aBand.Columns
            aColumn.Header.Caption = rmLibelle.GetString(Me.Name + "." + aColumn.Key)
        Next
        aBand.Columns.Item("Hote_Id").Hidden = True
        aBand.Columns.Item("Periode_Id").Hidden = True
        aBand.Columns.Item("Creance_Id").Hidden = True
        aBand.Columns.Item("Compte_Id").Hidden = True
        aBand.Columns.Item("SoldeCreance_Num").Hidden = True

        grid.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        aBand.Columns.Item("Creance_Lib").Width = 145
        aBand.Columns.Item("SoldeCreance").Width = 60
        aBand.Columns.Item("SoldeCreance").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        If Default_Creance_Id <> 0 Then
            For Each aRow As Infragistics.Win.UltraWinGrid.UltraGridRow In grid.Rows
                If aRow.Cells.Item("Creance_Id").Value = Default_Creance_Id Then
                    aRow.Selected = True
                    Exit For
                End If
            Next
        End If

        ' ExtendLastColumn stretches the last visible column into the remaining width after the
        ' fixed widths above.
        grid.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        grid.UpdateData()
    End Sub

    ''' <summary>
    ''' Lists the source Hote's Creance rows with TypeSoldeCreance.Avance balances. BeginUpdate and
    ''' EndUpdate wrap the binding and formatting so the grid redraws once.
    ''' </summary>
    Private Sub SelectListeCreanceDonat(Optional ByVal Default_Creance_Id As Integer = 0)
        Dim ds As New DataSet
        ' The Integer is converted to String for GetListeSoldeCreance; for example, _Hote_Id 42
        ' becomes "42".
        Dim sHote_Id As String = _Hote_Id
        ds = VELRELIA.Global.ELRETRA.GetListeSoldeCreance(sHote_Id, Nothing, VELRELIA.Global.ELRETRA.TypeSoldeCreance.Avance, False)

        grdCreanceDonat.BeginUpdate()
        grdCreanceDonat.DataSource = ds
        grdCreanceDonat.Pyjama()
        ModifGridCreance(grdCreanceDonat, Default_Creance_Id)

        grdCreanceDonat.EndUpdate()
    End Sub

    ''' <summary>
    ''' Fills cboCompteBenef with accounts whose Compte_Cpt_Affect starts with '4' and whose
    ''' Appli_Id is null, and that are linked in TSC_CompteEtab to an allowed Etab. Each label is
    ''' "Compte_Lib - Compte_Cpt_Affect", and the list is ordered by Compte_Cpt_Affect.
    ''' </summary>
    Private Sub SelectListeCompte()
        Dim sql As String
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        sql = "  SELECT Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Lib "
        sql += " FROM TSC_Compte "
        sql += " WHERE Compte_Cpt_Affect LIKE '4%' "
        sql += "   AND Appli_Id Is Null "
        sql += "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        sql += "               FROM TSC_CompteEtab "
        sql += "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        ' The list narrows to the beneficiary's establishment only when a host is chosen and its
        ' Etab_Id is nonzero. Otherwise every Etab from Autorisation.GetListEtab qualifies.
        If IdentiteBenef.Hote_Id <> -1 AndAlso IdentiteBenef.Etab_Id <> 0 Then
            sql += "               AND TSC_CompteEtab.Etab_Id = " & IdentiteBenef.Etab_Id
        Else
            sql += "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        sql += "              ) "
        sql += " ORDER BY Compte_Cpt_Affect "
        VELRELIA.Global.Controls.RempliCombo(sql, cboCompteBenef, "Compte_Id", "Lib")

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Flèche)
    End Sub


    ''' <summary>
    ''' Lists the beneficiary Hote's Creance rows with TypeSoldeCreance.Original balances. No row is
    ''' preselected.
    ''' </summary>
    Private Sub SelectListeCreanceBenef()
        Dim ds As New DataSet
        Dim sHote_Id As String = _Hote_Id_Benef
        ds = VELRELIA.Global.ELRETRA.GetListeSoldeCreance(sHote_Id, Nothing, VELRELIA.Global.ELRETRA.TypeSoldeCreance.Original, False)
        grdCreanceBenef.BeginUpdate()
        grdCreanceBenef.DataSource = ds
        grdCreanceBenef.Pyjama()
        ModifGridCreance(grdCreanceBenef)

        grdCreanceBenef.EndUpdate()
    End Sub

    Private Sub InitOptVersBenef()
        ' "Compte" enables the combo. Any other value, including "Creance", enables the grid
        ' instead.
        cboCompteBenef.Enabled = (optVersBenef.Value = "Compte")
        grdCreanceBenef.Enabled = Not (optVersBenef.Value = "Compte")
    End Sub
    ''' <summary>
    ''' Builds one row per TypeAvance of the chosen Creance for the source host. MontantAvance is
    ''' the sum of credits minus debits divided by 100 and formatted as text with two decimals; for
    ''' example, credits of 15000 and debits of 2500 give 125.00. MontantReaffect starts at 0 as
    ''' float8 and is the user's entry column.
    ''' </summary>
    Private Sub SelectAvanceReaffect(ByVal Creance_Id As Integer, ByVal HoteDonat_Id As Integer)
        Dim sql As String

        sql = "  SELECT TA.TypeAvance_Num,"
        sql += "        JC.TypeAvance_Id, "
        sql += "        TO_CHAR(FLOAT4(SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) )) / 100 , '999990D99') As MontantAvance, "
        sql += "        0::float8 As MontantReaffect, "
        sql += "        TA.Compte_Id "
        sql += " FROM TSC_Journal AS J "
        sql += " INNER JOIN TSC_JournalCreance AS JC ON J.Journal_Id = JC.Journal_Id "
        sql += " INNER JOIN ELRETRA_TypeAvance AS TA ON TA.TypeAvance_Id = JC.TypeAvance_Id "
        sql += " WHERE JC.Creance_Id = " & Creance_Id
        sql += "   AND J.Hote_Id = " & HoteDonat_Id
        sql += " GROUP BY JC.TypeAvance_Id, TA.Compte_Id, TA.TypeAvance_Num "
        sql += " ORDER BY TA.TypeAvance_Num "

        ' ModeEdit is Update only while RempliGrid fills and formats the grid, and goes back to
        ' ReadOnly afterwards.
        grdAvanceReaffect.ModeEdit = ControlsLook.ModeEdit.Update
        grdAvanceReaffect.BeginUpdate()
        grdAvanceReaffect.RempliGrid(sql, True, False, False, False)
        ModifGridAvanceReaffect()
        grdAvanceReaffect.EndUpdate()
        grdAvanceReaffect.ModeEdit = ControlsLook.ModeEdit.ReadOnly

    End Sub

    ''' <summary>
    ''' TypeAvance_Id shows names from modFonctions.ListTypeAvance in a drop-down. It,
    ''' TypeAvance_Num and MontantAvance are NoEdit, and MontantReaffect is highlighted green as the
    ''' value to enter.
    ''' </summary>
    Private Sub ModifGridAvanceReaffect()
        Dim aBand As Infragistics.Win.UltraWinGrid.UltraGridBand = grdAvanceReaffect.Bands(0)
        For Each aColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn In aBand.Columns
            aColumn.Header.Caption = rmLibelle.GetString(Me.Name + "." + aColumn.Key)
        Next
        aBand.Columns.Item("Compte_Id").Hidden = True
        aBand.Columns.Item("TypeAvance_Id").ValueList = modFonctions.ListTypeAvance()
        aBand.Columns.Item("TypeAvance_Id").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        aBand.Columns.Item("TypeAvance_Id").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
        aBand.Columns.Item("TypeAvance_Id").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        aBand.Columns.Item("TypeAvance_Num").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        aBand.Columns.Item("MontantAvance").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        aBand.Columns.Item("TypeAvance_Num").Width = 25
        aBand.Columns.Item("TypeAvance_Id").Width = 113
        aBand.Columns.Item("MontantAvance").Width = 55
        aBand.Columns.Item("MontantReaffect").Width = 55
        aBand.Columns.Item("TypeAvance_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        aBand.Columns.Item("MontantAvance").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        aBand.Columns.Item("MontantReaffect").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ' The mask accepts up to six integer digits and two decimals, so the largest entry is
        ' 999999.99.
        aBand.Columns.Item("MontantReaffect").MaskInput = "nnnnnn.nn"
        aBand.Columns.Item("MontantReaffect").CellAppearance.BackColor = Color.LightGreen
        grdAvanceReaffect.UpdateData()
    End Sub

    ''' <summary>
    ''' Sums MontantReaffect over all advance rows into txtTotalReaffect. For example, 50 and 25.5
    ''' give 75.5 and enable the button, while an empty grid or all zeros gives 0 and disables it.
    ''' </summary>
    Private Sub CalculTotalReaffectSimple()
        Dim dTotalReaffect As Double = 0.0
        Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each aRow In grdAvanceReaffect.Rows
            dTotalReaffect += aRow.Cells.Item("MontantReaffect").Value
        Next

        txtTotalReaffect.Value = dTotalReaffect
        If txtTotalReaffect.Value = 0 Then
            cmdReaffecter.Enabled = False
        Else
            cmdReaffecter.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Greys the beneficiary row whose Creance_Id equals the source one. Setting ForeColor to
    ''' Nothing returns every other row to the default colour.
    ''' </summary>
    Private Sub GriserCreanceBeneficiaire(ByVal Creance_Id_Donat As Integer)
        Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each aRow In grdCreanceBenef.Rows
            If aRow.Cells.Item("Creance_Id").Value = Creance_Id_Donat Then
                aRow.Appearance.ForeColor = Color.Gray
            Else
                aRow.Appearance.ForeColor = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks run in order: source host, source Creance, beneficiary host, target, each amount,
    ''' then the total. The first failure focuses the offending control and returns False.
    ''' ErrorProvider is cleared first so an icon from an earlier attempt does not linger.
    ''' </summary>
    Private Function IsSaisieValideSimple() As Boolean
        Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        ErrorProvider.Clear()

        'Hôte Donateur
        If IdentiteDonat.Hote_Id = -1 Then
            IdentiteDonat.Focus()
            msgBox.Show("Veuillez choisir un hôte source", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        'Créance Donatrice
        If grdCreanceDonat.Selected.Rows.Count = 0 Then
            grdCreanceDonat.Focus()
            msgBox.Show("Veuillez choisir une créance source", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        'Hote Bénéficiaire
        If IdentiteBenef.Hote_Id = -1 Then
            IdentiteBenef.Focus()
            msgBox.Show("Veuillez choisir un hôte beneficiaire", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        'Bénéficiaire
        Select Case optVersBenef.Value
            Case "Creance"
                If grdCreanceBenef.Selected.Rows.Count = 0 Then
                    grdCreanceBenef.Focus()
                    msgBox.Show("Veuillez choisir une créance bénéficiaire", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                ElseIf grdCreanceBenef.Selected.Rows(0).Cells.Item("Creance_Id").Value = grdCreanceDonat.Selected.Rows(0).Cells.Item("Creance_Id").Value Then
                    grdCreanceBenef.Focus()
                    msgBox.Show("Veuillez choisir une créance bénéficiaire différente de la créance source", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False

                End If
            Case "Compte"
                'Contrôle sur le choix du compte
                If cboCompteBenef.Value Is Nothing OrElse cboCompteBenef.Value = -1 Then
                    cboCompteBenef.Focus()
                    ErrorProvider.SetIconAlignment(cboCompteBenef, ErrorIconAlignment.MiddleLeft)
                    ErrorProvider.SetError(cboCompteBenef, "Veuillez choisir un compte bénéficiaire")
                    Return False
                End If
        End Select
        'Saisie des montats
        For Each aRow In grdAvanceReaffect.Rows
            If IsDBNull(aRow.Cells.Item("MontantReaffect").Value) OrElse aRow.Cells.Item("MontantReaffect").Value Is Nothing Then
                grdAvanceReaffect.CellFocus(aRow.Cells.Item("MontantReaffect"), "Veuillez saisir un montant à réaffecter")
                Return False
            End If
            If aRow.Cells.Item("MontantReaffect").Value < 0 Then
                grdAvanceReaffect.CellFocus(aRow.Cells.Item("MontantReaffect"), "Le montant à réaffecter doit être positif")
                Return False
            End If
            ' MontantAvance arrives as text, hence CDbl before the comparison.
            If aRow.Cells.Item("MontantReaffect").Value > CDbl(aRow.Cells.Item("MontantAvance").Value) Then
                grdAvanceReaffect.CellFocus(aRow.Cells.Item("MontantReaffect"), "Le montant à réaffecter ne peut dépasser le montant de l'avance")
                Return False

            End If
        Next

        'Au moins un montant saisi
        If txtTotalReaffect.Value = 0 Then
            grdAvanceReaffect.Focus()
            msgBox.Show("Veuillez indiquer un montant à réaffecter", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function

#End Region

#Region "  Fonctions Générales Réaffect Historique  "

    ''' <summary>
    ''' Prepares every history filter: period, host filters bound to the Creance application,
    ''' establishment combos, accounts, advance types and the printer. The host filters use files
    ''' under FilterDir named after Droit.CreanceReaffectHisto with _Donat and _Benef suffixes. The
    ''' saved selections of tabPageHistorique are then read from the file that
    ''' EditionImpressionHistoriqueReaffect writes.
    ''' </summary>
    Private Sub ChargeTabPageHisto()
        BoutonsHisto.AccesBoutons(Droit.CreanceReaffect)
        tsPeriodeHisto.InitPeriode()
        filterHoteDonat.Appli = Appli.Creance
        filterHoteBenef.Appli = Appli.Creance
        cboHistoDonatPeriode.InitTous(Appli.Creance)
        cboHistoBenefPeriode.InitTous(Appli.Creance)
        SelectListeCompteHisto()
        grdHistoTypeAvance.Charger(ControlsLook.TS_SelectGrid.TypeGrille.TypeAvance)
        filterHoteDonat.Fichier = Variables.FilterDir & "\" & Droit.CreanceReaffectHisto & "_Donat"
        filterHoteBenef.Fichier = Variables.FilterDir & "\" & Droit.CreanceReaffectHisto & "_Benef"
        Dim xmlHisto As Edition.XMLEdit
        Dim listTi As New Infragistics.Win.ValueList()
        Dim rmTri As New System.Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(VELRELIA.Ressources.Ressources).Assembly)
        cboHistoImprimante.Charger()
        xmlHisto = New Edition.XMLEdit(Variables.FilterDir & "\" & Droit.CreanceReaffectHisto)
        ' Selections are restored before the combos are enabled, so each combo's Enabled state
        ' follows its restored check box.
        xmlHisto.ReadSelect(tabPageHistorique)
        cboHistoBenefPeriode.Enabled = chkHistoBenefCreance.Checked
        cboHistoBenefCompte.Enabled = chkHistoBenefCompte.Checked
    End Sub

    ''' <summary>
    ''' Uses the same account criteria as SelectListeCompte but over every allowed establishment. An
    ''' extra first item with Code 0, labelled by the LibelleCombo resource "CompteTous", is
    ''' selected by default.
    ''' </summary>
    Public Sub SelectListeCompteHisto()
        Dim sql As String
        Dim aItem As Item
        sql = "SELECT Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Lib "
        sql += "FROM TSC_Compte "
        sql += "WHERE Compte_Cpt_Affect LIKE '4%' "
        sql += "	 AND Appli_Id IS Null "
        sql += "  AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        sql += "               FROM TSC_CompteEtab "
        sql += "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        sql += "                 AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        sql += "              ) "
        sql += "ORDER BY Compte_Cpt_Affect "
        Dim alistCbo As New ArrayList()
        Dim rmLibelleCombo As New System.Resources.ResourceManager("VELRELIA.Ressources.LibelleCombo", GetType(VELRELIA.Ressources.Ressources).Assembly)
        aItem = New Item()
        aItem.Code = 0
        aItem.Libelle = rmLibelleCombo.GetString("CompteTous")
        alistCbo.Add(aItem)
        VELRELIA.Global.Controls.RempliCombo(sql, cboHistoBenefCompte, "Compte_Id", "Compte_Lib", alistCbo)
        cboHistoBenefCompte.Value = 0
    End Sub

    ''' <summary>
    ''' Reads the period, both host filters, the source establishment and, only when their boxes are
    ''' ticked, the beneficiary establishment and account. It then asks
    ''' modFonctions.SelectListeReaffectation for the two-band DataSet shown in grdHistoReaffect.
    ''' </summary>
    Private Sub SelectReaffectHisto()
        Dim Compte_Id_Benef, Etab_Id_Donat, Etab_Id_Benef As Integer
        Dim DateDeb, DateFin As Date
        Dim ds As DataSet
        Dim sFilterDonat As String, sFilterBenef As String

        sFilterDonat = String.Empty
        sFilterBenef = String.Empty
        DateDeb = Nothing
        DateFin = Nothing
        Etab_Id_Donat = 0
        Etab_Id_Benef = 0
        Compte_Id_Benef = 0

        'Période
        DateDeb = tsPeriodeHisto.DateDebut
        DateFin = tsPeriodeHisto.DateFin

        'Hote_Donat
        If filterHoteDonat.Checked AndAlso filterHoteDonat.WhereValue.Length > 0 Then
            ' Only the part of WhereValue from index 25 onward is passed on, and only when the
            ' filter is ticked and non-empty.
            sFilterDonat = filterHoteDonat.WhereValue.Substring(25)
        End If
        ' In VB, a Value of 0 compares equal to Nothing, so either 0 or Nothing leaves
        ' Etab_Id_Donat at 0.
        If cboHistoDonatPeriode.Value <> Nothing Then
            Etab_Id_Donat = cboHistoDonatPeriode.Value
        End If

        'Hote_Benef
        If filterHoteBenef.Checked AndAlso filterHoteBenef.WhereValue.Length > 0 Then
            sFilterBenef = filterHoteBenef.WhereValue.Substring(25)
        End If
        If chkHistoBenefCreance.Checked Then
            If cboHistoBenefPeriode.Value <> Nothing Then
                Etab_Id_Benef = cboHistoBenefPeriode.Value
            End If
        End If
        If chkHistoBenefCompte.Checked Then
            If cboHistoBenefCompte.Value <> Nothing Then
                Compte_Id_Benef = cboHistoBenefCompte.Value
            End If
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        ds = Nothing
        ' With neither beneficiary box ticked, both kinds of target are requested with no
        ' beneficiary establishment or account restriction. Otherwise the box states choose which
        ' kinds are returned.
        If Not chkHistoBenefCreance.Checked AndAlso Not chkHistoBenefCompte.Checked Then
            ds = modFonctions.SelectListeReaffectation(True, True, sFilterDonat, sFilterBenef, DateDeb, DateFin, Etab_Id_Donat, 0, 0, grdHistoTypeAvance.Valeur)
        Else
            ds = modFonctions.SelectListeReaffectation(chkHistoBenefCreance.Checked, chkHistoBenefCompte.Checked, sFilterDonat, sFilterBenef, DateDeb, DateFin, Etab_Id_Donat, Etab_Id_Benef, cboHistoBenefCompte.Value, grdHistoTypeAvance.Valeur)
        End If
        ' The grid is rebound and formatted only when a DataSet comes back. Otherwise it stays as
        ' InitGridHisto left it.
        If ds IsNot Nothing Then
            'Remplissage de la grille
            grdHistoReaffect.BeginUpdate()
            grdHistoReaffect.DataSource = ds
            grdHistoReaffect.Pyjama()
            ModifGridReaffectHisto()
            grdHistoReaffect.EndUpdate()
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Flèche)
    End Sub

    ''' <summary>
    ''' Band 0 holds one row per move, keyed by Journal_Piece, and band 1 holds its journal lines.
    ''' Captions come from Libelle_ELRETRA in both bands, and technical columns are hidden. Header
    ''' colours set source columns (beige) apart from beneficiary columns (blue).
    ''' </summary>
    Private Sub ModifGridReaffectHisto()
        Dim mBand, dBand As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing
        Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow

        mBand = grdHistoReaffect.Bands(0)
        dBand = grdHistoReaffect.Bands(1)

        For Each col In mBand.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name + "." + col.Key)
        Next

        For Each col In dBand.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name + "." + col.Key)
        Next

        mBand.Columns.Item("Hote_Id_Donat").Hidden = True
        mBand.Columns.Item("Hote_Id_Benef").Hidden = True
        mBand.Columns.Item("Creance_Id_Donat").Hidden = True
        mBand.Columns.Item("Creance_Id_Benef").Hidden = True
        mBand.Columns.Item("Etab_Id_Donat_Accessible").Hidden = True
        mBand.Columns.Item("Etab_Id_Benef_Accessible").Hidden = True
        mBand.Columns.Item("Regime_Donat").Hidden = True
        mBand.Columns.Item("Regime_Benef").Hidden = True
        mBand.Columns.Item("BFM_Id_Donat").Hidden = True
        mBand.Columns.Item("BFM_Id_Benef").Hidden = True
        dBand.Columns.Item("Journal_Date_Heure_Action").Hidden = True
        dBand.Columns.Item("Journal_Piece").Hidden = True

        mBand.Columns.Item("Montant").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
        dBand.Columns.Item("Journal_Mnt_Debit").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
        mBand.Columns.Item("Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        mBand.Columns.Item("FQE_Id_Donat").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        mBand.Columns.Item("FQE_Id_Benef").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        dBand.Columns.Item("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        'Les FQN sont rangés par ordre de création, c'est plus clair que par ordre alphabétique de Libelle
        mBand.Columns.Item("FQE_Id_Donat").ValueList = ListFQE()
        mBand.Columns.Item("FQE_Id_Donat").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        mBand.Columns.Item("FQE_Id_Donat").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnMouseEnter
        ' ListFQE runs again here, so each FQE column gets its own ValueList from a separate
        ' query.
        mBand.Columns.Item("FQE_Id_Benef").ValueList = ListFQE()
        mBand.Columns.Item("FQE_Id_Benef").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        mBand.Columns.Item("FQE_Id_Benef").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnMouseEnter

        grdHistoReaffect.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        ' AutoFitStyle None keeps the fixed widths below, and the grid scrolls horizontally
        ' instead of squeezing columns.
        grdHistoReaffect.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        grdHistoReaffect.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free

        mBand.Columns.Item("Journal_Date_Heure_Action").Width = 75
        mBand.Columns.Item("Journal_Piece").Width = 45

        mBand.Columns.Item("Hote_Donat").Width = 120
        mBand.Columns.Item("Division_Donat").Width = 60
        mBand.Columns.Item("Regime_Donat").Width = 90
        mBand.Columns.Item("Creance_Donat").Width = 80
        mBand.Columns.Item("FQE_Id_Donat").Width = 45
        mBand.Columns.Item("Montant").Width = 60
        mBand.Columns.Item("Hote_Benef").Width = 120
        mBand.Columns.Item("Division_Benef").Width = 60
        mBand.Columns.Item("Regime_Benef").Width = 120
        mBand.Columns.Item("Vers").Width = 130
        mBand.Columns.Item("FQE_Id_Benef").Width = 45

        dBand.Columns.Item("TypeAvance_Num").Width = 110
        dBand.Columns.Item("TypeAvance_Lib").Width = 110
        dBand.Columns.Item("Compte_Avance").Width = 186
        dBand.Columns.Item("Journal_Mnt_Debit").Width = 60

        mBand.Columns.Item("Hote_Donat").Header.Appearance.BackColor = Color.Beige
        mBand.Columns.Item("Division_Donat").Header.Appearance.BackColor = Color.Beige
        mBand.Columns.Item("Regime_Donat").Header.Appearance.BackColor = Color.Beige
        mBand.Columns.Item("Creance_Donat").Header.Appearance.BackColor = Color.Beige
        mBand.Columns.Item("FQE_Id_Donat").Header.Appearance.BackColor = Color.Beige
        mBand.Columns.Item("Hote_Benef").Header.Appearance.BackColor = Color.Blue
        mBand.Columns.Item("Division_Benef").Header.Appearance.BackColor = Color.Blue
        mBand.Columns.Item("Regime_Benef").Header.Appearance.BackColor = Color.Blue
        mBand.Columns.Item("Vers").Header.Appearance.BackColor = Color.Blue
        mBand.Columns.Item("FQE_Id_Benef").Header.Appearance.BackColor = Color.Blue

        ' Rows where either side's establishment is flagged as not accessible are greyed.
        ' IsSupprimableReaffect refuses to delete those same rows.
        For Each aRow In grdHistoReaffect.Rows
            If aRow.Cells.Item("Etab_Id_Donat_Accessible").Value = False OrElse aRow.Cells.Item("Etab_Id_Benef_Accessible").Value = False Then
                aRow.Appearance.ForeColor = Color.Gray
            Else
                aRow.Appearance.ForeColor = Nothing
            End If
        Next
        grdHistoReaffect.UpdateData()
    End Sub

    ''' <summary>
    ''' Maps each FQE_Id to FQE_Num for display, ordered by FQE_Num. The wait cursor covers the
    ''' query.
    ''' </summary>
    Private Function ListFQE() As Infragistics.Win.ValueList
        Dim ValueList As New Infragistics.Win.ValueList
        Dim sql As String

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        sql = "  SELECT FQE_Id, FQE_Num"
        sql += " FROM TSC_FQE"
        sql += " ORDER BY FQE_Num"

        ValueList = VELRELIA.Global.Controls.RempliValueList(sql, "FQE_Id", "FQE_Num")
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Flèche)

        Return ValueList
    End Function

    ''' <summary>
    ''' Clearing is the whole effect. The Cleared handler then makes Apply visible and disables
    ''' printing until the query runs again.
    ''' </summary>
    Private Sub InitGridHisto()
        grdHistoReaffect.Clear()
    End Sub

    ''' <summary>
    ''' A move can be deleted only when the FQE and BFM ids on both sides are all DBNull and both
    ''' establishments are accessible. Each refusal shows its own message; for example, an
    ''' FQE_Id_Donat value refuses with MsgBoxNonSupprReaffect.
    ''' </summary>
    Private Function IsSupprimableReaffect(ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow) As Boolean
        'Contrôles avant suppression
        If Not (IsDBNull(row.Cells.Item("FQE_Id_Donat").Value) AndAlso IsDBNull(row.Cells.Item("BFM_Id_Donat").Value) AndAlso _
          IsDBNull(row.Cells.Item("FQE_Id_Benef").Value) AndAlso IsDBNull(row.Cells.Item("BFM_Id_Benef").Value)) Then

            msgBox.Show(rmMessage.GetString(Me.Name + ".MsgBoxNonSupprReaffect"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        If row.Cells.Item("Etab_Id_Donat_Accessible").Value = False OrElse row.Cells.Item("Etab_Id_Benef_Accessible").Value = False Then
            msgBox.Show(rmMessage.GetString(Me.Name + ".MsgBoxNonSupprReaffectEtabNonAutorise"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Runs in one transaction: it collects the affected Creance_Id values, deletes the journal
    ''' rows of the piece, rebalances each Creance, then commits and closes. Failure paths that jump
    ''' to Fin restore the arrow cursor.
    ''' </summary>
    Private Sub DeleteReaffectHisto(ByVal row As Infragistics.Win.UltraWinGrid.UltraGridRow)
        Dim Req As String = ""
        Dim di As New DataSet

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        If Not Variables.BDD.Open Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not Variables.BDD.BeginTransaction Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' The Creance list is read before the delete because it comes from a join on TSC_Journal,
        ' whose rows the next statement removes.
        Req = "  SELECT DISTINCT Creance_Id "
        Req += " FROM TSC_JournalCreance "
        Req += " INNER JOIN TSC_Journal ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
        Req += " WHERE Journal_Acte = " & VELRELIA.Global.Acte.Reaffectation
        Req &= " AND Journal_Piece = " & row.Cells.Item("Journal_Piece").Value

        If Not Variables.BDD.ExecuteSelect(Req, "Creances", di) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Req = "  DELETE"
        Req += " FROM TSC_Journal"
        ' Removes every TSC_Journal row carrying this Journal_Piece.
        Req &= " WHERE Journal_Piece = " & row.Cells.Item("Journal_Piece").Value

        If Not Variables.BDD.ExecuteDelete(Req) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        If di.Tables(0).Rows.Count > 0 Then
            For Each dr As DataRow In di.Tables(0).Rows
                ' Each affected Creance is rebalanced inside the same transaction. The first
                ' failure stops the loop and skips the commit.
                If Not VELRELIA.Global.ELRETRA.ReequilibrerCreance(dr("Creance_Id")) Then GoTo Fin
            Next
        End If
        If Not Variables.BDD.CommitTransaction Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not Variables.BDD.Close Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

Fin:
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Flèche)

    End Sub

    ''' <summary>
    ''' Builds the printed subtitle, starting each criterion on a new line with vbCrLf. For example,
    ''' a source period "X" with the beneficiary Creance box ticked and period "Y" gives DEPUIS 'X'
    ''' and VERS 'Y' lines, followed by the date line.
    ''' </summary>
    Private Function FiltreReaffectationText() As String
        Dim sResult As String

        sResult = ""
        If cboHistoDonatPeriode.Value IsNot Nothing AndAlso cboHistoDonatPeriode.Value <> 0 Then
            sResult = vbCrLf & "DEPUIS '" & cboHistoDonatPeriode.Texte & "'"
        End If
        If chkHistoBenefCreance.Checked Then
            If cboHistoBenefPeriode.Value IsNot Nothing AndAlso cboHistoBenefPeriode.Value <> 0 Then
                sResult += vbCrLf & "VERS '" & cboHistoBenefPeriode.Texte & "'"
            ElseIf cboHistoBenefCompte.Value IsNot Nothing AndAlso cboHistoBenefCompte.Value <> 0 Then
                sResult += vbCrLf & "VERS TOUTES LES CREANCES"
            End If
        End If
        If chkHistoBenefCompte.Checked Then
            If cboHistoBenefCompte.Value IsNot Nothing AndAlso cboHistoBenefCompte.Value <> 0 Then
                sResult += vbCrLf & "VERS '" & cboHistoBenefCompte.Text & "'"
            ElseIf cboHistoBenefPeriode.Value IsNot Nothing AndAlso cboHistoBenefPeriode.Value <> 0 Then
                sResult += vbCrLf & "VERS TOUS LES COMPTES LORBEVO"
            End If
        End If

        ' Types are listed only for a partial selection. For example, 3 of 5 types list three
        ' names, each followed by ", ", while all 5 add nothing.
        If grdHistoTypeAvance.Valeur.Length > 0 AndAlso grdHistoTypeAvance.ValeurArray.Count <> grdHistoTypeAvance.Rows.Count Then
            sResult += vbCrLf & "POUR LES TYPES D'AVANCE " & vbCrLf
            Dim aRow As Infragistics.Win.UltraWinGrid.UltraGridRow
            For Each aRow In grdHistoTypeAvance.Rows
                If aRow.Cells.Item("B_SELECT").Value Then
                    sResult += aRow.Cells.Item("Lib").Text & ", "
                End If
            Next
        End If

        ' Dates are compared as short date strings, so times of day are ignored. A single day
        ' prints "Journée du", and a range prints "Période du … au …".
        If tsPeriodeHisto.DateDebut.ToShortDateString = tsPeriodeHisto.DateFin.ToShortDateString Then
            sResult += vbCrLf & "Journée du " & DateTime.DateTime.ToShortDateString(tsPeriodeHisto.DateDebut, True)
        Else
            sResult += vbCrLf & "Période du " & tsPeriodeHisto.DateDebut.ToShortDateString & " au " & tsPeriodeHisto.DateFin.ToShortDateString
        End If
        Return sResult
    End Function

    ''' <summary>
    ''' Saves the tab's selections, builds the report parameters and the title (the edition title
    ''' for NumEdit plus the filter text) and collects the data. It then writes the data to
    ''' EditionDir\&lt;NumEdit&gt;.xml and has frmCrystal print and show it.
    ''' </summary>
    Private Sub EditionImpressionHistoriqueReaffect()
        Dim dsEdition As DataSet
        Dim xmlEdit As Edition.XMLEdit
        Dim sPath As String
        Dim sTitre, sToF As String, NumEdit As Integer
        Dim Parametres As Hashtable

        sPath = Variables.EditionDir + "\"

        xmlEdit = New Edition.XMLEdit(Variables.FilterDir & "\" & Droit.CreanceReaffectHisto)
        ' This is the file ChargeTabPageHisto reads back, so the filters used for the last print
        ' are restored the next time the tab loads.
        xmlEdit.WriteSelect(tabPageHistorique)


        dsEdition = Nothing
        NumEdit = -1
        Dim sType As String = String.Empty
        Parametres = New Hashtable()
        Parametres.Add("bUseStagiaire", CBool(Variables.ListParametre.Item("UseStagiaire").Parametre_Valeur))
        Parametres.Add("sFilterDonat", filterHoteDonat.WhereValueToText)
        Parametres.Add("sFilterBenef", filterHoteBenef.WhereValueToText)
        sToF = FiltreReaffectationText()
        NumEdit = 1105
        sTitre = VELRELIA.Global.ELRETRA.GetEditionELRETRA_Titre(NumEdit) + sToF

        dsEdition = EditionReaffectHistorique()
        ' If the run was cancelled while the data was being built, the method stops before any
        ' file is written.
        If TraitementAnnule Then Exit Sub
        sPath = sPath & NumEdit.ToString & ".xml"
        ' An empty result stops the progress display before showing the no-data message.
        If dsEdition Is Nothing OrElse dsEdition.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            msgBox.Show(rmMessage.GetString(Me.Name + ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Try
            StopAnnulation()
            ' Any previous file is removed first. WriteSchema stores the schema with the rows, so
            ' column types survive when the file is read back.
            If System.IO.File.Exists(sPath) Then
                System.IO.File.Delete(sPath)
            End If
            dsEdition.WriteXml(sPath, XmlWriteMode.WriteSchema)
            Dim Crystal As New Crystal.frmCrystal(cboHistoImprimante.PrinterName)
            Crystal.PrintEtat(NumEdit, 1, sTitre, Parametres)
            ' Progress is stopped before the modal viewer opens.
            StopTraitement()
            Crystal.ShowDialog()
            Crystal.Dispose()
        Catch eX As Exception
            StopTraitement()
            msgBox.Show(eX.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the history DataSet for printing. Parent rows are taken in the grid's visible order
    ''' and re-sorted when band 0 has a sorted column, the child table is copied whole, and the two
    ''' are related by Journal_Piece.
    ''' </summary>
    Private Function EditionReaffectHistorique() As DataSet
        Dim DorRelation As DataRelation
        Dim DorColumnParent As DataColumn
        Dim DorColumnChild As DataColumn
        Dim di As New DataSet
        Dim DorTab, Do2 As DataTable
        Dim DorTabSorted As DataTable
        Dim sSortSens As String = ""
        Dim iJournalPiece As Integer
        Dim aRow() As DataRow
        Dim sSort As String = ""

        'filtrage dans l'ordre défini par les colonnes triées
        DorTab = DirectCast(grdHistoReaffect.DataSource, DataSet).Tables(0).Clone()
        Dim aTable As DataTable = DirectCast(grdHistoReaffect.DataSource, DataSet).Tables(0)
        Do2 = DirectCast(grdHistoReaffect.DataSource, DataSet).Tables(1).Copy()

        ' Walks the grid's visible rows by index and imports, for each Journal_Piece, the first
        ' matching source row. Rows hidden in the grid therefore stay out of the printout.
        For j As Integer = 0 To grdHistoReaffect.Rows.VisibleRowCount - 1
            iJournalPiece = CInt(grdHistoReaffect.Rows.GetRowAtVisibleIndex(j).Cells.Item("Journal_Piece").Value)
            aRow = aTable.Select("Journal_Piece = " & iJournalPiece)
            If aRow.Length > 0 Then
                DorTab.ImportRow(aRow(0))
            End If
        Next

        ' Only the first sorted column counts. Each case adds fixed tie-breakers; for example,
        ' Montant descending gives "Montant DESC ,Hote_Donat, Hote_Benef,
        ' Journal_Date_Heure_Action, Journal_Piece".
        If grdHistoReaffect.Bands(0).SortedColumns.Count > 0 Then

            If grdHistoReaffect.Bands(0).SortedColumns(0).SortIndicator = Infragistics.Win.UltraWinGrid.SortIndicator.Descending Then
                sSortSens = "DESC"
            Else
                sSortSens = "ASC"
            End If
            Select Case grdHistoReaffect.Bands(0).SortedColumns(0).Key.ToLower
                Case "journal_date_heure_action"
                    sSort = "Journal_Date_Heure_Action " & sSortSens & " ,Journal_Piece, Hote_Donat, Hote_Benef"
                Case "journal_piece"
                    sSort = "Journal_Piece " & sSortSens & " ,Journal_Date_Heure_Action, Hote_Donat, Hote_Benef"
                Case "regime_donat"
                    sSort = "Regime_Donat " & sSortSens & " ,Hote_Donat, Hote_Benef, Journal_Date_Heure_Action, Journal_Piece"
                Case "regime_benef"
                    sSort = "Regime_Benef " & sSortSens & " ,Hote_Benef, Hote_Benef, Journal_Date_Heure_Action, Journal_Piece"
                Case "division_donat"
                    sSort = "Division_Donat " & sSortSens & " ,Hote_Donat, Hote_Benef, Journal_Date_Heure_Action, Journal_Piece"
                Case "division_benef"
                    sSort = "Division_Benef " & sSortSens & " ,Hote_Benef, Hote_Donat, Journal_Date_Heure_Action, Journal_Piece"
                Case "hote_donat"
                    sSort = "Hote_Donat " & sSortSens & " ,Hote_Benef, Journal_Date_Heure_Action, Journal_Piece"
                Case "hote_benef"
                    sSort = "Hote_Benef " & sSortSens & " ,Hote_Donat, Journal_Date_Heure_Action, Journal_Piece"
                Case "creance_donat"
                    sSort = "Creance_Donat " & sSortSens & " ,Hote_Donat, Hote_Benef, Journal_Date_Heure_Action, Journal_Piece"
                Case "vers"
                    sSort = "Vers " & sSortSens & " ,Hote_Benef, Hote_Donat, Journal_Date_Heure_Action, Journal_Piece"
                Case "montant"
                    sSort = "Montant " & sSortSens & " ,Hote_Donat, Hote_Benef, Journal_Date_Heure_Action, Journal_Piece"
                Case Else
                    sSort = "Journal_Date_Heure_Action " & sSortSens & " ,Journal_Piece, Hote_Donat, Hote_Benef"
            End Select

            ' An empty filter returns all rows, ordered by sSort. They are then imported one by
            ' one into a fresh clone in that order.
            aRow = DorTab.Select("", sSort)
            DorTabSorted = DorTab.Clone

            For j As Integer = 0 To aRow.Length - 1
                DorTabSorted.ImportRow(aRow(j))

            Next

            di.Tables.Add(DorTabSorted)
        Else
            di.Tables.Add(DorTab)
        End If

        di.Tables.Add(Do2)

        DorColumnParent = di.Tables(0).Columns.Item("Journal_Piece")
        DorColumnChild = di.Tables(1).Columns.Item("Journal_Piece")

        ' createConstraints False adds no unique or foreign-key constraints, so child rows whose
        ' piece has no printed parent do not raise errors.
        DorRelation = New DataRelation("rel", DorColumnParent, DorColumnChild, False)

        di.Relations.Add(DorRelation)

        Return di

    End Function

#End Region

#Region "Fonction d'interface entre le début du traitement et la fiche elle-même"

    ''' <summary>
    ''' Marks every other tab as unloaded, then reloads the visible one.
    ''' </summary>
    Public Overrides Sub Actualiser()
        ResetTab()
        ChargeTabReaffect()
    End Sub
    ''' <summary>
    ''' The form is hidden while it is prepared. When _Hote_Id is set, the source host and the
    ''' Creance given by _Creance_Id are loaded first.
    ''' </summary>
    Public Sub AjoutReaffect()
        Me.Visible = False
        If _Hote_Id <> 0 Then
            IdentiteDonat.Hote_Id = _Hote_Id
            SelectListeCreanceDonat(_Creance_Id)
        End If
        ' Tag is set before Selected so SelectedTabChanged skips loading. The single load then
        ' comes from ChargeTabReaffect below.
        tabReaffect.Tabs.Item("Simple").Tag = True
        tabReaffect.Tabs.Item("Simple").Selected = True
        ChargeTabReaffect()
        ResetTab()
        Me.Visible = True
        Me.Focus()
    End Sub
    Public Sub AfficheReaffectSimple()
        ' Assigning SelectedTab can itself trigger a load through SelectedTabChanged when the Tag
        ' is not True, and ChargeTabReaffect loads again explicitly.
        tabReaffect.SelectedTab = tabReaffect.Tabs.Item("Simple")
        ChargeTabReaffect()

        If _Hote_Id <> 0 Then
            IdentiteDonat.Hote_Id = _Hote_Id
            SelectListeCreanceDonat(_Creance_Id)
        End If
        ' The beneficiary side is filled from the cached field when it is nonzero.
        If _Hote_Id_Benef <> 0 Then
            IdentiteBenef.Hote_Id = _Hote_Id_Benef
            SelectListeCreanceBenef()
        End If
    End Sub

    ''' <summary>
    ''' Opens on the Historique tab with the same Tag-before-Selected pattern as AjoutReaffect.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False
        tabReaffect.Tabs.Item("Historique").Tag = True
        tabReaffect.Tabs.Item("Historique").Selected = True
        ChargeTabReaffect()
        ResetTab()
        Me.Visible = True
        Me.Focus()

        ' The form is shown first, then closed at once when the user has no access at all to
        ' Droit.CreanceReaffect.
        If Autorisation.TypeAcces(Droit.CreanceReaffect, True) = TypeAcces.Aucun Then
            Me.Close()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Marks the other tabs as unloaded and runs the history query directly, without waiting for
    ''' Apply.
    ''' </summary>
    Public Sub InitReaffect()
        ResetTab()
        SelectReaffectHisto()
    End Sub

#End Region

End Class
