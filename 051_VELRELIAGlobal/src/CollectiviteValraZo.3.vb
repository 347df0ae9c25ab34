Imports System.ServiceProcess
Imports System.IO
Imports System.Xml

Imports VELRELIA.Data
Imports VELRELIA.Conversion

Partial Public Class CollectiviteValraZo
    Inherits Collectivite

#Region "Déclarations"
    ' Fichiers de configuration
    Protected Shared FICHIER_REGIME_ELEVE As String = ""
    Protected Shared FICHIER_TYPE_JUST_QF As String = ""
    Protected Shared FICHIER_TRANCHE_TARIF As String = ""
#End Region


#Region "Méthodes"
#Region "Récupération d'informations"
    Public Shared Function GetRepasPris(ByVal Etab_Id As Integer, ByVal dtDebut As Date, ByVal dtFin As Date, ByRef sNomFichierRepasPris As String, ByRef sError As String, ByVal bAfficherMessage As Boolean) As DataSet
        Dim dsRecup As New DataSet("REC_REPASPRIS")
        Dim iAnneeDebut As Integer = 0
        Dim bPremiereDate As Boolean = False
        Dim i As Integer = 0
        Dim iAnomalie As Integer

        Try
            If Not Autorisation.IsEtabAutorised(Etab_Id) Then
                Throw New Exception("Vos droits d'utilisateur ne vous permettent pas d'exécuter cette action.")
            End If

            'Lancement de la transaction
            CommencerTransaction(True)

            Dim sRequete As String = "UPDATE TSC_Journal SET Bareme_Lib = Null WHERE LENGTH(TRIM(Bareme_Lib)) = 0 AND Bareme_Lib IS NOT NULL"
            If Not BDD.ExecuteUpdate(sRequete, False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            'Calcul de l'année scolaire à traiter
            bPremiereDate = (dtDebut = Date.MinValue)
            ' With no start date, the whole current school year is taken. With start month 9
            ' and current month 3, the previous calendar year is used. The range then runs
            ' from the 1st of month 9 of that year to the same day one year later.
            If bPremiereDate Then
                If Now.Month >= ListParametre("MoisDebutAnneeSco").Parametre_Valeur Then
                    iAnneeDebut = Now.Year
                Else
                    iAnneeDebut = Now.Year - 1
                End If
                dtDebut = New Date(iAnneeDebut, CInt(ListParametre("MoisDebutAnneeSco").Parametre_Valeur), 1)
                dtFin = dtDebut.AddYears(1)
            Else
                ' With an explicit range only the tranche year is derived. For start month 9,
                ' a start in month 3 uses the previous calendar year's tranches.
                If dtDebut.Month >= ListParametre("MoisDebutAnneeSco").Parametre_Valeur Then
                    iAnneeDebut = dtDebut.Year
                Else
                    iAnneeDebut = dtDebut.Year - 1
                End If
            End If

            'Création de la table de données à générer
            dsRecup.Tables.Add("REC_REPASPRIS")
            dsRecup.Tables("REC_REPASPRIS").Columns.Add("CODE_UAI", GetType(String))
            dsRecup.Tables("REC_REPASPRIS").Columns.Add("REGIME", GetType(String))
            dsRecup.Tables("REC_REPASPRIS").Columns.Add("DATE_JOUR", GetType(String))

            'Récupération de la liste des tranches de prix
            sRequete = "  SELECT CODE, VQF "
            sRequete &= " FROM COL_IdfTrancheTarif "
            ' Tranches are keyed by the calendar year in which the school year starts.
            sRequete &= " WHERE Annee = " & iAnneeDebut
            sRequete &= " ORDER BY VQF "
            If Not BDD.ExecuteSelect(sRequete, "Tranches", dsRecup, False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            ' The Passages query only runs when the year has at least one tranche.
            If dsRecup.Tables("Tranches").Rows.Count > 0 Then
                Dim sQualITe As String = ""
                Dim sCodeDef As String = ""
                Dim iQFDef As Integer = -999

                'Créatoin des colonnes du tableau
                ' Et recherche de la tranche avec le QF le plus haut.
                For i = 0 To dsRecup.Tables("Tranches").Rows.Count - 1
                    ' The highest tranche's code is the default for journals with no bareme
                    ' label. Its VQF is the default ceiling.
                    If i = dsRecup.Tables("Tranches").Rows.Count - 1 Then
                        sCodeDef = dsRecup.Tables("Tranches").Rows(i).Item("CODE").ToString.Trim()
                        iQFDef = CInt(dsRecup.Tables("Tranches").Rows(i).Item("VQF"))
                    End If
                    dsRecup.Tables("REC_REPASPRIS").Columns.Add("NB_" & dsRecup.Tables("Tranches").Rows(i).Item("CODE"), GetType(Integer))
                Next

                ' There are two modes. With no start date, the result has one row per day and
                ' regime for the export file. With a start date, the result has one total per
                ' regime and bareme for the period.
                If bPremiereDate Then
                    'Récupération des repas pris et du détail par tranche
                    sRequete = "  SELECT CODE_UAI, "
                    sRequete &= "        REGIME, "
                    sRequete &= "        TO_CHAR(JOUR,'ddMMyyyy') AS DATE_JOUR, "
                    sRequete &= "        Bareme_Lib, "
                    sRequete &= "        SUM(NbPassages) AS NbPassages "
                Else
                    'Récupération des repas pris et du détail par tranche
                    sRequete = "  SELECT Regime_Id, "
                    sRequete &= "        Regime_Lib, "
                    ' COALESCE to 0 keeps the MAX defined when no bareme matched the label.
                    sRequete &= "        MAX(COALESCE(Bareme_Id,0)) AS Bareme_Id, "
                    sRequete &= "        Bareme_Lib, "
                    ' A journal with no matching bareme gets the highest tranche's VQF as its
                    ' ceiling.
                    sRequete &= "        MAX(COALESCE(Bareme_Plafond_1_Enfant," & iQFDef & ")) AS Bareme_Plafond_1_Enfant, "
                    sRequete &= "        SUM(NbPassages) AS TotalRepas "
                End If

                sRequete &= " FROM"
                sRequete &= " ("
                sRequete &= " SELECT TSF_Hote.Hote_Id, "
                sRequete &= "        UPPER(EtabInfos_Num_Etab) AS CODE_UAI, "
                sRequete &= "        CASE Journal_Mode = " & CInt(TypeJournal.Ticket) & " AND Journal_Mnt_Debit IS NOT NULL WHEN True THEN 'TICKET' ELSE COL_IdfRegimeEleveRegime.Code END AS REGIME, "
                sRequete &= "        TSC_Journal.Regime_Id, "
                sRequete &= "        CASE Journal_Mode = " & CInt(TypeJournal.Ticket) & " AND Journal_Mnt_Debit IS NOT NULL WHEN True THEN 'TICKET (Hors Forfait)' ELSE TSF_Regime.Regime_Lib END AS Regime_Lib, "
                sRequete &= "        TSC_Bareme.Bareme_Id, Bareme_Plafond_1_Enfant, "
                sRequete &= "        TSC_Journal.Journal_Date_Heure_Action::date AS JOUR, "
                If bPremiereDate Then
                    sRequete &= "        TSC_Journal.Bareme_Lib, "
                Else
                    ' In period mode, a journal with no bareme label is counted in the highest
                    ' tranche.
                    sRequete &= "        COALESCE(TSC_Journal.Bareme_Lib, " & Conversion.Convert.ToTxtBDD(sCodeDef) & ") AS Bareme_Lib, "
                End If
                ' Distinct usages are counted per host and day and capped at the regime's
                ' meals per day. Three usages in a regime of 2 meals per day count as 2.
                sRequete &= "        LEAST(COUNT(DISTINCT TSC_Journal.Journal_Usage), COL_IdfRegimeEleveRegime.NbRepasParJour) AS NbPassages "
                sRequete &= " FROM TSC_Journal "
                sRequete &= "   INNER JOIN TSC_JournalResto ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id "
                sRequete &= "   INNER JOIN TSF_Regime ON TSF_Regime.Regime_Id = TSC_Journal.Regime_Id "
                sRequete &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
                sRequete &= "   INNER JOIN COL_IdfRegimeEleveRegime ON COL_IdfRegimeEleveRegime.Regime_Id = TSC_Journal.Regime_Id "
                sRequete &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
                sRequete &= "   INNER JOIN TSF_EtabInfos ON TSF_EtabInfos.EtabInfos_Id = TSF_Etab.EtabInfos_Id "
                ' This is a LEFT JOIN, so journals whose label has no bareme are still
                ' counted.
                sRequete &= "   LEFT JOIN TSC_Bareme ON TSC_Bareme.Bareme_Lib = TSC_Journal.Bareme_Lib "
                sRequete &= " WHERE Journal_Passage_Ok = True "
                sRequete &= "   AND TSF_Hote.Etab_Id = " & Etab_Id
                sRequete &= "   AND Hote_Elecom IN (" & CInt(TypeHote.Aucun) & "," & CInt(TypeHote.Interne) & ")"
                sRequete &= "   AND Journal_Acte = " & CInt(Acte.ResRepasPris)
                sRequete &= "   AND ("

                ' RFET-1094 : Les repas sont pris par les enfants externés et les enfants internes scolaires externés.
                ' Gestion des repas enfant interne à, IniEnfantRepasPrisDIUE, IniEnfantRepasPrisRENMEMEX, IniEnfantRepasPrisRENMEMEXSpeciale 

                ' Enfant exterène
                '    L'enfant interne est scolaire mais est externé pour le midi en repas occasionnel
                sRequete &= "         Journal_Usage = " & CInt(TypeUsage.Exceptionnel)

                ' Enfant interne ponctuel
                sRequete &= "         OR ((COL_IdfRegimeEleveRegime.NbRepasParJour >= 2 OR COL_IdfRegimeEleveRegime.Code = 'INT-EXTERN') AND Journal_Usage = " & CInt(TypeUsage.Ponctuel) & ")"

                ' Enfant interne RC1
                '   Seuls les RC1 constituent la ctivité de repas pris.
                sRequete &= "         OR ( COL_IdfRegimeEleveRegime.NbRepasParJour >= 3                                                  AND Journal_Usage = " & CInt(TypeUsage.Regulier_Semaine) & ")"
                sRequete &= "       )"

                ' The range is half open. dtFin itself is excluded, so a range of exactly one
                ' year counts each day once.
                sRequete &= "   AND Journal_Date_Heure_Action::date >= " & Conversion.Convert.ToDateBDD(dtDebut)
                sRequete &= "   AND Journal_Date_Heure_Action::date < " & Conversion.Convert.ToDateBDD(dtFin)

                ' Journals flagged with this anomaly bit are excluded. A Null anomaly is kept
                ' explicitly, because Null & x gives Null and would fail the test.
                iAnomalie = AnoJournal.RepasPrisSansRepartResident
                sRequete &= "   AND (   TSC_Journal.Journal_Anomalie IS Null "
                sRequete &= "        OR (TSC_Journal.Journal_Anomalie & " & iAnomalie & " <> " & iAnomalie & ")"
                sRequete &= "       ) "

                ' Every non-aggregated column of the inner query is listed here, including
                ' NbRepasParJour used by LEAST.
                sRequete &= " GROUP BY TSF_Hote.Hote_Id, UPPER(EtabInfos_Num_Etab), COL_IdfRegimeEleveRegime.Code, TSC_Journal.Regime_Id, TSF_Regime.Regime_Lib, TSC_Bareme.Bareme_Id, Bareme_Plafond_1_Enfant, TSC_Journal.Journal_Date_Heure_Action::date, TSC_Journal.Bareme_Lib, COL_IdfRegimeEleveRegime.NbRepasParJour "
                sRequete &= "          ,Journal_Mode, Journal_Mnt_Debit IS NOT NULL "
                sRequete &= " ORDER BY JOUR, TSC_Journal.Bareme_Lib "

                sRequete &= " ) AS PassagesParHote"
                If bPremiereDate Then
                    sRequete &= " GROUP BY CODE_UAI, REGIME, JOUR, Bareme_Lib"
                    sRequete &= " ORDER BY JOUR, Bareme_Lib, Regime"
                Else
                    ' In period mode the days and hosts collapse into one row per regime and
                    ' bareme label.
                    sRequete &= " GROUP BY Regime_Id, Regime_Lib, Bareme_Lib"
                    sRequete &= " ORDER BY Regime_Lib, Bareme_Lib"
                End If

                If Not BDD.ExecuteSelect(sRequete, "Passages", dsRecup, False) Then
                    Throw New Exception(BDD.ErrorMessage)
                End If
                Dim drRow As DataRow
                If bPremiereDate Then
                    'Affectation des tranches de prix
                    For i = 0 To dsRecup.Tables("Passages").Rows.Count - 1
                        drRow = dsRecup.Tables("Passages").Rows(i)
                        'Récupération de la tranche de prix
                        If IsDBNull(drRow("Bareme_Lib")) OrElse drRow("Bareme_Lib").ToString.Trim.Length = 0 Then
                            sQualITe = "NB_" & sCodeDef
                        Else
                            sQualITe = "NB_" & drRow("Bareme_Lib").ToString.Trim()
                        End If

                        Dim drSelection As DataRow()
                        ' The result keeps one row per day and regime. CODE_UAI is not part of
                        ' the key because a single Etab_Id is queried.
                        drSelection = dsRecup.Tables("REC_REPASPRIS").Select("DATE_JOUR = " & Conversion.Convert.ToTxtBDD(drRow("DATE_JOUR")) & " AND REGIME = " & Conversion.Convert.ToTxtBDD(drRow("REGIME")))
                        If drSelection.Length > 0 Then
                            ' A Null count is read as zero before the passages are added, so
                            ' several labels on the same day and regime accumulate.
                            drSelection(0).Item(sQualITe) = Conversion.Convert.SiDbNull(drSelection(0).Item(sQualITe), Conversion.Convert.RetourDbNull.Zero) + drRow("NbPassages")
                        Else
                            Dim drLigne As DataRow
                            drLigne = dsRecup.Tables("REC_REPASPRIS").NewRow()
                            drLigne.Item("CODE_UAI") = drRow("CODE_UAI")
                            drLigne.Item("REGIME") = drRow("REGIME")
                            drLigne.Item("DATE_JOUR") = drRow("DATE_JOUR")
                            For Each dcCol As DataColumn In dsRecup.Tables("REC_REPASPRIS").Columns
                                If dcCol.ColumnName.StartsWith("NB_") Then
                                    drLigne.Item(dcCol) = 0
                                End If
                            Next
                            drLigne.Item(sQualITe) = drRow("NbPassages")
                            dsRecup.Tables("REC_REPASPRIS").Rows.Add(drLigne)
                        End If
                    Next
                Else
                    'Assignation : du barème le plus haut au barème des repas pris manuellement pour que cela soit le code d'indiferrence
                    Dim iDefBarPrix As Integer = 0
                    ' This finds the largest ceiling among the period totals, starting from 0.
                    For Each drRowCheck As DataRow In dsRecup.Tables("Passages").Rows
                        If drRowCheck.Item("Bareme_Plafond_1_Enfant") > iDefBarPrix Then
                            iDefBarPrix = CInt(drRowCheck.Item("Bareme_Plafond_1_Enfant"))
                        End If
                    Next
                    For Each drRowUpdate As DataRow In dsRecup.Tables("Passages").Rows
                        ' Rows still holding -999 receive that largest ceiling.
                        If drRowUpdate.Item("Bareme_Plafond_1_Enfant") = -999 Then
                            drRowUpdate.Item("Bareme_Plafond_1_Enfant") = iDefBarPrix
                        End If
                    Next
                End If
            End If
            ' Only the result tables are returned to the caller.
            If dsRecup.Tables.Contains("Tranches") Then
                dsRecup.Tables.Remove("Tranches")
            End If
            If bPremiereDate Then
                'Génération du fichier pour le PFI
                If dsRecup.Tables.Contains("Passages") Then
                    dsRecup.Tables.Remove("Passages")
                End If

                'Réglage d'uen erreur du PFI n º1 : Majuscules dans le fichier.
                For Each dcCol As DataColumn In dsRecup.Tables("REC_REPASPRIS").Columns
                    ' Column names are written in upper case, including the NB_ columns built
                    ' from tranche codes.
                    dcCol.ColumnName = dcCol.ColumnName.ToUpper()
                Next

                ' The file name is only set when there are rows. Otherwise the caller's value
                ' is left unchanged. The name combines the first row's UAI with the current
                ' date and time to the minute.
                If dsRecup.Tables("REC_REPASPRIS").Rows.Count > 0 Then
                    sNomFichierRepasPris = "REC_REPASPRIS_" & dsRecup.Tables("REC_REPASPRIS").Rows(0).Item("CODE_UAI") & "_" & Now.ToString("yyyyMMdd") & "_" & Now.ToString("HHmm") & ".csv"
                End If
            Else
                If dsRecup.Tables.Contains("REC_REPASPRIS") Then
                    dsRecup.Tables.Remove("REC_REPASPRIS")
                End If
                ' In period mode the caller reads the totals under this table name.
                dsRecup.Tables("Passages").TableName = "TotalRepasReelsPrisParQualiteTranche"
            End If
            'Validation de la transaction
            FinirTransaction(True)
        Catch ex As Exception
            ' On any failure the result is Nothing, sError holds the message and the
            ' transaction is rolled back. A rollback failure is only shown, never rethrown.
            dsRecup = Nothing

            'Message de retour en cas d'erreur
            sError = "Erreur lors de la préparation des informations des repas pris pour la Région Ile de France (RENMEMEX)." & vbCrLf & vbCrLf & "Détails :" & vbCrLf & ex.Message
            If bAfficherMessage Then
                MessageBox.Show(sError, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

            'Annulation de la transaction en cas d'erreur
            Try
                AnnulerTransaction(True)
            Catch exBis As Exception
                If bAfficherMessage Then
                    MessageBox.Show(exBis.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End Try
        End Try

        Return dsRecup
    End Function

    ''' <summary>Récupération du Tarif depuis le Barème.</summary>
    ''' <param name="Bareme_Id">Id du Barème.</param>
    ''' <returns>Tarif_Id sous forme d'Integer</returns>
    Public Shared Function GetTarifDepuisBareme(ByVal Bareme_Id As Integer) As Integer
        Dim ds As New DataSet
        If Not BDD.ExecuteSelect("SELECT Tarif_Id FROM COL_IdfBaremeTarif WHERE Bareme_Id = " & Bareme_Id, "TarifId", ds) Then
            Throw New Exception(BDD.ErrorMessage)
        End If
        Return CType(ds.Tables("TarifId").Rows(0).Item("Tarif_Id"), Integer)
    End Function

    ''' <summary>Fonction permettent d'avoir le code de la trache tarif la plus basse par rapport à un quotient familiale.</summary>
    ''' <param name="Annee">Année de la tarification.</param>
    ''' <param name="QF">Quotient Familial.</param>
    ''' <remarks>Se mettre un COMMIT avant et APRES appel de cette fonction !!</remarks>
    Public Shared Function GetTrancheTarifLaPlusBasse(ByVal Annee As Integer, ByVal QF As Integer) As String
        Dim DsTrancheTarif As DataSet = Nothing
        Dim sRequete As String = String.Empty

        sRequete = "  SELECT Code "
        sRequete &= " FROM COL_IdfTrancheTarif "
        ' This picks the smallest tranche whose VQF is at least QF. With VQF 500, 1000 and
        ' 2000 and QF 800, the code of the 1000 tranche is returned. A QF above every VQF
        ' returns "".
        sRequete &= " WHERE " & QF & " <= Vqf"
        sRequete &= "   AND Annee = " & Annee
        sRequete &= " ORDER BY Vqf"
        sRequete &= " LIMIT 1;"

        If Not BDD.ExecuteSelect(sRequete, "TrancheTarif", DsTrancheTarif, False) Then
            Return GererRetourErreur(BDD.ErrorMessage, "", False)
        End If

        If DsTrancheTarif.Tables(0).Rows.Count > 0 Then
            'Renvoi du prix
            Return CStr(DsTrancheTarif.Tables(0).Rows(0).Item("Code"))
        End If
        Return ""
    End Function

    ''' <summary>Initialisation du fichier de configuration XML de la collectivité.</summary>
    Public Shared Sub InitConfigXML()
        Dim sCheminFichierXML As String = ConfigDir & "\IdfRenmemex.xml"

        Dim dsData As New DataSet

        'Lecture du DS xml s'il existe
        If File.Exists(sCheminFichierXML) Then
            ' The shared file names are taken from the first Config row of an existing file.
            dsData.ReadXml(sCheminFichierXML)
        End If

        'Création de la table
        If Not dsData.Tables.Contains("Config") Then
            dsData.Tables.Add("Config")
            dsData.Tables("Config").Columns.Add("FICHIER_REGIME_ELEVE", GetType(String))
            dsData.Tables("Config").Columns.Add("FICHIER_TYPE_JUST_QF", GetType(String))
            dsData.Tables("Config").Columns.Add("FICHIER_TRANCHE_TARIF", GetType(String))
        Else
            FICHIER_REGIME_ELEVE = dsData.Tables("Config").Rows(0).Item("FICHIER_REGIME_ELEVE")
            FICHIER_TYPE_JUST_QF = dsData.Tables("Config").Rows(0).Item("FICHIER_TYPE_JUST_QF")
            FICHIER_TRANCHE_TARIF = dsData.Tables("Config").Rows(0).Item("FICHIER_TRANCHE_TARIF")
        End If

        'On vide toutes les infos
        dsData.Tables("Config").Clear()

        'On réinsert  tout ça !
        Dim drLigne As DataRow = dsData.Tables("Config").NewRow()
        drLigne.Item("FICHIER_REGIME_ELEVE") = FICHIER_REGIME_ELEVE
        drLigne.Item("FICHIER_TYPE_JUST_QF") = FICHIER_TYPE_JUST_QF
        drLigne.Item("FICHIER_TRANCHE_TARIF") = FICHIER_TRANCHE_TARIF
        dsData.Tables("Config").Rows.Add(drLigne)

        ' This overwrites the file in place.
        dsData.WriteXml(sCheminFichierXML)
    End Sub

    Public Shared Function IsApplicationInscriptionsRequise(ByVal iEtabId As Integer, ByVal bAfficherMessage As Boolean) As Boolean
        Dim bRetour As Boolean = False
        Dim bTraiteAucunEtab As Boolean = False
        Dim sMessage As String = ""
        Dim sListeEtabId As String = ""

        Try

            ' The check below only runs in the school year's start month and the month after.
            ' With start month 9 that is months 9 and 10; in every other month the result is
            ' False.
            Dim iMoisDebutAnneeSco As Integer = CInt(ListParametre("MoisDebutAnneeSco").Parametre_Valeur)
            ' On applique les inscriptions que le mois de début d'année scolaire et le mois suivant.
            If Now.Month = iMoisDebutAnneeSco OrElse Now.Month = iMoisDebutAnneeSco + 1 Then
                ' Traitement d'un seul établissement.
                sListeEtabId = CStr(iEtabId)
                ' An id below 1 means every establishment of this collectivity.
                If iEtabId < 1 Then
                    ' Traitement de tous les établissements.
                    sListeEtabId = GetListeEtabConcernes(CollectiviteSpecificite.ValraZo)
                End If

                Dim iEtab_Id As Integer
                ' The list is comma separated, and each item must parse as an integer.
                For Each sEtabId As String In sListeEtabId.Split(CChar(","))
                    iEtab_Id = CInt(sEtabId)

                    ' On regarde si cet établissement a déjà eu une synchro de validation des inscriptions depuis le début de l'année scolaire.
                    Dim dtwLastSynchro As Date = Evenement.GetLastEventSynchroReussie(Acte.Synchro_ValraZo_AppliquerInscription)

                    ' S'il n'a pas encore synchro, c'est sûr sa synchro n'est pas passée.
                    ' Sinon, il faut tester si cette synchro date d'après le 1er des moisDebutAnneeSco.
                    If dtwLastSynchro = Date.MinValue OrElse dtwLastSynchro < New Date(Now.Year, iMoisDebutAnneeSco, 1) Then
                        ' On n'a pas la synchro de validation des inscriptions pour cet établissement.
                        bRetour = True
                    End If
                Next
            End If

        Catch ex As Exception
            bRetour = False
            If bAfficherMessage AndAlso Not bTraiteAucunEtab Then
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, IIf(bRetour, MessageBoxIcon.Information, MessageBoxIcon.Error))
            End If
        End Try

        Return bRetour
    End Function

    ''' <summary>Fonction permettant de savoir si le régime de la créance est déclaré dans la collectivité client.</summary>
    ''' <param name="Creance_Id">Identifaint de la Créance passée pour la Sortie Facture.</param>
    ''' <returns>True si le régime est déclaré en sélection des régime dans la configuration de la collectivité client.</returns>
    Public Shared Function IsRegimeCreanceLieALaRegion(ByVal Creance_Id As Integer) As Boolean
        Dim bRegimeLieALaRegion As Boolean = False
        Try
            Dim dsRegimesCreances As New DataSet
            Dim sRequete As String = ""

            'Récupération des régimes de Forfait
            sRequete = "  SELECT DISTINCT F.Regime_Id, NbRepasParJour, Code"
            sRequete &= " FROM COL_IdfRegimeEleveRegime IRER"
            sRequete &= "   INNER JOIN ELRETRA_Forfait F ON IRER.Regime_Id = F.Regime_Id"
            sRequete &= "   INNER JOIN ELRETRA_SousCreance SC ON SC.Forfait_Id = F.Forfait_Id"
            sRequete &= " WHERE SC.Creance_Id = " & Creance_Id
            ' 9999 replaces a Null constat on both sides. Without it the row-value IN would
            ' never match a Null.
            sRequete &= "   AND (SC.Creance_Id, SC.SousCreance_Num, COALESCE(SousCreance_Constat,9999), SousCreance_Nb_Jour) IN"
            sRequete &= "     (SELECT Creance_Id, SousCreance_Num, MAX(COALESCE(SousCreance_Constat,9999)) AS SousCreance_Constat, SUM(SousCreance_Nb_Jour) as Jours"
            sRequete &= "      FROM ELRETRA_SousCreance"
            sRequete &= "      WHERE Creance_Id = " & Creance_Id
            sRequete &= "      GROUP BY Creance_Id, SousCreance_Num"
            sRequete &= "      ORDER BY Creance_Id, SousCreance_Num"
            sRequete &= "     )"
            sRequete &= " UNION"
            ' The second branch matches the claim's regime by its label.
            sRequete &= " SELECT DISTINCT R.Regime_Id, NbRepasParJour, Code"
            sRequete &= " FROM COL_IdfRegimeEleveRegime IRER"
            sRequete &= "   INNER JOIN TSF_Regime R ON IRER.Regime_Id = R.Regime_Id"
            sRequete &= "   INNER JOIN ELRETRA_Creance C ON C.Regime_Lib = R.Regime_Lib"
            sRequete &= " WHERE Creance_Id = " & Creance_Id

            'Lancement de la requête et test du retour
            If Not BDD.ExecuteSelect(sRequete, "RegimeLie", dsRegimesCreances) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            ' Any row from either branch means the regime is declared for the region. On error
            ' the result is False.
            bRegimeLieALaRegion = (dsRegimesCreances.Tables("RegimeLie").Rows.Count > 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return bRegimeLieALaRegion
    End Function

    ''' <summary>Fonction permettant de savoir si la période passé en paramètre contient des données pour des envois.</summary>
    ''' <param name="Periode_Id">Identifaint de la Periode passée en paramètre.</param>
    ''' <returns>True si la période possède des données.</returns>
    Public Shared Function IsPeriodeAvecDesDonneesRegion(ByVal Periode_Id As Integer) As Boolean
        Dim dsPeriodes As New DataSet
        Dim bDonneesPresentes As Boolean = False

        Try
            Dim sRequete As String = "  SELECT AnneeSco_Annee_Sco "
            sRequete &= " FROM TSC_Periode "
            sRequete &= "   INNER JOIN TSC_AnneeSco ON TSC_AnneeSco.AnneeSco_Id = TSC_Periode.AnneeSco_Id "
            sRequete &= " WHERE Periode_Id = " & Periode_Id

            'Lancement de la requête et tests du retour
            If Not BDD.ExecuteSelect(sRequete, "AnneeSco", dsPeriodes) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            ' The tranche year is the first four characters of the school-year text, read as
            ' an integer.
            Dim iAnnee As Integer = Integer.Parse(dsPeriodes.Tables("AnneeSco").Rows(0).Item("AnneeSco_Annee_Sco").ToString.Substring(0, 4))

            'Comptage des données
            sRequete = "  SELECT Annee "
            sRequete &= " FROM COL_IdfTrancheTarif "
            sRequete &= " WHERE Annee = " & iAnnee

            'Lancement de la requête et tests du retour
            If Not BDD.ExecuteSelect(sRequete, "Donnees", dsPeriodes) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            ' The period has data when tranches exist for that year.
            bDonneesPresentes = (dsPeriodes.Tables("Donnees").Rows.Count > 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            'En cas d'erreur, permet de ne pas bloquer la generation de fichiers
            bDonneesPresentes = True
        End Try

        Return bDonneesPresentes
    End Function
#End Region
#End Region
End Class
