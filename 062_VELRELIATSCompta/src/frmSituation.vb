' Shows, for one accounting account, each host's balance as of a chosen date, lets the user narrow
' the list by a comparison on that balance, totals it, and prints it. Changing the account,
' period, date or host filter only empties the grid and shows the Apply button. Apply runs
' SelectSolde, which loads the hosts with one SQL query if the grid is empty, puts the balance
' filter on the hidden numeric column, and then sums the rows that remain visible. Printing takes
' the rows the grid currently shows, writes them to an XML file and passes that file to a Crystal
' report form. The flag TraitementAnnule is shared with the processing started by StartTraitement,
' and a reset follows any step that sees it set.
Imports System.IO
Imports System.Convert
Imports System.Math
Imports System.Resources
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Conversion.Convert

Partial Public Class frmSituation
    Inherits Forms.FormTS

#Region "Declarations"
    ''' <summary>
    ''' Column captions are looked up here under the key "form name.column key" in ModifGridHote;
    ''' message texts come from rmMessage.
    ''' </summary>
    Private rmLibelle As New ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMessage As New ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' The numeric values are the codes stored in cboFiltreSolde. GetValues lists them in ascending
    ''' order, so Tous (0) becomes the first row and the default selection.
    ''' </summary>
    Private Enum FiltreSolde
        Tous = 0
        Egal = 1
        Superieur = 2
        SuperieurEgal = 3
        Inferieur = 4
        InferieurEgal = 5
        Different = 6
        Compris = 7
    End Enum
#End Region

#Region "IHM"

