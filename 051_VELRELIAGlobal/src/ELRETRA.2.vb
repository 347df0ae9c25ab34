' Recomputes one boarder's receivable for a period and then posts the ledger transfers needed so
' that the accommodation account and each funding source account agree with the new figures.
' RecalculerCreance loads the receivable and reruns the flat-rate, grant, reminder and subsidy
' recalculations. It then rebuilds the history through CreanceHisto, transfers the differences it
' finds and finishes with ReequilibrerCreance, stopping at the first step that fails.
' CalculSoldeCreanceEtInitMontantTaux applies the subsidy and loss-risk rates in a fixed cascade,
' where each base is the previous base minus what has already been granted. The other functions
' are lookups on receivables, periods and establishment configuration, such as the account a
' receivable posts to, its overpayment settings and which receivable an incoming payment should be
' recorded on.
Imports VELRELIA.Data
Imports VELRELIA.Config
Imports VELRELIA.DateTime
Imports VELRELIA.Validation
Imports VELRELIA.Conversion
Imports VELRELIA.Environnement
Imports VELRELIA.Graphisme
Imports VELRELIA.Ressources
Imports VELRELIA.Protocole
Imports VELRELIA.Message
Imports System.Data.OleDb
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win

Partial Public Class ELRETRA

#Region "Transfert ELRETRA Articles 324 à 404"

    ''' <summary>
    ''' Returns True only when every recalculation, every transfer and the final rebalance succeed.
    ''' Returns False as soon as no receivable exists for the host and period, or as soon as any
    ''' step fails.
    ''' </summary>
    Public Shared Function RecalculerCreance( _
    ByVal Hote_Id As Integer, _
    ByVal Periode_Id As Integer) As Boolean

        ' Reused as the loop variable of all three loops below, each over a different table.
        Dim ELRETRACreanceDTRow As DataRow
        ' Every query in this method fills a table under its own name in this single dataset, so
        ' the table names must stay distinct.
        Dim DataSetELRETRA As DataSet

        Dim CompteCreance_Id As Integer
        Dim CompteHeb_Id As Integer
        Dim Creance_Id As Integer
        ' Read from the receivable's Hote_Mode column and passed unchanged to every transfer.
        Dim Mode_Id As Mode

        ' Set to 0 before the first transfer and passed to every TransfertEntreComptesELRETRA call
        ' in this method.
        Dim Journal_Id As Integer

        ' Passed as False to every transfer made here.
        Const TransfertAdversTraitement As Boolean = False

        Dim SoldeELRETRASourceDataTable As DataTable

        Dim CreanceHisto As CreanceHisto

        ' Stays False until the very end, so each early Return reports failure.
        Dim bDone As Boolean = False

        DataSetELRETRA = New DataSet
        Dim strSQL As String

        ' Récupération de la créance
        strSQL = "  SELECT * "
        strSQL = strSQL & " FROM ELRETRA_Creance "
        strSQL = strSQL & " WHERE Hote_Id = " & Hote_Id
        strSQL = strSQL & "   AND Periode_Id = " & Periode_Id
        ' Only the first row returned is used, to read Creance_Id and Hote_Mode.
        If Not BDD.ExecuteSelect(strSQL, "Creance", DataSetELRETRA, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return bDone
        End If

        ' A missing receivable is not an error: the method returns False without showing a
        ' message.
        If DataSetELRETRA.Tables("Creance").Rows.Count = 0 Then
            Return bDone
        End If
        Creance_Id = DataSetELRETRA.Tables("Creance").Rows(0).Item("Creance_Id")
        Mode_Id = DataSetELRETRA.Tables("Creance").Rows(0).Item("Hote_Mode")

        ' Recalcul du RecalculerForfaitBareme
        If Config_bUseForfaitBareme AndAlso Not RecalculerForfaitBareme(Creance_Id, Periode_Id) Then
            Return bDone
        End If

        ' Recalcul des bourses
        If Not RecalculerBourse(Creance_Id, Periode_Id) Then
            Return bDone
        End If

        ' Recalcul des rappels
        If Not RecalculerRO(Creance_Id, Periode_Id) Then
            Return bDone
        End If

        ' Recalcul des subventions
        If Not RecalculerSubventionVariable(Creance_Id, Periode_Id) Then
            Return bDone
        End If

        ' recalcul de l'historique de la créance
        CreanceHisto = New CreanceHisto(Hote_Id, Periode_Id, False)

        Journal_Id = 0

        ' When the receivable is flagged as contentious, this is the establishment's contentious
        ' account rather than the receivable's own account.
        CompteCreance_Id = GetCompteCreance(Creance_Id)

        ' on remet à 0 les droits constatés
        strSQL = "  SELECT EtabConfig_CompteHebergement "
        strSQL = strSQL & " FROM ELRETRA_EtabConfig "
        strSQL = strSQL & "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Etab_Id = ELRETRA_EtabConfig.Etab_Id "
        strSQL = strSQL & " WHERE ELRETRA_Creance.Creance_Id = " & Creance_Id
        If Not BDD.ExecuteSelect(strSQL, "EtabConfig", DataSetELRETRA, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return bDone
        End If
        ' Without an establishment configuration there is no accommodation account to balance
        ' against, so the method stops here with a message.
        If DataSetELRETRA.Tables("EtabConfig").Rows.Count = 0 Then
            msgBox.Show("Veuillez vérifier la configuration droits constatés de votre établissement", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return bDone
        End If

        CompteHeb_Id = DataSetELRETRA.Tables("EtabConfig").Rows(0).Item("EtabConfig_CompteHebergement")

        Dim MontantSoldeCreance As Integer = 0
        Dim MontantSoldeHeberg As Integer = 0

        ' Expected accommodation amount: the flat rate minus RO and minus RP.
        MontantSoldeCreance = CreanceHisto.mntForfait - CreanceHisto.mntRO - CreanceHisto.mntRP

        ' Sums the reminders of families 6, 1 and 2 that are not paid separately, with family 6
        ' counted negatively. For example, a family 1 reminder of 500 and a family 6 reminder of
        ' 200 give 300, which is then subtracted from MontantSoldeCreance.
        strSQL = "  SELECT SUM(CASE Rappel_Famille = " & 6 & " WHEN True THEN -Rappel_Mnt_Rappel WHEN False THEN Rappel_Mnt_Rappel END) AS Rappel_Mnt_Rappel "
        strSQL = strSQL & " FROM ELRETRA_Rappel "
        strSQL = strSQL & " WHERE Creance_Id = " & Creance_Id
        strSQL = strSQL & "   AND Rappel_Paiement_Separe = False "
        strSQL = strSQL & "   AND Rappel_Famille IN ( " & 6 & ", " & 1 & ", " & 2 & " ) "

        If Not BDD.ExecuteSelect(strSQL, "RappelHebergement", DataSetELRETRA, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return bDone
        End If

        ' Solde de la créance
        If DataSetELRETRA.Tables("RappelHebergement").Rows.Count > 0 Then
            MontantSoldeCreance -= IIf(IsDBNull(DataSetELRETRA.Tables("RappelHebergement").Rows(0).Item("Rappel_Mnt_Rappel")), 0, DataSetELRETRA.Tables("RappelHebergement").Rows(0).Item("Rappel_Mnt_Rappel"))
        End If

        ' Solde de l'hébergement
        MontantSoldeHeberg = Journal.GetSoldeCompte(CompteHeb_Id, Hote_Id, Date.MinValue, Periode_Id)

        ' Only the difference is posted, which brings the accommodation account to the computed
        ' amount. For example, a receivable figure of 12000 and an accommodation balance of 10000
        ' move 2000 from the receivable account to the accommodation account; equal amounts post
        ' nothing.
        If MontantSoldeCreance > MontantSoldeHeberg Then
            ' la différence est transférée du compte de la créance vers le compte hébergement
            If Not TransfertEntreComptesELRETRA(Journal_Id, Creance_Id, Hote_Id, Mode_Id, _
                CompteCreance_Id, MontantSoldeCreance - MontantSoldeHeberg, _
                DataSetELRETRA.Tables("EtabConfig").Rows(0).Item("EtabConfig_CompteHebergement"), _
                Acte.DroitsConstates, _
                TransfertAdversTraitement, 0, 0, 0, 0) Then
                Return bDone
            End If
        ElseIf MontantSoldeCreance < MontantSoldeHeberg Then
            ' la différence est transférée du compte hébergement vers le compte de la créance
            If Not TransfertEntreComptesELRETRA(Journal_Id, Creance_Id, Hote_Id, Mode_Id, _
                DataSetELRETRA.Tables("EtabConfig").Rows(0).Item("EtabConfig_CompteHebergement"), MontantSoldeHeberg - MontantSoldeCreance, _
                CompteCreance_Id, Acte.DroitsConstates, TransfertAdversTraitement, 0, 0, 0, 0) Then
                Return bDone
            End If
        End If

        ' retour sur les créances
        ' pour toutes les créances du Hote_Id, dont le solde /= 0, transférer vers chaque compte le montant de son solde
        ' ne pas tenir compte des paiements séparés

        ' sélection de tous les comptes des créances, dont le SoldeCreance est différent de 0
        strSQL = "  SELECT EtabConfig_SourceBourse As Source_Id, SUM(BourseAttrib_Mnt_Bourse_Eleve) AS SoldeSource "
        strSQL = strSQL & " FROM ELRETRA_BourseAttrib "
        strSQL = strSQL & "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_BourseAttrib.Creance_Id "
        strSQL = strSQL & "   INNER JOIN ELRETRA_EtabConfig ON ELRETRA_Creance.Etab_Id = ELRETRA_EtabConfig.Etab_Id "
        strSQL = strSQL & " WHERE BourseAttrib_Paiement_Separe = False "
        strSQL = strSQL & "   AND ELRETRA_Creance.Creance_Id = " & Creance_Id
        strSQL = strSQL & " GROUP BY EtabConfig_SourceBourse "

        strSQL = strSQL & " UNION ALL "

        strSQL = strSQL & " SELECT Source_Id, SUM(SubventionAttrib_Mnt) AS SoldeSource "
        strSQL = strSQL & " FROM ELRETRA_SubventionAttrib "
        strSQL = strSQL & "   INNER JOIN ELRETRA_Subvention ON ELRETRA_Subvention.Subvention_Id = ELRETRA_SubventionAttrib.Subvention_Id "
        strSQL = strSQL & " WHERE SubventionAttrib_Paiement_Separe = False "
        strSQL = strSQL & "   AND SubventionAttrib_Mnt IS NOT Null "
        strSQL = strSQL & "   AND Creance_Id = " & Creance_Id
        strSQL = strSQL & " GROUP BY Source_Id "

        strSQL = strSQL & " UNION ALL "

        strSQL = strSQL & " SELECT EtabConfig_SourceBourse As Source_Id, SUM(Rappel_Mnt_Rappel) AS SoldeSource "
        strSQL = strSQL & " FROM ELRETRA_Rappel "
        strSQL = strSQL & "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_Rappel.Creance_Id "
        strSQL = strSQL & "   INNER JOIN ELRETRA_EtabConfig ON ELRETRA_Creance.Etab_Id = ELRETRA_EtabConfig.Etab_Id "
        strSQL = strSQL & " WHERE Rappel_Paiement_Separe = False "
        strSQL = strSQL & "   AND Rappel_Famille = " & 4
        strSQL = strSQL & "   AND ELRETRA_Rappel.Creance_Id = " & Creance_Id
        strSQL = strSQL & " GROUP BY EtabConfig_SourceBourse "

        strSQL = strSQL & " UNION ALL "

        ' Rappel subvention
        strSQL = strSQL & " SELECT Source_Id, SUM(Rappel_Mnt_Rappel) AS SoldeSource "
        strSQL = strSQL & " FROM ELRETRA_Rappel "
        strSQL = strSQL & "   INNER JOIN ELRETRA_Subvention ON ELRETRA_Subvention.Subvention_Id = ELRETRA_Rappel.Subvention_Id "
        strSQL = strSQL & " WHERE Rappel_Paiement_Separe = False "
        strSQL = strSQL & "   AND Rappel_Famille = " & 5
        strSQL = strSQL & "   AND ELRETRA_Rappel.Creance_Id = " & Creance_Id
        strSQL = strSQL & " GROUP BY Source_Id "

        If Not BDD.ExecuteSelect(strSQL, "SoldeSourceELRETRA", DataSetELRETRA, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return bDone
        End If

        ' Loads every source with its account and a ResteADonner accumulator that starts at 0. The
        ' ::int cast keeps the column an integer so the += additions below stay numeric.
        strSQL = "  SELECT Source_Id, Compte_Id, 0::int as ResteADonner "
        strSQL = strSQL & " FROM ELRETRA_Source "
        If Not BDD.ExecuteSelect(strSQL, "Source", DataSetELRETRA, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return bDone
        End If

        SoldeELRETRASourceDataTable = New DataTable("Source")
        SoldeELRETRASourceDataTable = DataSetELRETRA.Tables("Source")
        ' The key on Source_Id is what lets every Rows.Find below locate a source's accumulator
        ' row.
        SoldeELRETRASourceDataTable.PrimaryKey = New DataColumn() {SoldeELRETRASourceDataTable.Columns("Source_Id")}

        ' One source can come back in several union rows (for example grants and family 4
        ' reminders both go to EtabConfig_SourceBourse), so amounts are added with += rather
        ' than assigned. Every Source_Id returned must exist in ELRETRA_Source, because Rows.Find
        ' returns Nothing for an unknown key and the += then throws.
        For Each ELRETRACreanceDTRow In DataSetELRETRA.Tables("SoldeSourceELRETRA").Rows

            With SoldeELRETRASourceDataTable.Rows.Find(ELRETRACreanceDTRow.Item("Source_Id"))
                .Item("ResteADonner") += ELRETRACreanceDTRow.Item("SoldeSource")
            End With

        Next

        ' Hold the source of each rate's subsidy (Z to D) as given by GetSourceTauxSubventions, so
        ' that the history amounts can be credited to the right source.
        Dim SourceTauxZ As Integer = 0
        Dim SourceTauxA As Integer = 0
        Dim SourceTauxB As Integer = 0
        Dim SourceTauxC As Integer = 0
        Dim SourceTauxD As Integer = 0

        If Not GetSourceTauxSubventions(Creance_Id, SourceTauxZ, SourceTauxA, SourceTauxB, SourceTauxC, SourceTauxD) Then
            Return bDone
        End If

        ' An Integer used as a condition is True when it is non-zero. A source row is therefore
        ' looked up only for rates whose subsidy amount is not 0.
        If CreanceHisto.mntSubvTauxZ Then
            SoldeELRETRASourceDataTable.Rows.Find(SourceTauxZ).Item("ResteADonner") += CreanceHisto.mntSubvTauxZ
        End If

        If CreanceHisto.mntSubvTauxA Then
            SoldeELRETRASourceDataTable.Rows.Find(SourceTauxA).Item("ResteADonner") += CreanceHisto.mntSubvTauxA
        End If

        If CreanceHisto.mntSubvTauxB Then
            SoldeELRETRASourceDataTable.Rows.Find(SourceTauxB).Item("ResteADonner") += CreanceHisto.mntSubvTauxB
        End If

        If CreanceHisto.mntSubvTauxC Then
            SoldeELRETRASourceDataTable.Rows.Find(SourceTauxC).Item("ResteADonner") += CreanceHisto.mntSubvTauxC
        End If

        If CreanceHisto.mntSubvTauxD Then
            SoldeELRETRASourceDataTable.Rows.Find(SourceTauxD).Item("ResteADonner") += CreanceHisto.mntSubvTauxD
        End If

        ' For each source, adds the credit minus debit of the journal entries with act 1015 on
        ' this receivable to the source's accumulator. A failure here returns False without
        ' showing a message.
        strSQL = "  SELECT Source_Id, SUM (COALESCE(Journal_Mnt_Credit, 0) - COALESCE(Journal_Mnt_Debit, 0)) AS SoldeSource "
        strSQL = strSQL & " FROM TSC_Journal "
        strSQL = strSQL & "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
        strSQL = strSQL & " WHERE Creance_Id = " & Creance_Id
        strSQL = strSQL & "   AND Journal_Acte = " & 1015
        strSQL = strSQL & "   AND Source_Id IS NOT Null "
        strSQL = strSQL & " GROUP BY Source_Id "

        If Not BDD.ExecuteSelect(strSQL, "SoldeSourceJournal", DataSetELRETRA, False) Then
            Return bDone
        End If

        For Each ELRETRACreanceDTRow In DataSetELRETRA.Tables("SoldeSourceJournal").Rows

            With SoldeELRETRASourceDataTable.Rows.Find(ELRETRACreanceDTRow.Item("Source_Id"))
                .Item("ResteADonner") += ELRETRACreanceDTRow.Item("SoldeSource")
            End With

        Next

        ' Derniers mouvements 'à la main' sur un compte
        ' par contre ici il faut en tenir compte, en tenant compte du solde et du compte sur lequel il se trouve
        For Each ELRETRACreanceDTRow In SoldeELRETRASourceDataTable.Rows

            If ELRETRACreanceDTRow.Item("ResteADonner") > 0 Then

                If Not TransfertEntreComptesELRETRA(Journal_Id, Creance_Id, Hote_Id, Mode_Id, _
                                                ELRETRACreanceDTRow.Item("Compte_Id"), ELRETRACreanceDTRow.Item("ResteADonner"), _
                                            CompteCreance_Id, _
                                            Acte.DroitsConstates, _
                                            TransfertAdversTraitement, ELRETRACreanceDTRow.Item("Source_Id"), 0, 0, 0) Then

                    Return bDone
                End If

            ElseIf ELRETRACreanceDTRow.Item("ResteADonner") < 0 Then

                If Not TransfertEntreComptesELRETRA(Journal_Id, Creance_Id, Hote_Id, Mode_Id, CompteCreance_Id, _
                    -ELRETRACreanceDTRow.Item("ResteADonner"), ELRETRACreanceDTRow.Item("Compte_Id"), _
                    Acte.DroitsConstates, _
                    TransfertAdversTraitement, 0, ELRETRACreanceDTRow.Item("Source_Id"), 0, 0) Then

                    Return bDone
                End If

            End If

        Next

        ' Runs only after all transfers have been posted; its failure makes the whole
        ' recalculation report False.
        If Not ReequilibrerCreance(Creance_Id) Then
            Return False
        End If

        bDone = True

        Return bDone

    End Function

#End Region

    ''' <summary>
    ''' Creance_Id is a text list of one or more comma-separated integers, and every listed
    ''' receivable gets Creance_Modif set to DateModif. Returns True only when the update succeeds.
    ''' </summary>
    Public Shared Function UpdateDateModifCreance( _
    ByVal Creance_Id As String, _
    ByVal DateModif As Date) As Boolean

        Dim bDone As Boolean = False

        ' The text is concatenated into the IN clause, so only digits, optional minus signs,
        ' commas and spaces are accepted. For example, "12, -3,45" passes, while "12;3" or Nothing
        ' shows an error and returns False.
        If Creance_Id Is Nothing OrElse Not Regex.IsMatch(Creance_Id, "^\s*-?\d+(\s*,\s*-?\d+)*\s*$") Then
            msgBox.Show("Identifiant de créance invalide", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return bDone
        End If

        Dim strSQL As String = "  UPDATE ELRETRA_Creance "
        strSQL = strSQL & " SET "
        strSQL = strSQL & " Creance_Modif = " & Convert.ToDateBDD(DateModif)
        strSQL = strSQL & " WHERE Creance_Id IN ( " & Creance_Id & " ) "

        If Not BDD.ExecuteUpdate(strSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            bDone = True
        End If

        Return bDone

    End Function

    ''' <summary>
    ''' Returns the receivable's host, name fields, period label, constat and scale; returns Nothing
    ''' when no receivable matches, and throws on a query error.
    ''' </summary>
    Public Shared Function GetCreanceDataRow(ByVal Creance_Id As Integer) As DataRow
        Dim DataSet As New DataSet

        Dim strSQL As String = "  SELECT ELRETRA_Creance.Hote_Id, Hote_Elenom, Hote_Elepre, Periode_Lib, ELRETRA_Creance.Periode_Id, Creance_Constat, Bareme_Id "
        strSQL = strSQL & " FROM ELRETRA_Creance "
        strSQL = strSQL & "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        strSQL = strSQL & "   INNER JOIN TSC_Periode ON TSC_Periode.Periode_Id = ELRETRA_Creance.Periode_Id "
        strSQL = strSQL & " WHERE Creance_Id = " & Creance_Id
        If Not BDD.ExecuteSelect(strSQL, "Creance", DataSet, False) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        ' The Tables.Count test guards against the select leaving no table in the dataset.
        If DataSet.Tables.Count > 0 AndAlso DataSet.Tables("Creance").Rows.Count > 0 Then
            Return DataSet.Tables("Creance").Rows(0)
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Finds the application 11 period that contains the date's day, with the start included and
    ''' the end excluded. A date equal to Periode_Fin therefore falls in the next period. When
    ''' several periods match, the earliest start is used.
    ''' </summary>
    Public Shared Function GetDateDebutTrimestre(ByVal theDate As Date) As Date
        Dim DataSet As New DataSet

        Dim strSQL As String = "  SELECT Periode_Debut "
        strSQL = strSQL & " FROM TSC_Periode "
        strSQL = strSQL & " WHERE Periode_Debut <= " & Convert.ToDateBDD(theDate.Date)
        strSQL = strSQL & "   AND Periode_Fin > " & Convert.ToDateBDD(theDate.Date)
        strSQL = strSQL & "   AND Appli_Id = " & 11
        strSQL = strSQL & " ORDER BY Periode_Debut "
        If Not BDD.ExecuteSelect(strSQL, "DateDebutTrimestre", DataSet) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        If DataSet.Tables("DateDebutTrimestre").Rows.Count > 0 Then
            Return DataSet.Tables("DateDebutTrimestre").Rows(0).Item("Periode_Debut")
        End If

        ' Nothing for a Date return type gives the default Date value, which callers receive when
        ' no period contains the date.
        Return Nothing
    End Function

    ''' <summary>
    ''' True only when Periode_Id is the earliest-starting application 11 period whose end is today
    ''' or later, which is either the period containing today or the next one. False when no period
    ''' qualifies.
    ''' </summary>
    Public Shared Function IsNowInPeriodeOuJusteAvant(ByVal Periode_Id As Integer) As Boolean
        Dim DataSet As New DataSet

        Dim strSQL As String = "  SELECT Periode_Id "
        strSQL = strSQL & " FROM TSC_Periode "
        strSQL = strSQL & " WHERE Periode_Fin >= " & Convert.ToDateBDD(Now.Date)
        strSQL = strSQL & "   AND Appli_Id = " & 11
        strSQL = strSQL & " ORDER BY Periode_Debut "
        If Not BDD.ExecuteSelect(strSQL, "PeriodeQuiVaBien", DataSet) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        Return (DataSet.Tables("PeriodeQuiVaBien").Rows.Count > 0 AndAlso _
                DataSet.Tables("PeriodeQuiVaBien").Rows(0).Item("Periode_Id") = Periode_Id)
    End Function

    ''' <summary>
    ''' Rates are scaled so that 1000000 takes the whole base. Each phase uses the previous base
    ''' minus the amount just computed and the aid of that phase, and Math.Max keeps each result at
    ''' 0 or more. The ByRef amounts return the computed subsidies and RP; the function result is
    ''' the receivable's balance.
    ''' </summary>
    Public Shared Function CalculSoldeCreanceEtInitMontantTaux( _
    ByVal mntForfait As Integer, ByVal mntRO As Integer, _
    ByVal txSubvZ As Integer, _
    ByVal mntBourseAvRP As Integer, _
    ByVal txSubvA As Integer, ByVal mntSubvAvRP As Integer, _
    ByVal txSubvB As Integer, ByVal mntRappelAvRP As Integer, _
    ByVal txRP As Integer, ByVal mntBourseApRP As Integer, _
    ByVal txSubvC As Integer, ByVal mntSubvApRP As Integer, _
    ByVal txSubvD As Integer, ByVal mntRappelApRP As Integer, _
     ByVal mntPrelevements As Integer, ByVal mntEncaissements As Integer, _
     ByVal mntReaffectations As Integer, ByVal mntTransferts As Integer, _
     ByVal mntRemboursements As Integer, _
     ByRef mntSubvTauxZ As Integer, ByRef mntSubvTauxA As Integer, ByRef mntSubvTauxB As Integer, ByRef mntRP As Integer, ByRef mntSubvTauxC As Integer, ByRef mntSubvTauxD As Integer) As Integer

        Dim SoldeCreance As Integer

        Dim mntBasePourSubvZ As Integer
        Dim mntBasePourSubvA As Integer
        Dim mntBasePourSubvB As Integer
        Dim mntBasePourSubvC As Integer
        Dim mntBasePourSubvD As Integer

        Dim mntBasePourRP As Integer

        ' Calcul des maxima et des risques de perte
        mntBasePourSubvZ = mntForfait - mntRO

        ' 3.4.3.4. Calcul de la subvention taux Z, appliquée sur bases (2.1.2) et (2.1.5)
        ' Montant de la subvention de 1ère phase
        mntSubvTauxZ = Math.Max(0, Convert.AmountToInteger(mntBasePourSubvZ * txSubvZ / 1000000))

        ' 3.4.3.5. Calcul de la subvention taux A, appliquée sur bases (2.1.2) et (2.1.5)
        ' Montant de la subvention de 1ère phase
        mntBasePourSubvA = mntBasePourSubvZ - mntSubvTauxZ - mntBourseAvRP
        mntSubvTauxA = Math.Max(0, Convert.AmountToInteger(mntBasePourSubvA * txSubvA / 1000000))

        ' 3.4.3.6. Calcul de la subvention taux B, appliquée sur bases (2.1.2) et (2.1.5)
        ' Montant de la subvention de 1ère phase
        mntBasePourSubvB = mntBasePourSubvA - mntSubvTauxA - mntSubvAvRP
        mntSubvTauxB = Math.Max(0, Convert.AmountToInteger(mntBasePourSubvB * txSubvB / 1000000))

        ' 3.4.5.1. Calcul des risques de perte RP, appliquée sur bases (2.1.2), (2.1.3) et (2.1.5)
        ' Montant de la réduction accordée
        mntBasePourRP = mntBasePourSubvB - mntSubvTauxB - mntRappelAvRP
        mntRP = Math.Max(0, Convert.AmountToInteger(mntBasePourRP * txRP / 1000000))

        mntBasePourSubvC = mntBasePourRP - mntRP - mntBourseApRP
        mntSubvTauxC = Math.Max(0, Convert.AmountToInteger(mntBasePourSubvC * txSubvC / 1000000))

        mntBasePourSubvD = mntBasePourSubvC - mntSubvTauxC - mntSubvApRP
        mntSubvTauxD = Math.Max(0, Convert.AmountToInteger(mntBasePourSubvD * txSubvD / 1000000))

        ' Solde de la créance
        SoldeCreance = -(mntForfait - mntRO)

        ' subventions taux Z.A et B
        SoldeCreance += mntSubvTauxZ
        SoldeCreance += mntBourseAvRP + mntSubvTauxA + mntSubvAvRP + mntSubvTauxB + mntRappelAvRP

        ' RP
        SoldeCreance += mntRP
        SoldeCreance += mntBourseApRP + mntSubvTauxC + mntSubvApRP + mntSubvTauxD + mntRappelApRP

        ' Paiements
        SoldeCreance += mntPrelevements
        SoldeCreance += mntEncaissements
        SoldeCreance += mntReaffectations
        SoldeCreance += mntTransferts
        SoldeCreance -= mntRemboursements

        Return SoldeCreance

    End Function

    ''' <summary>
    ''' Returns -99 when the query fails or the receivable does not exist; otherwise returns the
    ''' receivable's account, or the establishment's contentious account when Creance_Contentieux is
    ''' True.
    ''' </summary>
    Public Shared Function GetCompteCreance(ByVal CreanceId As Integer) As Integer
        Dim DS As New DataSet

        Dim strSQL As String = "  SELECT Compte_Id, Creance_Contentieux, Etab_Id "
        strSQL = strSQL & " FROM ELRETRA_Creance "
        strSQL = strSQL & " WHERE Creance_Id = " & CreanceId
        If Not BDD.ExecuteSelect(strSQL, "CompteCreance", DS, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -99
        End If

        If DS.Tables("CompteCreance").Rows.Count = 0 Then Return -99

        ' si not contentieux => Créance 'normale
        If DS.Tables("CompteCreance").Rows(0).Item("Creance_Contentieux") = False Then Return DS.Tables("CompteCreance").Rows(0).Item("Compte_Id")

        ' sinon récupérer le compte de contentieux dans la config
        strSQL = "  SELECT EtabConfig_CompteContentieux "
        strSQL = strSQL & " FROM ELRETRA_EtabConfig "
        strSQL = strSQL & "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Etab_Id = ELRETRA_EtabConfig.Etab_Id "
        strSQL = strSQL & " WHERE Creance_Id = " & CreanceId

        If Not BDD.ExecuteSelect(strSQL, "CompteContentieux", DS, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -99
        End If

        Return DS.Tables("CompteContentieux").Rows(0).Item("EtabConfig_CompteContentieux")

    End Function

    ''' <summary>
    ''' Finds the advance type and account configured as EtabConfig_TypeAvanceRappelEncaiss for the
    ''' receivable's establishment. Returns True when found and throws when the query fails or no
    ''' configuration matches.
    ''' </summary>
    Public Shared Function GetConfigTropPercu( _
    ByVal CreanceId As Integer, _
    ByRef AvanceTP As Integer, _
    ByRef CompteTP As Integer) As Boolean

        Dim DS As New DataSet

        Dim strSQL As String = "  SELECT ELRETRA_TypeAvance.TypeAvance_Id, ELRETRA_TypeAvance.Compte_Id "
        strSQL = strSQL & " FROM ELRETRA_TypeAvance "
        strSQL = strSQL & "   INNER JOIN ELRETRA_EtabConfig ON ELRETRA_EtabConfig.EtabConfig_TypeAvanceRappelEncaiss = ELRETRA_TypeAvance.TypeAvance_Id "
        strSQL = strSQL & "   INNER JOIN ELRETRA_Creance ON ELRETRA_EtabConfig.Etab_Id = ELRETRA_Creance.Etab_Id "
        strSQL = strSQL & " WHERE Creance_Id = " & CreanceId
        If Not BDD.ExecuteSelect(strSQL, "ConfigTropPercu", DS, False) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        If DS.Tables("ConfigTropPercu").Rows.Count = 0 Then
            Throw New Exception("Veuillez vérifier la configuration droits constatés des établissements")
        End If

        AvanceTP = DS.Tables("ConfigTropPercu").Rows(0).Item("TypeAvance_Id")
        CompteTP = DS.Tables("ConfigTropPercu").Rows(0).Item("Compte_Id")

        Return True

    End Function

#Region "Encaissements"

    ''' <summary>
    ''' Picks the receivable on which a payment for this host and establishment is recorded. It
    ''' considers only non-contentious receivables whose period is not closed for the establishment
    ''' and whose establishment is the host's current one. Returns 0 when none qualify.
    ''' </summary>
    Public Shared Function GetCreanceSurLaquelleEncaisser(ByVal Hote_Id As Integer, ByVal Etab_Id As Integer) As Integer
        Dim bSoldeNegatifPlusAncienne As Boolean

        Dim CreanceId As Integer = 0

        Dim DS As New DataSet

        ' Recherche de la créance la plus ancienne ayant un reste à percevoir
        Dim strSQL As String = "  SELECT EtabEspaceNum_EncaissElretraCreancePlusAncienne "
        strSQL = strSQL & " FROM INT_EtabEspaceNum "
        strSQL = strSQL & " WHERE Etab_Id = " & Etab_Id

        If Not BDD.ExecuteSelect(strSQL, "PlusAncienne", DS) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        bSoldeNegatifPlusAncienne = False

        ' Any failure reading the flag, including a missing INT_EtabEspaceNum row, is turned into
        ' one generic exception.
        Try
            bSoldeNegatifPlusAncienne = DS.Tables("PlusAncienne").Rows(0).Item("EtabEspaceNum_EncaissElretraCreancePlusAncienne")
        Catch ex As Exception
            Throw New Exception("Erreur de lecture dans la table 'PlusAncienne'. Contacter le service développement au 01.02.03.04.05")
        End Try

        ' SoldeCreance is selected and joined only when the flag is set, because the loop reads
        ' that column only in that case. The flag also switches the order to oldest period first
        ' instead of newest first.
        strSQL = "  SELECT ELRETRA_Creance.Creance_Id, Creance_Avis_Detail" & IIf(bSoldeNegatifPlusAncienne, ", SoldeCreance ", "")
        strSQL = strSQL & " FROM ELRETRA_Creance "
        strSQL = strSQL & "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        strSQL = strSQL & "   INNER JOIN TSC_Periode ON TSC_Periode.Periode_Id = ELRETRA_Creance.Periode_Id "

        If bSoldeNegatifPlusAncienne Then
            strSQL = strSQL & " INNER JOIN CreanceSolde ON ELRETRA_Creance.Creance_Id = CreanceSolde.Creance_Id "
        End If

        strSQL = strSQL & " WHERE ELRETRA_Creance.Hote_Id = " & Hote_Id
        strSQL = strSQL & "   AND TSF_Hote.Etab_Id = ELRETRA_Creance.Etab_Id "
        strSQL = strSQL & "   AND Creance_Contentieux = False "
        strSQL = strSQL & "   AND (TSC_Periode.Periode_Id, ELRETRA_Creance.Etab_Id) NOT IN (SELECT Periode_Id, Etab_Id FROM ELRETRA_Cloture) "

        strSQL &= " ORDER BY Periode_Debut " & IIf(bSoldeNegatifPlusAncienne, "ASC", "DESC")

        If Not BDD.ExecuteSelect(strSQL, "CreanceSurLaquelleEncaisser", DS) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        If DS.Tables("CreanceSurLaquelleEncaisser").Rows.Count > 0 Then

            ' With the flag set, the first negative-balance row is remembered, and the loop stops
            ' at the first row that has a detailed notice and a negative balance. For example,
            ' with A (-50, no notice), B (+20, notice) and C (-10, notice), C is returned, or A if
            ' C is absent. Without the flag, the newest row with a detailed notice is chosen.
            For Each DataRow As DataRow In DS.Tables("CreanceSurLaquelleEncaisser").Rows

                ' créance la plus ancienne de solde négatif
                ' conserver la première en mémoire
                If bSoldeNegatifPlusAncienne AndAlso CreanceId = 0 AndAlso _
                        DataRow.Item("SoldeCreance") < 0 Then
                    CreanceId = DataRow.Item("Creance_Id")
                End If

                ' créance ayant un avis détaillé
                If Not IsDBNull(DataRow.Item("Creance_Avis_Detail")) Then
                    If bSoldeNegatifPlusAncienne Then
                        ' ne retenir que si le solde de la créance est négatif
                        If DataRow.Item("SoldeCreance") < 0 Then
                            CreanceId = DataRow.Item("Creance_Id")
                        Else
                            Continue For
                        End If
                    Else
                        CreanceId = DataRow.Item("Creance_Id")
                    End If

                    Exit For
                End If

            Next

            ' When nothing matched, the first row in the chosen order is returned.
            If CreanceId < 1 Then
                ' pas de créance valide trouvée auparavant, reprendre la première
                CreanceId = DS.Tables("CreanceSurLaquelleEncaisser").Rows(0).Item("Creance_Id")
            End If

        End If

        Return CreanceId

    End Function

#End Region

End Class
