' Gathers account numbers and balances for an ELRETRA créance so they can be rebalanced, and
' recomputes a créance after the household data changes. GetSoldeCompteELRETRAPourEquilibrage
' fills its ByRef arguments with three configured account numbers, their balances, and one Avance
' entry per advance type. Each Avance entry also gets a maximum taken from CreanceHisto.
' RecalculerForfaitBareme uses GarderPremierForfaitSelonBareme's rule to pick the right forfait
' for each bareme-based sous-créance, then hands the change to ModifierForfaitBaremeSousCreance.
' RecalculerBourse recomputes the bourse amount and either updates it in place or posts a
' reversing entry and a new one. Every failure is shown in a message box and reported as False.
Imports VELRELIA.Data
Imports VELRELIA.Data.Enumerations
Imports VELRELIA.Message
Imports VELRELIA.Config
Imports VELRELIA.Ressources
Imports VELRELIA.Conversion

Partial Public Class ELRETRA

#Region "Récupération de la configuration des creances (Solde et Numéro du compte)"
    ''' <summary>
    ''' Returns True only when both configuration queries succeed and return rows; otherwise it
    ''' shows a message and returns False. The three account numbers may already be set when the
    ''' advance query fails. lstAvance must be an existing list: entries are appended with Add and
    ''' the list is never cleared, so passing a list that is already filled adds duplicates.
    ''' </summary>
    Private Shared Function GetSoldeCompteELRETRAPourEquilibrage(ByVal Creance_Id As Integer, ByVal Hote_Id As Integer, ByVal Periode_Id As Integer, _
                                    ByRef CompteCreance As Integer, ByRef SoldeCreance As Integer, _
                                    ByRef CompteCreancePassee As Integer, ByRef SoldeCreancePassee As Integer, _
                                    ByRef CompteContentieux As Integer, ByRef SoldeContentieux As Integer, _
                                    ByRef lstAvance As ArrayList) As Boolean
        ' Stays False unless the end of the innermost Else is reached; it is converted to Boolean
        ' on return.
        Dim bSuccess As Object = False
        Dim dsCompteEtab As New DataSet
        Dim dsCompteAvance As New DataSet
        Dim strSql As String
        Dim strSqlGetSolde As String

        strSql = "  SELECT EtabConfig_CompteCreance, EtabConfig_CompteCreancePassee, EtabConfig_CompteContentieux "
        strSql += " FROM ELRETRA_EtabConfig "
        strSql += "   INNER JOIN ELRETRA_Creance ON ELRETRA_EtabConfig.Etab_Id = ELRETRA_Creance.Etab_Id "
        strSql += " WHERE Creance_Id = " & Creance_Id
        If Not BDD.ExecuteSelect(strSql, "CompteEtab", dsCompteEtab, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf dsCompteEtab.Tables("CompteEtab").Rows.Count = 0 Then
            msgBox.Show("Veuillez vérifier la configuration droits constatés de votre établissement", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Only the first joined row is read. Balances start at 0 so an account with no row in
            ' the balance table reports zero.
            CompteCreance = dsCompteEtab.Tables("CompteEtab").Rows(0)("EtabConfig_CompteCreance")
            SoldeCreance = 0
            CompteCreancePassee = dsCompteEtab.Tables("CompteEtab").Rows(0)("EtabConfig_CompteCreancePassee")
            SoldeCreancePassee = 0
            CompteContentieux = dsCompteEtab.Tables("CompteEtab").Rows(0)("EtabConfig_CompteContentieux")
            SoldeContentieux = 0

            strSql = "  SELECT TypeAvance_Num, TypeAvance_Id, Compte_Id "
            strSql += " FROM ELRETRA_TypeAvance "
            strSql += " ORDER BY TypeAvance_Num "

            If Not BDD.ExecuteSelect(strSql, "CompteAvance", dsCompteAvance, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf dsCompteAvance.Tables("CompteAvance").Rows.Count = 0 Then
                msgBox.Show("Veuillez vérifier votre configuration des excédents droits constatés", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Builds one comma-separated id list for a single balance lookup. For example,
                ' accounts 10, 11, 12 and advance accounts 20 and 21 give "10, 11, 12, 20, 21".
                strSqlGetSolde = CompteCreance & ", " & CompteCreancePassee & ", " & CompteContentieux
                Dim objAvance As Avance
                For Each drAvance As DataRow In dsCompteAvance.Tables("CompteAvance").Rows
                    objAvance = New Avance()
                    objAvance.TypeAvance = drAvance("TypeAvance_Id")
                    objAvance.Compte = drAvance("Compte_Id")
                    objAvance.Solde = 0
                    objAvance.SoldeMax = 0
                    objAvance.SoldeAprèsEquilibrage = 0
                    strSqlGetSolde += ", " & objAvance.Compte
                    lstAvance.Add(objAvance)
                Next

                Dim dsSolde As DataSet
                ' One call returns balances for every listed account for this host and period.
                ' Each value is then picked out by Compte_Id, so an account with no row keeps its
                ' 0.
                dsSolde = Journal.GetSoldeCompteTable(strSqlGetSolde, Hote_Id, Nothing, Periode_Id, Nothing)

                Dim drSelect() As DataRow
                ' If two configured accounts share an id, both receive the same balance from the
                ' same row.
                drSelect = dsSolde.Tables(0).Select("Compte_Id = " & CompteCreance)
                If drSelect.Length > 0 Then SoldeCreance = drSelect(0)("SoldeCompte")
                drSelect = dsSolde.Tables(0).Select("Compte_Id = " & CompteCreancePassee)
                If drSelect.Length > 0 Then SoldeCreancePassee = drSelect(0)("SoldeCompte")
                drSelect = dsSolde.Tables(0).Select("Compte_Id = " & CompteContentieux)
                If drSelect.Length > 0 Then SoldeContentieux = drSelect(0)("SoldeCompte")

                For Each objAvance In lstAvance
                    drSelect = dsSolde.Tables(0).Select("Compte_Id = " & objAvance.Compte)
                    If drSelect.Length > 0 Then objAvance.Solde = drSelect(0)("SoldeCompte")
                Next

                ' Récupération des montants d'avance de trésorerie pour chaque type d'avance à rééquilibrer
                Dim histoSolde As New CreanceHisto(Hote_Id, Periode_Id, True)
                ' For each local advance, SoldeMax is copied from the history entry with the same
                ' TypeAvance. If several history entries match, the last one wins; if none
                ' matches, SoldeMax stays 0.
                For Each objAvance In lstAvance
                    For Each objAvanceHisto As Avance In histoSolde.lstAvance
                        If objAvance.TypeAvance = objAvanceHisto.TypeAvance Then objAvance.SoldeMax = objAvanceHisto.SoldeMax
                    Next
                Next
                bSuccess = True
            End If
        End If

        Return bSuccess
    End Function

#End Region

#Region "Recalcul des droits créances"

#Region "Forfait/Barème"
    ''' <summary>
    ''' Mutates and returns the same DataSet, which ends with zero or one Forfait row. Leading rows
    ''' are dropped until one has a null Bareme_Id or equals BaremeId, so row order decides the
    ''' winner. For example, baremes 3, null, 2 with BaremeId 2 keep the null row.
    ''' </summary>
    Private Shared Function GarderPremierForfaitSelonBareme(ByVal dsForfait As DataSet, ByVal BaremeId As Integer) As DataSet
        ' Parcourir l'ensemble des forfaits
        ' Pour chaque forfait, on teste s'il correspond au barème de l'élève
        While dsForfait.Tables("Forfait").Rows.Count > 0
            If IsDBNull(dsForfait.Tables("Forfait").Rows(0)("Bareme_Id")) OrElse
                      dsForfait.Tables("Forfait").Rows(0)("Bareme_Id") = BaremeId Then
                '>>> DBNull => forfait sans barème => OK
                '>>> Égalité des barèmes => OK
                Exit While
            Else
                ' Si le forfait courant n'est pas pour le barème 1 ou 2 de l'élève
                dsForfait.Tables("Forfait").Rows.RemoveAt(0)
            End If
        End While

        ' Si j'ai récupéré plusieurs forfaits, 
        ' je ne conserve que le premier correspondant à sa sous-créance
        While dsForfait.Tables("Forfait").Rows.Count > 1
            ' Repeatedly removing index 1 discards every row after the kept first one.
            dsForfait.Tables("Forfait").Rows.RemoveAt(1)
        End While
        Return dsForfait
    End Function

    ''' <summary>
    ''' Searches from the given RP rate downwards and returns the first non-null column. Rate 10000
    ''' tries RP100, RP40, RP30 and RP20 in turn, 4000 starts at RP40, 3000 at RP30 and 2000 at
    ''' RP20. Any other rate goes straight to the default column. For example, rate 3000 with a null
    ''' RP30 and an RP20 of 500 returns 500.
    ''' </summary>
    Private Shared Function GetMntSubventionVarTrancheSelonRP(ByVal drTranche As DataRow, ByVal iTauxRP As Integer) As Integer
        If iTauxRP = 10000 Then
            ' Test si la tranche a une subvention variable spécifique pour RP100.
            If Not IsDBNull(drTranche("SubventionVarTranche_Mnt_RP100")) Then Return drTranche("SubventionVarTranche_Mnt_RP100")
        End If
        If iTauxRP = 10000 OrElse iTauxRP = 4000 Then
            ' Test si la tranche a une subvention variable spécifique pour RP40.
            If Not IsDBNull(drTranche("SubventionVarTranche_Mnt_RP40")) Then Return drTranche("SubventionVarTranche_Mnt_RP40")
        End If
        If iTauxRP = 10000 OrElse iTauxRP = 4000 OrElse iTauxRP = 3000 Then
            ' Test si la tranche a une subvention variable spécifique pour RP30.
            If Not IsDBNull(drTranche("SubventionVarTranche_Mnt_RP30")) Then Return drTranche("SubventionVarTranche_Mnt_RP30")
        End If
        If iTauxRP = 10000 OrElse iTauxRP = 4000 OrElse iTauxRP = 3000 OrElse iTauxRP = 2000 Then
            ' Test si la tranche a une subvention variable spécifique pour RP20.
            If Not IsDBNull(drTranche("SubventionVarTranche_Mnt_RP20")) Then Return drTranche("SubventionVarTranche_Mnt_RP20")
        End If
        ' Sinon, récupération de la subvention par défaut (sans distinction RP)
        Return drTranche("SubventionVarTranche_Mnt")
    End Function

    ''' <summary>
    ''' A sous-créance that is already constated is not edited: it is cancelled and recreated with
    ''' the new forfait, and its RO rows are copied over. One that is not constated is modified in
    ''' place with its current fields.
    ''' </summary>
    Private Shared Function ModifierForfaitBaremeSousCreance(ByVal drSousCreance As DataRow, ByVal newForfait_Id As Integer) As Boolean
        Dim SousCreanceId As Integer = 0
        If Not IsDBNull(drSousCreance("SousCreance_Constat")) Then
            '>>> Annuler et Recréer la sous-créance avec sa RO
            If Not AnnulationSousCreance(drSousCreance("SousCreance_Id")) Then Return False
            SousCreanceId = CreationSousCreance(drSousCreance("Creance_Id"), newForfait_Id, _
                                    drSousCreance("Hote_Mode"), drSousCreance("Categorie_Id"), drSousCreance("Division_Divcod"), _
                                    drSousCreance("Regime_Lib"), drSousCreance("SousCreance_Nb_Jour"), drSousCreance("SousCreance_Num"))
            ' A result of -1 marks a failed creation. OrElse skips the RO copy in that case and
            ' returns False.
            If SousCreanceId = -1 OrElse Not RecopieAnciennesRO(drSousCreance("SousCreance_Id"), SousCreanceId) Then
                Return False
            End If
        Else
            '>>> Modifier la sous-créance
            SousCreanceId = drSousCreance("SousCreance_Id")
            If Not ModificationSousCreance(drSousCreance("SousCreance_Id"), newForfait_Id, _
                            drSousCreance("Hote_Mode"), drSousCreance("Categorie_Id"), drSousCreance("Division_Divcod"), _
                            drSousCreance("Regime_Lib"), drSousCreance("SousCreance_Nb_Jour")) Then Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Only sous-créances flagged Forfait_Avec_Bareme are processed. Each one is changed only when
    ''' the forfait selected for the household's bareme differs from its current one. Processing
    ''' stops at the first failure, so sous-créances handled before it keep their changes.
    ''' </summary>
    Private Shared Function RecalculerForfaitBareme(ByVal Creance_Id As Integer, ByVal Periode_Id As Integer) As Boolean
        Dim dsForfait As DataSet
        Dim dsSousCreance As DataSet = SelectListeSousCreance(Creance_Id, True)
        Dim InfosFoyer As New Bareme.InfosFoyer
        Try
            ' Any exception while reading the household data is shown and ends the recalculation
            ' with False.
            InfosFoyer = GetInfosFoyerCreance(Creance_Id)
        Catch ex As Exception
            msgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        For Each drSousCreance As DataRow In dsSousCreance.Tables("SousCreance").Rows
            ' Traitement uniquement pour les sous-créances au forfait/barème
            If drSousCreance("Forfait_Avec_Bareme") Then
                '>>> Sélection du nouveau forfait
                dsForfait = SelectForfaitSelonInfosFoyer(drSousCreance("Forfait_Id"), InfosFoyer.iBaremeId)
                ' Nothing marks a selection error, while an empty table means no forfait matches
                ' this bareme; both stop the recalculation.
                If dsForfait Is Nothing Then Return False
                If dsForfait.Tables(0).Rows.Count = 0 Then
                    msgBox.Show("La créance id n°" & Creance_Id & " n'a pas de forfait pour sa sous-créance n°" & drSousCreance("SousCreance_Id"), _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                Dim drNewForfait As DataRow = dsForfait.Tables(0).Rows(0)
                If drNewForfait("Forfait_Id") <> drSousCreance("Forfait_Id") Then
                    '>>>Modification du forfait
                    UpdateDateModifCreance(Creance_Id, Now)
                    ' The forfait of sous-créance number 1 is also written onto the créance row
                    ' itself, keeping the two in step.
                    If drSousCreance("SousCreance_Num") = 1 Then
                        Dim strSql As String
                        strSql = " UPDATE ELRETRA_Creance "
                        strSql &= " SET Forfait_Id = " & drNewForfait("Forfait_Id")
                        strSql &= " WHERE Creance_Id = " & Creance_Id
                        If Not BDD.ExecuteUpdate(strSql, False) Then
                            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If

                    ' Mise à jour de la sous-créance
                    If Not ModifierForfaitBaremeSousCreance(drSousCreance, drNewForfait("Forfait_Id")) Then Return False
                End If
            End If
        Next
        Return True
    End Function


#End Region

#Region "Bourse"
    ''' <summary>
    ''' Only one attribution is considered: the top row after sorting by constat, parts and days in
    ''' descending order. A créance with no attribution needs nothing and returns True.
    ''' </summary>
    Private Shared Function RecalculerBourse(ByVal Creance_Id As Integer, ByVal Periode_Id As Integer) As Boolean
        ' Récupération des infos de la bourse
        Dim strSQL As String
        Dim dsDrBourse As New DataSet
        Dim drBourse As DataRow
        Dim NbJour As Integer = 0
        Dim NbPart As Integer = 0
        Dim MontantBourse As Integer = 0
        Dim MontBourseEleve As Integer = 0
        strSQL = "  SELECT ELRETRA_BourseAttrib.*, Bourse_Part "
        strSQL += " FROM ELRETRA_BourseAttrib "
        strSQL += "   INNER JOIN ELRETRA_Bourse ON ELRETRA_Bourse.Bourse_Id = ELRETRA_BourseAttrib.Bourse_Id "
        strSQL += " WHERE Creance_Id = " & Creance_Id
        strSQL += " ORDER BY BourseAttrib_Constat DESC, BourseAttrib_Nb_Part DESC, BourseAttrib_Nb_Jour DESC "
        strSQL += " LIMIT 1 "

        If Not BDD.ExecuteSelect(strSQL, "BourseAttrib", dsDrBourse, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        ElseIf dsDrBourse.Tables("BourseAttrib").Rows.Count = 0 Then
            Return True
        End If
        drBourse = dsDrBourse.Tables("BourseAttrib").Rows(0)
        NbJour = drBourse("BourseAttrib_Nb_Jour")
        NbPart = drBourse("BourseAttrib_Nb_Part")
        MontBourseEleve = drBourse("BourseAttrib_Mnt_Bourse_Eleve")
        ' Calcul de la bourse
        Dim MontantBourse1Jour As Double = GetMontantBoursePeriode1Jour(drBourse("Bourse_Id"), Periode_Id)
        ' Negative day or part counts are clamped to 0, and a bourse not counted by parts uses a
        ' multiplier of 1. For example, 2.5 per day × 10 days × 3 parts gives 75 before
        ' AmountToInteger.
        MontantBourse = Global.VELRELIA.Conversion.Convert.AmountToInteger(MontantBourse1Jour * Math.Max(NbJour, 0) * Math.Max(IIf(drBourse("Bourse_Part"), NbPart, 1), 0))

        ' Nothing is written when the computed amount equals the stored one; a negative stored
        ' amount compares as 0.
        If MontantBourse = Math.Max(MontBourseEleve, 0) Then Return True
        UpdateDateModifCreance(Creance_Id, Now)
        ' A negative part count is answered by creating an attribution with the absolute days and
        ' parts and an amount of 0.
        If NbPart < 0 Then
            ' A CreationBourse result below 1 is treated as failure.
            If CreationBourse(Creance_Id, drBourse("Bourse_Id"), Math.Abs(NbJour), Math.Abs(NbPart), 0, drBourse("BourseAttrib_Paiement_Separe")) < 1 Then
                Return False
            End If
        Else

            ' A non-constated attribution has its amount overwritten in place. A constated one is
            ' kept, and a reversing entry plus a new entry are posted instead.
            If IsDBNull(drBourse("BourseAttrib_Constat")) Then
                '>>> Modifier la créance
                strSQL = "  UPDATE ELRETRA_BourseAttrib "
                strSQL += " SET "
                strSQL += "   BourseAttrib_Mnt_Bourse_Eleve = " & MontantBourse
                strSQL += " WHERE BourseAttrib_Id = " & drBourse("BourseAttrib_Id")
                If Not BDD.ExecuteUpdate(strSQL, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Else
                ' Annuler l'ancienne créance
                If CreationBourse(Creance_Id, drBourse("Bourse_Id"), -Math.Abs(NbJour), -NbPart, -Math.Abs(MontBourseEleve), drBourse("BourseAttrib_Paiement_Separe")) < 1 Then
                    Return False
                End If

                ' Créer une nouvelle
                If CreationBourse(Creance_Id, drBourse("Bourse_Id"), Math.Abs(NbJour), NbPart, MontantBourse, drBourse("BourseAttrib_Paiement_Separe")) < 1 Then
                    Return False
                End If
            End If
        End If

        Return True
    End Function

#End Region

#End Region

End Class
