' Sets household information on a batch of debts listed in lstCreance. Depending on the
' UseRevenuFiscalAuLieuDeQF parameter, that information is either a fiscal revenue plus a number
' of dependent children, or a single family quotient. On load the debts are queried into
' grdCreance and filtered. cmdPropager copies the header inputs into the grid rows in memory only.
' cmdAppliquer validates the rows and hands AppliquerInfosFoyerMultiple to StartTraitement, which
' writes every changed row inside one database transaction, adds history and a report, then
' commits or rolls back. Rows written are flagged InfoFoyer_Appliquee, hidden by a filter and read
' back through lstCreanceModifiee.
Imports VELRELIA.ELRETRA.modFonctions
Imports VELRELIA.Conversion

Public Class frmMultiInfosFoyer

#Region "Variables"
    ''' <summary>
    ''' Resource lookups: rmMessage is declared here, rmLibelle supplies column captions in
    ''' ModifGridCreance, and rmMode supplies the Hote_Mode labels embedded in the SQL.
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(Ressources.Ressources).Assembly)
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(Ressources.Ressources).Assembly)
    Private rmMode As New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)
#End Region

#Region "Propriétés"
    ''' <summary>
    ''' Comma-separated Creance_Id values to display; it must be set before the form loads, because
    ''' SelectListeCreance reads it from the Load handler.
    ''' </summary>
    Private _lstCreance As String
    Public Property lstCreance() As String
        Get
            Return _lstCreance
        End Get
        Set(ByVal value As String)
            _lstCreance = value
        End Set
    End Property

    ''' <summary>
    ''' Stays -1 unless set; it is passed to the scale lookup, the period checks, the follow-on debt
    ''' lookup, the event call and the history insert.
    ''' </summary>
    Private _Periode_Id As Integer = -1
    Public Property Periode_Id() As Integer
        Get
            Return _Periode_Id
        End Get
        Set(ByVal value As Integer)
            _Periode_Id = value
        End Set
    End Property

    Private _lstCreanceModifiee As String = String.Empty
    Public ReadOnly Property lstCreanceModifiee() As String
        Get
            ' Rebuilt from scratch on every read, so repeated reads never accumulate. It walks all
            ' rows, filtered-out ones included, which matters because applied rows are exactly the
            ' ones hidden by FiltrerInfoFoyerDejaAppliquee. Example: rows 12 (True), 15 (False),
            ' 20 (True) give "12,20".
            _lstCreanceModifiee = ""
            Dim line As Infragistics.Win.UltraWinGrid.UltraGridRow
            For Each line In grdCreance.Rows
                If CBool(line.Cells("InfoFoyer_Appliquee").Value) Then
                    If _lstCreanceModifiee.Length > 0 Then
                        _lstCreanceModifiee += ","
                    End If
                    _lstCreanceModifiee &= line.Cells("Creance_Id").Value
                End If
            Next
            Return _lstCreanceModifiee
        End Get
    End Property
#End Region

#Region "Evènements du Form"
    Private Sub frmMultiInfosFoyer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The cursor is restored only after SelectListeCreance has filled and laid out the grid.
        Cursor.Current = Cursors.WaitCursor

        ' The parameter switches the form between two modes: revenue plus children, or family
        ' quotient only. txtRevenuFiscal carries the amount in both modes; only its caption and
        ' the children input change.
        If CBool([Global].Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = True Then
            lblTitreRevenuFiscal.Text = "Revenu fiscal"
            lblTitreNbEnfants.Visible = True
            txtNbEnfants.Visible = True
        Else
            lblTitreRevenuFiscal.Text = "Quotient familial"
            lblTitreNbEnfants.Visible = False
            txtNbEnfants.Visible = False
        End If

        SelectListeCreance()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Propage le foyer aux lignes du grid suivant les saisies utilisateur, SANS ENREGISTREMENT EN BASE
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Seule la saisie du foyer est vérifiée pour appliquer la propagation</remarks>
    Private Sub cmdPropager_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPropager.Click

        Dim iReply As DialogResult
        Dim elretraGridCopy As DataTable
        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim bMontantVide As Boolean

        ' Only the header inputs are checked here; the grid rows are validated later by
        ' IsSaisieValideGrid when applying.
        If Not IsSaisieValideInfos() Then Exit Sub

        ' A snapshot of the bound table taken before any change. Cancel at either question rebinds
        ' it, so a Yes already given to the first question is undone too.
        elretraGridCopy = CType(grdCreance.DataSource, DataTable).Copy

        ' The amount counts as empty when its text, stripped of spaces, is only ",€", the mask's
        ' separator and currency sign with no digits. An empty amount clears the column instead of
        ' setting it.
        bMontantVide = txtRevenuFiscal.Text.Replace(" ", "").CompareTo(",€") = 0

        If CBool([Global].Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = True Then

            If bMontantVide Then
                iReply = msgBox.Show("Voulez-vous supprimer le revenu fiscal des " & Me.grdCreance.Rows.VisibleRowCount & " créances du tableau ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Else
                iReply = msgBox.Show("Voulez-vous propager le revenu fiscal de " & Me.txtRevenuFiscal.Text.Trim & " aux " & Me.grdCreance.Rows.VisibleRowCount & " créances du tableau ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            End If

            If iReply = DialogResult.Yes Then
                ' Sets every row in the grid's Rows collection, whether filtered out or not.
                ' Nothing reaches the database until cmdAppliquer.
                For Each oRow In Me.grdCreance.Rows
                    oRow.Cells("Creance_Revenu_Fiscal_Float").Value = IIf(bMontantVide, DBNull.Value, Me.txtRevenuFiscal.Value)
                Next
            ElseIf iReply = DialogResult.Cancel Then
                ' Restoring the copy discards all in-memory changes made since the click; No, by
                ' contrast, just skips that one field and carries on.
                Me.grdCreance.DataSource = elretraGridCopy
                Me.grdCreance.DataBind()
                Exit Sub
            End If

            ' The children question is asked only in revenue mode and follows the revenue question
            ' even when the user answered No to it.
            iReply = msgBox.Show("Voulez-vous propager le nombre de " & Me.txtNbEnfants.Value & " enfant(s) à charge aux " & Me.grdCreance.Rows.VisibleRowCount & " créances du tableau ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

            If iReply = DialogResult.Yes Then
                For Each oRow In Me.grdCreance.Rows
                    oRow.Cells("Creance_Nb_Enfants_Charge").Value = Me.txtNbEnfants.Value
                Next
            ElseIf iReply = DialogResult.Cancel Then
                Me.grdCreance.DataSource = elretraGridCopy
                Me.grdCreance.DataBind()
                Exit Sub
            End If

        Else

            ' In family-quotient mode a single question covers the amount, written into the same
            ' Creance_Revenu_Fiscal_Float column.
            If bMontantVide Then
                iReply = msgBox.Show("Voulez-vous supprimer le quotient familial des " & Me.grdCreance.Rows.VisibleRowCount & " créances du tableau ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Else
                iReply = msgBox.Show("Voulez-vous propager le quotient familial de " & Me.txtRevenuFiscal.Text.Trim & " aux " & Me.grdCreance.Rows.VisibleRowCount & " créances du tableau ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            End If

            If iReply = DialogResult.Yes Then
                For Each oRow In Me.grdCreance.Rows
                    oRow.Cells("Creance_Revenu_Fiscal_Float").Value = IIf(bMontantVide, DBNull.Value, Me.txtRevenuFiscal.Value)
                Next
            ElseIf iReply = DialogResult.Cancel Then
                Me.grdCreance.DataSource = elretraGridCopy
                Me.grdCreance.DataBind()
                Exit Sub
            End If

        End If

    End Sub

    Private Sub chkUniquementNonRenseignes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUniquementNonRenseignes.CheckedChanged

        ' Ticking adds or updates an IsDejaRenseigne = False filter; unticking clears it.
        FiltrerUniquementNonRenseignes()

    End Sub

    Private Sub cmdAppliquer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click

        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim nNbCreanceSaisie As Integer

        ' Checks rows before anything else; a refused warning or a missing child count stops here
        ' with the offending cell focused.
        If Not IsSaisieValideGrid() Then Exit Sub

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attendre)

        'Recherche du nombre de créances visibles qui seront affectées par la saisie uniformisée
        nNbCreanceSaisie = 0
        ' Only rows neither filtered out nor hidden are counted, matching the rows
        ' AppliquerInfosFoyerMultiple will process.
        For Each oRow In Me.grdCreance.Rows
            If Not oRow.IsFilteredOut AndAlso Not oRow.Hidden Then
                nNbCreanceSaisie += 1
            End If
        Next

        'Demande de confirmation
        If msgBox.Show("Vous êtes sur le point de modifier les informations de foyer des " & nNbCreanceSaisie & " créances listées." & vbCrLf & vbCrLf & "Voulez-vous continuer ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            'Lancement de la propagation
            StartTraitement(New Threading.ThreadStart(AddressOf AppliquerInfosFoyerMultiple), Me.grdCreance.ProgressBar)
        End If

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click

        If msgBox.Show("Confirmez-vous la fermeture de cette fenêtre ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Me.Close()
        Else
            Exit Sub
        End If

    End Sub

#End Region

#Region "Functions"
    ''' <summary>
    ''' Sélectionne les informations de foyer uniquement pour les créances non modifiées en masse
    ''' </summary>
    ''' <remarks>Le filtre ne peut être activé que s'il est déjà initialisé puis désactivé en annulation, 
    ''' car l'initialisation fige le grid (à cause du updateData, déjà utilisé pour ne proposer la saisie 
    ''' qu'après clic sur valider une ligne ou ENTER)</remarks>
    Private Sub FiltrerInfoFoyerDejaAppliquee()

        ' Nothing to filter before the grid is bound; ModifGridCreance calls this after binding.
        If grdCreance.DataSource Is Nothing Then Exit Sub

        ' The condition is added only once. Later calls rewrite the first condition in place
        ' rather than stacking duplicates on the InfoFoyer_Appliquee column.
        If CType(grdCreance.Bands(0).ColumnFilters("InfoFoyer_Appliquee").FilterConditions, Infragistics.Win.UltraWinGrid.FilterConditionsCollection).Count = 0 Then
            grdCreance.Bands(0).Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            grdCreance.Bands(0).ColumnFilters("InfoFoyer_Appliquee").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, False)
        Else
            grdCreance.Bands(0).ColumnFilters("InfoFoyer_Appliquee").FilterConditions(0).ComparisionOperator = Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals
            grdCreance.Bands(0).ColumnFilters("InfoFoyer_Appliquee").FilterConditions(0).CompareValue = False
        End If

    End Sub

    ''' <summary>
    ''' Sélectionne les informations de foyer uniquement pour les créances non renseignées
    ''' </summary>
    Private Sub FiltrerUniquementNonRenseignes()

        If grdCreance.DataSource Is Nothing Then Exit Sub

        ' Same add-once-then-rewrite pattern as FiltrerInfoFoyerDejaAppliquee, but unticking
        ' removes the condition entirely so every row reappears.
        If chkUniquementNonRenseignes.Checked Then
            If CType(grdCreance.Bands(0).ColumnFilters("IsDejaRenseigne").FilterConditions, Infragistics.Win.UltraWinGrid.FilterConditionsCollection).Count = 0 Then
                grdCreance.Bands(0).Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
                grdCreance.Bands(0).ColumnFilters("IsDejaRenseigne").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, False)
            Else
                grdCreance.Bands(0).ColumnFilters("IsDejaRenseigne").FilterConditions(0).ComparisionOperator = Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals
                grdCreance.Bands(0).ColumnFilters("IsDejaRenseigne").FilterConditions(0).CompareValue = False
            End If
        Else
            If CType(grdCreance.Bands(0).ColumnFilters("IsDejaRenseigne").FilterConditions, Infragistics.Win.UltraWinGrid.FilterConditionsCollection).Count > 0 Then
                grdCreance.Bands(0).ColumnFilters("IsDejaRenseigne").FilterConditions.Clear()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Affiche la liste des créances à traiter
    ''' </summary>
    Private Sub SelectListeCreance()

        Dim sSQL As String

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        ' The main window's progress bar is shown for the whole load and hidden once the grid is
        ' laid out.
        [Global].Variables.fMain.ProgressBar.Position = 0
        [Global].Variables.fMain.ProgressBar.Visible = True

        'Seuls des identifiants numériques sont repris dans la requête
        Dim sListeCreanceSure As String = ""
        If _lstCreance IsNot Nothing Then
            ' Tokens that do not parse as integers are dropped and spacing is normalised, e.g.
            ' "12, x ,7" becomes "12,7".
            For Each sIdCreance As String In _lstCreance.Split(","c)
                Dim nIdCreance As Integer
                If Integer.TryParse(sIdCreance.Trim(), nIdCreance) Then
                    If sListeCreanceSure.Length > 0 Then sListeCreanceSure &= ","
                    sListeCreanceSure &= nIdCreance.ToString()
                End If
            Next
        End If

        sSQL = "  SELECT ELRETRA_Creance.Creance_Id, Creance_Contentieux, ELRETRA_Creance.Hote_Id, Hote_EleNom, Hote_ElePre, "
        sSQL &= "   COALESCE(TSF_Division.Division_Divcod,'') AS Division_Divcod, "
        sSQL &= "   TSF_Regime.Regime_Lib, ELRETRA_Creance.Etab_Id, TSF_Hote.Hote_Mode, "
        sSQL &= "	  CASE TSF_Hote.Hote_Mode "
        ' Each Hote_Mode value 0, 1 or 2 is mapped to its resource label inside the SQL as a
        ' quoted literal; any other mode yields NULL through the CASE.
        sSQL &= "		  WHEN " & 0 & " THEN '" & rmMode.GetString(CStr(0)) & "' "
        sSQL &= "		  WHEN " & 1 & " THEN '" & rmMode.GetString(CStr(1)) & "' "
        sSQL &= "		  WHEN " & 2 & " THEN '" & rmMode.GetString(CStr(2)) & "' "
        sSQL &= "	  END AS Hote_Mode_Lib, "
        ' SoldeCreance is divided by 100 into a float8 for display in the Currency-styled Solde
        ' column.
        sSQL &= "   Float8(CreanceSolde.SoldeCreance)/100 AS Solde, "
        ' SUM counts joined attribution rows carrying a SubventionVar_Id; only attributions
        ' numbered above 4 are joined, so the flag is true when at least one such row exists. This
        ' aggregate is why the query needs its GROUP BY.
        sSQL &= "   (COALESCE(SUM(CASE SubventionVar_Id IS NOT NULL WHEN True THEN 1 ELSE 0 END), 0) > 0) AS HasSubvVarAttrib, "
        ' Every row starts unapplied; AppliquerInfosFoyerMultiple sets the flag in the bound table
        ' after writing the row.
        sSQL &= "   False::boolean AS InfoFoyer_Appliquee, "
        ' Stored values are kept under _Avant aliases so the worker can tell whether a row was
        ' edited and can record the previous values in history.
        sSQL &= "   Creance_Revenu_Fiscal AS Creance_Revenu_Fiscal_Avant, "
        sSQL &= "   Creance_Nb_Enfants_Charge AS Creance_Nb_Enfants_Charge_Avant, "
        ' A row counts as already filled only when both the revenue and the children count are
        ' non-null; chkUniquementNonRenseignes filters on this.
        sSQL &= "   (Creance_Revenu_Fiscal IS NOT NULL AND Creance_Nb_Enfants_Charge IS NOT NULL)::boolean AS IsDejaRenseigne, "
        sSQL &= "   Creance_Revenu_Fiscal, "
        ' The stored integer is divided by 100 into an editable float, e.g. 1234567 becomes
        ' 12345.67. The hidden raw Creance_Revenu_Fiscal column stays alongside.
        sSQL &= "   ((Creance_Revenu_Fiscal::float8) / 100.0)::float8 AS Creance_Revenu_Fiscal_Float, "
        sSQL &= "   Creance_Nb_Enfants_Charge "
        sSQL &= " FROM ELRETRA_Creance "
        sSQL &= "   INNER JOIN CreanceSolde ON CreanceSolde.Creance_Id = ELRETRA_Creance.Creance_Id "
        sSQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        sSQL &= "   INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        sSQL &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSQL &= "   LEFT JOIN ELRETRA_SubventionAttrib ON (ELRETRA_SubventionAttrib.Creance_Id = ELRETRA_Creance.Creance_Id AND SubventionAttrib_Num > 4) "
        sSQL &= "   LEFT JOIN ELRETRA_Subvention ON ELRETRA_SubventionAttrib.Subvention_Id = ELRETRA_Subvention.Subvention_Id "
        sSQL &= " WHERE ELRETRA_Creance.Creance_Id IN (" & sListeCreanceSure & ") "
        ' Only debts from establishments returned by Autorisation.GetListEtab are loaded, even
        ' when lstCreance lists others.
        sSQL &= "   AND ELRETRA_Creance.Etab_Id IN (" & [Global].Autorisation.GetListEtab() & ") "
        ' Every non-aggregated column is grouped, so each debt yields one row despite the subsidy
        ' joins.
        sSQL &= " GROUP BY ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Creance_Contentieux, ELRETRA_Creance.Hote_Id, Hote_EleNom, Hote_ElePre, "
        sSQL &= "   TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, ELRETRA_Creance.Etab_Id, TSF_Hote.Hote_Mode, CreanceSolde.SoldeCreance, "
        sSQL &= "   Creance_Revenu_Fiscal, Creance_Nb_Enfants_Charge "
        sSQL &= " ORDER BY Hote_EleNom, Hote_ElePre, Hote_Id, Creance_Id "

        ' Painting is suspended between BeginUpdate and EndUpdate while the grid is filled,
        ' captioned and filtered.
        grdCreance.BeginUpdate()

        grdCreance.RempliGrid(sSQL, True, False, False, False)

        ModifGridCreance()

        grdCreance.EndUpdate()

        [Global].Variables.fMain.ProgressBar.Visible = False
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    Private Sub ModifGridCreance()

        Dim oColumn As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim oBand As Infragistics.Win.UltraWinGrid.UltraGridBand

        oBand = grdCreance.Bands(0)

        ' Column headers get two lines of text.
        oBand.ColHeaderLines = 2

        ' Runs over every column first, so the family-quotient caption set just below must come
        ' after it or it would be overwritten.
        For Each oColumn In oBand.Columns
            ' Captions are looked up in the Libelle_ELRETRA resources under
            ' "frmMultiInfosFoyer.<column key>".
            oColumn.Header.Caption = rmLibelle.GetString(Me.Name & "." & oColumn.Key)
        Next

        If Not CBool([Global].Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) Then
            oBand.Columns("Creance_Revenu_Fiscal_Float").Header.Caption = "Quotient familial"
        End If

        ' Cells enter edit mode as soon as they receive focus.
        grdCreance.ModeEdit = ControlsLook.ModeEdit.EditOnCellFocus

        oBand.Columns("Creance_Id").Hidden = True
        oBand.Columns("Creance_Contentieux").Hidden = True
        oBand.Columns("Hote_Id").Hidden = True
        oBand.Columns("Etab_Id").Hidden = True
        oBand.Columns("Hote_Mode").Hidden = True
        oBand.Columns("Hote_Mode_Lib").Hidden = True
        oBand.Columns("HasSubvVarAttrib").Hidden = True
        oBand.Columns("InfoFoyer_Appliquee").Hidden = True
        oBand.Columns("Creance_Revenu_Fiscal").Hidden = True
        oBand.Columns("Creance_Revenu_Fiscal_Avant").Hidden = True
        ' The editable children column is visible only in revenue mode; the family-quotient mode
        ' never uses it.
        oBand.Columns("Creance_Nb_Enfants_Charge").Hidden = Not CBool([Global].Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur)
        oBand.Columns("Creance_Nb_Enfants_Charge_Avant").Hidden = True
        oBand.Columns("IsDejaRenseigne").Hidden = True

        oBand.Columns("Solde").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Currency
        oBand.Columns("Creance_Revenu_Fiscal_Float").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Double
        oBand.Columns("Creance_Nb_Enfants_Charge").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Long

        ' Up to nine integer digits and two decimals, matching MaxValue 999999999.99.
        oBand.Columns("Creance_Revenu_Fiscal_Float").MaskInput = "nnnnnnnnn.nn"
        oBand.Columns("Creance_Revenu_Fiscal_Float").MaxValue = 999999999.99

        oBand.Columns("Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        oBand.Columns("Creance_Revenu_Fiscal_Float").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        oBand.Columns("Creance_Nb_Enfants_Charge").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        oBand.Columns("Hote_EleNom").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oBand.Columns("Hote_ElePre").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oBand.Columns("Division_Divcod").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oBand.Columns("Regime_Lib").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oBand.Columns("Hote_Mode_Lib").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        oBand.Columns("Solde").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit

        ' Green marks the two columns the user may edit; the descriptive columns above are set to
        ' NoEdit.
        oBand.Columns("Creance_Revenu_Fiscal_Float").CellAppearance.BackColor = Color.LightGreen
        oBand.Columns("Creance_Nb_Enfants_Charge").CellAppearance.BackColor = Color.LightGreen

        oBand.Columns("Hote_EleNom").Width = 140
        oBand.Columns("Hote_ElePre").Width = 140
        oBand.Columns("Division_Divcod").Width = 110
        oBand.Columns("Regime_Lib").Width = 110
        oBand.Columns("Hote_Mode_Lib").Width = 110
        oBand.Columns("Solde").Width = 80
        oBand.Columns("Creance_Revenu_Fiscal_Float").Width = 100
        oBand.Columns("Creance_Nb_Enfants_Charge").Width = 100

        grdCreance.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        grdCreance.RowSelectors = Infragistics.Win.DefaultableBoolean.False

        ' Rows with Creance_Contentieux true are always excluded; the condition is added only when
        ' absent, so reloading does not stack it.
        If CType(grdCreance.Bands(0).ColumnFilters("Creance_Contentieux").FilterConditions, Infragistics.Win.UltraWinGrid.FilterConditionsCollection).Count = 0 Then
            grdCreance.Bands(0).Override.RowFilterMode = Infragistics.Win.UltraWinGrid.RowFilterMode.AllRowsInBand
            grdCreance.Bands(0).ColumnFilters("Creance_Contentieux").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, False)
        End If

        ' Both filters are reapplied after layout: rows already applied stay hidden, and the
        ' unfilled-only choice is honoured.
        FiltrerInfoFoyerDejaAppliquee()

        FiltrerUniquementNonRenseignes()

        'Enregistrement du DataTable chargé
        grdCreance.UpdateData()

    End Sub

    Private Sub AppliquerInfosFoyerMultiple()

        Dim nCreance_Id As Integer
        ' True while a transaction is open. It drives the rollback at FinSub1 and is cleared only
        ' after a successful commit.
        Dim bPmtsTransaction As Boolean = False
        Dim rptClass As New [Global].clsRapport, repDialog As New Forms.frmRapport, bLigneOk As Boolean, bRowTrt As Boolean
        Dim nListCreanceModifiesAvecReferenceAvant As String
        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim nNbTot As Integer
        Dim sEvenement As String

        repDialog.Succes = False
        bRowTrt = False
        nNbTot = 0
        nListCreanceModifiesAvecReferenceAvant = ""

        ' Any failure to open the connection or start the transaction skips all processing and
        ' falls through to FinSub1 with nothing to roll back.
        If Not [Global].Variables.BDD.Open() Then
            msgBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not [Global].Variables.BDD.BeginTransaction(False) Then
            msgBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            bPmtsTransaction = True
            grdCreance.ProgressBar.Visible = True
            Dim nPgBarValAff As Decimal = 0
            Dim bTrtOk As Boolean = False
            Dim oBareme As [Global].Bareme.InfosFoyer
            Dim nListeIdHote As String = String.Empty
            Dim sListeCreanceModif As String = ""
            Dim sListeCreanceEchecModif As String = ""

            '---------------------------------------------------------
            'Edition du rapport : entête de l'ensemble des créances à propager
            '---------------------------------------------------------
            rptClass.Add("Modification des informations de foyer de " & grdCreance.Rows.VisibleRowCount & " créances")
            rptClass.Add("")

            ' TraitementAnnule is tested between steps so a user cancel jumps to FinSub1 and rolls
            ' back everything written so far.
            If TraitementAnnule Then GoTo FinSub1

ModifInfo:
            For Each oRow In Me.grdCreance.Rows

                ' Reset for every row, so hidden or filtered rows never add a stale nCreance_Id to
                ' the modified-date list below.
                bRowTrt = False

                If Not oRow.IsFilteredOut AndAlso Not oRow.Hidden Then

                    bTrtOk = False

                    nCreance_Id = CInt(oRow.Cells("Creance_Id").Value)

                    ' A single visible debt in a closed period aborts the whole run; writes
                    ' already made for earlier rows are rolled back.
                    If [Global].ELRETRA.IsPeriodeCloturee(nCreance_Id) Then
                        msgBox.Show("Certaines créances font partie d'une période cloturée. Impossible de les modifier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo FinSub1
                    End If

                    If TraitementAnnule Then GoTo FinSub1

                    bLigneOk = False
                    ' -1 stands for an empty value on both sides of the comparison, so a row empty
                    ' before and after is seen as unchanged.
                    Dim nRevenuFiscal As Integer = -1
                    Dim nRevenuFiscalAvant As Integer = -1
                    Dim nNbEnfantsCharge As Integer = -1
                    Dim nNbEnfantsChargeAvant As Integer = -1
                    Dim nBaremeId As Integer

                    If Not IsDBNull(oRow.Cells("Creance_Revenu_Fiscal_Avant").Value) Then
                        nRevenuFiscalAvant = CInt(oRow.Cells("Creance_Revenu_Fiscal_Avant").Value)
                    End If

                    ' The edited float passes through AmountToInteger before being compared with
                    ' the raw stored _Avant integer.
                    If Not IsDBNull(oRow.Cells("Creance_Revenu_Fiscal_Float").Value) Then
                        nRevenuFiscal = Conversion.Convert.AmountToInteger(oRow.Cells("Creance_Revenu_Fiscal_Float").Value)
                    End If

                    If Not IsDBNull(oRow.Cells("Creance_Nb_Enfants_Charge_Avant").Value) Then
                        nNbEnfantsChargeAvant = CInt(oRow.Cells("Creance_Nb_Enfants_Charge_Avant").Value)
                    End If

                    If Not IsDBNull(oRow.Cells("Creance_Nb_Enfants_Charge").Value) Then
                        nNbEnfantsCharge = CInt(oRow.Cells("Creance_Nb_Enfants_Charge").Value)
                    End If

                    ' In family-quotient mode both children counts are forced to 1, so only the
                    ' amount decides the change. Example: Avant 150000 and new 150000 give bRowTrt
                    ' False; the row is not written but is still counted and listed.
                    If Not CBool([Global].Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) Then
                        nNbEnfantsChargeAvant = 1
                        nNbEnfantsCharge = 1
                    End If

                    bRowTrt = (nRevenuFiscalAvant <> nRevenuFiscal OrElse nNbEnfantsChargeAvant <> nNbEnfantsCharge)

                    sEvenement = ""
                    If bRowTrt Then

                        'Récupération de la tranche la plus basse qui correspond au revenu fiscal, au nombre d'enfants et à la période scolaire
                        'En complétant incorrectement les paramètres manquants, on peut imposer la restriction de recherche sur le paramètre fourni
                        '=> SI Aucune tranche ne correspond au revenu, même avec le nombre max d'enfants aidés imposé, disqualifier l'attribution de tranche
                        If Not CBool([Global].Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) AndAlso nRevenuFiscal = -1 Then
                            nNbEnfantsCharge = -1
                        End If
                        nBaremeId = -1
                        If nRevenuFiscal >= 0 Then
                            nBaremeId = [Global].Bareme.GetIdTrancheBaremeLaPlusBasse(nRevenuFiscal, nNbEnfantsCharge, True, Periode_Id)
                        End If

                        ' Current household info is read first and only the revenue, children
                        ' count and scale id are overwritten, keeping the other fields for the
                        ' writes below.
                        oBareme = [Global].ELRETRA.GetInfosFoyerCreance(nCreance_Id)
                        oBareme.iRevenuFiscal = nRevenuFiscal
                        oBareme.iNbEnfantsCharge = nNbEnfantsCharge
                        oBareme.iBaremeId = nBaremeId

                        'Modification des informations de foyer de la créance
                        Dim bModifOk As Boolean = [Global].ELRETRA.ModifierInfosFoyerCreanceEtCorrigerAidesVariables(nCreance_Id, oBareme, True)

                        'Modification du foyer sur toutes les créances not achive du foyer (uniquement si modification sur créance active ou créance rattach curcul courante
                        Dim bIsPeriodeCourante As Boolean = [Global].ELRETRA.IsNowInPeriodeOuJusteAvant(_Periode_Id)
                        ' Follow-on debts of the same host are returned as a comma-separated id
                        ' string. In VB a string compared with Nothing is compared with an empty
                        ' string, and the Trim test also rejects a blank list.
                        Dim sSuivantDansAnneeScolaire As String = [Global].ELRETRA.GetCreancesSuivantesDansAnneeScolaire(CInt(oRow.Cells("Hote_Id").Value), _Periode_Id, True)

                        If bIsPeriodeCourante OrElse ((sSuivantDansAnneeScolaire <> Nothing) AndAlso (sSuivantDansAnneeScolaire.Trim().Length > 0)) Then
                            ' The host-level update and the propagation run only if the debt
                            ' itself was written successfully, and only for the current period or
                            ' when follow-on debts exist.
                            If bModifOk Then
                                'Modification des infos foyer TS
                                If bIsPeriodeCourante Then
                                    [Global].Bareme.ModifierInfosFoyerTSEtCorrigerDroitsAuxAidesSelfABareme(CInt(oRow.Cells("Hote_Id").Value), oBareme)
                                End If

                                'Propagation aux créances not archive rattach au foyer
                                If (sSuivantDansAnneeScolaire <> Nothing) AndAlso (sSuivantDansAnneeScolaire.Trim().Length > 0) Then
                                    For Each sCreance_Id As String In sSuivantDansAnneeScolaire.Split(","c)
                                        ' Each entry must be an integer, since Int32.Parse is used
                                        ' rather than TryParse.
                                        Dim nCreanceFoyerPropag_Id As Integer = Int32.Parse(sCreance_Id.Trim())
                                        [Global].ELRETRA.PropagerInfosFoyerVersCreance(oBareme, nCreanceFoyerPropag_Id)
                                    Next
                                End If

                            End If
                        End If

                    End If

                    ' Set unconditionally, so every visible row processed reaches the success
                    ' branch and is counted in nNbTot.
                    bTrtOk = True

                    bLigneOk = True

                    If TraitementAnnule Then GoTo FinSub1

                    If bLigneOk Then
                        nNbTot += 1
                    End If

                    If TraitementAnnule Then GoTo FinSub1

                    'Recalcul du pourcentage de progression
                    nPgBarValAff += (100 / Me.grdCreance.Rows.VisibleRowCount)
                    If nPgBarValAff > grdCreance.ProgressBar.Position + 1 Then
                        grdCreance.ProgressBar.Position = CInt(nPgBarValAff)
                        grdCreance.ProgressBar.LabelMessage = nPgBarValAff.ToString("0.0") & "%"
                    End If

                    ' sListeCreanceModif holds one entry per row, separated by "¤", each being
                    ' id;revenueBefore;childrenBefore, e.g. "12;150000;2¤20;98000;1". nListeIdHote
                    ' collects the Creance_Id values themselves, comma-separated.
                    If bTrtOk Then
                        If sListeCreanceModif.Length > 0 Then
                            sListeCreanceModif &= "¤"
                        End If
                        sListeCreanceModif &= nCreance_Id
                        sListeCreanceModif &= ";" & Convert.SiDbNull(oRow.Cells("Creance_Revenu_Fiscal_Avant").Value, Convert.RetourDbNull.ChaineVide)
                        sListeCreanceModif &= ";" & Convert.SiDbNull(oRow.Cells("Creance_Nb_Enfants_Charge_Avant").Value, Convert.RetourDbNull.ChaineVide)
                        rptClass.Add(oRow.Cells("Hote_EleNom").Value & " " & oRow.Cells("Hote_ElePre").Value)
                        If nListeIdHote.Length > 0 Then
                            nListeIdHote &= ","
                        End If
                        nListeIdHote &= nCreance_Id
                    Else
                        rptClass.Add((oRow.Cells("Hote_EleNom").Value & " " & oRow.Cells("Hote_ElePre").Value) & " : échec de la modification des informations du foyer", Color.Red, FontStyle.Bold)
                        If sListeCreanceEchecModif.Length > 0 Then
                            sListeCreanceEchecModif &= ","
                        End If
                        sListeCreanceEchecModif &= nCreance_Id
                    End If

                    'Création de l'événement "Modification des informations de foyer"
                    If sEvenement.Length <> 0 Then
                        If Not [Global].Evenement.SetEvenFicheELRETRA(CLng(oRow.Cells("Hote_Id").Value), sEvenement, Periode_Id) Then
                            GoTo FinSub1
                        End If
                    End If
                End If

                ' Only rows whose values actually differ feed the list passed to
                ' UpdateDateModifCreance.
                If bRowTrt Then
                    If nListCreanceModifiesAvecReferenceAvant.Length > 0 Then
                        nListCreanceModifiesAvecReferenceAvant &= ","
                    End If
                    nListCreanceModifiesAvecReferenceAvant &= nCreance_Id
                End If

            Next

            ' The bar is forced to 100% after the loop, whatever rounding left behind.
            nPgBarValAff = 100
            grdCreance.ProgressBar.Position = CInt(nPgBarValAff)
            grdCreance.ProgressBar.LabelMessage = nPgBarValAff.ToString("0.0") & "%"

            If TraitementAnnule Then GoTo FinSub1

            ' History and modification dates are written only when at least one row was processed;
            ' failure of either aborts to FinSub1 with a rollback.
            If nListeIdHote.Length > 0 Then

                Dim sMessNewInfosFoyer As String = String.Empty
                If nNbTot > 0 Then
                    sMessNewInfosFoyer &= nNbTot & " infos de foyer modifiées"
                    If CBool([Global].Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) Then
                        sMessNewInfosFoyer &= " (Valeurs par défaut : Revenu fiscal de " & Me.txtRevenuFiscal.Text.Trim
                        sMessNewInfosFoyer &= " et nb enfants de " & Me.txtNbEnfants.Value & ")"
                    Else
                        sMessNewInfosFoyer &= " (Valeur par défaut : Quotient familial de " & Me.txtRevenuFiscal.Text.Trim & ")"
                    End If
                End If
                ' The message records the header defaults, read from the form controls at the end
                ' of the run, alongside the processed ids and the before-values.
                If Not InsertSaisieMultipleHisto(Periode_Id, [Global].ELRETRASaisieMultiple.Multi_Infos_Foyer, sMessNewInfosFoyer, nListeIdHote, sListeCreanceModif) Then
                    GoTo FinSub1
                End If

                If nListCreanceModifiesAvecReferenceAvant.Length > 0 Then
                    If Not [Global].ELRETRA.UpdateDateModifCreance(nListCreanceModifiesAvecReferenceAvant, Now) Then
                        GoTo FinSub1
                    End If
                End If
            End If

            If TraitementAnnule Then GoTo FinSub1

            Dim aListeIdModif As String() = nListeIdHote.Split(","c)
            Dim aListeCreanceEchecModif As String() = sListeCreanceEchecModif.Split(","c)

            rptClass.Add("")
            rptClass.Add(aListeIdModif.Length & " infos de foyer ont été modifiées avec succès")
            If sListeCreanceEchecModif.Length > 0 Then
                rptClass.Add(aListeCreanceEchecModif.Length & " infos de foyer N'ONT PAS pu être modifiées", Color.Red, FontStyle.Bold)
            End If

            ' The report is marked successful only when no debt failed.
            repDialog.Succes = sListeCreanceEchecModif.Length = 0
            repDialog.AfficheRapport(rptClass.Rtf)

            If TraitementAnnule Then GoTo FinSub1

            If sListeCreanceEchecModif.Length > 0 Then
                ' Answering Yes jumps to FinSub1 while the transaction is still open, so all rows
                ' written in this run are rolled back.
                If msgBox.Show(aListeCreanceEchecModif.Length & " des " & Me.grdCreance.Rows.VisibleRowCount & " créances affichées dans la liste n'ont pas pu recevoir la modification d'informations de foyer." & vbCrLf & "Voulez-vous annuler les modifications d'informations de foyer faites sur les autres créances ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    GoTo FinSub1
                End If
                If TraitementAnnule Then GoTo FinSub1
            End If

            grdCreance.BeginUpdate()
            ' Processed debts are flagged in the bound DataTable by matching the Creance_Id text,
            ' so the filter below hides them and lstCreanceModifiee returns them.
            For Each oDataRow As DataRow In CType(grdCreance.DataSource, DataTable).Rows
                For i As Integer = 0 To aListeIdModif.Length - 1
                    If aListeIdModif(i).CompareTo(oDataRow("Creance_Id").ToString()) = 0 Then
                        oDataRow("InfoFoyer_Appliquee") = True
                        Exit For
                    End If
                Next
            Next
            grdCreance.EndUpdate()

            'Removing of infos foyer modifiées
            FiltrerInfoFoyerDejaAppliquee()

            If TraitementAnnule Then GoTo FinSub1

            ' The transaction flag is cleared only after a successful commit; if the commit fails
            ' the flag stays set and FinSub1 rolls back.
            If Not [Global].Variables.BDD.CommitTransaction(False) Then
                msgBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                bPmtsTransaction = False
                If Not [Global].Variables.BDD.Close() Then
                    msgBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

        End If

' Every path ends here, both normal completion and every abort. It rolls back and closes only when
' the transaction is still open, and it always ends with StopTraitement.
FinSub1:
        StopAnnulation()
        If bPmtsTransaction Then
            If Not [Global].Variables.BDD.RollbackTransaction(False) Then
                msgBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Exit Sub
            End If
            If Not [Global].Variables.BDD.Close() Then
                msgBox.Show([Global].Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Exit Sub
            End If
        End If

        grdCreance.ProgressBar.Visible = False
        StopTraitement()

    End Sub

    Private Function IsSaisieValideInfos() As Boolean

        ErrorProvider.Clear()

        ' Only revenue mode requires a positive children count in the header; family-quotient mode
        ' always passes.
        If CBool([Global].Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) AndAlso Me.txtNbEnfants.Value <= 0 Then
            txtNbEnfants.Focus()
            ErrorProvider.SetIconAlignment(txtNbEnfants, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtNbEnfants, "Veuillez indiquer un nombre d'enfants à charge")
            Return False
        End If

        Return True

    End Function

    Private Function IsSaisieValideGrid() As Boolean

        Dim oRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim sMess As String
        Dim bPremierRev As Boolean

        ErrorProvider.Clear()
        grdCreance.ClearCellError()
        bPremierRev = True

        ' Only visible rows are checked, the same set that AppliquerInfosFoyerMultiple processes.
        For Each oRow In Me.grdCreance.Rows

            If Not oRow.IsFilteredOut AndAlso Not oRow.Hidden Then

                ' An empty amount is detected either as DBNull or as blank display text.
                If IsDBNull(oRow.Cells("Creance_Revenu_Fiscal_Float").Value) OrElse oRow.Cells("Creance_Revenu_Fiscal_Float").Text.Trim.Length = 0 Then
                    ' The warning about empty amounts is asked once. After a Yes, later empty rows
                    ' pass silently; a No focuses the first empty cell and stops.
                    If bPremierRev Then
                        sMess = "Certaines lignes n'ont pas d'information de " & CStr(IIf(CBool([Global].Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur), "revenu fiscal", "quotient familial")) & "." & vbCrLf & "Cela aura pour effet de leur supprimer leur éventuelle tranche actuelle." & vbCrLf & "Voulez-vous continuer ?"
                        If MessageBox.Show(sMess, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes Then
                            grdCreance.CellFocus(oRow.Cells("Creance_Revenu_Fiscal_Float"), CStr(IIf(CBool([Global].Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur), "Veuillez indiquer un revenu fiscal", "Veuillez indiquer un quotient familial")))
                            Return False
                        End If
                        bPremierRev = False
                    End If
                End If

                If CBool([Global].Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) Then
                    ' In revenue mode a missing children count is blocking, with no option to
                    ' continue.
                    If IsDBNull(oRow.Cells("Creance_Nb_Enfants_Charge").Value) OrElse oRow.Cells("Creance_Nb_Enfants_Charge").Text.Trim.Length = 0 Then
                        grdCreance.CellFocus(oRow.Cells("Creance_Nb_Enfants_Charge"), "Veuillez indiquer un nombre d'enfants à charge")
                        Return False
                    End If
                End If

            End If

        Next

        Return True

    End Function
#End Region

End Class
