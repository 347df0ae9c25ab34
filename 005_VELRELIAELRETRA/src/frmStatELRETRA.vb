' Maintains a list of StatELRETRA labels and, for each forfait of a chosen cboPeriode and cboEtab
' pair, a percentage rate for each label, and prints those rates as a report. Two tabs share one
' set of Tag flags, so a tab is loaded through ChargeTabStatELRETRA only the first time it is
' shown, and the form opens on the forfait tab. On both tabs, button events switch the grid's
' mode, validate the rows, write them with SQL inside a transaction and then reload the grid from
' the database. Any reload of the label list also rebuilds the forfait grid, whose child rows are
' built from the full label list. Printing runs EditionImpression through StartTraitement, writes
' the selected rates to an XML file and shows them through frmCrystal.
Imports VELRELIA.[Global]
Imports VELRELIA.Affichage.Affichage

Public Class frmStatELRETRA

#Region "Déclarations"
    ''' <summary>
    ''' Message texts for the message boxes, looked up under keys that start with Me.Name, such as
    ''' Me.Name followed by ".MsgBoxAucuneDonnee".
    ''' </summary>
    Dim rmMessage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Column captions for both grids, looked up as Me.Name plus "." plus the column key.
    ''' </summary>
    Dim rmLibelle As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Period chosen in cboPeriode. 0 means none has been chosen yet, and cboEtab_RowSelected loads
    ''' nothing until it is above 0. The Valider and Annuler handlers of the forfait tab reload the
    ''' grid with it.
    ''' </summary>
    Dim iPeriode As Integer = 0
    ''' <summary>
    ''' Value of cboPeriode.ValuePrecedent at the last period selection, read by
    ''' cmdRappelPeriodePrecedent_Click.
    ''' </summary>
    Dim iPeriodePrecedent As Integer = 0

#End Region