#Region "Evènements Controls"
    Private Sub filterHote_SelectChanged() Handles filterHote.SelectChanged
        InitGridHote()
    End Sub
    Private Sub cboCompte_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboCompte.RowSelected
        ' The period combo appears only when the account belongs to the rights-constated
        ' application. Its visibility later decides both the joins in SelectListeHote and whether
        ' the period goes into the print title.
        cboPeriode.Visible = IsCompteDroitsConstates(CInt(cboCompte.Value))
        lblTitrePeriode.Visible = cboPeriode.Visible

        InitGridHote()
    End Sub
    Private Sub cboPeriode_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboPeriode.RowSelected
        InitGridHote()
    End Sub
    ''' <summary>
    ''' This handler has no Handles clause and is attached in SelectListeFiltreSolde. The grid is
    ''' filtered again only when rows are already loaded; otherwise the new criterion waits for
    ''' Apply.
    ''' </summary>
    Private Sub cboFiltreSolde_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
        If grdHote.Rows.Count > 0 Then
            SelectSolde()
        End If
        ModeControlFiltre()
    End Sub
    ''' <summary>
    ''' Both bound boxes share this handler, so editing either bound filters the loaded rows again
    ''' at once.
    ''' </summary>
    Private Sub txtFiltreSolde1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFiltreSolde1.ValueChanged, txtFiltreSolde2.ValueChanged
        If grdHote.Rows.Count > 0 Then
            SelectSolde()
        End If
    End Sub
    Private Sub dtDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtDate.ValueChanged
        InitGridHote()
    End Sub
#End Region

#Region "Evènements Boutons"
    Private Sub cmdAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        ' SelectSolde runs under the shared processing with the grid's progress bar. The button
        ' stays hidden until an input change calls InitGridHote again.
        StartTraitement(AddressOf SelectSolde, grdHote.ProgressBar)

        cmdAppliquer.Visible = False
    End Sub
    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        Dim dsSituation As DataSet
        Dim htParams As Hashtable
        Dim FileName As String
        Dim NumChap As Integer

        Cursor.Current = Curseur(Affichage.Curseurs.Attente)

        ' The file is always named after the chapter number, giving EditionDir\2005.xml. That same
        ' number is passed to PrintEtat, so the report and the data file are paired by it.
        FileName = Variables.EditionDir & "\"
        dsSituation = EditionSituationCompte()
        NumChap = 2005

        'Déclaration paramètres
        htParams = New Hashtable
        htParams.Add("bUseStagiaire", CBool(ListParametre("UseStagiaire").Parametre_Valeur))

        FileName &= NumChap.ToString & ".xml"
        ' EditionSituationCompte copies only the visible rows, so an active balance filter that
        ' hides every row also leads to this "no data" message.
        If dsSituation Is Nothing OrElse dsSituation.Tables(0).Rows.Count = 0 Then
            MessageBox.Show(rmMessage.GetString("frmSituation.MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Try
                ' An older file is removed first so the written file holds only this run's rows.
                ' The schema is included in the XML.
                If File.Exists(FileName) Then File.Delete(FileName)
                dsSituation.WriteXml(FileName, System.Data.XmlWriteMode.WriteSchema)

                Dim Crystal As New Crystal.frmCrystal
                Dim Texte As String
                Dim HoteEtabCombo As ControlsLook.TS_ComboEtab

                'Setup du Texte
                Texte = "SITUATION DU COMPTE " & vbCrLf & cboCompte.Text.ToUpper & vbCrLf

                ' A period value of 0 stands for all periods, so the period line is added only for
                ' a specific period of a rights-constated account.
                If cboPeriode.Visible AndAlso cboPeriode.Value <> 0 Then
                    Texte &= "PERIODE " & cboPeriode.Texte & vbCrLf
                End If

                Texte &= " AU " & CType(dtDate.Value, Date).ToShortDateString

                'HoteEtabCombo
                HoteEtabCombo = New ControlsLook.TS_ComboEtab
                ' A separate establishment combo is created and initialised only to read its
                ' default value, which is passed to the report.
                HoteEtabCombo.Init()

                'On appel l'impression
                Crystal.PrintEtat(NumChap, CInt(HoteEtabCombo.Value), Texte, filterHote.WhereValueToText, htParams)
                Crystal.ShowDialog()
                Crystal.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        Cursor.Current = Curseur(Affichage.Curseurs.Normal)
    End Sub
#End Region

#End Region

#Region "Print"
    ''' <summary>
    ''' Builds the print data from what the grid shows, not from its data source. Filtered-out rows
    ''' are skipped, and rows keep their display order. The table takes the bound table's schema
    ''' under the name Table1.
    ''' </summary>
    Private Function EditionSituationCompte() As DataSet
        Dim dsSituationCompte As DataSet
        Dim drSituationCompte As DataRow
        Dim GridRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim index1, index2 As Integer

        'Création du DataSet
        dsSituationCompte = New DataSet("Situation")

        'Ajout de la Table
        dsSituationCompte.Tables.Add(CType(grdHote.DataSource, DataSet).Tables(0).Clone)
        'Renomme la table
        dsSituationCompte.Tables(0).TableName = "Table1"

        For index1 = 0 To grdHote.Rows.VisibleRowCount - 1
            GridRow = grdHote.Rows.GetRowAtVisibleIndex(index1)

            'Insertion des valeurs
            drSituationCompte = dsSituationCompte.Tables(0).NewRow
            For index2 = 0 To grdHote.Bands(0).Columns.Count - 1
                ' Cells are copied by position, so this relies on band 0 having its columns in the
                ' same order as the cloned table, the computed Solde column included.
                drSituationCompte(index2) = GridRow.Cells(index2).Value
            Next
            dsSituationCompte.Tables(0).Rows.Add(drSituationCompte)
        Next

        Return dsSituationCompte
    End Function
#End Region

