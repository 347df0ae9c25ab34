' Computes restaurant meal values: a host's net meal price after aid, how many meals a balance
' buys, which meal service a time falls into, the rotating menu week for a date, daily counts of
' logged meals, and whether a host may use the cafeteria. Every GetPrixRepas overload ends in the
' seven-argument one, which subtracts the aid total from Data.GetTotalAide, and GetNbRepas builds
' on that price. GetRepas sorts a time into the meal windows held in Variables.ConfigGeneral, and
' GetNextRepas probes forward through it hour by hour. IsAccesPermisCafet chains several checks
' and either stops at the first failure or, in report mode, counts failures while writing lines to
' Variables.Rapport.
Imports System.Drawing
Imports System.Windows.Forms
Imports Convert = VELRELIA.Conversion.Convert

Partial Public Class Resto

#Region "Membres statiques"

#End Region

    ''' <summary>
    ''' Same as the full overload with _bRefusDejaAide passed as False.
    ''' </summary>
    Public Shared Function GetNbRepas(ByVal _Hote_Id As Integer, ByVal _Hote_EleCom As TypeHote, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Num_Borne As Integer, ByRef _ResteSolde As Integer, ByVal _SoldeCompte As Integer) As Integer

        Return GetNbRepas(_Hote_Id, _Hote_EleCom, _Appli_Id, _Usage, _Num_Borne, _ResteSolde, _SoldeCompte, False)

    End Function

    ''' <summary>
    ''' Divides the balance by the net price from GetPrixRepas, priced at Date.Now. Example: balance
    ''' 1000 and price 350 give NbRepas 2 and _ResteSolde 1000 - 700 = 300. The integer division
    ''' truncates toward zero, so a balance of -100 gives 0 meals and a remainder of -100.
    ''' </summary>
    Public Shared Function GetNbRepas(ByVal _Hote_Id As Integer, ByVal _Hote_EleCom As TypeHote, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Num_Borne As Integer, ByRef _ResteSolde As Integer, ByVal _SoldeCompte As Integer, ByVal _bRefusDejaAide As Boolean) As Integer

        Dim SoldeCompte As Integer = _SoldeCompte
        Dim NbRepas As Integer

        ' On récupère le tarif... 
        Dim Tarif As Integer = Resto.GetPrixRepas(_Hote_Id, _Appli_Id, _Usage, _Num_Borne, _bRefusDejaAide)
        ' S'il est défini... 
        If Tarif <> 0 Then
            ' On calcule le résultat de la division entière (pour avoir le nombre de repas que l'on peut acheter)... 
            NbRepas = SoldeCompte \ Tarif
            ' On récupère le reste... 
            _ResteSolde = SoldeCompte - (NbRepas * Tarif)
        Else
            ' GetPrixRepas clamps the price at 0, so this branch covers only a price of exactly 0,
            ' for example when aid covers the whole tariff. It returns 9999 as the count instead
            ' of dividing by zero, and the whole balance is left over.
            NbRepas = 9999
            ' On renvoit la valeur par défaut... 
            _ResteSolde = SoldeCompte
        End If

        Return NbRepas

    End Function

    ''' <summary>
    ''' Prices the meal for the current date and time, without the _bRefusDejaAide option.
    ''' </summary>
    Public Shared Function GetPrixRepas(ByVal _Hote_Id As Integer, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Num_Borne As Integer) As Integer

        Return GetPrixRepas(_Hote_Id, _Appli_Id, _Usage, _Num_Borne, Date.Now, False)

    End Function

    ''' <summary>
    ''' Prices the meal for the current date and time, reading the base tariff from Data.GetTarif.
    ''' </summary>
    Public Shared Function GetPrixRepas(ByVal _Hote_Id As Integer, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Num_Borne As Integer, ByVal _bRefusDejaAide As Boolean) As Integer

        Return GetPrixRepas(_Hote_Id, _Appli_Id, _Usage, _Num_Borne, Date.Now, _bRefusDejaAide)

    End Function

    ''' <summary>
    ''' Applies the aid deduction to a tariff supplied by the caller, for the current date and time,
    ''' so Data.GetTarif is not queried.
    ''' </summary>
    Public Shared Function GetPrixRepas(ByVal _Hote_Id As Integer, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Num_Borne As Integer, ByVal _bRefusDejaAide As Boolean, ByVal _TarifRepas As Integer) As Integer

        Return GetPrixRepas(_Hote_Id, _Appli_Id, _Usage, _Num_Borne, Date.Now, _bRefusDejaAide, _TarifRepas)

    End Function

    ''' <summary>
    ''' Prices the meal on a given day with _bRefusDejaAide set to False.
    ''' </summary>
    Public Shared Function GetPrixRepas(ByVal _Hote_Id As Integer, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Num_Borne As Integer, ByVal _Jour As Date) As Integer

        Return GetPrixRepas(_Hote_Id, _Appli_Id, _Usage, _Num_Borne, _Jour, False)

    End Function

    Public Shared Function GetPrixRepas(ByVal _Hote_Id As Integer, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Num_Borne As Integer, ByVal _Jour As Date, ByVal _bRefusDejaAide As Boolean) As Integer

        ' On récupère le tarif du repas (sans application des tarifs spécifiques)... 
        Dim TarifRepas As Integer
        ' TarifRepas is given to Data.GetTarif to receive the base tariff. If it is not filled, it
        ' stays 0 and the price comes out as 0.
        Data.GetTarif(_Hote_Id, _Appli_Id, _Usage, _Num_Borne, TarifRepas)

        Return GetPrixRepas(_Hote_Id, _Appli_Id, _Usage, _Num_Borne, _Jour, _bRefusDejaAide, TarifRepas)

    End Function

    ''' <summary>
    ''' Net price is the tariff minus the total aid for this host, usage and day. Example: tariff
    ''' 400 with aid 150 gives 250.
    ''' </summary>
    Public Shared Function GetPrixRepas(ByVal _Hote_Id As Integer, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _Num_Borne As Integer, ByVal _Jour As Date, ByVal _bRefusDejaAide As Boolean, ByVal _TarifRepas As Integer) As Integer

        ' On calcule le montant total des aides octroyés, refusés et déjà aidé... 
        Dim MontantTotalAide As Integer = Data.GetTotalAide(_Hote_Id, _Usage, _Jour, _bRefusDejaAide)
        Dim MontantRepas As Integer = _TarifRepas - MontantTotalAide
        ' Aid larger than the tariff, for example 500 against 400, would give -100. The price is
        ' clamped to 0, so GetNbRepas only divides by a positive price.
        If MontantRepas < 0 Then
            MontantRepas = 0
        End If

        Return MontantRepas

    End Function

    ''' <summary>
    ''' Windows are tested in a fixed order: breakfast, collation, lunch, snack, dinner. The first
    ''' enabled window that contains the time wins, so overlapping windows resolve to the earlier
    ''' meal. Only the time of day is compared, in seconds, with both bounds inclusive. A window
    ''' whose start is later than its end, such as one crossing midnight, can never match.
    ''' </summary>
    Public Shared Function GetRepas(ByVal _Appli As Appli, ByVal _Heure As Date) As Usage

        If Variables.ConfigGeneral.Config_Pdj_Use And _Heure.TimeOfDay.TotalSeconds >= Variables.ConfigGeneral.Config_Pdj_Debut.TimeOfDay.TotalSeconds And _Heure.TimeOfDay.TotalSeconds <= Variables.ConfigGeneral.Config_Pdj_Fin.TimeOfDay.TotalSeconds Then
            Return Usage.Petit_Dejeuner
        ElseIf Variables.ConfigGeneral.Config_Coll_Use And _Heure.TimeOfDay.TotalSeconds >= Variables.ConfigGeneral.Config_Coll_Debut.TimeOfDay.TotalSeconds And _Heure.TimeOfDay.TotalSeconds <= Variables.ConfigGeneral.Config_Coll_Fin.TimeOfDay.TotalSeconds Then
            Return Usage.Collation
        ElseIf Variables.ConfigGeneral.Config_Dej_Use And _Heure.TimeOfDay.TotalSeconds >= Variables.ConfigGeneral.Config_Dej_Debut.TimeOfDay.TotalSeconds And _Heure.TimeOfDay.TotalSeconds <= Variables.ConfigGeneral.Config_Dej_Fin.TimeOfDay.TotalSeconds Then
            Return Usage.Dejeuner
        ElseIf Variables.ConfigGeneral.Config_Gout_Use And _Heure.TimeOfDay.TotalSeconds >= Variables.ConfigGeneral.Config_Gout_Debut.TimeOfDay.TotalSeconds And _Heure.TimeOfDay.TotalSeconds <= Variables.ConfigGeneral.Config_Gout_Fin.TimeOfDay.TotalSeconds Then
            Return Usage.Gouter
        ElseIf Variables.ConfigGeneral.Config_Din_Use And _Heure.TimeOfDay.TotalSeconds >= Variables.ConfigGeneral.Config_Din_Debut.TimeOfDay.TotalSeconds And _Heure.TimeOfDay.TotalSeconds <= Variables.ConfigGeneral.Config_Din_Fin.TimeOfDay.TotalSeconds Then
            Return Usage.Diner
        Else
            ' Outside every enabled window, the Self application gets Tous. The Cafeteria
            ' application gets Extra when extras are enabled, otherwise Tous.
            Select Case _Appli
                Case Appli.Self
                    Return Usage.Tous
                Case Appli.Cafeteria
                    If Variables.ConfigGeneral.Config_Extra_Use Then
                        Return Usage.Extra
                    Else
                        Return Usage.Tous
                    End If
            End Select
        End If

    End Function

    ''' <summary>
    ''' Uses fixed hours and the current clock instead of the configured windows. The ranges
    ''' overlap, so the first match wins: 9:30 gives Petit_Dejeuner. The end bounds are on the
    ''' :59:00 minute, so 9:59:30 misses breakfast and lands in Collation.
    ''' </summary>
    Public Shared Function GetRepas() As Usage

        Dim DateHeureActuel As Date = Date.Now

        If DateHeureActuel.TimeOfDay.TotalSeconds >= (New Date(1900, 1, 1, 5, 0, 0)).TimeOfDay.TotalSeconds And _
            DateHeureActuel.TimeOfDay.TotalSeconds <= (New Date(1900, 1, 1, 9, 59, 0)).TimeOfDay.TotalSeconds Then
            Return Usage.Petit_Dejeuner

        ElseIf DateHeureActuel.TimeOfDay.TotalSeconds >= (New Date(1900, 1, 1, 9, 0, 0)).TimeOfDay.TotalSeconds And _
            DateHeureActuel.TimeOfDay.TotalSeconds <= (New Date(1900, 1, 1, 10, 59, 0)).TimeOfDay.TotalSeconds Then
            Return Usage.Collation

        ElseIf DateHeureActuel.TimeOfDay.TotalSeconds >= (New Date(1900, 1, 1, 10, 0, 0)).TimeOfDay.TotalSeconds And _
            DateHeureActuel.TimeOfDay.TotalSeconds <= (New Date(1900, 1, 1, 15, 59, 0)).TimeOfDay.TotalSeconds Then
            Return Usage.Dejeuner

        ElseIf DateHeureActuel.TimeOfDay.TotalSeconds >= (New Date(1900, 1, 1, 15, 0, 0)).TimeOfDay.TotalSeconds And _
            DateHeureActuel.TimeOfDay.TotalSeconds <= (New Date(1900, 1, 1, 17, 59, 0)).TimeOfDay.TotalSeconds Then
            Return Usage.Gouter

        ElseIf DateHeureActuel.TimeOfDay.TotalSeconds >= (New Date(1900, 1, 1, 17, 0, 0)).TimeOfDay.TotalSeconds And _
            DateHeureActuel.TimeOfDay.TotalSeconds <= (New Date(1900, 1, 1, 22, 59, 0)).TimeOfDay.TotalSeconds Then
            Return Usage.Diner

        End If

        ' Any time before 5:00 or after 22:59:00 falls here.
        Return Usage.Tous

    End Function

    ''' <summary>
    ''' If _DateHeure already lies in a meal window, that meal is returned and _DateHeure keeps its
    ''' value. Otherwise the time is moved forward one hour at a time, up to 24 hours, and the first
    ''' probe that lands in a window wins. _DateHeure is then set to that probed time, not to the
    ''' window start. Example: 14:30 between a lunch window ending at 14:00 and a snack window
    ''' starting at 16:00 tries 15:30, then 16:30, and returns Gouter with 16:30.
    ''' </summary>
    Public Shared Function GetNextRepas(ByVal _Appli As Appli, ByRef _DateHeure As Date) As Usage

        Dim Usage As Usage = GetRepas(_Appli, _DateHeure)
        Dim DateActuel As Date = _DateHeure
        ' For Cafeteria with extras enabled, GetRepas never returns Tous, so Extra comes back
        ' without any probing.
        If Usage = Usage.Tous Then
            For i As Integer = 1 To 24

                DateActuel = _DateHeure.AddHours(i)
                Usage = GetRepas(_Appli, DateActuel)
                If Usage <> Usage.Tous Then
                    _DateHeure = DateActuel
                    Return Usage
                End If

            Next
            ' No window was found within 24 hours, for example when every meal is disabled.
            ' _DateHeure is left unchanged.
            Return Usage.Tous
        Else
            _DateHeure = DateActuel
            Return Usage
        End If

    End Function

    ''' <summary>
    ''' Maps a date onto the rotating menu cycle, numbered 1 to Config_Nb_Semaine. The calendar week
    ''' number, with weeks starting on Monday, is offset from the reference week
    ''' Config_Semaine_Changement, at which the cycle stood at Config_Semaine_Actuel. Example: a
    ''' 4-week cycle at week 2 in reference week 10 gives week 13 → 2 + 3 = 5 → 1, and week 8 → 0 →
    ''' 4. Config_Nb_Semaine must be positive for the wrapping loops to end.
    ''' </summary>
    Public Shared Function GetSemaine(ByVal _Jour As Date) As Integer

        Dim Semaine As Integer = VELRELIA.DateTime.DateTime.GetWeekOfYear(_Jour, DayOfWeek.Monday)
        Dim SemaineCourante As Integer = Variables.ConfigGeneral.Config_Semaine_Actuel
        SemaineCourante += (Semaine - Variables.ConfigGeneral.Config_Semaine_Changement)
        ' Wrapping by repeated addition and subtraction keeps negative offsets in range, which a
        ' plain Mod on a negative value would not.
        While SemaineCourante < 1
            SemaineCourante += Variables.ConfigGeneral.Config_Nb_Semaine
        End While
        While SemaineCourante > Variables.ConfigGeneral.Config_Nb_Semaine
            SemaineCourante -= Variables.ConfigGeneral.Config_Nb_Semaine
        End While

        Return SemaineCourante

    End Function

    ''' <summary>
    ''' In the full overload, -1 for the host type or the terminal, and False for the service flag,
    ''' each switch that filter off.
    ''' </summary>
    Public Shared Function GetTotalRepas(ByVal _DateRepas As Date, ByVal _Acte As Acte, ByVal _Usage As Usage) As Integer

        ' On retourne le nombre total de repas (tous type confondus, toutes borne confondues, repas avec ou sans service confondus)... 
        Return GetTotalRepas(_DateRepas, _Acte, _Usage, -1, -1, False)

    End Function

    Public Shared Function GetTotalRepas(ByVal _DateRepas As Date, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _TypeHote As TypeHote) As Integer

        ' On retourne le nombre total de repas (toutes borne confondues, repas avec ou sans service confondus)... 
        Return GetTotalRepas(_DateRepas, _Acte, _Usage, _TypeHote, -1, False)

    End Function

    Public Shared Function GetTotalRepas(ByVal _DateRepas As Date, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _Borne As Integer) As Integer

        ' On retourne le nombre total de repas (tous type confondus, repas avec ou sans service confondus)... 
        Return GetTotalRepas(_DateRepas, _Acte, _Usage, -1, _Borne, False)

    End Function

    Public Shared Function GetTotalRepas(ByVal _DateRepas As Date, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _TypeHote As TypeHote, ByVal _Borne As Integer) As Integer

        ' On retourne le nombre total de repas (repas avec ou sans service confondus)... 
        Return GetTotalRepas(_DateRepas, _Acte, _Usage, _TypeHote, _Borne, False)

    End Function

    Public Shared Function GetTotalRepas(ByVal _DateRepas As Date, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _Borne As Integer, ByVal _UseService As Boolean) As Integer

        ' On retourne le nombre total de repas (tous type confondus)... 
        Return GetTotalRepas(_DateRepas, _Acte, _Usage, -1, _Borne, _UseService)

    End Function

    ''' <summary>
    ''' Counts journal entries marked as a successful passage for the given act and usage. The entry
    ''' must have a TSC_JournalResto row (inner join) and a non-null host. Its timestamp must fall
    ''' from midnight of _DateRepas up to, but not including, the next midnight, so the time part of
    ''' _DateRepas is ignored. Hosts are limited to the establishments listed by
    ''' Autorisation.GetListEtab.
    ''' </summary>
    Public Shared Function GetTotalRepas(ByVal _DateRepas As Date, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _TypeHote As TypeHote, ByVal _Borne As Integer, ByVal _UseService As Boolean) As Integer

        Dim Query As String

        Query = "SELECT COUNT(TSC_Journal.Journal_Num_Serie) As NbRepas "
        Query &= "FROM TSC_Journal "
        Query &= vbTab & "LEFT JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        Query &= vbTab & "INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        Query &= "WHERE TSC_Journal.Journal_Passage_Ok "
        Query &= vbTab & "AND TSC_Journal.Journal_Acte = " & _Acte & " "
        Query &= vbTab & "AND TSC_Journal.Journal_Usage = " & _Usage & " "
        Query &= vbTab & "AND TSC_Journal.Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(_DateRepas.ToShortDateString()) & " "
        Query &= vbTab & "AND TSC_Journal.Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(_DateRepas.AddDays(1).ToShortDateString()) & " "
        Query &= "   AND TSC_Journal.Hote_Id Is Not Null"
        ' TSF_Hote is left-joined, but the Etab_Id filter added at the end sits in the WHERE
        ' clause. Entries without a matching host row therefore drop out even when this type
        ' filter is off.
        If _TypeHote <> -1 Then
            Query &= " AND TSF_Hote.Hote_EleCom = " & _TypeHote & " "
        End If
        If _Borne <> -1 Then
            Query &= " AND TSC_JournalResto.JournalResto_Borne = " & _Borne & " "
        End If
        ' With _UseService set, only entries that have no value in JournalResto_Cft_Service are
        ' counted.
        If _UseService Then
            Query &= " AND TSC_JournalResto.JournalResto_Cft_Service Is Null "
        End If
        Query &= " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ")"

        Dim dsNbRepas As New DataSet
        ' On a query error the message is shown and 0 is returned, the same value as a day with no
        ' meals.
        If Not Variables.BDD.ExecuteSelect(Query, "NbRepas", dsNbRepas) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        Else
            ' A COUNT query with no GROUP BY returns exactly one row, so Rows(0) is present. The
            ' count is converted implicitly to Integer.
            Return dsNbRepas.Tables(0).Rows(0)("NbRepas")
        End If

    End Function

    ''' <summary>
    ''' With _WithRapport False, the function returns at the first failed check. With True, every
    ''' check runs, failures are counted in ii, and a final green or red summary line is added to
    ''' Variables.Rapport. A host for whom Data.IsCartePass is true skips every check and is
    ''' accepted.
    ''' </summary>
    Public Shared Function IsAccesPermisCafet(ByVal _Hote_Id As Integer, ByVal _TypeHote As TypeHote, ByVal _Etab_Id As Integer, ByVal _Jour As Date, ByVal _Usage As Usage, ByVal _NumBorne As Integer, ByVal _WithRapport As Boolean) As Boolean

        Dim ii As Integer = 0

        If Not Data.IsCartePass(_Hote_Id) Then

            ' On vérifie si l'hôte est présent... 
            If Not Data.IsPresent(_Hote_Id, _Etab_Id, _Jour) Then
                If Not _WithRapport Then
                    Return False
                Else
                    ii += 1
                End If
            End If
            ' On vérifie que le repas est défini (si ce n'est pas le cas, c'est certainement parce que la borne self n'est pas configuré)... 
            If _Usage = Usage.Tous Then
                Variables.Rapport.Add(rmErreur.GetString("UsageKo"), Color.Red)
                If Not _WithRapport Then
                    Return False
                Else
                    ii += 1
                End If
            End If
            ' On vérifie si l'hôte a bien réservé le repas en cours (uniquement si le repas est défini)... 
            If _Usage <> Usage.Tous Then
                If Not IsRepasPrevu(_Hote_Id, _Jour, _Usage, _NumBorne, 1, Appli.Cafeteria) Then
                    Variables.Rapport.Add(rmAnomalie.GetString(Anomalie.Repas_non_reserve), Color.Red)
                    If Not _WithRapport Then
                        Return False
                    Else
                        ii += 1
                    End If
                End If
            End If
            ' On vérifie si l'hôte est en opposition... 
            If _Usage <> Usage.Tous Then
                If Data.IsInOpposition(_Hote_Id, _Jour, Appli.Cafeteria, _Usage, _NumBorne) Then
                    If Not _WithRapport Then
                        Return False
                    Else
                        ii += 1
                    End If
                End If
            End If
            ' On vérifie que l'autorisation est donnée pour cet hôte... 
            Dim Query As String

            ' The profile row is read from Rows(0) below, so the host must have a TSF_HoteProfil
            ' row.
            Query = "SELECT Hote_Mode, Hote_Elecom, HoteProfil_Reserve, HoteProfil_Cafeteria, HoteProfil_Forfait_Module "
            Query &= "FROM TSF_Hote "
            Query &= vbTab & "INNER JOIN TSF_HoteProfil ON TSF_Hote.Hote_Id = TSF_HoteProfil.Hote_Id "
            Query &= "WHERE TSF_Hote.Hote_Id = " & _Hote_Id & " "

            Dim ds As New DataSet
            ' A database error returns False at once, even in report mode, and no summary line is
            ' written.
            If Not Variables.BDD.ExecuteSelect(Query, "Liste", ds) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            Dim Tarif As Integer
            Dim rm As System.Resources.ResourceManager

            ' Si le profil n'est pas à libre SERVICE...
            If _Usage = Usage.Extra OrElse (_Usage <> Usage.Tous AndAlso CInt(ds.Tables(0).Rows(0)("Hote_Mode")) <> 1) Then
                Tarif = -1
                rm = New System.Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)
                Data.GetTarif(_Hote_Id, Appli.Cafeteria, _Usage, _NumBorne, Tarif)
                If Tarif = -1 Then
                    Variables.Rapport.Add(rmErreur.GetString("TarifNonDefinit") & " " & _NumBorne.ToString & " (" & rm.GetString(_Usage) & ")", Color.Red)
                    If Not _WithRapport Then
                        Return False
                    Else
                        ii += 1
                    End If
                End If
            End If

            ' Bit 3 of HoteProfil_Cafeteria grants access directly, and a DBNull field is read as
            ' 0. Otherwise the balance checks below depend on the service mode.
            Dim AccesAutorise As Boolean = Convert.IsBitTrue(CInt(Convert.SiDbNull(ds.Tables(0).Rows(0)("HoteProfil_Cafeteria"), Convert.RetourDbNull.Zero)), 3)
            If Not AccesAutorise Then
                ' On controle si l'hote est sur une periode autorise
                Dim Forfait As Integer = 0
                Dim dCompteAffecte As CompteAffecte
                Dim ModeService As TypeModeService = CType(ds.Tables(0).Rows(0)("Hote_Mode"), TypeModeService)
                Select Case ModeService
                    Case TypeModeService.ACTE, TypeModeService.SERVICE
                        ' Dans le cas ou l'utilisateur est sur un profil à libre Acte, il devrait toujours avoir accès au self
                        ' Seulement si le repas est de type EXTRA, et si son solde est positif.
                        If ModeService = TypeModeService.ACTE OrElse _Usage = Usage.Extra Then
                            Select Case _TypeHote
                                Case TypeHote.Eleve
                                    dCompteAffecte = CompteAffecte.CafetEleves
                                Case TypeHote.Commensal
                                    dCompteAffecte = CompteAffecte.CafetCommensaux
                                Case TypeHote.Stagiaire
                                    dCompteAffecte = CompteAffecte.CafetStagiaires
                            End Select
                            Forfait = Journal.GetSoldeCompte(Data.GetDefaultCompte(_Etab_Id, dCompteAffecte, 4), _Hote_Id)
                            AccesAutorise = Forfait <= 0
                            If AccesAutorise Then
                                Variables.Rapport.Add(rmAnomalie.GetString(Anomalie.Solde_insuffisant) & " (" & Convert.AmountToDecimal(Forfait) & ")", Color.Red)
                                If Not _WithRapport Then
                                    Return False
                                Else
                                    ii += 1
                                End If
                            End If
                        End If
                    Case TypeModeService.FORFAIT_MODULE
                        ' Dans le profil à libre FORFAIT ET MODULE, l'hote peut avoir accès au self    
                        If Convert.IsBitTrue(ds.Tables(0).Rows(0)("HoteProfil_Forfait_Module"), _Jour.DayOfWeek + 1) Then
                            Select Case CType(ds.Tables(0).Rows(0)("Hote_EleCom"), TypeHote)
                                Case TypeHote.Eleve
                                    dCompteAffecte = CompteAffecte.CafetEleves
                                Case TypeHote.Commensal
                                    dCompteAffecte = CompteAffecte.CafetCommensaux
                                Case TypeHote.Stagiaire
                                    dCompteAffecte = CompteAffecte.CafetStagiaires
                            End Select
                            Forfait = Journal.GetSoldeCompte(Data.GetDefaultCompte(_Etab_Id, dCompteAffecte, 4), _Hote_Id)
                            AccesAutorise = Forfait <= 0
                            If AccesAutorise Then
                                Variables.Rapport.Add(rmAnomalie.GetString(Anomalie.Solde_insuffisant) & " (" & Convert.AmountToDecimal(Forfait) & ")", Color.Red)
                                If Not _WithRapport Then
                                    Return False
                                Else
                                    ii += 1
                                End If
                            End If
                        End If
                End Select
            End If

            ' Si l'hôte a un accord avec une communauté, on verifie que cette derniere autorise l'hôte a avoir un acces, autrement le compte n'est plus autorise.
            If _Usage <> Usage.Tous Then
                If Not Journal.IsQuotaOK(_Hote_Id, _Jour, Appli.Cafeteria, _Usage, _NumBorne) Then
                    If Not _WithRapport Then
                        Return AccesAutorise
                    Else
                        ii += 1
                    End If
                End If
            End If

        End If

        ' The report mode succeeds only when ii is still 0, that is, when no check failed.
        If Not _WithRapport Then
            Return True
        Else
            If ii = 0 Then
                Variables.Rapport.Add(rmErreur.GetString("AccesPermisCafetOk"), Color.Green, FontStyle.Bold)
                Return True
            Else
                Variables.Rapport.Add(rmErreur.GetString("AccesPermisCafetKo"), Color.Red, FontStyle.Bold)
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' Stop-at-first-failure variant, which adds no summary line to the report.
    ''' </summary>
    Public Shared Function IsAccesPermisCafet(ByVal _Hote_Id As Integer, ByVal _TypeHote As TypeHote, ByVal _Etab_Id As Integer, ByVal _Jour As Date, ByVal _Usage As Usage, ByVal _NumBorne As Integer) As Boolean

        Return IsAccesPermisCafet(_Hote_Id, _TypeHote, _Etab_Id, _Jour, _Usage, _NumBorne, False)

    End Function

End Class