#Region "Méthodes Windows"
    ''' <summary>
    ''' The tab handler is attached before ChargeFeuille so that the final AfficheStatELRETRAForfait
    ''' call goes through it and loads the forfait tab. Nothing is loaded when the form is not shown
    ''' modally.
    ''' </summary>
    Private Sub frmStatELRETRA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '--- Evènements
        AddHandler Me.tabStatELRETRA.SelectedTabChanged, New Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventHandler(AddressOf tabStatELRETRA_SelectedTabChanged)
        '-- Modal
        If Modal Then
            CenterToParent()
            ChargeFeuille()
            AfficheStatELRETRAForfait()
        End If
    End Sub
#End Region

#Region "Gestion du TabControl"
    ''' <summary>
    ''' A tab is loaded only the first time it is shown. ChargeTabStatELRETRA sets the tab's Tag to
    ''' True, so later switches only change the visible page and the grid keeps its contents.
    ''' </summary>
    Private Sub tabStatELRETRA_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        If tabStatELRETRA.SelectedTab.Tag Is Nothing Or tabStatELRETRA.SelectedTab.Tag = False Then
            ChargeTabStatELRETRA()
        End If
    End Sub
#End Region

#Region "Principes d'onglet : Configuration des taux de statistiques possibles"

    '************************************************************************************************************
    '************************************************************************************************************
    '**** GESTION DES EVENEMENTS
    Private Sub BoutonsStatELRETRA_AjouterClick() Handles BoutonsStatELRETRA.AjouterClick
        ' AddNew appends the row at the end, so the focus goes to the last row. InsertStatELRETRA
        ' relies on this.
        grdStatELRETRA.ModeEdit = ControlsLook.ModeEdit.Ajout
        ModeSaisieStatELRETRA(True)
        grdStatELRETRA.Bands(0).AddNew()
        ' StatELRETRA_Lib is the only visible column, because ModifGridStatELRETRA hides
        ' StatELRETRA_Id.
        grdStatELRETRA.CellFocus(grdStatELRETRA.Rows.Count - 1, "StatELRETRA_Lib")
    End Sub

    Private Sub BoutonsStatELRETRA_ModifierClick() Handles BoutonsStatELRETRA.ModifierClick
        ' With an empty grid there is nothing to modify, so the grid mode is left as it was and
        ' Cancel is set on the button control instead.
        If grdStatELRETRA.Rows.Count > 0 Then
            grdStatELRETRA.ModeEdit = ControlsLook.ModeEdit.Modif
            ModeSaisieStatELRETRA(True)
            If Not grdStatELRETRA.ActiveRow Is Nothing Then grdStatELRETRA.CellFocus(grdStatELRETRA.ActiveRow.Index, "StatELRETRA_Lib")
        Else
            BoutonsStatELRETRA.Cancel = True
        End If
    End Sub

    Private Sub BoutonsStatELRETRA_SupprimerClick() Handles BoutonsStatELRETRA.SupprimerClick
        ' DeleteStatELRETRA acts only on the first selected row, even when several rows are
        ' selected. With no row selected, the user gets a resource message instead.
        If grdStatELRETRA.Selected.Rows.Count > 0 Then
            DeleteStatELRETRA()
        Else
            msgBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxSelectStatELRETRA")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub BoutonsStatELRETRA_ValiderClick() Handles BoutonsStatELRETRA.ValiderClick
        ' Validation covers every grid row, not only the new or changed one, so an existing
        ' duplicate label also blocks the save.
        If IsSaisieValideStatELRETRA() Then
            ' The branch follows the mode held by the button control, not grdStatELRETRA.ModeEdit.
            ' A failed insert or update exits here and leaves the grid in edit mode so the entry
            ' can be corrected.
            If BoutonsStatELRETRA.ModeEdit = ControlsLook.ModeEdit.Ajout Then
                If Not InsertStatELRETRA() Then Exit Sub
            ElseIf BoutonsStatELRETRA.ModeEdit = ControlsLook.ModeEdit.Modif Then
                If Not UpdateStatELRETRA() Then Exit Sub
            End If
            grdStatELRETRA.ModeEdit = ControlsLook.ModeEdit.Parcours
            ModeSaisieStatELRETRA(False)
        Else
            BoutonsStatELRETRA.Cancel = True
        End If
    End Sub

    Private Sub BoutonsStatELRETRA_AnnulerClick() Handles BoutonsStatELRETRA.AnnulerClick
        grdStatELRETRA.ModeEdit = ControlsLook.ModeEdit.Parcours
        ModeSaisieStatELRETRA(False)
        ' Reloading from the database discards unsaved edits, including the empty row that
        ' AjouterClick appended.
        SelectListeStatELRETRA()
    End Sub

    '***** GESTION DES EVENEMENTS
    '************************************************************************************************************
    '************************************************************************************************************


    '************************************************************************************************************
    '************************************************************************************************************
    '***** ONGLET : Valeur des taux par forfait
    Private Sub cboPeriode_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboPeriode.RowSelected
        ' The period is stored even when cboEtab has no value yet, so cboEtab_RowSelected can
        ' later load the grid with it.
        If Not cboPeriode.SelectedRow Is Nothing Then
            iPeriode = cboPeriode.Value
            iPeriodePrecedent = cboPeriode.ValuePrecedent
            If Not cboEtab.Value Is Nothing Then
                SelectListeStatELRETRAForfait(iPeriode, cboEtab.Value)
            End If
        End If
    End Sub

    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        ' Both selectors must hold a value before the forfait grid is queried. iPeriode stays 0
        ' until a period row is selected.
        If Not cboEtab.SelectedRow Is Nothing AndAlso iPeriode > 0 Then
            SelectListeStatELRETRAForfait(iPeriode, cboEtab.Value)
        End If
    End Sub

    Private Sub cmdRappelPeriodePrecedent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        '--- Rempli le grid avec les paramètres de la période précédente
        SelectListeStatELRETRAForfait(iPeriodePrecedent, cboEtab.Value)

        '--- Mode modification
        BoutonsStatELRETRAForfait.PerformModifierClick()

        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdStatELRETRAForfait.Rows
            row.Cells("StatELRETRAForfait_Taux").Value = CInt(row.Cells("StatELRETRAForfait_Taux").Value)
        Next
    End Sub

    Private Sub BoutonsStatELRETRAForfait_ModifierClick() Handles BoutonsStatELRETRAForfait.ModifierClick
        ' Works like the label tab's modify handler, but on grdStatELRETRAForfait. When that grid
        ' is empty, its mode is left unchanged.
        If grdStatELRETRAForfait.Rows.Count > 0 Then
            grdStatELRETRAForfait.ModeEdit = ControlsLook.ModeEdit.Modif
            ModeSaisieStatELRETRA(True)
            If Not grdStatELRETRAForfait.ActiveRow Is Nothing Then
                ' Regime_Lib lives in the parent band. When the active row is a child rate row,
                ' the focus therefore goes to its parent's index and not to the child's own index.
                If grdStatELRETRAForfait.ActiveRow.HasParent Then
                    grdStatELRETRAForfait.CellFocus(grdStatELRETRAForfait.ActiveRow.ParentRow.Index, "Regime_Lib")
                Else
                    grdStatELRETRAForfait.CellFocus(grdStatELRETRAForfait.ActiveRow.Index, "Regime_Lib")
                End If
            End If
        Else
            BoutonsStatELRETRAForfait.Cancel = True
        End If
    End Sub

    Private Sub BoutonsStatELRETRAForfait_ValiderClick() Handles BoutonsStatELRETRAForfait.ValiderClick
        ' Only the non-empty rate check happens here. Whether each row is inserted, updated or
        ' deleted is decided inside UpdateStatELRETRAForfait.
        If IsSaisieValideStatELRETRAForfait() Then
            ' When the save fails, the grid stays in edit mode so the typed rates remain on
            ' screen.
            If Not UpdateStatELRETRAForfait() Then Exit Sub
            grdStatELRETRAForfait.ModeEdit = ControlsLook.ModeEdit.Parcours
            ModeSaisieStatELRETRA(False)
        Else
            BoutonsStatELRETRAForfait.Cancel = True
        End If
    End Sub

    Private Sub BoutonsStatELRETRAForfait_AnnulerClick() Handles BoutonsStatELRETRAForfait.AnnulerClick
        grdStatELRETRAForfait.ModeEdit = ControlsLook.ModeEdit.Parcours
        ModeSaisieStatELRETRA(False)
        ' Reloading with the stored period and the current cboEtab value throws away the typed
        ' rates.
        SelectListeStatELRETRAForfait(iPeriode, cboEtab.Value)
    End Sub

    Private Sub cmdImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        ' EditionImpression is handed to StartTraitement as a ThreadStart, together with the main
        ' form's progress bar. It calls StopTraitement before showing the no-data message, the
        ' report form or an exception message.
        StartTraitement(New System.Threading.ThreadStart(AddressOf EditionImpression), Variables.fMain.ProgressBar)
    End Sub

    ''' <summary>
    ''' Builds the report data for the chosen period and cboEtab value, writes it with its schema to
    ''' an XML file named after the edition number, and then opens the report form. The same number
    ''' 1153 selects the file name, the title through GetEditionELRETRA_Titre and the report passed
    ''' to PrintEtat.
    ''' </summary>
    Private Sub EditionImpression()
        Dim myDataSet As DataSet = New DataSet
        Dim numEdition As Integer
        Dim filename As String
        Dim strSQL As String
        Dim strTitre As String = String.Empty

        '--- Paramétrage de l'édition
        filename = Variables.EditionDir + "\"
        numEdition = 1153
        ' With numEdition 1153, the file is Variables.EditionDir followed by "\1153.xml".
        filename = filename + numEdition.ToString + ".xml"

        '--- Création du titre
        strTitre = [Global].ELRETRA.GetEditionELRETRA_Titre(numEdition)
        ' The title gets two more lines, each after vbCrLf: first the period text, then the
        ' cboEtab text.
        strTitre = strTitre & vbCrLf & "Période : " & cboPeriode.Texte
        strTitre = strTitre & vbCrLf & cboEtab.Texte

        '--- Selection des informations
        strSQL = "  SELECT ELRETRA_Forfait.Forfait_Id, Regime_Lib, Categorie_Id, StatELRETRA_Lib, TO_CHAR(StatELRETRAForfait_Taux::float8/100,'990D00 %') AS StatELRETRAForfait_Taux "
        strSQL += " FROM ELRETRA_StatELRETRAForfait "
        strSQL += "   INNER JOIN ELRETRA_StatELRETRA ON ELRETRA_StatELRETRAForfait.StatELRETRA_Id = ELRETRA_StatELRETRA.StatELRETRA_Id "
        strSQL += "   INNER JOIN ELRETRA_Forfait ON ELRETRA_StatELRETRAForfait.Forfait_Id = ELRETRA_Forfait.Forfait_Id "
        strSQL += "   INNER JOIN TSF_Regime ON ELRETRA_Forfait.Regime_Id = TSF_Regime.Regime_Id "
        ' Unlike the grid, the report lists only rates tied to a matching forfait, because of the
        ' inner joins. Rates with a null Forfait_Id never match the join on ELRETRA_Forfait.
        strSQL &= " WHERE ELRETRA_Forfait.Periode_Id = " & cboPeriode.Value
        strSQL &= "   AND ELRETRA_Forfait.Etab_Id = " & cboEtab.Value
        strSQL += " ORDER BY Regime_Lib, Categorie_Id, ELRETRA_Forfait.Forfait_Id, StatELRETRA_Lib"

        If Not Variables.BDD.ExecuteSelect(strSQL, "ConfigStatELRETRA", myDataSet) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            ' The progress display is stopped before the message box is shown.
            If myDataSet Is Nothing OrElse myDataSet.Tables(0).Rows.Count = 0 Then
                StopTraitement()
                msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If

        '--- Ecriture XML
        Try
            StopAnnulation()

            ' Any earlier output for the same edition number is removed before the new data is
            ' written.
            If System.IO.File.Exists(filename) Then
                System.IO.File.Delete(filename)
            End If
            ' WriteSchema stores the column definitions together with the rows. A reader of the
            ' file therefore gets the table "ConfigStatELRETRA" with its typed columns, not just
            ' plain text values.
            myDataSet.WriteXml(filename, XmlWriteMode.WriteSchema)

            '--- Edition
            Dim frm As New Crystal.frmCrystal
            frm.PrintEtat(numEdition, 1, strTitre, "")
            ' The progress display is stopped before ShowDialog, which blocks until the report
            ' form is closed. The form is disposed right after.
            StopTraitement()
            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception
            StopTraitement()
            MsgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        '--- Libère la mémoire
        myDataSet.Tables.Clear()

    End Sub

#End Region

#Region "Méthodes génériques"

    ''' <summary>
    ''' Loads the label tab first. It then clears the flags of all tabs except the selected one, so
    ''' every other tab loads on its first display. The access check runs last and closes the form
    ''' when the user has no access under Droit.Gestion_des_ELRETRA_Administration.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()

        ' The form is hidden while the first tab loads and shown again once it is ready.
        Me.Visible = False

        'Le premier onglet est sélectionné par défaut en mode création
        tabStatELRETRA.Tabs("StatELRETRA").Tag = True
        ' The Tag is set to True before Selected. If selecting the tab raises SelectedTabChanged,
        ' the handler then skips it, and the tab is loaded only once, by ChargeTabStatELRETRA
        ' below.
        tabStatELRETRA.Tabs("StatELRETRA").Selected = True
        ChargeTabStatELRETRA()

        ' After this, only the selected tab is flagged as loaded. The forfait tab loads when
        ' AfficheStatELRETRAForfait or the user selects it.
        ResetTab()

        Me.Visible = True
        Me.Focus()

        If Autorisation.TypeAcces(Droit.Gestion_des_ELRETRA_Administration, True) = TypeAcces.Aucun Then Me.Close()
    End Sub

    ''' <summary>
    ''' Selecting a tab goes through tabStatELRETRA_SelectedTabChanged, which loads the tab if it
    ''' has not been loaded yet.
    ''' </summary>
    Public Sub AfficheStatELRETRA()
        tabStatELRETRA.SelectedTab = tabStatELRETRA.Tabs("StatELRETRA")
    End Sub


    ''' <summary>
    ''' Called from the Load handler so that the form opens on the forfait tab.
    ''' </summary>
    Public Sub AfficheStatELRETRAForfait()
        tabStatELRETRA.SelectedTab = tabStatELRETRA.Tabs("StatELRETRAForfait")
    End Sub

