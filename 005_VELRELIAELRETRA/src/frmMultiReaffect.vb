' Lets the user move the positive advance balances of a chosen set of creances in one batch,
' either to one account or to each host's creance in another period. SelectListeCreance loads the
' creances and their balances per advance type into a two-band grid linked by Creance_Id.
' ModifGridCreance then formats the grid and stacks row filters: not in litigation, positive
' balance, beneficiary found and not yet applied. UpdateColonnesBeneficiaires fills the
' beneficiary columns for the chosen destination mode, and CellChange, FiltrerTypeAvance and
' cmdComblerSoldesNegatifs keep each parent total equal to the sum of its visible child amounts.
' Appliquer validates and confirms, then runs AppliquerReaffectMultiple, which saves one
' reassignment per visible creance inside a single transaction and rolls back on any failure or
' cancellation.
Imports System.Text
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Message

Partial Public Class frmMultiReaffect
    Inherits PopupTS

#Region " Déclarations des Variables "

    ''' <summary>
    ''' Comma-separated Creance_Id list concatenated verbatim into every SQL IN clause of this form,
    ''' so it must hold at least one numeric id before Load runs; an empty value produces "IN ()",
    ''' which is not valid SQL.
    ''' </summary>
    Private _lstCreance As String
    ''' <summary>
    ''' Source period of the listed creances, -1 until set. Validation rejects a destination period
    ''' equal to it, and it is passed to the history record after applying.
    ''' </summary>
    Private _Periode_Id As Integer = -1
    ''' <summary>
    ''' Only a buffer for lstCreanceModifiee, which rebuilds it on every read.
    ''' </summary>
    Private _lstCreanceModifiee As String = String.Empty

    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Supplies the grid header captions in ModifGridCreance.
    ''' </summary>
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Mode labels looked up by the numeric mode value and written into the creance query as SQL
    ''' literals, so each label reaches the grid as text in Hote_Mode_Lib.
    ''' </summary>
    Private rmMode As New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)

#End Region


#Region " Propriétés "

    ''' <summary>
    ''' Must be set before the form loads; SelectListeCreance, SelectListeCompte and the
    ''' "Creance"-mode beneficiary query all read it.
    ''' </summary>
    Public Property lstCreance() As String
        Get
            Return _lstCreance
        End Get
        Set(ByVal Value As String)
            _lstCreance = Value
        End Set
    End Property

    Public Property Periode_Id() As Integer
        Get
            Return _Periode_Id
        End Get
        Set(ByVal Value As Integer)
            _Periode_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' Creance ids of every row whose Reaffect_Applique flag is set, comma-separated, or an empty
    ''' string when none is set. It walks all grid rows, filtered-out ones included, which matters
    ''' because FiltrerReaffectDejaFaite hides exactly the rows that were applied.
    ''' </summary>
    Public ReadOnly Property lstCreanceModifiee() As String
        Get
            _lstCreanceModifiee = ""
            Dim row As UltraGridRow
            For Each row In grdCreance.Rows
                If CBool(row.Cells("Reaffect_Applique").Value) Then
                    If _lstCreanceModifiee.Length > 0 Then _lstCreanceModifiee &= ","
                    _lstCreanceModifiee &= row.Cells("Creance_Id").Value
                End If
            Next
            Return _lstCreanceModifiee
        End Get
    End Property

#End Region


