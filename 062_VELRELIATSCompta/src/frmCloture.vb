' Drives the month-end closing of an establishment's accounting journal and the browsing of past
' closings on a two-tab form; each tab loads on demand, using its Tag as a loaded flag. On the
' closing tab, choosing an establishment fills the month combo with the months still open.
' Verifier shows a month's per-account balance. Cloturer first checks for pending TG files, then
' runs Cloture as a background treatment. Inside one transaction, Cloture creates a BFM per month
' from the oldest up to the selected one, stamps the matching journal pieces with it and stores
' per-host balances, and the shared flag bClotureOk carries the outcome back. On the history tab,
' selecting a BFM loads a two-level balance (account, then counterpart), which can be printed as a
' duplicate.
Imports VELRELIA.Ressources
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables
Public Class frmCloture
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Column captions come from this manager, keyed as the form Name, a dot and the grid column
    ''' key, so a new or renamed column needs a matching resource entry.
    ''' </summary>
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Message texts are looked up with keys made of the form Name plus a suffix such as
    ''' .MsgBoxCloture1 or .MsgBoxClotureOk.
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Outcome of the last Cloture run. It is reset before the run starts and set True only after
    ''' both the commit and the close succeed; cmdCloturer_Click reads it once StartTraitement
    ''' returns.
    ''' </summary>
    Private bClotureOk As Boolean = False

#Region "Chargement et Activation du formulaire"

    ''' <summary>
    ''' The tab handler is attached here rather than with Handles; ChargeFeuille loads the first tab
    ''' itself, and later tab switches go through this handler.
    ''' </summary>
    Private Sub frmCloture_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AddHandler tabCloture.SelectedTabChanged, AddressOf tabCloture_SelectedTabChanged

    End Sub

    Private Sub tabCloture_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)

        ' A tab's Tag doubles as a loaded flag: Nothing or False means its content must be
        ' rebuilt, True means it is current. ResetTab clears the flag after a closing, so the
        ' history picks up the new BFM on its next visit.
        If (tabCloture.SelectedTab.Tag Is Nothing) Or (tabCloture.SelectedTab.Tag = False) Then ChargeTabCloture()

    End Sub

    ''' <summary>
    ''' A new establishment invalidates both the displayed balance and the month list, because the
    ''' months still open depend on that establishment's last closing or first journal action.
    ''' </summary>
    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected

        ' init des totaux et grille balance
        InitBalance()
        ' init liste des mois
        If Not cboEtab.SelectedRow Is Nothing Then SelectListeMois()

    End Sub

    ''' <summary>
    ''' Clearing on each month change keeps the grid and totals from showing figures for a month
    ''' other than the one now selected.
    ''' </summary>
    Private Sub cboMois_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboMois.ValueChanged

        ' init des totaux et grille balance
        InitBalance()

    End Sub

    Private Sub cmdVerifier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVerifier.Click

        ' verif d'un mois present sinon pas de sel
        If cboMois.SelectedItem IsNot Nothing Then SelectBalanceCloture()

    End Sub

    ''' <summary>
    ''' Closing passes three gates: IsCloturePossible must succeed, the user must confirm, then
    ''' Cloture runs as a treatment. The tabs are reset and reloaded whenever the treatment was not
    ''' cancelled, whether or not it succeeded.
    ''' </summary>
    Private Sub cmdCloturer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloturer.Click

        ' verification que la cloture est possible
        ' ie : pas de prelevement/remboursement par fichier TG en attente de validation
        If IsCloturePossible() Then

            Dim strTexteMsg As String
            ' msg de confirmation de la cloture
            strTexteMsg = rmMessage.GetString(Name & ".MsgBoxCloture1") & " " & cboMois.Text & " ?" & vbCrLf
            strTexteMsg = strTexteMsg & rmMessage.GetString(Name & ".MsgBoxCloture2") & vbCrLf & vbCrLf
            strTexteMsg = strTexteMsg & rmMessage.GetString(Name & ".MsgBoxCloture3")
            If MessageBox.Show(strTexteMsg, Text, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                ' cloture
                bClotureOk = False
                ' Cloture runs through StartTraitement with the main window's progress bar.
                ' TraitementAnnule and bClotureOk are checked right after it returns. ResetTab
                ' then marks the other tabs stale, and ChargeTabCloture reloads the closing tab,
                ' re-initialising the establishment combo.
                StartTraitement(New System.Threading.ThreadStart(AddressOf Cloture), VELRELIA.Global.Variables.fMain.ProgressBar)
                ' si cloture non annulee
                If Not TraitementAnnule Then
                    ' msg ok si cloture
                    If bClotureOk Then MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxClotureOk"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' reset des tabs
                    ResetTab()
                    ' rechargement historique des clotures si cloture possible
                    ChargeTabCloture()
                End If ' si cloture non annulee
            End If ' confirm
        End If ' cloture possible

    End Sub

    Private Sub grdBFM_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles grdBFM.AfterSelectChange

        ' Only the first selected row is used; SelectBFMHisto reads its hidden Bfm_Id.
        If grdBFM.Selected.Rows.Count > 0 Then
            ' on selectionne le detail de la BFM
            StartTraitement(New System.Threading.ThreadStart(AddressOf SelectBFMHisto), VELRELIA.Global.Variables.fMain.ProgressBar)
            ' This caption, holding the closing date, is also printed as the report heading by
            ' cmdDuplicata_Click.
            grdBalanceHisto.Text = "Clôture du " & grdBFM.Selected.Rows(0).Cells("Bfm_Date").Text
        End If

    End Sub

#End Region

#Region "Fonctions/Procedures generales"

    ''' <summary>
    ''' The tab is flagged as loaded before being filled, so SelectedTabChanged does not rebuild it
    ''' on the next visit.
    ''' </summary>
    Private Sub ChargeTabCloture()

        ' on met a jour la propriete tag de la tab
        tabCloture.SelectedTab.Tag = True

        ' appel de la sub correspondante
        Select Case tabCloture.SelectedTab.Key
            Case "Cloture"
                ' acces boutons
                cmdCloturer.AccesBoutons(VELRELIA.Global.Droit.Cloture)
                cboEtab.Init()
            Case "Historique"
                ' The history tab loads only the BFM list here; the balance of a closing loads
                ' when a row of that list is selected.
                ChargeTabPageHistorique()
        End Select

    End Sub

    ''' <summary>
    ''' Marks every tab stale, then flags the current one again, so only the tabs not on screen
    ''' rebuild on their next selection.
    ''' </summary>
    Private Sub ResetTab()

        For Each tabFor As Infragistics.Win.UltraWinTabControl.UltraTab In tabCloture.Tabs
            tabFor.Tag = False
        Next
        tabCloture.SelectedTab.Tag = True

    End Sub

    ''' <summary>
    ''' Derives one row's balance from its Total_Credit and Total_Debit cells. The integer
    ''' difference credit minus debit goes to Solde_Credit when zero or positive; otherwise its
    ''' absolute value goes to Solde_Debit. The same amount is added to the matching ByRef
    ''' accumulator. For example, credit 15000 and debit 20000 after AmountToInteger give -5000, so
    ''' 5000 is added to SoldeDebit and shown in Solde_Debit. A zero balance lands in Solde_Credit.
    ''' </summary>
    Private Sub CalculSolde(ByRef Row As Infragistics.Win.UltraWinGrid.UltraGridRow, ByRef SoldeDebit As Integer, ByRef SoldeCredit As Integer)

        ' Callers have already turned these cells into decimals with AmountToDecimal, so they are
        ' converted back here and the subtraction runs on integers.
        Dim intTotalCredit As Integer = Convert.AmountToInteger(Row.Cells("Total_Credit").Value)
        Dim intTotalDebit As Integer = Convert.AmountToInteger(Row.Cells("Total_Debit").Value)
        Dim intSolde As Integer = intTotalCredit - intTotalDebit
        If intSolde >= 0 Then
            SoldeCredit = SoldeCredit + intSolde
            Row.Cells("Solde_Credit").Value = Convert.AmountToDecimal(intSolde)
        Else
            intSolde = Math.Abs(intSolde)
            SoldeDebit = SoldeDebit + intSolde
            Row.Cells("Solde_Debit").Value = Convert.AmountToDecimal(intSolde)
        End If

    End Sub

