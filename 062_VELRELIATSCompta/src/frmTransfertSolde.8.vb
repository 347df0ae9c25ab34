' Loads donors and their account balances into a two-level grid for the balance-transfer form, and
' loads one host's beneficiary claim balances into a second grid. SelectListDonateurs2 runs two
' SQL selects into one DataSet: donors first, then each donor's accounts. It links the two by
' Hote_Id so accounts appear as a child band under each donor, then hands the bound grid to
' ModifGridDonateurs, which adds balance and amount columns and fills them from GetSoldeCompte.
' ModifGridDonateurs2 does the same fill directly on grid cells and then filters out non-positive
' balances. Long steps check TraitementAnnule, so a cancellation stops the work between stages.
Imports System.Data.SqlClient

Imports System.Text
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Global.Constantes
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global.Autorisation
Imports VELRELIA.Global.ELRETRA
Imports VELRELIA.TSCompta.frmTransfertSolde
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

Partial Public Class frmTransfertSolde
    Inherits FormTS


#Region "Remplissage des grilles"

#Region "Partie donateurs"

    ''' <summary>
    ''' Remplie le grid des donateurs
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectListDonateurs2()
        ' Receives two tables, Donateurs and Compte; both must load before the relation between
        ' them can be built.
        Dim dtsListDonateurs As New DataSet()
        Dim dtrClientFiltre As DataRelation
        Dim sRequete As String
        Dim sCompteId As String = String.Empty

        ' The wait cursor stays until the Suite label, which is reached after a query error, a
        ' cancellation or a normal load.
        Cursor.Current = Curseur(Curseurs.Attendre)

        'Donateurs
        sRequete = "  SELECT DISTINCT TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre,"
        sRequete = sRequete & " TSF_Hote.Hote_Mode, TSF_Division.Division_Divcod"
        sRequete = sRequete & " FROM TSF_Hote"
        sRequete = sRequete & "	INNER JOIN TSC_Journal ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id"
        sRequete = sRequete & "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        sRequete = sRequete & " WHERE"
        ' With no rows in grdCompte there is no id list to put in IN (...), so a single fixed id
        ' comparison keeps the WHERE clause valid.
        If grdCompte.Rows.Count = 0 Then
            sRequete = sRequete & " TSC_Journal.Compte_Id = " & -99 & " "
        Else
            ' Valeur gives the selected account ids as text placed inside IN (...), e.g. "3,7"
            ' gives "Compte_Id IN (3,7)"; with nothing selected, AllValeur supplies every row
            ' instead.
            sCompteId = grdCompte.Valeur
            'Si il n'y a aucune sélection on prend toutes les lignes
            If sCompteId = String.Empty Then sCompteId = grdCompte.AllValeur
            sRequete = sRequete & " TSC_Journal.Compte_Id IN (" & sCompteId & ") "
        End If
        ' WhereValue is appended straight after the account condition, so any text it returns has
        ' to start with its own connector.
        sRequete = sRequete & filterDonateurs.WhereValue
        sRequete = sRequete & " AND TSF_Hote.Etab_Id IN (" & GetListEtab() & ") "
        sRequete = sRequete & " ORDER BY TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre "
        ' ExecuteSelect fills the named table of dtsListDonateurs; on failure the error is shown
        ' and the account query is skipped.
        If Not BDD.ExecuteSelect(sRequete, "Donateurs", dtsListDonateurs) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Compte
            sRequete = "  SELECT DISTINCT TSF_Hote.Hote_Id, TSC_Journal.Compte_Id,"
            sRequete = sRequete & " (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib"
            sRequete = sRequete & " FROM TSF_Hote"
            sRequete = sRequete & "	INNER JOIN TSC_Journal ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
            sRequete = sRequete & "	INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
            sRequete = sRequete & " WHERE"
            If grdCompte.Rows.Count = 0 Then
                sRequete = sRequete & " TSC_Journal.Compte_Id = " & -99 & " "
            Else
                sCompteId = grdCompte.Valeur
                'Si il n'y a aucune sélection on prend toutes les lignes
                If sCompteId = String.Empty Then sCompteId = grdCompte.AllValeur
                sRequete = sRequete & " TSC_Journal.Compte_Id IN (" & sCompteId & ") "
            End If
            sRequete = sRequete & filterDonateurs.WhereValue
            sRequete = sRequete & " AND TSF_Hote.Etab_Id IN (" & GetListEtab() & ") "
            sRequete = sRequete & " ORDER BY Compte_Lib "
            If Not BDD.ExecuteSelect(sRequete, "Compte", dtsListDonateurs) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' relA makes Compte rows children of Donateurs rows by Hote_Id, which the grid
                ' shows as Bands(1) under Bands(0); created with constraints, it needs each
                ' Hote_Id once in Donateurs and a parent for every Compte row.
                dtrClientFiltre = New DataRelation("relA", dtsListDonateurs.Tables("Donateurs").Columns("Hote_Id"), dtsListDonateurs.Tables("Compte").Columns("Hote_Id"))
                dtsListDonateurs.Relations.Add(dtrClientFiltre)
                ' On cancellation the grid is left unbound and control jumps straight to the
                ' cleanup at Suite.
                If TraitementAnnule Then GoTo Suite
                ' BeginUpdate and EndUpdate bracket binding and formatting so the grid repaints
                ' once at the end.
                grdDonateurs.BeginUpdate()
                grdDonateurs.DataSource = dtsListDonateurs
                grdDonateurs.DataBind()
                ' Clearing sorted columns in both bands keeps the row order given by the two ORDER
                ' BY clauses.
                grdDonateurs.Bands(0).SortedColumns.Clear()
                grdDonateurs.Bands(1).SortedColumns.Clear()
                ModifGridDonateurs()
                grdDonateurs.EndUpdate()
            End If
        End If
