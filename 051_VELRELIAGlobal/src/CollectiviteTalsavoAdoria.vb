' Builds and applies the data exchanged with Adoria for establishments using the TalsavoAdoria
' specificity. GetHistoHote turns host, tariff, balance and journal rows into an establishment,
' division and host tree, GetConsos totals lunch passages per day and diet into cash collections,
' and SetReserv applies incoming bookings and cancellations inside one database transaction.
' GetSousActeASynchroniser uses the enabled options, the last successful synchronisation and
' configured times to decide which exchanges are due. Hosts are identified on both sides by an
' internal code "code2p5.card.Hote_Id", which GetHistoHote writes and IsCodeInterneOk, SetReserv
' and UpdateDateDataEnvoye split back. Amounts are kept in cents in the database and divided by
' 100 before sending.
Imports VELRELIA.Conversion

''' <summary>
''' Exchanges with the Adoria web service for establishments using the TalsavoAdoria specificity:
''' host accounts, lunch consumptions, and online bookings and cancellations.
''' </summary>
Public Class CollectiviteTalsavoAdoria
    Inherits Collectivite

#Region " Interfaces et Structures "

    ''' <summary>
    ''' Counters and text filled by SetReserv while it applies one batch of transactions. They are
    ''' cumulative over the whole batch, and message collects one line per rejected detail plus the
    ''' summary lines.
    ''' </summary>
    Public Structure ReservResult
        Dim totalReserv As Int32
        Dim dejaReserv As Int32
        Dim supprimeReserv As Int32
        ''' <summary>
        ''' Counts bookings on a past or non-working day as well as meals the host has not planned.
        ''' Those detail lines are also counted in erreurReserv.
        ''' </summary>
        Dim repasNonPrevu As Int32
        ''' <summary>
        ''' Counts detail lines whose decoded Hote_Id is not in GetHotes; each is also counted in
        ''' erreurReserv.
        ''' </summary>
        Dim hoteInconnu As Int32
        Dim erreurReserv As Int32
        Dim message As String
    End Structure

    ''' <summary>
    ''' Parts of an Adoria internal code as split by IsCodeInterneOk. SetReserv then completes the
    ''' name and establishment fields from the host table.
    ''' </summary>
    Public Structure infosHote
        Dim code2p5 As String
        Dim hoteId As String
        Dim numCarte As String
        Dim hoteNom As String
        Dim hotePrenom As String
        Dim etabId As Int32
    End Structure

#End Region

#Region " Constructeurs "

    Public Sub New(Optional ByVal Etab_Id As Int32 = -1)
        ' An establishment id of -1 is passed through to the base class unchanged when no
        ' establishment is given.
        MyBase.New(Etab_Id, CollectiviteSpecificite.TalsavoAdoria)
    End Sub

#End Region

#Region " Fonctions/Sub "

    ''' <summary>
    ''' Génère les informations des hôtes à synchroniser avec Adoria
    ''' </summary>
    ''' <param name="Etab_Id">Etablissement</param>
    ''' <param name="sError">Message d'erreur s'il y en a</param>
    ''' <param name="bAfficherMessage">Indique s'il faut affichier l'erreur (par défaut : False)</param>
    ''' <returns>Message contenant les hôtes (vide s'il y a une erreur)</returns>
    Public Shared Function GetHistoHote(ByVal Etab_Id As Int32, ByRef sError As String, ByVal bAfficherMessage As Boolean) As AdoriaClientWS.Hote.postMessage
        ' Fills three tables in one DataSet in this order: "Hotes", "Tarif" and "Compte". The loop
        ' afterwards looks up the tariff and balance rows of each host by Hote_Id.
        Dim sSql As String
        Dim DsTempons As New DataSet
        Dim postMessage As New AdoriaClientWS.Hote.postMessage

        Try
            ' Refuses the export when the current user has no rights on the establishment. The
            ' Catch below turns this into sError and an unfilled message.
            If Not Autorisation.IsEtabAutorised(Etab_Id) Then
                Throw New Exception("Vos droits d'utilisateur ne vous permettent pas d'exécuter cette action.")
            End If

            sSql = "SELECT TSF_Hote.Etab_Id, TSF_Hote.Division_Id, TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre, Hote_Date_Sortie, HoteInfos_Mail2, "
            sSql &= " HoteInfos_Tel_Dom, Hote_Elecom, Hote_Carte, Division_Divcod, Etab_Nom, EtabInfos_Code_2p5, TalsavoHote_Login, TalsavoHote_Pwd"
            sSql &= " FROM TSF_Hote "
            sSql &= "   INNER JOIN COL_TalsavoHote ON TSF_Hote.Hote_Id = COL_TalsavoHote.Hote_Id"
            sSql &= "   INNER JOIN COL_EtabConfig ON TSF_Hote.Etab_Id = COL_EtabConfig.Etab_Id"
            sSql &= "   INNER JOIN COL_TalsavoConfig ON COL_EtabConfig.EtabConfig_Id = COL_TalsavoConfig.EtabConfig_Id"
            sSql &= "   INNER JOIN TSF_Etab ON TSF_Hote.Etab_Id = TSF_Etab.Etab_Id"
            sSql &= "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.Etabinfos_Id"
            sSql &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
            sSql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
            ' Only hosts and establishments that have booking enabled in their Talsavo settings
            ' are exported.
            sSql &= " WHERE TalsavoHote_Reserv AND TalsavoConfig_Reserv"

            ' sWhere is built once and appended to both the host query and the balance query, so
            ' both return the same set of hosts.
            Const sSqlEnd As String = " AND Hote_Supprime = False AND Hote_Cache = False AND Hote_Fiche_Bloque = False "
            Dim sWhere As String = sSqlEnd
            ' A card number of 0 excludes the host, because the card is part of the internal code
            ' sent to Adoria.
            sWhere &= " AND Hote_Carte <> 0 "
            If Etab_Id <> -1 Then
                sWhere &= " AND TSF_Hote.Etab_Id = " & Etab_Id
            End If

            ' When the UseStagiaire parameter is false, hosts of the trainee category are left out
            ' of the export.
            If Not CBool(ListParametre("UseStagiaire").Parametre_Valeur) Then
                sWhere &= " AND Hote_Elecom <> " & CStagiaire.Stagiaire
            End If

            ' Keeps hosts whose division is not marked as outgoing, and hosts with no division at
            ' all.
            sWhere &= vbTab & "AND ((TSF_Hote.Division_Id IS NOT Null "
            sWhere &= vbTab & vbTab & vbTab & "AND TSF_Division.Division_Sortante = False) "
            sWhere &= vbTab & vbTab & "OR TSF_Hote.Division_Id IS Null)"

            sSql &= sWhere
            ' Rows are sorted by establishment and then by division. The grouping loop only
            ' creates a new division level when the division key changes from the ones already
            ' seen.
            sSql &= " ORDER BY TSF_Hote.Etab_Id, TSF_Hote.Division_Id, Hote_Elenom, Hote_Elepre;"

            If Not BDD.ExecuteSelect(sSql, "Hotes", DsTempons) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            ' Keeps the highest lunch price for each host and tariff. Hosts with no row here get
            ' zero-priced resources from GetTarifResources.
            sSql = " SELECT Hote_Id, Tarif_Lib, MAX(Prix_Montant) AS Prix_Repas, Prix_Usage "
            sSql &= " FROM TSC_HoteTarif"
            sSql &= "   INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id "
            sSql &= "   INNER JOIN TSC_Prix ON TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id"
            sSql &= " WHERE Appli_Id = " & Appli.Self
            sSql &= " AND Prix_Usage = " & Usage.Dejeuner
            sSql &= " GROUP BY TSC_HoteTarif.Hote_Id, Tarif_Lib, Prix_Usage"

            If Not BDD.ExecuteSelect(sSql, "Tarif", DsTempons) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            sSql = " SELECT DISTINCT HoteCompteSolde_Solde As Solde, TSC_HoteCompteSolde.Hote_Id, TSC_HoteCompteSolde.Compte_Id"
            sSql &= " FROM TSC_HoteCompteSolde"
            sSql &= "   INNER JOIN TSF_Hote ON TSC_HoteCompteSolde.Hote_Id = TSF_Hote.Hote_Id"
            sSql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
            sSql &= "   LEFT JOIN TSC_CptAffect ON TSC_HoteCompteSolde.Compte_Id = TSC_CptAffect.Compte_Id "
            ' Maps each host category in Hote_Elecom to one CptAffect_Application value, so that
            ' only the balance of the account assigned to that category is kept. For example,
            ' Hote_Elecom 1 keeps only accounts assigned to application 12.
            sSql &= " WHERE (CptAffect_Application = CASE Hote_Elecom WHEN 0 THEN 10 WHEN 1 THEN 12 WHEN 2 THEN 11 WHEN 3 THEN 13 END)"
            sSql &= sWhere

            If Not BDD.ExecuteSelect(sSql, "Compte", DsTempons) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            ' The tree sent to Adoria has three levels: establishment, then division, then host.
            ' students collects the establishment levels that become postMessage.data.
            Dim staffs As New List(Of AdoriaClientWS.Hote.level)
            Dim students As New List(Of AdoriaClientWS.Hote.level)
            Dim families As New List(Of AdoriaClientWS.Hote.level)
            Dim hoteList As List(Of AdoriaClientWS.Hote.level) = Nothing
            Dim divisionList As New List(Of AdoriaClientWS.Hote.level)
            Dim division As AdoriaClientWS.Hote.level = Nothing
            Dim lstEtabIds As New List(Of Integer)
            Dim etabLevel As AdoriaClientWS.Hote.level = Nothing
            Dim lstDivisionsIds As New List(Of String)
            For Each row As DataRow In DsTempons.Tables("Hotes").Rows
                ' Internal code of the host, formed as code2p5, then the card padded to five
                ' digits, then Hote_Id, all taken from the Etab_Id parameter's configuration. For
                ' example, card 42 and host 310 give "<code>.00042.310".
                Dim internalCode1 = ListEtabConfig(Etab_Id).EtabInfos_Code_2p5 & "." & row("Hote_Carte").ToString.PadLeft(5, "0"c) & "." & row("Hote_Id").ToString

                'Alimentation du niveau ETAB
                If Not lstEtabIds.Contains(CInt(row("Etab_Id"))) Then
                    ' The establishment level is created only once per establishment id until the
                    ' lists are reset below.
                    lstEtabIds.Add(CInt(row("Etab_Id")))
                    etabLevel = New AdoriaClientWS.Hote.level
                    etabLevel.name = CStr(row("Etab_Nom"))
                    etabLevel.internalCode1 = CStr(GetCodeInterneEtab(Etab_Id))
                End If

                Dim sDivisionCode As String

                Const idCommensal As Integer = 1

                ' A host without a division, or whose division has no code, is grouped under
                ' "Commensal" or "Inconnue" depending on its category. The value is written back
                ' into the row so the level name below can read it.
                If IsDBNull(row("Division_Id")) OrElse IsDBNull(row("Division_Divcod")) Then
                    If CInt(row("Hote_Elecom")) = idCommensal Then
                        row("Division_Divcod") = "Commensal"
                    Else
                        row("Division_Divcod") = "Inconnue"
                    End If

                    ' Key used to group hosts by division, for example "12_6A". The key starts
                    ' with "-1" for the two fallback groups so they cannot collide with a real
                    ' Division_Id.
                    sDivisionCode = "-1" & "_" & row("Division_Divcod")
                Else
                    sDivisionCode = row("Division_Id").ToString & "_" & row("Division_Divcod")
                End If

                'Alimentation su niveau DIVISION
                If Not lstDivisionsIds.Contains(sDivisionCode) Then
                    lstDivisionsIds.Add(sDivisionCode)
                    division = New AdoriaClientWS.Hote.level

                    division.name = row("Division_Divcod").ToString
                    division.internalCode1 = row("Division_Divcod").ToString

                    divisionList.Add(division)
                    ' A new host list is started with each new division. Hosts that follow are
                    ' added to the division created last.
                    hoteList = New List(Of AdoriaClientWS.Hote.level)
                End If

                'Alimentation du niveau HOTE
                Dim resHote As New AdoriaClientWS.Hote.level

                Dim compteRows() As DataRow = DsTempons.Tables("Compte").Select("Hote_Id = " & row("Hote_Id"))
                Dim compteId As Integer = -1
                If compteRows.Length > 0 Then
                    ' Only the first balance row is used. A balance of 1250 cents is sent as a
                    ' credit of 12.50, and a null balance is sent as 0.
                    resHote.credit = CDec(Convert.SiDbNull(compteRows(0)("Solde"), Convert.RetourDbNull.Zero) / 100)
                    If Not IsDBNull(compteRows(0)("Compte_Id")) Then compteId = CInt(compteRows(0)("Compte_Id"))
                Else
                    resHote.credit = 0
                End If
                resHote.creditSpecified = True

                ' The expiration date is sent only when the host has a leaving date; otherwise it
                ' is left unspecified.
                If Not IsDBNull(row("hote_date_sortie")) Then
                    resHote.expirationDate = CDate(row("hote_date_sortie"))
                    resHote.expirationDateSpecified = True
                End If

                resHote.internalCode1 = internalCode1
                resHote.name = row("Hote_Elenom").ToString & " " & row("Hote_Elepre").ToString

                Dim tarifRows() As DataRow = DsTempons.Tables("Tarif").Select("Hote_Id = " & row("Hote_Id"))
                resHote.resources = GetTarifResources(tarifRows)

                Dim account As New AdoriaClientWS.Hote.account
                account.credit = resHote.credit
                account.creditSpecified = True
                account.firstName = row("Hote_Elepre").ToString
                account.mail = row("hoteinfos_mail2").ToString
                account.name = row("Hote_Elenom").ToString
                ' TalsavoHote_Pwd is sent both as the account's internal code and as its initial
                ' password.
                account.internalCode = CStr(row("TalsavoHote_Pwd"))
                account.passwordInit = CStr(row("TalsavoHote_Pwd"))
                ' The transaction history is attached only when a balance row with a positive
                ' Compte_Id was found.
                If compteId > 0 Then
                    account.transactionLogs = GetComptesTransactions(CInt(row("Hote_Id")), compteId)
                End If
                resHote.userAccount = account

                hoteList.Add(resHote)

                ' ToArray copies the lists, so the arrays already assigned are not affected when
                ' the lists are cleared below.
                division.childsLevel = hoteList.ToArray
                etabLevel.childsLevel = divisionList.ToArray

                ' A local declared with Dim and no initialiser inside a loop keeps its value
                ' between iterations in Visual Basic, so this counts hosts across the whole loop.
                Dim countHote As Integer
                countHote += 1
                ' Every fifth host, the current establishment level is stored and all grouping
                ' lists are cleared. The next host then starts a new establishment level and a new
                ' division level, so each stored establishment level holds at most five hosts.
                If (countHote Mod 5) = 0 Then
                    students.Add(etabLevel)
                    lstEtabIds.Clear()
                    lstDivisionsIds.Clear()
                    divisionList.Clear()
                    hoteList.Clear()
                End If
            Next
            ' Adds the last, partly filled establishment level, unless the last host was exactly
            ' the fifth of a block and the level has already been added.
            If etabLevel IsNot Nothing AndAlso Not students.Contains(etabLevel) Then
                students.Add(etabLevel)
            End If
            postMessage.data = students.ToArray

        Catch ex As Exception
            ' On any failure the message is returned with data left as it was when the error
            ' happened, and the caller must check sError.
            sError = "Erreur lors de la préparation des informations des comptes pour Adoria." & vbNewLine & vbNewLine & _
                "Détails :" & vbNewLine & ex.Message
            If bAfficherMessage Then
                MessageBox.Show(sError, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
        Return postMessage
    End Function

    Public Shared Function GetConsos(ByVal Etab_Id As Int32, ByVal dateDebut As Date, ByVal dateFin As Date, ByRef sError As String, ByVal bAfficherMessage As Boolean) As AdoriaClientWS.Conso.SalesMessage
        Dim sSql As String
        Dim DsPassages As New DataSet
        Dim salesMessage As New AdoriaClientWS.Conso.SalesMessage

        Try
            If Not Autorisation.IsEtabAutorised(Etab_Id) Then
                Throw New Exception("Vos droits d'utilisateur ne vous permettent pas d'exécuter cette action.")
            End If

            ' One row per day and diet for lunch passages that went through. NbPassages counts
            ' distinct journal serial numbers, and MntTotalConso sums the debits in cents.
            sSql = "SELECT Date(TSC_Journal.Journal_Date_Heure_Action) AS DateConso,"
            sSql &= " Journal_Usage,"
            sSql &= " Case Journal_Usage"
            sSql &= "   WHEN 1 THEN 'PDJL'"
            sSql &= "   WHEN 3 THEN 'DEJL'"
            sSql &= "   WHEN 5 THEN 'DINL'"
            sSql &= "  END As Usage_Lib,"
            sSql &= " COALESCE(COUNT(DISTINCT TSC_Journal.Journal_Num_Serie), 0) AS NbPassages, "
            sSql &= " COALESCE(Sum(Journal_Mnt_Debit), 0) As MntTotalConso,"
            sSql &= " Regime_Lib, Regime_Num"

            sSql &= " FROM TSC_Journal "
            sSql &= "   LEFT JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
            sSql &= "   LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
            sSql &= "   LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
            sSql &= "   LEFT JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id"
            sSql &= "   LEFT JOIN TSF_Regime ON TSC_Journal.Regime_Id = TSF_Regime.Regime_Id"

            sSql &= " WHERE Journal_Passage_Ok = True "
            ' A passage belongs to the establishment through either the host's establishment or
            ' the distributor's establishment, so passages without a known host are still counted.
            sSql &= "   AND (TSF_Hote.Etab_Id = " & Etab_Id & " OR TSF_JetDistrib.Etab_Id = " & Etab_Id & ")"
            sSql &= "   AND Journal_Acte = " & Acte.Passage
            sSql &= "   AND Journal_Usage = " & Usage.Dejeuner
            sSql &= "   AND Journal_Date_Heure_Action::date >= " & Convert.ToDateBDD(dateDebut)
            ' The end date is included by comparing strictly below the following day. For example,
            ' 1 to 3 of a month reads the 1st, 2nd and 3rd.
            sSql &= "   AND Journal_Date_Heure_Action::date < " & Convert.ToDateBDD(dateFin.AddDays(1))
            ' Passages without a diet number are excluded because the diet number becomes the
            ' category code.
            sSql &= "   AND Regime_Num IS NOT NULL"

            sSql &= " GROUP BY Journal_Usage, Date(journal_date_heure_action), Regime_Lib, Regime_Num"
            sSql &= " ORDER BY Date(journal_date_heure_action)"

            If Not BDD.ExecuteSelect(sSql, "Passages", DsPassages) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            sSql = " SELECT TalsavoConfig_CodeIdentification"
            sSql &= " FROM COL_EtabConfig"
            sSql &= "   INNER JOIN COL_TalsavoConfig ON COL_EtabConfig.EtabConfig_Id = COL_TalsavoConfig.EtabConfig_Id "
            sSql &= " WHERE Etab_Id = " & Etab_Id
            sSql &= "   AND EtabConfig_Collectivite = " & CollectiviteSpecificite.TalsavoAdoria

            ' The identification code is read into the same DataSet. Only its first row is used,
            ' and only when there are passages.
            If Not BDD.ExecuteSelect(sSql, "CodeIdentification", DsPassages) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            Dim lstCashCollections As New List(Of AdoriaClientWS.Conso.CashCollection)
            Dim lstSaleDetails As New List(Of AdoriaClientWS.Conso.SaleDetail)
            Dim lstSales As New List(Of AdoriaClientWS.Conso.Sale)

            Dim dtCurrent As Date = Date.MinValue

            For Each row As DataRow In DsPassages.Tables("Passages").Rows

                If dtCurrent = Date.MinValue OrElse dtCurrent <> row("DateConso") Then
                    dtCurrent = CDate(row("DateConso"))
                End If

                Dim cashCollection As New AdoriaClientWS.Conso.CashCollection

                cashCollection.SaleDate = CDate(row("DateConso"))
                cashCollection.SaleDateSpecified = True
                ' The lock time is the configured end of the meal on that day, taken from
                ' GetDateUsage with debut False.
                cashCollection.LockDateTime = GetDateUsage(CType(CInt(row("Journal_Usage")), Usage), CDate(row("DateConso")), False)
                cashCollection.LockDateTimeSpecified = True

                ' Because only lunch is selected, the destination code is the label of the lunch
                ' case in the query's CASE.
                cashCollection.DestinationCode = row("Usage_Lib").ToString

                ' The diet number is padded to two digits, so 7 is sent as "07".
                cashCollection.CategoryCode = CInt(row("Regime_Num")).ToString("00")
                cashCollection.GuestNumber = CInt(row("NbPassages"))
                cashCollection.GuestNumberSpecified = True
                ' Debit totals are converted from cents, for example 45600 becomes 456.00, and a
                ' null total becomes 0.
                cashCollection.TtcAmount = CDec(Convert.SiDbNull(row("MntTotalConso"), Convert.RetourDbNull.Zero) / 100)
                cashCollection.TtcAmountSpecified = True

                lstCashCollections.Add(cashCollection)
            Next

            Dim CashRegister As New AdoriaClientWS.Conso.CashRegister

            If lstCashCollections.Count = 0 Then
                ' When nothing was consumed, one empty cash collection is sent so that the
                ' register still carries a list.
                lstCashCollections.Add(New AdoriaClientWS.Conso.CashCollection())
            End If

            If DsPassages.Tables("Passages").Rows.Count > 0 Then
                ' Without passages the register identity is left unset.
                CashRegister.Identity = CStr(DsPassages.Tables("CodeIdentification").Rows(0)("TalsavoConfig_CodeIdentification"))
            End If

            CashRegister.DocumentNumber = "1"
            ' Number of days covered, counting both ends. For example, the 1st to the 3rd gives
            ' DateDiff from the 1st to the 4th, which is 3.
            CashRegister.NumberDayCashCollection = CInt(DateDiff(DateInterval.Day, dateDebut, dateFin.AddDays(1)))
            CashRegister.NumberDayCashCollectionSpecified = True
            CashRegister.CashCollectionList = lstCashCollections.ToArray

            Dim lstCashRegister As New List(Of AdoriaClientWS.Conso.CashRegister)
            lstCashRegister.Add(CashRegister)

            salesMessage.CashRegisterList = lstCashRegister.ToArray

        Catch ex As Exception
            ' On failure the returned message has only what was set before the error, and sError
            ' explains the failure.
            DsPassages = Nothing
            sError = "Erreur lors de la préparation des informations des repas pris pour Adoria." & vbNewLine & vbNewLine & _
                "Détails :" & vbNewLine & ex.Message
            If bAfficherMessage Then
                MessageBox.Show(sError, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
        Return salesMessage
    End Function

    Public Shared Function GetOptionActives() As Dictionary(Of SousActe, Boolean)
        ' -1 means every establishment the current user is authorised for.
        Return GetOptionActives(-1)
    End Function

    Public Shared Function GetOptionActives(etabId As Integer) As Dictionary(Of SousActe, Boolean)
        Dim sSql As String
        Dim Ds As New DataSet
        ' Every SousActe value starts at False, so callers can index any option without checking
        ' for the key.
        Dim dic As New Dictionary(Of SousActe, Boolean)
        For Each optGene As SousActe In [Enum].GetValues(GetType(SousActe))
            dic.Add(optGene, False)
        Next

        ' Nothing is queried when no establishment uses the TalsavoAdoria specificity, and all
        ' options stay False.
        If IsSpecificiteUtilisee(CollectiviteSpecificite.TalsavoAdoria) Then
            sSql = "  SELECT COALESCE(TalsavoConfig_Conso, False) As TalsavoConfig_Conso, EtabConfig_Pwd, "
            sSql &= "   COALESCE(TalsavoConfig_Reserv, False) As TalsavoConfig_Reserv, COALESCE(TalsavoConfig_Paiement, False) As TalsavoConfig_Paiement"
            sSql &= " FROM COL_EtabConfig "
            ' The LEFT JOIN with COALESCE makes an establishment without Talsavo settings count as
            ' having every option off.
            sSql &= "   LEFT JOIN COL_TalsavoConfig ON COL_EtabConfig.EtabConfig_Id = COL_TalsavoConfig.EtabConfig_Id"
            sSql &= " WHERE  EtabConfig_Collectivite = " & CollectiviteSpecificite.TalsavoAdoria
            If etabId = -1 Then
                sSql &= " AND COL_EtabConfig.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            Else
                sSql &= " AND COL_EtabConfig.Etab_Id  = " & etabId
            End If

            If BDD.ExecuteSelect(sSql, "Config", Ds) Then
                ' Options are combined with OR across all rows, so one establishment with an
                ' option is enough to switch it on.
                For Each row As DataRow In Ds.Tables(0).Rows
                    If CBool(row("TalsavoConfig_Conso")) Then
                        dic(SousActe.TalsavoAdoriaConso) = True
                    End If
                    If CBool(row("TalsavoConfig_Paiement")) Then
                        dic(SousActe.TalsavoAdoriaPaiement) = True
                    End If

                    If CBool(row("TalsavoConfig_Reserv")) Then
                        dic(SousActe.TalsavoAdoriaReserv) = True
                    End If


                    ' The host export is needed as soon as booking or payment is enabled for an
                    ' establishment.
                    If CBool(row("TalsavoConfig_Reserv")) Or CBool(row("TalsavoConfig_Paiement")) Then
                        dic(SousActe.TalsavoAdoriaHote) = True
                    End If
                Next
            End If
        End If

        Return dic
    End Function

    Public Shared Function GetKey(etabId As Integer) As String
        Dim sSql As String
        Dim Ds As New DataSet
        ' With several matching establishments, the password of the first returned row is used. An
        ' empty string is returned when there is no row or the query fails.
        sSql = "SELECT EtabConfig_Pwd"
        sSql &= " FROM COL_EtabConfig "
        sSql &= " WHERE EtabConfig_Collectivite = " & CollectiviteSpecificite.TalsavoAdoria
        If etabId = -1 Then
            sSql &= " AND COL_EtabConfig.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
        Else
            sSql &= " AND COL_EtabConfig.Etab_Id  = " & etabId
        End If

        If BDD.ExecuteSelect(sSql, "Config", Ds) AndAlso Ds.Tables(0).Rows.Count > 0 Then
            Return Ds.Tables(0).Rows(0)("EtabConfig_Pwd").ToString
        End If

        Return ""
    End Function

    Public Shared Function GetListeEtabConcernes() As String
        Dim sSql As String
        Dim Ds As New DataSet
        ' Produces one comma-separated list of Etab_Id values, restricted to establishments with a
        ' password and consumption export enabled.
        sSql = "  SELECT GROUP_CONCAT(CAST(Etab_Id AS text)) As listEtab"
        sSql &= " FROM COL_EtabConfig "
        sSql &= "   INNER JOIN COL_TalsavoConfig ON COL_EtabConfig.EtabConfig_Id = COL_TalsavoConfig.EtabConfig_Id"
        sSql &= " WHERE EtabConfig_Collectivite = " & CollectiviteSpecificite.TalsavoAdoria
        sSql &= "   AND EtabConfig_Pwd <> '' AND TalsavoConfig_Conso;"

        If BDD.ExecuteSelect(sSql, "Config", Ds) AndAlso Ds.Tables(0).Rows.Count > 0 Then
            ' The single aggregate column is read by position. When the query fails or returns no
            ' row, an empty string is returned.
            Return Ds.Tables(0).Rows(0)(0).ToString
        End If
        Return ""
    End Function

    Public Shared Function IsOptionActive(opt As SousActe) As Boolean
        Dim Ds As New DataSet
        If IsSpecificiteUtilisee(CollectiviteSpecificite.TalsavoAdoria) Then
            Dim sSql As String
            sSql = "  SELECT COALESCE(TalsavoConfig_Conso, False) As TalsavoConfig_Conso, "
            sSql &= "   COALESCE(TalsavoConfig_Reserv, False) As TalsavoConfig_Reserv, COALESCE(TalsavoConfig_Paiement, False) As TalsavoConfig_Paiement"
            sSql &= " FROM COL_EtabConfig "
            sSql &= "   LEFT JOIN COL_TalsavoConfig ON COL_EtabConfig.EtabConfig_Id = COL_TalsavoConfig.EtabConfig_Id"
            ' Only establishments the current user is authorised for are checked.
            sSql &= " WHERE COL_EtabConfig.Etab_Id IN (" & Autorisation.GetListEtab() & ") "
            sSql &= " AND EtabConfig_Collectivite = " & CollectiviteSpecificite.TalsavoAdoria

            If BDD.ExecuteSelect(sSql, "Config", Ds) Then
                For Each row As DataRow In Ds.Tables(0).Rows
                    ' Returns True as soon as one authorised establishment has the option. Only
                    ' these three options are tested; any other, including TalsavoAdoriaHote,
                    ' gives False.
                    Select Case opt
                        Case SousActe.TalsavoAdoriaConso
                            If CBool(row("TalsavoConfig_Conso")) Then Return True
                        Case SousActe.TalsavoAdoriaPaiement
                            If CBool(row("TalsavoConfig_Paiement")) Then Return True
                        Case SousActe.TalsavoAdoriaReserv
                            If CBool(row("TalsavoConfig_Reserv")) Then Return True
                    End Select
                Next
            Else
                Return False
            End If
        Else
            Return False
        End If
        Return False
    End Function

    Public Shared Function GetSousActeASynchroniser(ByVal dtCurentDate As Date) As Dictionary(Of SousActe, Boolean)
        ' Every option starts at False, so one that is not due, or any exception caught below,
        ' leaves it False.
        Dim dic1 As New Dictionary(Of SousActe, Boolean)
        For Each optGene As SousActe In [Enum].GetValues(GetType(SousActe))
            dic1.Add(optGene, False)
        Next
        Try
            Dim dicOptEtab As Dictionary(Of SousActe, Boolean) = CollectiviteTalsavoAdoria.GetOptionActives()
            Dim dtLastEvent As Date

            ' Default processing time as "HH:MM", split into hour and minute for the booking and
            ' host checks.
            Dim heureTraitement As String = Data.GetHeureTraitementParDefaut

            If dicOptEtab(SousActe.TalsavoAdoriaConso) Then
                'Controle pour ne pas synchroniser les consos avant 15 minutes après la dernière synchro
                dtLastEvent = Evenement.GetLastEventSynchroReussie(Acte.Synchro_TalsavoAdoria, SousActe.TalsavoAdoriaConso)
                ' At most one consumption synchronisation per 15 minutes. With a last success at
                ' 12:00, a call at 12:10 is skipped and one at 12:15 goes on.
                If dtLastEvent <> Date.MinValue AndAlso dtCurentDate < dtLastEvent.AddMinutes(15) Then
                    GoTo finConso1
                End If


                ' The meal currently served decides the window. Consumptions are due only between
                ' the configured start and end of that meal today.
                Dim Usage As Usage = Resto.GetRepas

                If Usage <> Usage.Aucun Then
                    Dim dtDebutUsage As Date = CollectiviteTalsavoAdoria.GetDateUsage(Usage, dtCurentDate, True)
                    Dim dtFinUsage As Date = CollectiviteTalsavoAdoria.GetDateUsage(Usage, dtCurentDate, False)
                    If dtCurentDate >= dtDebutUsage AndAlso dtCurentDate <= dtFinUsage Then
                        dic1(SousActe.TalsavoAdoriaConso) = True
                    End If
                End If

            End If
finConso1:
            If dicOptEtab(SousActe.TalsavoAdoriaReserv) Then

                dtLastEvent = Evenement.GetLastEventSynchroReussie(Acte.Synchro_TalsavoAdoria, SousActe.TalsavoAdoriaReserv)

                Dim heureTraitementReserv As Integer = CInt(heureTraitement.Split(":"c)(0))
                Dim minuteTraitemenReserv As Integer = CInt(heureTraitement.Split(":"c)(1))

                Dim dtHeureTraitementDuJour As New Date(Now.Year, Now.Month, Now.Day, heureTraitementReserv, minuteTraitemenReserv, 0)

                ' When booking has not been synchronised successfully yet today and the processing
                ' time is reached, it is due at once. For example, with "06:30", a call at 07:05
                ' (hour 7 > 6) or at 06:45 (minute 45 >= 30) sets it.
                If Not (dtLastEvent <> Date.MinValue AndAlso dtLastEvent.Date.CompareTo(dtCurentDate.Date) = 0) Then
                    If dtCurentDate.Hour > heureTraitementReserv OrElse (dtCurentDate.Hour >= heureTraitementReserv AndAlso dtCurentDate.Minute >= minuteTraitemenReserv) Then
                        dic1(SousActe.TalsavoAdoriaReserv) = True
                        GoTo finReserv
                    End If
                End If


                Dim sSql As String
                Dim Ds As New DataSet
                ' Otherwise, when a Talsavo configuration with booking enabled names a booking
                ' terminal, the closing time of lunch bookings on that terminal gives a second
                ' trigger during the day.
                sSql = "SELECT TalsavoConfig_BorneReserv"
                sSql &= " FROM COL_TalsavoConfig "
                sSql &= " WHERE TalsavoConfig_Reserv"
                sSql &= " AND TalsavoConfig_BorneReserv IS NOT NULL Limit 1;"
                If BDD.ExecuteSelect(sSql, "Borne", Ds) AndAlso Ds.Tables("Borne").Rows.Count > 0 Then
                    sSql = "SELECT DISTINCT Reserv_Fin "
                    sSql &= "   FROM RSV_Reserv "
                    sSql &= " WHERE Appli_Id = " & Appli.Self
                    sSql &= "   AND Reserv_Usage = " & Usage.Dejeuner
                    sSql &= "   AND Reserv_Borne_Reserv = " & Ds.Tables("Borne").Rows(0)("TalsavoConfig_BorneReserv")
                    If BDD.ExecuteSelect(sSql, "Reserv", Ds) AndAlso Ds.Tables("Reserv").Rows.Count > 0 Then

                        ' Hour and minute of Reserv_Fin come from its short time string, so only
                        ' the first distinct row returned is used.
                        heureTraitementReserv = CInt(CDate(Ds.Tables("Reserv").Rows(0)("Reserv_Fin")).ToShortTimeString().Split(":"c)(0))
                        minuteTraitemenReserv = CInt(CDate(Ds.Tables("Reserv").Rows(0)("Reserv_Fin")).ToShortTimeString().Split(":"c)(1))

                        ' Due when the current time is strictly past the closing time and the last
                        ' success came before it. For example, with a closing time of 10:00, a
                        ' call at 10:05 after a last success at 09:40 sets it.
                        If dtCurentDate.Hour > heureTraitementReserv OrElse (dtCurentDate.Hour >= heureTraitementReserv AndAlso dtCurentDate.Minute > minuteTraitemenReserv) Then
                            If dtLastEvent.Hour <= heureTraitementReserv Then
                                If dtLastEvent.Hour < heureTraitementReserv OrElse dtLastEvent.Minute < minuteTraitemenReserv Then
                                    dic1(SousActe.TalsavoAdoriaReserv) = True
                                End If
                            End If
                        End If
                    End If
                End If
            End If
finReserv:
            If dicOptEtab(SousActe.TalsavoAdoriaHote) Then
                dtLastEvent = Evenement.GetLastEventSynchroReussie(Acte.Synchro_TalsavoAdoria, SousActe.TalsavoAdoriaHote)

                Dim heureTraitementHote As Integer = CInt(heureTraitement.Split(":"c)(0))
                Dim minuteTraitemenHote As Integer = CInt(heureTraitement.Split(":"c)(1))

                Dim dtHeureTraitementDuJour As New Date(Now.Year, Now.Month, Now.Day, heureTraitementHote, minuteTraitemenHote, 0)

                ' The host export runs at most once per day, counted from the last successful host
                ' synchronisation.
                If dtLastEvent <> Date.MinValue AndAlso dtLastEvent.Date.CompareTo(dtCurentDate.Date) = 0 Then GoTo finSynchroHotes


                ' Unlike the booking check, an equal minute does not count here, so with "06:30"
                ' the export becomes due from 06:31.
                If dtCurentDate.Hour > heureTraitementHote OrElse (dtCurentDate.Hour >= heureTraitementHote AndAlso dtCurentDate.Minute > minuteTraitemenHote) Then
                    dic1(SousActe.TalsavoAdoriaHote) = True
                End If
finSynchroHotes:
            End If

        Catch
        End Try
        Return dic1
    End Function

    ''' <summary>
    ''' génére les résas et les supprime sur base de la carte
    ''' </summary>
    Public Shared Function SetReserv(ByVal datas As AdoriaClientWS.Reserv.transaction(), ByRef sError As String, ByRef result As ReservResult) As Boolean
        Dim DtHotes As New DataTable
        ' Bookings and cancellations are all written inside one transaction, so a failure rolls
        ' back every change in the batch.
        If IsNothing(result) Then result = New ReservResult
        Try
            Data.CommencerTransaction(True)

            ' Host table loaded once for the whole batch and searched by Hote_Id for each detail
            ' line.
            DtHotes = GetHotes()

            Dim rows() As DataRow
            Dim listEtab As String = Collectivite.GetListeEtabConcernes(CollectiviteSpecificite.TalsavoAdoria)
            Dim ListeBornes As Integer = ListAppli(Appli.Self).Appli_Nb_Bornes_Used
            ' Terminal value passed to SavePassage, computed from the number of terminals in use.
            ' For example, 3 terminals in use give 2 ^ 2 = 4.
            ListeBornes = CInt(2 ^ (ListeBornes - 1)) 'Toutes les bornes

            For Each transaction As AdoriaClientWS.Reserv.transaction In datas
                If transaction.booking IsNot Nothing AndAlso transaction.booking.detail IsNot Nothing Then
                    Dim account = transaction.booking.account
                    ' The booking date is the time stamp sent by Adoria when specified, else the
                    ' current time.
                    Dim bookingDate = CDate(IIf(transaction.booking.dateSpecified, transaction.booking.date, Date.Now))
                    For Each detail As AdoriaClientWS.Reserv.stageDetail In transaction.booking.detail

                        Dim repasDate As Date
                        Dim usageRepas As Usage
                        Dim infoHote As infosHote

                        ' Only usage codes 1 to 5 are accepted and cast straight to Usage. Any
                        ' other code is counted as an error and the line is skipped.
                        If detail.internalCode = "1" OrElse detail.internalCode = "2" OrElse detail.internalCode = "3" OrElse detail.internalCode = "4" OrElse detail.internalCode = "5" Then
                            usageRepas = CType(CInt(detail.internalCode), Usage)
                        Else
                            result.message &= String.Format("Usage inconnu ({0})", detail.internalCode) & vbNewLine
                            result.erreurReserv += 1
                            Continue For
                        End If


                        ' The meal date comes from extraInformation and must parse as a date.
                        If IsDate(detail.extraInformation) Then
                            repasDate = CDate(detail.extraInformation)
                        Else
                            result.message &= String.Format("extraInformation n'est pas au format date ({0})", detail.extraInformation) & vbNewLine
                            result.erreurReserv += 1
                            Continue For
                        End If


                        infoHote = New infosHote
                        ' The internal code must have three numeric parts, and its code2p5 must
                        ' belong to one of the concerned establishments. The host id is then taken
                        ' from its third part.
                        If Not IsCodeInterneOk(detail.recipient.internalCode1, listEtab, infoHote) Then
                            result.message &= String.Format("Code interne inconnu ({0})", detail.recipient.internalCode1) & vbNewLine
                            result.erreurReserv += 1
                            Continue For
                        End If


                        rows = DtHotes.Select("Hote_Id = " & infoHote.hoteId)
                        If rows.Length = 0 Then
                            result.message &= String.Format("Hote inconnu (hoteId={0})", infoHote.hoteId) & vbNewLine
                            result.hoteInconnu += 1
                            result.erreurReserv += 1
                            Continue For
                        End If

                        infoHote.hoteNom = CStr(rows(0)("Hote_Elenom"))
                        infoHote.hotePrenom = CStr(rows(0)("Hote_Elepre"))
                        infoHote.etabId = CInt(rows(0)("Etab_Id"))

                        ' A host may be known but have booking disabled; that line is counted as
                        ' an error only.
                        If Not CBool(rows(0)("TalsavoHote_Reserv")) Then 'Si l'hote n'a pas le droit à la réservation
                            result.message &= String.Format("{0} {1} : " & "n'est pas autorisé à la réservation", infoHote.hoteNom, infoHote.hotePrenom) & vbNewLine
                            result.erreurReserv += 1
                            Continue For
                        End If


                        ' Checked in this order: past day or non-working day, then meal not
                        ' planned, then already booked. The first failing check decides which
                        ' counter is raised.
                        If repasDate < Date.Today OrElse Not Data.IsJourOuvre(infoHote.etabId, repasDate) Then
                            result.message &= String.Format("{0} {1} : " & "Réservation du {2} sur un jour dépassé ou non ouvré.", infoHote.hoteNom, infoHote.hotePrenom, repasDate) & vbNewLine
                            result.erreurReserv += 1
                            result.repasNonPrevu += 1
                            Continue For
                        End If

                        If Not Resto.IsRepasPrevu(CInt(infoHote.hoteId), infoHote.etabId, repasDate, Appli.Self) Then
                            result.message &= String.Format("{0} {1} : " & "Repas du {2} non prévu.", infoHote.hoteNom, infoHote.hotePrenom, repasDate) & vbNewLine
                            result.erreurReserv += 1
                            result.repasNonPrevu += 1
                            Continue For
                        End If

                        If Reserv.IsRepasReserv(CInt(infoHote.hoteId), repasDate, Appli.Self, usageRepas) Then
                            result.message &= String.Format("{0} {1} : " & "Repas du {2} déjà réservé.", infoHote.hoteNom, infoHote.hotePrenom, repasDate) & vbNewLine
                            result.erreurReserv += 1
                            result.dejaReserv += 1
                            Continue For
                        End If

                        ' When saving fails, the database error is added to sError. The loop goes
                        ' on, but the whole call then returns False.
                        If Not Reserv.SavePassage(CInt(infoHote.hoteId), bookingDate, repasDate, Appli.Self, usageRepas, ListeBornes) Then
                            sError &= String.Format("{0} {1} : " & "Erreur lors de l'insertion d'une réservation :", infoHote.hoteNom, infoHote.hotePrenom) & vbNewLine
                            sError &= BDD.ErrorMessage & vbNewLine
                            result.erreurReserv += 1
                            Continue For
                        End If

                        ' Each booking that was added is recorded as an event on the host's
                        ' record.
                        Evenement.SetEvenFiche(CLng(infoHote.hoteId), Acte.Reservation, "Réservation par Internet pour le " & repasDate.ToShortDateString)

                        result.totalReserv += 1
                    Next
                End If

                ' The summary line is added once per transaction, using the running total of the
                ' batch.
                If result.totalReserv = 0 Then
                    result.message &= "Aucune réservation ajoutée." & vbNewLine
                Else
                    result.message &= result.totalReserv & " réservation(s) ajoutée(s)." & vbNewLine
                End If

                ' Cancellations with an unknown usage, a date that does not parse or an internal
                ' code that does not match are skipped without a message.
                If transaction.undo IsNot Nothing AndAlso transaction.undo.detail IsNot Nothing Then
                    For Each detail As AdoriaClientWS.Reserv.stageDetail In transaction.undo.detail
                        If detail.internalCode = "1" OrElse detail.internalCode = "2" OrElse detail.internalCode = "3" OrElse detail.internalCode = "4" OrElse detail.internalCode = "5" Then
                            Dim usageRepas As Usage = CType(CInt(detail.internalCode), Usage)
                            Dim repasDate As String
                            If IsDate(detail.extraInformation) Then
                                repasDate = CStr(CDate(detail.extraInformation))
                                Dim infoHote As New infosHote
                                If IsCodeInterneOk(detail.recipient.internalCode1, listEtab, infoHote) Then
                                    ' Unlike bookings, cancellations are not checked against the
                                    ' host table, the meal plan or the calendar before being
                                    ' deleted.
                                    If Not Reserv.DeletePassage(CInt(infoHote.hoteId), CDate(repasDate), Appli.Self, usageRepas) Then
                                        sError &= String.Format("Erreur lors de la suppression d'une réservation sur les hôtes: hoteId={0}", infoHote.hoteId) & vbNewLine
                                        sError &= BDD.ErrorMessage & vbNewLine
                                        Continue For
                                    End If
                                    Evenement.SetEvenFiche(CLng(infoHote.hoteId), Acte.Reservation, "Suppression de la réservation par Internet du " & repasDate)
                                    result.supprimeReserv += 1
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            If result.supprimeReserv > 0 Then
                result.message &= result.supprimeReserv & " réservation(s) supprimée(s)."
            End If
            ' The transaction is finished before the collected errors are checked. A non-empty
            ' sError then makes the call fail through the Catch with sError as its message.
            Data.FinirTransaction(True)

            If sError.Length > 0 Then
                Throw New Exception(sError)
            End If
            Return True
        Catch ex As Exception
            ' sError is replaced by the exception text, and the counters in result keep what was
            ' reached.
            sError = ex.Message
            Data.AnnulerTransaction(True)
            Return False
        End Try
    End Function

    Public Shared Sub UpdateDateDataEnvoye(data As AdoriaClientWS.Hote.postMessage)
        Dim sSql As String
        Dim listeIds As String = ""

        ' Walks the establishment, division and host levels of a message built by GetHistoHote.
        For Each etab As AdoriaClientWS.Hote.level In data.data
            For Each divis As AdoriaClientWS.Hote.level In etab.childsLevel
                For Each level As AdoriaClientWS.Hote.level In divis.childsLevel
                    Dim splitted = level.internalCode1.Split("."c)
                    ' Internal codes with fewer than three parts are ignored, so only host levels
                    ' with a complete code give an id.
                    If splitted.Length >= 3 Then
                        'POUR TALSAVO : on utilise le format "{0}.{1}.{2}" où 0:code Collectivité, 1:Num carte , 2:Hote_Id
                        If listeIds.Length > 0 Then listeIds &= ","
                        listeIds &= splitted(2)
                    End If
                Next
            Next
        Next

        If listeIds.Length > 0 Then
            sSql = " UPDATE COL_TalsavoHote SET TalsavoHote_DateDataEnvoye = Now()"
            ' Only hosts never stamped get the current time, so the date of the first export is
            ' kept.
            sSql &= " WHERE TalsavoHote_DateDataEnvoye IS NULL"
            sSql &= " AND Hote_Id IN (" & listeIds & ");"

            If Not BDD.ExecuteUpdate(sSql) Then
                Throw New Exception(BDD.ErrorMessage)
            End If
        End If
    End Sub

    ''' <summary>
    ''' With -1, every Talsavo configuration's document number is incremented; otherwise only that
    ''' establishment's.
    ''' </summary>
    Public Shared Sub UpdateNumDocument(etabId As Integer)
        Dim sSql As String = ""

        ' Without an establishment the UPDATE has no WHERE clause. Otherwise it is joined to
        ' COL_EtabConfig and limited to that establishment.
        sSql = " UPDATE COL_TalsavoConfig SET TalsavoConfig_NumDocument = (TalsavoConfig_NumDocument + 1)"
        If etabId <> -1 Then
            sSql &= " FROM COL_EtabConfig"
            sSql &= "   WHERE COL_TalsavoConfig.EtabConfig_Id = COL_EtabConfig.EtabConfig_Id"
            sSql &= " AND Etab_Id = " & etabId
        End If
        sSql &= ";"

        If Not BDD.ExecuteUpdate(sSql) Then
            Throw New Exception(BDD.ErrorMessage)
        End If
    End Sub

#Region "Functions"

    Private Shared Function GetCodeInterneEtab(etabId As Integer) As Object
        ' Establishment code sent to Adoria, built as code2p5 and Etab_Id separated by a dot. The
        ' caller converts the Object result with CStr.
        Return ListEtabConfig(etabId).EtabInfos_Code_2p5 & "." & etabId.ToString
    End Function

    Private Shared Function GetComptesTransactions(hoteId As Integer, compteId As Integer) As AdoriaClientWS.Hote.TransactionLog()
        Dim listCpt As New List(Of AdoriaClientWS.Hote.TransactionLog)
        Dim sSql As String
        Dim dsHisto As New DataSet
        ' Despite its name, the lower bound is today at 00:00:01, so only today's journal lines
        ' are sent.
        Dim dtDepuis15Jours As Date = New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day, 0, 0, 1)

        sSql = " SELECT Journal_Piece, Journal_Mnt_Debit, Journal_Mnt_Credit, Journal_Detail, Journal_Date_Heure_Action "
        sSql &= " FROM TSC_Journal"
        sSql &= " WHERE Hote_Id = " & hoteId
        sSql &= " AND Journal_Date_Heure_Action >=  " & Convert.ToDateBDD(dtDepuis15Jours)

        If Not IsDBNull(compteId) Then
            sSql &= " AND Compte_Id = " & compteId
        End If

        If Not BDD.ExecuteSelect(sSql, "Histo", dsHisto) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        For Each row As DataRow In dsHisto.Tables(0).Rows
            Dim transactionLog As New AdoriaClientWS.Hote.TransactionLog

            ' Debits are sent as negative amounts and credits as positive ones, in units, for
            ' example a debit of 350 cents becomes -3.50. When a line has both, the credit set
            ' next replaces the debit.
            If Not IsDBNull(row("Journal_Mnt_Debit")) Then
                transactionLog.Amount = CDec((0 - CInt(row("Journal_Mnt_Debit"))) / 100)
                transactionLog.AmountSpecified = True
            End If

            If Not IsDBNull(row("Journal_Mnt_Credit")) Then
                transactionLog.Amount = CDec(CInt(row("Journal_Mnt_Credit")) / 100)
                transactionLog.AmountSpecified = True
            End If

            If Not IsDBNull(row("Journal_Piece")) Then
                transactionLog.BillNumber = row("Journal_Piece").ToString()
            End If

            If Not IsDBNull(row("Journal_Date_Heure_Action")) Then
                Dim date2 As Date = CDate(row("Journal_Date_Heure_Action"))
                transactionLog.TransactionDate = date2
                transactionLog.TransactionDateSpecified = True
            End If

            ' A null detail becomes an empty comment.
            transactionLog.Comment = CType(Convert.SiDbNull(row("Journal_Detail"), Convert.RetourDbNull.ChaineVide), String)
            listCpt.Add(transactionLog)
        Next

        Return listCpt.ToArray
    End Function

    Private Shared Function GetTarifResources(rowTarifs() As DataRow) As AdoriaClientWS.Hote.resource()
        Dim listeRessources As New List(Of AdoriaClientWS.Hote.resource)

        ' A host without any lunch tariff gets one zero-priced resource for each usage in the
        ' application's usage list, so every usage is still sent.
        If rowTarifs.Length = 0 Then
            For Each item As Infragistics.Win.ValueListItem In Liste.ListeUsage(Appli.Self).ValueListItems

                Dim resource As New AdoriaClientWS.Hote.resource

                resource.internalCode = item.DataValue.ToString
                resource.price = 0
                resource.priceSpecified = True
                listeRessources.Add(resource)
            Next
        Else
            For Each rowTarif As DataRow In rowTarifs

                Dim resource As New AdoriaClientWS.Hote.resource

                resource.internalCode = CStr(rowTarif("Prix_Usage"))
                ' One resource per tariff row, coded by usage. A price of 420 cents becomes 4.20,
                ' and a null price becomes 0.
                resource.price = CDec(Convert.SiDbNull(rowTarif("Prix_Repas"), Convert.RetourDbNull.Zero) / 100)
                resource.priceSpecified = True
                listeRessources.Add(resource)

            Next
        End If

        Return listeRessources.ToArray
    End Function

    Private Shared Function GetDateUsage(usageRepas As Usage, dateJour As Date, debut As Boolean) As Date
        Dim datetimeDebutUsage As Date

        ' Returns today's configured start or end time of the meal, with seconds set to zero. Any
        ' usage not listed, lunch included, uses the lunch times.
        Select Case usageRepas
            Case Usage.Petit_Dejeuner
                If debut Then
                    datetimeDebutUsage = New Date(dateJour.Year, dateJour.Month, dateJour.Day, ConfigGeneral.Config_Pdj_Debut.Hour, ConfigGeneral.Config_Pdj_Debut.Minute, 0)
                Else
                    datetimeDebutUsage = New Date(dateJour.Year, dateJour.Month, dateJour.Day, ConfigGeneral.Config_Pdj_Fin.Hour, ConfigGeneral.Config_Pdj_Fin.Minute, 0)
                End If
            Case Usage.Collation
                If debut Then
                    datetimeDebutUsage = New Date(dateJour.Year, dateJour.Month, dateJour.Day, ConfigGeneral.Config_Coll_Debut.Hour, ConfigGeneral.Config_Coll_Debut.Minute, 0)
                Else
                    datetimeDebutUsage = New Date(dateJour.Year, dateJour.Month, dateJour.Day, ConfigGeneral.Config_Coll_Fin.Hour, ConfigGeneral.Config_Coll_Fin.Minute, 0)
                End If
            Case Usage.Gouter
                If debut Then
                    datetimeDebutUsage = New Date(dateJour.Year, dateJour.Month, dateJour.Day, ConfigGeneral.Config_Gout_Debut.Hour, ConfigGeneral.Config_Gout_Debut.Minute, 0)
                Else
                    datetimeDebutUsage = New Date(dateJour.Year, dateJour.Month, dateJour.Day, ConfigGeneral.Config_Gout_Fin.Hour, ConfigGeneral.Config_Gout_Fin.Minute, 0)
                End If
            Case Usage.Diner
                If debut Then
                    datetimeDebutUsage = New Date(dateJour.Year, dateJour.Month, dateJour.Day, ConfigGeneral.Config_Din_Debut.Hour, ConfigGeneral.Config_Din_Debut.Minute, 0)
                Else
                    datetimeDebutUsage = New Date(dateJour.Year, dateJour.Month, dateJour.Day, ConfigGeneral.Config_Din_Fin.Hour, ConfigGeneral.Config_Din_Fin.Minute, 0)
                End If
            Case Else  'Usage Déjeuner
                If debut Then
                    datetimeDebutUsage = New Date(dateJour.Year, dateJour.Month, dateJour.Day, ConfigGeneral.Config_Dej_Debut.Hour, ConfigGeneral.Config_Dej_Debut.Minute, 0)
                Else
                    datetimeDebutUsage = New Date(dateJour.Year, dateJour.Month, dateJour.Day, ConfigGeneral.Config_Dej_Fin.Hour, ConfigGeneral.Config_Dej_Fin.Minute, 0)
                End If
        End Select

        Return datetimeDebutUsage
    End Function

    Private Shared Function GetHotes() As DataTable
        Dim sSql As String
        Dim Ds As New DataSet

        ' Unlike the export query, there is no establishment filter and no check of deleted,
        ' hidden or blocked hosts. Only the card, the Talsavo host row and the outgoing division
        ' are checked.
        sSql = " SELECT TSF_Hote.Etab_Id, TSF_Hote.Hote_Id, Hote_Carte, Hote_Elenom, Hote_Elepre, TalsavoHote_Reserv"
        sSql &= " FROM TSF_Hote"
        sSql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        sSql &= "   INNER JOIN COL_TalsavoHote ON TSF_Hote.Hote_Id = COL_TalsavoHote.Hote_Id"
        sSql &= " WHERE Hote_Carte <> 0 "
        sSql &= vbTab & "AND ((TSF_Hote.Division_Id IS NOT Null "
        sSql &= vbTab & vbTab & vbTab & "AND TSF_Division.Division_Sortante = False) "
        sSql &= vbTab & vbTab & "OR TSF_Hote.Division_Id IS Null)"

        If Not BDD.ExecuteSelect(sSql, "Hotes", Ds) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        Return Ds.Tables(0)
    End Function

    Private Shared Function IsCodeInterneOk(sCodeInterne As String, lstEtabId As String, ByRef infos As infosHote) As Boolean
        ' infos is filled with the three parts as soon as they are split, even when the code is
        ' later rejected.
        If IsNothing(infos) Then infos = New infosHote

        Dim listeCodeInterne = sCodeInterne.Split("."c)
        If listeCodeInterne.Length >= 3 Then
            infos.code2p5 = listeCodeInterne(0)
            infos.numCarte = listeCodeInterne(1)
            infos.hoteId = listeCodeInterne(2)

            ' Each of the three parts must parse as an Integer. The parsed values are thrown away
            ' and the original strings are kept.
            If Not Integer.TryParse(infos.code2p5, Nothing) OrElse Not Integer.TryParse(infos.numCarte, Nothing) OrElse Not Integer.TryParse(infos.hoteId, Nothing) Then
                Return False
            End If
        Else
            Return False
        End If


        ' lstEtabId is a comma-separated list of establishment ids. The code is accepted when its
        ' first part equals, as a string, the code2p5 of one of those establishments.
        Dim listeEtabId = lstEtabId.Split(","c)
        For Each sEtabId As String In listeEtabId
            If ListEtabConfig(CInt(sEtabId)).EtabInfos_Code_2p5 = infos.code2p5 Then
                Return True
            End If
        Next
        Return False
    End Function
#End Region

#End Region

End Class
