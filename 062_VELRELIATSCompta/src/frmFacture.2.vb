' Records and reprints invoices on the invoice form. ValideFacture reads the preview rows in
' dsEditionFacture and works inside one database transaction: it inserts one TSC_Facture row for
' each run of rows sharing a host, links the flagged restaurant journal rows to that invoice, and
' moves the establishment's next invoice number past the highest one used. UpdateDelai stores the
' payment delay of an establishment. ChargeTabPageHisto prepares the history tab. For every ticked
' invoice in grdHisto, EditionDuplicata rebuilds rows with the same column names that
' ValideFacture reads, so a copy can be printed.
#Region "Imports"
Imports VELRELIA.Global
Imports Infragistics.Win
#End Region

Partial Public Class frmFacture
    Inherits VELRELIA.Forms.FormTS

#Region "Variables"
    ''' <summary>
    ''' Resource lookup for act labels keyed by act code. EditionDuplicata calls GetString on it, so
    ''' it must be assigned before that function runs.
    ''' </summary>
    Private rmActe As Resources.ResourceManager
    ''' <summary>
    ''' Resource lookup for usage labels. EditionDuplicata calls it once for each value of the Usage
    ''' enum.
    ''' </summary>
    Private rmUsage As Resources.ResourceManager
    ''' <summary>
    ''' Invoice preview data. ValideFacture needs these columns in table 0: Hote_Id, Num_Facture,
    ''' Mnt_A_Regler, Facture_Tva, Facture_CodeRolmre, A_Facturer and JournalResto_Id_List. Rows of
    ''' one host must be adjacent, because a new invoice starts only when Hote_Id changes from one
    ''' row to the next.
    ''' </summary>
    Private dsEditionFacture As DataSet
#End Region

#Region "Contrôles"
    Friend WithEvents filterHoteHisto As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents tsPeriodeHisto As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents BoutonsHistorique As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdDuplicata As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdImprimerHistoFacture As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdRegenererDiskTransfert As System.Windows.Forms.Button
    Friend WithEvents txtTitreFacture As Infragistics.Win.UltraWinEditors.UltraTextEditor
#End Region

