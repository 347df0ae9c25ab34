' Lets the user pick either one accounting piece or a period with filters, loads the matching
' journal lines into grdJournal with debit and credit totals, and prints them through a report
' form. Every criterion handler calls InitGrid, which clears the grid and totals, so results are
' only shown after Apply runs SelectJournal again through StartTraitement. SelectListeJournal and
' its totals query share the filter text built by RequeteWhereEdition, which reads the current
' state of the criterion controls. Printing copies the grid's bound table, can stamp each piece's
' lines with its class-5 account label, writes the table to XML and opens Crystal.frmCrystal.
' ChargeFeuille must run first, because the combos it fills are read by the queries and
' RequeteWhereEdition casts cboCompte.DataSource to an ArrayList.
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinGrid
Imports ConversionEx = VELRELIA.Conversion.Convert

Public Class frmJournal
    Inherits VELRELIA.Forms.FormTS


    ''' <summary>
    ''' Message texts are looked up by form name plus key, e.g. Me.Name &amp; ".MsgBoxAucuneDonnee"
    ''' in JournalImpression.
    ''' </summary>
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Grid header captions and tooltips come from here, keyed by Me.Name &amp; "." &amp; column
    ''' key, so each column alias in SelectListeJournal needs a matching resource entry.
    ''' </summary>
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ' Droit de consulter les fonctionnalités de la ELRETRA
    Private _ELRETRA As Boolean = False
    ''' <summary>
    ''' Read by SelectListeCompte to choose which accounts are listed, by SelectListeJournal to add
    ''' the trimester suffix and its joins, and by JournalImpression to append " ELRETRA" to the
    ''' report title.
    ''' </summary>
    Public Property ELRETRA() As Boolean
        Get
            Return _ELRETRA
        End Get
        Set(ByVal Value As Boolean)
            _ELRETRA = Value
        End Set
    End Property

#Region "Contrôles"

#Region "Cartouche"
    ''' <summary>
    ''' "UnePiece" mode enables only the piece number; any other value re-enables the period and the
    ''' selection panel. The grid is cleared first so results from the previous mode never stay on
    ''' screen.
    ''' </summary>
    Private Sub optJournal_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optJournal.ValueChanged
        InitGrid()
        Dim bModePiece As Boolean = (optJournal.Value = "UnePiece")

        txtNumPiece.Enabled = bModePiece

        pnlSelection.Enabled = Not (bModePiece)
        tsPeriode.Enabled = Not (bModePiece)
    End Sub

    Private Sub txtNumPiece_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNumPiece.ValueChanged
        InitGrid()
    End Sub
#End Region

#Region "Crietère"
    ''' <summary>
    ''' Like the other criterion handlers, this only clears the grid; the user must click Apply
    ''' again to query with the new value.
    ''' </summary>
    Private Sub cboActe_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboActe.RowSelected
        InitGrid()
    End Sub

    Private Sub grdModePaiement_SelectChange() Handles grdModePaiement.SelectChange
        InitGrid()
    End Sub

    ''' <summary>
    ''' Account totals are shown only for a real account; 0 is the "all accounts" entry that
    ''' SelectListeCompte puts first.
    ''' </summary>
    Private Sub cboCompte_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboCompte.RowSelected
        InitGrid()

        If Not cboCompte.Value Is Nothing AndAlso cboCompte.Value <> 0 Then
            grpTotalCompte.Visible = True
            grpTotalCompte.Text = "Totaux '" + cboCompte.Text + "'"
        Else
            grpTotalCompte.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The establishment must be assigned before Charger reloads its payment modes.
    ''' SelectListeCompte then rebuilds the account list and resets cboCompte to 0, and InitGrid
    ''' clears the results last.
    ''' </summary>
    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As RowSelectedEventArgs) Handles cboEtab.RowSelected
        grdModePaiement.Etab = CInt(cboEtab.Value)
        grdModePaiement.Charger(TS_SelectGrid.TypeGrille.ModePaiement)

        SelectListeCompte()

        InitGrid()
    End Sub

    Private Sub cboMoyPaiement_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs)
        InitGrid()
    End Sub

    Private Sub filterHote_SelectChanged() Handles filterHote.SelectChanged
        InitGrid()
    End Sub

    Private Sub tsPeriode_ValueChanged() Handles tsPeriode.ValueChanged
        InitGrid()
    End Sub

    ''' <summary>
    ''' Pyjama is applied only when the first sorted column is Journal_Piece, compared
    ''' case-insensitively; for any other sort ResetPyjama is called. ModifGridJournal uses the same
    ''' rule when the grid is bound.
    ''' </summary>
    Private Sub grdJournal_AfterSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles grdJournal.AfterSortChange

        If e.Band.SortedColumns(0).Key.ToUpper = "Journal_Piece".ToUpper Then
            grdJournal.Pyjama(e.Band, e.Band.SortedColumns(0).Key)
        Else
            grdJournal.ResetPyjama(e.Band)
        End If
    End Sub
#End Region

#End Region

