' Builds the two data sets sent to the Region for the RENMEMEX transfer: a per-student file
' (DOS_ELEVE) and a breakdown of meals taken per regime and tariff band. Both shared functions
' follow the same path. They check the user's right on the establishment, open a transaction,
' build SQL text by concatenation, fill a DataSet through BDD, rework the rows in memory, then
' finish the transaction. On any exception the DataSet becomes Nothing, the error is reported and
' the transaction is cancelled inside its own Try, so callers must test the result for Nothing.
Imports VELRELIA.Conversion
Imports VELRELIA.Ressources
Imports VELRELIA.Environnement
Imports System.Text
Imports System.Windows.Forms
Imports VELRELIA.Message

Partial Public Class CollectiviteValraZo
    Inherits Collectivite

#Region "Préparation des informations à transmettre pour le transfert des dossiers élèves dans le cadre du transfert des inscriptions vers la Région Ile de France (RENMEMEX)"
    ''' <summary>
    ''' Returns a DataSet with one DOS_ELEVE table, or Nothing on failure. sNomFichierDossiers is
    ''' set only when at least one row comes back, and sError only when something fails, so both
    ''' keep the caller's value otherwise.
    ''' </summary>
    Public Shared Function GetDossiersEleves(ByVal Etab_Id As Integer, _
                                             ByRef sNomFichierDossiers As String, _
                                             ByRef sError As String, _
                                             ByVal bAfficherMessage As Boolean) As System.Data.DataSet

        Dim ds As New DataSet("DOS_ELEVE")
        Dim nAnneeSco As Integer = 0
        Dim sSql As String
        Try

            ' The right is checked before the transaction is opened, so a refusal goes straight to
            ' the Catch, which still calls AnnulerTransaction.
            If Not Global.VELRELIA.Global.Autorisation.IsEtabAutorised(Etab_Id) Then
                Throw New Exception("Vos droits d'utilisateur ne vous permettent pas d'exécuter cette action.")
            End If

            CommencerTransaction(True)

            ' Détermination de l'année scolaire travaillée au regard de la date courante

            ' #                                                
            ' #                                                Date courante                       Année scolaire travaillée
            ' #                                                -------------                       -------------------------
            ' #                                                Du 01/01/AAAA au 14/06/AAAA         AAAA - 1
            ' #                                                Du 15/06/AAAA au 31/08/AAAA         AAAA 
            ' #                                                Du 01/09/AAAA au 31/12/AAAA         AAAA
            If (Now.Month > 6 OrElse (Now.Month = 6 AndAlso Now.Day >= 15)) AndAlso Now.Month < 9 Then
                ' ==>         AAAA
                nAnneeSco = Now.Year

                ' On se positionne sur la nouvelle année entre le 15 Juin et le 31 Août
                sSql = "  SELECT UPPER(EtabInfos_Num_Etab) AS CODE_UAI,"
                ' The year is written into the SELECT as a literal, so every row carries the same
                ' ANNEE_SCOLAIRE. This branch reads TSF_HoteInscription. For example, 20 June of
                ' year Y gives month 6, day 20 ≥ 15 and month < 9, so it runs with Y. On 14 June
                ' the day test fails and the Else runs instead.
                sSql &= "        " & nAnneeSco & " AS ANNEE_SCOLAIRE,"
                sSql &= "        TRIM(COALESCE(HoteInfos_Ine, '')) AS ID_ELEVE,"
                sSql &= "        Hote_Elenom AS NOM_ELEVE,"
                sSql &= "        Hote_Elepre AS PRENOM_ELEVE,"
                sSql &= "        HoteInscription_Nom_Utilisateur AS NOM_UTILISATEUR,"
                sSql &= "        HoteInscription_Prenom_Utilisateur AS PRENOM_UTILISATEUR,"
                sSql &= "        HoteInscription_TypeJustQf AS TYPE_JUSTIFICATIF,"
                sSql &= "        CASE HoteInscription_TypeJustQf "
                sSql &= "          WHEN 'SAN_JUS' THEN 0 "
                sSql &= "          WHEN 'CAS_PAR' THEN 0 "
                sSql &= "          WHEN 'ATT_JUS' THEN 0 "
                ' The three listed justification codes force 0. Any other code divides the fiscal
                ' revenue by 100 as a float and casts it to int8, which rounds: 123456 gives
                ' 1234.56, then 1235.
                sSql &= "          ELSE (HoteInscription_Revenu_Fiscal::float8/100)::int8 "
                sSql &= "        END AS VALEUR_QF,"
                sSql &= "        HoteInscription_TrancheTarif AS TRANCHE_QF,"
                sSql &= "        COL_IdfRegimeEleveRegime.Code AS REGIME,"
                sSql &= "        HoteInscription_Statut AS STATUT_ELEVE,"
                sSql &= "        TSF_HoteInscription.Division_Divcod AS CLASSE_ELEVE"
                sSql &= " FROM TSF_HoteInscription "
                sSql &= "   INNER JOIN TSC_AnneeSco ON TSC_AnneeSco.AnneeSco_Id = TSF_HoteInscription.AnneeSco_Id "
                sSql &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSF_HoteInscription.Hote_Id "
                sSql &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
                sSql &= "   INNER JOIN COL_IdfRegimeEleveRegime ON COL_IdfRegimeEleveRegime.Regime_Id = TSF_HoteInscription.Regime_Id "
                sSql &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
                sSql &= "   INNER JOIN TSF_EtabInfos ON TSF_EtabInfos.EtabInfos_Id = TSF_Etab.EtabInfos_Id "
                ' The school year is matched by prefix, so any AnneeSco_Annee_Sco label starting
                ' with the year's digits passes.
                sSql &= " WHERE TSC_AnneeSco.AnneeSco_Annee_Sco LIKE '" & nAnneeSco & "%'"
                ' Only inscriptions with a non-empty justification type are exported; the Else
                ' branch applies the same rule to the HoteInfos column.
                sSql &= "   AND (HoteInscription_TypeJustQf IS NOT NULL AND LENGTH(HoteInscription_TypeJustQf) > 0) "
            Else
                ' Outside mid-June to August, current data in TSF_HoteInfos is read. From
                ' September the current year is kept; from January to 14 June it goes back one
                ' year, so a run in March of year Y gives Y-1.
                If Now.Month >= 9 Then
                    ' ==>         AAAA
                    nAnneeSco = Now.Year
                Else
                    ' ==>         AAAA - 1
                    nAnneeSco = Now.Year - 1
                End If

                ' On se positionne sur l'année en cours
                sSql = "  SELECT UPPER(EtabInfos_Num_Etab) AS CODE_UAI,"
                sSql &= "        " & nAnneeSco & " AS ANNEE_SCOLAIRE,"
                sSql &= "        TRIM(COALESCE(HoteInfos_Ine, '')) AS ID_ELEVE,"
                sSql &= "        Hote_Elenom AS NOM_ELEVE,"
                sSql &= "        Hote_Elepre AS PRENOM_ELEVE,"
                sSql &= "        HoteInfos_Nom_Utilisateur AS NOM_UTILISATEUR,"
                sSql &= "        HoteInfos_Prenom_Utilisateur AS PRENOM_UTILISATEUR,"
                sSql &= "        HoteInfos_TypeJustQf AS TYPE_JUSTIFICATIF,"
                sSql &= "        CASE HoteInfos_TypeJustQf "
                sSql &= "          WHEN 'SAN_JUS' THEN 0 "
                sSql &= "          WHEN 'CAS_PAR' THEN 0 "
                sSql &= "          WHEN 'ATT_JUS' THEN 0 "
                sSql &= "          ELSE (HoteInfos_Revenu_Fiscal::float8/100)::int8 "
                sSql &= "        END AS VALEUR_QF,"
                ' Here the band is the label of the student's TSC_Bareme, while the other branch
                ' reads HoteInscription_TrancheTarif directly.
                sSql &= "        TSC_Bareme.Bareme_Lib AS TRANCHE_QF,"
                sSql &= "        COL_IdfRegimeEleveRegime.Code AS REGIME,"
                sSql &= "        HoteInfos_Statut AS STATUT_ELEVE,"
                sSql &= "        TSF_Division.Division_Divcod AS CLASSE_ELEVE"
                sSql &= " FROM TSF_HoteInfos "
                sSql &= "   INNER JOIN TSF_Hote ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
                sSql &= "   INNER JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
                sSql &= "   INNER JOIN COL_IdfRegimeEleveRegime ON COL_IdfRegimeEleveRegime.Regime_Id = TSF_Hote.Regime_Id "
                sSql &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
                sSql &= "   INNER JOIN TSF_EtabInfos ON TSF_EtabInfos.EtabInfos_Id = TSF_Etab.EtabInfos_Id "
                ' These are INNER joins, so a student without a division, a mapped regime or a
                ' bareme drops out of the export instead of failing the column check below.
                sSql &= "   INNER JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = TSF_HoteInfos.Bareme_Id "
                sSql &= " WHERE (HoteInfos_TypeJustQf IS NOT NULL AND LENGTH(HoteInfos_TypeJustQf) > 0) "
                ' Students in a leaving division are excluded; a NULL flag counts as not leaving.
                sSql &= "   AND (Division_Sortante IS NULL OR Division_Sortante = False) "
            End If

            ' These filters are appended to whichever branch built sSql, so both SELECTs must end
            ' in an open WHERE clause for the AND to attach.
            sSql &= "   AND Hote_Supprime = False "
            sSql &= "   AND TSF_Hote.Etab_Id = " & Etab_Id
            sSql &= "   AND Hote_Elecom IN (0,2)"
            sSql &= " ORDER BY NOM_ELEVE, PRENOM_ELEVE "

            ' Remplir le DS avec le contenu de la table DOS_ELEVE
            If Not BDD.ExecuteSelect(sSql, "DOS_ELEVE", ds, False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            ' The :: casts are PostgreSQL syntax, which folds unquoted aliases to lower case.
            ' Upper-casing the names makes lookups such as NOM_ELEVE and CODE_UAI match the
            ' aliases written in the SQL.
            For Each oDataCol As DataColumn In ds.Tables("DOS_ELEVE").Columns
                oDataCol.ColumnName = oDataCol.ColumnName.ToUpper
            Next

            ' Toutes les informations devraient être renseignées obligatoirement 
            For Each oDataRow As DataRow In ds.Tables("DOS_ELEVE").Rows

                For Each oDataCol As DataColumn In ds.Tables("DOS_ELEVE").Columns

                    ' A DBNull or blank value in any column aborts the whole export with a message
                    ' naming the column and the student; only ID_ELEVE and CLASSE_ELEVE may be
                    ' empty. ID_ELEVE is never DBNull because the SQL coalesces it to an empty
                    ' string.
                    If IsDBNull(oDataRow(oDataCol)) OrElse oDataRow(oDataCol).ToString.Trim.Length = 0 Then
                        ' IMPORTANT : Cette information peut être absente du SIG.
                        If oDataCol.ColumnName.ToUpper <> "ID_ELEVE" AndAlso _
                          oDataCol.ColumnName.ToUpper <> "CLASSE_ELEVE" Then
                            Throw New Exception("La colonne '" & oDataCol.ColumnName & _
                                                "' de l'élève " & oDataRow("NOM_ELEVE") & " " & _
                                                oDataRow("PRENOM_ELEVE") & _
                                                " est non renseignée. Cette information est pourtant obligatoire. Veuillez régulariser cette situation afin de faire fonctionner le transfert des dossiers vers la Région.")
                        End If
                    End If
                Next
            Next

            ' On affecte le nom du fichier
            If ds.Tables("DOS_ELEVE").Rows.Count > 0 Then
                ' The UAI comes from the first row only; every row shares it because the query
                ' filters on one Etab_Id. For example, UAI XYZ read at 14:05 gives
                ' DOS_ELEVE_XYZ_<yyyyMMdd>_1405.csv.
                sNomFichierDossiers = "DOS_ELEVE_" & ds.Tables("DOS_ELEVE").Rows(0).Item("CODE_UAI") & "_" & Now.ToString("yyyyMMdd") & "_" & Now.ToString("HHmm") & ".csv"
            End If

            FinirTransaction(True)

        Catch ex As Exception
            ' Nothing signals failure to the caller. The details always go to sError, and to a
            ' message box only when bAfficherMessage is True.
            ds = Nothing
            sError = "Erreur lors de la préparation des informations des dossiers pour la Région Ile de France (RENMEMEX)." & vbNewLine & vbNewLine & "Détails :" & vbNewLine & ex.Message
            If bAfficherMessage Then MessageBox.Show(sError, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Try
                ' The rollback has its own Try, so a failure there is shown instead of escaping;
                ' sError keeps the first error.
                AnnulerTransaction(True)
            Catch ex3 As Exception
                If bAfficherMessage Then MessageBox.Show(ex3.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Try

        Return ds

    End Function
#End Region

#Region "Préparation des informations nécessaires pour expliquer l'envoi du nombre de passages / repas pris (dans le cadre du transfert via RENMEMEX)"
    ''' <summary>
    ''' Returns a DataSet whose only table, TotalRepasReelsPrisParQualiteTranche, holds five counts
    ''' per regime and band for dates from dtDebut up to but excluding dtFin. The ByRef flags tell
    ''' the caller which count types were removed. Unlike GetDossiersEleves, errors are always shown
    ''' in a message box.
    ''' </summary>
    Public Shared Function GetExplicationRepasPris(ByVal Etab_Id As Integer, _
                                                   ByVal dtDebut As Date, _
                                                   ByVal dtFin As Date, _
                                                   ByRef bTypeNombre_2_DRRNC_Supprime As Boolean, _
                                                   ByRef bTypeNombre_4_PsgMultHorsDRRNC_Supprime As Boolean) As System.Data.DataSet

        Dim ds As New DataSet("REC_REPASPRIS")
        Dim nAnneeSco As Integer = 0
        ' The flags are reset first, so a failure before the clean-up leaves both False.
        bTypeNombre_2_DRRNC_Supprime = False
        bTypeNombre_4_PsgMultHorsDRRNC_Supprime = False
        Dim sSql As String
        Try
            If Not Global.VELRELIA.Global.Autorisation.IsEtabAutorised(Etab_Id) Then
                Throw New Exception("Vos droits d'utilisateur ne vous permettent pas d'exécuter cette action.")
            End If

            CommencerTransaction(True)

            ' Les libellés de barème vides sont ramenés à Null
            sSql = "UPDATE TSC_Journal SET Bareme_Lib = Null WHERE LENGTH(TRIM(Bareme_Lib)) = 0 AND Bareme_Lib IS NOT NULL"
            ' This update runs inside the transaction over the whole journal, not just this
            ' establishment. Turning blank labels into NULL lets the COALESCE below replace them
            ' with the top band's code and keeps them out of the label join to TSC_Bareme.
            If Not BDD.ExecuteUpdate(sSql, False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            ' Détermination de l'année scolaire travaillée au regard de la date de début de période à transférer.   
            If dtDebut.Month >= ListParametre("MoisDebutAnneeSco").Parametre_Valeur Then
                ' The year follows dtDebut against the MoisDebutAnneeSco parameter. For example,
                ' with a value of 9, a start in February of year Y gives Y-1 and one in September
                ' gives Y.
                nAnneeSco = dtDebut.Year
            Else
                nAnneeSco = dtDebut.Year - 1
            End If

            ' Récupération des tranches tarifaires de l'année scolaire
            sSql = "  SELECT CODE, VQF "
            sSql &= " FROM COL_IdfTrancheTarif "
            ' Bands for that year, sorted by ascending VQF, so the last row is the highest.
            sSql &= " WHERE Annee = " & nAnneeSco
            sSql &= " ORDER BY VQF "

            If Not BDD.ExecuteSelect(sSql, "Tranches", ds, False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            ' Without any band for the year, the Passages query is never run.
            If ds.Tables("Tranches").Rows.Count > 0 Then

                ' On stocke le code de la tranche la plus haute trouvée
                Dim sBaremeLabel As String = ""

                ' On initialise la valeur du bareme Plafond à -999
                Dim nBaremePlafond As Integer = -999

                ' Only the final iteration assigns, leaving the highest band's CODE and VQF. Both
                ' are injected into the query as defaults for journal rows that lack a bareme.
                For n As Integer = 0 To ds.Tables("Tranches").Rows.Count - 1
                    ' On ne récupère que la dernière ligne, à savoir la tranche la plus haute
                    ' car on a trié dans la sql.
                    If n = ds.Tables("Tranches").Rows.Count - 1 Then
                        sBaremeLabel = ds.Tables("Tranches").Rows(n).Item("CODE").ToString.Trim
                        nBaremePlafond = CInt(ds.Tables("Tranches").Rows(n).Item("VQF"))
                    End If
                Next

                ' Valeur des différents types relevés dans la requête transposée
                Dim nTYPE_NOMBRE_PASSAGE_SELF As Integer = 1
                ' Nbre de résa non conso 
                Dim nTYPE_NOMBRE_DEBITS_RESERVATIONS_NON_CONSOMMEES As Integer = 2
                ' Nbre de repas multiples deduits
                Dim nTYPE_NOMBRE_REPAS_MULTIPLES_DEDUITS As Integer = 3
                ' Nbre de repas multiples deduits hors résa non conso
                Dim nTYPE_NOMBRE_REPAS_MULTIPLES_HORS_RESA_NON_CONSO_DEDUITS As Integer = 4
                ' These five codes fill the TypeInfo rows that are cross-joined below. The outer
                ' CASE picks the matching sum for each code, turning five aggregate columns into
                ' five rows per group.
                Dim nTYPE_NOMBRE_REPAS_PRIS_RENMEMEX As Integer = 5

                sSql = " SELECT Regime_Id, Regime_Lib, Bareme_Id, Bareme_Lib, Bareme_Plafond_1_Enfant,"
                sSql &= "       TypeNombre, TypeNombre_Lib,"
                sSql &= "       CASE TypeNombre"
                sSql &= "         WHEN " & nTYPE_NOMBRE_PASSAGE_SELF & " THEN NbPassages"
                sSql &= "         WHEN " & nTYPE_NOMBRE_DEBITS_RESERVATIONS_NON_CONSOMMEES & " THEN NbDebitsRepasResaNonConso"
                sSql &= "         WHEN " & nTYPE_NOMBRE_REPAS_MULTIPLES_DEDUITS & " THEN NbRepasMultiplesDeduits"
                sSql &= "         WHEN " & nTYPE_NOMBRE_REPAS_MULTIPLES_HORS_RESA_NON_CONSO_DEDUITS & " THEN NbRepasMultiplesDeduitsHorsDebitsRepasResaNonConso"
                sSql &= "         WHEN " & nTYPE_NOMBRE_REPAS_PRIS_RENMEMEX & " THEN NbRepasPrisRenmemex"
                sSql &= "       END AS NombreRepas"
                sSql &= " FROM "
                sSql &= " ("
                ' Middle level: sums per regime and band label. MAX over COALESCE picks one
                ' Bareme_Id (0 when none) and one plafond, falling back to the top band's VQF when
                ' the label had no TSC_Bareme match.
                sSql &= " SELECT Regime_Id, Regime_Lib, MAX(COALESCE(Bareme_Id,0)) AS Bareme_Id, Bareme_Lib, MAX(COALESCE(Bareme_Plafond_1_Enfant," & nBaremePlafond & ")) AS Bareme_Plafond_1_Enfant, "
                sSql &= "       SUM(NbPassages) AS NbPassages, "
                sSql &= "       SUM(NbDebitsRepasResaNonConso) AS NbDebitsRepasResaNonConso, "
                sSql &= "       SUM(NbRepasMultiplesDeduits) AS NbRepasMultiplesDeduits, "
                sSql &= "       SUM(NbRepasMultiplesDeduitsHorsDebitsRepasResaNonConso) AS NbRepasMultiplesDeduitsHorsDebitsRepasResaNonConso, "
                sSql &= "       SUM(NbRepasPrisRenmemex) AS NbRepasPrisRenmemex"
                sSql &= " FROM"
                sSql &= " ("
                sSql &= " SELECT Hote_Id, Nom, Prenom, Jour_Passage, Repas, Regime_Id, Regime_Lib, Bareme_Id, Bareme_Lib, Bareme_Plafond_1_Enfant, "
                sSql &= "        SUM(NbPassages) AS NbPassages, "
                sSql &= "        SUM(NbDebitsRepasResaNonConso) AS NbDebitsRepasResaNonConso, "
                sSql &= "        SUM(NbRepasMultiplesDeduits) AS NbRepasMultiplesDeduits,"
                sSql &= "        SUM(NbRepasMultiplesDeduitsHorsDebitsRepasResaNonConso) AS NbRepasMultiplesDeduitsHorsDebitsRepasResaNonConso, "
                ' For each student, day and meal, the count sent is passages minus
                ' unconsumed-reservation debits minus the extra passages not already counted as
                ' such debits. For example, 3 passages with one flagged give 3-1-1 = 1, and a
                ' single flagged passage gives 1-1-0 = 0.
                sSql &= "        SUM(NbPassages) - SUM(NbDebitsRepasResaNonConso) - SUM(NbRepasMultiplesDeduitsHorsDebitsRepasResaNonConso) AS NbRepasPrisRenmemex"
                sSql &= " FROM"
                sSql &= " ("
                ' Innermost level: one row per student, day, usage, regime, ticket condition and
                ' band label, counting journal rows.
                sSql &= " SELECT TSC_Journal.Hote_Id, Hote_Elenom AS Nom, Hote_Elepre AS Prenom, Journal_Date_Heure_Action::date As Jour_Passage,"
                sSql &= "                             Case Journal_Usage"
                sSql &= "          WHEN 3 THEN 'Dejeuner' "
                sSql &= "          WHEN 5 THEN 'Diner' "
                sSql &= "          ELSE 'Quel repas ?' "
                sSql &= "        END AS Repas,"
                sSql &= "        TSC_Journal.Regime_Id,"
                ' Rows with Journal_Mode 2 and a debit amount are labelled 'TICKET (Hors
                ' Forfait)'. Because the condition is also in GROUP BY, they are counted apart
                ' from the regime's other rows.
                sSql &= "        CASE Journal_Mode = 2 AND Journal_Mnt_Debit IS NOT NULL WHEN True THEN 'TICKET (Hors Forfait)' ELSE TSF_Regime.Regime_Lib END AS Regime_Lib, "
                sSql &= "        TSC_Bareme.Bareme_Id, Bareme_Plafond_1_Enfant,"
                ' Journal rows with no band label get the top band's code.
                sSql &= "        COALESCE(TSC_Journal.Bareme_Lib, " & Conversion.Convert.ToTxtBDD(sBaremeLabel) & ") AS Bareme_Lib,"
                sSql &= "        COUNT(TSC_Journal.Journal_Id) AS NbPassages, "

                ' A single bit tested in Journal_Anomalie with a bitwise AND; a row counts as a
                ' debit for an unconsumed reservation when that bit is set, whatever the other
                ' bits hold.
                Dim nResaNonConso As Integer = 16777216

                sSql &= "        SUM(CASE Journal_Anomalie & " & nResaNonConso & " = " & nResaNonConso & " WHEN True THEN 1 ELSE 0 END) AS NbDebitsRepasResaNonConso, "

                ' Le nombre de repas déduits comprend la résa non conso ==> Surtout pas changer !
                sSql &= "        CASE COUNT(TSC_Journal.Journal_Id) - 1 > 0"
                ' Every passage after the first in the same group counts as a multiple, and the
                ' CASE floors the result at 0. Per the existing comment, this count includes
                ' flagged debits on purpose.
                sSql &= "          WHEN True THEN COUNT(TSC_Journal.Journal_Id) - 1 "
                sSql &= "          ELSE 0"
                sSql &= "        END AS NbRepasMultiplesDeduits,"
                ' Multiples minus flagged debits, floored at 0. For example, 3 passages with 1
                ' flagged give 3-1-1 = 1, while 1 flagged passage gives -1, then 0, so no debit is
                ' deducted twice.
                sSql &= "        CASE COUNT(TSC_Journal.Journal_Id) - 1 - SUM(CASE Journal_Anomalie & " & nResaNonConso & " = " & nResaNonConso & " WHEN True THEN 1 ELSE 0 END) > 0"
                sSql &= "          WHEN True THEN COUNT(TSC_Journal.Journal_Id) - 1 - SUM(CASE Journal_Anomalie & " & nResaNonConso & " = " & nResaNonConso & " WHEN True THEN 1 ELSE 0 END)"
                sSql &= "          ELSE 0"
                sSql &= "        END AS NbRepasMultiplesDeduitsHorsDebitsRepasResaNonConso"
                sSql &= " FROM TSC_Journal"
                sSql &= "   INNER JOIN TSF_Hote USING (Hote_Id)"
                sSql &= "   INNER JOIN TSC_JournalResto USING (Journal_Id)"
                sSql &= "   INNER JOIN TSF_Regime ON TSC_Journal.Regime_Id = TSF_Regime.Regime_Id"
                sSql &= "   INNER JOIN COL_IdfRegimeEleveRegime ON TSC_Journal.Regime_Id = COL_IdfRegimeEleveRegime.Regime_Id"
                sSql &= "   LEFT JOIN TSC_Bareme ON TSC_Bareme.Bareme_Lib = TSC_Journal.Bareme_Lib"
                ' dtDebut is inclusive and dtFin exclusive, both compared on the date part only.
                sSql &= " WHERE Journal_Date_Heure_Action::date >= " & Conversion.Convert.ToDateBDD(dtDebut)
                sSql &= "   AND Journal_Date_Heure_Action::date < " & Conversion.Convert.ToDateBDD(dtFin)
                sSql &= "   AND Journal_Acte = 1006"
                sSql &= "   AND Journal_Passage_Ok"
                sSql &= "   AND Hote_Elecom IN (0,2)"
                ' Besides the Etab_Id filter at the end, the establishment must have an EtabConfig
                ' row with login 'equitables'; otherwise no rows come back.
                sSql &= "   AND TSF_Hote.Etab_Id IN (SELECT DISTINCT Etab_Id FROM COL_EtabConfig WHERE EtabConfig_Login = 'equitables')"
                sSql &= "   AND ("
                sSql &= "         Journal_Usage = 3"
                ' Usage 3 always counts. Usage 5 counts only for regimes with at least two meals a
                ' day or code INT-EXTERN, and usage 1 only for three or more. Usage 1 has no
                ' branch in the Repas CASE, so it shows as 'Quel repas ?'.
                sSql &= "         OR ((COL_IdfRegimeEleveRegime.NbRepasParJour >= 2 OR COL_IdfRegimeEleveRegime.Code = 'INT-EXTERN') AND Journal_Usage = 5)"
                sSql &= "         OR ( COL_IdfRegimeEleveRegime.NbRepasParJour >= 3                                                  AND Journal_Usage = 1)"
                sSql &= "       )"
                sSql &= "   AND TSF_Hote.Etab_Id = " & Etab_Id

                ' The ticket condition and the coalesced label must repeat the SELECT expressions
                ' exactly for the grouping to be valid.
                sSql &= " GROUP BY TSC_Journal.Hote_Id, Hote_Elenom, Hote_Elepre, Journal_Date_Heure_Action::date, Journal_Usage, "
                sSql &= "          TSC_Journal.Regime_Id, (Journal_Mode = 2 AND Journal_Mnt_Debit IS NOT NULL), TSF_Regime.Regime_Lib, "
                sSql &= "          TSC_Bareme.Bareme_Id, Bareme_Plafond_1_Enfant, COALESCE(TSC_Journal.Bareme_Lib, " & Conversion.Convert.ToTxtBDD(sBaremeLabel) & ")"
                sSql &= " ORDER BY Nom, Prenom, Hote_Id, Jour_Passage"
                sSql &= " ) AS PassagesDetailles"
                sSql &= " GROUP BY Hote_Id, Nom, Prenom, Jour_Passage, Repas, Regime_Id, Regime_Lib, Bareme_Lib, Bareme_Id, Bareme_Plafond_1_Enfant"
                sSql &= " ) AS PassagesRegroupes"
                ' Bareme_Id and the plafond are not in this key; they are reduced with MAX
                ' instead.
                sSql &= " GROUP BY Regime_Id, Regime_Lib, Bareme_Lib"
                sSql &= " ORDER BY Regime_Lib, Bareme_Plafond_1_Enfant, Bareme_Lib"
                ' The comma is a cross join: each aggregated row is repeated once for each of the
                ' five TypeInfo rows.
                sSql &= " ) AS PassagesRegroupes, (      SELECT " & nTYPE_NOMBRE_PASSAGE_SELF & "          AS TypeNombre, 'Passages Self' AS TypeNombre_Lib"
                sSql &= "                          UNION SELECT " & nTYPE_NOMBRE_DEBITS_RESERVATIONS_NON_CONSOMMEES & "            AS TypeNombre, 'Résa non conso (DRRNC)' AS TypeNombre_Lib"
                sSql &= "                          UNION SELECT " & nTYPE_NOMBRE_REPAS_MULTIPLES_DEDUITS & "      AS TypeNombre, 'Passages Multiples' AS TypeNombre_Lib"
                sSql &= "                          UNION SELECT " & nTYPE_NOMBRE_REPAS_MULTIPLES_HORS_RESA_NON_CONSO_DEDUITS & " AS TypeNombre, 'Psg Mult (hors DRRNC)' AS TypeNombre_Lib"
                sSql &= "                          UNION SELECT " & nTYPE_NOMBRE_REPAS_PRIS_RENMEMEX & "    AS TypeNombre, 'Repas Pris transmis' AS TypeNombre_Lib"
                sSql &= "                         ) AS TypeInfo"
                ' The five rows of each regime and band stay together, with bands ordered by
                ' plafond.
                sSql &= " ORDER BY Regime_Lib, Bareme_Plafond_1_Enfant, Bareme_Lib, TypeNombre"

                ' Remplir le DS avec le contenu de la table Passages
                If Not BDD.ExecuteSelect(sSql, "Passages", ds, False) Then
                    Throw New Exception(BDD.ErrorMessage)
                End If

                ' On recherche le bareme plafond le plus haut récupéré
                Dim nBaremePlafondMax As Integer = 0
                ' Finds the highest plafond among the returned rows, starting from 0, through a
                ' late-bound comparison on the Object item.
                For Each oDataRow As DataRow In ds.Tables("Passages").Rows
                    If oDataRow.Item("Bareme_Plafond_1_Enfant") > nBaremePlafondMax Then
                        nBaremePlafondMax = CInt(oDataRow.Item("Bareme_Plafond_1_Enfant"))
                    End If
                Next

                ' On passe la valeur de tous ceux à -999 avec la valeur du bareme plafond le plus haut
                For Each oDataRow As DataRow In ds.Tables("Passages").Rows
                    ' Plafonds still at the -999 marker take that maximum.
                    If oDataRow.Item("Bareme_Plafond_1_Enfant") = -999 Then
                        oDataRow.Item("Bareme_Plafond_1_Enfant") = nBaremePlafondMax
                    End If
                Next

                ' Nettoyage des informations dans le cas où nombre de deduction à zéro, si besoin est
                bTypeNombre_2_DRRNC_Supprime = GetExplicationRepasPris_NettoyerTypeNombrePasUtilise(ds.Tables("Passages"), nTYPE_NOMBRE_DEBITS_RESERVATIONS_NON_CONSOMMEES)

                ' Si on a supprimé les résa non conso on supprime aussi les lignes Psg Mult (hors DRRNC)
                If bTypeNombre_2_DRRNC_Supprime Then
                    ' When type 2 rows were dropped, type 4 rows are dropped as well and flag 4 is
                    ' forced True without running the helper. Delete() only marks rows as Deleted,
                    ' so they stay in Rows until AcceptChanges.
                    Dim oDataRowsToDelete() As DataRow = ds.Tables("Passages").Select("TypeNombre = " & nTYPE_NOMBRE_REPAS_MULTIPLES_HORS_RESA_NON_CONSO_DEDUITS)
                    If Not oDataRowsToDelete Is Nothing Then
                        For Each oDataRowToDelete As DataRow In oDataRowsToDelete
                            oDataRowToDelete.Delete()
                        Next
                    End If
                    bTypeNombre_4_PsgMultHorsDRRNC_Supprime = True
                Else
                    ' Otherwise the type 4 rows go through the same helper, which sets their own
                    ' flag.
                    bTypeNombre_4_PsgMultHorsDRRNC_Supprime = GetExplicationRepasPris_NettoyerTypeNombrePasUtilise(ds.Tables("Passages"), nTYPE_NOMBRE_REPAS_MULTIPLES_HORS_RESA_NON_CONSO_DEDUITS)
                End If
            End If

            ' The band table only served to compute defaults, so it is removed and the caller
            ' receives the renamed Passages table alone.
            If ds.Tables.Contains("Tranches") Then ds.Tables.Remove("Tranches")
            ds.Tables("Passages").TableName = "TotalRepasReelsPrisParQualiteTranche"

            ' Closes the transaction that also holds the label update on TSC_Journal.
            FinirTransaction(True)

        Catch ex As Exception
            ds = Nothing
            ' This function has no display switch; the message box always appears.
            MessageBox.Show("Erreur lors de la préparation de l'explication des repas pris pour la Région Ile de France (RENMEMEX)." & vbNewLine & vbNewLine & "Détails :" & vbNewLine & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Try
                ' The rollback has its own Try, so the label update is cancelled where possible
                ' and a rollback failure is shown instead of escaping.
                AnnulerTransaction(True)
            Catch ex3 As Exception
                MessageBox.Show(ex3.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Try

        Return ds

    End Function
#End Region

End Class