#Region "Procédures Privés"
    ''' <summary> 
    ''' Procedure d'enregistrement d'une facture. On enregistre dans la table facture avec tous les Id des journaux
    ''' </summary>
    Private Sub ValideFacture()
        ' Kept across loop iterations, so every row of a host reuses the invoice id obtained at
        ' that host's first visited row.
        Dim nFactureId As Integer
        Dim sSql As String
        Dim dsTemp As DataSet
        Dim nHoteId As Integer
        Dim dtDateLimitePaiement As Date
        ' Starts at -1 so the counter update is skipped when no invoice was inserted. For example,
        ' invoices 41 and 42 leave 42 here and store 43 as the next number.
        Dim nNumFactureMax As Integer = -1

        ' The paths that end at FinValidation put the arrow cursor back.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' If the connection cannot be opened, nothing is written and the method leaves at once.
        If Not Variables.BDD.Open() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            ' ------------------------
            ' Démarrage de la transaction
            ' ------------------------
            If Not Variables.BDD.BeginTransaction() Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' ------------------------
                ' Lecture du nombre de jours pour le règlement
                ' ------------------------
                dtDateLimitePaiement = Date.Today
                ' A delay of 30 gives a limit date 30 days after today. A delay of 0 stores no
                ' limit date (see the Null branch below).
                dtDateLimitePaiement = Date.Today.AddDays(spnDelaiExigFacture.Value)

                dsTemp = New DataSet
                nHoteId = 0

                ' ------------------------
                ' Parcours de toutes les fiches
                ' ------------------------
                For nRow As Int32 = dsEditionFacture.Tables(0).Rows.Count - 1 To 0 Step -1

                    With dsEditionFacture.Tables(0).Rows(nRow)

                        ' ------------------------
                        ' Ajout de la facture, seulement si nouvel hote
                        ' ------------------------
                        If .Item("Hote_Id") <> nHoteId Then

                            nHoteId = .Item("Hote_Id")

                            ' ------------------------
                            ' Lecture du Facture_Id associé à chaque hote
                            ' ------------------------
                            dsTemp = New DataSet
                            ' The new invoice id is read from the first cell of the first row
                            ' returned by NextId. If the call fails, control jumps to
                            ' FinValidation and skips the commit.
                            If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Facture')", dsTemp) Then
                                GoTo FinValidation
                            Else
                                nFactureId = dsTemp.Tables(0).Rows(0).Item(0)

                                ' ------------------------
                                ' Insertion dans la table facture
                                ' ------------------------
                                sSql = "INSERT INTO TSC_Facture "
                                ' The column order here must match the order in which the values
                                ' are appended below. Facture_Date_Heure is the current time, and
                                ' Facture_Facture is always written as False.
                                sSql &= "(Facture_Id, Hote_Id, Facture_Num_Fact, Facture_Mnt_Fact, Facture_Date_Heure, Facture_Date_Limite, Facture_Facture, Facture_Date_Debut, Facture_Date_Fin, Facture_Tva, Facture_Titre, Facture_CodeRolmre) "
                                sSql &= "VALUES ("
                                sSql &= nFactureId & ", "
                                sSql &= .Item("Hote_Id") & ", "
                                sSql &= .Item("Num_Facture") & ", "
                                sSql &= .Item("Mnt_A_Regler") & ", "
                                sSql &= Conversion.Convert.ToDateBDD(Date.Now) & ", "
                                ' A delay of zero writes a NULL limit date instead of today's
                                ' date.
                                If spnDelaiExigFacture.Value = 0 Then
                                    sSql &= "Null, "
                                Else
                                    sSql &= Conversion.Convert.ToDateBDD(dtDateLimitePaiement) & ", "
                                End If
                                sSql &= "False,"
                                ' The invoice period comes from the period control on the form,
                                ' not from the preview row. Every invoice in one validation
                                ' therefore shares the same start and end dates and the same
                                ' title.
                                sSql &= Conversion.Convert.ToDateBDD(tsPeriodeFacture.DateDebut.Date) & ","
                                sSql &= Conversion.Convert.ToDateBDD(tsPeriodeFacture.DateFin.Date) & ","
                                sSql &= Conversion.Convert.SiDbNull(.Item("Facture_Tva")) & ", "
                                sSql &= Conversion.Convert.ToTxtBDD(txtTitreFacture.Text) & ","
                                sSql &= Conversion.Convert.ToTxtBDD(.Item("Facture_CodeRolmre"))
                                sSql &= ")"
                                ' After a successful insert, Math.Max keeps the highest invoice
                                ' number whatever order the rows arrive in. A history event with
                                ' the number and amount is then recorded for the host.
                                If Not Variables.BDD.ExecuteInsert(sSql) Then
                                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    GoTo FinValidation
                                Else
                                    ' ------------------------
                                    ' Dernier numéro de facture 
                                    ' ------------------------
                                    nNumFactureMax = Math.Max(nNumFactureMax, CInt(.Item("Num_Facture")))

                                    ' ------------------------
                                    ' Ajout de l'evenement pour chaque hote
                                    ' ------------------------
                                    Evenement.SetEvenFiche(.Item("Hote_Id"), Acte.Facture, "Validation de la facture n°" & .Item("Num_Facture") & " d'un montant de " & Conversion.Convert.AmountToDecimal(.Item("Mnt_A_Regler")))
                                End If
                            End If
                        End If


                        ' Only flagged rows are linked to the invoice, but the invoice row itself
                        ' was already inserted for the host. JournalResto_Id_List is a
                        ' comma-separated id list placed inside IN. For example, "12,15,18" sets
                        ' Facture_Id on those three journal rows.
                        If .Item("A_Facturer") Then
                            ' ------------------------
                            ' Mise à jour du suivi de facture dans journalRestanrant
                            ' ------------------------
                            sSql = "  UPDATE TSC_JournalResto "
                            sSql &= " SET "
                            sSql &= "   Facture_Id = " & nFactureId
                            sSql &= " WHERE JournalResto_Id IN (" & .Item("JournalResto_Id_List") & ") "

                            If Not Variables.BDD.ExecuteUpdate(sSql) Then
                                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                GoTo FinValidation
                            End If
                        End If
                    End With
                Next
                ' ------------------------
                ' Mise à jour du num,ero de facture 
                ' ------------------------
                If nNumFactureMax > 0 Then
                    sSql = "UPDATE TSC_EtabCompta "
                    sSql &= " SET "
                    ' The stored next number is one past the highest invoice number inserted in
                    ' this run, for the establishment chosen in cboEtabFacture.
                    sSql &= " EtabCompta_Num_Fact = " & nNumFactureMax + 1
                    sSql &= " WHERE Etab_Id = " & cboEtabFacture.Value

                    If Not Variables.BDD.ExecuteUpdate(sSql) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo FinValidation
                    End If
                End If

                ' ------------------------
                ' Fin de Transaction
                ' ------------------------
                If Not Variables.BDD.CommitTransaction() Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' The form is reset only when the commit and the close both succeed:
                    ' SelectVisaNumFacture runs for the establishment and the title box is
                    ' cleared.
                    If Not Variables.BDD.Close() Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    Else
                        ' ------------------------
                        ' Enregistrement Ok, découplage de la fiche facture
                        ' ------------------------
                        SelectVisaNumFacture(cboEtabFacture.Value, True)


                        txtTitreFacture.Text = ""

                    End If
                End If
            End If
        End If

' Reached both after a normal finish and through every GoTo on failure.
FinValidation:
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Fleche)
    End Sub

    ''' <summary>
    ''' Procédure de mise à jour en base du délai d'exigibilité associé à un établissement
    ''' </summary>
    Private Sub UpdateDelai(ByVal Etab_Id As Integer, ByVal NbJours As Integer)
        ' Writes the delay as a plain integer for one establishment. Unlike ValideFacture, it
        ' neither opens the database nor starts a transaction. A failure is only shown to the
        ' user.
        Dim sSQL As String

        sSQL = "UPDATE TSC_EtabCompta "
        sSQL &= " SET "
        sSQL &= " EtabCompta_Delai_Exig = " & NbJours.ToString
        sSQL &= " WHERE Etab_Id = " & Etab_Id

        If Not Variables.BDD.ExecuteUpdate(sSQL) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

