' Decides whether a host may be served at the self-service restaurant for a given day, usage and
' terminal, and provides the helper checks that decision relies on. IsAccesPermisSelf runs a chain
' of checks: presence, usage, planned meal, opposition, time window, reservation, balance,
' repeated passages and quota. In normal mode the first failure returns False; in report mode
' every check runs, each failure is counted, and a final OK or KO line is written to the shared
' Variables.Rapport. The passage helpers compare the day's passage count with the number allowed
' for the host's effective mode. IsBorneAutorisee and IsInPlageHoraire read access rights linked
' to the host first and fall back to the host's regime only when none are found.
Imports VELRELIA.Protocole

Imports VELRELIA.Data
Imports VELRELIA.DataClass
Imports VELRELIA.Composant

Imports VELRELIA.Conversion
Imports VELRELIA.DateTime

Imports VELRELIA.Config
Imports VELRELIA.Composant.FenetreAttendre
Imports VELRELIA.Environnement

Partial Public Class Resto

    '*** fonctions de gestion des acces resto et controle des anomalies
    Public Shared Function IsAccesPermisSelf(ByVal _Hote_Id As Integer, ByVal _TypeHote As TypeHote, ByVal _Etab_Id As Integer, ByVal _Jour As Date, ByVal _Usage As Usage, ByVal _NumBorne As Integer, ByVal _WithRapport As Boolean) As Boolean
        ' Counts the failed checks. It is only read in report mode, where it chooses between the
        ' final OK and KO lines.
        Dim Qte As Integer = 0

        Dim CompteAffecte As CompteAffecte
        ' Set to True first when the balance check applies. Inside that check it is reused to
        ' record whether a negative-meal allowance is configured for the host type.
        Dim blnReposJour As Boolean

        Dim Ds As DataSet
        Dim ExploitSelf As TSF_ExploitSelf

        ' Les cartes e-pass n'ont le droit qu'a 1 seul passage par jour
        If Not Data.IsCartePass(_Hote_Id) Then

            ' si on ne doit pas achever le processus de recherche d'erreur, on sort immédiatement à la première erreur
            If Not Data.IsPresent(_Hote_Id, _Etab_Id, _Jour) Then
                ' This pattern repeats for every check. Without a report the method stops at the
                ' first failure. With a report the failure is counted and the remaining checks
                ' still run, so every anomaly is listed.
                If Not _WithRapport Then
                    Return False
                End If
                Qte = Qte + 1
            End If

            ' ** Controle des Usages **
            If _Usage = Usage.Tous Then
                ' Usage.Tous is itself an anomaly. Every later check that needs a specific usage
                ' is guarded by _Usage <> Usage.Tous, so those checks are skipped in that case.
                Variables.Rapport.Add(rmErreur.GetString("UsageKo"), Color.Red)
                If Not _WithRapport Then
                    Return False
                End If
                Qte = Qte + 1
            End If

            ' Récupération de la semaine précise
            Dim Numerosemaine As Integer = GetSemaine(_Jour)

            ' Récupère les paramètres d'exploit self relatif à l'étab. 
            ExploitSelf = Variables.ListExploitSelf(_Etab_Id)

            ' Controle de droit d'accès automatique 
            ' 1 - Semaine normale spécifique
            ' 2 - DEFAUT
            ' 3 - refus 

            ' ** Controle DROITS d'ACCES (usage) **
            If (Convert.IsBitTrue(ExploitSelf.ExploitSelf_Autorisations, 19) = False) AndAlso (_Usage <> Usage.Tous) AndAlso (IsRepasPrevu(_Hote_Id, _Jour, _Usage, _NumBorne, Numerosemaine, Appli.Self) = False) Then
                ' The planned-meal check only applies while bit 19 of the establishment's
                ' authorisation flags is clear. When IsRepasPrevu reports no planned meal, anomaly
                ' 6 is reported.
                Variables.Rapport.Add(rmAnomalie.GetString(CStr(6)), Color.Red)
                If Not _WithRapport Then
                    Return False
                End If
                Qte = Qte + 1
            End If

            ' The opposition check is skipped when bit 18 of the authorisation flags is set. This
            ' branch writes no report line itself, so any message comes from Data.IsInOpposition.
            If (_Usage <> Usage.Tous) AndAlso (Convert.IsBitTrue(ExploitSelf.ExploitSelf_Autorisations, 18) = False) AndAlso (Data.IsInOpposition(_Hote_Id, _Jour, Appli.Self, _Usage, _NumBorne)) Then
                If Not _WithRapport Then
                    Return False
                End If
                Qte = Qte + 1
            End If

            ' Si la case: "Hors plage horaire" est décochée, et que l'hôte n'est pas dans la plage horaire => message d'erreur.
            If (_Usage <> Usage.Tous) AndAlso (Convert.IsBitTrue(ExploitSelf.ExploitSelf_Autorisations, 19) = False) AndAlso (IsInPlageHoraire(_Hote_Id, _Jour, Appli.Self, _Usage, _NumBorne, Numerosemaine) = False) Then
                ' This check is gated by the same bit 19 as the planned-meal check.
                ' IsInPlageHoraire writes anomaly 8 itself when matching rights exist but none
                ' covers the time.
                If Not _WithRapport Then
                    Return False
                End If
                Qte = Qte + 1
            End If

            ' Infos de l'hote
            Dim Sql As String
            ' Reads the host's mode, category and profile flags in one row. Later code reads
            ' Rows(0) without checking the row count, so the host must have a matching
            ' TSF_HoteProfil row.
            Sql = "SELECT Hote_Mode, Hote_Elecom, HoteProfil_Reserve, HoteProfil_Self, HoteProfil_Forfait_Module "
            Sql += "FROM TSF_Hote "
            Sql += "	INNER JOIN TSF_HoteProfil ON TSF_Hote.Hote_Id = TSF_HoteProfil.Hote_Id "
            Sql += "WHERE TSF_Hote.Hote_Id = " & _Hote_Id & " "
            Ds = New DataSet

            ' A database failure shows a message box and returns False, even in report mode, and
            ' no summary line is written.
            If BDD.ExecuteSelect(Sql, "Liste", Ds) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If

            ' ** Controle de la RESERVATION **

            ' Controle si l'hote a le droit a la réservation
            ' on verifie que la reservation est active
            Dim bolControleReservation As Boolean
            ' Reservation control needs three things. Application entry 2 must be activated. The
            ' establishment's reservation config must have the bit whose index is the usage value.
            ' Reserv.IsReservActive must agree for the host's category, mode and module flags on
            ' that day.
            If Not Variables.ListAppli(2).IsActivate Then
                bolControleReservation = False
            Else
                Dim config As RSV_Config = Variables.ListConfigReserv(_Etab_Id)
                If Convert.IsBitTrue(config.Config_Active, _Usage) = False Then
                    bolControleReservation = False
                Else
                    bolControleReservation = Reserv.IsReservActive(_Etab_Id, Ds.Tables(0).Rows(0)("Hote_Elecom"), Ds.Tables(0).Rows(0)("Hote_Mode"), Convert.SiDbNull(Ds.Tables(0).Rows(0)("HoteProfil_Forfait_Module"), 2), _Jour)
                End If
            End If

            If bolControleReservation Then

                ' When bit 17 of the authorisation flags is set, the reservation requirement
                ' counts as met and no further reservation check is made.
                bolControleReservation = Convert.IsBitTrue(ExploitSelf.ExploitSelf_Autorisations, 17)
                If bolControleReservation = False Then

                    ' Si l'hote a dispense de reservation alors application du droit d'accés self.
                    bolControleReservation = Reserv.IsReservDispense(Convert.SiDbNull(Ds.Tables(0).Rows(0)("HoteProfil_Reserve"), 2))

                    ' Si l'hote n'est pas dispensé de la réservation on controle si l'hote a reservé.
                    ' hote dispensé : controle par défaut.
                    If Not _Usage = Usage.Tous Then
                        If bolControleReservation = False Then
                            ' A host who is not exempt must have reserved a meal for this day,
                            ' usage and terminal. Otherwise anomaly 11 is reported.
                            bolControleReservation = Reserv.IsRepasReserv(_Hote_Id, _Jour, Appli.Self, _Usage, _NumBorne)
                            If bolControleReservation = False Then
                                Variables.Rapport.Add(rmAnomalie.GetString(CStr(11)), Color.Red)
                                If Not _WithRapport Then
                                    Return False
                                End If
                                Qte = Qte + 1
                            End If
                        End If
                    End If

                End If
            End If

            ' Stays 0 unless the balance check runs. It is also passed to the quota check, which
            ' therefore receives 0 when no balance check was made.
            Dim PrixRepas As Integer = 0
            Dim j As Integer    '' Nombre de repas pour le test

            ' The balance check applies to a specific usage when Hote_Mode is 0, or when Hote_Mode
            ' is 2 and the module flags have bit DayOfWeek + 1 set. DayOfWeek counts Sunday as 0,
            ' so a Wednesday (3) tests bit 4.
            If (_Usage <> Usage.Tous) AndAlso (CInt(Ds.Tables(0).Rows(0)("Hote_Mode")) = 0 OrElse (CInt(Ds.Tables(0).Rows(0)("Hote_Mode")) = 2 AndAlso Convert.IsBitTrue(Ds.Tables(0).Rows(0)("HoteProfil_Forfait_Module"), _Jour.DayOfWeek + 1))) Then
                blnReposJour = True
            End If

            Dim Ecart As Integer
            Dim k As Integer
            Dim usage_res As Resources.ResourceManager

            If blnReposJour Then
                ' j starts at one meal. Ecart is preset to -1; if it is still -1 after
                ' Data.GetTarif, no tariff is taken to exist for this terminal and usage.
                j = 1
                Ecart = -1
                usage_res = New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)

                Data.GetTarif(_Hote_Id, Appli.Self, _Usage, _NumBorne, Ecart)
                If Ecart = -1 Then
                    ' The message names the terminal number and the usage text, looked up in the
                    ' Usage resources by the usage's value.
                    Variables.Rapport.Add(rmErreur.GetString("TarifNonDefinit") & " " & _NumBorne.ToString & " (" & usage_res.GetString(_Usage) & ")", Color.Red)
                    If Not _WithRapport Then
                        Return False
                    End If
                    Qte = Qte + 1
                End If
                k = 0

                ' For each listed host type, j becomes 1 minus the allowed number of negative
                ' meals, and blnReposJour records whether that allowance is positive. A type not
                ' listed leaves j at 1 and CompteAffecte at its default value.
                Select Case _TypeHote
                    Case TypeHote.Eleve
                        CompteAffecte = CompteAffecte.SelfEleves
                        j = j - ExploitSelf.ExploitSelf_NbRepasNeg_Elv
                        blnReposJour = (ExploitSelf.ExploitSelf_NbRepasNeg_Elv > 0)
                    Case TypeHote.Commensal
                        CompteAffecte = CompteAffecte.SelfCommensaux
                        j = j - ExploitSelf.ExploitSelf_NbRepasNeg_Com
                        blnReposJour = (ExploitSelf.ExploitSelf_NbRepasNeg_Com > 0)

                    Case TypeHote.Stagiaire
                        CompteAffecte = CompteAffecte.SelfStagiaires
                        j = j - ExploitSelf.ExploitSelf_NbRepasNeg_Stg
                        blnReposJour = (ExploitSelf.ExploitSelf_NbRepasNeg_Stg > 0)

                End Select
                ' k is the host's balance on the default account of the matching kind for this
                ' establishment.
                k = Journal.GetSoldeCompte(Data.GetDefaultCompte(_Etab_Id, CompteAffecte, 4), _Hote_Id)
                PrixRepas = GetPrixRepas(_Hote_Id, Appli.Self, _Usage, _NumBorne, _Jour)

                '*** Cette Cloture autorise la consommation du petit dej si la param du Self est à 1 mais il y a 10 dans le profil ***'
                bolControleReservation = Convert.IsBitTrue(CInt(Convert.SiDbNull(Ds.Tables(0).Rows(0).Item("HoteProfil_Self"), 2)), 6)
                ' When bit 6 of the host's self profile is set, the balance check is waived and no
                ' anomaly 12 can be raised.
                If bolControleReservation Then
                    bolControleReservation = False
                Else
                    ' With no negative allowance, j is forced back to 1, so the balance must cover
                    ' one full meal. Example: price 350 and allowance 2 give j = -1 and a
                    ' threshold of -350, so a balance of -400 fails and -300 passes. With no
                    ' allowance the threshold is 350.
                    j = IIf(blnReposJour, j, 1)
                    ' A zero price never fails the balance check, whatever the balance.
                    If PrixRepas = 0 Then
                        bolControleReservation = False
                    Else
                        bolControleReservation = (k < (PrixRepas * j))
                    End If
                End If

                If bolControleReservation Then
                    ' Anomaly 12 is reported with the balance converted to a decimal amount.
                    Variables.Rapport.Add(rmAnomalie.GetString(CStr(12)) & " (" & Convert.AmountToDecimal(k) & ")", Color.Red)
                    If Not _WithRapport Then
                        Return False
                    End If
                    Qte = Qte + 1
                End If
            End If

            ' ** Controle des Passages multiples **
            If (_Usage <> Usage.Tous) AndAlso (IsAnomaliePassageMultiple(_Hote_Id, Ds.Tables(0).Rows(0)("Hote_EleCom"), Ds.Tables(0).Rows(0)("Hote_Mode"), Convert.SiDbNull(Ds.Tables(0).Rows(0)("HoteProfil_Self"), 2), _Jour, _Usage, ExploitSelf, Ds.Tables(0).Rows(0)("HoteProfil_Forfait_Module"))) Then
                ' The passage check above calls the eight-argument overload, so the offset is 0
                ' and only recorded passages are counted.
                If Not _WithRapport Then
                    Return False
                End If
                Qte = Qte + 1
            End If

            ' ** Controle des Quotas usage **
            If (_Usage <> Usage.Tous) AndAlso (Journal.IsQuotaOK(_Hote_Id, _Jour, Appli.Self, _Usage, _NumBorne, 0, PrixRepas) = False) Then
                ' The quota check receives 0 and the meal price computed above.
                If Not _WithRapport Then
                    Return False
                End If
                Qte = Qte + 1
            End If
        End If

        ' Card-pass hosts skip every check in this method, so they always reach this point with no
        ' failures and are allowed.
        If Not _WithRapport Then Return True

        ' In report mode the outcome comes from the failure count, not from the individual checks,
        ' and it ends with a bold summary line.
        If Qte = 0 Then
            Variables.Rapport.Add(rmErreur.GetString("AccesPermisSelfOk"), Color.Green, FontStyle.Bold)
            Return True
        Else
            Variables.Rapport.Add(rmErreur.GetString("AccesPermisSelfKo"), Color.Red, FontStyle.Bold)
            Return False
        End If
    End Function

    Public Shared Function IsAccesPermisSelf(ByVal _Hote_Id As Integer, ByVal _TypeHote As TypeHote, ByVal _Etab_Id As Integer, ByVal _Jour As Date, ByVal _Usage As Usage, ByVal _NumBorne As Integer) As Boolean
        ' Shorthand for the normal mode, which stops at the first failure and writes no summary
        ' line.
        Return IsAccesPermisSelf(_Hote_Id, _TypeHote, _Etab_Id, _Jour, _Usage, _NumBorne, False)
    End Function

    Public Shared Function IsAnomaliePassageMultiple(ByVal _Hote_Id As Integer, ByVal _Hote_EleCom As TypeHote, ByVal _Hote_Mode As Mode, ByVal _HoteProfil_Self As Integer, ByVal _Jour As Date, ByVal _Usage As Usage, ByVal _ExploitSelf As TSF_ExploitSelf) As Boolean
        ' Overload chain: the module flags and the passage offset both default to 0.
        Return IsAnomaliePassageMultiple(_Hote_Id, _Hote_EleCom, _Hote_Mode, _HoteProfil_Self, _Jour, _Usage, _ExploitSelf, 0)
    End Function
    Public Shared Function IsAnomaliePassageMultiple(ByVal _Hote_Id As Integer, ByVal _Hote_EleCom As TypeHote, ByVal _Hote_Mode As Mode, ByVal _HoteProfil_Self As Integer, ByVal _Jour As Date, ByVal _Usage As Usage, ByVal _ExploitSelf As TSF_ExploitSelf, ByVal _HoteProfil_Forfait_Module As Integer) As Boolean
        Return IsAnomaliePassageMultiple(_Hote_Id, _Hote_EleCom, _Hote_Mode, _HoteProfil_Self, _Jour, _Usage, _ExploitSelf, _HoteProfil_Forfait_Module, 0)
    End Function
    Public Shared Function IsAnomaliePassageMultiple(ByVal _Hote_Id As Integer, ByVal _Hote_EleCom As TypeHote, ByVal _Hote_Mode As Mode, ByVal _HoteProfil_Self As Integer, ByVal _Jour As Date, ByVal _Usage As Usage, ByVal _ExploitSelf As TSF_ExploitSelf, ByVal _HoteProfil_Forfait_Module As Integer, ByVal OffsetPassage As Integer) As Boolean
        Dim Debut As Date
        Dim Fin As Date
        Dim Mode As Mode
        Dim j, i As Integer
        Dim k As Integer
        ' Debut and Fin cover the whole calendar day of _Jour, from midnight to the next midnight.
        Debut = New Date(_Jour.Year, _Jour.Month, _Jour.Day, 0, 0, 0)
        Fin = New Date(_Jour.Year, _Jour.Month, _Jour.Day, 0, 0, 0).AddDays(1)
        j = GetNbPassages(_Hote_Id, Acte.Self, _Usage, Debut, Fin) ' Controle du nbre de passage Self
        ' OffsetPassage is added to the recorded self passages. Callers can use it to count
        ' passages that are not yet stored.
        j += OffsetPassage
        ' While application entry 3 is activated, cafeteria passages for the same day and usage
        ' are added to the total.
        If Variables.ListAppli(3).IsActivate Then
            i = GetNbPassages(_Hote_Id, Acte.Cafeteria, _Usage, Debut, Fin, -1, _Hote_EleCom, True)  ' Controle du nbre de passage Cafeteria
            j += i
        End If
        ' With no passage yet, there is never an anomaly.
        If j <= 0 Then Return False
        ' Passages Multiples ?
        ' Non
        If Not Convert.IsBitTrue(_HoteProfil_Self, 1) Then
            ' When bit 1 of the self profile is clear, any earlier passage is anomaly 9, reported
            ' without counts.
            Rapport.Add(rmAnomalie.GetString(CStr(9)), Color.Red)
            Return True
        End If

        ' Oui selon Mode
        If (_Hote_Mode = Mode.ForfaitModule) Then
            ' A ForfaitModule host is treated as Argent on days whose bit DayOfWeek + 1 is set,
            ' and as Forfait on other days. The allowed count is then read for that effective
            ' mode.
            If Convert.IsBitTrue(_HoteProfil_Forfait_Module, _Jour.DayOfWeek + 1) Then
                Mode = Mode.Argent
            Else
                Mode = Mode.Forfait
            End If
        Else
            Mode = _Hote_Mode
        End If

        k = GetExploitSelf_NbPassageAutorise(_Hote_EleCom, Mode, _ExploitSelf)
        ' j counts passages already made. With k = 2 and two passages recorded, the next one is
        ' refused and reported as "(2/2)".
        If j >= k Then
            Variables.Rapport.Add(rmAnomalie.GetString(CStr(9)) & " (" & CStr(j) & "/" & k & ")", Color.Red)
            Return True
        End If
        Return False
    End Function

    ' ** Controle des Passages Multiples **
    Public Shared Function IsAnomaliePassageMultiple2(ByVal _Hote_Id As Integer, ByVal _Hote_EleCom As TypeHote, ByVal _Hote_Mode As Mode, ByVal _HoteProfil_Self As Integer, ByVal _Jour As Date, ByVal _Usage As Usage, ByVal _ExploitSelf As TSF_ExploitSelf, ByVal _HoteProfil_Forfait_Module As Integer, ByVal OffsetPassage As Integer) As Boolean
        Dim Debut As Date
        Dim Fin As Date
        Dim Mode As Mode
        Dim j As Integer
        Dim k As Integer
        Debut = New Date(_Jour.Year, _Jour.Month, _Jour.Day, 0, 0, 0)
        Fin = New Date(_Jour.Year, _Jour.Month, _Jour.Day, 0, 0, 0).AddDays(1)
        ' The count comes entirely from OffsetPassage, with no database lookup. The rest follows
        ' the same rules as IsAnomaliePassageMultiple.
        j = OffsetPassage
        If j <= 0 Then Return False
        ' Passages Multiples ?
        ' Non
        If Not Convert.IsBitTrue(_HoteProfil_Self, 1) Then
            Rapport.Add(rmAnomalie.GetString(CStr(9)), Color.Red)
            Return True
        End If

        ' Oui selon Mode
        If (_Hote_Mode = Mode.ForfaitModule) Then
            If Convert.IsBitTrue(_HoteProfil_Forfait_Module, _Jour.DayOfWeek + 1) Then
                Mode = Mode.Argent
            Else
                Mode = Mode.Forfait
            End If
        Else
            Mode = _Hote_Mode
        End If

        k = GetExploitSelf_NbPassageAutorise(_Hote_EleCom, Mode, _ExploitSelf)
        If j >= k Then
            Variables.Rapport.Add(rmAnomalie.GetString(CStr(9)) & " (" & CStr(j) & "/" & k & ")", Color.Red)
            Return True
        End If
        Return False
    End Function

    ' ** Controle des borne autorisées **
    Public Shared Function IsBorneAutorisee(ByVal _Hote_Id As Integer, ByVal _Jour As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _NumBorne As Integer, ByVal _NumSemaine As Integer) As Boolean

        Dim Sql As String

        '//////////////////////////////////////////////////////////////////////////////////////////////////
        '//// Cette requete provoque une erreur quand l'hote n'a pas de droit par defaut dans son regime //
        '//////////////////////////////////////////////////////////////////////////////////////////////////
        Sql = "SELECT TSF_DroitResto.DroitResto_Id "
        ' Collects the restaurant rights linked directly to the host for this application.
        Sql += "FROM TSF_HoteDroitResto "
        Sql += "	INNER JOIN TSF_DroitResto ON TSF_HoteDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id "
        Sql += "WHERE TSF_HoteDroitResto.Hote_Id = " & _Hote_Id & " "
        Sql += "	AND TSF_DroitResto.Appli_Id = " & CInt(_Appli_Id) & " "

        Dim Ds As New DataSet
        If BDD.ExecuteSelect(Sql, "Liste", Ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If
        ' Only when the host has no direct rights are the rights of the host's regime used.
        If Ds.Tables(0).Rows.Count = 0 Then
            Sql = "SELECT TSF_DroitResto.DroitResto_Id "
            Sql += "FROM TSF_RegimeDroitResto "
            Sql += "	INNER JOIN TSF_Regime ON TSF_RegimeDroitResto.Regime_Id = TSF_Regime.Regime_Id "
            Sql += "	INNER JOIN TSF_Hote ON TSF_Regime.Regime_Id = TSF_Hote.Regime_Id "
            Sql += "	INNER JOIN TSF_DroitResto ON TSF_RegimeDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id "
            Sql += "WHERE TSF_Hote.Hote_Id = " & _Hote_Id & " "
            Sql += "	AND TSF_DroitResto.Appli_Id = " & CInt(_Appli_Id) & " "

            Ds = New DataSet
            If BDD.ExecuteSelect(Sql, "Liste", Ds) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If
        End If
        ' With no rights from either source, the terminal is refused.
        If Ds.Tables(0).Rows.Count = 0 Then Return False

        Dim dr As DataRow
        Dim strDroitResto_Id As String = ""
        ' Builds the IN list from the ids. For example, ids 4 and 7 give "4, 7".
        For Each dr In Ds.Tables(0).Rows
            If strDroitResto_Id <> "" Then strDroitResto_Id += ", "
            strDroitResto_Id = strDroitResto_Id & dr.Item("DroitResto_Id")
        Next

        ' Keeps the rights that are in service and have a grid for this usage and week.
        Sql = "SELECT TSF_DroitResto.DroitResto_Borne "
        Sql += "FROM TSF_DroitResto "
        Sql += "	INNER JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id "
        Sql += "WHERE TSF_DroitResto.DroitResto_En_Service "
        Sql += "	AND TSF_DroitRestoGrille.DroitRestoGrille_Usage = " & CInt(_Usage) & " "
        Sql += "	AND TSF_DroitRestoGrille.DroitRestoGrille_Semaine = " & _NumSemaine & " "
        Sql += "	AND TSF_DroitResto.DroitResto_Id IN(" & strDroitResto_Id & ") "

        Dim Ds2 As New DataSet
        If BDD.ExecuteSelect(Sql, "Liste", Ds2) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        Dim dr2 As DataRow
        For Each dr2 In Ds2.Tables(0).Rows
            ' DroitResto_Borne is a bitmask read with the terminal number as the bit index, and
            ' the first match allows access. Here a value of 0 matches no terminal.
            If Convert.IsBitTrue(CInt(dr2.Item("DroitResto_Borne")), _NumBorne) Then
                Return True
            End If
        Next

        Return False
    End Function

    ' ** Controle de la Plage horaire **
    Public Shared Function IsInPlageHoraire(ByVal _Hote_Id As Integer, ByVal _Jour As Date, ByVal _Appli_Id As Appli, ByVal _Usage As Usage, ByVal _NumBorne As Integer, Optional ByVal _NumSemaine As Integer = -1) As Boolean
        Dim Ds As New DataSet
        Dim Plage As String
        Dim Sql As String
        Dim Autorise As Boolean

        ' Recuperation du droit d'acces, sur la borne ; relatif a la semaine precise.
        If _NumSemaine = -1 Then
            ' A week of -1 means the current week from the general configuration.
            _NumSemaine = Variables.ConfigGeneral.Config_Semaine_Actuel
        End If

        ''*** Droit d'acces via la regle particuliere ***''
        Sql = "SELECT TSF_DroitRestoGrille.*, TSF_DroitResto.DroitResto_Borne "
        ' Host-specific grid rows come first. Regime rows are only read when the host has none, so
        ' host rules replace the regime rules entirely.
        Sql += "FROM TSF_HoteDroitResto "
        Sql += "	INNER JOIN TSF_DroitResto ON TSF_HoteDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id "
        Sql += "	INNER JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id "
        Sql += "WHERE TSF_DroitResto.DroitResto_En_Service "
        Sql += "	AND TSF_HoteDroitResto.Hote_Id = " & _Hote_Id & " "
        Sql += "	AND TSF_DroitResto.Appli_Id = " & CInt(_Appli_Id) & " "
        Sql += "	AND TSF_DroitRestoGrille.DroitRestoGrille_Usage = " & CInt(_Usage) & " "
        Sql += "	AND TSF_DroitRestoGrille.DroitRestoGrille_Semaine = " & _NumSemaine & " "
        If BDD.ExecuteSelect(Sql, "Liste", Ds) = False Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return False
        End If

        If Ds.Tables(0).Rows.Count = 0 Then
            ''*** Droit d'acces via la regle du regime ***''
            Ds = New DataSet
            Sql = "SELECT TSF_DroitRestoGrille.*, TSF_DroitResto.DroitResto_Borne  "
            Sql += "FROM TSF_Hote "
            Sql += "	INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
            Sql += "	INNER JOIN TSF_RegimeDroitResto ON TSF_Regime.Regime_Id = TSF_RegimeDroitResto.Regime_Id "
            Sql += "	INNER JOIN TSF_DroitResto ON TSF_RegimeDroitResto.DroitResto_Id = TSF_DroitResto.DroitResto_Id "
            Sql += "	INNER JOIN TSF_DroitRestoGrille ON TSF_DroitResto.DroitResto_Id = TSF_DroitRestoGrille.DroitResto_Id "
            Sql += "WHERE TSF_DroitResto.DroitResto_En_Service "
            Sql += "	AND TSF_Hote.Hote_Id = " & _Hote_Id & " "
            Sql += "	AND TSF_DroitResto.Appli_Id = " & CInt(_Appli_Id) & " "
            Sql += "	AND TSF_DroitRestoGrille.DroitRestoGrille_Usage = " & CInt(_Usage) & " "
            Sql += "	AND TSF_DroitRestoGrille.DroitRestoGrille_Semaine = " & _NumSemaine & " "
            If BDD.ExecuteSelect(Sql, "Liste", Ds) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Return False
            End If
        End If

        ' Droit à la Borne ?
        If Ds.Tables(0).Rows.Count > 0 Then
            Dim DR As DataRow
            For Each DR In Ds.Tables(0).Rows

                ' A DroitResto_Borne of 0 accepts every terminal. Otherwise the terminal number's
                ' bit must be set.
                If Convert.IsBitTrue(DR("DroitResto_Borne"), _NumBorne) Or DR("DroitResto_Borne") = 0 Then

                    ' Plage holds the grid string for the weekday of _Jour.
                    Plage = ""
                    ' Plage horaire
                    ' Période du droit d'accès
                    Select Case _Jour.DayOfWeek
                        Case DayOfWeek.Monday : Plage = CStr(DR("DroitRestoGrille_Lun"))
                        Case DayOfWeek.Tuesday : Plage = CStr(DR("DroitRestoGrille_Mar"))
                        Case DayOfWeek.Wednesday : Plage = CStr(DR("DroitRestoGrille_Mer"))
                        Case DayOfWeek.Thursday : Plage = CStr(DR("DroitRestoGrille_Jeu"))
                        Case DayOfWeek.Friday : Plage = CStr(DR("DroitRestoGrille_Ven"))
                        Case DayOfWeek.Saturday : Plage = CStr(DR("DroitRestoGrille_Sam"))
                        Case DayOfWeek.Sunday : Plage = CStr(DR("DroitRestoGrille_Dim"))
                    End Select

                    Dim Heure As Date
                    ' For Self, each usage has a start hour. GetNumMinute, using the time of
                    ' _Jour, the value 5 and that hour, gives the bit of Plage that must be set.
                    ' For Cafeteria, only the first character of the day's string is checked.
                    Select Case _Appli_Id
                        Case Appli.Self
                            Select Case _Usage
                                Case Usage.Petit_Dejeuner : Heure = #5:00:00 AM#
                                Case Usage.Collation : Heure = #9:00:00 AM#
                                Case Usage.Dejeuner : Heure = #10:00:00 AM#
                                Case Usage.Gouter : Heure = #3:00:00 PM#
                                Case Usage.Diner : Heure = #5:00:00 PM#
                            End Select

                            Autorise = Convert.IsBitTrue(Plage, VELRELIA.DateTime.DateTime.GetNumMinute(_Jour, 5, Heure))
                        Case Appli.Cafeteria
                            Autorise = Plage.StartsWith("1")
                    End Select

                    If Autorise Then
                        Return True
                    End If
                End If
            Next

            ' Anomaly 8 is reported only when rights rows exist but none covers this terminal and
            ' time.
            Variables.Rapport.Add(rmAnomalie.GetString(CStr(8)), Color.Red)
            Return False
        End If

        ' When neither the host nor the regime has grid rows for this usage and week, no time
        ' restriction applies and access is allowed.
        Return True
    End Function
End Class