#End Region

#Region "Méthodes spécifiques"
    '************************************************************************************************************
    '************************************************************************************************************
    '**** TAB STATDRC ****
    Private Sub ChargeTabStatELRETRA()
        ' Setting the flag first marks the tab as loaded even when its load shows an error
        ' message, so the tab is not reloaded on the next switch.
        tabStatELRETRA.SelectedTab.Tag = True

        ' The keys must match the strings used by AfficheStatELRETRA, AfficheStatELRETRAForfait
        ' and ChargeFeuille. An unknown key loads nothing, but the tab still stays flagged.
        Select Case tabStatELRETRA.SelectedTab.Key
            Case "StatELRETRA"
                ChargeTabPageStatELRETRA()
            Case "StatELRETRAForfait"
                ChargeTabPageStatELRETRAForfait()
        End Select

        ' Input mode is turned off after loading, whichever page was loaded.
        ModeSaisieStatELRETRA(False)
    End Sub

    Private Sub ResetTab()
        ' Every tab is cleared by index, including the selected one, which is flagged again just
        ' below.
        For i As Integer = 0 To tabStatELRETRA.Tabs.Count - 1
            tabStatELRETRA.Tabs(i).Tag = False
        Next

        tabStatELRETRA.SelectedTab.Tag = True
    End Sub

    '************************************************************************************************************
    '************************************************************************************************************
    '**** TABPAGE STATDRC ****
    Private Sub ChargeTabPageStatELRETRA()
        ' Button access depends on the same right, Droit.Gestion_des_ELRETRA_Administration, that
        ' ChargeFeuille checks.
        BoutonsStatELRETRA.AccesBoutons(Droit.Gestion_des_ELRETRA_Administration)
        SelectListeStatELRETRA()
    End Sub

    '************************************************************************************************************
    '************************************************************************************************************
    '**** OPERATIONS GENERIQUES ****
    Private Sub SelectListeStatELRETRA()
        ' Reloads the label grid sorted by label. Then, when a period and a cboEtab value are set,
        ' it also rebuilds the forfait grid, whose child rows list every label. This keeps added,
        ' renamed or deleted labels in step on both tabs.
        Cursor.Current = Curseur(Curseurs.Attente)

        '--- Création de la requête SQL
        Dim StrSQL As String = "  SELECT StatELRETRA_Id, StatELRETRA_Lib "
        StrSQL += " FROM ELRETRA_StatELRETRA "
        StrSQL += " ORDER BY StatELRETRA_Lib "

        '--- Remplissage du grid
        grdStatELRETRA.BeginUpdate()
        ' BeginUpdate before the fill and EndUpdate after the column setup keep the grid from
        ' redrawing between the fill and the caption changes.
        grdStatELRETRA.RempliGrid(StrSQL, True, False, False, False)

        '--- Modification des colonnes du grid
        ModifGridStatELRETRA()
        grdStatELRETRA.EndUpdate()

        Cursor.Current = Curseur(Curseurs.Defaut)

        '--- Liste des forfaits
        If iPeriode <> 0 AndAlso Not cboEtab.Value Is Nothing Then SelectListeStatELRETRAForfait(iPeriode, cboEtab.Value)
    End Sub

    ''' <summary>
    ''' Hides the key column but keeps it in the grid, so UpdateStatELRETRA and DeleteStatELRETRA
    ''' can read StatELRETRA_Id from each row. Labels are limited to 50 characters.
    ''' </summary>
    Private Sub ModifGridStatELRETRA()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand = grdStatELRETRA.Bands(0)
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        '--- Libellés
        For Each col In band.Columns
            ' Column captions come from the Libelle_ELRETRA resources under "frmStatELRETRA.<column key>",
            ' so a renamed SQL column needs a matching resource entry.
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next
        '--- Masquage des clés
        band.Columns("StatELRETRA_Id").Hidden = True
        '--- Modification des propriétés selon les colonnes
        band.Columns("StatELRETRA_Lib").MaxLength = 50
        grdStatELRETRA.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        grdStatELRETRA.UpdateData()
    End Sub

    ''' <summary>
    ''' Checks every row and stops at the first row whose trimmed label is blank. Otherwise each
    ''' label is compared with all later rows, ignoring case and surrounding spaces. For example,
    ''' "Taux A" and " taux a " count as duplicates, and the focus goes to the later of the two.
    ''' </summary>
    Private Function IsSaisieValideStatELRETRA() As Boolean
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim LibelleRowRef As String

        For i = 0 To grdStatELRETRA.Rows.Count - 1
            row = grdStatELRETRA.Rows(i)
            If row.Cells("StatELRETRA_Lib").Text.Trim = "" Then
                grdStatELRETRA.CellFocus(row.Cells("StatELRETRA_Lib"), "Un libellé doit être saisi")
                Return False
            Else
                LibelleRowRef = row.Cells("StatELRETRA_Lib").Text.Trim
            End If
            For j = i + 1 To grdStatELRETRA.Rows.Count - 1
                If grdStatELRETRA.Rows(j).Cells("StatELRETRA_Lib").Text.Trim.ToUpper = LibelleRowRef.ToUpper Then
                    msgBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxStatELRETRAExiste")), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    grdStatELRETRA.CellFocus(j, "StatELRETRA_Lib")
                    Return False
                End If
            Next
        Next

        Return True
    End Function

    Private Function InsertStatELRETRA() As Boolean
        Dim OK As Boolean = False
        ' The new row is taken to be the last grid row. This holds only while AjouterClick appends
        ' with AddNew and nothing reorders the rows before validation.
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow = grdStatELRETRA.Rows(grdStatELRETRA.Rows.Count - 1)

        Cursor.Current = Curseur(Curseurs.Attente)

        '--- Création de la requête SQL
        'REQUETE SIMPLE
        Dim strSQL As String = " INSERT INTO ELRETRA_StatELRETRA ("
        strSQL += "StatELRETRA_Id, "
        strSQL += "StatELRETRA_Lib "
        strSQL += ") "
        strSQL += "VALUES ("
        ' The Id comes from the database function NextId for ELRETRA_StatELRETRA, because the new
        ' grid row has no Id.
        strSQL += "NextId('ELRETRA_StatELRETRA'), "
        strSQL += Conversion.Convert.ToTxtBDD(row.Cells("StatELRETRA_Lib").Text.Trim) & ") "

        '--- Exécution de la requête SQL
        If Not Variables.BDD.ExecuteInsert(strSQL) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Reloading after a successful insert brings back the generated Id, which later
            ' updates and deletes on that row need.
            SelectListeStatELRETRA()
            OK = True
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)
        Return OK
    End Function

    ''' <summary>
    ''' Writes every row whose DataChanged flag is set, all inside one transaction on Variables.BDD.
    ''' The commit runs only when every UPDATE succeeded. The grid is reloaded and True returned
    ''' only after both the commit and the close succeed.
    ''' </summary>
    Private Function UpdateStatELRETRA() As Boolean
        Dim i As Integer = 0
        Dim OK As Boolean = False
        Dim strSQL As String = ""
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim Erreur As Boolean = False

        Cursor.Current = Curseur(Curseurs.Attente)

        '--- Ouverture de la base
        If Not Variables.BDD.Open() Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            '--- Démarre la transaction (pour assurer l'atomicité des traitements dans la BDD)
        ElseIf Not Variables.BDD.BeginTransaction(False) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            For i = 0 To grdStatELRETRA.Rows.Count - 1
                row = grdStatELRETRA.Rows(i)
                ' Unchanged rows are skipped. A validation with no edits therefore sends no UPDATE
                ' and commits an empty transaction.
                If row.DataChanged Then
                    '--- Création de la requête SQL
                    'REQUETE SIMPLE
                    strSQL = "  UPDATE ELRETRA_StatELRETRA"
                    strSQL += " SET"
                    strSQL &= " StatELRETRA_Id = " & row.Cells("StatELRETRA_Id").Value
                    strSQL += ",StatELRETRA_Lib = " & Conversion.Convert.ToTxtBDD(row.Cells("StatELRETRA_Lib").Text.Trim)
                    ' Rows are matched by their hidden StatELRETRA_Id.
                    strSQL &= " WHERE StatELRETRA_Id = " & row.Cells("StatELRETRA_Id").Value

                    '--- Exécution de la requête SQL
                    If Not Variables.BDD.ExecuteUpdate(strSQL, False) Then
                        msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Erreur = True
                        ' The first failed statement ends the loop, and Erreur prevents the commit
                        ' below from running.
                        Exit For
                    End If
                End If
            Next

            If Not Erreur Then
                '--- Commit de la transaction
                If Not Variables.BDD.CommitTransaction(False) Then
                    msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    '--- Fermeture de la connexion
                    If Not Variables.BDD.Close() Then
                        msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        SelectListeStatELRETRA()
                        OK = True
                    End If
                End If
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)
        Return OK
    End Function

    ''' <summary>
    ''' Asks for confirmation. Then, in one transaction, it deletes the rates that use the selected
    ''' label and after that the label itself.
    ''' </summary>
    Private Sub DeleteStatELRETRA()
        Dim strSQL As String

        ' Any answer other than No goes ahead with the deletion.
        If msgBox.Show(CStr(rmMessage.GetObject(Me.Name & ".MsgBoxSupprStatELRETRA")), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.No Then
            Cursor.Current = Curseur(Curseurs.Attente)

            '--- Ouverture de la base
            If Not Variables.BDD.Open() Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                '--- Démarre la transaction (pour assurer l'atomicité des traitements dans la BDD)
            ElseIf Not Variables.BDD.BeginTransaction(False) Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                '--- SUPPRESSION DE ELRETRA_StatELRETRAForfait
                '--- Création de la requête SQL
                strSQL = "  DELETE"
                ' Rates are deleted first, so no ELRETRA_StatELRETRAForfait row is left pointing
                ' at an Id whose label is gone.
                strSQL += " FROM ELRETRA_StatELRETRAForfait"
                strSQL &= " WHERE StatELRETRA_Id = " & grdStatELRETRA.Selected.Rows(0).Cells("StatELRETRA_Id").Value

                '--- Exécution de la requête SQL
                If Not Variables.BDD.ExecuteDelete(strSQL, False) Then
                    msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    '--- SUPPRESSION DE ELRETRA_StatELRETRA
                    '--- Création de la requête SQL
                    strSQL = "  DELETE"
                    strSQL += " FROM ELRETRA_StatELRETRA"
                    ' Both DELETE statements read the Id from the first selected row.
                    strSQL &= " WHERE StatELRETRA_Id = " & grdStatELRETRA.Selected.Rows(0).Cells("StatELRETRA_Id").Value

                    '--- Exécution de la requête SQL
                    If Not Variables.BDD.ExecuteDelete(strSQL, False) Then
                        msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        '--- Validation de la transaction
                    ElseIf Not Variables.BDD.CommitTransaction(False) Then
                        msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        '--- Fermeture de la base
                    ElseIf Not Variables.BDD.Close() Then
                        msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' ActiveRowSave and ActiveRowRestaure wrap the reload to carry the active
                        ' row position across it. SelectListeStatELRETRA also rebuilds the forfait
                        ' grid, so the deleted label disappears there too.
                        grdStatELRETRA.ActiveRowSave()
                        SelectListeStatELRETRA()
                        grdStatELRETRA.ActiveRowRestaure()
                    End If
                End If
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    '************************************************************************************************************
    '************************************************************************************************************
    '**** TABPAGE STATDRCFORFAIT ****
    Private Sub ChargeTabPageStatELRETRAForfait()
        ' The period selector is initialised for Appli.ELRETRA. On the first load iPeriode is
        ' still 0, and cboEtab.Value may be Nothing, which converts to 0. The first query
        ' therefore asks for Periode_Id 0, and the grid may show only the 'Rappels' parent row
        ' until a period is chosen.
        BoutonsStatELRETRAForfait.AccesBoutons(Droit.Gestion_des_ELRETRA_Administration)
        cboPeriode.Init(Appli.ELRETRA)
        cboEtab.Init()

        '--- Liste des forfaits selon la période
        SelectListeStatELRETRAForfait(iPeriode, cboEtab.Value)

    End Sub

    '************************************************************************************************************
    '************************************************************************************************************
    '**** OPERATIONS GENERIQUES ****
    Private Sub SelectListeStatELRETRAForfait(ByVal Periode_Id As Integer, ByVal Etab_Id As Integer)
        ' Builds a two-level dataset. The parent rows are the forfaits of the given period and
        ' Etab_Id with no Bareme_Id, plus one extra 'Rappels' row with a null Forfait_Id. The
        ' child rows hold one rate per label for each forfait, linked to their parent by
        ' Forfait_Id.
        Dim ds As DataSet = New DataSet
        Dim StrSQL As String
        Dim ColParent As DataColumn
        Dim ColChild As DataColumn
        Dim Rel As DataRelation

        '--- Curseur d'attente
        Cursor.Current = Curseur(Curseurs.Attente)

        '--- Récupère les forfaits
        StrSQL = "  SELECT ELRETRA_Forfait.Forfait_Id, TSF_Regime.Regime_Lib, ELRETRA_Forfait.Categorie_Id "
        StrSQL += " FROM ELRETRA_Forfait "
        StrSQL += "   INNER JOIN TSF_Regime ON TSF_Regime.Regime_Id = ELRETRA_Forfait.Regime_Id "
        StrSQL += " WHERE ELRETRA_Forfait.Periode_Id = " & Periode_Id
        StrSQL += "   AND ELRETRA_Forfait.Etab_Id = " & Etab_Id
        StrSQL += "   AND ELRETRA_Forfait.Bareme_Id IS NULL "
        StrSQL += " UNION "
        ' The 'Rappels' row is built from constants and added with UNION, so it is present for
        ' every period and Etab_Id, even when no forfait matches.
        StrSQL += " SELECT Null AS Forfait_Id, 'Rappels' AS Regime_Lib, Null AS Categorie_Id"
        StrSQL += " ORDER BY Regime_Lib, Categorie_Id "
        If Not Variables.BDD.ExecuteSelect(StrSQL, "Forfait", ds) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            '--- Récupère les statistiques
            '-- A : statistiques créées déjà connues
            StrSQL = "  SELECT Forfait_Id, StatELRETRA_Id, StatELRETRA_Lib, 0 As StatELRETRAForfait_Taux "
            StrSQL += " FROM ELRETRA_StatELRETRA, ELRETRA_Forfait "
            StrSQL += " WHERE ELRETRA_Forfait.Periode_Id = " & Periode_Id
            StrSQL += "   AND ELRETRA_Forfait.Etab_Id = " & Etab_Id
            StrSQL += "   AND ELRETRA_Forfait.Bareme_Id IS NULL "
            StrSQL += "   AND (Forfait_Id, StatELRETRA_Id) NOT IN (SELECT ELRETRA_StatELRETRAForfait.Forfait_Id, ELRETRA_StatELRETRAForfait.StatELRETRA_Id FROM ELRETRA_StatELRETRAForfait WHERE ELRETRA_StatELRETRAForfait.Forfait_Id IS NOT Null) "

            '-- B : statistiques créées non connues
            StrSQL += " UNION "
            ' Part B lists every label that has no stored rate with a null Forfait_Id, again at 0.
            ' Its rows carry a null Forfait_Id, like the 'Rappels' parent row.
            StrSQL += "  SELECT Null AS Forfait_Id, StatELRETRA_Id, StatELRETRA_Lib, 0 As StatELRETRAForfait_Taux "
            StrSQL += " FROM ELRETRA_StatELRETRA "
            StrSQL += " WHERE StatELRETRA_Id NOT IN (SELECT ELRETRA_StatELRETRAForfait.StatELRETRA_Id FROM ELRETRA_StatELRETRAForfait WHERE ELRETRA_StatELRETRAForfait.Forfait_Id IS Null) "

            '-- C : statistiques avec les valeurs attribuées
            StrSQL += " UNION "
            ' Part C returns the stored rates divided by 100, both those with a null Forfait_Id
            ' and those of matching forfaits. Example: with forfaits 10 and 11, labels X and Y, a
            ' stored rate of 1250 for forfait 10 and X, and no null-forfait rates, A gives
            ' (10,Y,0), (11,X,0) and (11,Y,0), B gives (null,X,0) and (null,Y,0), and C gives
            ' (10,X,12.5).
            StrSQL += " SELECT ELRETRA_Forfait.Forfait_Id, ELRETRA_StatELRETRA.StatELRETRA_Id, StatELRETRA_Lib, (StatELRETRAForfait_Taux::float8)/100 AS StatELRETRAForfait_Taux "
            StrSQL += " FROM ELRETRA_StatELRETRAForfait "
            StrSQL += "   INNER JOIN ELRETRA_StatELRETRA ON ELRETRA_StatELRETRA.StatELRETRA_Id = ELRETRA_StatELRETRAForfait.StatELRETRA_Id "
            StrSQL += "   LEFT JOIN ELRETRA_Forfait ON ELRETRA_Forfait.Forfait_Id = ELRETRA_StatELRETRAForfait.Forfait_Id "
            StrSQL += " WHERE (ELRETRA_Forfait.Forfait_Id Is Null OR (ELRETRA_Forfait.Periode_Id = " & Periode_Id & " AND ELRETRA_Forfait.Etab_Id = " & Etab_Id & " AND ELRETRA_Forfait.Bareme_Id IS NULL) ) "
            StrSQL += " ORDER BY StatELRETRA_Lib "
            If Not Variables.BDD.ExecuteSelect(StrSQL, "StatELRETRAForfait", ds) Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                '--- Créée la relation
                ColParent = ds.Tables("Forfait").Columns("Forfait_Id")
                ColChild = ds.Tables("StatELRETRAForfait").Columns("Forfait_Id")
                ' createConstraints is False, so the relation adds no unique or foreign key
                ' constraint to the two tables.
                Rel = New DataRelation("rel", ColParent, ColChild, False)
                ' The relation turns the second table into a child band. ModifGridStatELRETRAForfait
                ' reads Bands(1) and the validation and save loops read ChildBands(0); both exist
                ' only through this relation.
                ds.Relations.Add(Rel)

                '--- Résultat dans le grid
                grdStatELRETRAForfait.BeginUpdate()
                ' The active row is saved before the new DataSource replaces the rows and restored
                ' after the columns are set up, so a reload keeps the user's position where
                ' possible.
                grdStatELRETRAForfait.ActiveRowSave()
                grdStatELRETRAForfait.DataSource = ds
                grdStatELRETRAForfait.DataBind()

                '--- Modification des colonnes du grid
                ModifGridStatELRETRAForfait()

                grdStatELRETRAForfait.ActiveRowRestaure()
                grdStatELRETRAForfait.EndUpdate()
            End If
        End If

        '--- Curseur par défaut
        Cursor.Current = Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Captions for both bands come from rmLibelle. The key columns stay in the grid but hidden,
    ''' for the save loops, and the rate column is the only visible column that can be edited.
    ''' </summary>
    Private Sub ModifGridStatELRETRAForfait()
        Dim bandParente As Infragistics.Win.UltraWinGrid.UltraGridBand = grdStatELRETRAForfait.Bands(0)
        Dim bandEnfant As Infragistics.Win.UltraWinGrid.UltraGridBand = grdStatELRETRAForfait.Bands(1)
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn = Nothing

        '--- Libellés
        For Each col In bandParente.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next

        For Each col In bandEnfant.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next

        '--- Colonnes non visibles
        bandParente.Columns("Forfait_Id").Hidden = True
        bandEnfant.Columns("Forfait_Id").Hidden = True
        bandEnfant.Columns("StatELRETRA_Id").Hidden = True

        '--- Colonnes non modifiables
        bandParente.Columns("Regime_Lib").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        bandParente.Columns("Categorie_Id").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        bandEnfant.Columns("StatELRETRA_Lib").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

        '--- Modification des propriétés selon les colonnes
        bandEnfant.Columns("StatELRETRAForfait_Taux").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.MaskedEdit
        bandEnfant.Columns("StatELRETRAForfait_Taux").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ' The mask accepts up to three digits, a decimal point and two decimals, such as 100.00 or
        ' 12.50, and the literal " %" is kept in the displayed text.
        bandEnfant.Columns("StatELRETRAForfait_Taux").MaskInput = "nnn.nn %"
        bandEnfant.Columns("StatELRETRAForfait_Taux").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        bandEnfant.Columns("StatELRETRAForfait_Taux").MaxValue = 0
        bandEnfant.Columns("StatELRETRAForfait_Taux").MaxValue = 100
        ' The light green background marks the only editable visible column.
        bandEnfant.Columns("StatELRETRAForfait_Taux").CellAppearance.BackColor = Color.LightGreen

        '--- Largeur
        bandParente.Columns("Regime_Lib").Width = 150
        bandParente.Columns("Categorie_Id").Width = 80
        bandEnfant.Columns("StatELRETRA_Lib").Width = 150
        bandEnfant.Columns("StatELRETRAForfait_Taux").Width = 80
        ' AutoFitStyle None keeps the fixed widths set above.
        grdStatELRETRAForfait.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None
        grdStatELRETRAForfait.UpdateData()
    End Sub

    ''' <summary>
    ''' Fails on the first child rate whose trimmed text is empty. A zero is accepted, so a rate
    ''' must be typed as 0 rather than cleared.
    ''' </summary>
    Private Function IsSaisieValideStatELRETRAForfait() As Boolean
        Dim RowRef As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim RowGrdEnfant As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim LibelleRowRef As String

        For Each RowRef In grdStatELRETRAForfait.Rows
            For Each RowGrdEnfant In RowRef.ChildBands(0).Rows
                LibelleRowRef = RowGrdEnfant.Cells("StatELRETRAForfait_Taux").Text.Trim
                If LibelleRowRef.Length = 0 Then
                    grdStatELRETRAForfait.CellFocus(RowRef.Index, "StatELRETRAForfait_Taux", True, "Un montant (même nul) doit être saisi")
                    Return False
                End If
            Next
        Next

        Return True
    End Function

    ''' <summary>
    ''' Handles each changed child row inside one transaction. A rate of 0 or Nothing deletes the
    ''' stored rate. Any other rate is first looked up, then updated when a row exists or inserted
    ''' when none does. The result is returned through the function name and stays False unless the
    ''' commit, the close and the reload all run.
    ''' </summary>
    Private Function UpdateStatELRETRAForfait() As Boolean
        Dim strSQL As String = ""
        Dim RowRef As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim RowGrdEnfant As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim i As Integer = 0
        Dim ds As DataSet
        Dim StatELRETRA_Id As Integer
        Dim Erreur As Boolean = False

        Cursor.Current = Curseur(Curseurs.Attente)

        '--- Ouverture de la base
        If Not Variables.BDD.Open() Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            '--- Démarre la transaction (pour assurer l'atomicité des traitements dans la BDD)
        ElseIf Not Variables.BDD.BeginTransaction(False) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            For Each RowRef In grdStatELRETRAForfait.Rows
                For Each RowGrdEnfant In RowRef.ChildBands(0).Rows
                    If RowGrdEnfant.DataChanged Then
                        '--- Montant nul, on le supprime donc
                        If RowGrdEnfant.Cells("StatELRETRAForfait_Taux").Value Is Nothing OrElse _
                           RowGrdEnfant.Cells("StatELRETRAForfait_Taux").Value = 0 Then
                            ' Zero rates are not stored. Deleting the row makes the next load show
                            ' the pair at 0 again, through part A or B of the child query.
                            strSQL = "  DELETE FROM ELRETRA_StatELRETRAForfait "
                            strSQL &= " WHERE StatELRETRA_Id = " & RowGrdEnfant.Cells("StatELRETRA_Id").Value
                            ' A null Forfait_Id belongs to the 'Rappels' rows and needs IS NULL,
                            ' because a comparison with = against NULL matches no row in SQL.
                            If IsDBNull(RowGrdEnfant.Cells("Forfait_Id").Value) Then
                                strSQL += " AND Forfait_Id IS Null "
                            Else
                                strSQL &= " AND Forfait_Id = " & RowGrdEnfant.Cells("Forfait_Id").Value
                            End If

                            If Not Variables.BDD.ExecuteDelete(strSQL, False) Then
                                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Erreur = True
                                Exit For
                            End If

                            ' Continue For moves to the next child row without running the lookup
                            ' below.
                            Continue For
                        End If

                        '--- Ajout
                        StatELRETRA_Id = RowGrdEnfant.Cells("StatELRETRA_Id").Value

                        ' In the grid, rows from parts A and B look the same as stored rates.
                        ' Whether a stored rate exists for this label and Forfait_Id pair is
                        ' therefore checked in the database.
                        ds = New DataSet
                        strSQL = "  SELECT StatELRETRAForfait_Taux "
                        strSQL += " FROM ELRETRA_StatELRETRAForfait "
                        strSQL &= " WHERE StatELRETRA_Id = " & RowGrdEnfant.Cells("StatELRETRA_Id").Value
                        If IsDBNull(RowGrdEnfant.Cells("Forfait_Id").Value) Then
                            strSQL += " AND Forfait_Id IS Null "
                        Else
                            strSQL &= " AND Forfait_Id = " & RowGrdEnfant.Cells("Forfait_Id").Value
                        End If

                        If Not Variables.BDD.ExecuteSelect(strSQL, "StatELRETRAForfait", ds) Then
                            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Erreur = True
                            Exit For
                        End If

                        If ds.Tables("StatELRETRAForfait").Rows.Count > 0 Then
                            '--- Update
                            strSQL = "  UPDATE ELRETRA_StatELRETRAForfait "
                            strSQL += " SET "
                            ' The grid value is passed through Conversion.Convert.AmountToInteger
                            ' before it is written, both here and in the INSERT below.
                            strSQL += "   StatELRETRAForfait_Taux = " & Conversion.Convert.AmountToInteger(RowGrdEnfant.Cells("StatELRETRAForfait_Taux").Value)
                            strSQL &= " WHERE StatELRETRA_Id = " & RowGrdEnfant.Cells("StatELRETRA_Id").Value
                            If IsDBNull(RowGrdEnfant.Cells("Forfait_Id").Value) Then
                                strSQL += " AND Forfait_Id IS Null "
                            Else
                                strSQL &= " AND Forfait_Id = " & RowGrdEnfant.Cells("Forfait_Id").Value
                            End If

                            If Not Variables.BDD.ExecuteUpdate(strSQL, False) Then
                                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Erreur = True
                                Exit For
                            End If
                        Else
                            '--- Insert
                            strSQL = " INSERT INTO ELRETRA_StatELRETRAForfait ("
                            strSQL += "StatELRETRA_Id, "
                            strSQL += "Forfait_Id, "
                            strSQL += "StatELRETRAForfait_Taux "
                            strSQL += ") "
                            strSQL += "VALUES ("
                            strSQL &= RowGrdEnfant.Cells("StatELRETRA_Id").Value & ", "
                            If IsDBNull(RowGrdEnfant.Cells("Forfait_Id").Value) Then
                                strSQL += "Null, "
                            Else
                                strSQL &= RowGrdEnfant.Cells("Forfait_Id").Value & ", "
                            End If
                            strSQL += Conversion.Convert.AmountToInteger(RowGrdEnfant.Cells("StatELRETRAForfait_Taux").Value) & ") "

                            If Not Variables.BDD.ExecuteInsert(strSQL, False) Then
                                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Erreur = True
                                Exit For
                            End If
                        End If
                    End If
                Next
                ' Exit For inside the child loop leaves only that loop, so the error flag is
                ' checked again here to stop the outer loop as well.
                If Erreur Then Exit For
            Next

            ' The commit runs only when no statement failed.
            If Not Erreur Then
                '--- Commit de la transaction
                If Not Variables.BDD.CommitTransaction(False) Then
                    msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    '--- Fermeture de la connexion
                    If Not Variables.BDD.Close() Then
                        msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' The grid is reloaded from the database, so deleted rates come back as 0
                        ' rows and inserted rates show their stored values.
                        SelectListeStatELRETRAForfait(iPeriode, cboEtab.Value)
                        UpdateStatELRETRAForfait = True
                    End If
                End If
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Defaut)
    End Function

#End Region

End Class
