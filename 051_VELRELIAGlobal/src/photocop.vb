' Keeps the photocopy accounting for hosts: it maps a host type to its photocopy accounts, sums
' copies already made, works out how many copies a balance buys, decides whether a host may copy
' on a given day, and writes passages or anomalies to the journal. IsAccesPermisPhotocop and
' GetNbPhotocop both find the host's photocopy account with Data.GetDefaultCompte, read its
' balance through Journal.GetSoldeCompte and price one passage with Data.GetTarif. SavePassage
' writes a credit line on the account 7 id and a debit line on the account 4 id under one piece
' number, then attaches the copy quantity and borne number to the debit line, which is what
' GetQuantitePhotocop later sums. SaveAnomalie writes a journal line with Journal_Passage_Ok
' False, which GetQuantitePhotocop's filter leaves out. Amounts are integers in hundredths, as the
' /100 formatting of the report lines shows.
Imports System.Windows.Forms
Imports VELRELIA.Database
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Config
Imports VELRELIA.Message
Imports VELRELIA.Protocole


Public Class Photocop

    ''' <summary>
    ''' Shared by all calls; holds the anomaly texts fetched by number, used for the profile refusal
    ''' (26) and the balance refusal (12) in IsAccesPermisPhotocop.
    ''' </summary>
    Private Shared rmAnomalie As New Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Report texts from the Rapport resource set, looked up by key for the tariff line, the access
    ''' verdict and the insert success or failure lines.
    ''' </summary>
    Private Shared rmErreur As New Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Fills both ByRef account ids for the photocopy account tied to the host type; for any
    ''' TypeHote other than Eleve, Commensal or Stagiaire no branch runs and the caller's values are
    ''' left as passed in.
    ''' </summary>
    Public Shared Sub GetComptePhotocop(ByVal _Hote_EleCom As TypeHote, ByVal _Etab_Id As Integer, ByRef _Compte_Id4 As Integer, ByRef _Compte_Id7 As Integer)
        Select Case _Hote_EleCom
            Case TypeHote.Eleve
                Data.GetDefaultCompte(_Etab_Id, CompteAffecte.PhotocopEleves, _Compte_Id4, _Compte_Id7)
            Case TypeHote.Commensal
                Data.GetDefaultCompte(_Etab_Id, CompteAffecte.PhotocopCommensaux, _Compte_Id4, _Compte_Id7)
            Case TypeHote.Stagiaire
                Data.GetDefaultCompte(_Etab_Id, CompteAffecte.PhotocopStagiaires, _Compte_Id4, _Compte_Id7)
        End Select
    End Sub

    ''' <summary>
    ''' Overload chain: this form adds _Borne = -1 (no borne filter), the next adds _Etab_Id = 0,
    ''' the next adds _Elecom = -1 (no host type filter), ending in the eight-argument query.
    ''' </summary>
    Public Overloads Shared Function GetQuantitePhotocop(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date) As Integer
        Return GetQuantitePhotocop(_Hote_Id, _Acte, _Usage, _DateDebut, _DateFin, -1)
    End Function

    Public Overloads Shared Function GetQuantitePhotocop(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Borne As Integer) As Integer
        Return GetQuantitePhotocop(_Hote_Id, _Acte, _Usage, _DateDebut, _DateFin, _Borne, 0)
    End Function


    ''' <summary>
    ''' Establishment-wide count: _Hote_Id -1 drops the per-host filter and _Borne -1 the borne
    ''' filter, so only usage, dates, _Elecom and _Etab_Id narrow the sum.
    ''' </summary>
    Public Overloads Shared Function GetQuantitePhotocop(ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Elecom As TypeHote, ByVal _Etab_Id As Integer) As Integer
        Return GetQuantitePhotocop(-1, _Acte, _Usage, _DateDebut, _DateFin, -1, _Elecom, _Etab_Id)
    End Function


    Public Overloads Shared Function GetQuantitePhotocop(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Borne As Integer, ByVal _Etab_Id as Integer) As Integer
        Return GetQuantitePhotocop(_Hote_Id, _Acte, _Usage, _DateDebut, _DateFin, _Borne, CType(-1, TypeHote), _Etab_Id)
    End Function


    ''' <summary>
    ''' Builds one SUM query over passage journal lines joined to their photocopy detail and returns
    ''' the total quantity. Sentinels: _Hote_Id -1, _Borne -1 and _Elecom -1 mean no filter; _Usage
    ''' -1 or Usage.Tous means every usage; _Etab_Id 0 means the list from Autorisation.GetListEtab.
    ''' Both date bounds are inclusive and apply to the action time, not the time of recording.
    ''' </summary>
    Public Overloads Shared Function GetQuantitePhotocop(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _DateDebut As Date, ByVal _DateFin As Date, ByVal _Borne As Integer, ByVal _Elecom As TypeHote, ByVal _Etab_Id As Integer) As Integer
        Dim strSQL As String
        Dim ds As New DataSet

        strSQL = "SELECT SUM(Journalphotocopie_qte) AS NbCopie "
        strSQL &= "FROM TSC_Journal "
        ' The inner join keeps only journal lines that have a photocopy detail row, which
        ' SavePassage attaches to the debit line alone, so the matching credit line drops out and
        ' each passage is counted once.
        strSQL &= vbTab & "INNER JOIN TSC_JournalPhotocopie ON TSC_Journal.Journal_Id = TSC_JournalPhotocopie.Journal_Id "
        ' Left joins keep lines that have no host or no jet, so an establishment can be matched
        ' through either the host or the jet's distributor below.
        strSQL &= vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        strSQL &= vbTab & "LEFT JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        strSQL &= vbTab & "LEFT JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id "
        ' Only lines with Journal_Passage_Ok true count; SaveAnomalie writes False here.
        strSQL &= "WHERE TSC_Journal.Journal_Passage_Ok "
        ' With a host given, only its own lines without a jet are summed and the establishment
        ' filter is skipped entirely.
        If _Hote_Id <> -1 Then
            strSQL &= " AND TSC_Journal.Hote_Id = " & _Hote_Id & " "
            strSQL &= " AND TSC_Journal.Jet_Id IS Null "
        Else
            If _Etab_Id <> 0 Then
                strSQL &= " AND (TSF_Hote.Etab_Id = " & _Etab_Id
                strSQL &= "   OR TSF_JetDistrib.Etab_Id = " & _Etab_Id & ")"
            Else
                ' Etab 0 widens the match to every establishment in the list from
                ' Autorisation.GetListEtab, through the host or the jet distributor.
                strSQL &= " AND (TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ")"
                strSQL &= "   OR TSF_JetDistrib.Etab_Id IN (" & Autorisation.GetListEtab & "))"
            End If
        End If


        strSQL &= " AND TSC_Journal.Journal_Acte = " & _Acte & " "
        If _Usage <> -1 AndAlso _Usage <> Usage.Tous Then strSQL &= " AND TSC_Journal.Journal_Usage = " & _Usage & " "
        strSQL &= " AND TSC_Journal.Journal_Date_Heure_Action >= " & ToDateBDD(_DateDebut.ToString()) & " "
        strSQL &= " AND TSC_Journal.Journal_Date_Heure_Action <= " & ToDateBDD(_DateFin.ToString()) & " "
        If _Borne <> -1 Then strSQL &= " AND TSC_JournalPhotocopie.JournalPhotocopie_Borne = " & _Borne & " "

        ' This compares a column of a left-joined table, so lines with no host row give Null and
        ' are excluded once a host type is requested.
        If _Elecom <> CType(-1, TypeHote) Then
            strSQL &= vbTab & "AND TSF_Hote.Hote_Elecom = " & _Elecom & " "
        End If

        ' On query failure the error is shown in a message box and 0 is returned, the same value
        ' as a period with no copies.
        If Not Variables.BDD.ExecuteSelect(strSQL, "NbCopie", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return 0
        End If

        ' SUM over no matching rows yields Null, which is returned as 0.
        If IsDBNull(ds.Tables(0).Rows(0)("NbCopie")) Then
            Return 0
        Else
            Return CInt(ds.Tables(0).Rows(0)("NbCopie"))
        End If
    End Function

    ''' <summary>
    ''' Resolves the host's photocopy account 4 from its type and establishment, reads the host's
    ''' balance on it, then hands the division to the overload below. A host type outside the three
    ''' cases leaves _ComptAffecte at the enum's zero value before the lookup.
    ''' </summary>
    Public Shared Function GetNbPhotocop(ByVal _Hote_Id As Integer, ByVal _Hote_EleCom As TypeHote, ByVal _Etab_Id As Integer, ByVal _Usage As Usage, ByVal _Num_Borne As Integer, ByRef _ResteSolde As Integer) As Integer
        Dim _SoldeCompte As Integer
        Dim CompteAffecte_Id4 As Integer
        Dim _ComptAffecte As CompteAffecte

        Select Case _Hote_EleCom
            Case TypeHote.Eleve
                _ComptAffecte = CompteAffecte.PhotocopEleves
            Case TypeHote.Commensal
                _ComptAffecte = CompteAffecte.PhotocopCommensaux
            Case TypeHote.Stagiaire
                _ComptAffecte = CompteAffecte.PhotocopStagiaires
        End Select
        CompteAffecte_Id4 = Data.GetDefaultCompte(_Etab_Id, _ComptAffecte, 4)
        _SoldeCompte = Journal.GetSoldeCompte(CompteAffecte_Id4, _Hote_Id)

        Return GetNbPhotocop(_Hote_Id, _Hote_EleCom, _Usage, _Num_Borne, _ResteSolde, _SoldeCompte)


    End Function

    ''' <summary>
    ''' Converts a balance into a copy count at the current tariff and returns the leftover through
    ''' _ResteSolde. Example: balance 250 at tariff 15 gives 250 \ 15 = 16 copies and 250 - 240 = 10
    ''' left; balance -25 at tariff 10 gives -2 and -5, because integer division truncates toward
    ''' zero.
    ''' </summary>
    Public Shared Function GetNbPhotocop(ByVal _Hote_Id As Integer, ByVal _Hote_EleCom As TypeHote, ByVal _Usage As Usage, ByVal _Num_Borne As Integer, ByRef _ResteSolde As Integer, ByVal _SoldeCompte As Integer) As Integer
        Dim _TarifMontant As Integer

        Data.GetTarif(_Hote_Id, Appli.Photocopie, _Usage, _Num_Borne, _TarifMontant)
        ' A zero tariff means free copies: 9999 stands for unlimited and the whole balance is left
        ' over. _TarifMontant starts at 0 here, so if Data.GetTarif assigns nothing, this branch
        ' is taken too.
        If _TarifMontant = 0 Then
            GetNbPhotocop = 9999 'Illimité
            _ResteSolde = _SoldeCompte
        Else
            GetNbPhotocop = _SoldeCompte \ _TarifMontant
            _ResteSolde = _SoldeCompte - GetNbPhotocop * _TarifMontant
        End If
    End Function

    ''' <summary>
    ''' Decides whether a host may make a photocopy on _Jour for the given usage and borne. Without
    ''' _WithRapport it returns False at the first failed check; with it, every check still runs,
    ''' each failure adds to _iError (some also write a red report line), and a final green or red
    ''' verdict line is added. Checks in order: profile flag and date window, presence, opposition,
    ''' tariff, balance against the allowed negative amount, quota.
    ''' </summary>
    Public Overloads Shared Function IsAccesPermisPhotocop(ByVal _Hote_Id As Integer, ByVal _TypeHote As TypeHote, ByVal _Etab_Id As Integer, ByVal _Jour As Date, ByVal _Usage As Usage, ByVal _NumBorne As Integer, ByVal _WithRapport As Boolean) As Boolean
        Dim _MntMax As Integer
        Dim _TarifMontant As Integer
        Dim _Solde As Integer
        Dim _ComptAffecte As CompteAffecte
        Dim _CompteId4 As Integer
        Dim _iError As Integer
        Dim ds As DataSet
        Dim strSQL As String
        Dim HoteProfil_Photocopie As Boolean
        Dim rmUsage As Resources.ResourceManager

        ' Rows(0) below requires the host to have a matching TSF_HoteProfil row.
        strSQL = "SELECT Hote_Mode, Hote_Elecom, HoteProfil_Photocopie, HoteProfil_Photocopie_Mntnegatif, HoteProfil_Photocopie_Debut, HoteProfil_Photocopie_Fin "
        strSQL &= "FROM TSF_Hote "
        strSQL &= vbTab & "INNER JOIN TSF_HoteProfil ON TSF_Hote.Hote_Id = TSF_HoteProfil.Hote_Id "
        strSQL &= "WHERE TSF_Hote.Hote_Id = " & _Hote_Id & " "

        ds = New DataSet
        If Not Variables.BDD.ExecuteSelect(strSQL, "Liste", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End If

        ' The profile flag is read with Null taken as 0 and tested with IsBitTrue and 1; the date
        ' window then narrows it, a Null start or end being open and both bounds including _Jour.
        ' Example: start day D and end day D+9 allow D+9 but not D+10.
        HoteProfil_Photocopie = IsBitTrue(CInt(SiDbNull(ds.Tables(0).Rows(0)("HoteProfil_Photocopie"), RetourDbNull.Zero)), 1)
        If HoteProfil_Photocopie Then
            If Not ((IsDBNull(ds.Tables(0).Rows(0)("HoteProfil_Photocopie_Debut")) OrElse ds.Tables(0).Rows(0)("HoteProfil_Photocopie_Debut") <= _Jour) _
                And (IsDBNull(ds.Tables(0).Rows(0)("HoteProfil_Photocopie_Fin")) OrElse ds.Tables(0).Rows(0)("HoteProfil_Photocopie_Fin") >= _Jour)) Then
                HoteProfil_Photocopie = False
            End If
        End If

        ' A refusal by profile skips every later check, so in report mode the output is one
        ' anomaly line plus the Ko verdict.
        If Not HoteProfil_Photocopie Then
            If Not _WithRapport Then
                Return False
            Else
                Variables.Rapport.Add(rmAnomalie.GetString(26), Color.Red)
                _iError += 1
            End If
        Else
            ' IsBitTrue with 2 on the same flag selects the IsPresent call with the extra flags
            ' False, False, True; otherwise the three-argument form is used. Absence returns False
            ' in silent mode or counts one error in report mode, with no line written here.
            If IsDBNull(ds.Tables(0).Rows(0)("HoteProfil_Photocopie")) OrElse IsBitTrue(CInt(ds.Tables(0).Rows(0)("HoteProfil_Photocopie")), 2) Then
                HoteProfil_Photocopie = Data.IsPresent(_Hote_Id, _Etab_Id, _Jour, False, False, True)
                If _WithRapport Then
                    If Not HoteProfil_Photocopie Then _iError += 1
                Else
                    If Not HoteProfil_Photocopie Then Return False
                End If
            Else
                HoteProfil_Photocopie = Data.IsPresent(_Hote_Id, _Etab_Id, _Jour)
                If _WithRapport Then
                    If Not HoteProfil_Photocopie Then _iError += 1
                Else
                    If Not HoteProfil_Photocopie Then Return False
                End If
            End If

            ' An opposition for photocopy at this usage and borne refuses access; in report mode
            ' it only counts an error and writes no line here.
            If Data.IsInOpposition(_Hote_Id, _Jour, Appli.Photocopie, _Usage, _NumBorne) Then
                If Not _WithRapport Then
                    Return False
                Else
                    _iError += 1
                End If
            End If

            ' -1 marks a tariff that was not found, kept apart from 0, which is a valid free
            ' tariff. In report mode the -1 stays and the balance step below subtracts it, which
            ' adds 1 to the balance.
            _TarifMontant = -1
            ' Used only to label the usage in the undefined-tariff line, keyed by the usage's
            ' numeric value.
            rmUsage = New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)
            Data.GetTarif(_Hote_Id, Appli.Photocopie, _Usage, _NumBorne, _TarifMontant)
            If _TarifMontant = -1 Then
                'Tarif non défini
                If Not _WithRapport Then
                    Return False
                Else
                    Variables.Rapport.Add(rmErreur.GetString("TarifNonDefinit") & " " & _NumBorne.ToString & " (" & rmUsage.GetString(CStr(_Usage)) & ")", Color.Red)
                    _iError += 1
                End If
            End If

            _Solde = 0
            ' _MntMax is the negative balance the profile tolerates; Null reads as 0, so the
            ' balance must then stay at or above zero.
            _MntMax = CInt(SiDbNull(ds.Tables(0).Rows(0)("HoteProfil_Photocopie_Mntnegatif"), RetourDbNull.Zero))
            Select Case _TypeHote
                Case TypeHote.Eleve : _ComptAffecte = CompteAffecte.PhotocopEleves
                Case TypeHote.Commensal : _ComptAffecte = CompteAffecte.PhotocopCommensaux
                Case TypeHote.Stagiaire : _ComptAffecte = CompteAffecte.PhotocopStagiaires
            End Select
            ' Same type-to-account mapping as GetNbPhotocop; the balance is read on the account 4
            ' id.
            _CompteId4 = Data.GetDefaultCompte(_Etab_Id, _ComptAffecte, 4)

            _Solde = Journal.GetSoldeCompte(_CompteId4, _Hote_Id)
            ' Projected balance after this passage. Example: balance 10 and tariff 15 give -5;
            ' with _MntMax 0, -5 < 0 refuses, and with _MntMax 200, -5 >= -200 allows.
            _Solde = _Solde - _TarifMontant

            ' The flag variable is reused with the opposite meaning: True now means the balance
            ' would fall too low.
            HoteProfil_Photocopie = (_Solde < -_MntMax)
            If HoteProfil_Photocopie Then
                If Not _WithRapport Then
                    Return False
                Else
                    ' The projected balance is shown in units, e.g. -5 as -0.05 with the current
                    ' culture's decimal separator.
                    Variables.Rapport.Add(rmAnomalie.GetString(CStr(12)) & " (" & String.Format("{0:###0.00}", _Solde / 100) & ")", Color.Red)
                    _iError += 1
                End If
            End If

            ' A quota failure in silent mode returns HoteProfil_Photocopie, which is False at this
            ' point because a True value would already have returned just above.
            If Not Journal.IsQuotaOK(_Hote_Id, _Jour, Appli.Photocopie, _Usage, _NumBorne) Then
                If Not _WithRapport Then
                    Return HoteProfil_Photocopie
                Else
                    _iError += 1
                End If
            End If
        End If

        ' Reaching here in silent mode means no check returned early, so access is granted.
        If Not _WithRapport Then
            Return True
        End If
        ' _iError counts failures, so any single failure makes the verdict Ko and the result
        ' False.
        If _iError = 0 Then
            Variables.Rapport.Add(rmErreur.GetString("AccesPermisPhotocopOk"), Color.Green, FontStyle.Bold)
            Return True
        Else
            Variables.Rapport.Add(rmErreur.GetString("AccesPermisPhotocopKo"), Color.Red, FontStyle.Bold)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Silent form: stops at the first failed check and writes nothing to Variables.Rapport.
    ''' </summary>
    Public Overloads Shared Function IsAccesPermisPhotocop(ByVal _Hote_Id As Integer, ByVal _TypeHote As TypeHote, ByVal _Etab_Id As Integer, ByVal _Jour As Date, ByVal _Usage As Usage, ByVal _NumBorne As Integer) As Boolean
        Return IsAccesPermisPhotocop(_Hote_Id, _TypeHote, _Etab_Id, _Jour, _Usage, _NumBorne, False)
    End Function

    ''' <summary>
    ''' Tests a raw profile photocopy value with IsBitTrue and 1, the same test
    ''' IsAccesPermisPhotocop applies before its date window.
    ''' </summary>
    Public Overloads Shared Function IsPhotocopAutorise(ByVal _HoteProfil_Photocop As Integer) As Boolean
        Return IsBitTrue(_HoteProfil_Photocop, 1)
    End Function

    ''' <summary>
    ''' Uses the shared Variables.BDD connection and shows errors in message boxes.
    ''' </summary>
    Public Overloads Shared Function SaveAnomalie(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _Date_Passage As Date, ByVal _Hote_Mode As Mode, ByVal _Regime_Id As Integer, ByVal _Anomalie As Long, ByVal Local As Boolean, ByVal _NumSerie As String) As Boolean
        Return SaveAnomalie(Variables.BDD, True, _Hote_Id, _Acte, _Usage, _Date_Passage, _Hote_Mode, _Regime_Id, _Anomalie, Local, _NumSerie)
    End Function

    ''' <summary>
    ''' Writes one anomaly line to the journal. It opens the connection, begins a transaction, takes
    ''' the next TSC_Journal id, inserts, commits and closes, returning False at the first step that
    ''' fails, with a message box only when _MessageErreur is set.
    ''' </summary>
    Public Overloads Shared Function SaveAnomalie(ByVal _BDD As BddNpgsql, ByVal _MessageErreur As Boolean, ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _Date_Passage As Date, ByVal _Hote_Mode As Mode, ByVal _Regime_Id As Integer, ByVal _Anomalie As Long, ByVal Local As Boolean, ByVal _NumSerie As String) As Boolean
        Dim Journal_Id As Integer
        Dim ds As DataSet
        Dim strSQL As String

        If Not _BDD.Open() Then
            If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End If

        If Not _BDD.BeginTransaction(False) Then
            If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End If
        ds = New DataSet
        If Not _BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", ds, False) Then
            If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End If
        Journal_Id = CInt(ds.Tables(0).Rows(0).Item(0))
        strSQL = "INSERT INTO TSC_Journal "
        ' Amount, account and tariff columns stay Null or empty; the recording time comes from Now
        ' and the action time from _Date_Passage, and Journal_Passage_Ok False keeps the line out
        ' of GetQuantitePhotocop's sums.
        strSQL &= "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Regime_Id, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok) "
        strSQL &= "VALUES ("
        strSQL &= Journal_Id & ", "
        strSQL &= _Hote_Id & ", "
        strSQL &= "'', "
        strSQL &= "Null, "
        strSQL &= "Null, "
        strSQL &= "'', "
        strSQL &= _Usage & ", "
        strSQL &= "Null, "
        strSQL &= "Null, "
        strSQL &= "Null, "
        strSQL &= _Hote_Mode & ", "
        strSQL &= _Anomalie & ", "
        strSQL &= _Acte & ", "
        strSQL &= "'', "
        strSQL &= "Null, "
        strSQL &= ToDateBDD(Now.ToString) & ", "
        strSQL &= ToDateBDD(_Date_Passage.ToString) & ", "
        strSQL &= "Null, "
        ' Unlike SavePassage, a zero _Regime_Id is written as 0, not as Null.
        strSQL &= _Regime_Id & ","
        ' The Boolean concatenates as True or False; _NumSerie is concatenated as given, so it
        ' must already be a valid SQL value.
        strSQL &= Local & ", "
        strSQL &= _NumSerie & ", "
        strSQL &= "False "
        strSQL &= ")"
        If Not _BDD.ExecuteInsert(strSQL, False) Then
            If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End If

        If Not _BDD.CommitTransaction(False) Then
            If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End If
        If Not _BDD.Close() Then
            If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Uses the shared Variables.BDD connection and shows errors in message boxes.
    ''' </summary>
    Public Overloads Shared Function SavePassage(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _Prix_Montant As Integer, ByVal _Date_Passage As Date, ByVal _Hote_Mode As Mode, ByVal _Regime_Id As Integer, ByVal _Qte As Integer, ByVal _Num_Borne As Integer, ByVal _Compte_Id4 As Integer, ByVal _Compte_Id7 As Integer, ByVal _Solde As Integer, ByVal _Tarif_Num_Tarif As String, ByVal _Tarif_Lib As String, ByVal _Anomalie As Long, ByVal _Detail As String, ByVal _Local As Boolean, ByVal _NumSerie As String) As Boolean
        Return SavePassage(Variables.BDD, True, _Hote_Id, _Acte, _Usage, _Prix_Montant, _Date_Passage, _Hote_Mode, _Regime_Id, _Qte, _Num_Borne, _Compte_Id4, _Compte_Id7, _Solde, _Tarif_Num_Tarif, _Tarif_Lib, _Anomalie, _Detail, _Local, _NumSerie)
    End Function

    ''' <summary>
    ''' Records one photocopy passage as two journal lines under one piece number plus a detail row
    ''' holding quantity and borne. Nothing here opens the connection, begins a transaction or
    ''' commits, so how the three inserts are grouped depends on the state the caller left on _BDD.
    ''' Each failure returns False at once, and a failed insert also adds a red report line.
    ''' </summary>
    Public Overloads Shared Function SavePassage(ByVal _BDD As BddNpgsql, ByVal _MessageErreur As Boolean, ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _Prix_Montant As Integer, ByVal _Date_Passage As Date, ByVal _Hote_Mode As Mode, ByVal _Regime_Id As Integer, ByVal _Qte As Integer, ByVal _Num_Borne As Integer, ByVal _Compte_Id4 As Integer, ByVal _Compte_Id7 As Integer, ByVal _Solde As Integer, ByVal _Tarif_Num_Tarif As String, ByVal _Tarif_Lib As String, ByVal _Anomalie As Long, ByVal _Detail As String, ByVal _Local As Boolean, ByVal _NumSerie As String) As Boolean
        Dim strSQL As String
        Dim ds_Piece As New DataSet
        Dim Journal_Piece As Integer
        Dim ds As DataSet
        Dim Journal_Id_4 As Integer

        'Recherche du Journal_Piece
        If Not _BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", ds_Piece, False) Then
            If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End If

        ' One piece number ties together the credit and debit lines of the same passage.
        Journal_Piece = CInt(ds_Piece.Tables(0).Rows(0).Item(0))

        'Enregistrement de la ligne monétaire dans le journal
        strSQL = "INSERT INTO TSC_Journal "
        strSQL &= "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Aide_Id, Regime_Id, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok) "
        strSQL &= "VALUES ("
        ' The credit line takes its id inside the INSERT, since no later step here needs it.
        strSQL &= "NextId('TSC_Journal'), "
        strSQL &= _Hote_Id & ", "
        strSQL &= ToTxtBDD(Variables.User_Nom) & ", "
        strSQL &= Journal_Piece & ", "
        ' _Tarif_Num_Tarif is concatenated as given, so it must already be a valid SQL value.
        strSQL &= _Tarif_Num_Tarif & ", "
        strSQL &= ToTxtBDD(_Tarif_Lib) & ", "
        strSQL &= _Usage & ", "
        ' The price goes into Journal_Mnt_Credit of the line on the account 7 id set further down;
        ' the debit column stays Null.
        strSQL &= _Prix_Montant & ", "
        strSQL &= "Null, "
        strSQL &= "Null, "
        strSQL &= _Hote_Mode & ", "

        ' A zero anomaly and a zero regime are stored as Null, on both lines alike.
        If _Anomalie = 0 Then
            strSQL &= "Null, "
        Else
            strSQL &= _Anomalie & ", "
        End If
        strSQL &= _Acte & ", "
        strSQL &= ToTxtBDD(_Detail) & ", "
        strSQL &= "Null, "
        strSQL &= ToDateBDD(Now.ToString) & ", "
        strSQL &= ToDateBDD(_Date_Passage.ToString) & ", "
        strSQL &= _Compte_Id7 & ", "
        strSQL &= "Null, "
        If _Regime_Id = 0 Then
            strSQL &= "Null, "
        Else
            strSQL &= _Regime_Id & ", "
        End If
        strSQL &= _Local & ", "
        strSQL &= _NumSerie & ", "
        strSQL &= "True "
        strSQL &= ")"
        If Not _BDD.ExecuteInsert(strSQL, False) Then
            If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Variables.Rapport.Add(rmErreur.GetString("InsertPassageJournalCpt7Ko") & " (" & (_Prix_Montant / 100).ToString("#0.00") & ")", Color.Red)
            Return False
        End If

        ds = New DataSet
        If Not _BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", ds, False) Then
            If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End If
        ' The debit line's id is fetched first because the photocopy detail row below must refer
        ' to it.
        Journal_Id_4 = CInt(ds.Tables(0).Rows(0).Item(0))


        strSQL = "INSERT INTO TSC_Journal "
        strSQL &= "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Aide_Id, Regime_Id, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok) "
        strSQL &= "VALUES ("
        strSQL &= Journal_Id_4 & ", "
        strSQL &= _Hote_Id & ", "
        strSQL &= ToTxtBDD(Variables.User_Nom) & ", "
        strSQL &= Journal_Piece & ", "
        strSQL &= _Tarif_Num_Tarif & ", "
        strSQL &= ToTxtBDD(_Tarif_Lib) & ", "
        strSQL &= _Usage & ", "
        strSQL &= "Null, "
        strSQL &= "Null, "
        ' _Solde fills Journal_Solde_Avant, on the debit line only.
        strSQL &= _Solde & ", "
        strSQL &= _Hote_Mode & ", "

        If _Anomalie = 0 Then
            strSQL &= "Null, "
        Else
            strSQL &= _Anomalie & ", "
        End If
        strSQL &= _Acte & ", "
        strSQL &= ToTxtBDD(_Detail) & ", "
        ' The same price is the debit amount here, on the account 4 id, mirroring the credit line.
        strSQL &= _Prix_Montant & ", "
        strSQL &= ToDateBDD(Now.ToString) & ", "
        strSQL &= ToDateBDD(_Date_Passage.ToString) & ", "
        strSQL &= _Compte_Id4 & ", "
        strSQL &= "Null, "
        If _Regime_Id = 0 Then
            strSQL &= "Null, "
        Else
            strSQL &= _Regime_Id & ", "
        End If
        strSQL &= _Local & ", "
        strSQL &= _NumSerie & ", "
        strSQL &= "True "
        strSQL &= ")"
        If Not _BDD.ExecuteInsert(strSQL, False) Then
            If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Variables.Rapport.Add(rmErreur.GetString("InsertPassageJournalCpt4Ko") & " (" & (_Prix_Montant / 100).ToString("#0.00") & ")", Color.Red)
            Return False
        End If

        'Enregistrement de la ligne non monétaire dans le journal
        strSQL = "INSERT INTO TSC_JournalPhotocopie "
        strSQL &= "(JournalPhotocopie_Id, Journal_Id, JournalPhotocopie_Qte, JournalPhotocopie_Borne) "
        strSQL &= "VALUES ("
        strSQL &= "NextId('TSC_JournalPhotocopie'), "
        ' Linked to the debit line, so GetQuantitePhotocop's inner join counts this passage once,
        ' with _Qte copies and _Num_Borne as the value its _Borne filter compares.
        strSQL &= Journal_Id_4 & ", "
        strSQL &= _Qte & ", "
        strSQL &= _Num_Borne & " "
        strSQL &= ")"
        If Not _BDD.ExecuteInsert(strSQL, False) Then
            If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Variables.Rapport.Add(rmErreur.GetString("InsertPassagePhotocopKo"), Color.Red)
            Return False
        End If
        ' The success line shows the price in units, e.g. 150 as 1.50 with the current culture's
        ' decimal separator.
        Variables.Rapport.Add(rmErreur.GetString("InsertPassagePhotocopOk") & " (" & (_Prix_Montant / 100).ToString("#0.00") & ")")
        Return True
    End Function

End Class