#Region "Onglet Historique"
    ''' <summary>
    ''' Chargement des Informations associées à l'onglet historique sur la facture
    ''' </summary>
    Private Sub ChargeTabPageHisto()

        ' ------------------------
        ' Spécificité en fonction du matériel
        ' ------------------------
        cmdRegenererDiskTransfert.Visible = Variables.ConfigTS.Value("bRolmre", False)

        ' The history tab and its three buttons depend on the invoicing right, while the
        ' edit/detail buttons depend on the search right. The regenerate button is also shown only
        ' when the bRolmre configuration value is true, and it is hidden when that value is
        ' absent.
        Autorisation.AccesTab(Droit.UtiliserFacturation, tabFacture.Tabs.Item("Histo"))
        Autorisation.AccesControl(Droit.UtiliserFacturation, cmdDuplicata)
        Autorisation.AccesControl(Droit.UtiliserFacturation, cmdImprimerHistoFacture)
        Autorisation.AccesControl(Droit.UtiliserFacturation, cmdRegenererDiskTransfert)

        ' ------------------------
        ' Accès au edit Detail
        ' ------------------------
        BoutonsHistorique.AccesBoutons(Droit.UtiliserRecherche)

        ' ------------------------
        ' Initialisation des contrôles de temps
        ' ------------------------
        tsPeriodeHisto.InitPeriode(ControlsLook.TS_Periode.InitDate.Mois)


        ' ------------------------
        ' Remplissage du combo d'établissement
        ' ------------------------
        cboEtabHisto.Init()

        ' The filter file path ends with the current year, so filters saved in different calendar
        ' years use separate files.
        filterHoteHisto.Fichier = Variables.FilterDir & "\" & Date.Today.Year

        ' ------------------------
        ' Boutons
        ' ------------------------
        cmdDuplicata.Enabled = False
        ' All history actions start disabled, and nothing in this method enables them.
        cmdImprimerHistoFacture.Enabled = False
        cmdRegenererDiskTransfert.Enabled = False
        BoutonsHistorique.Enabled = False
    End Sub

    ''' <summary>
    ''' For each grid row whose Select cell is true, runs one grouped query and adds its rows to
    ''' dsHistoDuplicata under the table name Hote. It returns Nothing as soon as a query fails,
    ''' dropping rows already read. If no row is ticked, the data set comes back with no tables.
    ''' </summary>
    Private Function EditionDuplicata() As DataSet
        Dim dsHistoDuplicata As New DataSet
        Dim dsTemp As New DataSet
        Dim nUsage As Integer
        Dim sSql As String
        Dim nPourCent As Decimal = 0

        Dim Row As UltraWinGrid.UltraGridRow
        Dim rowEnumerator As UltraWinGrid.RowEnumerator = grdHisto.Rows.GetEnumerator

        ' ------------------------
        ' Parcours de toutes les Factures
        ' ------------------------
        Do While rowEnumerator.MoveNext()
            Row = rowEnumerator.Current
            ' Only ticked invoices are reprinted, and the progress bar advances only for these
            ' rows.
            If CBool(Row.Cells("Select").Value) Then
                sSql = " SELECT "
                sSql &= " TSF_Hote.Hote_Id,"
                sSql &= " TSF_Hote.Hote_EleNom,"
                sSql &= " TSF_Hote.Hote_ElePre,"
                sSql &= " TSF_Hote.Hote_Elecom,"
                sSql &= " TSF_Division.Division_Divcod,"
                sSql &= " TSF_Regime.Regime_Lib,"
                sSql &= " TSF_Hote.Hote_Carte,"
                sSql &= " TSF_Hote.Etab_Id,"
                sSql &= " TSF_Hote.Hote_Mode, "
                sSql &= " TSF_HoteProfil.HoteProfil_Forfait_Module, "
                ' JoursForfait and sTitrePeriode are returned as empty typed text columns. The
                ' query itself never fills them.
                sSql &= "''::varchar(70) As JoursForfait, "
                sSql &= " TSF_HoteInfos.HoteInfos_Erenom,"
                sSql &= " TSF_HoteInfos.HoteInfos_Erepre,"
                sSql &= " TSF_HoteInfos.HoteInfos_Ereadr1,"
                sSql &= " TSF_HoteInfos.HoteInfos_Ereadr2,"
                sSql &= " TSF_HoteInfos.HoteInfos_Erecld,"
                sSql &= " TSF_HoteInfos.HoteInfos_Erelcom,"
                sSql &= " CASE TSC_Journal.Journal_Acte"
                ' Only act codes 1006 and 1008 receive a label. Any other act code yields a NULL
                ' Journal_Acte_Lib.
                sSql &= "   WHEN " & 1006 & " THEN '" & rmActe.GetString(1006) & "' "
                sSql &= "   WHEN " & 1008 & " THEN '" & rmActe.GetString(1008) & "' "
                sSql &= " END AS Journal_Acte_Lib, "
                sSql &= " TSC_Journal.Journal_Acte,"


                sSql &= " CASE TSC_Journal.Journal_Usage"
                ' Builds one WHEN branch for each value of the Usage enum, so a new enum value
                ' gets a label as soon as rmUsage has a string for it.
                For Each nUsage In [Enum].GetValues(GetType(Usage))
                    sSql &= "	WHEN " & nUsage & " THEN '" & rmUsage.GetString(nUsage) & "' "
                Next
                sSql &= " END AS Journal_Usage_Lib,"
                sSql &= " TSC_Journal.Journal_Usage,"

                ' ------------------------
                ' Les prix sont calculés dynamiquement sur les passages
                ' ------------------------
                sSql &= " TSC_Journal.Journal_Mnt_Debit,"
                ' Uses the journal debit when it is not null and the restaurant tariff otherwise.
                ' For example, a NULL debit and a tariff of 3.50 give 3.50 as the unit price.
                ' Prix_Montant sums that same choice across the group, and NbPassages counts the
                ' grouped passages.
                sSql &= " COALESCE(TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif) AS Prix_Unitaire,"
                sSql &= " COALESCE(TSC_Journal.Division_Divcod,'') as Passage_Division_Lib, COALESCE(RJ.Regime_Lib,'') AS Passage_Regime_Lib, "
                sSql &= " COUNT(TSC_JournalResto.JournalResto_Id) AS NbPassages,"
                sSql &= " SUM(COALESCE(TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif)) AS Prix_Montant, "

                sSql &= " TSC_Journal.Journal_Date_Heure_Action::date AS Journal_Date_Action,"
                ' Joins the HH24:MI times of all passages grouped on the same day into one text
                ' value.
                sSql &= " GROUP_CONCAT(TO_CHAR(TSC_Journal.Journal_Date_Heure_Action::time, 'HH24:MI')) AS Journal_Heure_Action,"

                ' True when the journal row is linked to this invoice. A NULL Facture_Id gives
                ' False through COALESCE. The same comparison appears in GROUP BY, so linked and
                ' unlinked passages come out as separate rows.
                sSql &= " (COALESCE(TSC_JournalResto.Facture_Id = " & Row.Cells("Facture_Id").Value & ", False))::bool As A_Facturer, "

                sSql &= " GROUP_CONCAT(TSC_JournalResto.JournalResto_Id::text) AS JournalResto_Id_List, "

                sSql &= " ''::text As sTitrePeriode, "
                sSql &= Conversion.Convert.ToDateBDD(Row.Cells("Facture_Date_Debut").Value) & " As Facture_Date_Debut, "
                sSql &= Conversion.Convert.ToDateBDD(Row.Cells("Facture_Date_Fin").Value) & " As Facture_Date_Fin, "
                ' A missing limit date becomes the fixed date 2000-01-01. Otherwise the date is
                ' sent as dd/MM/yy text.
                If IsDBNull(Row.Cells("Facture_Date_Limite").Value) Then
                    sSql &= "'2000-01-01'::date As Facture_Date_Limite, "
                Else
                    sSql &= Conversion.Convert.ToTxtBDD(CType(Row.Cells("Facture_Date_Limite").Value, Date).ToString("dd/MM/yy")) & " As Facture_Date_Limite, "
                End If
                ' The invoice number is padded to six digits, so 42 becomes '000042'.
                sSql &= Conversion.Convert.ToTxtBDD(String.Format("{0:000000}", CInt(Row.Cells("Facture_Num_Fact").Value))) & " As Num_Facture, "
                ' The numeric amount from the grid is written into the SQL unquoted.
                sSql &= Row.Cells("Mnt_Facture_Num").Value & " As Mnt_A_Regler, "
                sSql &= Conversion.Convert.SiDbNull(Row.Cells("Facture_Tva_Num").Value) & " As Facture_Tva, "
                sSql &= Conversion.Convert.ToTxtBDD(Row.Cells("Facture_Titre").Value) & " AS Facture_Titre, "
                sSql &= Conversion.Convert.ToTxtBDD(Row.Cells("Facture_CodeRolmre").Value) & " AS Facture_CodeRolmre "

                sSql &= " FROM TSF_Hote "
                sSql &= "	INNER JOIN TSC_Journal ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
                sSql &= " INNER JOIN TSC_JournalResto ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id "
                sSql &= " LEFT JOIN TSC_Facture ON TSC_JournalResto.Facture_Id = TSC_Facture.Facture_Id "
                sSql &= "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
                sSql &= "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
                sSql &= "	LEFT JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
                sSql &= "	LEFT JOIN TSF_HoteProfil ON TSF_Hote.Hote_Id = TSF_HoteProfil.Hote_Id "
                sSql &= "	LEFT JOIN TSF_Regime AS RJ ON RJ.Regime_Id = TSC_Journal.Regime_Id "

                ' ------------------------
                ' Condition minimale
                ' ------------------------
                sSql &= " WHERE TSC_Journal.Journal_Passage_Ok "

                ' The text returned for this row is appended directly after the base condition.
                sSql &= RequeteWhereHisto(Row)

                sSql &= " GROUP BY TSF_Hote.Hote_Id, TSF_Hote.Hote_EleNom, TSF_Hote.Hote_ElePre, TSF_Hote.Hote_Elecom, TSF_Division.Division_Divcod, "
                sSql &= " TSF_Regime.Regime_Lib, TSF_Hote.Hote_Carte, TSF_Hote.Etab_Id, TSF_Hote.Hote_Mode, TSF_HoteProfil.HoteProfil_Forfait_Module, "
                sSql &= " TSF_HoteInfos.HoteInfos_Erenom, TSF_HoteInfos.HoteInfos_Erepre, TSF_HoteInfos.HoteInfos_Ereadr1, TSF_HoteInfos.HoteInfos_Ereadr2,"
                sSql &= " TSF_HoteInfos.HoteInfos_Erecld, TSF_HoteInfos.HoteInfos_Erelcom, "
                sSql &= " TSC_Journal.Journal_Passage_Ok, TSC_Journal.Journal_Acte, TSC_Journal.Journal_Usage, TSC_Journal.Journal_Mnt_Debit, TSC_JournalResto.JournalResto_Mnt_Tarif,"
                sSql &= " Journal_Date_Action, TSC_Journal.Division_Divcod, RJ.Regime_Lib, "
                sSql &= " (TSC_JournalResto.Facture_Id = " & Row.Cells("Facture_Id").Value & ") "
                ' Rows are sorted by host name, then host id, then date and time, so each host's
                ' passages stay together in the output.
                sSql &= " ORDER BY Hote_Elenom, Hote_Elepre, TSF_Hote.Hote_Id, Num_Facture, Journal_Date_Action, Journal_Heure_Action, TSC_Journal.Journal_Acte, TSC_Journal.Journal_Usage "

                ' ------------------------
                ' Exécution de la requête
                ' ------------------------
                If Not Variables.BDD.ExecuteSelect(sSql, "Hote", dsHistoDuplicata) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return Nothing
                End If

                ' ------------------------
                ' Avancement sur 100
                ' ------------------------
                nPourCent += 100 / grdHisto.NbSelect
                Variables.fMain.ProgressBar.Position = nPourCent
                Variables.fMain.ProgressBar.LabelMessage = nPourCent.ToString("0.0") & "%"

            End If
        Loop


        ' Holds the rows for every ticked invoice, in the order the grid lists them.
        Return dsHistoDuplicata
    End Function
#End Region
#End Region
End Class