#Region "Boutons"
    ''' <summary>
    ''' Apply is rejected when piece mode has a DBNull number. Because OrElse binds last, it is also
    ''' rejected whenever txtNumPiece.Value is Nothing, whatever the mode.
    ''' </summary>
    Private Sub cmdAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        If ((optJournal.Value = "UnePiece") AndAlso IsDBNull(txtNumPiece.Value)) OrElse _
            txtNumPiece.Value Is Nothing Then

            MessageBox.Show("Veuillez indiquer une pièce comptable à rechercher", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtNumPiece.Focus()
            Exit Sub
        End If

        ' Affiche le bouton "Annuler"
        cmdAppliquer.Visible = False

        ' SelectJournal runs with the grid's progress bar and calls StopTraitement itself when it
        ' ends.
        StartTraitement(AddressOf SelectJournal, grdJournal.ProgressBar)
    End Sub

    ''' <summary>
    ''' InitGrid also sets Apply visible, so the button comes back both on this event and whenever a
    ''' criterion changes.
    ''' </summary>
    Private Sub grdJournal_Cleared() Handles grdJournal.Cleared
        ' si on clique sur Appliquer on affiche de nouveau le bouton "Appliquer"
        cmdAppliquer.Visible = True
    End Sub

    ''' <summary>
    ''' JournalImpression copies the grid's bound DataSet, so it needs at least one row loaded by a
    ''' previous Apply.
    ''' </summary>
    Private Sub cmdImprimer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimer.Click
        If grdJournal.Rows.Count > 0 Then
            StartTraitement(AddressOf JournalImpression, Variables.fMain.ProgressBar)
        End If
    End Sub
#End Region

#Region "Remplissage"
    ''' <summary>
    ''' Lists accounts whose Compte_Cpt_Affect starts with 4 or 7 and that are linked in
    ''' TSC_CompteEtab to the selected establishment. When cboEtab is 0, any establishment from
    ''' Autorisation.GetListEtab qualifies. Labels read "Compte_Lib - number" and are sorted by
    ''' account number.
    ''' </summary>
    Sub SelectListeCompte()
        Dim Sql As String
        Dim Cpt As Item
        Dim AliasList As System.Collections.ArrayList

        Sql = "SELECT TSC_Compte.Compte_Id, (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Compte_Lib "
        Sql += "FROM TSC_Compte "
        Sql += "WHERE (Compte_Cpt_Affect LIKE '4%' "
        Sql += vbTab & vbTab & "OR Compte_Cpt_Affect LIKE '7%') "
        ' In ELRETRA mode only ELRETRA accounts are listed; otherwise only accounts with no application.
        ' The ELRETRA property must therefore be set before ChargeFeuille.
        If _ELRETRA Then
            Sql += vbTab & "AND TSC_Compte.Appli_Id = " & VELRELIA.Global.Appli.ELRETRA
        Else
            Sql += vbTab & "AND TSC_Compte.Appli_Id IS Null "
        End If
        Sql += "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        Sql += "               FROM TSC_CompteEtab "
        Sql += "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        If cboEtab.Value <> 0 Then
            Sql += "               AND TSC_CompteEtab.Etab_Id = " & cboEtab.Value
        Else
            Sql += "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        Sql += "           ) "
        Sql += "ORDER BY Compte_Cpt_Affect "

        AliasList = New System.Collections.ArrayList

        Dim library As New System.Resources.ResourceManager("VELRELIA.Ressources.LibelleCombo", GetType(VELRELIA.Ressources.Ressources).Assembly)

        ' Code 0 is the "all accounts" sentinel tested by cboCompte_RowSelected,
        ' SelectListeJournal, RequeteWhereEdition and JournalImpression.
        Cpt = New Item
        Cpt.Code = 0
        Cpt.Libelle = library.GetString("CompteTous")
        AliasList.Add(Cpt)

        ' RequeteWhereEdition casts cboCompte.DataSource to an ArrayList and each element to Item
        ' to build its account list, so the combo must be left in that shape.
        VELRELIA.Global.Controls.RempliCombo(Sql, cboCompte, "Compte_Id", "Compte_Lib", AliasList)

        cboCompte.Value = 0
    End Sub

    ''' <summary>
    ''' Offers "all" plus the five acts that RequeteWhereEdition accepts in period mode. Each label
    ''' comes from the Acte resources, keyed by the act's integer value as text.
    ''' </summary>
    Sub SelectListeActe()
        Dim AliasList As New ArrayList
        Dim library, libActe As System.Resources.ResourceManager
        Dim Ite As Item


        library = New System.Resources.ResourceManager("VELRELIA.Ressources.LibelleCombo", GetType(VELRELIA.Ressources.Ressources).Assembly)
        libActe = New System.Resources.ResourceManager("VELRELIA.Ressources.Acte", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Ite = New Item
        Ite.Code = CInt(Acte.Tous)
        Ite.Libelle = library.GetString("ActeTous")
        AliasList.Add(Ite)

        Ite = New Item
        Ite.Code = CInt(Acte.DemEncaiss)
        Ite.Libelle = libActe.GetString(CInt(Acte.DemEncaiss))
        AliasList.Add(Ite)

        Ite = New Item
        Ite.Code = CInt(Acte.Reglement)
        Ite.Libelle = libActe.GetString(CInt(Acte.Reglement))
        AliasList.Add(Ite)

        Ite = New Item
        Ite.Code = CInt(Acte.AcompReglement)
        Ite.Libelle = libActe.GetString(CInt(Acte.AcompReglement))
        AliasList.Add(Ite)

        Ite = New Item()
        Ite.Code = CInt(Acte.Compenser)
        Ite.Libelle = libActe.GetString(CInt(Acte.Compenser))
        AliasList.Add(Ite)

        Ite = New Item()
        Ite.Code = CInt(Acte.Encaisser)
        Ite.Libelle = libActe.GetString(CInt(Acte.Encaisser))
        AliasList.Add(Ite)

        VELRELIA.Global.Controls.RempliCombo(AliasList, cboActe)
        ' 0 is the value RequeteWhereEdition reads as no act filter.
        cboActe.Value = 0
    End Sub

#End Region

#Region "Traitement"

#Region "SelectJournal"
    ''' <summary>
    ''' BeginUpdate and EndUpdate bracket the whole load. On cancellation the grid and totals are
    ''' reset. Printing is enabled in both cases, since cmdImprimer_Click checks the row count
    ''' itself.
    ''' </summary>
    Private Sub SelectJournal()
        grdJournal.BeginUpdate()

        SelectListeJournal()

        If TraitementAnnule Then
            AnnulationSelectListeJournal()
        End If

        grdJournal.EndUpdate()
        cmdImprimer.Enabled = True
        StopTraitement()
    End Sub

    ''' <summary>
    ''' Runs the main query, then a totals query with the same WHERE, then an optional per-account
    ''' totals query. It stops binding as soon as TraitementAnnule is set.
    ''' </summary>
    Private Sub SelectListeJournal()
        ' Requête principale
        Dim Sql As String
        Dim bELRETRA As Boolean
        Dim Ds As DataSet
        Dim Library As New System.Resources.ResourceManager("VELRELIA.Ressources.Acte", GetType(VELRELIA.Ressources.Ressources).Assembly)

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' The trimester suffix and its joins are added only when this and _ELRETRA are both true.
        bELRETRA = (VELRELIA.Global.Data.GetCode2p5PremierEtablissement = 1100)

        Sql = "SELECT TSC_Journal.Journal_Date_Heure_Action As Journal_Date_Heure, "
        Sql += vbTab & "CASE TSC_Journal.Journal_Acte "
        Dim iActe As Integer
        ' Each Acte value becomes "WHEN n THEN 'label'", so act labels are translated in SQL. A
        ' new enum member needs a resource string under its number.
        For Each iActe In [Enum].GetValues(GetType(Acte))
            Sql += vbTab & vbTab & "WHEN " & iActe & " THEN " & ConversionEx.ToTxtBDD(Library.GetString(iActe))
        Next
        Sql += vbTab & "END AS Journal_Acte, "
        Sql += vbTab & "TSC_Journal.Journal_Detail, "
        Sql += vbTab & "(TSC_Compte.Compte_Cpt_Affect "
        ' The CASE checks whether the pair (creance establishment, account) is one of that
        ' establishment's current or past creance accounts in ELRETRA_EtabConfig. If so, " T" and
        ' the trimester number go after the account number, giving e.g. "411000 T2 - label";
        ' otherwise nothing is added.
        If bELRETRA AndAlso _ELRETRA Then
            Sql += "|| CASE (ELRETRA_Creance.Etab_Id, TSC_Compte.Compte_Id) IN (SELECT Etab_Id, EtabConfig_CompteCreance FROM ELRETRA_EtabConfig UNION SELECT Etab_Id, EtabConfig_CompteCreancePassee FROM ELRETRA_EtabConfig) "
            Sql += "     WHEN True THEN ' T' || TSC_Periode.Periode_Num_Trim "
            Sql += "     ELSE '' "
            Sql += "   END "
        End If
        Sql += "     || ' - ' || TSC_Compte.Compte_Lib) AS Compte_Lib, "
        Sql += vbTab & "TSC_Compte.Compte_Cpt_Affect,"
        ' Comes from the TableMoyenPaiement derived table joined below, not from TSC_Compte.
        Sql += "   TableMoyenPaiement.Compte_Lib AS MoyPaiement_Lib, "
        Sql += vbTab & "TSC_JournalEncaiss.JournalEncaiss_Etab_Payeur,"

        ' Lines without a host show "CJ n° " plus TSF_Jet.Jet_CJ; the others show the host's name
        ' and first name.
        Sql += " CASE TSC_Journal.Hote_Id IS Null "
        Sql += "   WHEN True  THEN 'CJ n° ' || TSF_Jet.Jet_CJ "
        Sql += "   WHEN False THEN TSF_Hote.Hote_EleNom || ' ' || TSF_Hote.Hote_ElePre "
        Sql += vbTab & "END AS Hote_Nom, "

        ' With a single configured establishment, an empty Etab_Nom column is still returned.
        ' ModifGridJournal hides it in the same case and still needs the column to exist.
        If Variables.ListEtabConfig.Count = 1 Then
            Sql += "'' AS Etab_Nom, "
        Else
            Sql += " TSF_Etab.Etab_Nom, "
        End If

        Sql += " TSF_Division.Division_Divcod, "
        Sql += vbTab & "TSF_Regime.Regime_Lib, "
        ' Amounts are stored in hundredths. Dividing by 100 and formatting with D, the server's
        ' decimal separator, turns 12345 into "123.45" or "123,45". The value arrives as text, not
        ' as a number.
        Sql += vbTab & "To_Char(Float4(TSC_Journal.Journal_Mnt_Debit) / 100, '99999990D99') As Journal_Mnt_Debit,"
        Sql += vbTab & "To_Char(Float4(TSC_Journal.Journal_Mnt_Credit) / 100, '99999990D99') As Journal_Mnt_Credit,"
        ' Tri is an empty placeholder that EditionJournalEcritures fills before printing, and
        ' ModifGridJournal hides it.
        Sql += vbTab & "TSC_Journal.Journal_Piece, (TSC_Fqe.Fqe_Num::int4) As Fqe_Num, (TSC_Be.Be_Num::int4) As Be_Num, ''::VarChar As Tri, "
        Sql += "   TSC_Journal.Journal_User "
        Sql += "FROM TSC_Journal "
        Sql += vbTab & "INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        ' Inner join: only lines whose piece has a class-5 account line within the tsPeriode dates
        ' are kept, even in piece mode. A piece with several distinct class-5 labels yields one
        ' row per label for each of its lines.
        Sql += "   INNER JOIN (SELECT DISTINCT J2.Journal_Piece, (C2.Compte_Cpt_Affect || ' - ' || C2.Compte_Lib) As Compte_Lib"
        Sql += "       FROM TSC_Journal AS J2 "
        Sql += "           INNER JOIN TSC_Compte AS C2 ON C2.Compte_Id = J2.Compte_Id "
        Sql += "        WHERE C2.Compte_Cpt_Affect LIKE '5%'"
        Sql += "           AND J2.Journal_Date_Heure_Action >= " & ConversionEx.ToDateBDD(tsPeriode.DateDebut.ToString)
        Sql += vbTab & "        AND J2.Journal_Date_Heure_Action < " & ConversionEx.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & ") AS TableMoyenPaiement ON TableMoyenPaiement.Journal_Piece = TSC_Journal.Journal_Piece "

        Sql += vbTab & "LEFT JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        Sql += vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        Sql += vbTab & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        Sql += vbTab & "LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
        Sql += vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        Sql += vbTab & "LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        Sql += vbTab & "LEFT JOIN TSC_Be ON TSC_JournalEncaiss.Be_Id = TSC_Be.Be_Id "
        Sql += vbTab & "LEFT JOIN TSC_Fqe ON TSC_Journal.Fqe_Id = TSC_Fqe.Fqe_Id "
        ' The establishment is matched through either the host or the jet distributor, whichever
        ' join produced a row.
        Sql += " LEFT JOIN TSF_Etab ON (TSF_Hote.Etab_Id = TSF_Etab.Etab_Id "
        Sql += vbTab & vbTab & "OR TSF_JetDistrib.Etab_Id = TSF_Etab.Etab_Id) "

        ' These joins are required by the CASE on ELRETRA_Creance and TSC_Periode above, and are
        ' guarded by the same condition.
        If bELRETRA AndAlso _ELRETRA Then
            Sql += " LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
            Sql += " LEFT JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id "
            Sql += " LEFT JOIN TSC_Periode ON TSC_Periode.Periode_Id = ELRETRA_Creance.Periode_Id "
        End If

        ' The same WHERE text also serves the totals query below, so it must only use tables
        ' joined in both queries.
        Sql += RequeteWhereEdition()
        ' Lines of one piece stay together within the same timestamp, which keeps the
        ' Journal_Piece banding coherent.
        Sql += "ORDER BY TSC_Journal.Journal_Date_Heure_Action, TSC_Journal.Journal_Piece, TSC_Compte.Compte_Cpt_Affect "

        Ds = New DataSet
        ' ExecuteSelect reports failure through its return value and ErrorMessage. A cancellation
        ' between the queries leaves the grid unbound.
        If Not Variables.BDD.ExecuteSelect(Sql, "Journal", Ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not TraitementAnnule Then

            If Ds.Tables(0).Rows.Count > 0 Then

                ' Calcul du total credit et débit
                Sql = "SELECT SUM(TSC_Journal.Journal_Mnt_Credit) AS Credit, SUM(TSC_Journal.Journal_Mnt_Debit) AS Debit "
                Sql += "FROM TSC_Journal "
                Sql += vbTab & "INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
                Sql += vbTab & "LEFT JOIN TSC_JournalEncaiss ON TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id "
                Sql += vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
                Sql += vbTab & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
                Sql += vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
                Sql += vbTab & "LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
                Sql += vbTab & "LEFT JOIN TSC_Be ON TSC_JournalEncaiss.Be_Id = TSC_Be.Be_Id "
                Sql += vbTab & "LEFT JOIN TSC_Fqe ON TSC_Journal.Fqe_Id = TSC_Fqe.Fqe_Id "
                Sql += RequeteWhereEdition()

                Dim dsDC As New DataSet
                If Not Variables.BDD.ExecuteSelect(Sql, "DebitCredit", dsDC) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf Not TraitementAnnule Then

                    ' The grid is bound only after both queries succeed, so the rows and totals
                    ' shown always come from the same run.
                    grdJournal.DataSource = Ds
                    ModifGridJournal()

                    ' SUM over no rows returns NULL, which SiDbNull turns into zero before
                    ' AmountToDecimal converts it.
                    txtTotalCredit.Text = ConversionEx.AmountToDecimal(ConversionEx.SiDbNull(dsDC.Tables(0).Rows(0).Item("Credit"), ConversionEx.RetourDbNull.Zero))
                    txtTotalDebit.Text = ConversionEx.AmountToDecimal(ConversionEx.SiDbNull(dsDC.Tables(0).Rows(0).Item("Debit"), ConversionEx.RetourDbNull.Zero))

                    ' The account filter is appended after RequeteWhereEdition's text. That text
                    ' ends with its closing parenthesis, so the extra AND joins the same WHERE.
                    ' Results go under the table name "DebitCreditCompte" in the same dsDC, so
                    ' they are read by name rather than by index 0.
                    If cboCompte.Value <> 0 Then
                        Sql += " AND TSC_Journal.Compte_Id = " & cboCompte.Value
                        If Not Variables.BDD.ExecuteSelect(Sql, "DebitCreditCompte", dsDC) Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ElseIf Not TraitementAnnule Then
                            txtTotalCreditCompte.Text = ConversionEx.AmountToDecimal(ConversionEx.SiDbNull(dsDC.Tables("DebitCreditCompte").Rows(0).Item("Credit"), ConversionEx.RetourDbNull.Zero))
                            txtTotalDebitCompte.Text = ConversionEx.AmountToDecimal(ConversionEx.SiDbNull(dsDC.Tables("DebitCreditCompte").Rows(0).Item("Debit"), ConversionEx.RetourDbNull.Zero))
                        End If
                    End If
                End If
            Else
                ' An empty result is still bound, so the grid shows no rows. ModifGridJournal is
                ' skipped, so captions and widths are not applied.
                grdJournal.DataSource = Ds
                grdJournal.UpdateData()
            End If
        End If

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Sub

    ''' <summary>
    ''' Runs after a cancelled load. InitGrid has already cleared the grid and totals; this also
    ''' hides the grid's progress bar and writes the totals as "0" text.
    ''' </summary>
    Private Sub AnnulationSelectListeJournal()
        Call InitGrid()
        grdJournal.ProgressBar.Visible = False
        txtTotalCredit.Text = "0"
        txtTotalDebit.Text = "0"
        txtTotalDebitCompte.Text = "0"
        txtTotalCreditCompte.Text = "0"
    End Sub
#End Region

#End Region

#Region "Requetes annexe"

    ''' <summary>
    ''' Aucun is the default. Comptable makes EditionJournalEcritures group lines by class-5
    ''' account, and the chosen value is passed to PrintEtat.
    ''' </summary>
    Private Sub SelectListeTri()
        Dim vli As New Infragistics.Win.ValueList
        Dim library As New System.Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(VELRELIA.Ressources.Ressources).Assembly)

        vli.ValueListItems.Add(Tri.TypeTaux, library.GetString(Tri.TypeTaux))
        vli.ValueListItems.Add(Tri.Comptable, library.GetString(Tri.Comptable))
        vli.ValueListItems.Add(Tri.Aucun, library.GetString(Tri.Aucun))

        triEncaiss.ValueList = vli
        triEncaiss.DataValue = Tri.Aucun
    End Sub

    ' Formate la requete de selection sur la periode donnée
    Private Function RequeteWhereEdition() As String
        Dim Sql As String

        If optJournal.Value = "UnePiece" Then
            ' In piece mode the other criteria are ignored; only the act and account condition at
            ' the end still applies.
            Sql = " WHERE TSC_Journal.Journal_Piece = " & txtNumPiece.Value
        Else
            Sql = "WHERE TSC_Journal.Journal_Date_Heure_Action >= " & ConversionEx.ToDateBDD(tsPeriode.DateDebut.ToString) & " "
            Sql += vbTab & "AND TSC_Journal.Journal_Date_Heure_Action < " & ConversionEx.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & " "
            Sql += vbTab & "AND (TSC_Journal.Journal_Acte = " & CInt(Acte.DemEncaiss) & " "
            Sql += vbTab & vbTab & "OR TSC_Journal.Journal_Acte = " & CInt(Acte.Reglement) & " "
            Sql += vbTab & vbTab & "OR TSC_Journal.Journal_Acte = " & CInt(Acte.AcompReglement) & " "
            Sql += vbTab & vbTab & "OR TSC_Journal.Journal_Acte = " & CInt(Acte.Compenser) & " "
            Sql += vbTab & vbTab & "OR TSC_Journal.Journal_Acte = " & CInt(Acte.Encaisser) & ") "

            ' An establishment matches through either the host or the jet distributor, like the
            ' TSF_Etab join.
            If cboEtab.Value <> 0 Then
                Sql += vbTab & "AND (TSF_Hote.Etab_Id = " & cboEtab.Value & " "
                Sql += vbTab & vbTab & "OR TSF_JetDistrib.Etab_Id = " & cboEtab.Value & ") "
            End If

            ' When the host filter is empty, lines are limited to authorised establishments.
            ' Otherwise WhereValue is appended unchanged, so it must begin with its own AND, and
            ' the authorisation restriction is not added.
            If filterHote.WhereValue.Trim.Length = 0 Then
                Sql += vbTab & "AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
                Sql += vbTab & vbTab & "OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & ")) "
            Else
                Sql += filterHote.WhereValue
            End If

            If cboActe.Value <> 0 Then
                Sql += vbTab & "AND Journal_Acte = " & cboActe.Value & " "
            End If

            ' Valeur is a comma list of MoyPaiement ids. A whole piece is kept when any of its
            ' lines posts to an account linked to one of them, not only the matching line.
            If grdModePaiement.Valeur <> "" Then
                Sql += vbTab & "AND EXISTS "
                Sql += vbTab & vbTab & "(SELECT 1 "
                Sql += vbTab & vbTab & "FROM TSC_Journal AS J "
                Sql += vbTab & vbTab & vbTab & "INNER JOIN TSC_MoyPaiement ON J.Compte_Id = TSC_MoyPaiement.Compte_Id "
                Sql += vbTab & vbTab & "WHERE TSC_MoyPaiement.MoyPaiement_Id IN (" & grdModePaiement.Valeur & ") "
                Sql += "     AND J.Journal_Piece = TSC_Journal.Journal_Piece )"
            End If

            Dim sList As String = String.Empty

            ' Keeps a line only when its piece has a line in the period with one of the five acts,
            ' on the chosen account or on any account from cboCompte. Both branches below must
            ' close this EXISTS parenthesis.
            Sql += vbTab & "AND EXISTS "
            Sql += vbTab & vbTab & "(SELECT 1  "
            Sql += vbTab & vbTab & "FROM TSC_Journal AS J "

            Sql += vbTab & vbTab & vbTab & "LEFT JOIN TSC_JournalEncaiss ON J.Journal_Id = TSC_JournalEncaiss.Journal_Id "

            Sql += vbTab & vbTab & "WHERE J.Journal_Date_Heure_Action >= " & ConversionEx.ToDateBDD(tsPeriode.DateDebut.ToString) & " "
            Sql += vbTab & vbTab & vbTab & "AND J.Journal_Date_Heure_Action < " & ConversionEx.ToDateBDD(tsPeriode.DateFin.AddDays(1).ToString) & " "
            Sql += vbTab & vbTab & vbTab & "AND J.Journal_Piece = TSC_Journal.Journal_Piece "
            Sql += vbTab & vbTab & vbTab & "AND (J.Journal_Acte = " & CInt(Acte.DemEncaiss) & " "
            Sql += vbTab & vbTab & vbTab & vbTab & "OR J.Journal_Acte = " & CInt(Acte.Reglement) & " "
            Sql += vbTab & vbTab & vbTab & vbTab & "OR J.Journal_Acte = " & CInt(Acte.AcompReglement) & " "
            Sql += vbTab & vbTab & vbTab & vbTab & "OR J.Journal_Acte = " & CInt(Acte.Compenser) & " "
            Sql += vbTab & vbTab & vbTab & vbTab & "OR J.Journal_Acte = " & CInt(Acte.Encaisser) & ") "

            If cboCompte.Value <> 0 Then
                Sql += vbTab & vbTab & vbTab & "AND J.Compte_Id = " & cboCompte.Value & ") "
            Else
                Dim i As Integer
                ' Builds the id list from the combo's items and skips the code 0 entry; items 0,
                ' 12 and 15 give "12, 15".
                For i = 0 To CType(cboCompte.DataSource, System.Collections.ArrayList).Count - 1
                    Dim cpt As Item
                    cpt = CType(cboCompte.DataSource, System.Collections.ArrayList).Item(i)
                    If cpt.Code <> 0 Then
                        If sList.Length > 0 Then sList += ", "
                        sList += cpt.Code
                    End If
                Next
                Sql += vbTab & "    AND J.Compte_Id IN (" & sList & ") ) "
            End If

        End If

        ' Applies in both modes: DemEncaiss, Reglement and AcompReglement lines are always kept,
        ' and lines for other acts only when their Compte_Id is non-zero.
        Sql += " AND "
        Sql += " ( "
        Sql += "   ( "
        Sql += vbTab & "    TSC_Journal.Journal_Acte NOT IN (" & Acte.DemEncaiss & "," & Acte.Reglement & "," & Acte.AcompReglement & ")"
        Sql += vbTab & "    AND TSC_Journal.Compte_Id <> " & 0 & " "
        Sql += "   ) "
        Sql += "   OR "
        Sql += "   ("
        Sql += vbTab & "    TSC_Journal.Journal_Acte IN (" & Acte.DemEncaiss & "," & Acte.Reglement & "," & Acte.AcompReglement & ")"
        Sql += "   ) "
        Sql += " ) "

        Return Sql
    End Function


#End Region

#Region "Grid "
    ''' <summary>
    ''' Column keys must match the aliases in SelectListeJournal exactly, since every column is
    ''' looked up by name and a missing key fails here.
    ''' </summary>
    Private Sub ModifGridJournal()
        Dim band As Infragistics.Win.UltraWinGrid.UltraGridBand
        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        band = grdJournal.Bands(0)


        For Each col In band.Columns
            ' Every column gets its caption from rmLibelle, including hidden ones.
            col.Header.Caption = rmLibelle.GetString(Me.Name & "." & col.Key)
        Next


        grdJournal.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        'cacher les colonnes
        band.Columns("Etab_Nom").Hidden = Variables.ListEtabConfig.Count = 1
        band.Columns("Compte_Cpt_Affect").Hidden = True
        band.Columns("JournalEncaiss_Etab_Payeur").Hidden = True
        band.Columns("MoyPaiement_Lib").Hidden = True
        band.Columns("Tri").Hidden = True
        ' change l'alignement du texte dans la cellule
        band.Columns("Journal_Mnt_Debit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Journal_Mnt_Credit").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Journal_piece").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Be_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        band.Columns("Fqe_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        ' The mask only formats the display and edit of the timestamp; the query returns it
        ' unformatted.
        band.Columns("Journal_Date_Heure").MaskInput = "dd/mm/yy hh:mm"
        band.Columns("Journal_Date_Heure").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        band.Columns("Journal_Date_Heure").MaskDisplayMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        band.Columns("Journal_Date_Heure").ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.OnCellActivate
        band.Columns("Journal_Piece").Header.ToolTipText = rmLibelle.GetString(Me.Name & ".journal_piece_compta")


        band.Columns("Journal_Date_Heure").Width = 90
        band.Columns("Journal_Acte").Width = 93
        band.Columns("Journal_Detail").Width = 100
        band.Columns("Compte_Lib").Width = 130
        band.Columns("Hote_Nom").Width = 120
        band.Columns("Etab_Nom").Width = 120
        band.Columns("Division_Divcod").Width = 63
        band.Columns("Regime_Lib").Width = 70
        band.Columns("Journal_Mnt_Debit").Width = 65
        band.Columns("Journal_Mnt_Credit").Width = 65
        band.Columns("Journal_Piece").Width = 55
        band.Columns("Fqe_Num").Width = 55
        band.Columns("Be_Num").Width = 55
        band.Columns("Journal_User").Width = 80

        grdJournal.UpdateData()

        ' Banding by piece is applied on a fresh bind with no sort or when the first sort column
        ' is Journal_Piece, as in grdJournal_AfterSortChange.
        If grdJournal.Bands(0).SortedColumns.Count = 0 Then
            grdJournal.Pyjama(grdJournal.Bands(0), "Journal_Piece")
        ElseIf grdJournal.Bands(0).SortedColumns(0).Key.ToUpper = "Journal_Piece".ToUpper Then
            grdJournal.Pyjama(grdJournal.Bands(0), "Journal_Piece")
        End If
    End Sub

    ''' <summary>
    ''' Called on every criterion change and on cancellation; it also makes Apply visible again.
    ''' </summary>
    Private Sub InitGrid()
        grdJournal.Clear()
        txtTotalDebit.Text = 0
        txtTotalCredit.Text = 0
        txtTotalDebitCompte.Text = 0
        txtTotalCreditCompte.Text = 0
        cmdAppliquer.Visible = True
    End Sub
#End Region

#Region "Edition"

    ''' <summary>
    ''' Builds a multi-line report title from the current criteria, prepares the print table, writes
    ''' it with its schema to XML and opens the report viewer on the chosen printer.
    ''' </summary>
    Private Sub JournalImpression()
        Dim FichierEdition, TitreEtat As String
        Dim Ds As DataSet
        Dim Annee As Integer
        Dim Crystal As Crystal.frmCrystal
        Dim Etab As Integer
        Dim sModePaie() As String
        Dim rowMoyPaie As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim rowMoyPaieSelect As Infragistics.Win.UltraWinGrid.UltraGridRow

        System.Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        FichierEdition = Variables.EditionDir & "\"
        Ds = Nothing
        ' The same value names the XML file and is the first argument of PrintEtat.
        Annee = 2008

        TitreEtat = String.Empty
        TitreEtat = "Journal des écritures" & IIf(_ELRETRA, " ELRETRA", "")

        If (optJournal.Value = "UnePiece") Then
            TitreEtat += vbNewLine & "Pièce comptable n°" & txtNumPiece.Value
        Else
            'Affichage de la période choisi en entête

            If tsPeriode.DateDebut.ToShortDateString = tsPeriode.DateFin.ToShortDateString Then
                ' A one-day period prints as "Journée du"; otherwise both dates are printed.
                TitreEtat += vbNewLine & "Journée du " & DateTime.DateTime.ToShortDateString(tsPeriode.DateDebut, True)
            Else
                TitreEtat += vbNewLine & "Période du " & tsPeriode.DateDebut.ToShortDateString & " au " & tsPeriode.DateFin.ToShortDateString
            End If
            If cboCompte.Value <> 0 Then
                TitreEtat += vbNewLine & "Compte : '" + cboCompte.Text + "'"
            End If

            ' A payment-mode line is added only for a partial selection, neither empty nor
            ' AllValeur. Selecting "3,7" gives "2 modes de paiement : " plus the labels of the
            ' matching rows, in grid row order.
            If grdModePaiement.Valeur <> "" AndAlso grdModePaiement.Valeur <> grdModePaiement.AllValeur Then
                If grdModePaiement.Valeur.Contains(",") Then
                    sModePaie = grdModePaiement.Valeur.Split(",")
                    TitreEtat += vbNewLine & sModePaie.Length & " modes de paiement : "
                    Dim sli As String = ""
                    For Each rowMoyPaie In grdModePaiement.Rows
                        For Each moy As String In sModePaie
                            If moy = rowMoyPaie.Cells("Id").Value Then
                                If sli.Length > 0 Then sli += ", "
                                sli += rowMoyPaie.Cells("lib").Text.Trim
                            End If
                        Next
                    Next
                    TitreEtat += sli
                Else
                    For Each rowMoyPaieSelect In grdModePaiement.Rows
                        If rowMoyPaieSelect.Cells("id").Value = grdModePaiement.Valeur Then
                            TitreEtat += vbNewLine & "Mode de paiement : '" + rowMoyPaieSelect.Cells("lib").Text.Trim + "'"
                            Exit For
                        End If
                    Next
                End If
            End If
            ' Added only when the establishment combo is visible and set to all.
            If cboEtab.Visible AndAlso cboEtab.Value = 0 Then
                TitreEtat += vbNewLine & "Tous les établissements"
            End If
        End If

        ' Returns Nothing when cancelled midway, and that exit leaves before the file is written.
        Ds = EditionJournalEcritures()

        If TraitementAnnule Then
            Exit Sub
        End If

        FichierEdition += Annee.ToString & ".xml"

        ' Also covers a table with no rows. StopTraitement runs before the message box is shown.
        If Ds Is Nothing OrElse Ds.Tables(0).Rows.Count = 0 Then
            StopTraitement()
            System.Windows.Forms.MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxAucuneDonnee"), System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            StopAnnulation()

            ' Any file left from a previous print is deleted before writing.
            If System.IO.File.Exists(FichierEdition) Then
                System.IO.File.Delete(FichierEdition)
            End If

            ' WriteSchema stores the column types together with the rows.
            Ds.WriteXml(FichierEdition, XmlWriteMode.WriteSchema)

            Crystal = New Crystal.frmCrystal(cboImprimante.PrinterName)

            ' With all establishments selected, 1 is passed to PrintEtat.
            If cboEtab.Value <> 0 Then
                Etab = CInt(cboEtab.Value)
            Else
                Etab = 1
            End If

            Crystal.PrintEtat(Annee, Etab, TitreEtat, filterHote.WhereValueToText, CType(triEncaiss.DataValue, Tri))

            ' The treatment is stopped before the modal ShowDialog, and the form is disposed once
            ' the viewer closes.
            StopTraitement()
            Crystal.ShowDialog()
            Crystal.Dispose()
        Catch ex As Exception
            StopTraitement()
            System.Windows.Forms.MessageBox.Show(ex.Message, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Works on a copy of the grid's first table, so the Tri and payer values set here never change
    ''' the grid's data.
    ''' </summary>
    Private Function EditionJournalEcritures() As DataSet

        Dim ds As New DataSet
        Dim dtFacture As DataTable = CType(grdJournal.DataSource, DataSet).Tables(0).Copy

        If triEncaiss.DataValue = Tri.Comptable Then
            ' In Comptable mode each class-5 line, in account order, stamps its Compte_Lib into
            ' Tri and its payer onto every line of the same piece. When a piece has two class-5
            ' lines, the later one's values win.
            Dim drEnc() As DataRow = dtFacture.Select("Compte_Cpt_Affect LIKE '5%'", "Compte_Cpt_Affect")

            Dim drEncaiss As DataRow
            For Each drEncaiss In drEnc
                ' Récupère toutes les factures de cette pièce
                Dim drFacture() As DataRow = dtFacture.Select("Journal_Piece = '" & drEncaiss.Item("Journal_Piece").ToString.Trim & "'", "Compte_Cpt_Affect")
                Dim drFac As DataRow
                For Each drFac In drFacture
                    drFac.Item("Tri") = drEncaiss.Item("Compte_Lib")
                    drFac.Item("JournalEncaiss_Etab_Payeur") = drEncaiss.Item("JournalEncaiss_Etab_Payeur")

                    If TraitementAnnule Then Return Nothing
                Next
            Next
        End If

        ' A copied table belongs to no DataSet, which lets it be added to this new one.
        ds.Tables.Add(dtFacture)
        ds.Tables(0).TableName = "Table1"

        Return ds
    End Function

#End Region

    ''' <summary>
    ''' The form stays hidden while loading. cboEtab is initialised before grdModePaiement and
    ''' SelectListeCompte because both read its value.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        Me.Visible = False

        tsPeriode.InitPeriode(TS_Periode.InitDate.InitAuto_Mois_Prec)

        cboEtab.InitTous()
        ' The establishment label is shown only when the combo offers more than one row.
        lblTitreEtab.Visible = (cboEtab.Rows.Count > 1)
        grdModePaiement.Charger(TS_SelectGrid.TypeGrille.ModePaiement)
        cboImprimante.Charger()

        SelectListeTri()
        SelectListeCompte()
        SelectListeActe()

        ' The host filter's file path is built from Variables.FilterDir and Fichier.HoteJet.
        filterHote.Fichier = Variables.FilterDir & "\" & Fichier.HoteJet

        Me.Visible = True
        Me.Focus()
    End Sub
End Class
