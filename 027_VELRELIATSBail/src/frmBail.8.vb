' Records deposit refunds for the hosts ticked in grdHote, builds the bank transfer file that pays
' them, and manages the refund history tab. InsertRemboursement and GenererDiskTG both pick hosts
' the same way: the Select cell is checked and the row is not filtered out. Each then walks the
' deposit rows in the host's first child band. InsertRemboursement writes journal lines and marks
' deposits as returned in one database transaction, while GenererDiskTG fills _diskTG.DataHote and
' hands it to _diskTG for generation and printing. On the history side, IsSupprimableHistoRemb
' holds the deletion checks and DeleteHistoRemb undoes whole refund pieces. DeleteHistoRemb then
' reloads the list, which ModifGridRemboursement formats.
Imports VELRELIA.TSCompta
Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Global
Imports Infragistics.Win.UltraWinGrid
Imports System.Resources

Partial Public Class frmBail
    Inherits VELRELIA.Forms.FormTS

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '+++++++++++++++++++++++ Déclaration des variables ++++++++++++++++++++++
    '++                                                                    ++
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
#Region " Déclaration des variables "

#End Region

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '+++++++++++++++++++++++ Génération Disk TG ++++++++++++++++++++++++++++++
    '++                                                                    ++
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
#Region " Génération Disk TG "
    ''' <summary>
    ''' Writes the refund for every selected host under one transaction opened here and committed
    ''' after the host loop. Any failed statement shows the database error and jumps to Fin, which
    ''' only restores the cursor, so the commit and close are skipped.
    ''' </summary>
    Private Sub InsertRemboursement()

        Dim sSQL As String

        Dim rowetab As UltraGridRow
        Dim ds As DataSet
        Dim Piece As Integer
        Dim rowper As UltraGridRow
        Dim Solde As Integer
        Dim Degradation As Integer

        ' The wait cursor stays until Fin resets it at the end of the normal path and on every
        ' GoTo Fin.
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The transaction is opened only after the connection opens; if opening it fails, nothing
        ' has been written yet.
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        For Each rowetab In grdHote.Rows
            ' The Select cell is treated as a Boolean, so a checked box on a row hidden by a grid
            ' filter is still skipped.
            If rowetab.Cells("Select").Value And Not rowetab.IsFilteredOut Then

                ' A new DataSet for each host makes Tables(0) hold only this host's sequence
                ' result, not rows left from the previous host.
                ds = New DataSet

                ' The totals are reset for each host, so the summary and damage lines below only
                ' add up this host's deposits.
                Solde = 0
                Degradation = 0

                ' One piece number is drawn per host and written on every journal line for that
                ' host. DeleteHistoRemb later finds and removes a whole refund through this
                ' number.
                If Not BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", ds, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                Else
                    ' The sequence value is read from the first column of the first row of the
                    ' result.
                    Piece = ds.Tables(0).Rows(0).Item(0)
                End If

                ' Every child row is processed here, including rows hidden by a filter.
                For Each rowper In rowetab.ChildBands(0).Rows

                    ' Per-deposit debit line: it carries Caution_Id, takes its debit from the
                    ' row's Journal_Mnt_Debit cell and uses the account GetCompteId returns for
                    ' the establishment chosen in cboEtab. Numbers are concatenated as they stand,
                    ' and only text and dates go through the ToTxtBDD and ToDateBDD converters.
                    sSQL = "INSERT INTO TSC_Journal "
                    sSQL &= "	(Journal_Id, Hote_Id, Jet_Id, Caution_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
                    sSQL &= "VALUES ("
                    sSQL &= "	NextId('TSC_Journal'), "
                    sSQL &= rowetab.Cells("Hote_Id").Value & ", "
                    sSQL &= "	Null, "
                    sSQL &= rowper.Cells("Caution_Id").Value & ", "
                    sSQL &= Conversion.Convert.ToTxtBDD(Variables.User_Nom) & ", "
                    sSQL &= Piece & ", "
                    sSQL &= "	Null, "
                    sSQL &= "	'', "
                    sSQL &= "	Null, "
                    sSQL &= "	Null, "
                    sSQL &= "	Null, "
                    sSQL &= " Null, "
                    sSQL &= "	Null, "
                    sSQL &= "	Null, "
                    sSQL &= CType(Acte.RemboursementCaution, Integer) & ", "
                    sSQL &= Conversion.Convert.ToTxtBDD(txtDetail.Text) & ", "
                    sSQL &= rowper.Cells("Journal_Mnt_Debit").Value & ", "
                    ' Both the entry time and the action time are the current time.
                    sSQL &= Conversion.Convert.ToDateBDD(Now.ToString()) & ", "
                    sSQL &= Conversion.Convert.ToDateBDD(Now.ToString()) & ", "
                    sSQL &= GetCompteId(CType(cboEtab.Value, Integer)) & " "
                    sSQL &= ")"

                    If Not BDD.ExecuteInsert(sSQL, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Fin
                    End If

                    ' Flags the deposit as returned and sets its planned date to today (date
                    ' only). DeleteHistoRemb resets both fields when the refund is deleted.
                    sSQL = "UPDATE TSC_Caution "
                    sSQL &= "SET "
                    sSQL &= "	Caution_Rendue = True, "
                    sSQL &= "	Caution_Date_Prevue = " & Conversion.Convert.ToDateBDD(Now.ToShortDateString()) & " "
                    sSQL &= "WHERE Caution_Id = " & rowper.Cells("Caution_Id").Value & " "

                    If Not BDD.ExecuteUpdate(sSQL, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Fin
                    End If

                    ' Example: deposits with amounts to refund of 5000 and 3000 and damage of 0
                    ' and 1500 give Solde = 8000 and Degradation = 1500 for this host.
                    Solde += rowper.Cells("Mnt_A_Rembourser_Num").Value
                    Degradation += rowper.Cells("Degradation_Num").Value
                Next

                ' Summary line for the host: Solde is the credit, and the account is the value of
                ' cboMoyPaiement, the chosen payment mode. The column list has no Caution_Id, so
                ' this line is tied to the piece, not to a deposit.
                sSQL = "INSERT INTO TSC_Journal "
                sSQL &= "	(Journal_Id, Hote_Id, Jet_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
                sSQL &= "VALUES ("
                sSQL &= "	NextId('TSC_Journal'), "
                sSQL &= rowetab.Cells("Hote_Id").Value & ", "
                sSQL &= "	Null, "
                sSQL &= Conversion.Convert.ToTxtBDD(Variables.User_Nom) & ", "
                sSQL &= Piece & ", "
                sSQL &= "	Null, "
                sSQL &= "	'', "
                sSQL &= "	Null, "
                sSQL &= Solde & ", "
                sSQL &= "	Null, "
                sSQL &= "	Null, "
                sSQL &= "	Null, "
                sSQL &= "	Null, "
                sSQL &= CType(Acte.RemboursementCaution, Integer) & ", "
                sSQL &= Conversion.Convert.ToTxtBDD(txtDetail.Text) & ", "
                sSQL &= "	Null, "
                sSQL &= Conversion.Convert.ToDateBDD(Now.ToString()) & ", "
                sSQL &= Conversion.Convert.ToDateBDD(Now.ToString()) & ", "
                sSQL &= cboMoyPaiement.Value & " "
                sSQL &= ")"

                If Not BDD.ExecuteInsert(sSQL, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Fin
                End If

                ' A damage line is written only when the summed damage is positive. It credits the
                ' total to the damage account for the chosen establishment. With the example
                ' above, a 1500 credit line is added next to the 8000 summary line.
                If Degradation > 0 Then
                    sSQL = "INSERT INTO TSC_Journal "
                    sSQL &= "	(Journal_Id, Hote_Id, Jet_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id) "
                    sSQL &= "VALUES ("
                    sSQL &= "	NextId('TSC_Journal'), "
                    sSQL &= rowetab.Cells("Hote_Id").Value & ", "
                    sSQL &= "	Null, "
                    sSQL &= Conversion.Convert.ToTxtBDD(Variables.User_Nom) & ", "
                    sSQL &= Piece & ", "
                    sSQL &= "	Null, "
                    sSQL &= "	'', "
                    sSQL &= "	Null, "
                    sSQL &= Degradation & ", "
                    sSQL &= "	Null, "
                    sSQL &= "	Null, "
                    sSQL &= "	Null, "
                    sSQL &= "	Null, "
                    sSQL &= CType(Acte.RemboursementCaution, Integer) & ", "
                    sSQL &= Conversion.Convert.ToTxtBDD(txtDetail.Text) & ", "
                    sSQL &= "	Null, "
                    sSQL &= Conversion.Convert.ToDateBDD(Now.ToString()) & ", "
                    sSQL &= Conversion.Convert.ToDateBDD(Now.ToString()) & ", "
                    sSQL &= GetCompteDegradationId(CType(cboEtab.Value, Integer)) & " "
                    sSQL &= ")"

                    If Not BDD.ExecuteInsert(sSQL, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo Fin
                    End If

                End If

                ' An event is added to the host's file. Amounts pass through AmountToDecimal for
                ' the text, and the damage part is added only when there is damage.
                If Degradation = 0 Then
                    Evenement.SetEvenFiche(rowetab.Cells("Hote_Id").Value, Acte.RemboursementCaution, "Remboursement caution de " & VELRELIA.Conversion.Convert.AmountToDecimal(Solde))
                Else
                    Evenement.SetEvenFiche(rowetab.Cells("Hote_Id").Value, Acte.RemboursementCaution, "Remboursement caution de " & VELRELIA.Conversion.Convert.AmountToDecimal(Solde) & "(Dégradations de " & VELRELIA.Conversion.Convert.AmountToDecimal(Degradation) & ")")
                End If


            End If
        Next

        ' Commit happens once, after every selected host is processed, so all hosts' lines and
        ' deposit updates are committed together.
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

Fin:
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    ''' <summary>
    ''' Asks for the transfer settings, then builds one detail row per visible deposit and one
    ''' summary row per host in _diskTG.DataHote. Returns True only when _diskTG.GenererDiskTG
    ''' succeeds. Cancelling the dialog, having no rows, or a failed generation returns False.
    ''' </summary>
    Private Function GenererDiskTG() As Boolean

        Dim frmDiskTGInfo As New frmDiskTGInfo
        ' The compensation date proposed in the dialog is tomorrow, and the user can change it.
        frmDiskTGInfo.DateCompensation = Date.Today.AddDays(1)
        frmDiskTGInfo.Etab_Id = cboEtab.Value
        frmDiskTGInfo.TypeDisk = DiskTG.TypeDiskTG.RemboursementCaution

        If frmDiskTGInfo.ShowDialog() = DialogResult.OK Then
            Dim drDiskTG As Global.System.Data.DataRow
            Dim rowetab As UltraGridRow

            ' The table is cleared first so rows from an earlier run are not sent again.
            _diskTG.DataHote.Rows.Clear()

            For Each rowetab In grdHote.Rows
                If rowetab.Cells("Select").Value And Not rowetab.IsFilteredOut Then
                    Dim SoldeTotal As Integer = 0
                    Dim rowper As UltraGridRow = Nothing

                    For Each rowper In rowetab.ChildBands(0).Rows
                        ' Unlike InsertRemboursement, deposits hidden by a filter are left out of
                        ' the file, and out of SoldeTotal.
                        If Not rowper.IsFilteredOut Then
                            drDiskTG = _diskTG.DataHote.NewRow
                            drDiskTG("Hote_Id") = rowper.Cells("Hote_Id").Value
                            drDiskTG("Compte_Id") = rowper.Cells("Compte_Id").Value
                            drDiskTG("Caution_Id") = rowper.Cells("Caution_Id").Value
                            drDiskTG("DiskTG_Mnt") = rowper.Cells("Mnt_A_Rembourser_Num").Value
                            ' No previous balance applies to a deposit refund, so it is stored as
                            ' DBNull.
                            drDiskTG("DiskTG_Solde_Avant") = DBNull.Value
                            drDiskTG("DiskTG_Mnt_Degradation") = rowper.Cells("Degradation_Num").Value
                            _diskTG.DataHote.Rows.Add(drDiskTG)
                            SoldeTotal += rowper.Cells("Mnt_A_Rembourser_Num").Value
                        End If
                    Next

                    ' Host summary row, marked by Compte_Id and Caution_Id set to -1. It carries
                    ' the bank details and the sum of the detail amounts. Example: deposits of
                    ' 5000 and 3000 give detail rows of 5000 and 3000 and a summary row of 8000.
                    drDiskTG = _diskTG.DataHote.NewRow
                    drDiskTG("Hote_Id") = rowetab.Cells("Hote_Id").Value
                    drDiskTG("Compte_Id") = -1
                    drDiskTG("Caution_Id") = -1
                    drDiskTG("DiskTG_Mnt") = SoldeTotal
                    drDiskTG("HoteRib_Rib") = rowetab.Cells("HoteRib_Rib").Value
                    drDiskTG("HoteRib_Iban") = rowetab.Cells("HoteRib_Iban").Value
                    drDiskTG("HoteRib_Bic") = rowetab.Cells("HoteRib_Bic").Value
                    drDiskTG("HoteRib_Titulaire") = rowetab.Cells("HoteRib_Titulaire").Value
                    drDiskTG("EtabPayeur_Lib") = rowetab.Cells("EtabPayeur_Lib").Value
                    drDiskTG("DiskTG_Solde_Avant") = DBNull.Value
                    drDiskTG("Division_Divcod") = rowetab.Cells("Division_Divcod").Value
                    drDiskTG("Regime_Lib") = rowetab.Cells("Regime_Lib").Value
                    ' The name is last name, a space, then first name, built from the two grid
                    ' cells.
                    drDiskTG("Hote_NomPrenom") = rowetab.Cells("Hote_Elenom").Value & " " & rowetab.Cells("Hote_Elepre").Value
                    drDiskTG("HoteRib_Code_Paiement") = rowetab.Cells("HoteRib_Code_Paiement").Value

                    _diskTG.DataHote.Rows.Add(drDiskTG)

                End If
            Next

            ' Each selected host adds at least its summary row, so an empty table means no host
            ' was selected.
            If Not _diskTG.DataHote Is Nothing AndAlso _diskTG.DataHote.Rows.Count > 0 Then
                ' Every setting chosen in the dialog is copied onto _diskTG before generation,
                ' because GenererDiskTG takes no arguments.
                _diskTG.Etab_Id = cboEtab.Value
                _diskTG.EtabDisk_Id = frmDiskTGInfo.EtabDisk_Id
                _diskTG.DateCompens = frmDiskTGInfo.DateCompensation
                _diskTG.FormatDisk = frmDiskTGInfo.FormatDisk
                _diskTG.MessageReleveBancaire = frmDiskTGInfo.MessageReleveBancaire
                _diskTG.Reference2 = frmDiskTGInfo.Reference2
                _diskTG.CompresserZip = frmDiskTGInfo.CompresserZip

                ' Printouts run only after the file is generated. The alphabetical list and the
                ' slip depend on the dialog checkboxes, and EditionDiskTG always runs.
                If _diskTG.GenererDiskTG Then
                    If frmDiskTGInfo.EditionAlphabetique Then
                        _diskTG.EditionListe(False)
                    End If
                    If frmDiskTGInfo.EditionBordereau Then
                        _diskTG.EditionBordereau()
                    End If
                    Call _diskTG.EditionDiskTG()

                    Return True
                End If
            End If
        End If

        Return False
    End Function