#End Region

#Region "Clôture de mois"

    ''' <summary>
    ''' Rebuilds cboMois with the months that can be closed, most recent first, and enables or
    ''' disables both buttons to match.
    ''' </summary>
    Private Sub SelectListeMois()

        Dim intCpt As Integer
        Dim intNbMois As Integer

        ' on vide la combo
        cboMois.Items.Clear()

        ' recuperation du nombre de BFM de l'etab
        Dim dtDernierBFMDate As Date = VELRELIA.Global.Data.GetLastDateBFM(cboEtab.Value)
        ' A Date compared with Nothing is compared with Date.MinValue, which this test takes to
        ' mean no BFM. With a BFM, only the months between that closing and the current month are
        ' offered. For example, a last BFM three calendar months back gives a DateDiff of 3, minus
        ' 1 yields 2 entries: last month and the one before. The current month is never offered.
        If dtDernierBFMDate <> Nothing Then
            ' il y a une BFM pour l'etab
            intNbMois = DateDiff(DateInterval.Month, dtDernierBFMDate, Now) - 1
        Else
            ' pas de BFM : recup de la premiere date de traitement/acces a TSCompta
            Dim strReq As String
            Dim dsDate As DataSet
            Dim LaDateHeure As Date
            ' requete sql
            strReq = "SELECT MIN(Journal_Date_Heure_Action) "
            strReq = strReq & "FROM TSC_Journal "
            strReq = strReq & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            strReq = strReq & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
            strReq = strReq & "LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
            strReq = strReq & "WHERE TSC_Journal.Compte_Id Is Not Null "
            strReq = strReq & "AND (TSF_Hote.Etab_Id = " & cboEtab.Value & " "
            strReq = strReq & "OR TSF_JetDistrib.Etab_Id = " & cboEtab.Value & ") "
            ' execution
            dsDate = New DataSet
            ' On a query error the combo stays empty and the buttons keep their previous state.
            If Not BDD.ExecuteSelect(strReq, "Date", dsDate) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If

            ' MIN returns NULL when no journal line qualifies. The branch below treats a result
            ' equal to Nothing as no journal and offers no month.
            LaDateHeure = Convert.SiDbNull(dsDate.Tables(0).Rows(0).ItemArray(0), Convert.RetourDbNull.DateHeure)
            ' date de la 1ere action => clotures en ordre
            If LaDateHeure <> Nothing Then
                intNbMois = DateDiff(DateInterval.Month, LaDateHeure, Now)
            Else
                ' aucun journal depuis le debut de l'appli TSCompta
                intNbMois = 0
            End If
        End If
        ' Verifier is enabled as soon as one month exists. Cloturer also needs the Modif access
        ' type on the Cloture right.
        If intNbMois > 0 Then
            cmdVerifier.Enabled = True
            cmdCloturer.Enabled = VELRELIA.Global.Autorisation.TypeAcces(VELRELIA.Global.Droit.Cloture) = VELRELIA.Global.TypeAcces.Modif
            ' ajout des dates des mois à cloturer a la combo
            For intCpt = 1 To intNbMois
                ' DataValue is today moved back intCpt months (AddMonths clamps the day to that
                ' month's length), so readers use only its year and month. The label shows the
                ' full month name and a two-digit year.
                cboMois.Items.Add(Date.Today.AddMonths(-intCpt), Date.Today.AddMonths(-intCpt).ToString("MMMM yy"))
            Next

            ' par defaut : le mois le plus recent a cloturer
            cboMois.Value = cboMois.Items(0).DataValue
        Else
            ' aucune cloture possible
            cmdVerifier.Enabled = False
            cmdCloturer.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Loads the selected month's per-account debit and credit totals for the establishment into
    ''' grdBalanceCloture; nothing is written to the database.
    ''' </summary>
    Private Sub SelectBalanceCloture()

        Dim dtDebut As Date
        Dim dtFin As Date
        Dim dtDateCloture As Date
        Dim dsBalance As New DataSet

        ' curseur sablier
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        ' date du mois sel
        dtDateCloture = CDate(cboMois.Value)
        ' date de debut et fin du mois sel
        Dim intNbJrMois As Integer = Date.DaysInMonth(dtDateCloture.Year, dtDateCloture.Month)
        ' The window covers the whole month, both bounds inclusive in the query: from the first
        ' day at 00:00:00 to the last day at 23:59:59. A 30-day month, for example, ends on day 30
        ' at 23:59:59.
        dtDebut = New Date(dtDateCloture.Year, dtDateCloture.Month, 1, 0, 0, 0)
        dtFin = New Date(dtDateCloture.Year, dtDateCloture.Month, intNbJrMois, 23, 59, 59)

        ' requete sql
        Dim strReq As String = "SELECT (C1.Compte_Lib || ' - ' || C1.Compte_Cpt_Affect) AS Compte_Lib1, CAST(SUM(J1.Journal_Mnt_Debit) AS varchar) AS Total_Debit, CAST(SUM(J1.Journal_Mnt_Credit) AS varchar) AS Total_Credit "
        strReq = strReq & "FROM TSC_Journal AS J1 "
        strReq = strReq & "	INNER JOIN TSC_Compte AS C1 ON J1.Compte_Id = C1.Compte_Id "
        strReq = strReq & "	LEFT JOIN TSF_Hote AS H1 ON J1.Hote_Id = H1.Hote_Id "
        strReq = strReq & "	LEFT JOIN TSF_Jet ON J1.Jet_Id = TSF_Jet.Jet_Id "
        strReq = strReq & "	LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        strReq = strReq & "WHERE J1.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(dtDebut.ToString) & " "
        strReq = strReq & "	AND J1.Journal_Date_Heure_Action <= " & Convert.ToDateBDD(dtFin.ToString) & " "
        strReq = strReq & "	AND (H1.Etab_Id = " & cboEtab.Value & " "
        strReq = strReq & "		OR TSF_JetDistrib.Etab_Id = " & cboEtab.Value & ") "
        strReq = strReq & "GROUP BY Compte_Lib1 "
        strReq = strReq & "ORDER BY Compte_Lib1 "

        ' The hourglass is reset on both branches; on failure the grid keeps the content
        ' InitBalance left.
        If Not BDD.ExecuteSelect(strReq, "Total", dsBalance) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Else
            grdBalanceCloture.BeginUpdate()
            grdBalanceCloture.DataSource = dsBalance
            grdBalanceCloture.DataBind()
            ' Runs between BeginUpdate and EndUpdate, so the unbound columns, captions and
            ' computed cells are all in place before the grid repaints.
            ModifGridBalanceCloture()
            grdBalanceCloture.EndUpdate()
        End If

        ' curseur normal
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

    End Sub

    ''' <summary>
    ''' Adds the two unbound balance columns, formats the grid, and computes the movement and
    ''' balance totals shown in the four text boxes.
    ''' </summary>
    Private Sub ModifGridBalanceCloture()

        Dim bdCloturer As Infragistics.Win.UltraWinGrid.UltraGridBand
        ' espace de nommage
        bdCloturer = grdBalanceCloture.Bands(0)
        ' enleve les colonnes non liees a la DB
        bdCloturer.Columns.ClearUnbound()
        ' ajout des 2 colonnes de soldes à la grid (non liées)
        bdCloturer.Columns.Add("solde_debit")
        bdCloturer.Columns.Add("solde_credit")

        ' chargement des libelles de colonnes depuis le fichier de ressources
        Dim UGC As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each UGC In bdCloturer.Columns
            ' Every column, bound or unbound, needs a resource entry under Name.ColumnKey.
            UGC.Header.Caption = rmLibelle.GetString(Name & "." & UGC.Key)
        Next

        ' redimensionnement libre des colonnes
        grdBalanceCloture.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        ' taille des colonnes
        bdCloturer.Columns.Item("Compte_Lib1").Width = 150
        bdCloturer.Columns.Item("Total_Debit").Width = 85
        bdCloturer.Columns.Item("Total_Credit").Width = 85
        bdCloturer.Columns.Item("Solde_Debit").Width = 100
        bdCloturer.Columns.Item("Solde_Credit").Width = 100
        ' alignement a droite des colonnes de soldes
        bdCloturer.Columns.Item("Total_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bdCloturer.Columns.Item("Total_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bdCloturer.Columns.Item("Solde_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bdCloturer.Columns.Item("Solde_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' variables
        Dim Grid_Row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim intSoldeDebit As Integer
        Dim intSoldeCredit As Integer
        Dim intTotSoldeDebit As Integer
        Dim intTotSoldeCredit As Integer
        Dim intTotMntDebit As Integer
        Dim intTotMntCredit As Integer

        ' For each row, the movement totals are summed from the raw values before the cells are
        ' reformatted with AmountToDecimal; CalculSolde then reads the reformatted cells.
        For Each Grid_Row In grdBalanceCloture.Rows()
            ' Reset per row so that CalculSolde's ByRef accumulation yields this row's balance
            ' alone, which is then added to the grand totals.
            intSoldeCredit = 0
            intSoldeDebit = 0
            ' total mouvements
            ' - debit
            If Not IsDBNull(Grid_Row.Cells("Total_Debit").Value) Then intTotMntDebit += Grid_Row.Cells("Total_Debit").Value
            ' - credit
            If Not IsDBNull(Grid_Row.Cells("Total_Credit").Value) Then intTotMntCredit += Grid_Row.Cells("Total_Credit").Value
            ' formatage pour affichage en euros
            Grid_Row.Cells("Total_Debit").Value = Convert.AmountToDecimal(Grid_Row.Cells("Total_Debit").Value)
            Grid_Row.Cells("Total_Credit").Value = Convert.AmountToDecimal(Grid_Row.Cells("Total_Credit").Value)

            ' calcul du solde
            CalculSolde(Grid_Row, intSoldeDebit, intSoldeCredit)
            ' total soldes
            intTotSoldeDebit = intTotSoldeDebit + intSoldeDebit
            intTotSoldeCredit = intTotSoldeCredit + intSoldeCredit
        Next Grid_Row

        ' MAJ des totaux
        grdBalanceCloture.UpdateData()
        ' totaux soldes
        txtSoldeDebitCloture.Text = Convert.AmountToDecimal(intTotSoldeDebit)
        txtSoldeCreditCloture.Text = Convert.AmountToDecimal(intTotSoldeCredit)
        ' totaux mouvements
        txtMouvementDebitCloture.Text = Convert.AmountToDecimal(intTotMntDebit)
        txtMouvementCreditCloture.Text = Convert.AmountToDecimal(intTotMntCredit)
        ' pyjama
        grdBalanceCloture.Pyjama()

    End Sub

    ''' <summary>
    ''' Empties the balance grid and sets the four total boxes back to 0; called whenever the
    ''' establishment or the month changes.
    ''' </summary>
    Private Sub InitBalance()

        ' vidage grid
        grdBalanceCloture.Clear()
        grdBalanceCloture.Clear()
        ' reinit des textbox
        txtMouvementCreditCloture.Text = "0"
        txtMouvementDebitCloture.Text = "0"
        txtSoldeCreditCloture.Text = "0"
        txtSoldeDebitCloture.Text = "0"

    End Sub

    ''' <summary>
    ''' Runs as the treatment started by cmdCloturer_Click. Every month from the oldest listed one
    ''' up to the selected one is handled inside one transaction, committed once after the last
    ''' month. Cancellation at any checkpoint rolls back all of them through AnnulationCloture.
    ''' </summary>
    Private Sub Cloture()

        Dim objProgressBar As VELRELIA.ControlsLook.TS_StatusProgressBar
        Dim intcpt, intNbJrMoisACloturer, intBFMId As Integer
        Dim dtDebut As Date
        Dim dtFin As Date
        Dim dtDateCloture As Date
        Dim dsIdBFM As DataSet
        Dim strReq As String
        Dim strTextJournal As String

        bClotureOk = False

        ' ouverture connexion bdd
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            ' Errors jump to FinCloture with bClotureOk still False, so no success message
            ' follows.
            GoTo FinCloture
        End If
        ' debut transaction
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo FinCloture
        End If

        ' visualisation progressbar
        objProgressBar = VELRELIA.Global.Variables.fMain.ProgressBar
        ' The loop below walks the combo from its last item (the oldest month) to SelectedIndex,
        ' so earlier months are closed before later ones. With 3 items and the middle one
        ' selected, intcpt takes 2 then 1, and the most recent month stays open.
        objProgressBar.Visible = True

        ' Pour chq mois a cloturer (du moins recent au plus recent)
        For intcpt = cboMois.Items.Count - 1 To cboMois.SelectedIndex Step -1
            ' date du mois sel
            dtDateCloture = CType(cboMois.Items(intcpt).DataValue, Date)
            ' date de debut du mois sel
            intNbJrMoisACloturer = Date.DaysInMonth(dtDateCloture.Year, dtDateCloture.Month)
            ' The same whole-month window as in SelectBalanceCloture, rebuilt for each month of
            ' the loop.
            dtDebut = New Date(dtDateCloture.Year, dtDateCloture.Month, 1, 0, 0, 0)
            ' date de fin du mois sel
            dtFin = New Date(dtDateCloture.Year, dtDateCloture.Month, intNbJrMoisACloturer, 23, 59, 59)
            ' init des dsets
            dsIdBFM = New DataSet

            ' DEBUT - creation BFM et MAJ des journaux ------------------------------------------------------------
            objProgressBar.AffichProgressBar("Clôture " & dtDateCloture.ToString("MMMM yyyy") & " en cours...")
            ' recupe de l'id de la nouvelle BFM
            If Not BDD.ExecuteStoredProcedure("SELECT NextId('TSC_BFM')", dsIdBFM, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                GoTo FinCloture
            End If
            ' recup de l'id de la cloture
            intBFMId = dsIdBFM.Tables(0).Rows(0).Item(0)

            ' CREATION BFM
            strReq = "INSERT INTO TSC_Bfm "
            ' Bfm_Num is read by subquery from the establishment's counter before the UPDATE below
            ' increments it, so this insert must stay ahead of that update. Bfm_Date is the
            ' month's last second, and Bfm_Titre is left empty.
            strReq = strReq & "	(Bfm_Id, Etab_Id, Bfm_Num, Bfm_Titre, Bfm_Date, Bfm_User) "
            strReq = strReq & "VALUES (" & intBFMId & ", "
            strReq = strReq & cboEtab.Value & ", "
            strReq = strReq & "	(SELECT EtabCompta_Num_Bfm "
            strReq = strReq & "		FROM TSC_EtabCompta "
            strReq = strReq & "		WHERE Etab_Id = " & cboEtab.Value & "), "
            strReq = strReq & "	'', "
            strReq = strReq & Convert.ToDateBDD(dtFin) & ", "
            strReq = strReq & Convert.ToTxtBDD(VELRELIA.Global.Variables.User_Nom) & " "
            strReq = strReq & ")"
            If Not BDD.ExecuteInsert(strReq) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                GoTo FinCloture
            End If

            ' enregistrement de l'action utilisateur
            strTextJournal = ""
            ' The establishment name is added to the event text only when the combo lists more
            ' than one establishment.
            If cboEtab.Rows.Count > 1 Then
                strTextJournal = " (" & cboEtab.Texte & ")"
            End If
            Evenement.SetEvenSoft(Acte.Cloture, "Clôture de " & dtFin.ToString("MMMM yyyy") & strTextJournal)

            ' annulation ?
            If TraitementAnnule Then AnnulationCloture() : Exit Sub

            ' MAJ du n° suivant de BFM
            strReq = "UPDATE TSC_EtabCompta "
            strReq = strReq & "SET "
            strReq = strReq & "	EtabCompta_Num_Bfm = EtabCompta_Num_Bfm + 1 "
            strReq = strReq & "WHERE Etab_Id = " & cboEtab.Value & " "
            If Not BDD.ExecuteUpdate(strReq) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                GoTo FinCloture
            End If

            ' annulation ?
            If TraitementAnnule Then AnnulationCloture() : Exit Sub

            ' MAJ des journaux du mois
            strReq = "UPDATE TSC_Journal "
            ' Every line of a matching piece is stamped, not only the line that matched. The inner
            ' query selects pieces that have, within the establishment and the month, a line whose
            ' account affectation code starts with 4, paired in the same piece with one starting
            ' with 5 or 7; or 5 paired with 4 or 7; or 7 paired with 4.
            strReq = strReq & "SET "
            ' enregistrement de la BFM
            strReq = strReq & "	Bfm_Id = " & intBFMId & " "
            strReq = strReq & "WHERE Journal_Piece IN "
            strReq = strReq & "	(SELECT DISTINCT J1.Journal_Piece "
            strReq = strReq & "		FROM (TSC_Journal AS J1 "
            strReq = strReq & "			INNER JOIN TSC_Compte AS C1 ON J1.Compte_Id = C1.Compte_Id "
            strReq = strReq & "			LEFT JOIN TSF_Hote AS H1 ON J1.Hote_Id = H1.Hote_Id "
            strReq = strReq & "			LEFT JOIN TSF_Jet AS Jet1 ON J1.Jet_Id = Jet1.Jet_Id "
            strReq = strReq & "			LEFT JOIN TSF_JetDistrib AS JD1 ON Jet1.JetDistrib_Id = JD1.JetDistrib_Id) "
            strReq = strReq & "			INNER JOIN "
            strReq = strReq & "				(TSC_Journal AS J2 "
            strReq = strReq & "					INNER JOIN TSC_Compte AS C2 ON J2.Compte_Id = C2.Compte_Id "
            strReq = strReq & "       ) "
            strReq = strReq & "				ON J1.Journal_Piece = J2.Journal_Piece "
            strReq = strReq & "		WHERE ((C1.Compte_Cpt_Affect LIKE '4%' "
            strReq = strReq & "				AND (C2.Compte_Cpt_Affect LIKE '5%' "
            strReq = strReq & "					OR C2.Compte_Cpt_Affect LIKE '7%')) "
            strReq = strReq & "				OR (C1.Compte_Cpt_Affect LIKE '5%' "
            strReq = strReq & "					AND (C2.Compte_Cpt_Affect LIKE '4%' "
            strReq = strReq & "						OR C2.Compte_Cpt_Affect LIKE '7%')) "
            strReq = strReq & "				OR (C1.Compte_Cpt_Affect LIKE '7%' "
            strReq = strReq & "					AND C2.Compte_Cpt_Affect LIKE '4%')) "
            strReq = strReq & "			AND (H1.Etab_Id = " & cboEtab.Value & " "
            strReq = strReq & "				OR JD1.Etab_Id = " & cboEtab.Value & ") "
            strReq = strReq & "			AND J1.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(dtDebut.ToString) & " "
            strReq = strReq & "			AND J1.Journal_Date_Heure_Action <= " & Convert.ToDateBDD(dtFin.ToString) & ") "
            If Not BDD.ExecuteUpdate(strReq) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                GoTo FinCloture
            End If
            ' FIN - creation BFM et MAJ des journaux --------------------------------------------------------------

            ' annulation ?
            If TraitementAnnule Then AnnulationCloture() : Exit Sub

            ' verification des comptes
            If Not ValideCompte(dtDebut, dtFin) Then GoTo FinCloture

            ' annulation ?
            If TraitementAnnule Then AnnulationCloture() : Exit Sub

        Next intcpt

        ' MAJ OK : commit transaction
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo FinCloture
        End If
        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            GoTo FinCloture
        End If

        ' Reached only when every month, the commit and the close have all succeeded.
        bClotureOk = True

FinCloture:
        ' StopTraitement ends the treatment on the success and error paths; the cancellation paths
        ' leave earlier through Exit Sub after AnnulationCloture.
        StopTraitement()

    End Sub

    ''' <summary>
    ''' Called by Cloture for each month, after that month's journal lines are stamped. For each
    ''' distinct account, host and period with journal lines in the month for the establishment, it
    ''' stores a balance row in TSC_HoteCompte dated at the month's end. Returns False on a database
    ''' error, and True both when done and when cancelled, leaving the cancellation to the caller's
    ''' TraitementAnnule check.
    ''' </summary>
    Private Function ValideCompte(ByVal DateDebut As Date, ByVal DateFin As Date) As Boolean

        Dim dsCpteHote As DataSet
        Dim intSolde As Integer
        ' declaration variable d'avancement
        Dim dcAvancement As Decimal
        ' declaration nombre de compte a valider
        Dim intNbCompte As Integer

        ' recuperation des comptes / hotes des journaux du mois
        Dim strReq As String
        ' A line belongs to the establishment through its host when it has no TSC_JournalCreance
        ' link, and through the linked creance's establishment when it has one. Lines without a
        ' host or account are ignored, and DISTINCT keeps one row per account, host and period.
        strReq = "SELECT DISTINCT TSC_Journal.Compte_Id, TSC_Journal.Hote_Id, ELRETRA_Creance.Periode_Id "
        strReq = strReq & "FROM TSC_Journal "
        strReq = strReq & "	INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        strReq = strReq & " LEFT JOIN (TSC_JournalCreance INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id) ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
        strReq = strReq & "WHERE TSC_Journal.Hote_Id IS NOT Null "
        strReq = strReq & "	AND TSC_Journal.Compte_Id IS NOT Null "
        strReq = strReq & "	AND TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(DateDebut.ToString) & " "
        strReq = strReq & "	AND TSC_Journal.Journal_Date_Heure_Action <= " & Convert.ToDateBDD(DateFin.ToString) & " "
        strReq = strReq & "	AND ( "
        strReq = strReq & "       (TSC_JournalCreance.JournalCreance_Id Is     Null AND TSF_Hote.Etab_Id    = " & cboEtab.Value & ") "
        strReq = strReq & "	    OR "
        strReq = strReq & "       (TSC_JournalCreance.JournalCreance_Id Is Not Null AND ELRETRA_Creance.Etab_Id = " & cboEtab.Value & ") "
        strReq = strReq & "	    ) "
        strReq = strReq & " ORDER BY Compte_Id, Hote_Id, Periode_Id "

        dsCpteHote = New DataSet
        If Not BDD.ExecuteSelect(strReq, "Liste", dsCpteHote) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        ' visualisation progressbar
        VELRELIA.Global.Variables.fMain.ProgressBar.Visible = True
        ' nombre de comptes
        intNbCompte = dsCpteHote.Tables(0).Rows.Count

        Dim row As DataRow
        For Each row In dsCpteHote.Tables(0).Rows
            ' calcul du solde
            intSolde = VELRELIA.Global.Journal.GetSoldeCompte(row("Compte_Id"), row("Hote_Id"), DateFin.AddSeconds(1), IIf(IsDBNull(row("Periode_Id")), Nothing, row("Periode_Id")))

            ' enregistrement du solde dans la table TSC_HoteCompte
            strReq = "INSERT INTO TSC_HoteCompte "
            strReq = strReq & "	(Compte_Id, Hote_Id, HoteCompte_Solde, HoteCompte_Date, Periode_Id) "
            strReq = strReq & "VALUES("
            strReq = strReq & row("Compte_Id") & ", "
            strReq = strReq & row("Hote_Id") & ", "
            strReq = strReq & intSolde & ", "
            strReq = strReq & Convert.ToDateBDD(DateFin) & ", "
            ' A NULL Periode_Id is written as the SQL literal Null.
            strReq = strReq & IIf(IsDBNull(row("Periode_Id")), "Null", row("Periode_Id")) & " "
            strReq = strReq & ")"
            If Not BDD.ExecuteInsert(strReq) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If

            ' annulation ?
            If TraitementAnnule Then Return True

            ' MAJ de la progressbar
            dcAvancement = dcAvancement + (100 / intNbCompte)
            ' Each row adds 100 / intNbCompte percent: with 8 rows that is 12.5 per row, reaching
            ' 100.0. An empty result skips the loop, so the division never runs with zero.
            VELRELIA.Global.Variables.fMain.ProgressBar.Position = dcAvancement
            VELRELIA.Global.Variables.fMain.ProgressBar.LabelMessage = dcAvancement.ToString("0.0") & "%"
        Next row

        ' on re-cache le progress bar
        VELRELIA.Global.Variables.fMain.ProgressBar.Visible = False

        Return True

    End Function

    ''' <summary>
    ''' Cancels a closing in progress: the open transaction is rolled back with a raw ROLLBACK
    ''' command and the connection closed. The progress bar is hidden even when the connection was
    ''' already closed, but not if the rollback itself fails.
    ''' </summary>
    Private Sub AnnulationCloture()

        If BDD.IsOpen Then
            If Not BDD.ExecuteCommand("ROLLBACK", False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If
            If Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        End If
        VELRELIA.Global.Variables.fMain.ProgressBar.Visible = False

    End Sub

    ''' <summary>
    ''' Before closing, looks for TSC_DiskTG rows dated up to each month's end for the
    ''' establishment. Any row blocks the closing, and its kind is reported. Each month's end bound
    ''' includes the earlier months, so a row is reported on the first pass that covers its date.
    ''' </summary>
    Private Function IsCloturePossible() As Boolean

        Dim dtDateCloture As Date
        Dim dtFin As Date
        Dim intcpt, intNbJrMoisACloturer As Integer
        Dim strReq As String
        Dim dsDiskTG As DataSet
        Dim drW As DataRow
        Dim strMsg As String

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        For intcpt = cboMois.Items.Count - 1 To cboMois.SelectedIndex Step -1
            ' date du mois sel
            dtDateCloture = CType(cboMois.Items(intcpt).DataValue, Date)
            ' date de fin du mois sel
            intNbJrMoisACloturer = Date.DaysInMonth(dtDateCloture.Year, dtDateCloture.Month)
            dtFin = New Date(dtDateCloture.Year, dtDateCloture.Month, intNbJrMoisACloturer, 23, 59, 59)
            ' inits
            dsDiskTG = New DataSet
            ' reqsql
            strReq = "SELECT * "
            strReq = strReq & "FROM TSC_DiskTG "
            strReq = strReq & "	INNER JOIN TSF_Hote ON TSC_DiskTG.Hote_Id = TSF_Hote.Hote_Id "
            strReq = strReq & "	LEFT JOIN ELRETRA_Creance ON TSC_DiskTG.Creance_Id = ELRETRA_Creance.Creance_Id "
            strReq = strReq & "WHERE TSC_DiskTG.DiskTG_Date <= " & Convert.ToDateBDD(dtFin) & " "
            strReq = strReq & "	AND ("
            ' Same establishment rule as in ValideCompte: through the host when the TG row has no
            ' creance, through the creance's establishment otherwise.
            strReq = strReq & "      (TSC_DiskTG.Creance_Id Is     NULL AND TSF_Hote.Etab_Id    = " & cboEtab.Value & " )"
            strReq = strReq & "	    OR "
            strReq = strReq & "      (TSC_DiskTG.Creance_Id Is NOT NULL AND ELRETRA_Creance.Etab_Id = " & cboEtab.Value & " )"
            strReq = strReq & "     )"
            If Not BDD.ExecuteSelect(strReq, "DiskTG", dsDiskTG) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If

            ' presence de lignes dans la table des disktg 
            ' => prelevement ou remboursement par fichier TG en attente de validation
            If dsDiskTG.Tables(0).Rows.Count > 0 Then
                strMsg = ""
                ' Only the first row is described. Without a creance, Disktg_Prelevement true
                ' means a direct debit and false a refund. With a creance, Disktg_Prelevement true
                ' gives a direct debit, then a NULL TypeAvance_Id gives a separate payment, and
                ' anything else a refund.
                drW = dsDiskTG.Tables(0).Rows(0)
                If IsDBNull(drW("Creance_Id")) Then
                    If drW("Disktg_Prelevement") Then
                        strMsg = "Un prélèvement par fichier TG est en attente de validation dans LorbeVo."
                    Else
                        strMsg = "Un remboursement par fichier TG est en attente de validation dans LorbeVo."
                    End If
                ElseIf drW("Disktg_Prelevement") Then
                    strMsg = "Un prélèvement par fichier TG est en attente de validation dans les Droits Constatés."
                ElseIf IsDBNull(drW("TypeAvance_Id")) Then
                    strMsg = "Un paiement séparé par fichier TG est en attente de validation dans les Droits Constatés."
                Else
                    strMsg = "Un remboursement par fichier TG est en attente de validation dans les Droits Constatés."
                End If

                MessageBox.Show(strMsg & vbCrLf & "Cloture impossible.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If
        Next intcpt

        ' Reached only when no month had a pending TG row.
        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        Return True

    End Function

#End Region

#Region "Historique des clôtures"

    Private Sub ChargeTabPageHistorique()

        SelectBFM()

    End Sub

    ''' <summary>
    ''' Lists each BFM of the establishments the user is authorised for, ordered by Bfm_Num, with
    ''' the date formatted as DD/MM/YY by the database.
    ''' </summary>
    Private Sub SelectBFM()

        Dim strReq As String

        ' curseur sablier
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        ' -------------------------------------------------------------------------------------------
        strReq = "SELECT TSC_Bfm.Bfm_Id,"
        strReq = strReq & " TO_CHAR(TSC_Bfm.Bfm_Date, 'DD/MM/YY') AS Bfm_Date,"
        strReq = strReq & "	TSF_Etab.Etab_Nom, Bfm_User"
        strReq = strReq & " FROM TSC_Bfm "
        strReq = strReq & "	INNER JOIN TSF_Etab ON TSC_Bfm.Etab_Id = TSF_Etab.Etab_Id "
        ' The authorisation filter sits in the inner join's condition, where it filters rows just
        ' as a WHERE clause would.
        strReq = strReq & " AND TSC_Bfm.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        strReq = strReq & " ORDER BY TSC_Bfm.Bfm_Num "

        grdBFM.BeginUpdate()
        ' remplissage de la grille
        grdBFM.RempliGrid(strReq, True, False, False, False)
        ' Column setup follows RempliGrid so the bound columns exist when captions and widths are
        ' applied.
        ModifGridBFM()
        grdBFM.EndUpdate()

        ' curseur normal
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Normal)

    End Sub

    Private Sub ModifGridBFM()
        Dim UGC As Infragistics.Win.UltraWinGrid.UltraGridColumn

        ' chargement des libelles de colonnes depuis le fichier de ressources
        For Each UGC In grdBFM.Bands(0).Columns
            UGC.Header.Caption = rmLibelle.GetString(Name & "." & UGC.Key)
        Next

        grdBFM.Bands(0).Columns("Bfm_Date").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        grdBFM.Bands(0).Columns("Bfm_Date").Width = 65
        grdBFM.Bands(0).Columns("Etab_Nom").Width = 150

        grdBFM.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns

        ' Bfm_Id stays in the bound data, only hidden, because SelectBFMHisto reads it from the
        ' selected row.
        grdBFM.Bands(0).Columns("Bfm_Id").Hidden = True
    End Sub

    ''' <summary>
    ''' Runs as a treatment started from grdBFM_AfterSelectChange. Builds a DataSet with a Total
    ''' table (one row per account) and a Detail table (one row per account and counterpart), both
    ''' limited to lines stamped with the selected BFM, and binds it to grdBalanceHisto as a
    ''' two-band hierarchy.
    ''' </summary>
    Private Sub SelectBFMHisto()

        Dim dsRecherche As DataSet
        Dim drdBalance As DataRelation
        Dim strReq As String

        dsRecherche = New DataSet

        StopAnnulation()

        strReq = "SELECT (C1.Compte_Lib || ' - ' || C1.Compte_Cpt_Affect) AS Compte_Lib1, CAST(SUM(J1.Journal_Mnt_Debit) AS varchar) AS Total_Debit, CAST(SUM(J1.Journal_Mnt_Credit) AS varchar) AS Total_Credit "
        strReq = strReq & "FROM (TSC_Journal AS J1 INNER JOIN TSC_Compte AS C1 ON J1.Compte_Id = C1.Compte_Id) "
        strReq = strReq & "INNER JOIN (TSC_Journal AS J2 INNER JOIN TSC_Compte AS C2 ON J2.Compte_Id = C2.Compte_Id) "
        ' Lines are paired within the same piece and, through COALESCE to 0, the same host and
        ' jet, so two NULL hosts or jets count as equal.
        strReq = strReq & "  ON (J1.Journal_Piece = J2.Journal_Piece AND COALESCE(J1.Hote_Id,0) = COALESCE(J2.Hote_Id,0) AND COALESCE(J1.Jet_Id,0) = COALESCE(J2.Jet_Id,0)) "
        strReq = strReq & "WHERE ((C1.Compte_Cpt_Affect LIKE '4%' "
        strReq = strReq & "AND (C2.Compte_Cpt_Affect LIKE '5%' "
        strReq = strReq & "OR C2.Compte_Cpt_Affect LIKE '7%')) "
        strReq = strReq & "OR (C1.Compte_Cpt_Affect LIKE '5%' "
        strReq = strReq & "AND C2.Compte_Cpt_Affect LIKE '4%') "
        strReq = strReq & "OR (C1.Compte_Cpt_Affect LIKE '7%' "
        strReq = strReq & "AND C2.Compte_Cpt_Affect LIKE '4%')) "
        strReq = strReq & "AND J1.Bfm_Id = " & grdBFM.Selected.Rows.Item(0).Cells("Bfm_Id").Value & " "
        strReq = strReq & "GROUP BY Compte_Lib1 "
        strReq = strReq & "ORDER BY Compte_Lib1 "

        If Not BDD.ExecuteSelect(strReq, "Total", dsRecherche) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Else
            ' Detail repeats the same filter and also groups by counterpart, so each Detail
            ' Compte_Lib1 has a matching Total row, as the relation below requires.
            strReq = "SELECT (C1.Compte_Lib || ' - ' || C1.Compte_Cpt_Affect) AS Compte_Lib1, C1.Compte_Cpt_Affect, (C2.Compte_Lib || ' - ' || C2.Compte_Cpt_Affect) AS Compte_Lib_CP, C2.Compte_Cpt_Affect AS Compte_Cpt_Affect_CP, CAST(SUM(J1.Journal_Mnt_Debit) AS varchar) AS Total_Debit, CAST(SUM(J1.Journal_Mnt_Credit) AS varchar) AS Total_Credit "
            strReq = strReq & "FROM (TSC_Journal AS J1 INNER JOIN TSC_Compte AS C1 ON J1.Compte_Id = C1.Compte_Id) "
            strReq = strReq & "INNER JOIN (TSC_Journal AS J2 INNER JOIN TSC_Compte AS C2 ON J2.Compte_Id = C2.Compte_Id) "
            strReq = strReq & "  ON (J1.Journal_Piece = J2.Journal_Piece AND COALESCE(J1.Hote_Id,0) = COALESCE(J2.Hote_Id,0) AND COALESCE(J1.Jet_Id,0) = COALESCE(J2.Jet_Id,0)) "
            strReq = strReq & "WHERE ((C1.Compte_Cpt_Affect LIKE '4%' "
            strReq = strReq & "AND (C2.Compte_Cpt_Affect LIKE '5%' "
            strReq = strReq & "OR C2.Compte_Cpt_Affect LIKE '7%')) "
            strReq = strReq & "OR (C1.Compte_Cpt_Affect LIKE '5%' "
            strReq = strReq & "AND C2.Compte_Cpt_Affect LIKE '4%') "
            strReq = strReq & "OR (C1.Compte_Cpt_Affect LIKE '7%' "
            strReq = strReq & "AND C2.Compte_Cpt_Affect LIKE '4%')) "
            strReq = strReq & "AND J1.Bfm_Id = " & grdBFM.Selected.Rows.Item(0).Cells("Bfm_Id").Value & " "
            strReq = strReq & "GROUP BY Compte_Lib1, C1.Compte_Cpt_Affect, Compte_Lib_CP, Compte_Cpt_Affect_CP "
            strReq = strReq & "ORDER BY Compte_Lib_CP "

            If Not BDD.ExecuteSelect(strReq, "Detail", dsRecherche) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Else
                ' relA links Total to Detail by account label, which makes the grid show Detail as
                ' band 1 under each Total row; ModifGridBFMHisto relies on that second band.
                drdBalance = New DataRelation("relA", dsRecherche.Tables("Total").Columns("Compte_Lib1"), dsRecherche.Tables("Detail").Columns("Compte_Lib1"))
                dsRecherche.Relations.Add(drdBalance)

                grdBalanceHisto.BeginUpdate()
                grdBalanceHisto.DataSource = dsRecherche
                grdBalanceHisto.DataBind()
                ModifGridBFMHisto()
                grdBalanceHisto.EndUpdate()
            End If
        End If

        ' StopTraitement closes the treatment on every path, query errors included.
        StopTraitement()

    End Sub

    ''' <summary>
    ''' Formats both bands and computes balances. Each Detail row gets its own balance from
    ''' CalculSolde, while each Total row's balance is rebuilt from its children's balances rather
    ''' than from its own totals.
    ''' </summary>
    Private Sub ModifGridBFMHisto()

        ' variables
        Dim bdBFMCompta As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim bdBFMDetail As Infragistics.Win.UltraWinGrid.UltraGridBand
        ' espace de nommage
        bdBFMCompta = grdBalanceHisto.Bands(0)
        bdBFMDetail = grdBalanceHisto.Bands(1)
        ' enleve les colonnes non liees a la DB et ajout des 2 colonnes de soldes à la grid (non liées)
        bdBFMCompta.Columns.ClearUnbound()
        bdBFMCompta.Columns.Add("solde_debit")
        bdBFMCompta.Columns.Add("solde_credit")
        bdBFMDetail.Columns.ClearUnbound()
        bdBFMDetail.Columns.Add("solde_debit")
        bdBFMDetail.Columns.Add("solde_credit")

        ' chargement des libelles de colonnes depuis le fichier de ressources
        Dim UGC As Infragistics.Win.UltraWinGrid.UltraGridColumn
        For Each UGC In bdBFMCompta.Columns
            UGC.Header.Caption = rmLibelle.GetString(Name & "." & UGC.Key)
        Next
        For Each UGC In bdBFMDetail.Columns
            UGC.Header.Caption = rmLibelle.GetString(Name & "." & UGC.Key)
        Next

        ' redimensionnement libre des colonnes
        grdBalanceHisto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Free
        ' taille des colonnes
        bdBFMCompta.Columns.Item("Compte_Lib1").Width = 150
        bdBFMCompta.Columns.Item("Total_Debit").Width = 110
        bdBFMCompta.Columns.Item("Total_Credit").Width = 110
        bdBFMCompta.Columns.Item("Solde_Debit").Width = 100
        bdBFMCompta.Columns.Item("Solde_Credit").Width = 100
        bdBFMDetail.Columns.Item("Compte_Lib1").Width = 150
        bdBFMDetail.Columns.Item("Compte_Lib_CP").Width = 150
        bdBFMDetail.Columns.Item("Total_Debit").Width = 110
        bdBFMDetail.Columns.Item("Total_Credit").Width = 110
        bdBFMDetail.Columns.Item("Solde_Debit").Width = 100
        bdBFMDetail.Columns.Item("Solde_Credit").Width = 100

        ' alignement a droite des colonnes de soldes
        bdBFMCompta.Columns.Item("Total_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bdBFMCompta.Columns.Item("Total_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bdBFMCompta.Columns.Item("Solde_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bdBFMCompta.Columns.Item("Solde_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bdBFMDetail.Columns.Item("Total_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bdBFMDetail.Columns.Item("Total_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bdBFMDetail.Columns.Item("Solde_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        bdBFMDetail.Columns.Item("Solde_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        bdBFMDetail.Columns.Item("Compte_Cpt_Affect").Hidden = True
        bdBFMDetail.Columns.Item("Compte_Cpt_Affect_CP").Hidden = True

        ' variables
        Dim GridRowCte As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim GridRowCpte As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim intTotCrCte As Integer
        Dim intTotDbCte As Integer
        Dim intTotSoldeCte As Integer

        For Each GridRowCte In grdBalanceHisto.Rows()
            ' Accumulators are reset for each account. By position in CalculSolde's parameters,
            ' intTotCrCte receives the children's debit balances and intTotDbCte their credit
            ' balances.
            intTotCrCte = 0
            intTotDbCte = 0
            intTotSoldeCte = 0

            ' inits du debit/credit du detail total
            For Each GridRowCpte In GridRowCte.ChildBands(0).Rows()
                ' total mouvements
                ' formatage pour affichage en euros
                GridRowCpte.Cells("Total_Debit").Value = Convert.AmountToDecimal(GridRowCpte.Cells("Total_Debit").Value)
                GridRowCpte.Cells("Total_Credit").Value = Convert.AmountToDecimal(GridRowCpte.Cells("Total_Credit").Value)

                ' calcul du solde du detail
                CalculSolde(GridRowCpte, intTotCrCte, intTotDbCte)
            Next GridRowCpte

            ' formatage pour affichage en euros
            GridRowCte.Cells("Total_Debit").Value = Convert.AmountToDecimal(GridRowCte.Cells("Total_Debit").Value)
            GridRowCte.Cells("Total_Credit").Value = Convert.AmountToDecimal(GridRowCte.Cells("Total_Credit").Value)

            ' This difference is therefore the children's credit minus their debit. For example,
            ' children with a 300 credit balance and a 100 debit balance give 300 - 100 = 200,
            ' shown in Solde_Credit.
            intTotSoldeCte = intTotDbCte - intTotCrCte
            If intTotSoldeCte >= 0 Then
                GridRowCte.Cells("Solde_Credit").Value = Convert.AmountToDecimal(intTotSoldeCte)
            Else
                GridRowCte.Cells("Solde_Debit").Value = Convert.AmountToDecimal(Math.Abs(intTotSoldeCte))
            End If
        Next GridRowCte

        ' UpdateData pushes the edited cells into the DataSet, which cmdDuplicata_Click later
        ' writes out.
        grdBalanceHisto.UpdateData()
        grdBalanceHisto.Pyjama()

    End Sub

#End Region

    ''' <summary>
    ''' Entry point for showing the form: the closing tab is selected and loaded directly, then
    ''' ResetTab leaves only that tab flagged, so the history tab loads on its first selection.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        tabCloture.Tabs.Item("Cloture").Tag = True
        tabCloture.Tabs.Item("Cloture").Selected = True
        ChargeTabCloture()

        ResetTab()

        Me.Visible = True
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Duplicata de la clôture choisie dans l'historique : la balance affichée (totaux par compte
    ''' et détail par contrepartie) est imprimée sur l'édition de la balance cumulée.
    ''' </summary>
    Private Sub cmdDuplicata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDuplicata.Click
        ' Needs both a selected BFM and a bound balance; otherwise an information message is shown
        ' and nothing is printed.
        If grdBFM.Selected.Rows.Count = 0 OrElse grdBalanceHisto.DataSource Is Nothing Then
            MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxAucuneDonnee"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            Dim nIdEdition As Integer = Edition.TS_Compta.BFM_CUMUL
            ' The report reads an XML file named after the edition id in EditionDir; any previous
            ' file is deleted first so only this duplicate's data is written there.
            Dim nomFichier As String = Variables.EditionDir & "\" & nIdEdition & ".xml"
            If System.IO.File.Exists(nomFichier) Then System.IO.File.Delete(nomFichier)
            ' WriteSchema stores the tables' structure and the relation together with the data, so
            ' both levels of the balance reach the report.
            CType(grdBalanceHisto.DataSource, DataSet).WriteXml(nomFichier, XmlWriteMode.WriteSchema)
            Dim fCrystal As New Crystal.frmCrystal
            ' The report heading is DUPLICATA followed by the grid caption, which holds the
            ' closing date set when the BFM was selected.
            fCrystal.PrintEtat(nIdEdition, 1, "DUPLICATA" & vbNewLine & grdBalanceHisto.Text)
            fCrystal.ShowDialog()
            fCrystal.Dispose()
        Catch ex As Exception
            ' Any failure while writing the file or printing is shown as an error message instead
            ' of propagating.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
