' Builds a semicolon-separated export of the meals taken by pupils of one establishment over a
' chosen period, with the aid amount per meal and the total aid. On load the form fills its combos
' and a grid that maps each local regime label to one of seven target codes. Validation checks the
' selections. Generation then turns the grid into a label-to-code dictionary, runs one aggregate
' query, merges rows, checks the amounts and writes the CSV through a save dialog. Amounts stay
' integer cents until the CSV text is built, and exceptions raised while computing, including
' refusals at confirmation prompts, end in the single error message in GenererFichier.
Imports VELRELIA.[Global]
Imports System.Text.RegularExpressions

Public Class frmTALMEREX

    ''' <summary>
    ''' Keys 1 to 7 are the values stored in the grid's Regime_Collectivite cells and in
    ''' cboRegimePassagesArgent. The strings are the codes written to the REGIME column of the
    ''' export.
    ''' </summary>
    Private lstRegimesAttendus As Dictionary(Of Integer, String)
    ''' <summary>
    ''' Per-meal aid amounts in cents that the export accepts without a warning. CalculerRepasPris
    ''' may append 0 to this list.
    ''' </summary>
    Private lstMontantsAttendus As New List(Of Integer)

    Private Sub frmTALMEREX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The dictionary is created here, not at declaration, so it must be filled before
        ' RemplirComboPassagesArgent and RemplirGrilleRegime read it through
        ' ListeRegimeCollectivite.
        lstRegimesAttendus = New Dictionary(Of Integer, String)
        lstRegimesAttendus.Add(1, "DP1")
        lstRegimesAttendus.Add(2, "DP2")
        lstRegimesAttendus.Add(3, "DP3")
        lstRegimesAttendus.Add(4, "DP4")
        lstRegimesAttendus.Add(5, "DP5")
        lstRegimesAttendus.Add(6, "TICKET")
        lstRegimesAttendus.Add(7, "INT")

        lstMontantsAttendus.AddRange(New Integer() {60, 180, 280})
        tsPeriode.InitPeriode(VELRELIA.ControlsLook.TS_Periode.InitDate.MoisPrecedent)
        cboEtab.Init(True)
        VELRELIA.[Global].ControlsSpecifiques.RempliComboAnneeScolaire(cboAnneeSco, 2, 2)
        ' The order matters: RemplirGrilleRegime reads cboRegimePassagesArgent.Value when it
        ' pre-assigns codes, so the passages combo must be filled and preselected first.
        RemplirComboSource()
        RemplirComboSubventionVar()
        RemplirComboPassagesArgent()
        RemplirGrilleRegime()

    End Sub

    ''' <summary>
    ''' Sets the selectable period to start at the beginning of the chosen school year. For the
    ''' current school year it proposes the third of the calendar year that contains today. For any
    ''' other year it keeps the period's ends when they already fall in that year.
    ''' </summary>
    Private Sub cboAnneeSco_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboAnneeSco.ValueChanged
        Dim dtDebutAnnee As Date = VELRELIA.[Global].Data.GetDateDebutAnneeScolaireFromAnneeScoLib(cboAnneeSco.Text)

        tsPeriode.DateMin = dtDebutAnnee
        If VELRELIA.[Global].Data.GetAnneeScoId(Now) = cboAnneeSco.Value Then
            ' Three windows, chosen by today's month: January to March, April to July, August to
            ' December. For example, in May the period becomes April 1 to July 31 of this year.
            If Now.Month <= 3 Then
                tsPeriode.DateDebut = New Date(Now.Year, 1, 1)
                tsPeriode.DateFin = New Date(Now.Year, 3, 31)
            ElseIf Now.Month <= 7 Then
                tsPeriode.DateDebut = New Date(Now.Year, 4, 1)
                tsPeriode.DateFin = New Date(Now.Year, 7, 31)
            Else
                tsPeriode.DateDebut = New Date(Now.Year, 8, 1)
                tsPeriode.DateFin = New Date(Now.Year, 12, 31)
            End If
        Else
            ' Each end is checked on its own, so an end that already lies in the chosen year is
            ' kept.
            If VELRELIA.[Global].Data.GetAnneeScoId(tsPeriode.DateDebut) <> cboAnneeSco.Value Then
                tsPeriode.DateDebut = tsPeriode.DateMin
            End If
            If VELRELIA.[Global].Data.GetAnneeScoId(tsPeriode.DateFin) <> cboAnneeSco.Value Then
                ' Gives the day before the same date one year later. A year starting on the first
                ' of a month therefore ends on the last day of the preceding month, one year on.
                tsPeriode.DateFin = tsPeriode.DateMin.AddYears(1).AddDays(-1)
            End If
        End If
    End Sub


    Private Sub cmdGenererFichier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenererFichier.Click
        If Me.IsSaisieValide() = False Then
            Exit Sub
        End If
        Me.GenererFichier()
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub


