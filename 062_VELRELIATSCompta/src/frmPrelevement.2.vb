' Runs the debit form's tabs and its list of hosts to debit. Each tab loads only on its first
' visit: a Boolean in the tab's Tag records this, and ResetTab clears the flags so the other tabs
' reload after data changes. On the debit tab, the host list is backed by KSK_Prelev rows, which
' the helpers here insert, update and delete. In ELRETRA mode, -1 is stored as the account, and
' choosing a period fills each grid row's claim, account and balance. Executing checks the
' selected rows, then generates the DiskTG data; the DiskTG tab deletes, regenerates or validates
' pending items through _diskTG, whose Etab_Id is set before each of these calls.
Imports System.Text
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Global
Imports VELRELIA.Affichage

Partial Public Class frmPrelevement
    Inherits VELRELIA.Forms.FormTS

#Region " Suppression diskTG "

    ''' <summary>
    ''' Runs the deletion only when rows are selected and the user confirms. With rows selected and
    ''' a No answer, neither branch runs, so nothing happens.
    ''' </summary>
    Private Sub BoutonsSupprimerDiskTG_SupprimerClick() Handles BoutonsSupprimerDiskTG.SupprimerClick
        If grdDiskTG.Selected.Rows.Count > 0 AndAlso MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprPrelevEnAttente"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
            Dim HoteId As String = ""
            Dim Row As UltraGridRow
            For Each Row In grdDiskTG.Selected.Rows
                ' The comma goes only between ids, so rows with Hote_Id 4, 7 and 9 give "4,7,9", a
                ' list ready for an SQL IN clause.
                If HoteId <> "" Then
                    HoteId &= ","
                End If
                HoteId &= Row.Cells.Item("Hote_Id").Text
            Next
            ' The establishment comes from the DiskTG tab's combo and is set just before each
            ' _diskTG call, as in the validation handler.
            _diskTG.Etab_Id = cboEtabDiskTG.Value
            _diskTG.DeleteVirementEnAttente(True, HoteId)
            SelectListeDiskTG()
            ' Deleted items affect the other tabs, so their loaded flags are cleared and they
            ' reload on their next visit.
            ResetTab()

        ElseIf grdDiskTG.Selected.Rows.Count <= 0 Then
            MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxSelectPrelevEnAttente"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

#End Region

#Region " cmdRegenerer diskTG "

    ' Événement Click du bouton de regénération des DiskTG
    Private Sub cmdRegenererDiskTG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegenererDiskTG.Click
        ' AndAlso short-circuits, so RegenererDiskTG runs only when the grid has rows and the user
        ' confirms. The list is reloaded only when it returns True.
        If grdDiskTG.Rows.Count > 0 AndAlso MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxRegenererDiskTG"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes AndAlso RegenererDiskTG() Then
            SelectListeDiskTG()
        End If
    End Sub

#End Region