#Region "Methodes"

    ''' <summary>
    ''' Filters are cleared before FiltreHote adds new conditions, so applying the filter again
    ''' replaces the previous criterion instead of adding to it.
    ''' </summary>
    Private Sub SelectSolde()
        'Modif Grid
        grdHote.BeginUpdate()
        If grdHote.Bands(0).Columns.Count > 0 Then
            grdHote.Bands(0).ColumnFilters.ClearAllFilters()
        End If

        ' The hosts are queried only when the grid is empty. A change of filter alone therefore
        ' reuses the loaded balances, while InitGridHote clearing the grid forces a new query.
        If grdHote.Rows.Count = 0 Then SelectListeHote()
        ' After each step a cancel request resets the grid and totals, so no half-filtered result
        ' or stale total stays on screen.
        If TraitementAnnule Then
            AnnulationSelectSolde()
            Exit Sub
        End If

        FiltreHote()
        If TraitementAnnule Then
            AnnulationSelectSolde()
            Exit Sub
        End If

        CalculTotal()
        If TraitementAnnule Then
            AnnulationSelectSolde()
            Exit Sub
        End If

        grdHote.EndUpdate()

        cmdImprimer.Enabled = True
        StopTraitement()
    End Sub
    ''' <summary>
    ''' Solde_Num holds amounts in hundredths, as the Solde column divides it by 100. Negative
    ''' balances are added to the debit total and positive ones to the credit total. For example,
    ''' rows 1500, -300 and 0 give debit -300, credit 1500 and total 1200.
    ''' </summary>
    Private Sub CalculTotal()
        Dim iSolde As Integer
        Dim gRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim TotalSoldeCredit As Integer
        Dim TotalSoldeDebit As Integer
        Dim TotalSolde As Integer

        TotalSoldeDebit = 0
        TotalSoldeCredit = 0
        TotalSolde = 0
        iSolde = 0

        For Each gRow In grdHote.Rows
            If Not gRow.IsFilteredOut Then
                iSolde = gRow.Cells("Solde_Num").Value
                TotalSoldeDebit += IIf(iSolde > 0, 0, iSolde)
                TotalSoldeCredit += IIf(iSolde > 0, iSolde, 0)
                TotalSolde += iSolde
            End If

            ' A cancel request ends the sum and leaves the total boxes unchanged.
            If TraitementAnnule Then Exit Sub
        Next
        txtTotalSoldeDebit.Text = AmountToDecimal(TotalSoldeDebit)
        txtTotalSoldeCredit.Text = AmountToDecimal(TotalSoldeCredit)
        txtTotal.Text = AmountToDecimal(TotalSolde)
    End Sub
    ''' <summary>
    ''' The bounds are converted with AmountToInteger so they compare in the same unit as the hidden
    ''' Solde_Num column. With Tous no condition is added, so every row stays visible.
    ''' </summary>
    Private Sub FiltreHote()
        Dim iSoldeInf, iSoldeSup As Integer

        If cboFiltreSolde.Value <> FiltreSolde.Tous Then
            iSoldeInf = AmountToInteger(txtFiltreSolde1.Value)
            ' The second bound is read only when its box is visible, which ModeControlFiltre
            ' allows only for Compris, the one case that uses it.
            If txtFiltreSolde2.Visible Then
                iSoldeSup = AmountToInteger(txtFiltreSolde2.Value)
            End If

            Select Case CInt(cboFiltreSolde.Value)
                Case FiltreSolde.Egal
                    grdHote.Bands(0).ColumnFilters("Solde_Num").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.Equals, iSoldeInf)
                Case FiltreSolde.Superieur
                    grdHote.Bands(0).ColumnFilters("Solde_Num").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.GreaterThan, iSoldeInf)
                Case FiltreSolde.SuperieurEgal
                    grdHote.Bands(0).ColumnFilters("Solde_Num").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.GreaterThanOrEqualTo, iSoldeInf)
                Case FiltreSolde.Inferieur
                    grdHote.Bands(0).ColumnFilters("Solde_Num").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.LessThan, iSoldeInf)
                Case FiltreSolde.InferieurEgal
                    grdHote.Bands(0).ColumnFilters("Solde_Num").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.LessThanOrEqualTo, iSoldeInf)
                Case FiltreSolde.Different
                    grdHote.Bands(0).ColumnFilters("Solde_Num").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.NotEquals, iSoldeInf)
                ' The range includes both ends: the first box is the lower bound and the second
                ' box the upper bound.
                Case FiltreSolde.Compris
                    grdHote.Bands(0).ColumnFilters("Solde_Num").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.GreaterThanOrEqualTo, iSoldeInf)
                    grdHote.Bands(0).ColumnFilters("Solde_Num").FilterConditions.Add(Infragistics.Win.UltraWinGrid.FilterComparisionOperator.LessThanOrEqualTo, iSoldeSup)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Adds the account balance of every period of the rights-constated application by calling
    ''' Journal.GetSoldeCompte once per period. If the period query fails, the function ends without
    ''' a value, so its result is 0.
    ''' </summary>
    Private Function GetSoldeCompteToutesPeriodes(ByVal _CompteId As Integer, ByVal _HoteId As Integer, ByVal _DateSolde As Date) As Integer
        Dim ds As New DataSet
        Dim Solde As Integer = 0

        '----Récupère toutes les périodes
        If Not Variables.BDD.ExecuteSelect("SELECT Periode_Id FROM TSC_Periode WHERE Appli_Id = " & Appli.DroitConstate, "Periode", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '----Parcoure toutes les périodes
        For Each DrPeriode As DataRow In ds.Tables(0).Rows
            Solde += Journal.GetSoldeCompte(_CompteId, _HoteId, _DateSolde, CInt(DrPeriode("Periode_Id")))

            If TraitementAnnule Then
                ' For an Integer function, Nothing returns 0.
                Return Nothing
            End If
        Next

        Return Solde
    End Function
    ''' <summary>
    ''' Empties the grid and sets the three totals to zero. It shows Apply and disables printing, so
    ''' the user cannot print data that no longer matches the inputs.
    ''' </summary>
    Private Sub InitGridHote()
        grdHote.BeginUpdate()
        grdHote.Clear()
        grdHote.EndUpdate()

        txtTotalSoldeDebit.Text = AmountToDecimal(0)
        txtTotalSoldeCredit.Text = AmountToDecimal(0)
        txtTotal.Text = AmountToDecimal(0)

        cmdAppliquer.Visible = True
        cmdImprimer.Enabled = False
    End Sub
    ''' <summary>
    ''' Returns True when the account is tied to the rights-constated application.
    ''' </summary>
    Private Function IsCompteDroitsConstates(ByVal Compte_Id As Integer) As Boolean
        Dim dsCompteELRETRA As New DataSet
        Dim strSQL As String

        'Ajout SQL
        strSQL = "  SELECT Compte_Id "
        strSQL &= " FROM TSC_Compte "
        strSQL &= " WHERE Compte_Id = " & Compte_Id
        strSQL &= "   AND Appli_Id = " & Appli.DroitConstate
        'Exécution SQL
        If Not Variables.BDD.ExecuteSelect(strSQL, "CompteELRETRA", dsCompteELRETRA) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' If the query fails, the error is shown and the function returns False, so the period
            ' combo is hidden.
            Exit Function
        End If
        If dsCompteELRETRA.Tables("CompteELRETRA").Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Tous shows no value box, Compris shows both bound boxes and their label, and every other
    ''' criterion shows only the first box.
    ''' </summary>
    Private Sub ModeControlFiltre()
        If cboFiltreSolde.Value = FiltreSolde.Tous Then
            txtFiltreSolde1.Visible = False
            lblTitreFiltreSolde2.Visible = False
            txtFiltreSolde2.Visible = False
        ElseIf cboFiltreSolde.Value = FiltreSolde.Compris Then
            txtFiltreSolde1.Visible = True
            lblTitreFiltreSolde2.Visible = True
            txtFiltreSolde2.Visible = True
        Else
            txtFiltreSolde1.Visible = True
            lblTitreFiltreSolde2.Visible = False
            txtFiltreSolde2.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Called after each data bind. Hote_Id, Solde_Num and Hote_Elecom are hidden; Solde_Num is
    ''' still the column that FiltreHote filters and that CalculTotal and EditionSituationCompte
    ''' read.
    ''' </summary>
    Private Sub ModifGridHote()
        Dim ColumnRes As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim BandeAffich As Infragistics.Win.UltraWinGrid.UltraGridBand

        BandeAffich = grdHote.Bands(0)

        grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

        'Libelle
        For Each ColumnRes In BandeAffich.Columns
            ColumnRes.Header.Caption = rmLibelle.GetString(Me.Name & "." & ColumnRes.Key)
        Next

        BandeAffich.Columns("Hote_Id").Hidden = True
        BandeAffich.Columns("Solde_Num").Hidden = True
        BandeAffich.Columns("Hote_Elecom").Hidden = True
        BandeAffich.Columns("Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandeAffich.Columns("Hote_Carte").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        'Changement de mask
        BandeAffich.Columns("Solde").MaskInput = "-nnnnnn.nn"

        grdHote.RowSelectors = Infragistics.Win.DefaultableBoolean.False
    End Sub

#Region "MAJ Combos"
    ''' <summary>
    ''' Fills the account combo with accounts whose affectation number starts with 4 or 5 and that
    ''' are linked to at least one establishment from Autorisation.GetListEtab, sorted by
    ''' affectation number. The first account is then selected.
    ''' </summary>
    Public Sub SelectListeCompte()
        'Init des combos de recherche
        Dim strSQL As String
        Dim noAppli As String() = "4, 11".Split(","c)
        Dim strNoAppli As String

        strSQL = "  SELECT Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Lib "
        strSQL &= " FROM TSC_Compte "
        strSQL &= " WHERE (Compte_Cpt_Affect LIKE '4%' OR Compte_Cpt_Affect LIKE '5%') "
        strSQL &= "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        strSQL &= "               FROM TSC_CompteEtab "
        strSQL &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        strSQL &= "                 AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        strSQL &= "              ) "

        ' For application 4 and application 11, if the application is not active its accounts are
        ' excluded. Accounts with no Appli_Id are kept.
        For Each strNoAppli In noAppli
            If IsNumeric(strNoAppli.Trim) Then
                If Not Variables.ListAppli(CInt(strNoAppli.Trim)).IsActivate Then
                    strSQL &= " AND (TSC_Compte.Appli_Id IS NULL OR TSC_Compte.Appli_Id <> " & CInt(strNoAppli.Trim) & " ) "
                End If
            End If
        Next
        strSQL &= "ORDER BY Compte_Cpt_Affect "

        RempliCombo(strSQL, cboCompte, "Compte_Id", "Compte_Lib")
        If cboCompte.Rows.Count > 0 Then
            cboCompte.Rows(0).Selected = True
        End If
    End Sub
    ''' <summary>
    ''' Builds the criterion combo from the FiltreSolde values, with each label read from a resource
    ''' keyed by the numeric code.
    ''' </summary>
    Public Sub SelectListeFiltreSolde()
        Dim ListeFiltreSolde As New ArrayList
        Dim rm As New ResourceManager("VELRELIA.Ressources.FiltreSolde", GetType(VELRELIA.Ressources.Ressources).Assembly)

        'Liste des types
        For Each TypeItem As Integer In [Enum].GetValues(GetType(FiltreSolde))
            Dim PeriodeType As New Item
            PeriodeType.Code = TypeItem
            PeriodeType.Libelle = rm.GetString(TypeItem)
            ListeFiltreSolde.Add(PeriodeType)
        Next

        RempliCombo(ListeFiltreSolde, cboFiltreSolde)
        cboFiltreSolde.Rows(0).Selected = True

        ModeControlFiltre()
        ' The handler is attached only after the first row is selected, so that default selection
        ' during loading does not run SelectSolde.
        AddHandler cboFiltreSolde.RowSelected, AddressOf cboFiltreSolde_RowSelected
    End Sub

#End Region

#Region "Recherche"
    ''' <summary>
    ''' Loads one row per host with a correlated subquery: Solde_Num is the sum of credits minus the
    ''' sum of debits in that host's journal entries for the selected account. COALESCE turns a
    ''' missing sum into 0.
    ''' </summary>
    Private Sub SelectListeHote()
        Dim ds As DataSet
        Dim rm As New ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Dim strSQL As String
        Dim strFilterHote As String

        strSQL = "SELECT Hote.Hote_Id, Hote_EleNom, Hote_ElePre, Hote_Elecom, "
        strSQL &= "	TSF_Division.Division_Divcod, "
        strSQL &= "	TSF_Regime.Regime_Lib, "
        strSQL &= "	CASE Hote_Mode "
        strSQL &= "		WHEN " & Hote.EnumModeHote.AL & " THEN '" & rm.GetString(Hote.EnumModeHote.AL) & "' "
        strSQL &= "		WHEN " & Hote.EnumModeHote.DP & " THEN '" & rm.GetString(Hote.EnumModeHote.DP) & "' "
        strSQL &= "		WHEN " & Hote.EnumModeHote.DPA & " THEN '" & rm.GetString(Hote.EnumModeHote.DPA) & "' "
        strSQL &= "	END AS Hote_Mode, "
        strSQL &= "	Hote_Carte, "

        'SQL Subquery
        strSQL &= " (SELECT (COALESCE(Sum(Journal_Mnt_Credit),0) - COALESCE(Sum(Journal_Mnt_Debit),0)) As Solde"
        strSQL &= "   FROM TSC_Journal"
        ' The visible period combo marks a rights-constated account. Its entries must then be
        ' linked to a debt that has a period. For other accounts, only entries with no debt link
        ' are counted.
        If cboPeriode.Visible Then
            strSQL &= " INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
            strSQL &= " INNER JOIN ELRETRA_Creance ON TSC_JournalCreance.Creance_Id = ELRETRA_Creance.Creance_Id "
        Else
            strSQL &= " LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
        End If
        ' The limit is strictly before the day after the chosen date, so the whole chosen day is
        ' included. A date of the 15th gives "< the 16th".
        strSQL &= " WHERE TSC_Journal.Journal_Date_Heure_Action < " & _
                        Conversion.Convert.ToDateBDD(CType(dtDate.Value.AddDays(1), Date).ToShortDateString) & " "
        If cboPeriode.Visible Then
            If cboPeriode.Value > 0 Then
                strSQL &= " AND ELRETRA_Creance.Periode_Id = " & cboPeriode.Value
            Else
                strSQL &= " AND ELRETRA_Creance.Periode_Id IS NOT Null "
            End If
        Else
            strSQL &= " AND TSC_JournalCreance.JournalCreance_Id IS Null "
        End If
        strSQL &= " AND TSC_Journal.Compte_Id = " & cboCompte.Value
        strSQL &= " AND TSC_Journal.Hote_Id = Hote.Hote_Id "
        strSQL &= " ) As Solde_Num"

        strSQL &= " FROM TSF_Hote As Hote "
        strSQL &= "	LEFT JOIN TSF_Regime ON Hote.Regime_Id = TSF_Regime.Regime_Id "
        strSQL &= "	LEFT JOIN TSF_Division ON Hote.Division_Id = TSF_Division.Division_Id "

        strSQL &= " WHERE True "
        strSQL &= " AND Hote_Supprime = False "
        ' When the host filter is not checked, default limits apply: the host is not hidden or
        ' blocked, trainees are excluded unless the UseStagiaire setting is on, outgoing divisions
        ' are excluded unless configured, and the host belongs to an authorized establishment.
        If Not filterHote.Checked Then
            strSQL &= " AND Hote_Cache = False "
            strSQL &= " AND Hote_Fiche_Bloque = False "
            If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                strSQL &= " AND Hote_Elecom <> " & Hote.EnumModeElecom.Stagiaire & " "
            End If
            If Not Variables.ConfigTS.Value("bVisuDivisionSortante", False) Then
                strSQL &= " AND ((Hote.Division_Id IS NOT Null "
                strSQL &= " AND TSF_Division.Division_Sortante = False) "
                strSQL &= "   OR Hote.Division_Id IS Null) "
            End If
            strSQL &= " AND Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        Else
            strFilterHote = filterHote.WhereValue
            ' The filter's clause refers to TSF_Hote, but here the table is aliased as Hote, so
            ' the prefix is rewritten to match.
            strFilterHote = strFilterHote.Replace("AND TSF_Hote.Hote_Id IN (", "AND Hote.Hote_Id IN (")

            strSQL &= strFilterHote & " "
        End If
        strSQL &= " ORDER BY Hote_EleNom, Hote_ElePre "
        'Exécution SQL
        ds = New DataSet
        If Not Variables.BDD.ExecuteSelect(strSQL, "Liste	", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            ' If a cancel request arrives after the query, nothing is bound. The computed Solde
            ' column then shows Solde_Num divided by 100 as text, so -1250 appears as -12.5.
            If TraitementAnnule Then Exit Sub
            'Ajout d'une colonne

            ds.Tables(0).Columns.Add("Solde", GetType([String]), "Solde_Num / 100")

            grdHote.DataSource = ds
            grdHote.DataBind()
            ModifGridHote()
        End If

    End Sub
    ''' <summary>
    ''' Used when processing is cancelled: the grid and totals go back to their empty state and the
    ''' progress bar is hidden.
    ''' </summary>
    Private Sub AnnulationSelectSolde()
        InitGridHote()

        grdHote.ProgressBar.Visible = False
    End Sub
#End Region

#End Region

#Region "Initialisation"

    ''' <summary>
    ''' The form stays hidden while the combos are filled. The account combo must be filled after
    ''' the period combo, so that its selection can set the period combo's visibility.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False

        cmdImprimer.Enabled = False

        cboPeriode.InitTous(Appli.DroitConstate)
        SelectListeCompte()
        SelectListeFiltreSolde()
        ' The host filter reads its settings from the file named 4 in the filter directory.
        filterHote.Fichier = Variables.FilterDir & "\" & 4

        Me.Visible = True
        lblTitrePeriode.Visible = cboPeriode.Visible

        Me.Focus()
    End Sub


#End Region


End Class