#Region "Remplissage des combos"
    ''' <summary>
    ''' Fills the aid source combo, sorted by label, and preselects one entry by matching
    ''' substrings.
    ''' </summary>
    Private Sub RemplirComboSource()
        Dim strSql As String

        strSql = " SELECT Source_Id, Source_Lib "
        strSql += " FROM AID_Source "
        strSql += " ORDER BY Source_Lib "

        VELRELIA.[Global].Controls.RempliCombo(strSql, cboSource, "Source_Id", "Source_Lib")

        'Tenter de présélectionner "Conseil Départemental"
        Dim itemCD As Infragistics.Win.ValueListItem
        ' The first entry in label order whose lowercase text contains any of the listed
        ' substrings wins. If no entry matches, nothing is preselected and IsSaisieValide may
        ' later require a choice.
        For Each itemCD In cboSource.Items
            If itemCD.DisplayText.ToLower.Contains("cd") _
                OrElse itemCD.DisplayText.ToLower.Contains("c.d.") _
                OrElse itemCD.DisplayText.ToLower.Contains("cg") _
                OrElse itemCD.DisplayText.ToLower.Contains("c.g.") _
                OrElse itemCD.DisplayText.ToLower.Contains("depart") _
                OrElse itemCD.DisplayText.ToLower.Contains("départ") Then
                cboSource.Value = itemCD.DataValue
                Exit For
            End If
        Next

    End Sub


    ''' <summary>
    ''' Same pattern as RemplirComboSource, applied to the variable subvention combo. The substrings
    ''' here have no trailing dot, so labels such as "c.d" without a final dot also match.
    ''' </summary>
    Private Sub RemplirComboSubventionVar()
        Dim strSql As String

        strSql = " SELECT SubventionVar_Id, SubventionVar_Lib "
        strSql += " FROM ELRETRA_SubventionVar "
        strSql += " ORDER BY SubventionVar_Lib "

        VELRELIA.[Global].Controls.RempliCombo(strSql, cboSubventionVar, "SubventionVar_Id", "SubventionVar_Lib")

        'Tenter de présélectionner "Conseil Départemental"
        Dim itemCD As Infragistics.Win.ValueListItem
        For Each itemCD In cboSubventionVar.Items
            If itemCD.DisplayText.ToLower.Contains("cd") _
                OrElse itemCD.DisplayText.ToLower.Contains("c.d") _
                OrElse itemCD.DisplayText.ToLower.Contains("cg") _
                OrElse itemCD.DisplayText.ToLower.Contains("c.g") _
                OrElse itemCD.DisplayText.ToLower.Contains("depart") _
                OrElse itemCD.DisplayText.ToLower.Contains("départ") Then
                cboSubventionVar.Value = itemCD.DataValue
                Exit For
            End If
        Next

    End Sub


    ''' <summary>
    ''' Offers a blank entry (key 0) plus the seven codes, so "no regime for passages" stays
    ''' possible.
    ''' </summary>
    Private Sub RemplirComboPassagesArgent()
        VELRELIA.[Global].Controls.RempliCombo(ListeRegimeCollectivite, cboRegimePassagesArgent)
        ''Tenter de préselectionner le ticket
        Dim itemTeteADire As Infragistics.Win.ValueListItem
        ' The match is exact, after lowercasing, on the whole display text, so only the entry
        ' shown as TICKET (key 6) can be preselected.
        For Each itemTeteADire In cboRegimePassagesArgent.Items
            If itemTeteADire.DisplayText.ToLower.Equals("ticket") Then
                cboRegimePassagesArgent.Value = itemTeteADire.DataValue
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads every regime with an empty Regime_Collectivite text column. ModifGridRegime then turns
    ''' that column into an editable drop-down and pre-fills it.
    ''' </summary>
    Private Sub RemplirGrilleRegime()
        Dim strSqlRegime As String

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Busy)

        ''définir la requete SQL à exécuter pour récupérer la liste des résultats
        strSqlRegime = "SELECT Regime_Id, Regime_Lib, ''::text as Regime_Collectivite "
        strSqlRegime += "FROM TSF_Regime "
        strSqlRegime += "ORDER BY Regime_Lib "

        ' BeginUpdate and EndUpdate wrap both the load and the column setup, so the grid repaints
        ' once.
        grdRegime.BeginUpdate()
        grdRegime.RempliGrid(strSqlRegime, True, False, False, False)
        ModifGridRegime()
        grdRegime.EndUpdate()

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Standard)

    End Sub

    Private Sub ModifGridRegime()
        Dim bande As Infragistics.Win.UltraWinGrid.UltraGridBand = grdRegime.Bands(0)
        Dim ligneGrid As Infragistics.Win.UltraWinGrid.UltraGridRow

        bande.Columns("Regime_Lib").Header.Caption = "Qualité dans Lorbevo"
        bande.Columns("Regime_Collectivite").Header.Caption = "Qualité du Département"

        bande.Columns("Regime_Id").Hidden = True
        bande.Columns("Regime_Lib").Width = 350
        bande.Columns("Regime_Collectivite").Width = 200
        ' Each grid cell therefore stores a key from 0 to 7 but displays its code.
        ' PreparerDictionnaireRegime and IsSaisieValide read that displayed Text, not the key.
        bande.Columns("Regime_Collectivite").ValueList = ListeRegimeCollectivite()
        ' DropDownValidate restricts the cell to values in the list.
        bande.Columns("Regime_Collectivite").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
        bande.Columns("Regime_Collectivite").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate

        bande.Columns("Regime_Lib").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        bande.Columns("Regime_Collectivite").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit

        ' Each regime label is matched in a fixed order, and the first match sets its code. The
        ' patterns are not anchored, so they match anywhere in the label. "DEMI-PENSION 4"
        ' contains D, P and 4 in that order and gets 4, while a label with D, P and both 1 and 4
        ' after them gets 1 because that test runs first.
        For Each ligneGrid In grdRegime.Rows
            If Regex.IsMatch(ligneGrid.Cells("Regime_Lib").Value.ToString.ToUpper, "D(.*)P(.*)1(.*)") Then
                ligneGrid.Cells("Regime_Collectivite").Value = 1
            ElseIf Regex.IsMatch(ligneGrid.Cells("Regime_Lib").Value.ToString.ToUpper, "D(.*)P(.*)2(.*)") Then
                ligneGrid.Cells("Regime_Collectivite").Value = 2
            ElseIf Regex.IsMatch(ligneGrid.Cells("Regime_Lib").Value.ToString.ToUpper, "D(.*)P(.*)3(.*)") Then
                ligneGrid.Cells("Regime_Collectivite").Value = 3
            ElseIf Regex.IsMatch(ligneGrid.Cells("Regime_Lib").Value.ToString.ToUpper, "D(.*)P(.*)4(.*)") Then
                ligneGrid.Cells("Regime_Collectivite").Value = 4
            ElseIf Regex.IsMatch(ligneGrid.Cells("Regime_Lib").Value.ToString.ToUpper, "D(.*)P(.*)5(.*)") Then
                ligneGrid.Cells("Regime_Collectivite").Value = 5
            ElseIf Regex.IsMatch(ligneGrid.Cells("Regime_Lib").Value.ToString.ToUpper, "D(.*)P(.*)") Then
                Dim iCodeCollec As Integer = 5
                ' The default is replaced by the passages combo's code only when a code is chosen
                ' there and IsQualiteMajoritairementArgent finds a majority for this regime.
                If cboRegimePassagesArgent.Value > 0 AndAlso IsQualiteMajoritairementArgent(ligneGrid.Cells("Regime_Id").Value) Then
                    iCodeCollec = cboRegimePassagesArgent.Value
                End If
                ligneGrid.Cells("Regime_Collectivite").Value = iCodeCollec
            ElseIf Regex.IsMatch(ligneGrid.Cells("Regime_Lib").Value.ToString.ToUpper, "TICKET(.*)") Then
                ligneGrid.Cells("Regime_Collectivite").Value = 6
            ElseIf Regex.IsMatch(ligneGrid.Cells("Regime_Lib").Value.ToString.ToUpper, "INT(.*)") Then
                ' Labels matching none of the patterns keep an empty cell and are left out of the
                ' export unless the user assigns a code.
                ligneGrid.Cells("Regime_Collectivite").Value = 7
            End If
        Next
        grdRegime.UpdateData()
        grdRegime.Pyjama()
        grdRegime.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
    End Sub

    ''' <summary>
    ''' Builds a new list on each call, so the grid column and the combo do not share one list
    ''' instance.
    ''' </summary>
    Private Function ListeRegimeCollectivite() As Infragistics.Win.ValueList
        Dim valueList As New Infragistics.Win.ValueList
        valueList.ValueListItems.Add(0, " ")
        For Each iter As KeyValuePair(Of Integer, String) In lstRegimesAttendus
            valueList.ValueListItems.Add(iter.Key, iter.Value)
        Next
        Return valueList
    End Function

    ''' <summary>
    ''' Returns True when strictly more than half of the regime's pupils have Hote_Mode 0. Only
    ''' pupils in divisions not marked as outgoing, with Hote_Elecom 0 and in the selected
    ''' establishment, are counted. For example, 6 of 10 gives 6 &gt; 5, so True, while 5 of 10
    ''' gives False.
    ''' </summary>
    Private Function IsQualiteMajoritairementArgent(ByVal regimeId As Integer) As Boolean
        Dim strSQL As String = ""
        Dim MyDs As New DataSet

        strSQL = "  SELECT COUNT(Hote_Id) AS NbEleves, SUM(CASE Hote_Mode WHEN " & 0 & " THEN 1 ELSE 0 END) AS NbArgent"
        strSQL += " FROM TSF_Hote "
        strSQL += "   JOIN TSF_Division USING (Division_Id)"
        strSQL += " WHERE Division_Sortante = False"
        strSQL += "   AND Hote_Elecom = " & 0
        strSQL &= "   AND TSF_Hote.Etab_Id = " & Me.cboEtab.Value
        strSQL += "   AND Regime_Id = " & regimeId
        ' A query failure is reported here and treated as "not a majority", so grid setup goes on.
        If Not Variables.BDD.ExecuteSelect(strSQL, "IsQualiteMajoritairementArgent", MyDs) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If MyDs.Tables(0).Rows.Count > 0 Then
            With MyDs.Tables(0).Rows(0)
                Return (.Item("NbArgent") > .Item("NbEleves") / 2)
            End With
        Else
            Return False
        End If
    End Function