' Common cleanup for every path: hides the progress bar that ModifGridDonateurs may leave visible
' when it exits early, restores the cursor and ends the running treatment.
Suite:
        grdDonateurs.ProgressBar.Visible = False
        Cursor.Current = Curseur(Curseurs.Defaut)
        StopTraitement()
    End Sub

    ''' <summary>
    ''' Remplie le grid des donateurs
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ModifGridDonateurs()
        ' Bands(0) holds donors and Bands(1) their accounts, so the grid must already be bound to
        ' a DataSet with a parent-child relation.
        Dim BandDonateur As Infragistics.Win.UltraWinGrid.UltraGridBand = grdDonateurs.Bands(0)
        Dim BandCompte As Infragistics.Win.UltraWinGrid.UltraGridBand = grdDonateurs.Bands(1)
        Dim ugColDon As UltraGridColumn
        Dim count As Decimal
        Dim dtrRow As DataRow
        Dim dtaRs As DataTable
        Dim dtaEnr As DataRow

        'Ajout les 4 colonnes non liée (Solde,Montant)
        Dim dtaDonc As DataTable = CType(grdDonateurs.DataSource, DataSet).Tables("HoteCompte")
        dtaDonc.Columns.Add("solde", GetType(String))
        dtaDonc.Columns.Add("solde_num", GetType(Integer))
        dtaDonc.Columns.Add("montant", GetType(String))
        dtaDonc.Columns.Add("montant_num", GetType(Integer))

        ' Drops unbound columns left from an earlier binding before the donor band gets its four
        ' unbound columns.
        BandDonateur.Columns.ClearUnbound()
        BandCompte.Columns.ClearUnbound()

        'Liaison des colonnes par rapport à la table DataTable
        BandDonateur.Columns.Add("solde")
        BandDonateur.Columns.Add("solde_num")
        BandDonateur.Columns.Add("montant")
        BandDonateur.Columns.Add("montant_num")

        If TraitementAnnule Then Exit Sub
        ' Captions come from rmLibelle keyed as Me.Name, a dot and the column key; every existing
        ' column starts read-only.
        For Each ugColDon In BandDonateur.Columns
            ugColDon.Header.Caption = rmLibelle.GetString(Me.Name & "." & ugColDon.Key)
            ugColDon.CellActivation = Activation.NoEdit
        Next
        For Each ugColDon In BandCompte.Columns
            ugColDon.Header.Caption = rmLibelle.GetString(Me.Name & "." & ugColDon.Key)
            ugColDon.CellActivation = Activation.NoEdit
        Next
        If TraitementAnnule Then Exit Sub
        'Colonne chkSelect
        BandDonateur.Columns.Add("select", "")
        BandDonateur.Columns("select").DataType = GetType(Boolean)
        BandDonateur.Columns("select").Header.VisiblePosition = 1
        BandDonateur.Columns("select").CellActivation = Activation.AllowEdit

        ' In the account band, Montant is the one editable data cell; the donor band's Montant
        ' stays read-only.
        BandCompte.Columns("montant").CellActivation = Activation.AllowEdit

        'Radiation des colonnes 
        BandDonateur.Columns("Hote_Id").Hidden = True
        BandDonateur.Columns("Hote_Mode").Hidden = True
        BandDonateur.Columns("Solde_Num").Hidden = True
        BandDonateur.Columns("Montant_Num").Hidden = True

        BandCompte.Columns("Hote_Id").Hidden = True
        BandCompte.Columns("Solde_Num").Hidden = True
        BandCompte.Columns("Montant_Num").Hidden = True
        BandCompte.Columns("Compte_Id").Hidden = True

        'Mise en forme de la grille
        BandDonateur.Columns("Solde").CellAppearance.TextHAlign = HAlign.Right
        BandDonateur.Columns("Solde_Num").DataType = GetType(Int32)
        BandDonateur.Columns("Montant").CellAppearance.TextHAlign = HAlign.Right
        BandDonateur.Columns("Montant_Num").DataType = GetType(Int32)

        BandCompte.Columns("Solde").CellAppearance.TextHAlign = HAlign.Right
        BandCompte.Columns("Montant").CellAppearance.TextHAlign = HAlign.Right
        ' The mask takes up to four integer digits and two decimals; IncludeLiterals keeps the
        ' decimal point in the cell value.
        BandCompte.Columns("Montant").MaskInput = "nnnn.nn"

        BandCompte.Columns("Montant").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        BandCompte.Columns("Montant").CellActivation = Activation.AllowEdit
        BandCompte.Columns("Montant").CellAppearance.BackColor = Color.LightGreen

        'Ordre des colonnes
        BandDonateur.Columns("Solde").Header.VisiblePosition = 6
        BandDonateur.Columns("Montant").Header.VisiblePosition = 7

        grdDonateurs.RowSelectors = DefaultableBoolean.False
        ' Shown during the per-donor loop below; it is hidden at the end here, or by the caller
        ' after an early exit.
        grdDonateurs.ProgressBar.Visible = True

        If TraitementAnnule Then Exit Sub
        ' For each donor row the loop walks every row of the Compte table; a donor-account pair
        ' with no HoteCompte row gets a new row with zero balance and amount, while an existing
        ' row is refreshed from GetSoldeCompte.
        dtaRs = CType(grdDonateurs.DataSource, DataSet).Tables("Compte")
        For Each oRow As UltraGridRow In grdDonateurs.Rows

            Dim Solde_Compte As Integer = 0
            Dim Solde_Hote As Integer = 0
            For Each dtrRow In dtaRs.Rows
                ' The filter is built by concatenation, e.g. donor 12 and account 3 give "Hote_Id
                ' = 12 AND Compte_Id = 3"; only the first match is used.
                Dim Du As DataRow() = dtaDonc.Select("Hote_Id = " & oRow.Cells("Hote_Id").Value & " AND Compte_Id = " & dtrRow("Compte_Id"))
                If Du.Length = 0 Then
                    dtaEnr = dtaDonc.NewRow

                    ' Reset so a newly created pair adds 0 to the donor total.
                    Solde_Compte = 0
                    dtaEnr("Hote_Id") = oRow.Cells("Hote_Id").Value
                    dtaEnr("Compte_Id") = dtrRow("Compte_Id")
                    dtaEnr("Compte_Lib") = dtrRow("Compte_Lib")
                    dtaEnr("Solde") = AmountToDecimal(Solde_Compte)
                    dtaEnr("Solde_Num") = Solde_Compte
                    dtaEnr("Montant") = Solde_Compte
                    dtaEnr("Montant_Num") = Solde_Compte
                    dtaDonc.Rows.Add(dtaEnr)
                Else
                    dtaEnr = Du(0)
                    ' Argument order is account id first, then donor id.
                    Solde_Compte = GetSoldeCompte(dtrRow("Compte_Id"), oRow.Cells("Hote_Id").Value)
                    dtaEnr("Hote_Id") = oRow.Cells("Hote_Id").Value
                    dtaEnr("Compte_Id") = dtrRow("Compte_Id")
                    dtaEnr("Compte_Lib") = dtrRow("Compte_Lib")
                    dtaEnr("Solde") = AmountToDecimal(Solde_Compte)
                    dtaEnr("Solde_Num") = Solde_Compte
                    ' The proposed amount equals the balance only when it is positive, e.g.
                    ' balance -1500 gives Montant 0 and Montant_Num 0, while 2500 gives the
                    ' formatted Solde and 2500.
                    dtaEnr("Montant") = IIf(Solde_Compte <= 0, 0, dtaEnr("Solde"))
                    dtaEnr("Montant_Num") = IIf(Solde_Compte <= 0, 0, Solde_Compte)
                End If
                ' The donor total sums signed balances, so accounts at 3000 and -1000 give 2000.
                Solde_Hote += Solde_Compte

                If TraitementAnnule Then Exit Sub
            Next
            ' The donor row shows its total balance and starts with an amount of 0.
            oRow.Cells("Solde").Value = AmountToDecimal(Solde_Hote)
            oRow.Cells("Solde_Num").Value = Solde_Hote
            oRow.Cells("Montant").Value = AmountToDecimal(0)
            oRow.Cells("Montant_Num").Value = 0
            ' Each donor adds 100 divided by the row count, e.g. with 8 donors the label reads
            ' 12.5%, 25.0% and so on up to 100.0%; with no rows the loop body never runs, so there
            ' is no division by zero.
            count += 100 / (grdDonateurs.Rows.Count)
            grdDonateurs.ProgressBar.Position = CInt(count)
            grdDonateurs.ProgressBar.LabelMessage = count.ToString("0.0") & "%"
            If TraitementAnnule Then Exit Sub
        Next
        grdDonateurs.ProgressBar.Visible = False

        grdDonateurs.AllowColSizing = AllowColSizing.Free

        'Mise en forme de la grille
        BandDonateur.Columns("Select").MinWidth = 30
        BandDonateur.Columns("Select").MaxWidth = 30
        BandDonateur.Columns("Hote_EleNom").Width = 120
        BandDonateur.Columns("Hote_ElePre").Width = 120
        BandDonateur.Columns("Division_Divcod").Width = 60
        BandDonateur.Columns("Solde").Width = 60
        BandDonateur.Columns("Montant").Width = 60

        BandCompte.Columns("Compte_Lib").Width = 313
        BandCompte.Columns("Solde").Width = 60
        BandCompte.Columns("Montant").Width = 60

        grdDonateurs.AutoFitStyle = AutoFitStyle.None

        If TraitementAnnule Then Exit Sub
        ' Commits pending cell edits to the data source before search and selection are set up.
        grdDonateurs.UpdateData()
        If TraitementAnnule Then Exit Sub
        ' Search works on the last-name column, and the Select checkbox column is registered with
        ' the grid for row selection.
        grdDonateurs.ColToSearch = "Hote_EleNom"
        grdDonateurs.SetSelectColonne("Select")
        grdDonateurs.Pyjama()
        If TraitementAnnule Then Exit Sub

    End Sub

    ''' <summary>
    ''' Remplie le grid des donateurs
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ModifGridDonateurs2()
        ' Same layout as ModifGridDonateurs, but the four balance and amount columns are unbound
        ' columns in both bands, filled directly in grid cells; the DataSet is left unchanged.
        Dim BandDonateur As Infragistics.Win.UltraWinGrid.UltraGridBand = grdDonateurs.Bands(0)
        Dim BandCompte As Infragistics.Win.UltraWinGrid.UltraGridBand = grdDonateurs.Bands(1)
        Dim ugColDon As UltraGridColumn
        Dim count As Decimal
        Dim dtrRowDon As UltraGridRow
        Dim dtrRowCpt As UltraGridRow
        Dim Solde_Compte As Integer
        Dim Solde_Hote As Integer

        'Ajout les 4 colonnes non liée (Solde,Montant)
        BandDonateur.Columns.ClearUnbound()
        BandCompte.Columns.ClearUnbound()
        BandDonateur.Columns.Add("solde")
        BandDonateur.Columns.Add("solde_num")
        BandDonateur.Columns.Add("montant")
        BandDonateur.Columns.Add("montant_num")
        BandCompte.Columns.Add("solde")
        BandCompte.Columns.Add("solde_num")
        BandCompte.Columns.Add("montant")
        BandCompte.Columns.Add("montant_num")

        If TraitementAnnule Then Exit Sub
        For Each ugColDon In BandDonateur.Columns
            ugColDon.Header.Caption = rmLibelle.GetString(Me.Name & "." & ugColDon.Key)
            ugColDon.CellActivation = Activation.NoEdit
        Next
        For Each ugColDon In BandCompte.Columns
            ugColDon.Header.Caption = rmLibelle.GetString(Me.Name & "." & ugColDon.Key)
            ugColDon.CellActivation = Activation.NoEdit
        Next
        If TraitementAnnule Then Exit Sub
        'Colonne chkSelect
        BandDonateur.Columns.Add("select", "")
        BandDonateur.Columns("select").DataType = GetType(Boolean)
        BandDonateur.Columns("select").Header.VisiblePosition = 1
        BandDonateur.Columns("select").CellActivation = Activation.AllowEdit

        BandCompte.Columns("montant").CellActivation = Activation.AllowEdit

        'Radiation des colonnes 
        BandDonateur.Columns("Hote_Id").Hidden = True
        BandDonateur.Columns("Hote_Mode").Hidden = True
        BandDonateur.Columns("Solde_Num").Hidden = True
        BandDonateur.Columns("Montant_Num").Hidden = True

        BandCompte.Columns("Hote_Id").Hidden = True
        BandCompte.Columns("Solde_Num").Hidden = True
        BandCompte.Columns("Montant_Num").Hidden = True
        BandCompte.Columns("Compte_Id").Hidden = True

        'Mise en forme de la grille
        BandDonateur.Columns("Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandDonateur.Columns("Solde_Num").DataType = GetType(Int32)
        BandDonateur.Columns("Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandDonateur.Columns("Montant_Num").DataType = GetType(Int32)

        BandCompte.Columns("Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandCompte.Columns("Solde_Num").DataType = GetType(Int32)
        BandCompte.Columns("Montant").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandCompte.Columns("Montant_Num").DataType = GetType(Int32)
        BandCompte.Columns("Montant").MaskInput = "nnnn.nn"

        BandCompte.Columns("Montant").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        BandCompte.Columns("Montant").CellActivation = Activation.AllowEdit
        BandCompte.Columns("Montant").CellAppearance.BackColor = Color.LightGreen

        'Ordre des colonnes
        BandDonateur.Columns("Solde").Header.VisiblePosition = 6
        BandDonateur.Columns("Montant").Header.VisiblePosition = 7

        grdDonateurs.RowSelectors = DefaultableBoolean.False
        grdDonateurs.ProgressBar.Visible = True

        'Remplie la grille
        If TraitementAnnule Then Exit Sub

        'Chaque ligne du grid de donnée
        For Each dtrRowDon In grdDonateurs.Rows
            Solde_Compte = 0
            Solde_Hote = 0
            'Chaque ligne du fils
            For Each dtrRowCpt In dtrRowDon.ChildBands(0).Rows
                ' Uses the account row's own Hote_Id, which matches its parent donor through the
                ' relation.
                Solde_Compte = GetSoldeCompte(dtrRowCpt.Cells("Compte_Id").Value, dtrRowCpt.Cells("Hote_Id").Value)
                dtrRowCpt.Cells("Solde").Value = AmountToDecimal(Solde_Compte)
                dtrRowCpt.Cells("Solde_Num").Value = Solde_Compte
                dtrRowCpt.Cells("Montant").Value = dtrRowCpt.Cells("Solde").Value
                dtrRowCpt.Cells("Montant_Num").Value = Solde_Compte
                Solde_Hote += Solde_Compte
                If TraitementAnnule Then Exit Sub
            Next
            ' The donor gets the signed sum of its account balances and an amount of 0.
            dtrRowDon.Cells("Solde").Value = AmountToDecimal(Solde_Hote)
            dtrRowDon.Cells("Solde_Num").Value = Solde_Hote
            dtrRowDon.Cells("Montant").Value = AmountToDecimal(0)
            dtrRowDon.Cells("Montant_Num").Value = 0
            ' Progress advances by 100 divided by the donor count, as in ModifGridDonateurs.
            count += 100 / (grdDonateurs.Rows.Count)
            grdDonateurs.ProgressBar.Position = CInt(count)
            grdDonateurs.ProgressBar.LabelMessage = count.ToString("0.0") & "%"
            If TraitementAnnule Then Exit Sub
        Next
        grdDonateurs.ProgressBar.Visible = False

        grdDonateurs.AllowColSizing = AllowColSizing.Free

        'Mise en forme de la grille
        BandDonateur.Columns("Select").MinWidth = 30
        BandDonateur.Columns("Select").MaxWidth = 30
        BandDonateur.Columns("Hote_EleNom").Width = 120
        BandDonateur.Columns("Hote_ElePre").Width = 120
        BandDonateur.Columns("Division_Divcod").Width = 60
        BandDonateur.Columns("Solde").Width = 60
        BandDonateur.Columns("Montant").Width = 60

        BandCompte.Columns("Compte_Lib").Width = 313
        BandCompte.Columns("Solde").Width = 60
        BandCompte.Columns("Montant").Width = 60

        grdDonateurs.AutoFitStyle = AutoFitStyle.None

        If TraitementAnnule Then Exit Sub
        grdDonateurs.UpdateData()
        ' Filters on Solde_Num > 0 hide donors and accounts with a zero or negative balance; a
        ' donor with accounts at 500 and -800 totals -300 and is hidden, even though its 500
        ' account would pass.
        BandCompte.Override.RowFilterMode = RowFilterMode.AllRowsInBand
        BandCompte.ColumnFilters("Solde_Num").FilterConditions.Add(FilterComparisionOperator.GreaterThan, 0)
        BandDonateur.Override.RowFilterMode = RowFilterMode.AllRowsInBand
        BandDonateur.ColumnFilters("Solde_Num").FilterConditions.Add(FilterComparisionOperator.GreaterThan, 0)
        If TraitementAnnule Then Exit Sub
        grdDonateurs.ColToSearch = "Hote_EleNom"
        grdDonateurs.SetSelectColonne("Select")
        grdDonateurs.Pyjama()
        If TraitementAnnule Then Exit Sub

    End Sub

    ''' <summary>
    ''' Initialisation du grid des donateurs
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitGridDonateurs(ByVal RazGrille As Boolean)

        ' With RazGrille False the grid keeps its rows and only the total, button and counter are
        ' reset.
        If RazGrille Then grdDonateurs.Clear()
        ' The total shows a formatted zero, and the regroup button is disabled.
        lblTotalRegroupement.Text = AmountToDecimal("0")
        cmdRegrouper.Enabled = False
        grdDonateurs.NbSelect = 0
    End Sub

#End Region

#Region "Partie Créance beneficiaire"

    ''' <summary>
    ''' Remplie le grid des créances beneficiaires
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectListeCreanceBeneficiaire()
        Dim dtsListCreance As DataSet = New DataSet
        Dim sHote_Id As String

        sHote_Id = _Hote_Id
        ' Loads the beneficiary claim balances for the current _Hote_Id, passing Nothing as the
        ' second argument and False as the last.
        dtsListCreance = GetListeSoldeCreance(_Hote_Id, Nothing, TypeSoldeCreance.CreanceBeneficiaire, False)
        grdCreanceBeneficiaire.BeginUpdate()
        grdCreanceBeneficiaire.DataSource = dtsListCreance
        ' Pyjama runs before ModifGridCreanceBeneficiaire, inside the same BeginUpdate and
        ' EndUpdate pair.
        grdCreanceBeneficiaire.Pyjama()
        ModifGridCreanceBeneficiaire()
        grdCreanceBeneficiaire.EndUpdate()

    End Sub

    ''' <summary>
    ''' Remplie le grid des créances beneficiaires
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ModifGridCreanceBeneficiaire()

        ' Needs band 0 to contain the Hote_Id, Periode_Id, Creance_Id, Compte_Id, Creance_Lib,
        ' SoldeCreance and SoldeCreance_Num columns, because each is looked up by key below.
        Dim BandBeneficiaire As Infragistics.Win.UltraWinGrid.UltraGridBand = grdCreanceBeneficiaire.Bands(0)
        Dim ugColBen As UltraGridColumn

        'Raz du titre des colonnes
        For Each ugColBen In BandBeneficiaire.Columns
            ugColBen.Header.Caption = rmLibelle.GetString(Me.Name & "." & ugColBen.Key)
        Next

        ' SoldeCreance_Num is hidden, but the filter below still applies to it.
        BandBeneficiaire.Columns("Hote_Id").Hidden = True
        BandBeneficiaire.Columns("Periode_Id").Hidden = True
        BandBeneficiaire.Columns("Creance_Id").Hidden = True
        BandBeneficiaire.Columns("Compte_Id").Hidden = True
        BandBeneficiaire.Columns("SoldeCreance_Num").Hidden = True

        grdCreanceBeneficiaire.AllowColSizing = AllowColSizing.Free

        'Mise en forme de la grille
        BandBeneficiaire.Columns("Creance_Lib").Width = 135
        BandBeneficiaire.Columns("SoldeCreance").Width = 70
        BandBeneficiaire.Columns("SoldeCreance").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ' The filter follows chkRegroupementOnlyNonSoldees, and the Count checks stop conditions
        ' from piling up on repeat calls. When checked, a SoldeCreance_Num <> 0 condition is added
        ' once, hiding a claim at 0 while keeping -50 and 50. When unchecked, that single
        ' condition is removed.
        If chkRegroupementOnlyNonSoldees.Checked Then
            If grdCreanceBeneficiaire.Bands(0).ColumnFilters("SoldeCreance_Num").FilterConditions.Count = 0 Then
                grdCreanceBeneficiaire.Bands(0).Override.RowFilterMode = RowFilterMode.AllRowsInBand

                grdCreanceBeneficiaire.Bands(0).ColumnFilters("SoldeCreance_Num").FilterConditions.Add(FilterComparisionOperator.NotEquals, 0)
            End If
        Else
            If grdCreanceBeneficiaire.Bands(0).ColumnFilters("SoldeCreance_Num").FilterConditions.Count = 1 Then
                grdCreanceBeneficiaire.Bands(0).ColumnFilters("SoldeCreance_Num").FilterConditions.RemoveAt(0)
            End If
        End If
        ' Commits pending cell edits to the bound data after the filter changes.
        grdCreanceBeneficiaire.UpdateData()

    End Sub

#End Region

#End Region


End Class
