' Prepares host data for a remote service and records what comes back from it in the database. The
' constructor loads the authorised hosts into `_dsHotes` (with the per-establishment dates in
' `_dtLastBFM`) and, for a positive establishment, the hosts of other establishments. Nearly every
' later method reads those cached rows rather than querying again. `GetHoteHisto` drives the
' outgoing path: it computes all account balances once, then per host builds a HOTE with
' `GetHoteInfos` and a journal history with `GetHistorique`, raising `ProgressAvancement` as it
' goes. `InsererEncaiss` drives the incoming path: it checks the payment, resolves the accounts to
' credit, inserts through `Journal.InsertEncaiss` and logs each credit with `LogTransaction`. The
' field `_Hote_Id` is both a query filter and the key for the `Array.Find` predicates, so loops
' that search by host overwrite it.
Imports System.Resources
Imports VELRELIA.[Global]
Imports VELRELIA.Conversion
Imports VELRELIA.EspaceNum.ServiceClient

Friend Class ConfigHote


    ''' <summary>
    ''' Resource managers that turn stored codes into labels: modes for the SQL CASE in
    ''' `SelectHotesAutoriseServices`, acts for history labels, applications for the payment log
    ''' label, and surcharges for history rows.
    ''' </summary>
    Private rmMode As New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmActe As New System.Resources.ResourceManager("VELRELIA.Ressources.Acte", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmAppli As New System.Resources.ResourceManager("VELRELIA.Ressources.Appli", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMajoration As New System.Resources.ResourceManager("VELRELIA.Ressources.Majoration", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' A value of -1 drops the establishment filter from the host and balance queries; only a value
    ''' above 0 also loads the hosts of other establishments.
    ''' </summary>
    Private _Etab_Id As Integer = 0
    ''' <summary>
    ''' When above 0 at construction it restricts the host and balance queries to that host.
    ''' Afterwards it is reused as the search key of `FindHote` and `FindHoteHisto` and is
    ''' overwritten by the loops in `GetHoteHisto` and `SplitHoteHistoList`.
    ''' </summary>
    Private _Hote_Id As Integer = 0
    ''' <summary>
    ''' Per establishment, the date returned by `GetLastDateBFM`; `InsererEncaiss` moves any earlier
    ''' payment date forward to it.
    ''' </summary>
    Private _dtLastBFM As Dictionary(Of Integer, Date)
    ''' <summary>
    ''' Authorised hosts loaded once by `SelectHotesAutoriseServices`; table 0 is searched with
    ''' `Select("Hote_Id = ...")` and also supplies `Compte_Id4`, the mails, the login and the mode
    ''' of each host.
    ''' </summary>
    Private _dsHotes As DataSet
    ''' <summary>
    ''' Only filled when `_Etab_Id &gt; 0`, which is why `HoteExists` checks that condition before
    ''' reading it.
    ''' </summary>
    Private _dsHotesAutresEtab As DataSet
    ''' <summary>
    ''' Set to the application of the last application-linked balance row read by
    ''' `GetSoldeTousComptes`; `AppliExists` compares against it.
    ''' </summary>
    Private _AppliIdOrig As Integer

    ''' <summary>
    ''' Number of days of history sent when the service gives no usable last sync date.
    ''' </summary>
    Private Const NB_JOURS_HISTO As Integer = 10

    ''' <summary>
    ''' Built lazily by `InitListComptes` on the first valid payment. It maps an account id to its
    ''' "label - assignment" text and an application, which starts at -1 and is set when a payment
    ''' line names that application.
    ''' </summary>
    Private listComptes As Dictionary(Of Integer, CompteAppli)

    ''' <summary>
    ''' Outcome of `InsererEncaiss`; `DejaInsere` comes from `IsPaiementValide` when the payment id
    ''' is already recorded in TSC_JournalEncaiss.
    ''' </summary>
    Public Enum EtatEncaissement
        DejaInsere
        Valide
        Refuse
        HoteNonTrouve
        ErreurSurAjout
    End Enum

    Public Delegate Sub ProgressEventHandler(ByVal sender As Object, ByVal e As IO.ProgressEventArgs)

    ''' <summary>
    ''' Raised through `OnProgress`, once before and once per host during `GetHoteHisto`.
    ''' </summary>
    Public Event ProgressAvancement As ProgressEventHandler

    ''' <summary>
    ''' A host id of 0 means no host filter, so every authorised host of the establishment is
    ''' loaded.
    ''' </summary>
    Sub New(ByVal Etab_Id As Integer)
        Me.New(Etab_Id, 0)
    End Sub

    ''' <summary>
    ''' The ids must be stored before the selects because the queries read `_Etab_Id` and
    ''' `_Hote_Id`. Either select throws on a database error, so a failed load never yields an
    ''' instance.
    ''' </summary>
    Sub New(ByVal Etab_Id As Integer, ByVal Hote_Id As Integer)
        _Hote_Id = Hote_Id
        _Etab_Id = Etab_Id
        SelectHotesAutoriseServices()
        If _Etab_Id > 0 Then
            SelectHotesAutresEtablissements()
        End If
    End Sub


    ''' <summary>
    ''' Predicate for `Array.Find`; the caller must set `_Hote_Id` to the wanted host first, since
    ''' the predicate has no other way to receive it.
    ''' </summary>
    Private Function FindHote(p As ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I) As Boolean
        Return p.Key = _Hote_Id
    End Function

    Private Function FindHotePaiement(p As PAIEMENT) As Boolean
        Return p.HoteIdOrig = _Hote_Id
    End Function

    ''' <summary>
    ''' Same pattern as `FindHote`, matching a history entry by the id of its host against
    ''' `_Hote_Id`.
    ''' </summary>
    Private Function FindHoteHisto(p As HOTE_HISTORIQUE) As Boolean
        Return p.hote.HoteIdOrig = _Hote_Id
    End Function

    'Retourne l'historique des hôtes passés en paramètre
    Private Function GetHistorique(ByVal Hote_Id As Integer, ByVal DateDernSynchro As Date, ByVal Compte_Id4 As Integer) As HISTORIQUE()
        ' One query returns the journal lines of the listed acts dated on or after
        ' `DateDernSynchro`. It keeps lines with no account, or on accounts whose assignment
        ' starts with 4 and have no application, and skips lines with a `Jet_Id` or an `Aide_Id`.
        ' A `Hote_Id` of -1 removes the host filter. Each row becomes one HISTORIQUE with a label
        ' built from the act and payment method.
        Dim tabActeLib As String
        Dim ds As New DataSet
        Dim lstHisto As List(Of HISTORIQUE)
        Dim SQL As String

        ' on liste les actes à prendre en compte
        Dim lstActes As New List(Of String)
        ' This list feeds both the CASE that labels the acts and the IN filter, so adding a code
        ' here both selects its lines and gives them a label.
        lstActes.Add(CStr(1006))
        lstActes.Add(CStr(1008))
        lstActes.Add(CStr(1001))
        lstActes.Add(CStr(1104))
        lstActes.Add(CStr(1003))
        lstActes.Add(CStr(1002))
        lstActes.Add(CStr(1004))
        lstActes.Add(CStr(1014))
        SQL = "SELECT DISTINCT J1.Journal_Detail, J1.Compte_Id, CAST(J1.Journal_Num_Serie As varchar) As Journal_Num_Serie,"
        SQL &= " J1.Journal_Date_Heure_Action, J1.Hote_Id, TSF_Hote.Etab_Id, J1.Journal_Id, J1.Journal_Piece, "
        SQL &= " Compte_Lib, Journal_Majoration, "
        SQL &= " J1.Journal_Mnt_Debit, "
        SQL &= " J1.Journal_Mnt_Credit, "
        ' The subquery takes the payment-method abbreviation from any line of the same piece on an
        ' account whose assignment starts with 5. COALESCE turns "none found" into '', so the
        ' later `Trim` and `ToLower` never meet DBNull.
        SQL &= " COALESCE("
        SQL &= "   (SELECT moypaiement_abreviation FROM TSC_Journal "
        SQL &= "     INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        SQL &= "     INNER JOIN TSC_MoyPaiement ON TSC_Compte.Compte_Id = TSC_MoyPaiement.Compte_Id "
        SQL &= "   WHERE TSC_Compte.Compte_Cpt_Affect LIKE '5%' AND"
        SQL &= "     TSC_Journal.Journal_Piece = J1.Journal_Piece Limit 1)"
        SQL &= " , '') As Moypaiement_Abreviation, "
        SQL &= " CASE J1.Journal_Acte"
        For Each acte As String In lstActes
            ' Each act code becomes a WHEN branch whose label comes from `rmActe` and is quoted by
            ' `Convert.ToTxtBDD`.
            SQL &= " WHEN " & acte & " THEN " & Convert.ToTxtBDD(rmActe.GetString(acte))
        Next
        SQL &= vbTab & "END AS Journal_Acte_Lib, Journal_Acte "
        SQL &= " FROM TSC_Journal AS J1 "
        SQL &= "   INNER JOIN TSF_Hote ON J1.Hote_Id = TSF_Hote.Hote_Id "
        SQL &= "   LEFT JOIN TSC_Compte AS C1 ON J1.Compte_Id = C1.Compte_Id "
        SQL &= "   LEFT JOIN TSC_MoyPaiement ON C1.Compte_Id = TSC_MoyPaiement.Compte_Id "
        SQL &= "   LEFT JOIN TSC_JournalEncaiss ON J1.Journal_Id = TSC_JournalEncaiss.Journal_Id "
        ' The parentheses keep the OR inside the account condition, so the `Jet_Id`, host, act,
        ' date and `Aide_Id` filters apply to both branches.
        SQL &= " WHERE ((C1.Compte_Cpt_Affect LIKE '4%' "
        SQL &= " AND C1.Appli_Id IS NULL) OR J1.Compte_Id IS NULL)"
        SQL &= " AND J1.Jet_Id IS NULL"
        If Hote_Id <> -1 Then
            SQL &= " AND J1.Hote_Id = " & Hote_Id
        End If
        SQL &= " AND J1.Journal_Acte IN (" & String.Join(",", lstActes.ToArray) & ")"
        SQL &= " AND J1.Journal_Date_Heure >= " & Convert.ToDateBDD(CStr(DateDernSynchro))
        SQL &= " AND J1.Aide_Id IS NULL"
        ' Chronological order, so the returned array is in action-date order with lines of the
        ' same instant grouped by host and piece.
        SQL &= " ORDER BY Journal_Date_Heure_Action, J1.Hote_Id, Journal_Id, Journal_Piece "
        ' The exception propagates to `GetHoteHisto`, which logs it for that host and moves on.
        If Not BDD.ExecuteSelect(SQL, "ExtraitCompte", ds) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        lstHisto = New List(Of HISTORIQUE)
        For Each Row As DataRow In ds.Tables(0).Rows
            Dim histo As New HISTORIQUE
            histo.HistoDate = CDate(Row("Journal_Date_Heure_Action"))
            histo.HistoDateSpecified = True
            ' A line without a piece gets no original id and a forced debit of 0; the debit is
            ' only read from the row when a piece exists.
            If IsDBNull(Row("Journal_Piece")) Then
                histo.HistoIdOrig = Nothing
                histo.HistoDebit = 0
            Else
                histo.HistoIdOrig = CInt(Row("Journal_Piece"))
                histo.HistoDebit = IIf(IsDBNull(Row("Journal_Mnt_Debit")), Nothing, Row("Journal_Mnt_Debit"))
            End If
            If Not IsDBNull(Row("Journal_Num_Serie")) Then
                histo.HistoNumSerie = CStr(Row("Journal_Num_Serie"))
            End If
            histo.HistoIdOrigSpecified = True
            ' Base label is "act label" + space + trimmed abbreviation; with no abbreviation this
            ' leaves a trailing space.
            tabActeLib = String.Format("{0} {1}", Row("Journal_Acte_Lib"), Row("MoyPaiement_Abreviation").ToString.Trim)
            ' For act 1001, a "web" abbreviation (trimmed, case-insensitive) appends the
            ' synchronised account label from `GetLibCompteWeb` when it is non-empty. Otherwise a
            ' non-empty account label is appended in parentheses.
            If CInt(Row("Journal_Acte")) = 1001 Then
                If Row("MoyPaiement_Abreviation").ToString.Trim.ToLower = "web" Then
                    Dim sCompte As String = Me.GetLibCompteWeb(CInt(Row("Compte_Id")), CInt(Row("Etab_Id")))
                    If sCompte.Length > 0 Then
                        tabActeLib &= " (" & sCompte & ")"
                    End If
                ElseIf SiDbNull(Row("Compte_Lib"), 1) <> "" AndAlso Row("Compte_Lib").ToString.Length > 0 Then
                    tabActeLib &= " (" & Row("Compte_Lib").ToString.Trim & ")"
                End If
            ElseIf CInt(Row("Journal_Acte")) = 1014 Then
                If Not IsDBNull(Row("Journal_Majoration")) Then
                    tabActeLib = "Majo. (" & rmMajoration.GetString(CStr(Row("Journal_Majoration"))) & ")"
                End If
            ElseIf CInt(Row("Journal_Acte")) = 1004 Then
                tabActeLib = "Virement interne"
                If Not IsDBNull(Row("Journal_Detail")) AndAlso Row("Journal_Detail").ToString <> "" Then
                    tabActeLib = Row("Journal_Detail")
                End If
            End If

            ' Caps the label at 100 characters. For example, a 130-character label keeps its first
            ' 98 characters plus "..", which gives exactly 100.
            If tabActeLib.Length > 100 Then
                tabActeLib = tabActeLib.Substring(0, 98) & ".."
            End If
            histo.HistoDetail = tabActeLib
            histo.HistoDebitSpecified = True
            ' A null credit becomes Nothing, while the Specified flag is still set to True.
            histo.HistoCredit = IIf(IsDBNull(Row("Journal_Mnt_Credit")), Nothing, Row("Journal_Mnt_Credit"))
            histo.HistoCreditSpecified = True
            lstHisto.Add(histo)
        Next
        Return lstHisto.ToArray
    End Function

    ''' <summary>
    ''' Converter used by `UpdateHoteLogin` to turn the service's host array into an array of ids.
    ''' </summary>
    Private Function GetHoteIdHs(Hote As ServiceClient.HOTE) As Integer
        Return Hote.HoteIdOrig
    End Function

    'Retourne les informations de l'hôte passé en paramètre
    Public Function GetHoteInfos(ByVal Hote_Id As Integer, ByVal SoldeParHote As Dictionary(Of Integer, List(Of COMPTESOLDE))) As ServiceClient.HOTE
        ' Returns Nothing when no hosts are loaded, when the host is not in `_dsHotes` (this case
        ' is logged), or when no mail address is enabled and non-empty. A host without a usable
        ' mail is therefore never sent by `GetHoteHisto`.
        Dim isReservEtabSoldeNeg As Boolean
        Dim isReservSoldeInsuffisant As Boolean
        If Not _dsHotes Is Nothing Then
            Dim rows As DataRow() = _dsHotes.Tables(0).Select("Hote_Id = " & Hote_Id)
            If rows.Length > 0 Then
                Dim hote As New ServiceClient.HOTE
                Dim mode As [Global].Mode
                Dim HoteCasParticulier As Boolean
                isReservEtabSoldeNeg = False
                isReservSoldeInsuffisant = False

                mode = rows(0)("Hote_Mode")
                hote.HoteDivision = rows(0)("Division_Divcod")
                ' GESTION DES MAILS A ENVOYER
                Dim liste As New List(Of String)
                ' `MailSortant` is read as a bit mask, and each `TypeMail` bit enables one
                ' address; an address is kept only if it is not ''. The select uses COALESCE so
                ' these comparisons never meet DBNull. For example, with only the main bit set and
                ' an empty `Mail1`, the list stays empty and the method returns Nothing.
                Dim mailSort As Integer = CInt(ListParametre("MailSortant").Parametre_Valeur)
                If IsBitTrue(mailSort, [Global].TypeMail.Facture_Mail_Principal) _
                  AndAlso rows(0)("HoteInfos_Mail1") <> "" Then
                    liste.Add(rows(0)("HoteInfos_Mail1"))
                End If
                If IsBitTrue(mailSort, [Global].TypeMail.Facture_Mail_Secondaire) _
                  AndAlso rows(0)("HoteInfos_Mail2") <> "" Then
                    liste.Add(rows(0)("HoteInfos_Mail2"))
                End If
                If IsBitTrue(mailSort, [Global].TypeMail.Facture_Mail_Secondaire_bis) _
                  AndAlso rows(0)("HoteInfos_Mail2_Bis") <> "" Then
                    liste.Add(rows(0)("HoteInfos_Mail2_Bis"))
                End If
                If liste.Count = 0 Then
                    Return Nothing
                End If
                hote.HoteEmailService = String.Join(",", liste.ToArray)
                hote.HoteIdOrig = rows(0)("Hote_Id")
                hote.HoteIdOrigSpecified = True
                hote.HoteLoginService = rows(0)("HoteEspaceNum_Login")
                hote.HoteMdpService = rows(0)("HoteEspaceNum_Pwd")
                hote.HoteMode = rows(0)("Hote_Mode_Lib")
                hote.HoteNom = rows(0)("Hote_Elenom")
                hote.HotePrenom = rows(0)("Hote_Elepre")
                ' `GetTarif` fills `total` for one lunch of the yearly meal application. The price
                ' sent is that total minus the host's lunch aid, floored at 0. For example, a
                ' total of 450 with aid of 100 gives 350, and aid of 500 gives 0.
                Dim total As Integer = 0
                GetTarif(CInt(rows(0)("Hote_Id")), [Global].Appli.RepasAnnuel, [Global].Usage.Dejeuner, 1, total)
                If total > 0 Then
                    hote.HotePrixDej = Math.Max(total - GetTotalAide(Hote_Id, [Global].Usage.Dejeuner), 0)
                Else
                    hote.HotePrixDej = 0
                End If
                hote.HotePrixDejSpecified = True
                hote.HoteQualite = rows(0)("Regime_Lib")
                ' Balances come from the dictionary built once by `GetSoldeTousComptes()`; a host
                ' with no entry gets an empty array.
                hote.HoteComptesSoldes = GetSoldeTousComptes(Hote_Id, SoldeParHote).ToArray
                hote.EtabId = rows(0)("Etab_Id")
                hote.EtabIdSpecified = True
                hote.HoteEleCom = rows(0)("Hote_Elecom")
                hote.HoteEleComSpecified = True
                HoteCasParticulier = CBool(rows(0)("Hote_Cas_Particulier"))

                isReservEtabSoldeNeg = IsReservEtabSoldeNegatif(hote.EtabId, hote.HoteEleCom)
                isReservSoldeInsuffisant = Reserv.IsReservSoldeInsuffisant(ToInt(rows(0)("hoteprofil_reserve")))

                ' Reservation with an insufficient balance is allowed if any one of the three
                ' conditions holds; otherwise the flag and its Specified marker stay unset.
                If (HoteCasParticulier) OrElse (isReservEtabSoldeNeg) OrElse (isReservSoldeInsuffisant) Then
                    hote.HoteAutoriseReservSoldeIns = True
                    hote.HoteAutoriseReservSoldeInsSpecified = True
                End If

                hote.HoteProfilForfaitModule = ToInt(rows(0)("HoteProfil_Forfait_Module"))
                hote.HoteProfilForfaitModuleSpecified = True

                Return hote
            Else
                Log.LogSynchroOnLine("Fiche non trouvée dans TS (Hote_Id=" & Hote_Id & ")", True, MessageBoxIcon.Error)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Looks up the synchronised label for an account in the establishment. It first matches the
    ''' account id directly, then falls back to the application found by `GetCompteAppli` (or by
    ''' `GetCompteAffectAppli` when that is negative). It returns "" on query failure or no match,
    ''' and the caller appends only a non-empty result. The query runs once per matching history
    ''' row.
    ''' </summary>
    Private Function GetLibCompteWeb(ByVal CompteId As Integer, ByVal EtabId As Integer) As String
        Dim ds As New DataSet
        Dim SQL As String = " SELECT DISTINCT Compte_Id, Appli_Id, CompteSynchro_Lib "
        SQL &= " FROM INT_CompteSynchro"
        SQL &= " WHERE Etab_Id = " & EtabId
        If Not BDD.ExecuteSelect(SQL, "comptes", ds) Then
            Return ""
        End If
        If ds.Tables(0).Rows.Count > 0 Then
            Dim appli As Integer
            Dim tabRowCompte As DataRow()
            tabRowCompte = ds.Tables(0).Select(String.Format("Compte_Id={0}", CompteId))
            If tabRowCompte.Length > 0 Then
                Return tabRowCompte(0)("CompteSynchro_Lib")
            Else
                appli = GetCompteAppli(CompteId, EtabId)
                If appli < 0 Then
                    appli = GetCompteAffectAppli(CompteId, EtabId)
                End If
                If appli > 0 Then
                    tabRowCompte = ds.Tables(0).Select(String.Format("Appli_Id={0}", appli))
                    If tabRowCompte.Length > 0 Then
                        Return tabRowCompte(0)("CompteSynchro_Lib")
                    End If
                End If
            End If
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Sums the creance balances per host, limited to creances of the host's own establishment that
    ''' have notice detail and are not in litigation. On query failure it logs and returns an empty
    ''' dictionary, so balances are still sent, just without creance lines.
    ''' </summary>
    Private Function GetSoldeCreance() As Dictionary(Of Integer, Integer)
        Dim ds As New DataSet
        Dim retour As New Dictionary(Of Integer, Integer)
        Dim SQL As String
        SQL = "  SELECT TSF_Hote.Hote_Id, SUM(SoldeCreance) AS SoldeCreance "
        SQL &= vbTab & "FROM CreanceSolde "
        SQL &= "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = CreanceSolde.Creance_Id "
        SQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        SQL &= " WHERE TSF_Hote.Etab_Id = ELRETRA_Creance.Etab_Id "
        SQL &= "   AND Creance_Avis_Detail IS NOT NULL "
        SQL &= "   AND ELRETRA_Creance.Creance_Contentieux = False "
        SQL &= "   GROUP BY TSF_Hote.Hote_Id "
        If Not BDD.ExecuteSelect(SQL, "SoldeParHote", ds) Then
            Log.LogSynchroOnLine("(GetSoldeCreance) " & BDD.ErrorMessage, True, MessageBoxIcon.Error)
            Return retour
        End If
        If ds.Tables("SoldeParHote").Rows.Count > 0 Then
            Dim Row As DataRow
            Dim SoldeCreance As Integer
            Dim Hote_Id As Integer
            For Each Row In ds.Tables("SoldeParHote").Rows
                SoldeCreance = Row("SoldeCreance")
                Hote_Id = Row("Hote_Id")
                ' The `GROUP BY` gives one row per host; a repeated host would keep its first
                ' value.
                If Not retour.ContainsKey(Hote_Id) Then
                    ' Only debts are kept, and a positive or zero sum is stored as 0. For example,
                    ' -1200 stays -1200 and 300 becomes 0. `GetSoldeTousComptes` then drops the 0
                    ' because it requires a negative value.
                    SoldeCreance = IIf(SoldeCreance < 0, SoldeCreance, 0)
                    retour.Add(Hote_Id, SoldeCreance)
                End If
            Next
        End If
        Return retour
    End Function

    'Retourne la liste des soldes de compte à envoyer pour l'hôte passé en paramètre
    Private Function GetSoldeTousComptes(Hote_Id As Integer, ByVal SoldeParHote As Dictionary(Of Integer, List(Of COMPTESOLDE))) As List(Of COMPTESOLDE)
        If SoldeParHote IsNot Nothing AndAlso SoldeParHote.ContainsKey(Hote_Id) Then
            Return SoldeParHote(Hote_Id)
        End If
        Return New List(Of COMPTESOLDE)
    End Function

    'Retourne le solde de tous les comptes de tous les hôtes
    Private Function GetSoldeTousComptes() As Dictionary(Of Integer, List(Of COMPTESOLDE))
        Dim comptesolde As COMPTESOLDE
        Dim ds As New DataSet
        Dim oldHote_Id As Integer
        Dim compteList As List(Of COMPTESOLDE)
        Dim retour As New Dictionary(Of Integer, List(Of COMPTESOLDE))

        'On récupère le solde des créances à envoyer à chaque hote
        Dim soldeparhotecreance = GetSoldeCreance()

        Dim SQL As String = "SELECT TSC_HoteCompteSolde.Hote_Id, TSC_HoteCompteSolde.Compte_Id, HoteCompteSolde_Solde, CptAffect_Application, TSF_Hote.Etab_Id"
        SQL &= " FROM TSC_HoteCompteSolde "
        SQL &= "   INNER JOIN TSF_Hote ON TSC_HoteCompteSolde.Hote_Id = TSF_Hote.Hote_Id"
        SQL &= "   INNER JOIN INT_HoteEspaceNum ON TSF_Hote.Hote_id = INT_HoteEspaceNum.Hote_id"
        SQL &= "   INNER JOIN INT_EtabEspaceNum ON TSF_Hote.Etab_Id = INT_EtabEspaceNum.Etab_Id"
        SQL &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_ID "
        SQL &= "   LEFT JOIN TSC_CptAffect ON TSC_HoteCompteSolde.Compte_Id = TSC_CptAffect.Compte_Id AND TSC_CptAffect.Etab_Id = TSF_Hote.Etab_Id"
        SQL &= " WHERE"
        SQL &= " (HoteEspaceNum_AutorisePaiement = True OR HoteEspaceNum_AutoriseReserv = True)"
        SQL &= " AND (EtabEspaceNum_AutorisePaiement = True OR EtabEspaceNum_AutoriseReserv = True)"
        SQL &= " AND Hote_Supprime = False "
        SQL &= " AND Hote_Cache = False "
        SQL &= " AND Hote_Fiche_Bloque = False "
        If _Etab_Id <> -1 Then
            SQL &= " AND TSF_Hote.Etab_Id = " & _Etab_Id
        End If
        If _Hote_Id > 0 Then
            SQL &= " AND TSF_Hote.Hote_Id = " & _Hote_Id
        End If
        If CBool(ListParametre("UseStagiaire").Parametre_Valeur) = False Then
            SQL &= " AND Hote_Elecom <> " & Hote_EleCom.ENFANT_DU_PERSONNEL
        End If
        ' Keeps rows with no application, or whose application code as text ends with the digit
        ' the CASE picks for the host's `Hote_Elecom`. A value outside 0 to 3 makes the CASE NULL,
        ' and the LIKE then never matches.
        SQL &= " AND (CptAffect_Application IS NULL OR (CptAffect_Application::text like '%' || CASE Hote_Elecom WHEN 0 THEN '0' WHEN 1 THEN '2' WHEN 2 THEN '1' WHEN 3 THEN '3' END))"
        SQL &= vbTab & "AND ((TSF_Hote.Division_Id IS NOT Null "
        SQL &= vbTab & vbTab & vbTab & "AND TSF_Division.Division_Sortante = False) "
        SQL &= vbTab & vbTab & "OR TSF_Hote.Division_Id IS Null)"
        SQL &= " ORDER BY TSC_HoteCompteSolde.Hote_Id;"

        If Not BDD.ExecuteSelect(SQL, "SoldeParHote", ds) Then
            Log.LogSynchroOnLine("(GetListeHoteCompteSolde SoldeParHote) " & BDD.ErrorMessage, True, MessageBoxIcon.Error)
            Throw New Exception("Erreur lors du traitement des soldes")
        End If

        'Toutes les données n'ayant pas d'appli affecté
        SQL = "SELECT Compte_Id, Appli_Id, Etab_Id FROM INT_CompteSynchro;"
        If Not BDD.ExecuteSelect(SQL, "CompteSynchro", ds) Then
            Log.LogSynchroOnLine("(GetListeHoteCompteSolde CompteSynchro) " & BDD.ErrorMessage, True, MessageBoxIcon.Error)
            Throw New Exception("Erreur lors du traitement des soldes2")
        End If

        ' Starting from 0 makes the first row open a new list.
        oldHote_Id = 0
        compteList = Nothing

        For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
            Dim Row = ds.Tables(0).Rows(i)
            ' A new list starts only when the host id changes, which relies on the `ORDER BY
            ' Hote_Id`.
            If CInt(Row("Hote_Id")) <> oldHote_Id Then
                compteList = New List(Of COMPTESOLDE)
            End If
            comptesolde = New COMPTESOLDE

            comptesolde.CompteSoldeSolde = SiDbNull(Row("HoteCompteSolde_Solde"), 2)
            comptesolde.CompteSoldeSoldeSpecified = True

            ' An account-only row is sent only if the account is listed in INT_CompteSynchro and
            ' its balance is negative. For example, -500 is kept, while 0 or 200 is dropped.
            If IsDBNull(Row("CptAffect_Application")) AndAlso Not IsDBNull(Row("Compte_Id")) Then
                comptesolde.CompteIdOrig = Row("Compte_Id")
                comptesolde.CompteIdOrigSpecified = True
                If ds.Tables("CompteSynchro").Select(String.Format("Compte_Id={0}", comptesolde.CompteIdOrig.Value)).Length > 0 AndAlso comptesolde.CompteSoldeSolde < 0 Then
                    compteList.Add(comptesolde)
                End If
            Else
                ' An application-linked row is sent whatever its sign, as long as that application
                ' is synchronised for the host's establishment.
                comptesolde.AppliIdOrig = GetCompteAffectAppli(Row("CptAffect_Application"))
                comptesolde.AppliIdOrigSpecified = True
                _AppliIdOrig = comptesolde.AppliIdOrig.Value
                If ds.Tables("CompteSynchro").Select(String.Format("Appli_Id={0} AND Etab_Id={1}", comptesolde.AppliIdOrig.Value, Row("Etab_Id"))).Length > 0 Then
                    compteList.Add(comptesolde)
                End If
            End If
            ' This is the host's last row when it is the final row or the next row belongs to
            ' another host. There the creance line is appended (if negative and the creance
            ' application is synchronised for the establishment), and the list is stored only if
            ' it is not empty.
            If i = ds.Tables(0).Rows.Count - 1 OrElse CInt(ds.Tables(0).Rows(i + 1)("Hote_Id")) <> CInt(Row("Hote_Id")) Then
                If soldeparhotecreance.ContainsKey(Row("Hote_Id")) Then
                    comptesolde = New COMPTESOLDE
                    comptesolde.AppliIdOrig = [Global].Appli.Creance
                    comptesolde.AppliIdOrigSpecified = True
                    comptesolde.CompteSoldeSolde = soldeparhotecreance(Row("Hote_Id"))
                    comptesolde.CompteSoldeSoldeSpecified = True
                    If ds.Tables("CompteSynchro").Select(String.Format("Appli_Id={0} AND Etab_Id={1}", comptesolde.AppliIdOrig.Value, Row("Etab_Id"))).Length > 0 Then
                        If comptesolde.CompteSoldeSolde < 0 Then
                            compteList.Add(comptesolde)
                        End If
                    End If
                End If
                If compteList.Count > 0 Then
                    ' A host whose rows were not contiguous would form a second group; that group
                    ' is logged and not merged into the first.
                    If Not retour.ContainsKey(CInt(Row("Hote_Id"))) Then
                        retour.Add(CInt(Row("Hote_Id")), compteList)
                    Else
                        Log.LogSynchroOnLine("[GetSoldeTousComptes] SoldeTousComptes a déjà une entrée pour l'hôte n°" & CInt(Row("Hote_Id")), True, MessageBoxIcon.Error)
                    End If
                End If
            End If
            oldHote_Id = Row("Hote_Id")
        Next

        Return retour
    End Function


    ''' <summary>
    ''' Predicate comparing a balance's application with `_AppliIdOrig`, which must be set before
    ''' use.
    ''' </summary>
    Private Function AppliExists(cs As COMPTESOLDE) As Boolean
        Return cs.AppliIdOrig.Value = _AppliIdOrig
    End Function

    ''' <summary>
    ''' Maps every account whose assignment starts with 4 to "label - assignment", with application
    ''' -1. On query failure the dictionary stays empty, and `InsererEncaiss` then logs the
    ''' application label instead of account labels.
    ''' </summary>
    Private Sub InitListComptes()
        Dim ds As New DataSet
        listComptes = New Dictionary(Of Integer, CompteAppli)

        Dim SQL As String = " SELECT DISTINCT Compte_Id, Compte_Lib, Compte_Cpt_Affect"
        SQL &= " FROM TSC_Compte"
        SQL &= " WHERE Compte_Cpt_Affect LIKE '4%';"
        If Not BDD.ExecuteSelect(SQL, "comptes", ds) Then
            Exit Sub
        End If

        For Each Row As DataRow In ds.Tables(0).Rows
            listComptes.Add(Row("Compte_Id"), New CompteAppli(Row("Compte_Lib").ToString & " - " & Row("Compte_Cpt_Affect").ToString, -1))
        Next
    End Sub

    'Retourne True si tous les comptes de l'hôte sont synchronisés
    Public Function IsHoteEtabSynchronized(ByVal Hote_Id As Integer) As Boolean
        ' Reads the flag from the rows cached at construction, so updates written later by
        ' `UpdateHoteLogin` are not seen. Returns False when the host is absent (logged) or
        ' nothing is loaded.
        If Not _dsHotes Is Nothing Then
            Dim rows As DataRow() = _dsHotes.Tables(0).Select("Hote_Id = " & Hote_Id)
            If rows.Length > 0 Then
                Return rows(0)("HoteEspaceNum_EtabSynchronise")
            Else
                Log.LogSynchroOnLine("Fiche non trouvée dans TS (Hote_Id=" & Hote_Id & ")", True, MessageBoxIcon.Error)
            End If
        End If
        Return False
    End Function

    'Retourne True si le paiement existe déjà dans la BDD
    Private Function IsPaiementExists(ByVal Paiement_Id As Integer) As Boolean
        ' A failed query returns True, so a payment that cannot be checked is treated as already
        ' inserted rather than inserted twice.
        Dim ds As New DataSet
        Dim SQL As String = " SELECT JournalEncaiss_PaiementService_Id"
        SQL &= vbTab & "FROM TSC_JournalEncaiss"
        SQL &= " WHERE JournalEncaiss_PaiementService_Id = " & Paiement_Id
        If Not BDD.ExecuteSelect(SQL, "Paiement", ds) Then
            Return True
        End If
        Return ds.Tables(0).Rows.Count > 0
    End Function

    ''' <summary>
    ''' The duplicate check comes first. The status is then compared case-insensitively: "OK" is
    ''' valid, "ANNULE" and "REFUSE" are refused, and "INIT" and unknown statuses (logged) fall
    ''' through to `Refuse`.
    ''' </summary>
    Private Function IsPaiementValide(p As PAIEMENT) As EtatEncaissement
        If IsPaiementExists(p.PaiementId) Then
            LogTransaction("Le paiement à déjà été inséré dans TS", p)
            Return EtatEncaissement.DejaInsere
        End If
        Select Case p.PaiementStatut.ToUpper
            Case "INIT"
                'Aucun retour
            Case "ANNULE", "REFUSE"
                Return EtatEncaissement.Refuse
            Case "OK"
                Return EtatEncaissement.Valide
            Case Else
                LogTransaction("Etat du paiement inconnu (" & p.PaiementStatut & ")", p)
        End Select
        Return EtatEncaissement.Refuse
    End Function

    ''' <summary>
    ''' Records the event through `Evenement.SetEvenService` and appends a line to
    ''' LogTransactionService.txt in the application folder. A `Montant` of 0 means the full payment
    ''' amount, which lets one payment be logged once per credit line with that line's amount.
    ''' Errors are logged and never rethrown.
    ''' </summary>
    Public Sub LogTransaction(ByVal Detail As String, ByVal p As PAIEMENT, _
                              Optional ByVal PaiementAccept As Boolean = False, _
                              Optional ByVal Appli_Id As [Global].Appli = -1, _
                              Optional ByVal AlwaysInsert As Boolean = False, _
                              Optional ByVal Montant As Integer = 0)
        Try
            Evenement.SetEvenService(p.PaiementId,
                                     p.HoteIdOrig,
                                     Detail,
                                     IIf(Montant = 0, p.PaiementMontant.Value, Montant),
                                     Appli_Id,
                                     p.PaiementIdTransaction,
                                     p.PaiementDate,
                                     PaiementAccept,
                                     AlwaysInsert)
            IO.FileRW.AddToLogFile(AppDir & "\" & "LogTransactionService.txt", _
                                   Detail & " (Hote_Id=" & p.HoteIdOrig & " Montant= " & Convert.AmountToDecimal(p.PaiementMontant.Value) & " TransactionId=" & p.PaiementIdTransaction & ")")
        Catch ex As Exception
            Log.LogSynchroOnLine(ex.Message, True, MessageBoxIcon.Error)
        End Try
    End Sub

    'Sélection de tous les hôtes autorisés aux paiements services
    Private Sub SelectHotesAutoriseServices()
        ' Loads every host allowed to pay or reserve that is not deleted, hidden or blocked, not
        ' in an outgoing division, and has non-empty host and establishment credentials. Optional
        ' filters apply by establishment, by host and (when `UseStagiaire` is off) by
        ' `ENFANT_DU_PERSONNEL`. Rows are sorted by name, which sets the processing order of
        ' `GetHoteHisto`.
        Dim SQL = "SELECT H.Hote_Id, H.Etab_Id, Hote_Elenom, COALESCE(Hote_Elepre,'') As Hote_Elepre, Hote_Mode, Hote_EleCom, I.HoteEspaceNum_AutorisePaiement, I.HoteEspaceNum_AutoriseReserv, TSF_HoteProfil.hoteprofil_Reserve, TSF_HoteProfil.HoteProfil_Forfait_Module, H.Hote_Cas_Particulier,  "
        SQL &= " CASE H.Hote_Mode "
        ' Each mode code gets its label from `rmMode`; any other mode yields ''.
        SQL &= "   WHEN " & [Global].Mode.FORFAIT_MODULE & " THEN '" & rmMode.GetString([Global].Mode.FORFAIT_MODULE) & "' "
        SQL &= "   WHEN " & [Global].Mode.FORFAIT_HEBERGEMENT & " THEN '" & rmMode.GetString([Global].Mode.FORFAIT_HEBERGEMENT) & "' "
        SQL &= "   WHEN " & [Global].Mode.DEMI_PENSION & " THEN '" & rmMode.GetString([Global].Mode.DEMI_PENSION) & "' "
        SQL &= "   ELSE ''"
        SQL &= " END AS Hote_Mode_Lib, "
        SQL &= " COALESCE(Regime_Lib, '-') As Regime_Lib, COALESCE(Division_Divcod, '-') As Division_Divcod,"
        SQL &= " I.HoteEspaceNum_Login, I.HoteEspaceNum_Pwd, I.HoteEspaceNum_EtabSynchronise,"
        SQL &= " COALESCE(HoteInfos_Mail1, '') As HoteInfos_Mail1, COALESCE(HoteInfos_Mail2, '') As HoteInfos_Mail2,"
        SQL &= " COALESCE(HoteInfos_Mail2_Bis, '') As HoteInfos_Mail2_Bis, '' as HoteDateDerSynchro, "
        ' `Compte_Id4` is the first account whose assignment starts with 4 and that is linked, in
        ' the host's establishment, to the application the CASE picks from `Hote_Elecom`. It is
        ' NULL when none exists or `Hote_Elecom` is outside 0 to 2. `InsererEncaiss` credits this
        ' account by default.
        SQL &= " (SELECT TSC_CptAffect.Compte_Id "
        SQL &= "   FROM TSC_CptAffect"
        SQL &= "       INNER JOIN TSC_Compte ON TSC_CptAffect.Compte_Id = TSC_Compte.Compte_Id "
        SQL &= "    WHERE TSC_CptAffect.CptAffect_Application =  (SELECT CASE H.Hote_Elecom"
        SQL &= "        WHEN 0 THEN 10 "
        SQL &= "        WHEN 1 THEN 12"
        SQL &= "        WHEN 2 THEN 11 END)"
        SQL &= "   AND TSC_Compte.Compte_Cpt_Affect LIKE '4%' AND H.Etab_Id = TSC_CptAffect.Etab_Id GROUP BY TSC_CptAffect.Compte_Id LIMIT 1) AS Compte_Id4"
        SQL &= " FROM TSF_Hote As H"
        SQL &= "   INNER JOIN INT_HoteEspaceNum I ON H.Hote_id = I.Hote_id"
        SQL &= "   INNER JOIN TSF_Etab ON H.Etab_Id = TSF_Etab.Etab_Id"
        SQL &= "   INNER JOIN INT_EtabEspaceNum ON H.Etab_Id = INT_EtabEspaceNum.Etab_Id"
        SQL &= "   INNER JOIN TSF_HoteInfos ON H.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        SQL &= "   INNER JOIN TSF_HoteProfil ON H.Hote_Id = TSF_HoteProfil.Hote_Id"
        SQL &= "   LEFT JOIN TSF_Division ON H.Division_ID = TSF_Division.Division_ID "
        SQL &= "   LEFT JOIN TSF_Regime ON H.Regime_ID = TSF_Regime.Regime_ID "
        SQL &= " WHERE ( HoteEspaceNum_AutorisePaiement = True OR HoteEspaceNum_AutoriseReserv = True ) "
        SQL &= " AND Hote_Supprime = False "
        SQL &= " AND Hote_Cache = False "
        SQL &= " AND Hote_Fiche_Bloque = False "
        If _Etab_Id <> -1 Then
            SQL &= " AND H.Etab_Id = " & _Etab_Id
        End If
        SQL &= " AND EtabEspaceNum_Login <> ''"
        SQL &= " AND EtabEspaceNum_Pwd <> ''"
        If _Hote_Id > 0 Then
            SQL &= " AND H.Hote_Id = " & _Hote_Id
        End If
        SQL &= " AND I.HoteEspaceNum_Login <> ''"
        SQL &= " AND I.HoteEspaceNum_Pwd <> ''"
        If CBool(ListParametre("UseStagiaire").Parametre_Valeur) = False Then
            SQL &= " AND Hote_Elecom <> " & Hote_EleCom.ENFANT_DU_PERSONNEL
        End If
        SQL &= vbTab & "AND ((H.Division_Id IS NOT Null "
        SQL &= vbTab & vbTab & vbTab & "AND TSF_Division.Division_Sortante = False) "
        SQL &= vbTab & vbTab & "OR H.Division_Id IS Null) "
        SQL &= " ORDER BY Hote_Elenom, Hote_Elepre;"
        ' Throwing here makes the constructor fail.
        If Not BDD.ExecuteSelect(SQL, "Pwd", _dsHotes) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        'On récupère la dernière date d'encaissement pour chaque établissement
        _dtLastBFM = GetLastDateBFM()
    End Sub


    ''' <summary>
    ''' Ids and establishments of all hosts outside the current establishment; `HoteExists` uses
    ''' them to accept hosts that have moved.
    ''' </summary>
    Private Sub SelectHotesAutresEtablissements()
        Dim SQL = "  SELECT H.Hote_Id, H.Etab_Id "
        SQL &= " FROM TSF_Hote As H "
        SQL &= " WHERE H.Etab_Id IS NOT NULL AND H.Etab_Id <> " & _Etab_Id
        If Not BDD.ExecuteSelect(SQL, "HotesAutresEtab", _dsHotesAutresEtab) Then
            Throw New Exception(BDD.ErrorMessage)
        End If
    End Sub

    ''' <summary>
    ''' Groups the histories by each host's current establishment from TSF_Hote. Empty input gives
    ''' an empty dictionary and a query failure gives Nothing. Hosts not found in TSF_Hote are
    ''' dropped, and `_Hote_Id` ends as the last host read.
    ''' </summary>
    Public Function SplitHoteHistoList(ByVal lstHotesHisto As HOTE_HISTORIQUE()) As Dictionary(Of Integer, List(Of HOTE_HISTORIQUE))
        Dim result As New Dictionary(Of Integer, List(Of HOTE_HISTORIQUE))

        Dim EtabId As Integer
        Dim ds As New DataSet
        Dim SQL As String
        Dim lstHoteId As String = ""

        If lstHotesHisto.Length = 0 Then
            Return result
        End If

        For Each HoteHisto As HOTE_HISTORIQUE In lstHotesHisto
            If lstHoteId.Length > 0 Then
                lstHoteId &= ","
            End If
            lstHoteId &= HoteHisto.hote.HoteIdOrig
        Next

        SQL = "  SELECT hote_id, etab_id "
        SQL &= vbTab & "FROM TSF_Hote "
        SQL &= " WHERE hote_id IN (" & lstHoteId & ")"
        SQL &= " ORDER BY etab_id "
        If Not BDD.ExecuteSelect(SQL, "lstHoteEtab", ds) Then
            Return Nothing
        End If
        For Each row As DataRow In ds.Tables("lstHoteEtab").Rows
            Dim hotehisto As New HOTE_HISTORIQUE
            _Hote_Id = row("hote_id")
            ' `Array.Find` returns the first history whose host matches `_Hote_Id`, replacing the
            ' instance created just above.
            hotehisto = Array.Find(lstHotesHisto, AddressOf FindHoteHisto)
            EtabId = row("etab_id")

            If Not result.ContainsKey(EtabId) Then
                result.Add(EtabId, New List(Of HOTE_HISTORIQUE))
            End If
            result(EtabId).Add(hotehisto)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Overwrites the stored password of the listed hosts with a fixed text; a failure is only
    ''' logged.
    ''' </summary>
    Private Sub UpdateMdpPrive(ByVal lstHoteIds As List(Of String))
        Dim SQL As String = "UPDATE INT_HoteEspaceNum"
        SQL &= " SET HoteEspaceNum_Pwd = 'Mot de passe privé'"
        SQL &= " WHERE Hote_Id In (" & String.Join(",", lstHoteIds.ToArray) & ")"
        If Not BDD.ExecuteUpdate(SQL) Then
            Log.LogSynchroOnLine(BDD.ErrorMessage, True, MessageBoxIcon.Error)
        End If
    End Sub


    ''' <summary>
    ''' Returns the hosts to send. Each host's last sync date comes from `lstHotes`; host info and
    ''' history are built per host, and a host is added only when `toutSynchroniser` or a send
    ''' condition holds. Errors are logged per host so one bad host does not stop the rest, except
    ''' the "STOP" message.
    ''' </summary>
    Public Function GetHoteHisto(ByVal lstHotes As ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I(), ByVal toutSynchroniser As Boolean) As HOTE_HISTORIQUE()
        Dim lstHotesHisto As New List(Of HOTE_HISTORIQUE)
        Dim lstHote As New List(Of Integer)
        Dim lstIdMdpPrive As New List(Of String)

        Dim Progression As Integer
        Dim args As New IO.ProgressEventArgs
        Dim hoteHisto As New HOTE_HISTORIQUE
        Dim getHistoriqueComplet As Boolean = False
        Dim EtabSynchronise As Boolean = False
        Dim hote As ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I


        args.Cancel = False
        args.ProgressValue = 0

        ' Raises an initial 0% event before the balance query, which can take time.
        OnProgress(args)

        ' Computed once for all hosts while `_Hote_Id` still holds the constructor's filter,
        ' because the loop below overwrites it.
        Dim soldeParHote As Dictionary(Of Integer, List(Of COMPTESOLDE)) = GetSoldeTousComptes()
        For Each Row As DataRow In _dsHotes.Tables(0).Rows
            hoteHisto = New HOTE_HISTORIQUE
            getHistoriqueComplet = False
            hote = Nothing
            Try
                Progression += 1
                ' Percentage of hosts handled so far. For example, the 3rd of 12 hosts gives 3 /
                ' 12 * 100 = 25.
                args.ProgressValue = Progression / _dsHotes.Tables(0).Rows.Count * 100
                args.CurrentFile = String.Format("Calcul du solde et historiques pour : {0} {1}", Row("Hote_EleNom"), Row("Hote_ElePre"))
                OnProgress(args)

                ' Must be set before `Array.Find`, because `FindHote` reads it.
                _Hote_Id = Row("Hote_Id")

                'On recherche la date de dernière synchro transmise
                hote = Array.Find(lstHotes, AddressOf FindHote)
                Dim dtDernSynchro As Date

                ' With no entry from the service, no value, or the 1900-01-01 marker, history
                ' starts 10 days back. Otherwise the service's date is used, and a host flagged
                ' `HoteMdpPrive` is queued for the password overwrite.
                If hote Is Nothing OrElse IsNothing(hote.Value) OrElse hote.Value.HoteDateDernSynchro = New Date(1900, 1, 1) Then
                    dtDernSynchro = Date.Now.AddDays(-NB_JOURS_HISTO)
                Else
                    dtDernSynchro = hote.Value.HoteDateDernSynchro
                    If hote.Value.HoteMdpPrive Then
                        lstIdMdpPrive.Add(_Hote_Id.ToString)
                    End If
                End If

                hoteHisto.hote = GetHoteInfos(_Hote_Id, soldeParHote)
                EtabSynchronise = IsHoteEtabSynchronized(_Hote_Id)

                If Not hoteHisto.hote Is Nothing Then
                    ' A host is sent when `toutSynchroniser` is set, or when any of these holds:
                    ' it is unknown to the service, it has history rows, it is in a FORFAIT mode
                    ' with the FORFAIT_Creance application active, or its establishment is not
                    ' synchronised. A synchronised host with no new lines is therefore skipped.
                    getHistoriqueComplet = toutSynchroniser

                    'Récupération de l'historique
                    hoteHisto.historique = GetHistorique(_Hote_Id, dtDernSynchro, Row("Compte_Id4"))
                    If hote Is Nothing OrElse (hoteHisto.historique.Length > 0 OrElse ((hoteHisto.hote.HoteMode.ToUpper.StartsWith("FORFAIT") AndAlso ListAppli([Global].Appli.FORFAIT_Creance).IsActivate) OrElse Not EtabSynchronise)) Then
                        getHistoriqueComplet = True
                    End If
                    If getHistoriqueComplet Then
                        lstHotesHisto.Add(hoteHisto)
                    End If
                End If
            Catch ex As Exception
                ' A "STOP" message (any case) is rethrown and ends the whole run. Any other error
                ' is logged with the host's name when known, otherwise with the prefix, and the
                ' loop continues.
                If ex.Message.ToLower.CompareTo("STOP".ToLower) <> 0 Then
                    Dim messErr As String = "[GetHoteHisto] "
                    If Not hoteHisto.hote Is Nothing Then
                        messErr = hoteHisto.hote.HoteNom & " " & hoteHisto.hote.HotePrenom
                    End If
                    messErr &= "; Hote_Id " & _Hote_Id.ToString
                    messErr &= "; ERREUR : " & ex.Message
                    Log.LogSynchroOnLine(messErr, True, MessageBoxIcon.Error)
                Else
                    Throw New Exception(ex.Message)
                End If
            End Try

        Next

        ' Passwords are overwritten in one update after the loop, and only when at least one host
        ' was flagged.
        If lstIdMdpPrive.Count > 0 Then
            UpdateMdpPrive(lstIdMdpPrive)
        End If


        Return lstHotesHisto.ToArray
    End Function


    'Retourne True si l'hôte existe dans la BDD
    Public Function HoteExists(ByVal Hote_Id As Integer, bRenvoyerTrueSiDansAutreEtab As Boolean) As Boolean
        ' Checks the cached authorised hosts first. Only if the host is not there, and the caller
        ' asks and an establishment is set, does it look among the other establishments' hosts.
        Dim retour As Boolean = _dsHotes.Tables(0).Select("Hote_Id = " & Hote_Id).Length > 0
        If retour = False Then
            If bRenvoyerTrueSiDansAutreEtab AndAlso _Etab_Id > 0 Then
                Return _dsHotesAutresEtab.Tables(0).Select("Hote_Id = " & Hote_Id).Length > 0
            End If
        End If
        Return retour
    End Function

    'Insertion des nouveaux séjours
    Public Function InsererCreationCompte(ByVal c As CREATIONCOMPTE) As Boolean
        ' An existing id is treated as success without inserting, so a repeated request stays
        ' harmless; a failed select returns False. A "STOP" error is rethrown, and any other error
        ' is logged and returns False.
        Try
            Dim SQL As String
            Dim ds As New DataSet
            SQL = "  SELECT * "
            SQL &= " FROM INT_CreationCompte "
            SQL &= " WHERE CreationCompte_Id = " & c.CreationCompte_Id
            If Not BDD.ExecuteSelect(SQL, "CreationCompteDejaExistante", ds) Then
                Return False
            End If
            If ds.Tables("CreationCompteDejaExistante").Rows.Count > 0 Then
                Return True
            End If

            SQL = " INSERT INTO INT_CreationCompte "
            SQL &= "  (creationcompte_id, etabinfos_code_2p5, hote_elenom, hote_elepre, hote_carte, hoteinfos_mail2, creationcompte_dateheure "
            SQL &= " ) VALUES ( "
            SQL &= c.CreationCompte_Id & ","
            SQL &= c.EtabIdOrig & ","
            SQL &= Convert.ToTxtBDD(c.HoteNom) & ","
            SQL &= Convert.ToTxtBDD(c.HotePrenom) & ","
            SQL &= Convert.ToTxtBDD(c.HoteCarte) & ","
            SQL &= Convert.ToTxtBDD(c.HoteEmail) & ","
            SQL &= Convert.ToDateBDD(CStr(c.CreationCompte_DateHeure)) & ")"
            If Not BDD.ExecuteInsert(SQL) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            If ex.Message.ToLower.CompareTo("STOP".ToLower) <> 0 Then
                Log.LogSynchroOnLine(ex.Message, True, MessageBoxIcon.Error)
            Else
                Throw New Exception(ex.Message)
            End If
            Return False
        End Try
    End Function

    'Insertion des encaissement
    Public Function InsererEncaiss(p As PAIEMENT) As EtatEncaissement
        ' Turns a service payment into a journal receipt. It validates the payment, resolves the
        ' host (from the cache or from the database), builds one credit per target account, moves
        ' the date past the last closing, inserts, then logs. Only a successful insert returns
        ' `Valide`.
        Dim DetailEncaiss As New Journal.DetailEncaiss
        Dim listDetailCredit As New ArrayList
        Dim detailCredit As Journal.DetailCredit
        Dim Compte_Credit_Id As Integer
        Dim Compte_Id As Integer
        Dim Creance_Id As Integer = 0
        Dim AlllLibCompte As String
        Dim TypeJournal As Journal.TypeEncaiss
        Dim dsHote As DataRow()
        Dim EtabId As Integer
        Dim Hote As [Global].Hote = Nothing
        Dim TypeHote As TypeHote
        Dim Mode As [Global].Mode
        Dim EtatEncaiss As EtatEncaissement
        Dim messErr As String
        Dim byPassSelfBloque As Boolean
        ' Defaults used when the payment carries no application (0).
        Dim appliEspaceNum As [Global].Appli = [Global].Appli.EspacePaiementLigneSelf
        Dim LibAppliEspaceNum As String = "Self"

        Try
            'on regarde si l'insertion du paiement est possible
            EtatEncaiss = IsPaiementValide(p)

            If p.PaiementAppli <> 0 Then
                appliEspaceNum = p.PaiementAppli
                LibAppliEspaceNum = rmAppli.GetString(appliEspaceNum)
            End If

            ' For an already inserted payment, the event row is marked as synchronised and paid;
            ' the update's result is ignored. Every non-valid state is returned without inserting.
            If EtatEncaiss <> EtatEncaissement.Valide Then
                'paiement refusé par le module paiement, déjà inséré, annulé...
                If EtatEncaiss = EtatEncaissement.DejaInsere Then
                    Dim SQL As String
                    SQL = "UPDATE TSF_EventService SET "
                    SQL &= " EventService_DateHeure_Synchro=" & Convert.ToDateBDD(CStr(Date.Now)) & ","
                    SQL &= " EventService_PaiementOk = True"
                    SQL &= " WHERE Paiement_Id = " & p.PaiementId
                    BDD.ExecuteUpdate(SQL)
                End If
                Return EtatEncaiss
            End If

            'Détermination du compte de fonctionnement de l'hôte
            If listComptes Is Nothing Then
                InitListComptes()
            End If

            ' A cached row supplies the credit account, mode, establishment, type and name.
            ' Without one, a host that still exists is paid anyway with its own data, and a note
            ' is raised; a missing host gives `HoteNonTrouve`.
            dsHote = _dsHotes.Tables(0).Select("Hote_Id=" & p.HoteIdOrig)

            If dsHote.Length > 0 Then
                Compte_Credit_Id = dsHote(0)("Compte_Id4")
                Mode = dsHote(0)("Hote_Mode")
                EtabId = dsHote(0)("Etab_Id")
                TypeHote = dsHote(0)("Hote_Elecom")
                AlllLibCompte = dsHote(0)("Hote_Elenom") & " " & dsHote(0)("Hote_Elepre")
            Else
                Hote = New [Global].Hote(p.HoteIdOrig)
                If Hote.Exists Then
                    LogTransaction("L'hôte n'est plus autorisé au paiement en ligne ou a été supprimé/bloqué/caché.", p)
                    Compte_Credit_Id = Hote.CompteSelf_Id4
                    Mode = Hote.Hote_Mode
                    EtabId = Hote.Etab_Id
                    TypeHote = Hote.Hote_Elecom
                    AlllLibCompte = Hote.Hote_Elenom & " " & Hote.Hote_Elepre
                    Dim messageErr As String = "Un paiement en ligne a été encaissé sur un hôte en division sortante (" & Hote.Hote_Elepre & " " & Hote.Hote_Elenom & ", " & Convert.AmountToDecimal(p.PaiementMontant.Value) & " €)"
                    Evenement.SetNote(messageErr)
                Else
                    'l'hote n'existe pas
                    LogTransaction("Hôte inexistant dans la base.", p)
                    Return EtatEncaissement.HoteNonTrouve
                End If
            End If

            'Gestion du compte à créditer
            If appliEspaceNum = [Global].Appli.Creance Then
                Try
                    Creance_Id = GetCreanceSurLaquelleEncaisser(p.HoteIdOrig, EtabId)
                Catch ex As Exception
                    Log.LogSynchroOnLine("(GetCreanceSurLaquelleEncaisser) " & ex.Message, False, MessageBoxIcon.Error)
                    Return EtatEncaissement.ErreurSurAjout
                End Try
                If Creance_Id > 0 Then
                    ' CREDIT SUR LA CREANCE EN COURS
                    TypeJournal = Journal.TypeEncaiss.ELRETRA
                    ' pour ELRETRA on renseigne le compte self, mais c'est modifié avant insertion
                    Compte_Credit_Id = -1
                Else
                    byPassSelfBloque = True
                End If
                detailCredit = New Journal.DetailCredit()
                detailCredit.Compte_Credit_Id = Compte_Credit_Id
                detailCredit.Mnt_Credit = p.PaiementMontant.Value
                detailCredit.Hote_Id = p.HoteIdOrig
                detailCredit.Creance_Id = Creance_Id
                ' ON A REUSSI A DETERMINE LA CREANCE
                listDetailCredit.Add(detailCredit)
            Else
                ' COMPTE DE FONCTIONNEMENT
                If p.PaiementComptes.Length = 0 Then
                    detailCredit = New Journal.DetailCredit()
                    detailCredit.Compte_Credit_Id = Compte_Credit_Id
                    detailCredit.Mnt_Credit = p.PaiementMontant.Value
                    detailCredit.Hote_Id = p.HoteIdOrig
                    detailCredit.Creance_Id = Creance_Id
                    ' ON A REUSSI A DETERMINE LE COMPTE --> ON AJOUTE LE CREDIT
                    listDetailCredit.Add(detailCredit)
                End If
                For Each pc As PAIEMENTCOMPTE In p.PaiementComptes
                    'Le compte ou l'application sont forcément renseignés

                    If pc.CompteIdOrig Is Nothing AndAlso Not pc.AppliIdOrig Is Nothing Then
                        If pc.AppliIdOrig.Value = [Global].Appli.RepasAnnuel Then
                            Compte_Id = Compte_Credit_Id
                        Else
                            Compte_Id = GetDefaultCompte(EtabId, GetCompteAffect(pc.AppliIdOrig, TypeHote), 4)
                        End If
                        If listComptes.ContainsKey(Compte_Id) Then
                            listComptes(Compte_Id).Appli = pc.AppliIdOrig
                        End If

                    ElseIf Not pc.CompteIdOrig Is Nothing AndAlso pc.AppliIdOrig Is Nothing Then
                        Compte_Id = pc.CompteIdOrig
                    Else
                        LogTransaction("Erreur lors de l'insertion de l'encaissement (compte ou application inexistant).", p, False, appliEspaceNum, False, pc.PaiementCompteMontant)
                        Return EtatEncaissement.Refuse
                    End If

                    ' OK ON A DETERMINE LE COMPTE
                    detailCredit = New Journal.DetailCredit()
                    detailCredit.Compte_Credit_Id = Compte_Id
                    detailCredit.Mnt_Credit = pc.PaiementCompteMontant
                    detailCredit.Hote_Id = p.HoteIdOrig
                    detailCredit.Creance_Id = Creance_Id
                    listDetailCredit.Add(detailCredit)
                Next
            End If

            ' Fixed receipt details; `Date_Heure` starts as the payment date and may be moved
            ' below.
            DetailEncaiss.Etab_Payeur = "PayLine"
            DetailEncaiss.Lieu_Compens = ""
            DetailEncaiss.Num_Cheque = ""
            DetailEncaiss.Nom_Tireur = ""
            DetailEncaiss.Detail_Vente = "Paiement CB par internet"
            DetailEncaiss.Date_Heure = p.PaiementDate
            DetailEncaiss.PaiementService_Id = p.PaiementId
            DetailEncaiss.Appli_Id = [Global].Appli.EmailPaiement

            ' GESTION DATE BFM (on prend la dernière du user : TSC_HISTOJOURNA ou TSC_HISTOCOMPTE)
            If Not _dtLastBFM Is Nothing AndAlso _dtLastBFM.ContainsKey(EtabId) AndAlso Not IsDBNull(_dtLastBFM(EtabId)) Then
                If p.PaiementDate.Value < _dtLastBFM(EtabId) Then
                    DetailEncaiss.Date_Heure = _dtLastBFM(EtabId)
                    messErr = "Modification de la date d'encaissement inf. à la dernière clôture (" & p.PaiementDate.Value.ToShortDateString & " par " & _dtLastBFM(EtabId) & ") pour " & AlllLibCompte
                    Log.LogSynchroOnLine(messErr, False, MessageBoxIcon.Error)
                End If
            End If

            Dim numPaiement As Integer = -1
            'insertion de l'encaissement
            If Journal.InsertEncaiss(listDetailCredit, DetailEncaiss, [Global].Compte.SOLDE_REPORTE, p.PaiementMontant.Value, TypeJournal, p.HoteIdOrig, -1, -1, numPaiement, False) Then
                Dim msgerr As String
                ' Success logging takes three shapes: one line for the creance fallback, one for
                ' an ELRETRA credit, or one line per credit. A per-credit line carries its own
                ' amount, has `AlwaysInsert` set, and uses the account's label and application
                ' from `listComptes`, or the application label with -1 when the account is
                ' unknown.
                If byPassSelfBloque Then
                    ' Si SELF BLOQUE pas de créance valide --> message de log et COMMENTAIRE dans le journal
                    msgerr = "Paiement inséré sur le compte Self. Aucune créance valide n'a été trouvée."
                    LogTransaction(msgerr, p, True, appliEspaceNum, False, 0)
                ElseIf TypeJournal = Journal.TypeEncaiss.ELRETRA Then
                    msgerr = "Paiement inséré sur la créance en cours ELRETRA"
                    LogTransaction(msgerr, p, True, appliEspaceNum, False, 0)
                Else
                    ' Si SELF OK ou pas SELF et LOGIN WEB --> message de log sur l'application SELF ou LOGIN WEB
                    For Each dC As Journal.DetailCredit In listDetailCredit
                        If listComptes.ContainsKey(dC.Compte_Credit_Id) Then
                            AlllLibCompte = listComptes(dC.Compte_Credit_Id).CompteLib
                            appliEspaceNum = listComptes(dC.Compte_Credit_Id).Appli
                        Else
                            AlllLibCompte = LibAppliEspaceNum
                            appliEspaceNum = -1
                        End If
                        msgerr = String.Format("Paiement inséré sur le compte {0}", AlllLibCompte)
                        LogTransaction(msgerr, p, True, appliEspaceNum, True, dC.Mnt_Credit)
                    Next
                End If
                Return EtatEncaissement.Valide
            Else
                LogTransaction("Erreur lors de l'insertion de l'encaissement (requête d'insertion).", p, False, appliEspaceNum)
                Return EtatEncaissement.ErreurSurAjout
            End If
        Catch ex As Exception
            ' A "STOP" error is rethrown to the caller; any other error is logged and the payment
            ' is reported as `Refuse`.
            If ex.Message.ToLower.CompareTo("STOP".ToLower) <> 0 Then
                Log.LogSynchroOnLine(ex.Message, True, MessageBoxIcon.Error)
            Else
                Throw New Exception(ex.Message)
            End If
            Return EtatEncaissement.Refuse
        End Try
    End Function

    ''' <summary>
    ''' Marks as synchronised, with data sent, every host in `HoteHisto` whose id is absent from the
    ''' service's returned hosts. The ids are gathered with `Array.IndexOf` over the converted id
    ''' array, and a failed update is only logged.
    ''' </summary>
    Public Sub UpdateHoteLogin(ByVal HoteHisto As VELRELIA.EspaceNum.ServiceClient.HOTE_HISTORIQUE(), ByVal HoteHs As VELRELIA.EspaceNum.ServiceClient.HOTE())
        Dim lstHoteId As String = ""
        Dim listHoteHs As Integer() = Array.ConvertAll(HoteHs, AddressOf GetHoteIdHs)
        For Each Hote As VELRELIA.EspaceNum.ServiceClient.HOTE_HISTORIQUE In HoteHisto
            If Array.IndexOf(listHoteHs, Hote.hote.HoteIdOrig) = -1 Then
                If lstHoteId <> "" Then
                    lstHoteId &= ","
                End If
                lstHoteId &= Hote.hote.HoteIdOrig.ToString
            End If
        Next
        Dim SQL = "UPDATE INT_HoteEspaceNum"
        SQL &= " SET HoteEspacenum_EtabSynchronise = True,"
        SQL &= "   HoteEspaceNum_DataEnvoye = True"
        SQL &= " WHERE Hote_Id In (" & lstHoteId & ")"
        If Not BDD.ExecuteUpdate(SQL) Then
            Log.LogSynchroOnLine(BDD.ErrorMessage, True, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Raises the event synchronously. `GetHoteHisto` reuses one args object, so handlers see the
    ''' same instance updated at each call.
    ''' </summary>
    Protected Overridable Sub OnProgress(ByVal e As IO.ProgressEventArgs)
        RaiseEvent ProgressAvancement(Me, e)
    End Sub


End Class