#End Region

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '+++++++++++++++++++++++++++ Chargement Historique ++++++++++++++++++++++
    '++                                                                    ++
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
#Region " Chargement "
    ''' <summary>
    ''' Prepares the history tab. It applies the Remboursement right to the tab and the delete
    ''' buttons, initialises the establishment combo, sets the period to the current month and loads
    ''' the payment-mode grids.
    ''' </summary>
    Private Sub ChargeTabPageHistorique()

        Dim chaine As String

        Autorisation.AccesTab(Droit.Remboursement, tabBail.Tabs("Historique"))
        BoutonsSupprimerRemb.AccesBoutons(Droit.Remboursement)

        cboEtabHisto.Init()
        tsPeriode.InitPeriode(ControlsLook.TS_Periode.InitDate.MoisEnCours)

        ' Lists payment modes whose account is linked to an establishment. It uses the one chosen
        ' in cboEtabHisto, or, when its value is 0, any establishment in Autorisation.GetListEtab.
        chaine = "  SELECT Compte_Id, MoyPaiement_Lib "
        chaine &= " FROM TSC_MoyPaiement "
        chaine &= " WHERE EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        chaine &= "               FROM TSC_CompteEtab "
        chaine &= "               WHERE TSC_CompteEtab.Compte_Id = TSC_MoyPaiement.Compte_Id "
        ' The combo value is read straight after Init, so the filter uses whatever value Init
        ' leaves selected.
        If cboEtabHisto.Value <> 0 Then
            chaine &= "               AND TSC_CompteEtab.Etab_Id = " & cboEtabHisto.Value
        Else
            chaine &= "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        chaine &= "           ) "
        chaine &= " ORDER BY MoyPaiement_Lib"

        grdModePaiement.Charger(chaine, "frmRemboursement", rmLibelle)
        grdCompteHisto.Charger(ControlsLook.TS_SelectGrid.TypeGrille.ModePaiement)

    End Sub
#End Region

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '+++++++++++++++++++++++++ Suppression remboursement ++++++++++++++++++++
    '++                                                                    ++
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
#Region " Suppression de remboursement "
    ''' <summary>
    ''' Undoes each refund selected in grdHoteHisto by its piece number, all inside one transaction.
    ''' The FQE and month-closing checks are in IsSupprimableHistoRemb, not here. The list reloads
    ''' only when commit and close both succeed.
    ''' </summary>
    Private Sub DeleteHistoRemb()

        Dim rowHote As UltraGridRow
        Dim chaine As String

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If


        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        For Each rowHote In grdHoteHisto.Selected.Rows
            ' Deposits are reopened before the delete because the subquery finds them through the
            ' journal lines of the piece. Deleting first would leave it nothing to match.
            chaine = "UPDATE TSC_Caution "
            chaine &= "SET "
            chaine &= "	Caution_Rendue = False, "
            ' The planned date is cleared to Null rather than restored to a previous value.
            chaine &= "	Caution_Date_Prevue = Null "
            chaine &= "WHERE Caution_Id IN ("
            chaine &= "		SELECT Caution_Id "
            chaine &= "		FROM TSC_Journal "
            chaine &= "		WHERE Journal_Piece = " & rowHote.Cells("Journal_Piece").Value & ") "

            If Not BDD.ExecuteUpdate(chaine, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

            ' Removes every journal line of the piece: the per-deposit debits, the summary credit
            ' and any damage line.
            chaine = "DELETE "
            chaine &= "FROM TSC_Journal "
            chaine &= "WHERE Journal_Piece = " & rowHote.Cells("Journal_Piece").Value & " "

            If Not BDD.ExecuteDelete(chaine, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Fin
            End If

        Next

        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        If Not BDD.Close Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Reloading the history list after the commit drops the deleted pieces from the grid.
        SelectListeRemboursement()

Fin:
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)

    End Sub


#End Region

    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    '+++++++++++++++++++++++++++ Grid historique ++++++++++++++++++++++++++++
    '++                                                                    ++
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
#Region " Grid Historique "
    Private Sub InitGridHistorique()
        ' Empties the history grid.
        grdHoteHisto.Clear()
    End Sub

    ''' <summary>
    ''' Returns False at the first selected row that belongs to an FQE (Fqe_Id set) or to a month
    ''' closing (Bfm_Id set), putting focus on its piece cell with the reason. Returns True when no
    ''' selected row is blocked, including when nothing is selected.
    ''' </summary>
    Private Function IsSupprimableHistoRemb() As Boolean
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each row In grdHoteHisto.Selected.Rows
            If Not IsDBNull(row.Cells("Fqe_Id").Value) Then
                grdHoteHisto.CellFocus(row.Cells("Journal_Piece"), "Ce remboursement ne peut être supprimé car il fait partie d'une FQE")
                Return False
            End If

            If Not IsDBNull(row.Cells("Bfm_Id").Value) Then
                grdHoteHisto.CellFocus(row.Cells("Journal_Piece"), "Ce remboursement ne peut être supprimé car il fait partie d'une clôture de mois")
                Return False
            End If
        Next

        Return True
    End Function


    ''' <summary>
    ''' Sets up the history grid after loading. Headers come from rmLibelle under the key form name,
    ''' dot, column key. Id columns are hidden, and Extended row selection lets several pieces be
    ''' picked for deletion.
    ''' </summary>
    Private Sub ModifGridRemboursement()

        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim row As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand

        band = grdHoteHisto.Bands(0)

        For Each col In band.Columns
            ' Every column of band 0 gets a caption from the resource manager, so each column key
            ' needs a matching resource entry.
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next

        band.Columns("Hote_Id").Hidden = True
        band.Columns("Hote_Carte").Hidden = True
        band.Columns("Hote_Elecom").Hidden = True
        band.Columns("Caution_Id").Hidden = True
        ' Fqe_Id and Bfm_Id are hidden but kept in the grid because IsSupprimableHistoRemb reads
        ' them.
        band.Columns("Fqe_Id").Hidden = True
        band.Columns("Bfm_Id").Hidden = True

        band.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Journal_Date_Heure").CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        band.Columns("Journal_Date_Heure").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownCalendar
        grdHoteHisto.RowSelectors = Infragistics.Win.DefaultableBoolean.True
        band.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Extended
        grdHoteHisto.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized

        ' Debit amounts are replaced in place by their AmountToDecimal form for display.
        ' UpdateData then pushes the edited cell values to the grid's data source.
        For Each row In grdHoteHisto.Rows
            row.Cells("Journal_Mnt_Debit").Value = Conversion.Convert.AmountToDecimal(row.Cells("Journal_Mnt_Debit").Value)
        Next

        grdHoteHisto.UpdateData()

        ' Pyjama is applied last, after the values are final, using Journal_Piece as the grouping
        ' column.
        grdHoteHisto.Pyjama(band, "Journal_Piece")

    End Sub
#End Region

End Class