#End Region

    ''' <summary>
    ''' Checks the inputs in screen order and stops at the first problem, focusing the control
    ''' concerned. Two checks only apply when a given ListAppli entry is activated and its combo
    ''' actually has entries.
    ''' </summary>
    Private Function IsSaisieValide() As Boolean

        If Me.cboEtab.Value Is Nothing OrElse Me.cboEtab.Value < 1 Then
            MessageBox.Show("Veuillez sélectionner un établissement.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboEtab.Focus()
            Return False
        End If
        If Me.cboAnneeSco.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner une année scolaire.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboAnneeSco.Focus()
            Return False
        End If
        If tsPeriode.DateDebut = CDate(Nothing) Then
            MessageBox.Show("Veuillez indiquer la date de début.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            tsPeriode.Focus()
            Return False
        End If
        If tsPeriode.DateFin = CDate(Nothing) Then
            MessageBox.Show("Veuillez indiquer la date de fin.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            tsPeriode.Focus()
            Return False
        End If
        ' Equal start and end dates are accepted, giving a one-day period.
        If tsPeriode.DateDebut > tsPeriode.DateFin Then
            MessageBox.Show("La valeur de fin ne peut pas être inférieure à la valeur de début.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            tsPeriode.Focus()
            Return False
        End If
        If Variables.ListAppli(4).IsActivate AndAlso cboSource.Items.Count > 0 AndAlso cboSource.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner la source d'aide pour les passages au ticket.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboSource.Focus()
            Return False
        End If
        If Variables.ListAppli(11).IsActivate AndAlso cboSubventionVar.Items.Count > 0 AndAlso cboSubventionVar.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner la source d'aide variable ELRETRA pour les passages au forfait.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            cboSubventionVar.Focus()
            Return False
        End If

        ' Commits a cell still being edited, so a code the user just picked counts in the check
        ' below.
        grdRegime.UpdateData()
        Dim isAuMoinsUneQualiteComplete As Boolean = False
        Dim ligneGrid As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each ligneGrid In grdRegime.Rows
            ' An empty Text means no code, or the blank entry (key 0), whose display text trims to
            ' empty. At least one mapped regime is needed, otherwise the query's regime list would
            ' be empty.
            If ligneGrid.Cells("Regime_Collectivite").Text.Trim.Length > 0 Then
                isAuMoinsUneQualiteComplete = True
                Exit For
            End If
        Next
        If Not isAuMoinsUneQualiteComplete Then
            MessageBox.Show("Veuillez effectuer les associations des qualités à remonter au Département entre celles de Lorbevo et celles du Département.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            grdRegime.CellFocus(0, grdRegime.Bands(0).Columns("Regime_Collectivite"))
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Reads the form into plain values, fills the result table through CalculerRepasPris and turns
    ''' it into CSV text. It then proposes a file name built from the establishment number and the
    ''' period. Exceptions from any step, including user cancellations thrown by CalculerRepasPris,
    ''' are shown in one error box and nothing is written.
    ''' </summary>
    Private Sub GenererFichier()
        Try
            Dim etabId As Integer = Me.cboEtab.Value
            Dim etabNumEtab As String = Variables.ListEtabConfig(etabId).EtabInfos_Num_Etab.Trim.ToUpper
            Dim dateDebut As Date = tsPeriode.DateDebut
            Dim dateFin As Date = tsPeriode.DateFin
            ' -100 is sent as the source filter when the combo shows no text. The same holds for
            ' subventionVarId below.
            Dim sourceAideSelfId As Integer = -100
            If cboSource.Text.Trim.Length > 0 Then sourceAideSelfId = cboSource.Value
            Dim subventionVarId As Integer = -100
            If cboSubventionVar.Text.Trim.Length > 0 Then subventionVarId = cboSubventionVar.Value
            ' Holding Control while clicking Generate keeps one row per pupil and aid amount,
            ' instead of merging each pupil into a single row.
            Dim regroupRepas As Boolean = (ModifierKeys <> Keys.Control)
            ' Column names matter downstream: the "_Num" suffix marks cent amounts for the CSV
            ' formatter, and Hote_Id is only needed to merge rows.
            Dim dtRepasPris As New DataTable("REPASPRIS")
            dtRepasPris.Columns.Add("Hote_Id", GetType(Integer))
            dtRepasPris.Columns.Add("NOM", GetType(String))
            dtRepasPris.Columns.Add("PRENOM", GetType(String))
            dtRepasPris.Columns.Add("ELENOET", GetType(Integer))
            dtRepasPris.Columns.Add("MONTANT_ARS_Num", GetType(Integer))
            dtRepasPris.Columns.Add("REGIME", GetType(String))
            dtRepasPris.Columns.Add("TOTAL_AIDE_Num", GetType(Integer))
            dtRepasPris.Columns.Add("REPAS_PRIS", GetType(Integer))
            CalculerRepasPris(dtRepasPris, PreparerDictionnaireRegime, etabId, dateDebut, dateFin, sourceAideSelfId, subventionVarId, cboRegimePassagesArgent.Text, Me.chkInclureRepasNonAides.Checked, regroupRepas)

            ' Dropped after the merges, so it is not exported.
            If dtRepasPris.Columns.Contains("Hote_Id") Then dtRepasPris.Columns.Remove("Hote_Id")

            Dim sContenuCSV As String = ConvertirDataTableEnLignesCSV(dtRepasPris)

            If sContenuCSV.Trim.Length = 0 Then
                MessageBox.Show("Aucune donnée à enregistrer.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The dates use the dd-MM-yyyy format, which keeps the name free of slashes.
            Dim sNomFichier As String = etabNumEtab & " - REPAS PRIS du " & dateDebut.ToString("dd-MM-yyyy") & " au " & dateFin.ToString("dd-MM-yyyy") & ".csv"
            EnregistrerFichier(sNomFichier, sContenuCSV)

        Catch ex As Exception
            MessageBox.Show("Erreur lors de la génération du fichier des repas pris." + vbNewLine + vbNewLine + "Détails :" + vbNewLine + ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs one grouped query over meal journal entries, giving one result row per pupil, regime
    ''' label, payment kind, aid amounts, usage and tranche. Each row becomes an export row with an
    ''' amount in cents and a meal count. Adjacent rows of the same pupil, amount and code are
    ''' merged, and optionally each pupil is collapsed into one row. Amounts outside the expected
    ''' list are then flagged. Failures and refusals are raised as exceptions for GenererFichier to
    ''' display.
    ''' </summary>
    Private Sub CalculerRepasPris(ByRef dtRepasPris As DataTable, ByVal dictRegime As Dictionary(Of String, String), ByVal etabId As Integer, ByVal dateDebut As Date, ByVal dateFin As Date, ByVal sourceAideSelfId As Integer, ByVal subventionVarId As Integer, ByVal regimePassagesArgent As String, ByVal inclureRepasNonAides As Boolean, ByVal bRegrouper1LigneParHote As Boolean)
        Dim strSQL As String
        Dim MyDs As New DataSet
        Dim Row As DataRow

        strSQL = ""
        Dim regimeIn As String = ""
        Dim regimeInternes As String = ""
        ' The dictionary keys are the local regime labels, used in SQL IN lists. Labels whose code
        ' starts with "int" also feed a second list, used below for usage 5.
        For Each iter As KeyValuePair(Of String, String) In dictRegime
            If regimeIn.Length > 0 Then regimeIn += " , "
            regimeIn += VELRELIA.Conversion.Convert.ToTxtBDD(iter.Key)
            If iter.Value.ToLower.StartsWith("int") Then
                If regimeInternes.Length > 0 Then regimeInternes += " , "
                regimeInternes += VELRELIA.Conversion.Convert.ToTxtBDD(iter.Key)
            End If
        Next
        ' A placeholder literal keeps "IN ( )" valid when a list is empty.
        If regimeIn.Length = 0 Then regimeIn = "'aucune qualité'"
        If regimeInternes.Length = 0 Then regimeInternes = "'aucune qualité pour les internes'"

        ' Leading zeros are stripped from the ELENOET, so it can go into the integer ELENOET
        ' column.
        strSQL = "  SELECT hote_id, hote_elenom, hote_elepre, ltrim(hoteinfos_elenoet, '0') AS hoteinfos_elenoet, regime_lib, journal_mode, "
        ' A variable ELRETRA amount takes priority over the amount inferred from the subvention label.
        strSQL += "        (compte_id is not null) AS passage_argent, Aide_Self, coalesce(AideElretraVar, AideElretraNonVar) as Aide_ELRETRA, "
        ' Counts distinct date-and-usage pairs, so several journal lines for the same pupil, day
        ' and usage count as one meal.
        strSQL += "        count(distinct journal_date_heure_action::date || '-' || journal_usage) AS Nb_Repas_Pris,"
        strSQL += "        tsc_journal.bareme_lib AS Tranche"
        strSQL += " FROM tsc_journal"
        strSQL += "   JOIN tsf_hote USING (hote_id)"
        strSQL += "   JOIN tsf_hoteinfos USING (hoteinfos_id)"
        strSQL += "   JOIN tsf_regime ON tsf_regime.regime_id = tsc_journal.regime_id"
        strSQL += "   JOIN tsc_journalresto USING (journal_id)"

        ''aides Self
        strSQL += "   LEFT JOIN ("
        ' The self aid is matched to the meal by the same journal piece and pupil, and only for
        ' the source passed in sourceAideSelfId.
        strSQL += "         SELECT distinct journal_piece AS piece_Aide, hote_id AS hote_aide, journal_mnt_debit AS Aide_Self"
        strSQL += "         FROM tsc_journal"
        strSQL += "           JOIN tsf_hote USING (hote_id)"
        strSQL += "           JOIN tsf_regime ON tsf_regime.regime_id = tsc_journal.regime_id"
        strSQL += "           JOIN aid_aide USING (aide_id)"
        strSQL += "         WHERE regime_lib IN (" & regimeIn & ")"
        strSQL += "           AND journal_date_heure_action >= " & VELRELIA.Conversion.Convert.ToDateBDD(dateDebut.Date)
        strSQL += "           AND journal_date_heure_action < " & VELRELIA.Conversion.Convert.ToDateBDD(dateFin.Date.AddDays(1))
        strSQL += "           AND Hote_Elecom = " & 0
        strSQL += "           AND Hote_Carte_Pass = " & False
        strSQL += "           AND Journal_Acte = " & 1006
        strSQL += "           AND (Journal_Usage = " & 3 & " OR (journal_usage = " & 5 & " AND regime_lib IN (" & regimeInternes & ")))"
        strSQL += "           AND journal_passage_ok = True"
        strSQL += "           AND tsf_hote.etab_id = " & etabId
        strSQL += "           AND source_id = " & sourceAideSelfId
        strSQL += "         ) AS Journal_Aide ON (piece_Aide, hote_aide) = (journal_piece, hote_id)"

        ''aides ELRETRA variables (= via la table des tranches saisies par établissement ; se base sur une tranche par jour)
        strSQL += "   LEFT JOIN ("
        ' The variable amount comes from the tranche table of the pupil's bareme and period, for
        ' the chosen variable subvention. It joins to a meal whose time falls in that period.
        strSQL += "         SELECT distinct Creance_id, subvention_lib, Hote_Id as Hote_Creance, periode_debut, periode_fin,"
        strSQL += "         subventionvartranche_mnt as AideElretraVar"
        strSQL += "         FROM elretra_creance"
        strSQL += "           JOIN tsc_periode USING (periode_id)"
        strSQL += "           join elretra_subventionattrib using (creance_id)"
        strSQL += "           join elretra_subvention using (subvention_id)"
        strSQL += "           join elretra_subventionvartranche on (elretra_subventionvartranche.subventionvar_id = elretra_subvention.subventionvar_id and elretra_subventionvartranche.bareme_id = elretra_creance.bareme_id AND elretra_subventionvartranche.periode_id = tsc_periode.periode_id)"
        strSQL += "         WHERE periode_debut >= " & VELRELIA.Conversion.Convert.ToDateBDD(dateDebut.Date)
        strSQL += "           AND periode_fin < " & VELRELIA.Conversion.Convert.ToDateBDD(dateFin.Date.AddDays(1))
        strSQL += "           AND elretra_creance.etab_id = " & etabId
        strSQL += "           AND elretra_subvention.subventionvar_id = " & subventionVarId
        strSQL += "         ) AS CreanceVar ON (CreanceVar.Hote_Creance = hote_id AND journal_date_heure_action >= CreanceVar.periode_debut AND journal_date_heure_action < CreanceVar.periode_fin)"

        ''aides ELRETRA non variables : tranches pré-supposées
        strSQL += "   LEFT JOIN ("
        ' The fixed amount is inferred from the subvention label: "0,6" or "0.6" gives 60, "1,8"
        ' gives 180 and "2,8" gives 280. Only subventions with no variable subvention are used.
        strSQL += "         SELECT distinct Creance_id, subvention_lib, Hote_Id as Hote_Creance, periode_debut, periode_fin,"
        strSQL += "         case subvention_lib similar to '%0(.|,)6%' WHEN True THEN  60 ELSE"
        strSQL += "         case subvention_lib similar to '%1(.|,)8%' WHEN True THEN 180 ELSE"
        strSQL += "         case subvention_lib similar to '%2(.|,)8%' WHEN True THEN 280 ELSE"
        strSQL += "         0 END END END as AideElretraNonVar"
        strSQL += "         FROM elretra_creance"
        strSQL += "           JOIN tsc_periode USING (periode_id)"
        strSQL += "           join elretra_subventionattrib using (creance_id)"
        strSQL += "           join elretra_subvention using (subvention_id)"
        strSQL += "         WHERE periode_debut >= " & VELRELIA.Conversion.Convert.ToDateBDD(dateDebut.Date)
        strSQL += "           AND periode_fin < " & VELRELIA.Conversion.Convert.ToDateBDD(dateFin.Date.AddDays(1))
        strSQL += "           AND etab_id = " & etabId
        strSQL += "           AND subvention_lib similar to '%((0(.|,)6)|(1(.|,)8)|(2(.|,)8))%'"
        strSQL += "           and subventionvar_id is null"
        strSQL += "         ) AS CreanceNonVar ON (CreanceNonVar.Hote_Creance = hote_id AND journal_date_heure_action >= CreanceNonVar.periode_debut AND journal_date_heure_action < CreanceNonVar.periode_fin)"

        ' The outer filters repeat those of the self aid subquery, so both read the same set of
        ' journal entries.
        strSQL += " WHERE regime_lib IN (" & regimeIn & ")"
        strSQL += "   AND journal_date_heure_action >= " & VELRELIA.Conversion.Convert.ToDateBDD(dateDebut.Date)
        strSQL += "   AND journal_date_heure_action < " & VELRELIA.Conversion.Convert.ToDateBDD(dateFin.Date.AddDays(1))
        strSQL += "   AND Hote_Elecom = " & 0
        strSQL += "   AND Hote_Carte_Pass = " & False
        strSQL += "   AND Journal_Acte = " & 1006
        strSQL += "   AND (Journal_Usage = " & 3 & " OR (journal_usage = " & 5 & " AND regime_lib IN (" & regimeInternes & ")))"
        strSQL += "   AND journal_passage_ok = True"
        strSQL += "   AND tsf_hote.etab_id = " & etabId
        ' The amounts are grouping keys, so one pupil can produce several rows, one per distinct
        ' amount, payment kind, usage or tranche.
        strSQL += " GROUP BY hote_id, hote_elenom, hote_elepre, hoteinfos_elenoet, regime_lib, journal_mode, (compte_id IS NOT null), Aide_Self, coalesce(AideElretraVar, AideElretraNonVar), journal_usage, tsc_journal.bareme_lib"
        ' Both merge loops below compare only neighbouring rows, so they rely on this ordering
        ' putting a pupil's rows together.
        strSQL += " ORDER BY Hote_Id, regime_lib, Aide_Self, Aide_ELRETRA"

        If Variables.BDD.ExecuteSelect(strSQL, "RepasPris", MyDs) = False Then
            Throw New Exception(Variables.BDD.ErrorMessage)
        End If

        Dim RowNouvelle As DataRow
        For Each Row In MyDs.Tables("RepasPris").Rows
            RowNouvelle = dtRepasPris.NewRow
            RowNouvelle("Hote_Id") = Row("Hote_Id")
            RowNouvelle("NOM") = Row("Hote_Elenom")
            RowNouvelle("PRENOM") = Row("Hote_Elepre")
            Try
                ' Assigning a non-numeric text to the integer ELENOET column throws. The user can
                ' then keep the row without an ELENOET, or cancel the whole export.
                If Row("HoteInfos_Elenoet").ToString.Trim.Length > 0 Then RowNouvelle("ELENOET") = Row("HoteInfos_Elenoet")
            Catch ex As Exception
                If MessageBox.Show("Le code ELENOET '" & Row("HoteInfos_Elenoet") & "' de l'élève '" & RowNouvelle("NOM") & " " & RowNouvelle("PRENOM") & "' n'est pas valide." & vbNewLine & "Voulez-vous continuer sans son ELENOET ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                    Throw New Exception("Veuillez corriger le ELENOET (aussi appelé IdSiecle) de '" & RowNouvelle("NOM") & " " & RowNouvelle("PRENOM") & "'.")
                End If
            End Try
            ' When the entry has a non-null compte_id and a passages regime was chosen, the amount
            ' is the self aid and the code is the combo's text. Otherwise the ELRETRA amount or
            ' the tranche label applies, and the code comes from the grid mapping.
            If Row("passage_argent") AndAlso regimePassagesArgent.Length > 0 Then
                RowNouvelle("MONTANT_ARS_Num") = VELRELIA.Conversion.Convert.SiDbNull(Row("Aide_Self"), VELRELIA.Conversion.Convert.RetourDbNull.ZeroBigInt)
                RowNouvelle("REGIME") = regimePassagesArgent
            Else
                ' When neither ELRETRA amount applies, the amount comes from the journal's tranche
                ' label. For example, "Tranche 1,80" or "Tranche 1.80" gives 180 cents, and any
                ' other label gives 0.
                If IsDBNull(Row("Aide_ELRETRA")) Then
                    Select Case VELRELIA.Conversion.Convert.SiDbNull(Row("Tranche"), VELRELIA.Conversion.Convert.RetourDbNull.ZeroText).ToString.ToLower
                        Case "tranche 0,60", "tranche 0.60"
                            RowNouvelle("MONTANT_ARS_Num") = 60
                        Case "tranche 1,80", "tranche 1.80"
                            RowNouvelle("MONTANT_ARS_Num") = 180
                        Case "tranche 2,80", "tranche 2.80"
                            RowNouvelle("MONTANT_ARS_Num") = 280
                        Case Else
                            RowNouvelle("MONTANT_ARS_Num") = 0
                    End Select
                Else
                    RowNouvelle("MONTANT_ARS_Num") = VELRELIA.Conversion.Convert.SiDbNull(Row("Aide_ELRETRA"), VELRELIA.Conversion.Convert.RetourDbNull.ZeroBigInt)
                End If
                ' The query only returns regime labels that are keys of dictRegime, so this lookup
                ' finds its code.
                RowNouvelle("REGIME") = dictRegime(Row("Regime_Lib"))
            End If
            RowNouvelle("REPAS_PRIS") = Row("Nb_Repas_Pris")
            ''multiplication
            RowNouvelle("TOTAL_AIDE_Num") = RowNouvelle("MONTANT_ARS_Num") * RowNouvelle("REPAS_PRIS")
            ' Rows with a zero amount are kept only when the non-aided option is checked.
            If inclureRepasNonAides OrElse RowNouvelle("MONTANT_ARS_Num") > 0 Then
                dtRepasPris.Rows.Add(RowNouvelle)
            End If

        Next

        'Regrouper les résultats par aide
        Dim rowAvant As DataRow
        Dim rowApres As DataRow
        ' Walks backwards so RemoveAt(i) never shifts a row not yet visited. For example,
        ' neighbours (5 meals, 180) and (3 meals, 180) for the same pupil and code become one row
        ' of 8 meals with total 1440.
        For i As Integer = dtRepasPris.Rows.Count - 1 To 1 Step -1
            rowApres = dtRepasPris.Rows(i)
            rowAvant = dtRepasPris.Rows(i - 1)
            ' Different regime labels mapped to the same code merge here when they are adjacent
            ' and carry the same amount.
            If rowAvant("hote_id") = rowApres("hote_id") AndAlso rowAvant("MONTANT_ARS_Num") = rowApres("MONTANT_ARS_Num") AndAlso rowAvant("REGIME") = rowApres("REGIME") Then
                rowAvant("REPAS_PRIS") += rowApres("REPAS_PRIS")
                rowAvant("TOTAL_AIDE_Num") += rowApres("TOTAL_AIDE_Num")
                dtRepasPris.Rows.RemoveAt(i)
            End If
        Next

        ''Lancer une exception si des montants d'aides sont en dehors des tranches autorisées
        If inclureRepasNonAides Then lstMontantsAttendus.Add(0)
        Dim lstMontantsAberrants As New List(Of Integer)
        Dim montantInliste As Integer
        For Each rowMontant As DataRow In dtRepasPris.Rows
            montantInliste = rowMontant("MONTANT_ARS_Num")
            ' Each unexpected amount is listed once, however many rows carry it.
            If Not lstMontantsAttendus.Contains(montantInliste) AndAlso Not lstMontantsAberrants.Contains(montantInliste) Then
                lstMontantsAberrants.Add(montantInliste)
            End If
        Next
        ''regrouper une ligne par élève
        If bRegrouper1LigneParHote Then
            Dim rowRepasPrisEleveAvant As DataRow
            Dim rowRepasPrisEleveApres As DataRow
            ' Compares row i with row i+1 and folds i+1 into i. Since i runs downwards, row i ends
            ' up holding the sum of all the pupil's following rows.
            For i As Integer = dtRepasPris.Rows.Count - 2 To 0 Step -1
                rowRepasPrisEleveAvant = dtRepasPris.Rows(i)
                rowRepasPrisEleveApres = dtRepasPris.Rows(i + 1)
                If rowRepasPrisEleveAvant("Hote_Id") = rowRepasPrisEleveApres("Hote_Id") Then
                    ' The single-row form requires one amount per pupil. A pupil with two
                    ' different amounts stops the export.
                    If rowRepasPrisEleveAvant("MONTANT_ARS_Num") <> rowRepasPrisEleveApres("MONTANT_ARS_Num") Then
                        Throw New Exception("Export annulé suite à une mauvaise attribution des montants d'aides : " + vbNewLine + "L'élève '" & rowRepasPrisEleveAvant("NOM") & " " & rowRepasPrisEleveAvant("PRENOM") & "' a reçu des aides de différents montants sur la période demandée.")
                    End If
                    ''mettre le régime le plus fort au début (par contre, pour les aides, ce sont tout a priori les mêmes montants)
                    If rowRepasPrisEleveAvant("REPAS_PRIS") < rowRepasPrisEleveApres("REPAS_PRIS") Then
                        rowRepasPrisEleveAvant("REGIME") = rowRepasPrisEleveApres("REGIME")
                    End If
                    rowRepasPrisEleveAvant("REPAS_PRIS") += rowRepasPrisEleveApres("REPAS_PRIS")
                    rowRepasPrisEleveAvant("TOTAL_AIDE_Num") += rowRepasPrisEleveApres("TOTAL_AIDE_Num")
                    dtRepasPris.Rows.RemoveAt(i + 1)
                End If
            Next
        End If

        ' The amounts are checked before the per-pupil merge, but the user is only asked here,
        ' after it.
        If lstMontantsAberrants.Count > 0 Then
            Dim sMessage As String
            sMessage = "Certaines aides attribuées ont des montants anormaux :" + vbNewLine
            For Each montant As Integer In lstMontantsAberrants
                sMessage += "          " & VELRELIA.Conversion.Convert.AmountToDecimal(montant) & vbNewLine
            Next
            sMessage += vbNewLine & "Il est conseillé de contacter la société Lorbevo (01.02.03.04.05) pour essayer de régulariser cette configuration." + vbNewLine + vbNewLine
            sMessage += "Voulez-vous quand même continuer le traitement avec ces montants d'aide ?"

            ' Both No and Cancel abort the export.
            If MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                Throw New Exception("Export annulé suite à une mauvaise configuration des montants d'aides")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Maps each mapped local regime label to its displayed code, such as "DP2". Rows left blank
    ''' are skipped. Two grid rows with the same label would make Add throw.
    ''' </summary>
    Private Function PreparerDictionnaireRegime() As Dictionary(Of String, String)
        Dim dictRegime As New Dictionary(Of String, String)
        Dim ligneGrid As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each ligneGrid In grdRegime.Rows
            If ligneGrid.Cells("Regime_Collectivite").Text.Trim.Length > 0 Then
                dictRegime.Add(ligneGrid.Cells("Regime_Lib").Text, ligneGrid.Cells("Regime_Collectivite").Text.Trim)
            End If
        Next

        Return dictRegime
    End Function

    ''' <summary>
    ''' Builds a header line and one line per row, separated by semicolons. Empty input returns an
    ''' empty string, which GenererFichier treats as "no data".
    ''' </summary>
    Private Function ConvertirDataTableEnLignesCSV(ByVal dt As DataTable) As String
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then
            Return ""
        End If

        Dim strContenuCsv As String = ""
        Dim sLigne As String = ""

        Const d As String = ";"

        ''Traitement du nom des colonnes (header)
        For Each column As DataColumn In dt.Columns
            If sLigne.Length > 0 Then sLigne += d
            ' Removes "_Num" and turns underscores into spaces. For example, MONTANT_ARS_Num
            ' becomes "MONTANT ARS".
            sLigne += column.ColumnName.Replace("_Num", "").Replace("_", " ")
        Next

        Dim sLigneCSV As String
        For Each row As DataRow In dt.Rows
            sLigneCSV = ""
            For Each column As DataColumn In dt.Columns
                If sLigneCSV.Length > 0 Then sLigneCSV += d

                ' Cent amounts are written as decimals with a dot. For example, 180 gives "1.80",
                ' 60 gives "0.60", and 300 gives "3" because the ".00" part is dropped.
                If column.ColumnName.Contains("_Num") Then
                    ''traitement des champs monétaires au format décimal
                    Dim montantSansVirgule As String = row(column)
                    If montantSansVirgule = "0" Then
                        sLigneCSV += "0"
                    Else
                        ' With two digits or fewer, the integer part is written as 0.
                        If montantSansVirgule.Length > 2 Then
                            sLigneCSV += montantSansVirgule.Substring(0, montantSansVirgule.Length - 2)
                        Else
                            sLigneCSV += "0"
                        End If
                        If Not montantSansVirgule.EndsWith("00") Then
                            sLigneCSV += "." & montantSansVirgule.Substring(montantSansVirgule.Length - 2)
                        End If
                    End If
                Else
                    sLigneCSV &= row(column)
                End If
            Next
            strContenuCsv += sLigneCSV & vbNewLine
        Next
        ' The header line ends with a line break of its own, and every data line also ends with
        ' one.
        Return sLigne & vbNewLine & strContenuCsv
    End Function

    ''' <summary>
    ''' Shows a save dialog with the proposed name. On OK with a ".csv" name it writes the text as
    ''' UTF-8. Cancel writes nothing.
    ''' </summary>
    Private Sub EnregistrerFichier(ByVal sNomFichier As String, ByVal sContenuCSV As String)
        Dim dlgEnregistrerFichier As New SaveFileDialog
        dlgEnregistrerFichier.FileName = sNomFichier
        dlgEnregistrerFichier.DefaultExt = ".csv"
        dlgEnregistrerFichier.Filter = "Fichier de repas (*.csv)|*.csv"

        If dlgEnregistrerFichier.ShowDialog = Windows.Forms.DialogResult.OK Then
            If dlgEnregistrerFichier.FileName.ToLower.EndsWith(".csv") Then
                System.IO.File.WriteAllText(dlgEnregistrerFichier.FileName, sContenuCSV, System.Text.Encoding.UTF8)
                MessageBox.Show("Fichier enregistré avec succès.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Seul le format CSV est autorisé.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Reopens the dialog with the original proposed name until the user picks a ".csv"
                ' name or cancels.
                EnregistrerFichier(sNomFichier, sContenuCSV)
            End If
        End If
    End Sub

End Class