#Region " Chargement Tab Prélèvement "

    ''' <summary>
    ''' Marks the selected tab as loaded before filling it, so a tab change raised during the load
    ''' does not load it a second time.
    ''' </summary>
    Private Sub ChargeTabPrelevement()
        ' Flag la Tab en Tag de la Tab pour ensuite savoir s'il faut recharger ou non les données
        tabPrelevement.SelectedTab.Tag = True

        ' A key outside these four cases gets only the loaded flag.
        Select Case tabPrelevement.SelectedTab.Key
            Case "Prelevement" : ChargeTabPagePrelevement()
            Case "Historique" : ChargeTabPageHistorique()
            Case "Edition" : ChargeTabPageEdition()
            Case "DiskTG" : ChargeTabPageDiskTG()
        End Select

        ' Passing False re-enables every tab after a load.
        ModeControlPrelevement(False)
    End Sub

    ''' <summary>
    ''' The selected tab always stays enabled. When Saisie is True, every other tab is disabled,
    ''' which keeps the user on the current tab during entry.
    ''' </summary>
    Private Sub ModeControlPrelevement(ByVal Saisie As Boolean)
        Dim Tab As Infragistics.Win.UltraWinTabControl.UltraTab
        For Each Tab In tabPrelevement.Tabs
            If Tab.Selected Then
                Tab.Enabled = True
            Else
                Tab.Enabled = Not Saisie
            End If
        Next

        Select Case tabPrelevement.SelectedTab.Key
            Case "Prelevement"
            Case "Historique"
            Case "Edition"
            Case "DiskTG"
        End Select
    End Sub

    ' Reset tout le flag d'affichage pour le rafraichissement des libellés
    Private Sub ResetTab()
        ' Setting every flag to False makes tabPrelevement_SelectedTabChanged reload each tab the
        ' next time it is chosen.
        For Each tab As Infragistics.Win.UltraWinTabControl.UltraTab In tabPrelevement.Tabs
            tab.Tag = False
        Next
        ' The visible tab is marked loaded again so that only the other tabs reload; the visible
        ' one is refreshed by the caller.
        tabPrelevement.SelectedTab.Tag = True
    End Sub

    Private Sub ChargeTabPagePrelevement()
        ' Access rights are applied again on each load of the tab.
        Autorisation.AccesTab(Droit.Prelevement, tabPrelevement.Tabs.Item("Prelevement"))
        Autorisation.AccesControl(Droit.Prelevement, Me.cmdPrelevExecuter)
        BoutonsPrelev.AccesBoutons(Droit.Prelevement)

        cboPrelevEtab.Init()
        cboPrelevPeriode.Init(Appli.ELRETRA)

        ' The period matters only in ELRETRA mode, so its combo and label are hidden otherwise.
        cboPrelevPeriode.Visible = (_PrelevementAppli = frmPrelevement.PrelevAppli.ELRETRA)
        lblTitrePrelevPeriode.Visible = (_PrelevementAppli = frmPrelevement.PrelevAppli.ELRETRA)

        ' The host list is loaded first because CalculTotal works from the grid's rows.
        SelectListeHote()
        CalculTotal()
        dtPrelevCompens.Value = Now
        cboPrelevImprimante.Charger()

        InitTriPrelev()

        ' Pour ne pas doubler les événements
        RemoveHandler cboPrelevPeriode.RowSelected, AddressOf cboPrelevPeriode_RowSelected
        ' on veut afficher les montant à prélever de la période sélectionnée dans la grille
        AddHandler cboPrelevPeriode.RowSelected, AddressOf cboPrelevPeriode_RowSelected

    End Sub

    ''' <summary>
    ''' Builds the value list of accounts whose Compte_Cpt_Affect starts with 4 and that are linked
    ''' to an establishment. Each label joins the name and Compte_Cpt_Affect with " - ". The wait
    ''' cursor is shown while the query runs.
    ''' </summary>
    Private Function ListeCompte() As Infragistics.Win.ValueList
        Dim Liste As New Infragistics.Win.ValueList()

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        Dim Sql As String = "SELECT Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Lib "
        Sql &= " FROM TSC_Compte "
        Sql &= " WHERE Compte_Cpt_Affect LIKE '4%' "

        If Me._PrelevementAppli = frmPrelevement.PrelevAppli.ELRETRA Then
            Sql &= " AND Appli_Id = " & Appli.ELRETRA
        Else
            ' Outside ELRETRA mode, only accounts with no application are listed.
            Sql &= " AND Appli_Id Is Null"
        End If

        Sql &= "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        Sql &= "               FROM TSC_CompteEtab "
        Sql &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "

        ' A value of 0 widens the establishment filter to every id returned by
        ' Autorisation.GetListEtab.
        If cboPrelevEtab.Value <> 0 Then
            Sql &= "               AND TSC_CompteEtab.Etab_Id = " & cboPrelevEtab.Value
        Else
            Sql &= "               AND TSC_CompteEtab.Etab_Id IN (" & [Global].Autorisation.GetListEtab() & ") "
        End If
        Sql &= "           ) "
        Sql &= " ORDER BY Compte_Lib "

        Liste = [Global].Controls.RempliValueList(Sql, "Compte_Id", "Compte_Lib")

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

        Return Liste
    End Function

    ''' <summary>
    ''' Empties the host grid and resets its count of checked rows to zero.
    ''' </summary>
    Private Sub InitGridHote()
        grdPrelevHote.Clear()
        grdPrelevHote.NbSelect = 0
    End Sub

    ''' <summary>
    ''' Builds the sort choices: -1 with a blank label gives an empty first choice, followed by
    ''' ascending and descending. Their labels come from the Tri resources, keyed by each value's
    ''' string form.
    ''' </summary>
    Private Sub InitTriPrelev()
        Dim Tri As Infragistics.Win.ValueList = New Infragistics.Win.ValueList()
        Dim Ressource As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(Ressources.Ressources).Assembly)
        Tri.ValueListItems.Add(-1, " ")
        Tri.ValueListItems.Add([Global].Tri.Ascendant, Ressource.GetString(CStr([Global].Tri.Ascendant)))
        Tri.ValueListItems.Add([Global].Tri.Descendant, Ressource.GetString(CStr([Global].Tri.Descendant)))
        triPrelev.ValueList = Tri
    End Sub

    ''' <summary>
    ''' Adds one KSK_Prelev row for a host. The database allocates the id through NextId, the amount
    ''' is stored as the integer MntAPrelever_Num, and Prelev_Borne starts at 0. On failure, the
    ''' error is shown and the caller's loop goes on with the next row.
    ''' </summary>
    Private Sub InsertKiosk(ByVal row As DataRow)
        Dim Sql As String = "INSERT INTO KSK_Prelev ("
        Sql &= " Prelev_Id, Hote_Id, Prelev_Mnt, Compte_Id, Prelev_Borne"
        Sql &= " ) VALUES ( "
        Sql &= " NextId('KSK_Prelev'), "
        Sql &= row("Hote_Id") & ","
        Sql &= row("MntAPrelever_Num") & ","
        ' In ELRETRA mode -1 is written instead of the row's account, which is the marker the update
        ' filter relies on. The kiosk flag always starts at 0.
        Sql &= IIf(_PrelevementAppli = frmPrelevement.PrelevAppli.ELRETRA, -1, row("Compte_Id")) & ","
        Sql &= "0"
        Sql &= ")"

        If Not BDD.ExecuteInsert(Sql) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
    End Sub

    ''' <summary>
    ''' Writes the row's amount and account back to the host's KSK_Prelev row. The WHERE clause
    ''' selects by host and by account mode.
    ''' </summary>
    Private Sub UpdateKiosk(ByVal row As DataRow)
        Dim Sql As String = "UPDATE KSK_Prelev SET "
        Sql &= " Prelev_Mnt = " & row("MntAPrelever_Num") & ","
        Sql &= " Compte_Id = " & IIf(_PrelevementAppli = frmPrelevement.PrelevAppli.ELRETRA, -1, row("Compte_Id"))

        Sql &= " WHERE Hote_Id = " & row("Hote_Id")
        ' The ELRETRA mode stores -1 as the account, so this filter keeps the two modes apart: a ELRETRA
        ' update touches only the pupil's -1 row, any other mode only rows with a real account.
        Sql &= "   AND Compte_Id " & IIf(_PrelevementAppli = frmPrelevement.PrelevAppli.ELRETRA, "=", "<>") & " -1 "

        If Not BDD.ExecuteUpdate(Sql) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
    End Sub

