Imports VELRELIA.Data
Imports VELRELIA.Conversion

''' <summary>
''' Shared functions only. Most run on the shared Bdd connection, show the database message on
''' failure and return 0, -1 or False. Jetable numbers live in Jet_Cj. Replacement card numbers in
''' CarteRemplace_Carte are compared with them after subtracting 65525.
''' </summary>
Public Class CarteJetable
    ''' <summary>
    ''' Minimum gap width used by FindTJ and GetNextNumTJ when picking a free number.
    ''' </summary>
    ''' <summary>Début de la plage des tickets jetables dans CarteRemplace_Carte (numéro stocké = PLAGE_TJ_DEBUT + numéro du ticket).</summary>
    Public Const PLAGE_TJ_DEBUT As Integer = 65525
    Private Const TROU_CJ_TJ As Integer = 1000     'Taille du trou entre le numéro de carte recyclée et la première carte de fidélité.
    ''' <summary>
    ''' Supplies the message shown when IsQuotaOK finds a quota used up.
    ''' </summary>
    Private Shared rmAnomalie As New Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly) 'Gestionnaire des messages d'erreurs

    ''' <summary>Crée une carte jetable vierge.</summary>
    ''' <param name="_NumCarte">Numéro physique de la carte.</param>
    ''' <param name="_Tarif_Id">Tarif associé à la carte jetable.</param>
    ''' <param name="_Prix_Unitaire">Montant facturé au client pour cette carte.</param>
    ''' <param name="_JetDistrib_Id">Identifiant du distributeur de la carte jetable.</param>
    ''' <param name="_User">Nom de la personne qui crée la carte.</param>
    ''' <param name="_Appli_Id">Application maître de la carte jetable.</param>
    ''' <param name="_Quantite">Quota d'utilisation de la carte jetable.</param>
    ''' <param name="_Usage">Moment d'utilisation de la carte jetable.</param>
    ''' <param name="_Borne">Borne où la carte jetable est autorisée (langage binaire).</param>
    ''' <param name="_Detail">Commentaire à associer à la carte jetable.</param>
    ''' <returns>Retourne Id de la carte jetable créée.</returns>
    Public Shared Function ActiveCarte(ByVal _NumCarte As Integer, _
                               ByVal _Tarif_Id As Integer, _
                               ByVal _Prix_Unitaire As Integer, _
                               ByVal _JetDistrib_Id As Integer, _
                               ByVal _User As String, _
                               ByVal _Appli_Id As Integer, _
                               ByVal _Quantite As Integer, _
                               ByVal _Usage As Usage, _
                               ByVal _Borne As Integer, _
                               ByVal _Detail As String, _
                               Optional ByVal _DateFinValidite As Date = Nothing) As Integer
        Dim strSQL As String = String.Empty
        Dim DS As New DataSet
        Dim jet_id As Integer

        '__________________________________________
        'Début de transaction
        If Bdd.Open = False Then
            ' Every failure shows the database message and returns -1. The card id is returned
            ' only after commit and close both succeed.
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return -1
        End If
        If Bdd.BeginTransaction = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return -1
        End If
        ' The id is drawn before the insert because the quota row below needs it as its Jet_Id.
        If Bdd.ExecuteStoredProcedure("SELECT NextId('TSF_Jet')", DS) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return -1
        End If
        jet_id = DS.Tables(0).Rows(0)(0)

        strSQL = "INSERT INTO TSF_Jet "
        strSQL &= "(Jet_Id, Tarif_Id, JetDistrib_Id, Jet_Cj, Jet_Active, Jet_Utilisateur, Jet_Memo, Tarif_Mnt)"
        strSQL &= "VALUES ("
        strSQL &= jet_id & ", "
        strSQL &= _Tarif_Id & ","
        strSQL &= _JetDistrib_Id & ", "
        strSQL &= _NumCarte & ", "
        ' Jet_Active stores the activation time stamp.
        strSQL &= "'" & Now().ToString("u") & "',"
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(_User) & ", "
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(_Detail) & ", "
        strSQL &= _Prix_Unitaire & ") "

        If Bdd.ExecuteInsert(strSQL) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return -1
        End If
        '__________________________________________
        'Enregistrement de l'application dans la carte jetable
        strSQL = "INSERT INTO TSF_Quota "
        strSQL &= "(Quota_Id, Jet_Id, Appli_Id, Quota_Qte, Quota_Usage, Quota_Debut, Quota_Fin, Quota_Borne) "
        strSQL &= "VALUES ("
        strSQL &= "NextId('TSF_Quota'), "
        strSQL &= jet_id & ", "
        strSQL &= _Appli_Id & ", "
        strSQL &= _Quantite & ", "
        strSQL &= CInt(_Usage) & ", "
        ' The quota starts today; SavePassage may later move this start back.
        strSQL &= VELRELIA.Conversion.Convert.ToDateBDD(Date.Today) & ", "

        ' A default Date means no end date, so Quota_Fin is left null.
        If _DateFinValidite = Nothing Then
            strSQL &= " Null, "
        Else
            strSQL &= VELRELIA.Conversion.Convert.ToDateBDD(_DateFinValidite) & ", "
        End If

        strSQL &= _Borne & ")"

        If Bdd.ExecuteInsert(strSQL) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return -1
        End If

        '__________________________________________
        'Fin de transaction
        If Bdd.CommitTransaction = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return -1
        End If
        If Bdd.Close = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return -1
        End If

        Return jet_id
    End Function

    ''' <summary>
    ''' Efface complètement une carte jetable.
    ''' </summary>
    ''' <param name="jetId">Identifiant de la carte jetable à effacer.</param>
    ''' <returns>Retourne True si la suppression a réussie, sinon False.</returns>
    Public Shared Function DeleteCJ(ByVal jetId As Integer, Optional ByVal deleteJournal As Boolean = False) As Boolean
        Dim strSQL As String = ""

        ' Journal rows are deleted only on request, and before the card in the same command.
        If deleteJournal = True Then
            'Suppression du journal lié à la carte jetable
            strSQL = "DELETE FROM TSC_Journal "
            strSQL &= " WHERE Jet_Id = " & jetId & "; " & vbNewLine
        End If

        'Suppression de la carte jetable (Delete Cascade)
        strSQL &= "DELETE FROM TSF_Jet "
        strSQL &= " WHERE Jet_Id = " & jetId & ";"

        'Supression de la référence dans une éventuelle commande de la seconde
        strSQL &= "  UPDATE KSK_Transaction "
        strSQL &= "   SET Jet_Cj = null"
        ' Clears Jet_Cj on the single most recent KSK_Transaction from this machine's IP address,
        ' dated between 30 minutes ago and 5 minutes ahead.
        strSQL &= " WHERE Transaction_Id = (SELECT MAX(Transaction_Id) "
        strSQL &= "                         FROM KSK_Transaction"
        strSQL &= "                         WHERE Transaction_IP_Kiosk = " & VELRELIA.Conversion.Convert.ToTxtBDD(Environnement.Environnement.GetIpAdresse)
        strSQL &= "                           AND Transaction_Date_Heure BETWEEN " & VELRELIA.Conversion.Convert.ToDateBDD(Now.AddMinutes(-30))
        strSQL &= "                           AND " & VELRELIA.Conversion.Convert.ToDateBDD(Now.AddMinutes(5))
        strSQL &= "                         ) "

        ' All statements are sent as one command; False is returned only if that command fails.
        If Bdd.ExecuteCommand(strSQL) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Retourne un numéro de carte physique entre cartes temporaires non imprimées et cartes jetables actives
    ''' </summary>
    ''' <returns>Retourne un numéro de carte entière, 0 en cas d'erreur</returns>
    Private Shared Function FindTJ() As Integer
        Dim sql As String = String.Empty
        Dim ds As DataSet = Nothing
        Dim Min As Integer
        Dim Max As Integer

        'Recherche des trous (entre cartes jetables et cartes temporaires)
        'Ces trous doivent faire une interval >= TROU_CJ_TJ
        sql = "SELECT null As min, Min(CarteRemplace_Carte)-1 As max FROM TSF_CarteRemplace WHERE CarteRemplace_Imprimee"
        sql &= " UNION"
        ' Each printed number whose successor is not printed starts a gap. The gap runs up to one
        ' below the next printed number above it.
        sql &= " SELECT A.CarteRemplace_Carte + 1 As min, Min(B.CarteRemplace_Carte) - 1 As max"
        sql &= "   FROM TSF_CarteRemplace AS A, TSF_CarteRemplace AS B"
        sql &= " WHERE NOT EXISTS ("
        sql &= "   SELECT C.CarteRemplace_Carte"
        sql &= "     FROM TSF_CarteRemplace AS C "
        sql &= "   WHERE A.CarteRemplace_Carte + 1 = C.carteremplace_carte AND C.CarteRemplace_Imprimee)"
        sql &= " AND B.CarteRemplace_Carte > A.CarteRemplace_Carte AND A.CarteRemplace_Imprimee AND B.CarteRemplace_Imprimee"
        sql &= "   GROUP BY A.carteremplace_carte "
        sql &= " UNION"
        sql &= " SELECT Max(CarteRemplace_Carte)+1, null FROM TSF_CarteRemplace WHERE CarteRemplace_Imprimee"
        ' The ordering covers the whole UNION. PostgreSQL sorts nulls last in ascending order, so
        ' the open gap above the highest number is tried last.
        sql &= " ORDER BY max; "

        ' Rows come from three parts: the gap below the lowest printed number (min null), the gaps
        ' between printed numbers, and the gap above the highest (max null).
        If Bdd.ExecuteSelect(sql, "trouTJ", ds) = False Then Return 0

        For Each dr As DataRow In ds.Tables("trouTJ").Rows
            'Calcul des numéros de carte minimum et maximum des trous trouvés
            If IsDBNull(dr.Item("min")) Then
                Min = 65536
            Else
                Min = dr.Item("min")
            End If
            If IsDBNull(dr.Item("max")) Then
                Max = 99999
            Else
                ' The upper end is capped at 99999, so a gap lying wholly beyond it has a negative
                ' width and is skipped.
                Max = CInt(IIf(dr.Item("max") > 99999, 99999, dr.Item("max")))
            End If

            ' Width is Max - Min, so the smallest accepted gap holds TROU_CJ_TJ + 1 numbers.
            ' Example: lowest printed 66000 gives 65536 to 65999, width 463, skipped. Printed
            ' 67200 then 70000 gives 67201 to 69999, width 2798, and 67201 is returned.
            If Max - Min >= TROU_CJ_TJ Then
                Return Min  'Si le trou est suffisament grand, retourne le premier numéro disponible
            End If
        Next

        ' 0 means either no gap was wide enough or the query failed; no message is shown here.
        Return 0
    End Function

    ''' <summary>
    ''' Retourne le numéro de la dernière carte temporaire ou cartes jetable recyclée enregistrée
    ''' </summary>
    Public Shared Function GetLastNumTJ() As Integer
        Dim sql As String = String.Empty
        Dim ds As DataSet = Nothing

        sql = "SELECT CarteRemplace_Carte "
        sql &= " FROM TSF_CarteRemplace"
        ' Latest by distribution date, not by highest number. Returns 0 when the table is empty or
        ' the value is null.
        sql &= " ORDER BY CarteRemplace_DateDistrib DESC LIMIT 1;"

        If Bdd.ExecuteSelect(sql, "tj", ds) Then
            If ds.Tables(0).Rows.Count > 0 AndAlso IsDBNull(ds.Tables(0).Rows(0).Item(0)) = False Then
                Return ds.Tables(0).Rows(0).Item(0)
            End If
        End If

        Return 0
    End Function

    ''' <summary>Retourne le nombre de passages sur toutes les applications d'une carte jetable.</summary>
    ''' <param name="_Jet_Id">Identifiant de la carte jetable à tester.</param>
    ''' <param name="_Acte">Nombre de passages effectué pour le type d'acte.</param>
    ''' <returns>Retourne le nombre de passages sur toutes les applications d'une carte jetable.</returns>
    Public Overloads Shared Function GetNbPassages(ByVal _Jet_Id As Integer, ByVal _Acte As Acte) As Integer
        ' -1 for usage and terminal, and Nothing dates, mean no filter on them.
        Return GetNbPassages(_Jet_Id, _Acte, CType(-1, Usage), -1, Nothing, Nothing)
    End Function

    ''' <summary>Retourne le nombre de passages sur toutes les applications d'une carte jetable.</summary>
    ''' <param name="_Jet_Id">Identifiant de la carte jetable à tester.</param>
    ''' <param name="_Acte">Nombre de passages effectué pour le type d'acte.</param>
    ''' <param name="_Borne">Borne où le passage a été effectué. (langage binaire)</param>
    ''' <returns>Retourne le nombre de passages sur toutes les applications d'une carte jetable.</returns>
    Public Overloads Shared Function GetNbPassages(ByVal _Jet_Id As Integer, ByVal _Acte As Acte, ByVal _Borne As Integer) As Integer
        Return GetNbPassages(_Jet_Id, _Acte, CType(-1, Usage), _Borne, Nothing, Nothing)
    End Function

    ''' <summary>Retourne le nombre de passages sur toutes les applications d'une carte jetable.</summary>
    ''' <param name="_Jet_Id">Identifiant de la carte jetable à tester.</param>
    ''' <param name="_Acte">Nombre de passages effectué pour le type d'acte.</param>
    ''' <param name="_DateDebut">Date de début à partir de laquelle les passages seront comptés.</param>
    ''' <param name="_DateFin">Date de fin après laquelle les passages ne seront plus comptés.</param>
    ''' <returns>Retourne le nombre de passages sur toutes les applications d'une carte jetable.</returns>
    Public Overloads Shared Function GetNbPassages(ByVal _Jet_Id As Integer, _
                                                   ByVal _Acte As Acte, _
                                                   ByVal _DateDebut As Date, _
                                                   ByVal _DateFin As Date) As Integer
        Return GetNbPassages(_Jet_Id, _Acte, CType(-1, Usage), -1, _DateDebut, _DateFin)
    End Function

    ''' <summary>Retourne le nombre de passages de tous les utilisateurs sur toutes les applications.</summary>
    ''' <param name="_Acte">Nombre de passages effectué pour le type d'acte.</param>
    ''' <param name="_Usage">Nombre de passages effectué pour le type d'usage.</param>
    ''' <param name="_DateDebut">Date de début à partir de laquelle les repas seront comptés.</param>
    ''' <param name="_DateFin">Date de fin après laquelle les repas ne seront plus comptés.</param>
    ''' <returns>Retourne le nombre de passages de tous les utilisateurs sur toutes les applications.</returns>
    Public Overloads Shared Function GetNbPassages(ByVal _Acte As Acte, ByVal _Usage As Usage, _
                                         ByVal _DateDebut As Date, ByVal _DateFin As Date) As Integer

        ' -1 as card id counts the passages of all cards.
        Return GetNbPassages(-1, _Acte, _Usage, -1, _DateDebut, _DateFin)
    End Function

    ''' <summary>Retourne le nombre de passages de tous les utilisateurs sur toutes les applications.</summary>
    ''' <param name="_Acte">Nombre de passages effectué pour le type d'acte</param>
    ''' <param name="_Usage">Nombre de passages effectué pour le type d'usage</param>
    ''' <param name="_DateDebut">Date de début à partir de laquelle les repas seront comptés</param>
    ''' <param name="_DateFin">Date de fin après laquelle les repas ne seront plus comptés</param>
    ''' <param name="_Etab_Id">Etablissement utilisé pour le remboursement des repas</param>
    ''' <returns>Retourne le nombre de passages de tous les utilisateurs sur toutes les applications.</returns>
    Public Overloads Shared Function GetNbPassages(ByVal _Acte As Acte, ByVal _Usage As Usage, _
                                                   ByVal _DateDebut As Date, ByVal _DateFin As Date, _
                                                   ByVal _Etab_Id As Integer) As Integer

        Return GetNbPassages(-1, _Acte, _Usage, -1, _DateDebut, _DateFin, _Etab_Id)
    End Function

    ''' <summary>Retourne le nombre de passages sur toutes les applications d'une carte jetable.</summary>
    ''' <param name="_Jet_Id">Identifiant de la carte jetable à tester.</param>
    ''' <param name="_Acte">Nombre de passages effectué pour le type d'acte.</param>
    ''' <param name="_Usage">Nombre de passages effectué pour le type d'usage.</param>
    ''' <param name="_Borne">Borne où le passage a été effectué. (langage binaire)</param>
    ''' <param name="_DateDebut">Date de début à partir de laquelle les passages seront comptés.</param>
    ''' <param name="_DateFin">Date de fin après laquelle les passages ne seront plus comptés.</param>
    ''' <returns>Retourne le nombre de passages sur toutes les applications d'une carte jetable.</returns>
    Public Overloads Shared Function GetNbPassages(ByVal _Jet_Id As Integer, _
                                                   ByVal _Acte As Acte, _
                                                   ByVal _Usage As Usage, _
                                                   ByVal _Borne As Integer, _
                                                   ByVal _DateDebut As Date, _
                                                   ByVal _DateFin As Date) As Integer

        Return GetNbPassages(_Jet_Id, _Acte, _Usage, _Borne, _DateDebut, _DateFin, 0)
    End Function

    ''' <summary>
    ''' Retourne le nombre de passages avec les conditions complètes
    ''' </summary>
    ''' <param name="_Jet_Id">Identifiant de la carte jetable à tester.</param>
    ''' <param name="_Acte">Nombre de passages effectué pour le type d'acte.</param>
    ''' <param name="_Usage">Nombre de passages effectué pour le type d'usage.</param>
    ''' <param name="_Borne">Borne où le passage a été effectué. (langage binaire)</param>
    ''' <param name="_DateDebut">Date de début à partir de laquelle les passages seront comptés.</param>
    ''' <param name="_DateFin">Date de fin après laquelle les passages ne seront plus comptés.</param>
    ''' <param name="_Etab_Id">Etablissement utilisé pour le remboursement des repas</param>
    Public Overloads Shared Function GetNbPassages(ByVal _Jet_Id As Integer, _
                                                   ByVal _Acte As Acte, _
                                                   ByVal _Usage As Usage, _
                                                   ByVal _Borne As Integer, _
                                                   ByVal _DateDebut As Date, _
                                                   ByVal _DateFin As Date, _
                                                   ByVal _Etab_Id As Integer) As Integer
        Dim DS As DataSet

        Dim strSQL As String = "SELECT COUNT(*) AS NbPassage "
        strSQL &= "FROM TSC_Journal "
        ' These inner joins count only journal rows that have a JournalResto line and a card with
        ' an existing distributor. This keeps the credit half of each passage out of the count.
        strSQL &= "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        strSQL &= "	INNER JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id "
        strSQL &= "	INNER JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id "
        strSQL &= "WHERE TSC_Journal.Journal_Passage_Ok "
        strSQL &= "	AND TSC_Journal.Jet_Id IS NOT Null"
        ' The filters exclude each other: a card id wins over _Etab_Id. _Etab_Id 0 falls back to
        ' the user's establishment list, and an empty list means no establishment filter.
        If _Jet_Id <> -1 Then
            strSQL &= "	AND TSC_Journal.Jet_Id = " & _Jet_Id & " "
        ElseIf _Etab_Id <> 0 Then
            strSQL &= " AND TSF_JetDistrib.Etab_Id = " & _Etab_Id & " "
        Else
            Dim listEtab As String = Autorisation.GetListEtab
            If listEtab.Length <> 0 Then strSQL &= " AND TSF_JetDistrib.Etab_Id IN (" & listEtab & ") "
        End If
        strSQL &= "	AND TSC_Journal.Journal_Acte = " & CInt(_Acte) & " "
        ' Usage -1 or Tous, terminal -1 and a Nothing date each drop that filter. The start bound
        ' is inclusive and the end bound exclusive. The terminal is matched by equality, not as a
        ' bit set.
        If _Usage <> CType(-1, Usage) AndAlso _Usage <> Usage.Tous Then strSQL &= "	AND TSC_Journal.Journal_Usage = " & CInt(_Usage) & " "
        If _Borne <> -1 Then strSQL &= "	AND TSC_JournalResto.JournalResto_Borne = " & _Borne & " "
        If _DateDebut <> Nothing Then strSQL &= "	AND TSC_Journal.Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(_DateDebut.ToString) & " "
        If _DateFin <> Nothing Then strSQL &= "	AND TSC_Journal.Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(_DateFin.ToString) & " "

        DS = New DataSet
        If Bdd.ExecuteSelect(strSQL, "NbPassage", DS) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return 0
        End If

        ' COUNT always returns one row, so Rows(0) exists whenever the query succeeds. A read
        ' error also returns 0, which cannot be told apart from no passages.
        Return DS.Tables(0).Rows(0)("NbPassage")
    End Function

    ''' <summary>
    ''' Allocates the next jetable card number below the bound returned by GetNextNumTJ.
    ''' </summary>
    Public Shared Function GetNextNumCJ() As Integer
        Dim sql As String = String.Empty
        Dim ds As DataSet = Nothing
        Dim maxTJ As Integer
        Dim lastCJ As Integer = 0

        maxTJ = GetNextNumTJ()
        ' A 0 from GetNextNumTJ is passed straight on as 0.
        If maxTJ = 0 Then Return 0
        sql = "SELECT Max(NumCarte) FROM ("
        ' Only numbers under maxTJ are considered, from both unpurged jetable cards and unprinted
        ' replacement cards shifted by 65525.
        sql &= " SELECT Max(Jet_Cj) As NumCarte FROM TSF_Jet WHERE Jet_Purge IS NULL AND Jet_Cj < " & maxTJ
        sql &= " UNION"
        sql &= " SELECT Max(COALESCE(CarteRemplace_Carte,0) - " & 65525 & ") As NumCarte "
        sql &= "   FROM TSF_CarteRemplace "
        sql &= "       WHERE (COALESCE(CarteRemplace_Carte,0) - " & 65525 & ") < " & maxTJ
        sql &= "   AND Not CarteRemplace_Imprimee ) As Tmp"

        If Bdd.ExecuteSelect(sql, "LastCJ", ds) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return 0
        End If
        lastCJ = CInt(VELRELIA.Conversion.Convert.SiDbNull(ds.Tables(0).Rows(0)(0), VELRELIA.Conversion.Convert.RetourDbNull.Zero))
        ' One above the highest used number under the bound, never less than 11. Example: highest
        ' used 250 gives 251; highest used 5 gives 11.
        Return CInt(IIf(lastCJ < 11, 11, lastCJ + 1))
    End Function

    ''' <summary>
    ''' Retourne le numéro de la prochaine carte de fidélité recyclée
    ''' </summary>
    Public Shared Function GetNextNumTJ2() As Integer
        Dim sql As String = String.Empty
        Dim ds As DataSet = Nothing
        Dim nextTJ As Integer = 0
        Dim numDelMois As Integer = 6

        'Boucle pour sélectionner le prochain numéro de carte recyclé
        'Si la recherche retourne 0, on supprime les cartes imprimées dont la date de fin dépasse "numDelMois" mois.
        Do
            ' Each failed search permanently deletes printed replacement cards whose end date is
            ' more than numDelMois months old: 6, then 5, then 4. FindTJ runs once before each of
            ' the three purges and not after the last one.
            nextTJ = FindTJ()

            If nextTJ = 0 Then
                sql = " DELETE FROM TSF_CarteRemplace " & _
                " WHERE CarteRemplace_Imprimee" & _
                " AND CarteRemplace_DateFin < " & VELRELIA.Conversion.Convert.ToDateBDD(Date.Now.AddMonths(-numDelMois))
                If Bdd.ExecuteDelete(sql) = False Then
                    Return 0
                End If
            Else
                Return nextTJ
            End If
            numDelMois -= 1
        Loop While numDelMois >= 4

        Return 0
    End Function

    ''' <summary>
    ''' Picks a temporary card number with a run of unused numbers below it at least TROU_CJ_TJ
    ''' long.
    ''' </summary>
    Public Shared Function GetNextNumTJ() As Integer
        Dim sql As String = String.Empty
        Dim dsResultat As DataSet = Nothing
        Dim lastCJ As Integer = 0
        ' With no used numbers, this start value is returned unchanged.
        Dim nextNumTJ As Integer = 34465

        'Recherche de tous les numéros de cartes jetables ainsi que les cartes de fidélité temporaire
        'Le 65525 correspond au nombre de cartes à la borne de rechargement des cartes jetables
        sql = "  SELECT NumCarte FROM ( "
        sql &= "   SELECT (Jet_Cj) As NumCarte FROM TSF_Jet WHERE Jet_Purge IS NULL "
        sql &= "   UNION "
        ' Unprinted replacement cards are brought onto the jetable number line by subtracting
        ' 65525, so both kinds compete for the same numbers. Example: 65600 counts as 75. Purged
        ' jetable cards no longer hold their number.
        sql &= "   SELECT (COALESCE(CarteRemplace_Carte,0) - " & 65525 & ") As NumCarte FROM TSF_CarteRemplace"
        sql &= " WHERE Not CarteRemplace_Imprimee "
        sql &= " ) As Tmp "
        sql &= " ORDER BY NumCarte DESC "

        If Bdd.ExecuteSelect(sql, "NumerosJetablesUtilises", dsResultat) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return 0
        End If

        For Each drNum As DataRow In dsResultat.Tables("NumerosJetablesUtilises").Rows
            ' Walks the used numbers from the top down. Any number no more than TROU_CJ_TJ below
            ' the candidate moves the candidate just under it. The first number further down ends
            ' the walk, leaving more than TROU_CJ_TJ free numbers below the result. A used number
            ' above the start value also moves the candidate, since it lies above the threshold.
            ' Example: used 34000, 33500, 32000 give 33999, then 33499, then stop at 32000,
            ' returning 33499 with 32001 to 33499 free.
            If drNum.Item("NumCarte") >= nextNumTJ - TROU_CJ_TJ Then
                nextNumTJ = drNum.Item("NumCarte") - 1
            Else
                Exit For
            End If
        Next

        ' A result under 11 is treated as no number available: the message is shown and 0 is
        ' returned.
        If nextNumTJ < 11 Then
            MessageBox.Show("Veuillez contacter l'assistance LorbeVo afin de vérifier vos numéros de cartes jetables.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return 0
        Else
            Return nextNumTJ
        End If
    End Function

    ''' <summary>Retourne la situation d'une carte jetable.</summary>
    ''' <param name="_Jet_Id">Identifiant de la carte jetable à tester.</param>
    ''' <returns>Retourne la situation d'une carte jetable.</returns>
    Public Shared Function GetSituation(ByVal _Jet_Id As Integer) As EtatCarteJet
        Dim DS As New DataSet
        Dim strSQL As String = ""

        strSQL = "SELECT * "
        strSQL &= "FROM TSF_Jet "
        strSQL &= "WHERE Jet_Id = " & _Jet_Id & " "

        If Bdd.ExecuteSelect(strSQL, "Liste", DS) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return EtatCarteJet.Valide
        End If

        If DS.Tables(0).Rows.Count > 0 Then
            ' The order of the checks matters. A burnt card reports Brulee even if it is also
            ' expired or purged, and expiry wins over purge. A validity limit equal to today is
            ' still valid. No row at all gives Inactive.
            If Not IsDBNull(DS.Tables(0).Rows(0)("Jet_Brule")) Then Return EtatCarteJet.Brulee
            If Not IsDBNull(DS.Tables(0).Rows(0)("Jet_Limite_Validite")) Then
                If CDate(DS.Tables(0).Rows(0)("Jet_Limite_Validite")).CompareTo(Date.Today) < 0 Then Return EtatCarteJet.Perimee
            End If
            If Not IsDBNull(DS.Tables(0).Rows(0)("Jet_Purge")) Then Return EtatCarteJet.Purgee
            Return EtatCarteJet.Valide
        End If

        Return EtatCarteJet.Inactive
    End Function

    ''' <summary>Retourne le total des repas consommés.</summary>
    ''' <param name="_DateRepas">Date des repas à compter.</param>
    ''' <param name="_Acte">Nombre de repas effectué pour le type d'acte.</param>
    ''' <param name="_Usage">Nombre de repas effectué pour le type d'usage.</param>
    ''' <returns>Retourne le total des repas consommés.</returns>
    Public Overloads Shared Function GetTotalRepas(ByVal _DateRepas As Date, ByVal _Acte As Acte, ByVal _Usage As Usage) As Integer
        Return GetTotalRepas(_DateRepas, _Acte, _Usage, -1)
    End Function

    ''' <summary>Retourne le total des repas consommés.</summary>
    ''' <param name="_DateRepas">Date des repas à compter.</param>
    ''' <param name="_Acte">Nombre de repas effectué pour le type d'acte.</param>
    ''' <param name="_Usage">Nombre de repas effectué pour le type d'usage.</param>
    ''' <param name="_Borne">Borne où le repas a été consommé. (langage binaire)</param>
    ''' <returns>Retourne le total des repas consommés.</returns>
    Public Overloads Shared Function GetTotalRepas(ByVal _DateRepas As Date, ByVal _Acte As Acte, ByVal _Usage As Usage, ByVal _Borne As Integer) As Integer
        Return GetTotalRepas(_DateRepas, _Acte, _Usage, _Borne, False)
    End Function

    ''' <summary>Retourne le total des repas consommés.</summary>
    ''' <param name="_DateRepas">Date des repas à compter.</param>
    ''' <param name="_Acte">Nombre de repas effectué pour le type d'acte.</param>
    ''' <param name="_Usage">Nombre de repas effectué pour le type d'usage.</param>
    ''' <param name="_Borne">Borne où le repas a été consommé. (langage binaire)</param>
    ''' <returns>Retourne le total des repas consommés.</returns>
    Public Overloads Shared Function GetTotalRepas(ByVal _DateRepas As Date, ByVal _Acte As Acte, _
                                         ByVal _Usage As Usage, ByVal _Borne As Integer, ByVal _UseService As Boolean) As Integer
        Dim DS As DataSet
        Dim strSQL As String = "SELECT COUNT(TSC_Journal.Journal_Num_Serie) As NbRepas "

        strSQL &= "FROM TSC_Journal "
        strSQL &= "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        strSQL &= "   INNER JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
        strSQL &= "   INNER JOIN TSF_JetDistrib ON TSF_Jet.JetDistrib_Id = TSF_JetDistrib.JetDistrib_Id"
        strSQL &= " WHERE TSC_Journal.Journal_Passage_Ok "
        strSQL &= "	AND TSC_Journal.Jet_Id IS NOT Null "
        strSQL &= "	AND TSC_Journal.Journal_Acte = " & CInt(_Acte) & " "
        strSQL &= "	AND TSC_Journal.Journal_Usage = " & CInt(_Usage) & " "
        ' Counts one calendar day, from midnight of _DateRepas up to but not including the next
        ' midnight. Usage is always filtered here, with no special case for -1 or Tous.
        strSQL &= "	AND TSC_Journal.Journal_Date_Heure_Action >= " & VELRELIA.Conversion.Convert.ToDateBDD(_DateRepas.ToShortDateString)
        strSQL &= "	AND TSC_Journal.Journal_Date_Heure_Action < " & VELRELIA.Conversion.Convert.ToDateBDD(_DateRepas.AddDays(1).ToShortDateString)

        If _Borne <> -1 Then
            strSQL &= " AND TSC_JournalResto.JournalResto_Borne = " & _Borne
        End If
        If _UseService = True Then
            ' With _UseService, only rows whose JournalResto_Cft_Service is null are counted.
            strSQL &= " AND TSC_JournalResto.JournalResto_Cft_Service Is Null"
        End If

        Dim listEtab As String = Autorisation.GetListEtab
        ' Always limited to the user's establishments when that list is not empty.
        If listEtab.Length <> 0 Then strSQL &= " AND TSF_JetDistrib.Etab_Id IN (" & listEtab & ")"

        DS = New DataSet
        If Bdd.ExecuteSelect(strSQL, "NbRepas", DS) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return 0
        End If

        Return DS.Tables(0).Rows(0)("NbRepas")
    End Function

    ''' <summary>
    ''' Retourne le type de suppression possible pour une carte jetable donnée
    ''' </summary>
    ''' <param name="Jet_Id">Identifiant de la carte jetable à tester.</param>
    ''' <returns>Type de suppression</returns>
    Public Shared Function GetTypeSuppression(ByVal Jet_Id As Integer) As Data.TypeSuppression
        Dim DS As New DataSet
        Dim strSQL As String = ""
        ' Only journal rows with a JournalResto line count, and any such row makes the card
        ' non-deletable. A read error also answers NonSupprimable.
        strSQL = " SELECT		COUNT (TSC_Journal.Journal_Id) as NbJournal "
        strSQL &= " FROM		TSC_Journal"
        strSQL &= " INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id  = TSC_JournalResto.Journal_Id"
        strSQL &= " WHERE		TSC_Journal.Jet_Id = " & Jet_Id
        'Execution de la requête
        If Bdd.ExecuteSelect(strSQL, "Liste", DS) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return Data.TypeSuppression.NonSupprimable
        End If
        'S'il n'y a pas de journal on peut supprimer
        If DS.Tables(0).Rows(0)("NbJournal") = 0 Then
            Return Data.TypeSuppression.Suppression
        End If
        Return Data.TypeSuppression.NonSupprimable

    End Function

    ''' <summary>Retourne si le quota pour la borne est autorisé.</summary>
    ''' <param name="_Jet_Id">Identifiant de la carte jetable à tester.</param>
    ''' <param name="_Usage">Nombre de passages autorisé pour le type d'usage.</param>
    ''' <param name="_NumBorne">Borne où le passage a été effectué.</param>
    ''' <returns>Retourne si le quota pour la borne est autorisé.</returns>
    Public Shared Function IsBorneAutorisee(ByVal _Jet_Id As Integer, ByVal _Usage As Usage, ByVal _NumBorne As Integer) As Boolean
        Dim DS As DataSet
        Dim DR As DataRow
        Dim strSQL As String = "SELECT TSC_Prix.Prix_Borne "

        strSQL &= "FROM TSF_Jet "
        strSQL &= "INNER JOIN TSC_Tarif ON TSF_Jet.Tarif_Id = TSC_Tarif.Tarif_Id "
        strSQL &= "INNER JOIN TSC_Prix ON TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id "
        strSQL &= "WHERE TSF_Jet.Jet_Id = " & _Jet_Id & " "
        strSQL &= "AND TSC_Prix.Prix_Usage = " & CInt(_Usage) & " "
        DS = New DataSet
        If Bdd.ExecuteSelect(strSQL, "Liste", DS) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return Nothing
        End If

        For Each DR In DS.Tables(0).Rows
            ' One Prix row of the card's tariff for this usage with the terminal bit set is
            ' enough. On a read error Nothing is returned, which reads as False.
            If VELRELIA.Conversion.Convert.IsBitTrue(DR.Item("Prix_Borne"), _NumBorne) Then Return True
        Next

        Return False
    End Function

    ''' <summary>Retourne si une carte jetable est activée.</summary>
    ''' <param name="CarteDebut">Carte jetable à tester.</param>
    ''' <param name="CarteRemplace_Id">Numéro de carte jetable à ignorer (remplacement de carte)</param>
    ''' <param name="CarteFin">Valeur systématiquement égal à CarteDebut</param>
    ''' <returns>Retourne si la carte jetable est activée.</returns>
    Public Shared Function IsCarteActive(ByVal CarteDebut As Integer, Optional ByVal CarteRemplace_Id As Integer = -1, Optional ByVal CarteFin As Integer = -1) As Boolean
        Dim DS As New DataSet
        ' The search works on a range; for a single number CarteFin defaults to CarteDebut.
        If CarteFin = -1 Then CarteFin = CarteDebut

        Dim strSQL As String = " SELECT Jet_Cj As NumCarte"
        strSQL &= " FROM TSF_Jet"
        strSQL &= " WHERE Jet_Cj >= " & CarteDebut
        strSQL &= "   AND Jet_Cj <= " & CarteFin
        strSQL &= "   AND Jet_Purge Is Null"

        strSQL &= " UNION "

        strSQL &= " SELECT CarteRemplace_Carte As NumCarte"
        strSQL &= "   FROM TSF_CarteRemplace"
        strSQL &= " WHERE CarteRemplace_Carte >= " & CarteDebut + 65525
        strSQL &= "   AND CarteRemplace_Carte <= " & CarteFin + 65525
        ' Leaves out the replacement record being checked, so it does not collide with its own
        ' number.
        strSQL &= "   AND CarteRemplace_Id <> " & CarteRemplace_Id
        strSQL &= "   AND CarteRemplace_Imprimee = False"

        If Bdd.ExecuteSelect(strSQL, "Carte", DS) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
        End If

        ' True means the number is free: no unpurged jetable card and no unprinted replacement
        ' card uses it. Replacement cards are matched with 65525 added, so CarteDebut 100 looks
        ' for 65625.
        Return DS.Tables(0).Rows.Count = 0
    End Function

    Public Shared Function IsCarteRecyclee(ByVal Jet_Id As Integer) As Boolean
        Dim DS As New DataSet
        Dim strSQL As String = " SELECT Jet_Purge"
        strSQL &= " FROM TSF_Jet"
        strSQL &= " WHERE Jet_Id = " & Jet_Id

        If Bdd.ExecuteSelect(strSQL, "IsCarteRecyclee", DS) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return False
        End If

        ' Recycled means Jet_Purge is set. A missing card or a read error gives False.
        Return DS IsNot Nothing AndAlso DS.Tables(0).Rows.Count > 0 AndAlso IsDBNull(DS.Tables(0).Rows(0).Item("Jet_Purge")) = False
    End Function

    ''' <summary>Retourne si la carte jetable est valide pour son utilisation.</summary>
    ''' <param name="_Jet_Id">Identifiant de la carte jetable à tester.</param>
    ''' <returns>Retourne si la carte jetable est valide pour son utilisation.</returns>
    Public Overloads Shared Function IsCarteValide(ByVal _Jet_Id As Integer) As Boolean
        Dim DS As New DataSet
        Dim strSQL As String = "SELECT Jet_Active, Jet_Brule "

        strSQL &= "FROM TSF_Jet "
        strSQL &= "WHERE Jet_Id = " & _Jet_Id & " "

        If Bdd.ExecuteSelect(strSQL, "Liste", DS) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If DS.Tables(0).Rows.Count = 0 Then Return False
            ' Jet_Brule is turned from DBNull into a Date through SiDbNull before the test. A
            ' missing row gives False, and so does a read error, because the function reaches its
            ' end without Return.
            Return IsCarteValide(DS.Tables(0).Rows(0)("Jet_Active"), VELRELIA.Conversion.Convert.SiDbNull(DS.Tables(0).Rows(0)("Jet_Brule"), VELRELIA.Conversion.Convert.RetourDbNull.Date))
        End If
    End Function

    ''' <summary>Retourne si la carte jetable est valide pour son utilisation.</summary>
    ''' <param name="_Active">Date d'activation de la carte jetable.</param>
    ''' <param name="_Brule">Date de destruction de la carte jetable.</param>
    ''' <returns>Retourne si la carte jetable est valide pour son utilisation.</returns>
    Public Overloads Shared Function IsCarteValide(ByVal _Active As Date, ByVal _Brule As Date) As Boolean
        ' Only _Brule decides; _Active is never read. True only when the burn date equals the
        ' default Date.
        If _Brule = Nothing Then Return True
        Return False
    End Function

    ''' <summary>Retourne si le quota est autorisé ou non.</summary>
    ''' <param name="_Jet_Id">Identifiant de la carte jetable à tester.</param>
    ''' <param name="_Jour">Jour à tester pour la vérification des quotas.</param>
    ''' <param name="_Appli">Indique l'application maître de la carte jetable.</param>
    ''' <param name="_NumBorne">Borne où le passage a été effectué. (langage binaire)</param>
    ''' <returns>Retourne si le quota est autorisé ou non.</returns>
    Public Shared Function IsQuotaOK(ByVal _Jet_Id As Integer, _
                                     ByVal _Jour As Date, _
                                     ByVal _Appli As Appli, _
                                     ByVal _Usage As Usage, _
                                     ByVal _NumBorne As Integer, _
                                     Optional ByVal Offset As Integer = 0, _
                                     Optional ByRef NbRepasRestant As Integer = 0) As Boolean
        Dim DS As New DataSet
        Dim strSQL As String = "SELECT * "
        Dim NbRepas As Integer
        Dim DebutPeriode As Date
        Dim FinPeriode As Date
        strSQL &= "FROM TSF_Quota "
        strSQL &= "WHERE Jet_Id = " & _Jet_Id & " "
        strSQL &= "AND Appli_Id = " & _Appli & " "
        strSQL &= "AND Quota_Usage = " & _Usage & " "

        ' On a read error the message is shown and the function reaches its end without Return,
        ' which yields False.
        If Bdd.ExecuteSelect(strSQL, "Liste", DS) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Every matching quota row must pass; one failing row refuses the card. NbRepasRestant
            ' keeps the remainder of the last row checked. No quota row at all returns False.
            If DS.Tables(0).Rows.Count > 0 Then
                For Each DR As DataRow In DS.Tables(0).Rows
                    Dim verifBorne As Boolean = False
                    ' A null or zero Quota_Borne allows every terminal. For Acces the value is one
                    ' terminal number compared exactly. For Self, Cafeteria and Photocopie it is a
                    ' bit set tested with IsBitTrue. Any other Appli leaves verifBorne False, and
                    ' the card is refused.
                    If IsDBNull(DR("Quota_Borne")) OrElse DR("Quota_Borne") = 0 Then
                        verifBorne = True
                    Else
                        Select Case _Appli
                            Case Appli.Acces
                                verifBorne = CInt(DR("Quota_Borne")) = _NumBorne

                            Case Appli.Self, Appli.Cafeteria, Appli.Photocopie
                                verifBorne = VELRELIA.Conversion.Convert.IsBitTrue(DR("Quota_Borne"), _NumBorne)
                        End Select
                    End If

                    If verifBorne Then
                        ' A False from GetPeriodeQuota refuses the card just like a terminal
                        ' mismatch. DebutPeriode and FinPeriode are then given to GetNbPassages
                        ' below.
                        verifBorne = Journal.GetPeriodeQuota(_Jour, DR("Quota_Frequence"), DR("Quota_Debut"), DR("Quota_Fin"), DebutPeriode, FinPeriode)
                    End If

                    If verifBorne Then
                        Select Case _Appli
                            Case Appli.Self, Appli.Cafeteria, Appli.Photocopie
                                ' Offset is added to the stored count before the comparison. For
                                ' Acces, NbRepas is never set and stays 0, so only a Quota_Qte of
                                ' 0 or less refuses it.
                                NbRepas = GetNbPassages(_Jet_Id, GetActe(_Appli), DebutPeriode, FinPeriode)
                                NbRepas += Offset

                        End Select

                        ' Refused as soon as the count reaches Quota_Qte. Example: Quota_Qte 5, 3
                        ' passages and Offset 1 give 4, so the card is allowed with NbRepasRestant
                        ' 1. With 4 passages and Offset 1 the count is 5, so the card is refused.
                        If NbRepas >= DR("Quota_Qte") Then
                            Rapport.Add(rmAnomalie.GetObject(CStr(10)) & " (" & NbRepas & "/" & DR("Quota_Qte") & ")", Color.Red)
                            Return False
                        Else
                            NbRepasRestant = DR("Quota_Qte") - NbRepas
                        End If
                    Else
                        Return False
                    End If
                Next
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>Enregistrement du passage sur une carte jetable.</summary>
    ''' <param name="_Jet_Id">Identifiant de la carte jetable à tester.</param>
    ''' <param name="_Acte">Nombre de passages effectué pour le type d'acte.</param>
    ''' <param name="_Usage">Nombre de passages effectué pour le type d'usage.</param>
    ''' <param name="_Prix_Montant">Montant du passage</param>
    ''' <param name="_Date_Passage">Date du passage.</param>
    ''' <param name="_Num_Borne">Borne où le passage a été effectué. (langage binaire)</param>
    ''' <param name="_Compte_Id4">Identifiant du compte associé au journal pour le crédit.</param>
    ''' <param name="_Compte_Id7">Identifiant du compte associé au journal pour le débit.</param>
    ''' <param name="_Detail">Détail du passage enregistré au journal.</param>
    ''' <returns>Retourne vrai ou faux pour la réussite de l'enregistrement, sinon lance une erreur.</returns>
    Public Overloads Shared Function SavePassage(ByVal _Jet_Id As Integer, _
                                         ByVal _Acte As Acte, _
                                         ByVal _Usage As Usage, _
                                         ByVal _Prix_Montant As Integer, _
                                         ByVal _Date_Passage As Date, _
                                         ByVal _Num_Borne As Integer, _
                                         ByVal _Compte_Id4 As Integer, _
                                         ByVal _Compte_Id7 As Integer, _
                                         ByVal _Detail As String, _
                                         ByVal _Tarif_Num_Tarif As String, _
                                         ByVal _Tarif_Lib As String, _
                                         ByVal _Journal_Anomalie As Long, _
                                         ByVal _Local As Boolean, _
                                         ByVal _NumSerie As String) As Boolean

        Return SavePassage(Bdd, True, _Jet_Id, _Acte, _Usage, _Prix_Montant, _Date_Passage, _Num_Borne, _Compte_Id4, _Compte_Id7, _
                           _Detail, _Tarif_Num_Tarif, _Tarif_Lib, _Journal_Anomalie, _Local, _NumSerie)
    End Function

    ''' <summary>
    ''' Enregistrement du passage sur une carte jetable.
    ''' </summary>
    ''' <param name="_BDD">Instance de l'accès à la base de données utilisé pour la transaction (Attention: Transaction avec rollback nécessaire si erreur)</param>
    ''' <param name="_MessageErreur">Définir si une erreur doit affiché un message à l'utilisateur</param>
    ''' <param name="_Jet_Id">Identifiant de la carte jetable à tester.</param>
    ''' <param name="_Acte">Nombre de passages effectué pour le type d'acte.</param>
    ''' <param name="_Usage">Nombre de passages effectué pour le type d'usage.</param>
    ''' <param name="_Prix_Montant">Montant du passage</param>
    ''' <param name="_Date_Passage">Date du passage.</param>
    ''' <param name="_Num_Borne">Borne où le passage a été effectué. (langage binaire)</param>
    ''' <param name="_Compte_Id4">Identifiant du compte associé au journal pour le crédit.</param>
    ''' <param name="_Compte_Id7">Identifiant du compte associé au journal pour le débit.</param>
    ''' <param name="_Detail">Détail du passage enregistré au journal.</param>
    ''' <returns>Retourne vrai ou faux pour la réussite de l'enregistrement, sinon lance une erreur.</returns>
    Public Overloads Shared Function SavePassage(ByVal _BDD As VELRELIA.Database.BddNpgsql, ByVal _MessageErreur As Boolean, _
                                                ByVal _Jet_Id As Integer, _
                                                ByVal _Acte As Acte, _
                                                ByVal _Usage As Usage, _
                                                ByVal _Prix_Montant As Integer, _
                                                ByVal _Date_Passage As Date, _
                                                ByVal _Num_Borne As Integer, _
                                                ByVal _Compte_Id4 As Integer, _
                                                ByVal _Compte_Id7 As Integer, _
                                                ByVal _Detail As String, _
                                                ByVal _Tarif_Num_Tarif As String, _
                                                ByVal _Tarif_Lib As String, _
                                                ByVal _Journal_Anomalie As Long, _
                                                ByVal _Local As Boolean, _
                                                ByVal _NumSerie As String, _
                                                Optional ByRef _Journal_Id As Integer = 0) As Boolean
        Dim DSCompte As New DataSet
        Dim strSQL As String
        Dim Journal_Piece As Integer

        Dim DS As New DataSet
        ' One piece number is drawn first and written on both journal rows. It is what ties the
        ' credit row and the debit row of one passage together.
        If _BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", DS, False) = False Then
            If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Journal_Piece = DS.Tables(0).Rows(0)(0)

        strSQL = "INSERT INTO TSC_Journal "
        strSQL &= "(Journal_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Acte, Journal_Detail, Journal_Mnt_Credit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Jet_Id, Hote_Id, Journal_Anomalie, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok) "
        strSQL &= "VALUES ("
        ' The credit row takes its id from NextId inside the insert, and that id is never read
        ' back.
        strSQL &= "NextId('TSC_Journal'), "
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(Variables.User_Nom) & ", "
        strSQL &= Journal_Piece & ", "
        ' _Tarif_Num_Tarif and _NumSerie are appended without quoting, so callers must pass text
        ' that is already a valid SQL literal.
        strSQL &= _Tarif_Num_Tarif & ", "
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(_Tarif_Lib) & ", "
        strSQL &= CInt(_Usage) & ", "
        strSQL &= CInt(_Acte) & ", "
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(_Detail) & ", "
        strSQL &= _Prix_Montant & ", "
        ' Journal_Date_Heure holds the time of writing and Journal_Date_Heure_Action the passage
        ' date. All counting in this class filters on the action date.
        strSQL &= VELRELIA.Conversion.Convert.ToDateBDD(Now.ToString) & ", "
        strSQL &= VELRELIA.Conversion.Convert.ToDateBDD(_Date_Passage.ToString) & ", "
        strSQL &= _Compte_Id7 & ", "
        strSQL &= _Jet_Id & ", "
        strSQL &= "Null, "
        strSQL &= _Journal_Anomalie & ", "
        ' A VB Boolean concatenates as "True" or "False", which PostgreSQL reads as a boolean
        ' literal.
        strSQL &= _Local & ", "
        strSQL &= _NumSerie & ", "
        strSQL &= "True "
        strSQL &= ")"

        If _BDD.ExecuteInsert(strSQL) = False Then
            If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' This id is drawn separately because the caller needs it. It comes back through
        ' _Journal_Id and is the row that the JournalResto line and any CFT_Conso rows point to.
        If _BDD.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", DSCompte) = False Then
            If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        _Journal_Id = DSCompte.Tables(0).Rows(0)(0)

        ' Second half of the pair: same piece number and amount, but booked as Journal_Mnt_Debit
        ' on _Compte_Id4, while the first row books Journal_Mnt_Credit on _Compte_Id7. Both rows
        ' carry Jet_Id and Journal_Passage_Ok = True. Only this row gets a JournalResto line, and
        ' the counting queries inner-join JournalResto, so a passage is counted once, not twice.
        strSQL = "INSERT INTO TSC_Journal "
        strSQL &= "(Journal_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Jet_Id, Hote_Id, Journal_Anomalie, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok) "
        strSQL &= "VALUES ("
        strSQL &= _Journal_Id & ", "
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(Variables.User_Nom) & ", "
        strSQL &= Journal_Piece & ", "
        strSQL &= _Tarif_Num_Tarif & ", "
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(_Tarif_Lib) & ", "
        strSQL &= CInt(_Usage) & ", "
        strSQL &= CInt(_Acte) & ", "
        strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(_Detail) & ", "
        strSQL &= _Prix_Montant & ", "
        strSQL &= VELRELIA.Conversion.Convert.ToDateBDD(Now.ToString) & ", "
        strSQL &= VELRELIA.Conversion.Convert.ToDateBDD(_Date_Passage.ToString) & ", "
        strSQL &= _Compte_Id4 & ", "
        strSQL &= _Jet_Id & ", "
        strSQL &= "Null, "
        strSQL &= _Journal_Anomalie & ", "
        strSQL &= _Local & ", "
        strSQL &= _NumSerie & ", "
        strSQL &= "True "
        strSQL &= ")"

        If _BDD.ExecuteInsert(strSQL) = False Then
            If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        '_________________________________________________________________________________________________________________________________
        strSQL = "INSERT INTO TSC_JournalResto "
        strSQL &= "(JournalResto_Id, Journal_Id, JournalResto_Borne) "
        strSQL &= "VALUES ("
        strSQL &= "NextId('TSC_JournalResto'), "
        strSQL &= _Journal_Id & ", "
        strSQL &= _Num_Borne & ")"

        If _BDD.ExecuteInsert(strSQL) = False Then
            If _MessageErreur Then MessageBox.Show(_BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        '________________________________________________________________________________________________________________________________________
        Dim sql As String = " UPDATE TSF_Quota "
        ' Moves Quota_Debut back to the earlier of the activation date and the passage date, and
        ' only when it lies after that date. Example: activated on the 10th, Quota_Debut the 12th,
        ' passage on the 11th gives the 10th. A null Quota_Debut is left alone, and COALESCE keeps
        ' the current value when no activation date is found.
        sql &= "   SET Quota_Debut = COALESCE((SELECT CASE Jet_Active::date < " & VELRELIA.Conversion.Convert.ToDateBDD(_Date_Passage.Date.ToString) & "::date "
        sql &= "                                          WHEN True THEN Jet_Active::date "
        sql &= "                                          ELSE " & VELRELIA.Conversion.Convert.ToDateBDD(_Date_Passage.Date.ToString) & "::date "
        sql &= "                                      END "
        sql &= "                               FROM TSF_Jet WHERE TSF_Jet.Jet_Id = TSF_Quota.Jet_Id), Quota_Debut) "
        sql &= " WHERE Jet_Id = " & _Jet_Id
        sql &= "   AND Quota_Debut IS NOT NULL "
        sql &= "   AND Quota_Debut > COALESCE((SELECT CASE Jet_Active::date < " & VELRELIA.Conversion.Convert.ToDateBDD(_Date_Passage.Date.ToString) & "::date "
        sql &= "                                          WHEN True THEN Jet_Active::date "
        sql &= "                                          ELSE " & VELRELIA.Conversion.Convert.ToDateBDD(_Date_Passage.Date.ToString) & "::date "
        sql &= "                                      END "
        sql &= "                               FROM TSF_Jet WHERE TSF_Jet.Jet_Id = TSF_Quota.Jet_Id), Quota_Debut) "

        If Bdd.ExecuteUpdate(sql, False) = False Then
            MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function

    ''' <summary>Enregistrement du passage sur toutes les applications d'une carte jetable.</summary>
    ''' <param name="_Jet_Id">Identifiant de la carte jetable à tester.</param>
    ''' <param name="_Acte">Nombre de passages effectué pour le type d'acte.</param>
    ''' <param name="_Usage">Nombre de passages effectué pour le type d'usage.</param>
    ''' <param name="_Prix_Montant">Montant de la carte jetable.</param>
    ''' <param name="_Date_Passage">Date du passage.</param>
    ''' <param name="_Num_Borne">Borne où le passage a été effectué. (langage binaire)</param>
    ''' <param name="_Compte_Id4">Identifiant du compte associé au journal pour le crédit.</param>
    ''' <param name="_Compte_Id7">Identifiant du compte associé au journal pour le débit.</param>
    ''' <param name="_Detail">Détail du passage enregistré au journal.</param>
    ''' <returns>Retourne vrai ou faux pour la réussite de l'enregistrement, sinon lance une erreur.</returns>
    Public Overloads Shared Function SavePassage(ByVal _Jet_Id As Integer, _
                                         ByVal _Acte As Acte, _
                                         ByVal _Usage As Usage, _
                                         ByVal _Prix_Montant As Integer, _
                                         ByVal _Date_Passage As Date, _
                                         ByVal _Num_Borne As Integer, _
                                         ByVal _Compte_Id4 As Integer, _
                                         ByVal _Compte_Id7 As Integer, _
                                         ByVal _Detail As String, _
                                         ByVal _Tarif_Num_Tarif As String, _
                                         ByVal _Tarif_Lib As String, _
                                         ByVal _Journal_Anomalie As Long, _
                                         ByVal _Local As Boolean, _
                                         ByVal _NumSerie As String, _
                                         ByVal _ListeArticles As DataTable) As Boolean
        Dim intI, intJ, intJournal_Id As Integer
        Dim strSQL As String

        ' Acte is forced to Cafeteria and the anomaly code to 0, whatever the caller passes in
        ' _Acte and _Journal_Anomalie.
        If SavePassage(Bdd, True, _Jet_Id, Acte.Cafeteria, _Usage, _Prix_Montant, _Date_Passage, _Num_Borne, _Compte_Id4, _Compte_Id7, _Detail, _Tarif_Num_Tarif, _Tarif_Lib, 0, _Local, _NumSerie, intJournal_Id) Then
            Dim booResto As Boolean = False

            ' Rows with negative points are credit lines. Each non-credit article is reduced by
            ' the quantity of the first credit line with the same Article_Id. Example: 3 sold and
            ' 1 credited gives 2 rows. Credit lines are never inserted themselves, and a result of
            ' zero or less inserts nothing.
            For Each drNonCredit As DataRow In _ListeArticles.Select("Article_Nb_Points >= 0")
                Dim drsCredit As DataRow() = _ListeArticles.Select("Article_Nb_Points < 0 AND Article_Id = " & drNonCredit("Article_Id"))
                If drsCredit.Length = 0 Then
                    intJ = drNonCredit("Nb_Article")
                Else
                    intJ = drNonCredit("Nb_Article") - drsCredit(0)("Nb_Article")
                End If
                'Enregistrement des articles dans la table des consommations (CFT_Conso)
                For intI = 1 To intJ
                    ' One CFT_Conso row per unit, all linked to the debit journal row returned by
                    ' SavePassage.
                    strSQL = "INSERT INTO CFT_Conso "
                    strSQL &= "(Conso_Id, Journal_Id, Article_Id, Conso_Article, Conso_Mnt, Conso_Prix_Revient, Conso_Nb_Point, Tva_Taux) "
                    strSQL &= "VALUES ("
                    strSQL &= "NextId('CFT_Conso'), "
                    strSQL &= intJournal_Id & ", "
                    strSQL &= drNonCredit("Article_Id") & ", "
                    strSQL &= VELRELIA.Conversion.Convert.ToTxtBDD(drNonCredit("Article_Lib")) & ", "
                    strSQL &= VELRELIA.Conversion.Convert.AmountToInteger(drNonCredit("Prix_Montant")) & ", "
                    strSQL &= drNonCredit("Article_Prix_Revient") & ", "
                    strSQL &= drNonCredit("Article_Nb_Points") & ", "
                    strSQL &= IIf(IsDBNull(drNonCredit("Tva_Taux")), "Null", drNonCredit("Tva_Taux"))
                    strSQL &= ")"

                    If Bdd.ExecuteInsert(strSQL, False) = False Then
                        MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                Next
                ' Read for every non-credit article, even one whose units were all credited. Once
                ' True it stays True.
                If booResto = False Then booResto = drNonCredit("Article_Plateau")
            Next
            ' The plateau flag goes on the JournalResto line of the debit row.
            strSQL = " UPDATE TSC_JournalResto"
            strSQL &= " SET JournalResto_Cft_Plateau = " & booResto
            strSQL &= " WHERE Journal_Id = " & intJournal_Id
            If Bdd.ExecuteUpdate(strSQL, False) = False Then
                MessageBox.Show(Bdd.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            Return True
        End If

        Return False
    End Function

End Class