#Region " Evènements sur Formulaire "

    ''' <summary>
    ''' Load order matters: the account list is first built while the grid is empty, so it covers
    ''' the user's establishments. The creances are loaded last, and SelectListeCreance rebuilds the
    ''' account list for the grid's establishments before it computes the beneficiary columns.
    ''' </summary>
    Private Sub frmMultiReaffect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Cursor.Current = Cursors.WaitCursor

        grdTypeAvance.Charger(ControlsLook.TS_SelectGrid.TypeGrille.Type_Avance)
        cboPeriode.Init(VELRELIA.Global.Appli.Compta)
        SelectListeCompte()

        ' "Compte" is the default destination mode. Any beneficiary refresh set off by this
        ' assignment meets an unbound grid, so FiltrerBeneficiaireDispo returns at once;
        ' InitOptBenef then sets which combo is enabled.
        optBenef.Value = "Compte"
        InitOptBenef()

        SelectListeCreance()

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Changing the advance-type selection hides child rows again and recomputes totals. The
    ''' account list is rebuilt afterwards because hidden creances change the establishments
    ''' GetListeEtab counts.
    ''' </summary>
    Private Sub grdTypeAvance_SelectChange() Handles grdTypeAvance.SelectChange
        grdTypeAvance.UpdateData()
        FiltrerTypeAvance()
        SelectListeCompte()
    End Sub

    ''' <summary>
    ''' Switching between "Compte" and "Creance" recomputes every beneficiary column and the
    ''' beneficiary filter, without the progress bar.
    ''' </summary>
    Private Sub optBenef_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optBenef.ValueChanged
        InitOptBenef()
        UpdateColonnesBeneficiaires(False)
    End Sub

    Private Sub cboCompte_et_cboPeriode_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCompte.ValueChanged, cboPeriode.ValueChanged
        ' In "Compte" mode with no account chosen the refresh is skipped, so beneficiary cells are
        ' not filled from an empty combo. Any other combination recomputes, including a period
        ' change while in "Compte" mode.
        If Not (optBenef.Value = "Compte" AndAlso cboCompte.Value Is Nothing) Then
            UpdateColonnesBeneficiaires(False)
        End If
    End Sub

    ''' <summary>
    ''' Fills each visible creance's advance amounts just enough to bring a negative beneficiary
    ''' balance back to zero, in child-row order, never above an advance's own balance. With
    ''' Solde_Benef -50 and advances of 30 and 40, the first gets 30 (deficit now 20), the second
    ''' gets min(20, 40) = 20, the parent total is 50 and any later advance gets 0.
    ''' </summary>
    Private Sub cmdComblerSoldesNegatifs_Click(sender As Object, e As EventArgs) Handles cmdComblerSoldesNegatifs.Click
        Dim dSoldeBenefDispo As Double
        Dim row As UltraGridRow
        Dim dTotal As Double
        Dim rowChild As UltraGridRow

        For Each row In grdCreance.Rows
            dSoldeBenefDispo = row.Cells("Solde_Benef").Value
            If row.IsFilteredOut OrElse row.Hidden Then Continue For
            dTotal = 0
            For Each rowChild In row.ChildBands(0).Rows
                If rowChild.IsFilteredOut OrElse rowChild.Hidden Then Continue For
                ' The small tolerance treats a balance such as -0.000001 left by floating
                ' arithmetic as already covered. Once the deficit has been met, dSoldeBenefDispo
                ' has climbed to 0 and the remaining children fall into this branch.
                If dSoldeBenefDispo >= -0.00001 Then
                    rowChild.Cells("MntReaffectAvance").Value = 0
                Else
                    ' Math.Max(0, ...) stops a negative advance balance from giving a negative
                    ' amount.
                    rowChild.Cells("MntReaffectAvance").Value = Math.Min(-dSoldeBenefDispo, Math.Max(0, rowChild.Cells("SoldeAvance").Value))
                    dSoldeBenefDispo += rowChild.Cells("MntReaffectAvance").Value
                    dTotal += rowChild.Cells("MntReaffectAvance").Value
                End If
            Next
            ' The parent total counts only visible children; hidden children keep whatever amount
            ' they already had.
            row.Cells("MntReaffectCreance").Value = dTotal
        Next
    End Sub

    ''' <summary>
    ''' Recomputes the parent's MntReaffectCreance whenever a per-type amount is edited, after
    ''' cleaning the typed value.
    ''' </summary>
    Private Sub grdCreance_CellChange(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdCreance.CellChange
        If e.Cell.Column.Key.ToLower = "MntReaffectAvance".ToLower Then
            Dim rowChild As UltraGridRow
            Dim dTotal As Double
            Dim dValeurCell As Double = 0
            ' The masked editor shows unfilled positions as "_", so they are stripped before
            ' parsing. An empty entry, or a lone "," with no digits, counts as 0; other text is
            ' converted to Double using the current culture.
            Dim sValeurCell As String = e.Cell.Text.Replace("_", "").Trim

            If sValeurCell.Length > 0 AndAlso sValeurCell.CompareTo(",") <> 0 Then dValeurCell = sValeurCell
            ' Le solde d'une avance ne peut pas être inférieur a sa valeur absolue !
            If dValeurCell > grdCreance.ActiveRow.Cells("SoldeAvance").Value Then dValeurCell = grdCreance.ActiveCell.Value
            ' An amount above the advance's SoldeAvance is refused: the cell's existing Value is
            ' written back instead of the typed text.
            grdCreance.ActiveCell.Value = dValeurCell

            dTotal = 0
            ' Sums the visible siblings of the edited row, new value included, so the parent shows
            ' the total that applying would save.
            For Each rowChild In e.Cell.Row.ParentRow.ChildBands(0).Rows
                If rowChild.IsFilteredOut OrElse rowChild.Hidden Then Continue For
                dTotal += rowChild.Cells("MntReaffectAvance").Value
            Next
            e.Cell.Row.ParentRow.Cells("MntReaffectCreance").Value = dTotal
        End If
    End Sub

    ''' <summary>
    ''' Validates first, then asks for confirmation, then runs AppliquerReaffectMultiple through
    ''' StartTraitement with the grid's progress bar.
    ''' </summary>
    Private Sub cmdAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        If Not IsSaisieValideGrid() Then Exit Sub

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente_Longue)

        ' Only visible creances with a positive total are counted, the same test
        ' AppliquerReaffectMultiple uses to choose rows. The litigation count below looks at every
        ' row, whatever its filtering.
        Dim iNbCreanceReaffect As Integer = 0
        Dim iNbCreanceContentieux As Integer = 0
        For Each row As UltraGridRow In grdCreance.Rows
            If Not row.IsFilteredOut AndAlso Not row.Hidden AndAlso row.Cells("MntReaffectCreance").Value > 0 Then
                iNbCreanceReaffect += 1
            End If
            If row.Cells("Creance_Contentieux_Benef").Value = True Then
                iNbCreanceContentieux += 1
            End If
        Next

        ' Any answer but Yes cancels. The litigation warning appears only when at least one
        ' beneficiary is flagged, and it cancels only on an explicit No.
        If msgBox.Show("Vous êtes sur le point d'effectuer des réaffectations d'avance sur " & iNbCreanceReaffect & " créances." & vbCrLf & vbCrLf & "Voulez-vous continuer ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        If iNbCreanceContentieux > 0 AndAlso msgBox.Show("ATTENTION : parmi les " & iNbCreanceReaffect & " réaffectations d'avance à effectuer, " & iNbCreanceContentieux & " le sont vers des créances qui sont au contentieux." & vbCrLf & vbCrLf & "Voulez-vous continuer ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        StartTraitement(AddressOf AppliquerReaffectMultiple, grdCreance.ProgressBar)
        ' Applied rows are now filtered out, so the account list is rebuilt for the establishments
        ' still visible.
        SelectListeCompte()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        If msgBox.Show("Confirmez-vous la fermeture de cette fenêtre ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        Me.Close()
    End Sub

#End Region


#Region " Méthodes "

    ''' <summary>
    ''' The account combo is usable only in "Compte" mode and the period combo only in any other
    ''' mode, so the two are never enabled together.
    ''' </summary>
    Private Sub InitOptBenef()
        cboCompte.Enabled = optBenef.Value = "Compte"
        cboPeriode.Enabled = Not optBenef.Value = "Compte"
    End Sub

    ''' <summary>
    ''' Fills cboCompte with accounts whose Compte_Cpt_Affect starts with 4 and whose Appli_Id is
    ''' null. It then restores the previous selection, or else picks a default account, or else the
    ''' first entry.
    ''' </summary>
    Private Sub SelectListeCompte()
        Dim iNbEtabGrid As Integer = 0

        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        Dim sSQLQuery As String = "  SELECT Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Lib "
        sSQLQuery &= " FROM TSC_Compte "
        sSQLQuery &= " WHERE Compte_Cpt_Affect LIKE '4%' "    ' Les comptes se trouvent dans la catégorie achat
        sSQLQuery &= "   AND Appli_Id Is Null "               ' Les comptes self n'ont pas d'appli
        sSQLQuery &= "   AND      (SELECT COUNT(DISTINCT TSC_CompteEtab.Etab_Id) "
        sSQLQuery &= "             FROM TSC_CompteEtab "
        sSQLQuery &= "             WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        ' With visible creances, an account qualifies only if it is linked to every distinct
        ' establishment in the grid, because its count of matching establishments must equal
        ' iNbEtabGrid. Grid establishments 12 and 3 give IN (12,3) and "= 2", which excludes an
        ' account linked to 12 alone. With no visible rows, any account linked to at least one of
        ' the user's establishments qualifies.
        If grdCreance.Rows.VisibleRowCount > 0 Then
            sSQLQuery &= "               AND TSC_CompteEtab.Etab_Id IN (" & GetListeEtab(iNbEtabGrid) & ") "
            sSQLQuery &= "           ) = " & iNbEtabGrid                 ' Uniquement les comptes de tous les établissements concernés par la grille
        Else
            sSQLQuery &= "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            sSQLQuery &= "           ) > 0 "                             ' Tous les comptes de l'utilisateur
        End If
        sSQLQuery &= " ORDER BY Compte_Cpt_Affect "

        ' The previous selection is kept as text before RempliCombo repopulates the combo, and it
        ' is reapplied only if that code is still in the new list.
        Dim iCompte_Id As String
        iCompte_Id = 0
        If Not cboCompte.Value Is Nothing Then iCompte_Id = CStr(cboCompte.Value)

        VELRELIA.Global.Controls.RempliCombo(sSQLQuery, cboCompte, "Compte_Id", "Lib")

        If iCompte_Id <> 0 Then
            For Each objCompte As VELRELIA.Global.Item In CType(cboCompte.DataSource, ArrayList)
                If objCompte.Code.CompareTo(iCompte_Id) = 0 Then
                    cboCompte.Value = iCompte_Id
                    Exit For
                End If
            Next
        End If

        ' Sélectionner un compte self par défaut s'il n'y en a pas déjà une sélection active
        If cboCompte.Value Is Nothing Then
            ' With nothing selected, the establishment holding the most listed creances (within
            ' the user's establishments) is looked up, and the account Resto.GetCompteSelf returns
            ' for it is selected if the list contains it. Any exception is swallowed, leaving the
            ' fallback below to choose.
            Try
                Dim ds As DataSet = New DataSet
                sSQLQuery = "  SELECT Etab_Id, COUNT(Creance_Id) AS NbCreancesParEtab "
                sSQLQuery &= " FROM ELRETRA_Creance "
                sSQLQuery &= " WHERE Creance_Id IN (" & _lstCreance & ") "
                sSQLQuery &= "   AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab & ") " ' On ne prend que les créances de l'utilisateur
                sSQLQuery &= " GROUP BY Etab_Id "
                sSQLQuery &= " ORDER BY NbCreancesParEtab DESC "

                ' A failed query shows its error and carries on; the table checks below then find
                ' nothing to use.
                If Not BDD.ExecuteSelect(sSQLQuery, "EtabLePlusUtilise", ds) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                    Dim iCompte_Hote_Id As Integer = 0
                    Dim iCompte_Hote_Mode As Integer = 0
                    ' Rows are sorted by count, largest first, so row 0 is the busiest
                    ' establishment; on a tie, whichever row the database returns first is used.
                    Resto.GetCompteSelf(TypeHote.Enfant, ds.Tables(0).Rows(0).Item("Etab_Id"), iCompte_Hote_Id, iCompte_Hote_Mode)
                    If iCompte_Hote_Id > 0 Then
                        For Each obj As VELRELIA.Global.Item In CType(cboCompte.DataSource, ArrayList)
                            If obj.Code.CompareTo(iCompte_Hote_Id.ToString) = 0 Then
                                cboCompte.Value = iCompte_Hote_Id.ToString
                                Exit For
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
            End Try
        End If

        ' Last resort: the first entry is selected so the combo is not left without a value.
        If cboCompte.Value Is Nothing Then cboCompte.SelectedRow = cboCompte.Rows(0)

        Cursor.Current = Affichage.Curseur(Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Builds the comma-separated list of distinct Etab_Id values in the visible creance rows and
    ''' returns its size through iNbEtabGrid; SelectListeCompte uses both for its IN list and its
    ''' count test.
    ''' </summary>
    Private Function GetListeEtab(ByRef iNbEtabGrid As Integer) As String
        Dim sListeEtab As String = ""
        iNbEtabGrid = 0

        Dim row As UltraGridRow
        For Each row In grdCreance.Rows
            If row.IsFilteredOut OrElse row.Hidden Then Continue For
            ' Wrapping each id in "*" makes the search match whole ids only. With sListeEtab
            ' "12,3" the text becomes "*12*,*3*": id 3 is found as "*3*", while id 1 ("*1*") is
            ' not taken for part of 12 and gets added.
            If Not ("*" & sListeEtab & "*").Replace(",", "*,*").Contains("*" & row.Cells("Etab_Id").Value & "*") Then
                If sListeEtab.Length > 0 Then sListeEtab &= ","
                sListeEtab &= row.Cells("Etab_Id").Value
                iNbEtabGrid += 1
            End If
        Next
        Return sListeEtab
    End Function

    ''' <summary>
    ''' Hides the advance-type child rows not chosen in grdTypeAvance, recomputes each creance's
    ''' total from the children it keeps, and hides any creance left with no kept child.
    ''' </summary>
    Private Sub FiltrerTypeAvance()
        If grdCreance.DataSource Is Nothing Then Exit Sub

        Dim sListeTypeAvanceActif As String = grdTypeAvance.Valeur
        Dim lstTypeAvanceActif As String() = sListeTypeAvanceActif.Split(",")
        Dim iNbTypeAvance As Integer = lstTypeAvanceActif.Length
        ' With the "all" value or an empty selection no filter applies (iNbTypeAvance 0). The
        ' length test is needed because splitting an empty string still yields one element. Valeur
        ' "3,5" gives two ids, so only children with TypeAvance_Id 3 or 5 stay visible.
        If grdTypeAvance.Valeur = grdTypeAvance.AllValeur OrElse grdTypeAvance.Valeur.Length = 0 Then iNbTypeAvance = 0

        Dim bKeep_TypeAvance As Boolean
        Dim bKeep_Creance As Boolean
        Dim dMntReaffect_Creance As Double
        Dim i As Integer

        bKeep_TypeAvance = False
        bKeep_Creance = True
        dMntReaffect_Creance = 0
        ' bKeep_Creance set to True means "hide": it starts True and turns False once any child is
        ' kept, so a creance with no advance rows at all is hidden as well.
        For Each rowCreance As UltraGridRow In grdCreance.Rows
            dMntReaffect_Creance = 0
            bKeep_Creance = True
            For Each rowTypeAvance As UltraGridRow In rowCreance.ChildBands(0).Rows
                If iNbTypeAvance = 0 Then
                    ' Aucun Filtre sur le type Avance, on affiche tout
                    bKeep_TypeAvance = True
                Else
                    bKeep_TypeAvance = False
                    For i = 0 To iNbTypeAvance - 1
                        If CInt(lstTypeAvanceActif(i)) = rowTypeAvance.Cells("TypeAvance_Id").Value Then
                            bKeep_TypeAvance = True
                            Exit For
                        End If
                    Next i
                End If

                rowTypeAvance.Hidden = Not bKeep_TypeAvance
                If bKeep_TypeAvance Then
                    dMntReaffect_Creance += rowTypeAvance.Cells("MntReaffectAvance").Value
                    bKeep_Creance = False
                End If
            Next rowTypeAvance
            ' Replaces the starting MntReaffectCreance from the query, which is the creance
            ' balance, with the sum of the kept children's amounts.
            rowCreance.Cells("MntReaffectCreance").Value = dMntReaffect_Creance
            rowCreance.Hidden = bKeep_Creance
        Next rowCreance
    End Sub

    ''' <summary>
    ''' Marks creances whose beneficiary is in litigation and filters out creances that have no
    ''' beneficiary.
    ''' </summary>
    Private Sub FiltrerBeneficiaireDispo()
        If grdCreance.DataSource Is Nothing Then Exit Sub

        Dim iNb As Integer = 0
        Dim row As UltraGridRow
        For Each row In grdCreance.Rows
            ' Beneficiary in litigation: its label cell is painted red and counted, so
            ' grpCreanceBenefContentieux shows only when at least one exists.
            If row.Cells("Creance_Contentieux_Benef").Value = True Then
                iNb += 1
                row.Cells("Lib_Benef").Appearance.BackColor = Color.Red
            Else
                ' A Color variable left unassigned is Color.Empty, which takes the cell back to
                ' the grid's normal back colour.
                Dim CouleurVide As Color ' Couleur système vide par défaut
                row.Cells("Lib_Benef").Appearance.BackColor = CouleurVide
            End If
        Next row
        grpCreanceBenefContentieux.Visible = iNb > 0

        ' The filter is created once and afterwards only its first condition is rewritten, so
        ' repeated calls keep a single condition. Rows with Creance_Compte_Benef -1 (no account,
        ' or no matching creance) fail "> 0" and are filtered out.
        If grdCreance.Bands(0).ColumnFilters("Creance_Compte_Benef").FilterConditions.Count = 0 Then
            grdCreance.Bands(0).Override.RowFilterMode = RowFilterMode.AllRowsInBand
            grdCreance.Bands(0).ColumnFilters("Creance_Compte_Benef").FilterConditions.Add(FilterComparisionOperator.GreaterThan, 0)
        Else
            grdCreance.Bands(0).ColumnFilters("Creance_Compte_Benef").FilterConditions(0).ComparisionOperator = FilterComparisionOperator.GreaterThan
            grdCreance.Bands(0).ColumnFilters("Creance_Compte_Benef").FilterConditions(0).CompareValue = 0
        End If
    End Sub

    ''' <summary>
    ''' Hides creances already applied during this session (Reaffect_Applique True), with the same
    ''' create-once-then-rewrite pattern.
    ''' </summary>
    Private Sub FiltrerReaffectDejaFaite()
        If grdCreance.DataSource Is Nothing Then Exit Sub

        If grdCreance.Bands(0).ColumnFilters("Reaffect_Applique").FilterConditions.Count = 0 Then
            grdCreance.Bands(0).Override.RowFilterMode = RowFilterMode.AllRowsInBand
            grdCreance.Bands(0).ColumnFilters("Reaffect_Applique").FilterConditions.Add(FilterComparisionOperator.Equals, False)
        Else
            grdCreance.Bands(0).ColumnFilters("Reaffect_Applique").FilterConditions(0).ComparisionOperator = FilterComparisionOperator.Equals
            grdCreance.Bands(0).ColumnFilters("Reaffect_Applique").FilterConditions(0).CompareValue = False
        End If
    End Sub

    ''' <summary>
    ''' Loads the creances and their advance balances into a two-table DataSet, links the tables and
    ''' binds the grid. A failing query clears the grid and ends the method.
    ''' </summary>
    Private Sub SelectListeCreance()
        Dim ds As DataSet = New DataSet
        Dim sSQLQuery As String

        Cursor.Current = Affichage.Curseur(Curseurs.Sablier)

        ' Initialisation de la barre de progression
        fMain.ProgressBar.Position = 0
        ' This progress bar is driven by UpdateColonnesBeneficiaires(True) while ModifGridCreance
        ' runs.
        fMain.ProgressBar.Visible = True

        ' Both queries limit themselves to the listed creances and to the user's establishments
        ' (Autorisation.GetListEtab), so the parent and child tables cover the same creances.
        sSQLQuery = "  SELECT ELRETRA_Creance.Hote_Id, Hote_EleNom, Hote_ElePre, "
        sSQLQuery &= "   COALESCE(TSF_Division.Division_Divcod,'') AS Division_Divcod, "
        sSQLQuery &= "   TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, "
        sSQLQuery &= "   ELRETRA_Creance.Etab_Id, "
        ' A Hote_Mode other than the three listed matches no WHEN branch and gives NULL.
        sSQLQuery &= "	CASE TSF_Hote.Hote_Mode "
        sSQLQuery &= "		WHEN " & VELRELIA.Global.Mode.Nautilus & " THEN '" & rmMode.GetString(VELRELIA.Global.Mode.Nautilus) & "' "
        sSQLQuery &= "		WHEN " & VELRELIA.Global.Mode.Pergame & " THEN '" & rmMode.GetString(VELRELIA.Global.Mode.Pergame) & "' "
        sSQLQuery &= "		WHEN " & VELRELIA.Global.Mode.Kiwi & " THEN '" & rmMode.GetString(VELRELIA.Global.Mode.Kiwi) & "' "
        sSQLQuery &= "	END::text AS Hote_Mode_Lib, "

        sSQLQuery &= "   ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Creance_Contentieux, ELRETRA_Creance.Creance_Lib, "
        ' Amounts are divided by 100: a SoldeCreance of 12345 appears as 123.45.
        sSQLQuery &= "   Float8(CreanceSolde.SoldeCreance)/100 AS Solde, "
        ' From here on the columns are placeholders with fixed starting values: not applied,
        ' MntReaffectCreance equal to the balance, no beneficiary (-1, empty label, not in
        ' litigation, balance 0). UpdateColonnesBeneficiaires and FiltrerTypeAvance fill them on
        ' the client side.
        sSQLQuery &= "   False::boolean AS Reaffect_Applique, "
        sSQLQuery &= "   Float8(CreanceSolde.SoldeCreance)/100 AS MntReaffectCreance, "
        sSQLQuery &= "   -1::numeric AS Creance_Compte_Benef, ''::text AS Lib_Benef, False::boolean AS Creance_Contentieux_Benef, "
        sSQLQuery &= "   0::Float8 AS Solde_Benef "
        sSQLQuery &= " FROM ELRETRA_Creance "
        sSQLQuery &= "   INNER JOIN CreanceSolde ON CreanceSolde.Creance_Id = ELRETRA_Creance.Creance_Id "
        sSQLQuery &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        sSQLQuery &= "   INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        sSQLQuery &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        sSQLQuery &= " WHERE ELRETRA_Creance.Creance_Id IN (" & _lstCreance & ") "
        sSQLQuery &= "   AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        sSQLQuery &= " ORDER BY Hote_EleNom, Hote_ElePre, Hote_Id, Creance_Id "

        If Not BDD.ExecuteSelect(sSQLQuery, "Creance", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            grdCreance.Clear()
            Exit Sub
        End If

        ' One row per creance and advance type, holding the net of credits minus debits over the
        ' journal lines tagged with that type. HAVING keeps only positive nets, and
        ' MntReaffectAvance defaults to the full balance: credits of 5000 and debits of 2000 give
        ' 30.00 in both columns.
        sSQLQuery = "  SELECT Cr.Creance_Id, TA.TypeAvance_Id, TA.TypeAvance_Num, TA.TypeAvance_Lib,"
        sSQLQuery &= " 	FLOAT8((SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) ))) / 100 As SoldeAvance, "
        sSQLQuery &= "   CASE SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) ) < 0 "
        sSQLQuery &= "     WHEN True THEN 0 "
        sSQLQuery &= "     WHEN False THEN FLOAT8((SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) ))) / 100 "
        sSQLQuery &= " 	END As MntReaffectAvance "
        sSQLQuery &= " FROM ELRETRA_Creance AS Cr"
        sSQLQuery &= "   INNER JOIN TSC_Periode AS P ON P.Periode_Id = Cr.Periode_Id"
        sSQLQuery &= "   INNER JOIN TSC_JournalCreance AS JC ON JC.Creance_Id = Cr.Creance_Id"
        sSQLQuery &= "   INNER JOIN TSC_Journal AS J ON J.Journal_Id = JC.Journal_Id"
        sSQLQuery &= "   INNER JOIN ELRETRA_TypeAvance AS TA ON TA.TypeAvance_Id = JC.TypeAvance_Id"
        sSQLQuery &= " WHERE	JC.TypeAvance_Id IS NOT NULL"
        sSQLQuery &= "   AND Cr.Creance_Id IN ( " & _lstCreance & " )"
        sSQLQuery &= "   AND Cr.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        sSQLQuery &= " GROUP BY Cr.Creance_Id, TA.TypeAvance_Id, TA.TypeAvance_Num, TA.TypeAvance_Lib"
        sSQLQuery &= " HAVING SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) ) > 0"
        sSQLQuery &= " ORDER BY Creance_Id, TypeAvance_Num"

        If Not BDD.ExecuteSelect(sSQLQuery, "AvanceChild", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            grdCreance.Clear()
            Exit Sub
        End If

        Dim columnPere As DataColumn = ds.Tables("Creance").Columns("Creance_Id")
        Dim columnFils As DataColumn = ds.Tables("AvanceChild").Columns("Creance_Id")
        ' Passing False creates no constraints, so the relation serves only for navigation; the
        ' grid uses it to show the advance rows as band 1 beneath each creance.
        Dim relCreanceTypeAvance As New DataRelation("rel", columnPere, columnFils, False)
        ds.Relations.Add(relCreanceTypeAvance)

        ' Painting is suspended while the grid is bound, formatted and filtered, and resumes at
        ' EndUpdate.
        grdCreance.BeginUpdate()
        grdCreance.DataSource = ds

        ' Runs after binding so the account list narrows to accounts shared by the establishments
        ' now in the grid, before ModifGridCreance reads cboCompte through
        ' UpdateColonnesBeneficiaires.
        SelectListeCompte()

        ModifGridCreance()

        grdCreance.EndUpdate()

        fMain.ProgressBar.Visible = False

        Cursor.Current = Affichage.Curseur(Curseurs.Defaut)
    End Sub

    ' Mettre en place les colonnes et leur affichage
    Private Sub ModifGridCreance()
        ' Band 0 holds the creances and band 1 the advance-type rows, following the relation built
        ' in SelectListeCreance, so this must run after DataSource is set.
        Dim bandCreance As Infragistics.Win.UltraWinGrid.UltraGridBand = grdCreance.Bands(0)
        Dim bandTypeAvance As Infragistics.Win.UltraWinGrid.UltraGridBand = grdCreance.Bands(1)
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn

        ' Libellés des en-têtes de Grid
        For Each col In bandCreance.Columns
            ' Header captions are looked up under "<form name>.<column key>" in Libelle_ELRETRA.
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next
        For Each col In bandTypeAvance.Columns
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next

        grdCreance.ModeEdit = ControlsLook.ModeEdit.TraitementColonne

        '#### BAND 0 ####'
        bandCreance.Columns("Creance_Contentieux").Hidden = True
        ' Ids, flags and the beneficiary key are hidden from view but are still read by the code
        ' through Cells(...).
        bandCreance.Columns("Creance_Contentieux_Benef").Hidden = True
        bandCreance.Columns("Hote_Id").Hidden = True
        bandCreance.Columns("Hote_Mode").Hidden = True
        bandCreance.Columns("Creance_Id").Hidden = True
        bandCreance.Columns("Etab_Id").Hidden = True
        bandCreance.Columns("Reaffect_Applique").Hidden = True
        bandCreance.Columns("Creance_Compte_Benef").Hidden = True

        '#### BAND 1 ####'
        bandTypeAvance.Columns("Creance_Id").Hidden = True
        bandTypeAvance.Columns("TypeAvance_Id").Hidden = True

        'Format
        bandCreance.Columns("Solde").Style = ColumnStyle.Double
        bandCreance.Columns("MntReaffectCreance").Style = ColumnStyle.Double
        bandCreance.Columns("MntReaffectCreance").CellAppearance.FontData.Bold = DefaultableBoolean.True
        bandCreance.Columns("Solde_Benef").Style = ColumnStyle.Double

        bandTypeAvance.Columns("TypeAvance_Num").Style = ColumnStyle.Integer
        bandTypeAvance.Columns("SoldeAvance").Style = ColumnStyle.Double
        bandTypeAvance.Columns("MntReaffectAvance").Style = ColumnStyle.Double

        ' Only balances accept a sign. Amounts to move have none, and their bounds of 0 to
        ' 999999.99 match six integer digits and two decimals.
        bandCreance.Columns("Solde").MaskInput = "-nnnnnn.nn"
        bandCreance.Columns("MntReaffectCreance").MaskInput = "nnnnnn.nn"
        bandCreance.Columns("Solde_Benef").MaskInput = "-nnnnnn.nn"

        bandTypeAvance.Columns("SoldeAvance").MaskInput = "-nnnnnn.nn"
        bandTypeAvance.Columns("MntReaffectAvance").MaskInput = "nnnnnn.nn"
        bandTypeAvance.Columns("MntReaffectAvance").MaxValue = 999999.99
        bandTypeAvance.Columns("MntReaffectAvance").MinValue = 0.0

        'Couleur
        bandTypeAvance.Columns("MntReaffectAvance").CellAppearance.BackColor = Color.LightGreen

        'Centrage
        bandCreance.Columns("Solde").CellAppearance.TextHAlign = HAlign.Center
        bandCreance.Columns("MntReaffectCreance").CellAppearance.TextHAlign = HAlign.Center
        bandCreance.Columns("Solde_Benef").CellAppearance.TextHAlign = HAlign.Center

        bandTypeAvance.Columns("TypeAvance_Num").CellAppearance.TextHAlign = HAlign.Center
        bandTypeAvance.Columns("SoldeAvance").CellAppearance.TextHAlign = HAlign.Center
        bandTypeAvance.Columns("MntReaffectAvance").CellAppearance.TextHAlign = HAlign.Center

        'Click
        bandCreance.Columns("Hote_EleNom").CellClickAction = CellClickAction.RowSelect
        bandCreance.Columns("Hote_ElePre").CellClickAction = CellClickAction.RowSelect
        bandCreance.Columns("Division_Divcod").CellClickAction = CellClickAction.RowSelect
        bandCreance.Columns("Regime_Lib").CellClickAction = CellClickAction.RowSelect
        bandCreance.Columns("Hote_Mode_Lib").CellClickAction = CellClickAction.RowSelect
        bandCreance.Columns("Creance_Lib").CellClickAction = CellClickAction.RowSelect
        bandCreance.Columns("Solde").CellClickAction = CellClickAction.RowSelect
        bandCreance.Columns("MntReaffectCreance").CellClickAction = CellClickAction.RowSelect
        bandCreance.Columns("Lib_Benef").CellClickAction = CellClickAction.RowSelect
        bandCreance.Columns("Solde_Benef").CellClickAction = CellClickAction.RowSelect

        ' MntReaffectAvance is the only editable cell, and band-0 cells only select their row, so
        ' totals change only through child edits and the fill button.
        bandTypeAvance.Columns("TypeAvance_Num").CellActivation = Activation.NoEdit
        bandTypeAvance.Columns("TypeAvance_Lib").CellActivation = Activation.NoEdit
        bandTypeAvance.Columns("SoldeAvance").CellActivation = Activation.NoEdit
        bandTypeAvance.Columns("MntReaffectAvance").CellActivation = Activation.AllowEdit

        'Grid Generale'
        grdCreance.RowSelectors = DefaultableBoolean.False
        grdCreance.AutoFitStyle = AutoFitStyle.None
        grdCreance.AllowColSizing = UltraWinGrid.AllowColSizing.Free

        'Taille des colonnes
        bandCreance.Columns("Hote_EleNom").Width = 90
        bandCreance.Columns("Hote_ElePre").Width = 80
        bandCreance.Columns("Division_Divcod").Width = 70
        bandCreance.Columns("Regime_Lib").Width = 70
        bandCreance.Columns("Hote_Mode_Lib").Width = 70
        bandCreance.Columns("Creance_Lib").Width = 79
        bandCreance.Columns("Solde").Width = 56
        bandCreance.Columns("MntReaffectCreance").Width = 106
        bandCreance.Columns("Lib_Benef").Width = 130
        bandCreance.Columns("Solde_Benef").Width = 56

        bandTypeAvance.Columns("TypeAvance_Num").Width = 71
        bandTypeAvance.Columns("TypeAvance_Lib").Width = 369
        bandTypeAvance.Columns("SoldeAvance").Width = 56
        bandTypeAvance.Columns("MntReaffectAvance").Width = 106

        ' Filtrer la grille par défaut
        ' Créances non au contentieux
        If grdCreance.Bands(0).ColumnFilters("Creance_Contentieux").FilterConditions.Count = 0 Then
            ' The litigation filter is only ever added, never rewritten; the Solde > 0 filter
            ' below is added or rewritten.
            grdCreance.Bands(0).Override.RowFilterMode = RowFilterMode.AllRowsInBand
            grdCreance.Bands(0).ColumnFilters("Creance_Contentieux").FilterConditions.Add(FilterComparisionOperator.Equals, False)
        End If

        ' Type filtering runs before the Solde filter and before the beneficiary columns, which
        ' are then computed for every row, hidden or not.
        FiltrerTypeAvance()

        ' Créances avec solde positif
        If grdCreance.Bands(0).ColumnFilters("Solde").FilterConditions.Count = 0 Then
            grdCreance.Bands(0).Override.RowFilterMode = RowFilterMode.AllRowsInBand
            grdCreance.Bands(0).ColumnFilters("Solde").FilterConditions.Add(FilterComparisionOperator.GreaterThan, 0)
        Else
            grdCreance.Bands(0).ColumnFilters("Solde").FilterConditions(0).ComparisionOperator = FilterComparisionOperator.GreaterThan
            grdCreance.Bands(0).ColumnFilters("Solde").FilterConditions(0).CompareValue = 0
        End If

        ' Fills the beneficiary columns with progress shown and applies the Creance_Compte_Benef >
        ' 0 filter; FiltrerReaffectDejaFaite then hides rows already applied.
        UpdateColonnesBeneficiaires(True)
        FiltrerReaffectDejaFaite()

        grdCreance.Pyjama()
        grdCreance.UpdateData()
    End Sub

    ''' <summary>
    ''' Works out, for each creance, the destination of its reassignment and that destination's
    ''' balance according to optBenef, then reapplies the beneficiary filter. bAvecProgressBar
    ''' decides whether fMain's progress bar is driven.
    ''' </summary>
    Private Sub UpdateColonnesBeneficiaires(ByVal bAvecProgressBar As Boolean)
        Dim dTaux As Decimal = 0

        Dim ds As New DataSet
        Dim sSQLQuery As String

        Select Case optBenef.Value
            Case "Compte"
                ' Le solde sélectionné, on affecte chaque solde au beneficiaire choisi
                For Each rowCreance As UltraGridRow In grdCreance.Rows
                    ' Only creances with a positive balance receive the selected account; the rest
                    ' get -1, so the beneficiary filter hides them.
                    If rowCreance.Cells("Solde").Value > 0 Then
                        rowCreance.Cells("Creance_Compte_Benef").Value = cboCompte.Value
                        rowCreance.Cells("Lib_Benef").Value = cboCompte.Text
                        rowCreance.Cells("Creance_Contentieux_Benef").Value = False
                        ' Balance of the selected account for this row's host, converted by
                        ' AmountToDecimal; GetSoldeCompte is called once per row.
                        rowCreance.Cells("Solde_Benef").Value = AmountToDecimal(VELRELIA.Global.Journal.GetSoldeCompte(cboCompte.Value, rowCreance.Cells("Hote_Id").Value))
                    Else
                        rowCreance.Cells("Creance_Compte_Benef").Value = -1
                        rowCreance.Cells("Lib_Benef").Value = cboCompte.Text
                        rowCreance.Cells("Creance_Contentieux_Benef").Value = False
                        rowCreance.Cells("Solde_Benef").Value = 0
                    End If
                    If bAvecProgressBar Then
                        dTaux += 100 / grdCreance.Rows.Count
                        ' Progress rises by 100 / row count for each row, but the bar is redrawn
                        ' only once it is more than one point ahead of the shown position. With
                        ' 200 rows each step adds 0.5, so the bar moves every few rows.
                        If dTaux > fMain.ProgressBar.Position + 1 Then
                            fMain.ProgressBar.Position = dTaux
                            fMain.ProgressBar.LabelMessage = dTaux.ToString("0.0") & "%"
                        End If
                    End If
                Next rowCreance
                Exit Select

            Case "Creance"
                ' période sélectionnée, on récupère toutes les créances du même hôte pour cette période

                sSQLQuery = "  SELECT ELRETRA_Creance.Hote_Id, ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Creance_Lib, ELRETRA_Creance.Creance_Contentieux "
                sSQLQuery &= " FROM ELRETRA_Creance "
                sSQLQuery &= " WHERE ELRETRA_Creance.Periode_Id = " & cboPeriode.Value
                ' The subquery limits the hosts to the user's establishments; the outer query
                ' takes the period's creances for those hosts with no establishment condition of
                ' its own.
                sSQLQuery &= "   AND ELRETRA_Creance.Hote_Id IN ( SELECT C.Hote_Id FROM ELRETRA_Creance AS C WHERE C.Creance_Id IN (" & lstCreance & ") AND C.Etab_Id IN (" & Autorisation.GetListEtab & ") )"
                If Not BDD.ExecuteSelect(sSQLQuery, "CreanceBenef", ds, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Close()
                End If

                Dim iSoldeCrBenef As Integer = 0
                Dim iOldCreance_Id As Integer = -1
                Dim rowDB As DataRow
                For Each row As UltraGridRow In grdCreance.Rows
                    If row.Cells("Solde").Value > 0 Then
                        iOldCreance_Id = -1
                        iSoldeCrBenef = 0
                        ' The first CreanceBenef row with the same host wins. The query has no
                        ' ORDER BY, so when a host has several creances in the period, which one
                        ' comes first is up to the database.
                        For Each rowDB In ds.Tables("CreanceBenef").Rows
                            If rowDB("Hote_Id") = row.Cells("Hote_Id").Value Then
                                iOldCreance_Id = rowDB("Creance_Id")
                                row.Cells("Lib_Benef").Value = rowDB("Creance_Lib")
                                row.Cells("Creance_Contentieux_Benef").Value = rowDB("Creance_Contentieux")
                                Exit For
                            End If
                        Next rowDB
                        ' iOldCreance_Id stays -1 when the host has no creance in the chosen
                        ' period, and the beneficiary filter then hides the row; in that case its
                        ' label keeps its earlier value.
                        row.Cells("Creance_Compte_Benef").Value = iOldCreance_Id
                        ' The balance is read only for a creance that was found; otherwise
                        ' iSoldeCrBenef stays 0 and Solde_Benef shows 0.
                        If iOldCreance_Id > 0 Then
                            If Not VELRELIA.Global.ELRETRA.GetSoldeCreance(iOldCreance_Id, iSoldeCrBenef) Then
                                msgBox.Show("Erreur de récupération de l'ancienne créance de " & row.Cells("Hote_EleNom").Text & " " & row.Cells("Hote_ElePre").Text & "." & vbCrLf & "La fenêtre des réaffectations multiples va se fermer. Si le problème persiste, veuillez contacter VELRELIA.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Me.Close()
                            End If
                        End If
                        row.Cells("Solde_Benef").Value = AmountToDecimal(iSoldeCrBenef)
                    Else
                        row.Cells("Creance_Compte_Benef").Value = -1
                        row.Cells("Lib_Benef").Value = ""
                        row.Cells("Creance_Contentieux_Benef").Value = False
                        row.Cells("Solde_Benef").Value = 0
                    End If

                    If bAvecProgressBar Then
                        dTaux += 100 / grdCreance.Rows.Count
                        If dTaux > fMain.ProgressBar.Position + 1 Then
                            fMain.ProgressBar.Position = dTaux
                            fMain.ProgressBar.LabelMessage = dTaux.ToString("0.0") & "%"
                        End If
                    End If
                Next row
                Exit Select
            Case Else
                Exit Select
        End Select

        ' Runs for every mode, so the litigation marking and the Creance_Compte_Benef filter
        ' follow the new values.
        FiltrerBeneficiaireDispo()
    End Sub

    ''' <summary>
    ''' Runs through StartTraitement. It opens the connection and a transaction, saves one
    ''' reassignment per eligible creance with SauveReaffect, writes a history entry, shows the
    ''' report, marks the rows as applied and commits. Every failure or cancellation jumps to Fin.
    ''' </summary>
    Private Sub AppliquerReaffectMultiple()
        Dim bAnnule As Boolean = False

        Dim iCreanceSource_Id As Integer
        Dim iHoteSource_Id As Integer
        Dim sHoteSource_Mode As VELRELIA.Global.Mode

        Dim iBenef_Creance_Id As Integer
        Dim iBenef_Etab_Id As Integer

        Dim iReaffect_Id As Integer

        Dim row As DataRow
        Dim ds As DataSet
        Dim dsAvance As DataSet

        ' Définition du rapport
        Dim rap As New clsRapport

        Dim frapport As New frmRapport
        frapport.Succes = False

        Dim dMntReaffect_Avance As Double
        Dim strGrid As String = String.Empty

        Dim dTaux As Decimal
        Dim iNbCreanceReaffect As Integer
        Dim sMsg As String

        Dim lstCreance_Id_Reaffect As String()

        Dim sListeReaffect As String
        Dim sListeCreance_Id As String

        Dim iNbCreanceErreur As Integer

        Dim rowCreance As UltraGridRow

        Dim rowTypeAvance As UltraGridRow

        ds = New DataSet
        dsAvance = New DataSet

        If Not BDD.Open() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If Not BDD.BeginTransaction(False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' bAnnule stays True from here until the commit succeeds, so any jump to Fin rolls
                ' back. Before BeginTransaction it is False, and Fin attempts no rollback.
                bAnnule = True

                ' Initialisation de la barre de progression
                grdCreance.ProgressBar.Visible = True
                dTaux = 0
                grdCreance.ProgressBar.Position = dTaux

                ' Initialisation des valeurs par défaut des avances a réaffecter
                strGrid = "  SELECT TypeAvance_Id, TypeAvance_Num, 0::float8 AS MontantReaffect, Compte_Id "
                ' One row per advance type with MontantReaffect 0. This table is the amount
                ' template passed to SauveReaffect, and the same one is reused for every creance.
                strGrid &= " FROM ELRETRA_TypeAvance "
                strGrid &= " ORDER BY TypeAvance_Num "
                If Not BDD.ExecuteSelect(strGrid, "AvanceReaffect", dsAvance, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If

                iCreanceSource_Id = 0
                iHoteSource_Id = 0
                iBenef_Etab_Id = 0
                iBenef_Creance_Id = 0
                dMntReaffect_Avance = 0
                iReaffect_Id = 0
                sListeReaffect = String.Empty
                sListeCreance_Id = ""
                iNbCreanceErreur = 0
                iNbCreanceReaffect = 0

                ' This first pass only counts eligible rows (visible, positive total) for the
                ' report header and the progress step, and polls TraitementAnnule so the user can
                ' cancel.
                For Each rowCreance In grdCreance.Rows
                    If Not rowCreance.IsFilteredOut AndAlso Not rowCreance.Hidden AndAlso rowCreance.Cells("MntReaffectCreance").Value > 0 Then iNbCreanceReaffect += 1
                    If TraitementAnnule Then GoTo Fin
                Next

                rap.Add("Ajout de réaffectations d'avance depuis " & iNbCreanceReaffect & " créances")
                rap.Add("")

                For Each rowCreance In grdCreance.Rows
                    If Not rowCreance.IsFilteredOut AndAlso Not rowCreance.Hidden AndAlso rowCreance.Cells("MntReaffectCreance").Value > 0 Then
                        ' Récupération des informations
                        iCreanceSource_Id = rowCreance.Cells("Creance_Id").Value
                        iHoteSource_Id = rowCreance.Cells("Hote_Id").Value()
                        sHoteSource_Mode = rowCreance.Cells("Hote_Mode").Value

                        ' Every template row is rewritten for each creance, so no amount carries
                        ' over from the previous one, and a type with no visible child for this
                        ' creance gets 0. Template types 1, 2 and 3 with visible children for 1
                        ' (20) and 3 (5) give 20, 0 and 5.
                        For Each row In dsAvance.Tables(0).Rows
                            dMntReaffect_Avance = 0
                            For Each rowTypeAvance In rowCreance.ChildBands(0).Rows
                                If rowTypeAvance.IsFilteredOut OrElse rowTypeAvance.Hidden Then Continue For
                                If rowTypeAvance.Cells("TypeAvance_Id").Value = row("TypeAvance_Id") Then
                                    dMntReaffect_Avance = rowTypeAvance.Cells("MntReaffectAvance").Value
                                    Exit For
                                End If
                            Next rowTypeAvance
                            row("MontantReaffect") = dMntReaffect_Avance
                            If TraitementAnnule Then GoTo Fin
                        Next row

                        ' The same Creance_Compte_Benef value goes to one of two SauveReaffect
                        ' parameters depending on the mode, and the other parameter is 0.
                        If optBenef.Value = "Compte" Then
                            iBenef_Etab_Id = 0
                            iBenef_Creance_Id = rowCreance.Cells("Creance_Compte_Benef").Value
                        Else
                            iBenef_Etab_Id = rowCreance.Cells("Creance_Compte_Benef").Value
                            iBenef_Creance_Id = 0
                        End If

                        ' The source host and mode are passed both as source and as target. A
                        ' result of -1 means failure, which is reported through Erreur and rolls
                        ' back every reassignment saved so far.
                        iReaffect_Id = SauveReaffect(iHoteSource_Id, sHoteSource_Mode, iHoteSource_Id, sHoteSource_Mode, iCreanceSource_Id, iBenef_Etab_Id, iBenef_Creance_Id, dsAvance.Tables(0))

                        If iReaffect_Id = -1 Then
                            Erreur("Réaffectation multiple mal créée pour l'élève " & rowCreance.Cells("Hote_EleNom").Value & " " & rowCreance.Cells("Hote_ElePre").Value)
                            GoTo Fin
                        End If

                        ' Reassignment ids are joined with "¤" and creance ids with ","; both
                        ' lists go to the history record.
                        If sListeReaffect.Length > 0 Then sListeReaffect &= "¤"
                        sListeReaffect &= iReaffect_Id

                        rap.Add(rowCreance.Cells("Hote_EleNom").Value & " " & rowCreance.Cells("Hote_ElePre").Value)

                        ' Annulation
                        If TraitementAnnule Then GoTo Fin

                        ' Mise a du taux de la barre de progression 
                        dTaux = dTaux + (100 / iNbCreanceReaffect)
                        ' Same throttled redraw as in UpdateColonnesBeneficiaires, with the step
                        ' based on eligible creances only.
                        If dTaux > grdCreance.ProgressBar.Position + 1 Then
                            grdCreance.ProgressBar.Position = dTaux
                            grdCreance.ProgressBar.LabelMessage = dTaux.ToString("0.0") & "%"
                        End If

                        If sListeCreance_Id.Length > 0 Then sListeCreance_Id &= ","
                        sListeCreance_Id &= iCreanceSource_Id
                    End If

                    ' Annulation
                    If TraitementAnnule Then GoTo Fin
                Next rowCreance

                ' Set to 100 outright because the summed Decimal steps, such as three steps of
                ' 100/3, can end just below 100.
                dTaux = 100
                grdCreance.ProgressBar.Position = dTaux
                grdCreance.ProgressBar.LabelMessage = dTaux.ToString("0.0") & "%"

                rap.Add("")
                rap.Add(iNbCreanceReaffect & " réaffectations d'avance ont été réalisées avec succès")

                ' The history entry is written only when at least one creance was processed; if
                ' writing it fails, everything rolls back.
                If sListeCreance_Id.Length > 0 Then
                    sMsg = String.Empty
                    sMsg = iNbCreanceReaffect & " réaffectations d'avance ajoutées vers '" & IIf(optBenef.Value = "Compte", cboCompte.Text, cboPeriode.Texte) & "'"
                    If Not InsertSaisieMultipleHisto(Me.Periode_Id, VELRELIA.Global.ELRETRASaisieMultiple.REAFFECT, sMsg, sListeCreance_Id, sListeReaffect) Then GoTo Fin
                End If

                If TraitementAnnule Then GoTo Fin

                ' With no creance processed, the split yields a single empty string, which matches
                ' no id below.
                lstCreance_Id_Reaffect = sListeCreance_Id.Split(",")


                ' The report is shown as a success before the transaction is committed.
                frapport.Succes = True
                frapport.AfficheRapport(rap)

                If TraitementAnnule Then GoTo Fin

                ' Avertir l'utilisateur qu'il y a eu des echecs de réaffectation
                If iNbCreanceErreur > 0 Then
                    ' Answering Yes jumps to Fin, which rolls back every reassignment in the
                    ' transaction.
                    If msgBox.Show(iNbCreanceErreur & " des " & grdCreance.Rows.VisibleRowCount & " créances affichées dans la liste n'ont pas pu effectuer la réaffectation d'avance demandée." & vbCrLf & _
                       "Voulez-vous annuler les réaffectations d'avance faites sur les autres créances ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                        GoTo Fin
                    End If

                    If TraitementAnnule Then GoTo Fin
                End If

                grdCreance.BeginUpdate()

                '----------------
                ' Maj la colonne Reaffect_applique de la liste des créances
                For Each rowModif As DataRow In CType(grdCreance.DataSource, DataSet).Tables("Creance").Rows
                    ' Marks in the bound DataSet each creance whose id, as text, is in the
                    ' processed list; FiltrerReaffectDejaFaite then hides those rows, and
                    ' lstCreanceModifiee reports them.
                    For i As Integer = 0 To lstCreance_Id_Reaffect.Length - 1
                        If lstCreance_Id_Reaffect(i).CompareTo(rowModif("Creance_Id").ToString) = 0 Then
                            rowModif("Reaffect_Applique") = True
                            Exit For
                        End If
                    Next i
                    If TraitementAnnule Then GoTo Fin
                Next rowModif

                grdCreance.EndUpdate()

                FiltrerReaffectDejaFaite()

                If TraitementAnnule Then GoTo Fin

                '-----------------

                If Not BDD.CommitTransaction(False) Then
                    ' If the commit fails, bAnnule stays True and Fin attempts a rollback.
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    bAnnule = False
                    If Not BDD.Close() Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
        End If

' Common exit, reached after the commit or by any jump. StopAnnulation and StopTraitement close
' the processing begun by StartTraitement; a rollback and a close happen only when bAnnule is set.
Fin:
        StopAnnulation()

        If bAnnule Then
            If Not BDD.RollbackTransaction(False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Exit Sub
            End If
            If Not BDD.Close() Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                StopTraitement()
                Exit Sub
            End If
        End If

        grdCreance.ProgressBar.Visible = False
        StopTraitement()
    End Sub

    ''' <summary>
    ''' Checks the destination for the current mode, then checks that every visible advance row has
    ''' a non-negative amount. The first problem found is flagged on its control or cell, and the
    ''' function returns False.
    ''' </summary>
    Private Function IsSaisieValideGrid() As Boolean
        Dim row As UltraGridRow
        Dim rowChild As UltraGridRow

        ' Clears the markers from an earlier attempt so only the current problem is shown.
        ErrorProvider.Clear()
        grdCreance.ClearCellError()

        Select Case optBenef.Value
            Case "Compte"
                If cboCompte.Value Is Nothing Then
                    cboCompte.Focus()
                    ErrorProvider.SetIconAlignment(cboCompte, ErrorIconAlignment.MiddleLeft)
                    ErrorProvider.SetError(cboCompte, "Veuillez sélectionner un compte Lorbevo de destination de la réaffectation")
                    Return False
                End If
                Exit Select
            Case "Creance"
                ' The destination period must differ from the source Periode_Id; OrElse keeps a
                ' null Value out of the comparison.
                If cboPeriode.Value Is Nothing OrElse cboPeriode.Value = _Periode_Id Then
                    cboPeriode.Focus()
                    ErrorProvider.SetIconAlignment(cboPeriode, ErrorIconAlignment.MiddleLeft)
                    ErrorProvider.SetError(cboPeriode, "Veuillez sélectionner une période de destination différente de celle de la source de la réaffectation")
                    Return False
                End If
                Exit Select
            ' Reached when optBenef holds neither "Compte" nor "Creance".
            Case Else
                optBenef.Focus()
                ErrorProvider.SetIconAlignment(optBenef, ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(optBenef, "Veuillez sélectionner un type de destination des réaffectations à effectuer")
                Return False
        End Select

        ' Hidden and filtered rows are skipped, so a bad amount on a row that will not be saved
        ' does not block applying. Zero is accepted and means the type is not moved.
        For Each row In grdCreance.Rows
            If row.IsFilteredOut OrElse row.Hidden Then Continue For
            For Each rowChild In row.ChildBands(0).Rows
                If rowChild.IsFilteredOut OrElse rowChild.Hidden Then Continue For
                If rowChild.Cells("MntReaffectAvance").Value Is Nothing OrElse rowChild.Cells("MntReaffectAvance").Text.Length = 0 OrElse rowChild.Cells("MntReaffectAvance").Value < 0 Then
                    grdCreance.CellFocus(row.Index, rowChild.Cells("MntReaffectAvance").Column.Index, True, "Veuillez indiquer un montant à réaffecter (0 si vous ne voulez pas réaffecter un type d'avance)")
                    Return False
                End If
            Next rowChild
        Next row

        Return True
    End Function

#End Region

End Class
