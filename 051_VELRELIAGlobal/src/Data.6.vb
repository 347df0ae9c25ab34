' Checks and prepares school-restaurant data by querying the database directly: whether a host
' counts as present on a given day, whether an establishment or a debt exists, and what amounts
' are pending. It also contains one-off or setup routines: default mode and tariff per qualité,
' the 2018 INE reset, and the account-to-establishment visibility links. Each method builds its
' own SQL, runs it through BDD.ExecuteSelect, ExecuteUpdate or ExecuteInsert, and reads the filled
' DataSet. Query failures are handled in one of three ways: a message box and a fallback value, a
' False result, or a thrown exception for the import and reset routines. IsRazINE2018Requis and
' RazINE2018SiBesoin form a pair, and the event the second one records switches the first one off.
Imports VELRELIA.Conversion
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Data
Imports VELRELIA.Message
Imports VELRELIA.Validation

Imports System.Text
Imports System.Resources

Partial Public Class Data

#Region " Déclaration "

#End Region

#Region " Verification de la présence d'un élèves dans la classe "

    ''' <summary>
    ''' Looks up the host's stored exit date and delegates to the full overload. It expects the
    ''' TSF_Hote row to exist, because it reads Rows(0) directly. If the query fails, Return Nothing
    ''' becomes False for a Boolean, so the host reads as absent.
    ''' </summary>
    Public Shared Function IsPresent(ByVal _Hote_Id As Integer, ByVal _Etab_Id As Integer, ByVal _Jour As Date, ByVal _Vacances As Boolean, ByVal _JoursOuvres As Boolean, Optional ByVal _WithRapport As Boolean = True) As Boolean

        Dim Liste As New DataSet
        Dim SQL As String

        SQL = "SELECT Hote_Date_Sortie "
        SQL &= "FROM TSF_Hote "
        SQL &= "WHERE Hote_Id = " & _Hote_Id & " "
        If Not BDD.ExecuteSelect(SQL, "Liste", Liste) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        Return Data.IsPresent(_Hote_Id, Convert.SiDbNull(Liste.Tables(0).Rows(0).Item("Hote_Date_Sortie"), Convert.RetourDbNull.RienFaire), _Etab_Id, _Jour, _Vacances, _JoursOuvres, _WithRapport)

    End Function

    ''' <summary>
    ''' Shorthand that enables both the holiday check and the working-day check, so it resolves to
    ''' IsJourEcole, and it records anomalies in the report.
    ''' </summary>
    Public Shared Function IsPresent(ByVal _Hote_Id As Integer, ByVal _Date_Sortie As Date, ByVal _Etab_Id As Integer, ByVal _Jour As Date) As Boolean

        Return IsPresent(_Hote_Id, _Date_Sortie, _Etab_Id, _Jour, True, True)

    End Function

    ''' <summary>
    ''' Decides presence in a fixed order: exit date, then calendar, then planning. The first
    ''' failing check adds its anomaly to Variables.Rapport, unless _WithRapport is False, and
    ''' returns False.
    ''' </summary>
    Public Shared Function IsPresent(ByVal _Hote_Id As Integer, ByVal _Date_Sortie As Date, ByVal _Etab_Id As Integer, ByVal _Jour As Date, ByVal _Vacances As Boolean, ByVal _JoursOuvres As Boolean, Optional ByVal _WithRapport As Boolean = True) As Boolean

        Dim Sejour As Boolean
        Dim Liste As New DataSet
        Dim SQL As String

        'Controle si l'hote n'a pas quitté l'établissement
        If _Date_Sortie <> Date.MinValue AndAlso _
                _Date_Sortie < _Jour Then
            ' Date.MinValue means no exit date. An exit date equal to _Jour still passes, so the
            ' host counts as present on the day they leave.
            If _WithRapport Then Variables.Rapport.Add(rmAnomalie.GetString("22"), Color.Red)
            Return False
        End If

        'Controle que le séjour de la personne corresponde a la situation (jour de classe ou pas)
        If _Vacances And _JoursOuvres Then
            ' Both flags give a school-day check. Holidays alone only exclude holiday days.
            ' Working days alone use IsJourOuvre. With neither flag, every day is accepted.
            Sejour = IsJourEcole(_Etab_Id, _Jour)
        ElseIf _Vacances Then
            Sejour = Not IsJourVacances(_Etab_Id, _Jour)
        ElseIf _JoursOuvres Then
            Sejour = IsJourOuvre(_Etab_Id, _Jour)
        Else
            Sejour = True
        End If

        'IMPORTANT:
        'la table TSF_PlanningPresence contient normalement
        'que des présence. 
        'Il est donc impossible de mixer dans le planning
        'une personne présente en samedi et un vendredi et pas un lundi

        '---> Si c'est un jour normale,
        If Sejour = True Then

            '---> Si c'est le mode Planning Presence qui est utilisé,
            'on verifie la présence d'un élève
            If CType(Variables.ListParametre("UsePlanning").Parametre_Valeur, Boolean) = True Then

                ' Loads every planning row of the host. The rows are then filtered in memory on
                ' the short date string of _Jour.
                SQL = "SELECT * "
                SQL &= "FROM TSF_PlanningPresence "
                SQL &= "WHERE Hote_Id = " & _Hote_Id & " "
                If Not BDD.ExecuteSelect(SQL, "Liste", Liste) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return Nothing
                End If
                ' A host with no planning rows at all is treated as present by default. A host
                ' with at least one row must have a row for this exact day.
                If Liste.Tables(0).Rows.Count > 0 Then
                    If Liste.Tables(0).Select("PlanningPresence_Date = '" & _Jour.ToShortDateString & "'").Length > 0 Then
                        Return True
                    Else
                        If _WithRapport Then Variables.Rapport.Add(rmAnomalie.GetString("5"), Color.Red)
                        Return False
                    End If
                Else
                    Return True
                End If

            Else
                '---> sinon l'eleve est autorisé au Self (présence par defaut)
                Return True
            End If

        Else
            If _WithRapport Then Variables.Rapport.Add(rmAnomalie.GetString("18"), Color.Red)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Matches the number against the last three characters of each stored code: SUBSTRING starts
    ''' at LENGTH-3+1. For example, the code 0123456 has length 7, so it starts at 5, gives 456, and
    ''' matches NumEtab 456.
    ''' </summary>
    Public Shared Function IsEtabExist(ByVal NumEtab As Integer) As Boolean

        Dim ListeEtab As New DataSet
        Dim SQL As String

        SQL = "SELECT EtabInfos_Code_2p5 "
        SQL &= "FROM TSF_EtabInfos "
        SQL &= "WHERE SUBSTRING(EtabInfos_Code_2p5, (LENGTH(EtabInfos_Code_2p5) - 3) + 1) = " & NumEtab & " "
        If Not BDD.ExecuteSelect(SQL, "Etablissement", ListeEtab) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        ' True as soon as any establishment code ends with that number, so several matches still
        ' give True.
        Return ListeEtab.Tables(0).Rows.Count > 0

    End Function

    ''' <summary>
    ''' True only when TSF_EventSoft has no Raz_INE_2018 event yet. RazINE2018SiBesoin writes that
    ''' event after the reset, so the reset runs once. A failed query throws instead of returning.
    ''' </summary>
    Public Shared Function IsRazINE2018Requis() As Boolean

        Dim ds As New DataSet
        Dim SQL As String

        SQL = "  SELECT EventSoft_Id "
        SQL &= " FROM TSF_EventSoft "
        SQL &= " WHERE EventSoft_Acte = " & Acte.Raz_INE_2018
        If Not BDD.ExecuteSelect(SQL, "RazDejaFait", ds, False) Then
            Throw New Exception("Erreur dans RazINE2018SiBesoin." & vbCrLf & vbCrLf & _
                                "Détail :" & vbCrLf & BDD.ErrorMessage)
        End If

        If Not ds Is Nothing AndAlso
                    ds.Tables.Count > 0 AndAlso
                    ds.Tables("RazDejaFait").Rows.Count = 0 Then

            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Only debts recorded for the host decide the result here. A failed count query shows the
    ''' error and returns False, which blocks the change.
    ''' </summary>
    Public Shared Function IsTypeHoteModifiable(ByVal Hote_Id As Integer, ByVal newTypeHote As TypeHote, Optional ByRef strError As String = Nothing) As Boolean

        Dim Liste As New DataSet
        Dim SQL As String

        '----> Charge les créances de l'hote
        SQL = "SELECT COUNT (Creance_Id) as NbCreance "
        SQL &= "FROM ELRETRA_Creance "
        SQL &= "WHERE Hote_Id = " & Hote_Id & " "

        If Not BDD.ExecuteSelect(SQL, "Creance", Liste) Then
            MessageBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' A pupil with at least one debt in ELRETRA_Creance blocks the change. The message is appended
        ' only when the caller passes a non-Nothing strError, such as "".
        If Liste.Tables(0).Rows(0).Item("NbCreance") > 0 Then

            If Not (strError Is Nothing) Then
                ' Adds a line to the existing strError text rather than replacing it, and
                ' pluralises from the count. For example, 3 gives "3 créances" and 1 gives "1
                ' créance".
                strError &= vbCrLf & "Cet hôte possède " & Liste.Tables(0).Rows(0).Item("NbCreance") & " créance" & _
                           IIf(Liste.Tables(0).Rows(0).Item("NbCreance") > 1, "s", "") & " dans les Droits Constatés"
            End If

            Return False

        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns 0 when no connection string is set or no establishment exists, and -1 when the query
    ''' fails. Otherwise it returns the code of the establishment with the lowest Etab_Id, as set by
    ''' ORDER BY.
    ''' </summary>
    Public Shared Function GetCode2p5PremierEtablissement() As Integer

        Dim Liste As New DataSet
        Dim SQL As String
        Dim Code_2p5_Etab As Integer = 0

        If BDD.ConnectionString IsNot Nothing AndAlso BDD.ConnectionString.Length > 0 Then

            SQL = "  SELECT EtabInfos_Code_2p5 "
            SQL &= " FROM TSF_Etab "
            SQL &= "   INNER JOIN TSF_EtabInfos ON TSF_Etab.EtabInfos_Id = TSF_EtabInfos.EtabInfos_Id "
            SQL &= " ORDER BY TSF_Etab.Etab_Id"

            If Not BDD.ExecuteSelect(SQL, "Liste", Liste) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return -1
            End If

            If Liste.Tables(0).Rows.Count > 0 Then
                Code_2p5_Etab = SiDbNull(Liste.Tables(0).Rows(0).Item("EtabInfos_Code_2p5"), RetourDbNull.ValeurParDefaut)
            End If

        End If

        Return Code_2p5_Etab

    End Function

    ''' <summary>
    ''' Sums the pending cash payments for one host and one account. _AppliCompte chooses the
    ''' account. Cantine maps to COMPTE_INEXISTANT. A negative value is the account id itself, so -7
    ''' gives account 7. Any other value resolves to the establishment's default Kiosk account for
    ''' that application and host type.
    ''' </summary>
    Public Shared Function GetMntEncaissAttente(ByVal _AppliCompte As Integer, ByVal _Hote_Id As Integer, ByVal _Etab_Id As Integer, ByVal _TypeHote As TypeHote) As Integer

        Dim Compte_Id As Integer
        Dim Liste As New DataSet
        Dim SQL As String

        If _AppliCompte = Appli.Cantine Then
            Compte_Id = COMPTE_INEXISTANT
        ElseIf _AppliCompte < 0 Then
            Compte_Id = -_AppliCompte
        Else
            Compte_Id = GetDefaultCompte(_Etab_Id, GetCompteAffect(_AppliCompte, _TypeHote), Appli.Kiosk)
        End If


        SQL = " SELECT Sum (encaiss_mnt) as Montant"
        SQL &= " From KSK_Encaiss"
        SQL &= " WHERE Hote_Id = " & _Hote_Id
        SQL &= " AND Compte_Id = " & Compte_Id

        '---> Exécute la requête
        If Not BDD.ExecuteSelect(SQL, "Encaiss", Liste) Then
            MessageBox.Show(BDD.ErrorMessage, "KIOSK", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' SUM returns NULL when no row matches, which is mapped to 0. If the query fails, the
            ' message is shown and the function ends without a Return, so Visual Basic returns 0
            ' for the Integer.
            Return IIf(IsDBNull(Liste.Tables(0).Rows(0).Item(0)), 0, Liste.Tables(0).Rows(0).Item(0))
        End If

    End Function

    ''' <summary>
    ''' Resolves the account exactly as GetMntEncaissAttente does, then sums KSK_Prelev. Only when
    ''' that sum is 0 or NULL does it fall back to the direct-debit rows of TSC_DiskTG.
    ''' </summary>
    Public Shared Function GetMntPrelevAttente(ByVal _AppliCompte As Integer, ByVal _Hote_Id As Integer, ByVal _Etab_Id As Integer, ByVal _TypeHote As TypeHote) As Integer

        Dim Compte_Id As Integer
        Dim Liste As New DataSet
        Dim SQL As String

        If _AppliCompte = Appli.Cantine Then
            Compte_Id = COMPTE_INEXISTANT
        ElseIf _AppliCompte < 0 Then
            Compte_Id = -_AppliCompte
        Else
            Compte_Id = GetDefaultCompte(_Etab_Id, GetCompteAffect(_AppliCompte, _TypeHote), Appli.Kiosk)
        End If

        SQL = " SELECT Sum(Prelev_Mnt) as Montant"
        SQL &= " From KSK_Prelev"
        SQL &= " WHERE Hote_Id =" & _Hote_Id
        ' The vbTab only separates SQL tokens, in the same way as the leading spaces on other
        ' lines.
        SQL &= vbTab & "AND Compte_Id = " & Compte_Id

        If Not BDD.ExecuteSelect(SQL, "Prelev", Liste) Then
            MessageBox.Show(BDD.ErrorMessage, "KIOSK", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            Dim Result As Integer = IIf(IsDBNull(Liste.Tables(0).Rows(0).Item(0)), 0, Liste.Tables(0).Rows(0).Item(0))
            If Result = 0 Then
                SQL = " SELECT Sum(DiskTG_Mnt) as Montant"
                SQL &= " From TSC_DiskTG"
                SQL &= " WHERE Hote_Id = " & _Hote_Id
                SQL &= vbTab & "AND DiskTG_Prelevement = True"
                ' The canteen counts direct debits linked to a debt (Creance_Id set). The account
                ' modes count unlinked debits of the resolved account.
                If _AppliCompte = Appli.Cantine Then
                    '---> Pour le mode compte y a pas de creance associée
                    '---> Pour la cantine y en a une
                    SQL &= vbTab & "AND Creance_Id IS NOT Null "
                Else
                    SQL &= vbTab & "AND Creance_Id IS Null "
                    SQL &= vbTab & "AND Compte_Id = " & Compte_Id
                End If
                If Not BDD.ExecuteSelect(SQL, "PrelevDiskTG", Liste) Then
                    MessageBox.Show(BDD.ErrorMessage, "KIOSK", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' The second select adds a PrelevDiskTG table to the same DataSet after
                    ' Prelev, so its sum is read from Tables(1) and not from Tables(0).
                    Return IIf(IsDBNull(Liste.Tables(1).Rows(0).Item(0)), 0, Liste.Tables(1).Rows(0).Item(0))
                End If
            Else
                Return Result
            End If
        End If

    End Function

    ''' <summary>
    ''' Claims the host's replacement cards that are valid on _Jour for one application. Only rows
    ''' whose CarteRemplace_UtiliseAppli is still NULL are updated, so a card already claimed by
    ''' another application keeps its owner, and a second call changes nothing.
    ''' </summary>
    Public Shared Function MarquerCarteRemplaceCommeUtilisee(ByVal _Appli_Id As Appli, _
                                                             ByVal _Hote_Id As Integer, _
                                                             ByVal _CarteRemplace_Carte As Integer, _
                                                             ByVal _Jour As Date) As Boolean
        Dim SQL As String

        SQL = "  UPDATE TSF_CarteRemplace "
        SQL &= " SET "
        SQL &= "   CarteRemplace_UtiliseAppli = " & _Appli_Id
        SQL &= " WHERE CarteRemplace_UtiliseAppli IS Null "
        SQL &= "   AND Hote_Id = " & _Hote_Id
        SQL &= "   AND CarteRemplace_DateDebut <= " & ToDateBDD(_Jour)
        SQL &= "   AND CarteRemplace_DateFin >= " & ToDateBDD(_Jour)

        ' The value CarteRempUtiliseeAvecOuSansCa means any card. Every other value restricts the
        ' update to that CarteRemplace_Carte.
        If _CarteRemplace_Carte <> TypeCaRempUtilisableCa.CarteRempUtiliseeAvecOuSansCa Then
            SQL &= " AND CarteRemplace_Carte = " & _CarteRemplace_Carte
        End If

        If Not BDD.ExecuteUpdate(SQL) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Builds one row per qualité (regime) with a default mode and a Self tariff. A configured
    ''' default is kept. Otherwise the most common combination among current hosts of the
    ''' establishment is used, then TarifEleveParDefaut. Throws when a money mode still has no
    ''' tariff.
    ''' </summary>
    Public Shared Function RemplirTableQualite(ByVal Etab_Id As Integer, _
                                               ByVal TarifEleveParDefaut As Integer) As DataTable

        Dim rowQualite As DataRow
        Dim rowHoteModeTarif As DataRow
        Dim SQL As String
        Dim DonneesQualite As New DataSet

        ' Charger les caractéristiques des qualités (qu'est-ce qui est configuré par défaut ?)
        SQL = "  SELECT TSF_Regime.Regime_Id, Regime_Lib, Regime_Num, Regime_Defaut_Mode, Regime_Defaut_Tarif_Self, RDR.DroitResto_Id "
        SQL &= " FROM TSF_Regime "
        ' The LEFT JOIN keeps regimes without a Self restaurant right. The inner join inside it
        ' restricts the rights to Appli.Self, and GROUP BY removes repeated rows.
        SQL &= "   LEFT JOIN (TSF_RegimeDroitResto RDR INNER JOIN TSF_DroitResto DR ON (RDR.DroitResto_Id = DR.DroitResto_Id AND DR.Appli_Id = " & Appli.Self & ")) ON RDR.Regime_Id = TSF_Regime.Regime_Id "
        SQL &= " GROUP BY TSF_Regime.Regime_Id, Regime_Lib, Regime_Num, Regime_Defaut_Mode, Regime_Defaut_Tarif_Self, RDR.DroitResto_Id "
        SQL &= " ORDER BY TSF_Regime.Regime_Id "
        If Not BDD.ExecuteSelect(SQL, "Qualite", DonneesQualite) Then
            Throw New Exception("Erreur dans RemplirTableQualite." & vbCrLf & vbCrLf &
                                "Détail :" & vbCrLf & BDD.ErrorMessage)
        End If


        ' Charger les caractéristiques de mode et tarif utilisé
        SQL = "  SELECT Regime_Id, COUNT(TSF_Hote.Hote_Id) AS NbHotes, TSF_Hote.Hote_Mode, TSC_HoteTarif.Tarif_Id "
        SQL &= " FROM TSF_Hote "
        SQL &= "   LEFT JOIN TSC_HoteTarif ON TSC_HoteTarif.Hote_Id = TSF_Hote.Hote_Id "
        SQL &= "   LEFT JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id "
        SQL &= " WHERE Hote_Supprime = False "
        ' Counts only hosts that are not deleted, not in an outgoing division, with Hote_Elecom 0,
        ' and whose tariff is absent or a Self tariff. NbHotes DESC puts the most used mode and
        ' tariff first within each regime.
        SQL &= "   AND (Division_Id IS NULL OR Division_Id NOT IN (SELECT Division_Id FROM TSF_Division WHERE Division_Sortante = True))"
        SQL &= "   AND (TSC_Tarif.Appli_Id IS NULL OR TSC_Tarif.Appli_Id = " & Appli.Self & ")"
        SQL &= "   AND TSF_Hote.Hote_Elecom = 0"
        SQL &= "   AND Etab_Id = " & Etab_Id
        SQL &= " GROUP BY Regime_Id, TSF_Hote.Hote_Mode, TSC_HoteTarif.Tarif_Id "
        SQL &= " ORDER BY Regime_Id ASC, NbHotes DESC "
        If Not BDD.ExecuteSelect(SQL, "ModeEtTarifUtilise", DonneesQualite) Then
            Throw New Exception("Erreur dans RemplirTableQualite." & vbCrLf & vbCrLf &
                                "Détail :" & vbCrLf & BDD.ErrorMessage)
        End If

        For Each rowQualite In DonneesQualite.Tables("Qualite").Rows
            ' Mode
            If IsDBNull(rowQualite("Regime_Defaut_Mode")) Then
                ' Pas configuré. Si ce Regime_Id est utilisé, prendre le mode (et le tarif) le plus utilisé.
                For i As Integer = 0 To DonneesQualite.Tables("ModeEtTarifUtilise").Rows.Count - 1
                    rowHoteModeTarif = DonneesQualite.Tables("ModeEtTarifUtilise").Rows(i)
                    If rowHoteModeTarif.Item("Regime_Id") = rowQualite.Item("Regime_Id") Then
                        rowQualite.Item("Regime_Defaut_Mode") = rowHoteModeTarif.Item("Hote_Mode")
                        If IsDBNull(rowHoteModeTarif("Tarif_Id")) Then
                            Exit For
                        End If
                        rowQualite.Item("Regime_Defaut_Tarif_Self") = rowHoteModeTarif("Tarif_Id")
                        Exit For
                    End If
                Next
            End If
            ' Mode et tarif par défaut si toujours pas défini
            If IsDBNull(rowQualite("Regime_Defaut_Mode")) Then
                ' On utilise le filet de sécurité : TarifEleveParDefaut
                Dim MontantTarif As Integer = TarifEleveParDefaut
                ' Example: TarifEleveParDefaut 350 gives Mode.Argent with 350 stored as the
                ' tariff. A value of 0 or below gives Mode.Forfait with no tariff.
                If MontantTarif > 0 Then
                    rowQualite("Regime_Defaut_Mode") = Mode.Argent
                    rowQualite("Regime_Defaut_Tarif_Self") = MontantTarif
                Else
                    rowQualite("Regime_Defaut_Mode") = Mode.Forfait
                    rowQualite("Regime_Defaut_Tarif_Self") = DBNull.Value
                End If
            End If
            ' Tarif (ou tarif par défaut) si mode argent.
            If rowQualite("Regime_Defaut_Mode") <> Mode.Forfait AndAlso IsDBNull(rowQualite("Regime_Defaut_Tarif_Self")) Then
                Throw New Exception("La qualité '" & rowQualite("Regime_Lib") & "' n'a pas de tarif par défaut." & vbCrLf &
                                    "Veuillez en configurer un dans LorbeVo par le menu Configuration -> Qualités." & vbCrLf &
                                    "Vous pourrez ensuite relancer cet outil d'import.")
            End If
            ' A forfait carries no tariff, so any tariff copied from the configuration or from
            ' host statistics is cleared.
            If rowQualite("Regime_Defaut_Mode") = Mode.Forfait Then
                ' forfait : pas de tarif à stocker
                rowQualite("Regime_Defaut_Tarif_Self") = DBNull.Value
            End If
        Next

        ' Copy returns a standalone table, detached from the local DataSet that also holds
        ' ModeEtTarifUtilise.
        Return DonneesQualite.Tables("Qualite").Copy()

    End Function

    ''' <summary>
    ''' Runs at most once per database, as guarded by IsRazINE2018Requis. It moves every non-empty
    ''' INE that does not match 9 digits plus 2 capital letters into the host memo, clears it, and
    ''' then records the Raz_INE_2018 event.
    ''' </summary>
    Public Shared Sub RazINE2018SiBesoin()

        Dim ds As New DataSet
        Dim SQL As String

        If IsRazINE2018Requis() Then

            ' S'il y a des hôtes qui ont encore leur ancien INE
            SQL = "  SELECT Hote_Id, HoteInfos_Ine "
            SQL &= " FROM TSF_HoteInfos "
            SQL &= "   INNER JOIN TSF_Hote USING (HoteInfos_Id) "
            SQL &= " WHERE HoteInfos_Ine IS NOT NULL "
            SQL &= "   AND LENGTH(TRIM(HoteInfos_Ine)) > 0 "
            ' INE qui ne sont pas au format : 9 chiffres + 2 lettres
            SQL &= "   AND NOT (HoteInfos_Ine ~ '^[0-9]{9}[A-Z]{2}$') "
            If Not BDD.ExecuteSelect(SQL, "IneADeplacer", ds, False) Then
                Throw New Exception("Erreur dans RazINE2018SiBesoin." & vbCrLf & vbCrLf & _
                                    "Détail :" & vbCrLf & BDD.ErrorMessage)
            End If

            ' On déplace les INE dans la partie info sup (Memo2), pour qu'ils ne soient pas perdus
            Dim CptHoteATraiter As Integer = 0
            For Each row As DataRow In ds.Tables("IneADeplacer").Rows
                SQL = "  UPDATE TSF_HoteMemo "
                ' The old value is appended to the memo before the INE is cleared, so it is kept.
                ' COALESCE turns a NULL memo into text, so the concatenation does not yield NULL.
                SQL &= "   SET HoteMemo_Memo2 = COALESCE(HoteMemo_Memo2, '') || " & ToTxtBDD("(INE ancien format:" & row.Item("HoteInfos_Ine") & ")")
                SQL &= " WHERE Hote_Id = " & row.Item("Hote_Id")
                If Not BDD.ExecuteUpdate(SQL, False) Then
                    Throw New Exception("Erreur dans RazINE2018SiBesoin." & vbCrLf & vbCrLf &
                                        "Détail :" & vbCrLf & BDD.ErrorMessage)
                End If
                ' A host cleared here no longer passes the LENGTH(TRIM()) > 0 filter. If an
                ' exception interrupts the loop, a later run only picks up the hosts that still
                ' have an old INE, because the event is not yet recorded.
                Hote.ModifierINE(row.Item("Hote_Id"), "", False)
                CptHoteATraiter += 1
            Next

            ' Recording this event makes IsRazINE2018Requis return False from then on. The count
            ' goes into the event text with a plural "s" above 1.
            Evenement.SetEvenSoft(Acte.Raz_INE_2018, "Suppression des INE de " & CptHoteATraiter & " personne" & IIf(CptHoteATraiter > 1, "s", "") & ".")

        End If

    End Sub
    ''' <summary>
    ''' Makes sure a TSC_CompteEtab link exists between the account and one establishment, or every
    ''' establishment when Etab.Tout is passed. It inserts only missing links, so repeated calls
    ''' create no duplicates. Any failure shows the error and returns False.
    ''' </summary>
    Public Shared Function SetCompteVisibleParEtab(ByVal _Etab_Id As Integer, ByVal _Compte_Id As Integer) As Boolean

        Dim SQL As String
        Dim Donnees As New DataSet

        If _Etab_Id = Etab.Tout Then
            ' faire tourner pour tous les établissements
            If Not BDD.ExecuteSelect("SELECT Etab_Id FROM TSF_Etab", "Etab", Donnees, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            ' Each pass queries the existing link for one establishment and inserts the link only
            ' when none is found.
            For Each row As DataRow In Donnees.Tables("Etab").Rows
                SQL = "  SELECT * "
                SQL &= " FROM TSC_CompteEtab "
                SQL &= " WHERE Compte_Id = " & _Compte_Id
                SQL &= "   AND Etab_Id = " & row.Item("Etab_Id")
                If Not BDD.ExecuteSelect(SQL, "Visible", Donnees, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                If Donnees.Tables("Visible").Rows.Count = 0 Then
                    'Ajoute l'association
                    SQL = "INSERT INTO TSC_CompteEtab "
                    SQL &= "(Compte_id, Etab_Id) "
                    SQL &= "VALUES ("
                    SQL &= _Compte_Id & ", "
                    SQL &= row.Item("Etab_Id") & " "
                    SQL &= ")"
                    If Not BDD.ExecuteInsert(SQL, False) Then
                        MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End If
                ' Clearing the reused Visible table makes the next pass's row count cover only the
                ' next establishment, not rows left from earlier ones.
                Donnees.Tables("Visible").Clear()
            Next
        Else
            SQL = "  SELECT * "
            SQL &= " FROM TSC_CompteEtab "
            SQL &= " WHERE Compte_Id = " & _Compte_Id
            SQL &= "   AND Etab_Id = " & _Etab_Id
            If Not BDD.ExecuteSelect(SQL, "Visible", Donnees, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            If Donnees.Tables("Visible").Rows.Count = 0 Then
                'Ajoute l'association
                SQL = "INSERT INTO TSC_CompteEtab "
                SQL &= "(Compte_id, Etab_Id) "
                SQL &= "VALUES ("
                SQL &= _Compte_Id & ", "
                SQL &= _Etab_Id & " "
                SQL &= ")"
                If Not BDD.ExecuteInsert(SQL, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If
        End If
        Return True

    End Function

#End Region

End Class