#End Region

#Region " ELRETRA "

    ''' <summary>
    ''' Fills the claim cells for the selected period. All balances are loaded once into Soldes.
    ''' Then, for each grid row, the claim matching the host, the period and the selected
    ''' establishment is read, and its id, label, account and balance are copied into the row's
    ''' cells. A progress bar tracks the loop. The connection is opened once and closed at the end.
    ''' </summary>
    Private Sub PropagePeriodePrelevELRETRAKiosk()
        Dim AvanceProg As Decimal
        Dim Sql As String = ""
        Dim Row As DataRow
        Dim Creance As DataSet = New DataSet()
        Dim Row2 As DataRow()
        Dim PeriodeId As Integer = cboPrelevPeriode.Value

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Dim Soldes As New DataSet
        ' SoldeCreance is an integer divided by 100 and formatted as text with two decimals, so a
        ' stored -1234 becomes -12.34 (the D picks the decimal separator).
        Sql = "SELECT Creance_Id, To_Char(FLOAT8(SoldeCreance) / 100, '999990D99') AS Solde "
        Sql &= " FROM CreanceSolde "
        If Not BDD.ExecuteSelect(Sql, "Solde", Soldes, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        AvanceProg = 0


        grdPrelevHote.ProgressBar.Position = 0
        grdPrelevHote.ProgressBar.Visible = True

        For Each GridRow As UltraGridRow In grdPrelevHote.Rows

            Creance = Nothing

            ' Each row adds 100 / Count: with 8 rows, the bar shows 12.5%, 25.0% and so on up to
            ' 100.0%.
            AvanceProg = AvanceProg + 100 / grdPrelevHote.Rows.Count

            grdPrelevHote.ProgressBar.Position = CInt(AvanceProg)
            grdPrelevHote.ProgressBar.LabelMessage = AvanceProg.ToString("0.0") & "%"

            Sql = "  SELECT ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Creance_Lib"
            Sql &= " FROM ELRETRA_Creance "
            Sql &= "	  INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "

            Sql &= " WHERE ELRETRA_Creance.Hote_Id = " & GridRow.Cells.Item("Hote_Id").Value
            Sql &= "   AND ELRETRA_Creance.Periode_Id = " & cboPrelevPeriode.Value
            Sql &= "   AND ELRETRA_Creance.Etab_Id = " & cboPrelevEtab.Value
            ' Both the claim and the host must belong to the selected establishment.
            Sql &= "   AND TSF_Hote.Etab_Id = " & cboPrelevEtab.Value

            If Not BDD.ExecuteSelect(Sql, "Creance", Creance, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' When several claims match, only the first row returned is used.
            If Creance.Tables.Item("Creance").Rows.Count > 0 Then

                ' The balance is found in the preloaded Soldes table, so no balance query runs per
                ' row.
                Row2 = Soldes.Tables(0).Select("Creance_Id = " & Creance.Tables(0).Rows(0).Item("Creance_Id"))

                Row = Creance.Tables("Creance").Rows(0)
                GridRow.Cells.Item("Creance_Id").Value = Row("Creance_Id")
                GridRow.Cells.Item("Creance_Lib").Value = Row("Creance_Lib")
                GridRow.Cells.Item("Compte_Id").Value = ELRETRA.GetCompteCreance(CInt(Row("Creance_Id")))

                ' A claim with no balance row gets an empty Solde text.
                If Row2.Length > 0 Then
                    GridRow.Cells.Item("Solde").Value = Row2(0)("Solde")
                Else
                    GridRow.Cells.Item("Solde").Value = ""
                End If

            Else

                ' With no claim, these cells stay DBNull. The validation below counts a DBNull
                ' claim as missing when in ELRETRA mode.
                GridRow.Cells.Item("Creance_Id").Value = DBNull.Value
                GridRow.Cells.Item("Creance_Lib").Value = DBNull.Value
                GridRow.Cells.Item("Compte_Id").Value = DBNull.Value
                GridRow.Cells.Item("Solde").Value = ""

            End If

        Next

        grdPrelevHote.ProgressBar.Visible = False

        ' Commits the cell values set in the loop to the grid's data source.
        grdPrelevHote.UpdateData()

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

#End Region

#Region " Delete Kiosk "

    ''' <summary>
    ''' Hote_Id is a comma-separated id list, as built by GetHotePrelev, placed as-is in the IN
    ''' clause, so it must hold at least one id.
    ''' </summary>
    Private Sub DeleteKiosk(ByVal Hote_Id As String)
        Dim sql As String = "DELETE FROM KSK_Prelev "
        sql &= " WHERE Hote_Id In (" & Hote_Id & ")"

        If Not BDD.ExecuteDelete(sql) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Joins the Hote_Id of every grid row, checked or not, e.g. "3,8,15". The add dialog receives
    ''' this list of hosts already in the list.
    ''' </summary>
    Private Function GetHotePrelev() As String
        Dim Hote_Id As String = ""
        Dim Row As UltraGridRow
        For Each Row In grdPrelevHote.Rows
            If Hote_Id.Length > 0 Then
                Hote_Id &= ","
            End If
            Hote_Id &= Row.Cells.Item("Hote_Id").Text
        Next

        Return Hote_Id
    End Function

#End Region

#Region " Validation des saisies pour validation du prélèvement "

    ' Retourne Vrai si la saisie ne présente pas des montants à 0
    Private Function IsSaisieValideMntPrelev() As Boolean
        ' Runs two passes over the checked rows. The first counts zero amounts and, in ELRETRA
        ' mode only, rows whose claim is DBNull. The second stops at the first bad BIC, so a BIC
        ' error is reported before the counts.
        Dim NbrPersZero As Integer = 0
        Dim NbrPersSansCreance As Integer = 0

        Dim Row As UltraGridRow


        ' Vérif montant nul
        For Each Row In grdPrelevHote.Rows
            If CBool(Row.Cells.Item("select").Value) Then
                ' Only an amount exactly 0 is counted here; a negative amount passes this count.
                If Row.Cells.Item("MntAPrelever_Num").Value = 0 Then
                    NbrPersZero = NbrPersZero + 1
                End If
                If _PrelevementAppli = frmPrelevement.PrelevAppli.ELRETRA AndAlso IsDBNull(Row.Cells.Item("Creance_Id").Value) Then
                    NbrPersSansCreance = NbrPersSansCreance + 1
                End If
            End If
        Next

        ' Vérif BIC
        Dim Bic As String
        For Each Row In grdPrelevHote.Rows
            ' Rows that are not checked, or whose amount is zero or below, are not BIC-checked.
            If Not CBool(Row.Cells.Item("Select").Value) OrElse Row.Cells.Item("MntAPrelever_Num").Value <= 0 Then
                Continue For
            End If
            ' Spaces are removed before the length is measured, so a BIC typed as two groups of
            ' four counts as 8 characters.
            Bic = Row.Cells.Item("HoteRib_Bic").Text.Replace(" ", "").Trim
            ' An empty BIC is accepted; otherwise only lengths 8 and 11 pass, so a 9-character BIC
            ' is rejected.
            If Bic.Length > 0 AndAlso Bic.Length <> 8 AndAlso Bic.Length <> 11 Then
                MessageBox.Show("Le BIC de " & Row.Cells.Item("Hote_Elenom").Text & " " & Row.Cells.Item("Hote_Elepre").Text & " n'est pas valide." & vbCrLf + _
                                "Un BIC doit faire 8 ou 11 caractères." & vbCrLf & vbCrLf & _
                                "Ici le BIC saisi est : " & Bic & " (" & Bic.Length & " caractères)." & vbCrLf & vbCrLf & _
                                "Veuillez corriger cette information sur sa fiche.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Next

        ' Zero amounts are reported before missing claims; when both exist, only the zero-amount
        ' message is shown.
        If NbrPersZero > 0 Then
            Dim MsgErreur As String = "Impossible de continuer" & vbCrLf
            MsgErreur &= "Il y a " & NbrPersZero.ToString & IIf(NbrPersZero > 1, " personnes qui ont", " personne qui a") & " un montant à prélever égal à zéro"
            MessageBox.Show(MsgErreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        ElseIf NbrPersSansCreance > 0 Then
            Dim MsgErreur As String = "Impossible de continuer" & vbCrLf
            ' The "in this establishment" wording is added only when the establishment combo has
            ' more than one row.
            MsgErreur &= "Il y a " & NbrPersSansCreance.ToString & IIf(NbrPersSansCreance > 1, " personnes qui n'ont", " personne qui n'a") & " pas de créance" & IIf(cboPrelevEtab.Rows.Count > 1, " dans cet établissement ", " ") & "sur la période sélectionnée"
            MessageBox.Show(MsgErreur, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            Return True
        End If
    End Function

#End Region

#Region " Alerte sur les virements en attente "

    ' Pour protéger la compta de saisie des pertes de données
    Private Sub PrevenirSiVirementEnAttente()
        ' The warning is shown only once the form is visible, and is scoped to the establishment
        ' chosen on the debit tab.
        If Me.Visible Then
            ' Il ne faut pas que ce soit dans le constructeur
            _diskTG.Etab_Id = cboPrelevEtab.Value
            If _diskTG.HasVirementEnAttente Then
                MessageBox.Show("Attention, des prélèvements sont en attente de validation." & vbCrLf & _
                                "Les élèves concernés ne seront pas affichés dans ce tableau" & vbCrLf & _
                                "tant que ces prélèvements n'auront pas été validés.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub

#End Region

#Region " Evènements "

    Private Sub frmPrelevement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Les onglets ne se chargent qu'à leur première visite, ou après ResetTab
        AddHandler tabPrelevement.SelectedTabChanged, AddressOf tabPrelevement_SelectedTabChanged
    End Sub

    Private Sub frmPrelevement_Ferme() Handles MyBase.Ferme
        Me.Close()
    End Sub

    Private Sub tabPrelevement_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs)
        ' A Tag of Nothing means the tab has never been visited; False means ResetTab cleared it.
        If tabPrelevement.SelectedTab.Tag Is Nothing OrElse Not CBool(tabPrelevement.SelectedTab.Tag) Then
            ChargeTabPrelevement()
        End If
    End Sub

    ' Onglet prélèvement : la liste suit l'établissement et la période choisis
    Private Sub cboPrelevEtab_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPrelevEtab.ValueChanged
        ' The last handled value is kept in _Etab_Id_Avant_ValueChanged, so a ValueChanged event
        ' that brings back the same establishment does not reload the list.
        If _Etab_Id_Avant_ValueChanged = CInt(cboPrelevEtab.Value) Then Exit Sub
        _Etab_Id_Avant_ValueChanged = CInt(cboPrelevEtab.Value)
        SelectListeHote()
        CalculTotal()
    End Sub

    Private Sub cboPrelevPeriode_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
        ' Claims depend on the period only in ELRETRA mode, and an empty grid has nothing to fill.
        If _PrelevementAppli = PrelevAppli.ELRETRA AndAlso grdPrelevHote.Rows.Count > 0 Then
            PropagePeriodePrelevELRETRAKiosk()
            CalculTotal()
        End If
    End Sub

    ' Ajout d'hôtes à prélever (KSK_Prelev), hors ceux déjà dans la liste
    Private Sub BoutonsPrelev_AjouterClick() Handles BoutonsPrelev.AjouterClick
        ' The dialog receives the establishment, the hosts already listed and the mode, plus the
        ' period in ELRETRA mode. Every row it returns is inserted before the list is reloaded
        ' once.
        Dim fHoteSelect As New frmPrelevHoteSelect
        fHoteSelect.Etab_Id = CInt(cboPrelevEtab.Value)
        fHoteSelect.Hote_Id = GetHotePrelev()
        fHoteSelect.PrelevAppli = _PrelevementAppli
        If _PrelevementAppli = PrelevAppli.ELRETRA Then fHoteSelect.Periode_Id = CInt(cboPrelevPeriode.Value)
        BoutonsPrelev.Cancel = True
        If fHoteSelect.ShowDialog() = DialogResult.OK AndAlso fHoteSelect.DataTableHote IsNot Nothing Then
            For Each row As DataRow In fHoteSelect.DataTableHote.Rows
                InsertKiosk(row)
            Next
            SelectListeHote()
            CalculTotal()
        End If
        ' The dialog is disposed whatever its result.
        fHoteSelect.Dispose()
    End Sub

    ' Retire de la liste (KSK_Prelev) les hôtes cochés
    Private Sub BoutonsPrelev_SupprimerClick() Handles BoutonsPrelev.SupprimerClick
        ' NbSelect counts checked rows, so nothing is removed until at least one row is checked
        ' and the user confirms.
        If grdPrelevHote.NbSelect <= 0 Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectHote"), Application.ProductName, MessageBoxButtons.OK)
        ElseIf MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprHote"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
            PurgeKiosk()
            CalculTotal()
        End If
    End Sub

    Private Sub grdPrelevHote_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdPrelevHote.CellChange
        ' Commits the edit first, so the cells read below hold the new values.
        grdPrelevHote.UpdateData()
        ' Le montant saisi (en euros) est reporté en centimes et gardé dans KSK_Prelev
        If e.Cell.Column.Key = "MntAPrelever" Then
            ' The typed amount is kept as an integer: 12.50 typed becomes 1250 in
            ' MntAPrelever_Num.
            e.Cell.Row.Cells("MntAPrelever_Num").Value = Conversion.Convert.AmountToInteger(e.Cell.Text)
            Dim dt As New DataTable
            ' A one-row table with the three columns lets the edited grid row reuse UpdateKiosk,
            ' which takes a DataRow; Rows.Add returns that new row.
            dt.Columns.Add("Hote_Id") : dt.Columns.Add("MntAPrelever_Num") : dt.Columns.Add("Compte_Id")
            With e.Cell.Row.Cells
                UpdateKiosk(dt.Rows.Add(.Item("Hote_Id").Value, .Item("MntAPrelever_Num").Value, .Item("Compte_Id").Value))
            End With
        End If
        ' The total is recalculated after any cell change, not just amount edits.
        CalculTotal()
    End Sub

    Private Sub grdPrelevHote_SelectChange() Handles grdPrelevHote.SelectChange
        CalculTotal()
    End Sub

    Private Sub cmdPrelevExecuter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrelevExecuter.Click
        If grdPrelevHote.NbSelect <= 0 Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectHote"), Application.ProductName, MessageBoxButtons.OK)
        ElseIf IsSaisieValideMntPrelev() AndAlso GenererDiskTG() Then
            ' Les autres onglets (historique, disquettes en attente) sont à relire
            ResetTab()
            SelectListeHote()
            CalculTotal()
        End If
    End Sub

    Private Sub cmdPrelevImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrelevImprimer.Click
        ImpressionPrelev()
    End Sub

    Private Sub optPrelevEdition_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optPrelevEdition.ValueChanged
        ' Seul l'échéancier a un texte RTF à éditer
        cmdEditerRTFEcheancier.Enabled = (CStr(optPrelevEdition.Value) = "PrelevementEcheancier")
    End Sub

    Private Sub cmdEditerRTFEcheancier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRTFEcheancier.Click
        Try
            ' The editor path comes from the sCheminLocal setting, with C:\VELRELIA as the
            ' default, and the editor opens the fixed file 2033.rtf in the edition folder. Any
            ' error is shown in a message box.
            Dim m_Fichier As String = Variables.ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Bin\EditeurRTF.exe"
            VELRELIA.IO.File.OpenRTF(m_Fichier, Variables.EditionDir & "\2033.rtf")
        Catch Err As Exception
            MessageBox.Show(Err.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Onglet historique
    Private Sub cboEtabHisto_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabHisto.RowSelected
        ' Only in TS mode is the account grid limited to the chosen establishment; in every mode,
        ' the history grid is then reset.
        If _PrelevementAppli = PrelevAppli.TS Then grdCompteHisto.Etab = cboEtabHisto.Value
        InitGridHistorique()
    End Sub

    Private Sub grdCompteHisto_SelectChange() Handles grdCompteHisto.SelectChange
        InitGridHistorique()
    End Sub

    Private Sub tsPeriode_ValueChanged() Handles tsPeriode.ValueChanged
        InitGridHistorique()
    End Sub

    Private Sub cmdAppliquerHistorique_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAppliquerHistorique.Click
        SelectListePrelevement()
        ' Le bouton revient quand la grille est vidée
        cmdAppliquerHistorique.Visible = False
    End Sub

    Private Sub grdHoteHisto_Cleared() Handles grdHoteHisto.Cleared
        cmdAppliquerHistorique.Visible = True
    End Sub

    Private Sub cmdImprimerHisto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimerHisto.Click
        ' Nothing is printed before a search has filled the history grid.
        If grdHoteHisto.DataSource Is Nothing Then Exit Sub
        Dim Titre As String = "HISTORIQUE DES PRÉLÈVEMENTS" & ControlChars.CrLf
        ' Dates are compared as short date strings, so a start and end on the same day give one
        ' date in the title.
        If tsPeriode.DateDebut.ToShortDateString = tsPeriode.DateFin.ToShortDateString Then
            Titre &= " Du " & tsPeriode.DateDebut.ToShortDateString
        Else
            Titre &= " Du " & tsPeriode.DateDebut.ToShortDateString & " Au " & tsPeriode.DateFin.ToShortDateString
        End If
        EditionPrelevementHisto(CType(grdHoteHisto.DataSource, System.Data.DataSet), Titre)
    End Sub

    Private Sub BoutonsSupprimerPrelev_SupprimerClick() Handles BoutonsSupprimerPrelev.SupprimerClick
        If grdHoteHisto.Selected.Rows.Count <= 0 Then
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectHistoPrelev"), Application.ProductName, MessageBoxButtons.OK)
        ElseIf IsSupprimableHistoPrelev() AndAlso MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprHistoPrelev"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
            DeleteHistoPrelev()
            ResetTab()
        End If
    End Sub

    ' Onglet éditions
    Private Sub cmdEditionImprimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditionImprimer.Click
        ImpressionEdition()
    End Sub

    ' Montant à prélever de chaque hôte : ce qui comble son solde débiteur
    Private Sub cmdComblerTout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdComblerTout.Click
        ' Applies to every row, checked or not. A balance of -12.34 gives 1234 in MntAPrelever_Num
        ' and 12.34 in MntAPrelever; a balance of zero or above gives 0.
        For Each row As UltraGridRow In grdPrelevHote.Rows
            Dim iSolde As Integer = Conversion.Convert.AmountToInteger(row.Cells("Solde").Text)
            row.Cells("MntAPrelever_Num").Value = IIf(iSolde < 0, -iSolde, 0)
            row.Cells("MntAPrelever").Value = CInt(row.Cells("MntAPrelever_Num").Value) / 100
        Next
        grdPrelevHote.UpdateData()
        CalculTotal()
    End Sub

    Private Sub cmdCodesErreur_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCodesErreur.Click
        Dim f As New frmPrelevementCodesErreurSepa
        f.ShowDialog()
        f.Dispose()
    End Sub

    ' Onglet prélèvements en attente
    Private Sub cmdValiderDiskTG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValiderDiskTG.Click
        ' The establishment and clearing date must be set on _diskTG before
        ' ValideVirementEnAttente; the date comes from the label's text, which must parse as a
        ' date.
        If grdDiskTG.Rows.Count > 0 AndAlso MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxValidePrelev"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _diskTG.Etab_Id = cboEtabDiskTG.Value
            _diskTG.DateCompens = CType(lblDiskTGDateComp.Text, Date)
            _diskTG.ValideVirementEnAttente()
            SelectListeDiskTG()
            ' Validated items change the history and the other tabs, so their flags are cleared.
            ResetTab()
        End If
    End Sub

    Private Sub cboEtabDiskTG_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtabDiskTG.RowSelected
        ' Reloads the pending list each time another establishment is chosen.
        SelectListeDiskTG()
    End Sub

#End Region

End Class
