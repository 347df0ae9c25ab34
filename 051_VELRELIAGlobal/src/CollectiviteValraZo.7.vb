Imports VELRELIA.Conversion
Imports VELRELIA.Config
Imports VELRELIA.Message
Imports VELRELIA.DataAccess

Partial Public Class CollectiviteValraZo
    Inherits Collectivite

#Region "Public"

#Region "Chargement des données"
#Region "Autres"

    ''' <summary>
    ''' Recomputes every ELRETRA per-day flat rate for the school year starting in iAnnee, for the
    ''' schools in lstEtab. lstEtab is pasted into SQL as a comma-separated id list, so it must
    ''' not be empty. bForfaitsELRETRAModifies is only ever set to True here and is never reset, so
    ''' the caller's initial value survives when nothing changes. Any database failure or
    ''' blocked rate throws and stops the whole recompute.
    ''' </summary>
    Private Shared Sub ModifierMontantsForfaitsELRETRA(ByVal iAnnee As Integer, ByVal lstEtab As String, _
                                                   ByRef bForfaitsELRETRAModifies As Boolean)
        ' Démarche :
        ' Récupération du montant des forfaits par jour pour chaque tranche de la grille.
        ' Récupération des niveaux (crèches, hôtes) configurés en ELRETRA.
        ' Récupération des périodes ELRETRA valides pour l'année en cours
        ' Pour chaque période :
        '   Constitution de la liste des forfaits déjà configuré dans Arpège en ELRETRA
        '   Pour chaque niveau ELRETRA :
        '     Pour chaque tranche de la grille :
        '       Forfait occupée : Vérification de l'existence du forfait et création/mise à jour si nécessaire.
        '     Forfait vacant : Vérification de l'existence du forfait et création/mise à jour si nécessaire.
        ' Si le forfait existe dans Arpège mais qu'il ne figure plus dans la grille du Département :
        '   Si le forfait n'est pas utilisé dans une constatation, on le supprime.
        '   Si le forfait est utilisé, on demande à l'utilisateur de le supprimer après avoir mis en commentaire les créances.

        ' Récupération du montant des forfaits par jour pour chaque tranche de la grille.
        Dim dsTranches As New DataSet
        ' The Vqf order decides which tranche comes last, and that last tranche prices the
        ' vacant rate.
        Dim sSQL As String = "  SELECT Code, Vqf, Trf, Cse "
        sSQL &= " FROM COL_IdfTrancheTarif "
        sSQL &= " WHERE Annee = " & iAnnee
        sSQL &= " ORDER BY Vqf "
        If Not BDD.ExecuteSelect(sSQL, "IdfTrancheTarif", dsTranches, False) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        ' Récupération des niveaux ELRETRA, mode Forfait : soit les hotes, soit les crèches :
        sSQL = "  SELECT DISTINCT COL_IdfRegimeEleveRegime.Regime_Id, TSF_Niveau.Categorie_Id, TSF_Hote.Etab_Id, NbRepasParJour "
        sSQL &= " FROM COL_IdfRegimeEleveRegime "
        sSQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Regime_Id = COL_IdfRegimeEleveRegime.Regime_Id "
        sSQL &= "   INNER JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
        sSQL &= "   INNER JOIN TSF_Niveau ON TSF_Niveau.Niveau_Id = TSF_Division.Niveau_Id "
        ' First branch: hosted pupils (Hote_Mode 1 or 2) in categories B and S only, with one
        ' meal a day, excluding INT codes and exiting divisions.
        sSQL &= " WHERE TSF_Niveau.Categorie_Id IN ('B', 'S') "
        sSQL &= "   AND TSF_Hote.Hote_Mode IN (" & 1 & ", " & 2 & ") "
        sSQL &= "   AND TSF_Hote.Etab_Id IN (" & lstEtab & ") "
        sSQL &= "   AND NbRepasParJour = 1 "
        sSQL &= "   AND COL_IdfRegimeEleveRegime.Code NOT ILIKE 'INT%' "
        sSQL &= "   AND TSF_Division.Division_Sortante = False "
        ' UNION DISTINCT removes rows found by both branches, so each regime, category and
        ' school triplet is processed once per period.
        sSQL &= " UNION DISTINCT "
        sSQL &= " SELECT DISTINCT COL_IdfRegimeEleveRegime.Regime_Id, TSF_Niveau.Categorie_Id, TSF_Etab.Etab_Id, NbRepasParJour "
        ' Second branch: every 'forfait%' regime is paired with each listed school that has a
        ' non-exiting division. There is no category filter here, so any category of such a
        ' division is taken.
        sSQL &= " FROM COL_IdfRegimeEleveRegime, TSF_Etab "
        sSQL &= "   INNER JOIN TSF_Division ON TSF_Division.Etab_Id = TSF_Etab.Etab_Id "
        sSQL &= "   INNER JOIN TSF_Niveau ON TSF_Niveau.Niveau_Id = TSF_Division.Niveau_Id "
        sSQL &= " WHERE COL_IdfRegimeEleveRegime.Code ILIKE 'forfait%' "
        sSQL &= "   AND TSF_Etab.Etab_Id IN (" & lstEtab & ") "
        sSQL &= "   AND NbRepasParJour = 1 "
        sSQL &= "   AND COL_IdfRegimeEleveRegime.Code NOT ILIKE 'INT%' "
        sSQL &= "   AND TSF_Division.Division_Sortante = False"
        ' All reference data shares dsTranches under separate table names: IdfTrancheTarif,
        ' QualiteCategorieEtab and Periode.
        If Not BDD.ExecuteSelect(sSQL, "QualiteCategorieEtab", dsTranches, False) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        ' Récupération des périodes :
        ' Pas de démarche mise en place pour les forfaits qui débutent en fin de période ELRETRA.
        sSQL = "  SELECT Periode_Id, Periode_Nbr_Jours "
        sSQL &= " FROM TSC_Periode "
        sSQL &= " WHERE Appli_Id = " & 11
        ' Only periods lying fully between 1 August of iAnnee and 31 July of iAnnee + 1 are
        ' taken. A period crossing either bound is skipped.
        sSQL &= "   AND Periode_Debut >= " & Convert.ToDateBDD(New Date(iAnnee, 8, 1))
        sSQL &= "   AND Periode_Fin <= " & Convert.ToDateBDD(New Date(iAnnee + 1, 7, 31))
        If Not BDD.ExecuteSelect(sSQL, "Periode", dsTranches, False) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        Dim sBaremeLib As String = ""
        Dim iBaremeId As Integer = 0
        Dim sBaremeLibPrec As String = ""
        Dim iBaremeNivStatut As Integer = 0
        Dim iBaremeNivQualif As Integer = 0
        Dim iPrixSansBareme As Integer = 0
        Dim iPrixOrgaReversement As Integer = 0
        Dim iPrixAvecBareme As Integer
        Dim iPrixOrgaReversementAvecBareme As Integer
        Dim rPeriode As DataRow
        Dim dsForfaits As DataSet
        Dim iPeriodeId As Integer
        Dim rVqf As DataRow
        Dim sCategorieId As String
        Dim sChecked As String
        Dim iTranche As Integer
        Dim rTranche As DataRow
        Dim sEtabId As String
        Dim sRegimeId As String
        Dim iManquementId As Integer
        Dim iJoursPresentsForfaitDefaut As Integer
        Dim iForfaitId As Integer
        Dim rForfaitAvecBareme() As DataRow
        Dim iJoursPresentsForfait As Integer
        Dim rForfaitSansBareme() As DataRow

        ' Pour chaque période ELRETRA :
        For Each rPeriode In dsTranches.Tables("Periode").Rows
            iPeriodeId = CInt(rPeriode("Periode_Id"))

            ' Constitution de la liste des forfaits déjà configuré dans Arpège en ELRETRA
            dsForfaits = New DataSet
            sSQL = "  SELECT Etab_Id, Forfait_Id, Categorie_Id, Regime_Id, Forfait_Mnt_Forfait, Forfait_Nb_Jour, Forfait_Mnt_1jRO, Forfait_Avec_Bareme, Bareme_Id, Forfait_Mnt_1j_Reversement_Solidaire "
            sSQL &= " FROM ELRETRA_Forfait "
            sSQL &= " WHERE Periode_Id = " & iPeriodeId
            sSQL &= " ORDER BY Bareme_Id "
            If Not BDD.ExecuteSelect(sSQL, "ForfaitPeriode", dsForfaits, False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            ' Pour chaque niveau ELRETRA :
            For Each rVqf In dsTranches.Tables("QualiteCategorieEtab").Rows
                ' sChecked is reset for each regime, category and school, because deletion
                ' below is scoped to that triplet.
                sChecked = ""

                sCategorieId = CStr(rVqf("Categorie_Id"))
                sRegimeId = CStr(rVqf("Regime_Id"))
                sEtabId = CStr(rVqf("Etab_Id"))

                ' Recherche du montant de forfait par jour correspondant à la tranche :
                ' Forfait occupée : Vérification de l'existence du forfait et création/mise à jour si nécessaire.
                iPrixAvecBareme = 0
                iPrixOrgaReversementAvecBareme = 0
                For iTranche = 0 To dsTranches.Tables("IdfTrancheTarif").Rows.Count - 1
                    rTranche = dsTranches.Tables("IdfTrancheTarif").Rows(iTranche)
                    ' Daily price = meals per day × (Trf + Cse). The reversement part is meals
                    ' per day × Cse. NbRepasParJour is always 1 from the query, so Trf 350 and
                    ' Cse 50 give 400 and 50.
                    iPrixSansBareme = rVqf("NbRepasParJour") * (rTranche("Trf") + rTranche("Cse"))
                    iPrixOrgaReversement = rVqf("NbRepasParJour") * rTranche("Cse")

                    If iPrixAvecBareme < iPrixSansBareme Then
                        iPrixAvecBareme = iPrixSansBareme
                        iPrixOrgaReversementAvecBareme = iPrixOrgaReversement
                    End If

                    sBaremeLib = CStr(rTranche("Code"))
                    ' A tranche code with no matching bareme (id below 1) aborts the whole run
                    ' rather than skipping the tranche.
                    iBaremeId = GetBaremeIdFromBaremeLibOuEquivalent(sBaremeLib, sBaremeLibPrec, iBaremeNivStatut, iBaremeNivQualif)

                    If iBaremeId < 1 Then
                        Throw New Exception("La tranche de barème " & sBaremeLib & " n'existe pas.")
                    End If

                    ' forfait ELRETRA occupé - Vérification de l'existence du forfait et création/mise à jour si nécessaire :
                    rForfaitAvecBareme = dsForfaits.Tables("ForfaitPeriode").Select("Regime_Id = " & sRegimeId & " AND Categorie_Id = " & Convert.ToTxtBDD(sCategorieId) & " AND Bareme_Id = " & iBaremeId & " AND Etab_Id = " & sEtabId)
                    ' No rate yet for this tranche. The fallback lookup drops the Bareme_Id
                    ' filter, so a new tranche reuses the day count of the first existing rate
                    ' for the same regime, category and school (possibly the vacant one). This
                    ' keeps a manually adjusted day count.
                    If rForfaitAvecBareme.Length = 0 Then
                        ' S'il n'a pas été modifié manuellement, le forfait n'existe pas → en créer un : 
                        iJoursPresentsForfaitDefaut = CInt(rPeriode("Periode_Nbr_Jours"))
                        ' Si potentiellement modifié manuellement (forfait vacant), récupération du nombre de jours conservé :
                        rForfaitAvecBareme = dsForfaits.Tables("ForfaitPeriode").Select("Regime_Id = " & sRegimeId & " AND Categorie_Id = " & Convert.ToTxtBDD(sCategorieId) & " AND Etab_Id = " & sEtabId)
                        If rForfaitAvecBareme.Length > 0 Then
                            iJoursPresentsForfaitDefaut = CInt(rForfaitAvecBareme(0)("Forfait_Nb_Jour"))
                        End If

                        ' Total = days × daily price, e.g. 36 days × 400 = 14400.
                        iForfaitId = ELRETRA.InsererForfait(iPeriodeId, sCategorieId, CInt(sEtabId), CInt(sRegimeId), iJoursPresentsForfaitDefaut * iPrixSansBareme, iJoursPresentsForfaitDefaut, iPrixSansBareme, True, iBaremeId, iPrixOrgaReversement, True)
                        ' Record the new id so the cleanup below keeps this rate.
                        If sChecked.Length > 0 Then sChecked &= ","
                        sChecked &= iForfaitId
                        ' La modification des montants des forfaits est suffisamment importante pour qu'il soit nécessaire de la consigner.
                        bForfaitsELRETRAModifies = True
                    Else
                        ' Forfait déjà créé (ou modifié manuellement), seul le montant est mis à jour :
                        If rForfaitAvecBareme(0)("Forfait_Mnt_Forfait") <> (rForfaitAvecBareme(0)("Forfait_Nb_Jour") * iPrixSansBareme) OrElse rForfaitAvecBareme(0)("Forfait_Mnt_1jRO") <> iPrixSansBareme OrElse rForfaitAvecBareme(0)("Forfait_Mnt_1j_Reversement_Solidaire") <> iPrixOrgaReversement Then
                            ' Vérification que le forfait n'est pas utilisé (ie. bloqué); si oui, abandon de la mise à jour
                            If rForfaitAvecBareme(0)("Forfait_Mnt_Forfait") <> (rForfaitAvecBareme(0)("Forfait_Nb_Jour") * iPrixSansBareme) OrElse rForfaitAvecBareme(0)("Forfait_Mnt_1jRO") <> iPrixSansBareme Then
                                ' A rate already used in a constatation must not change
                                ' amount. The user has to cancel the constatation first.
                                If ELRETRA.IsForfaitConstate(CInt(rForfaitAvecBareme(0)("Forfait_Id"))) Then
                                    Throw New Exception("Un forfait (id:" & rForfaitAvecBareme(0)("Forfait_Id") & ") mal configuré a déjà été utilisé dans une constatation. Veuillez régulariser cette situation (en annulant la constatation).")
                                End If
                            End If

                            sSQL = "  UPDATE ELRETRA_Forfait SET "
                            sSQL &= "   Forfait_Mnt_Forfait = " & (rForfaitAvecBareme(0)("Forfait_Nb_Jour") * iPrixSansBareme) & ", "
                            sSQL &= "   Forfait_Mnt_1jRO = " & iPrixSansBareme & ", "
                            sSQL &= "   Forfait_Mnt_1j_Reversement_Solidaire = " & iPrixOrgaReversement
                            sSQL &= " WHERE Forfait_Id = " & rForfaitAvecBareme(0)("Forfait_Id")
                            If Not BDD.ExecuteUpdate(sSQL, False) Then
                                Throw New Exception(BDD.ErrorMessage)
                            End If

                            ' La modification des montants des forfaits est suffisamment importante pour qu'il soit nécessaire de la consigner.
                            bForfaitsELRETRAModifies = True
                        End If

                        If sChecked.Length > 0 Then sChecked &= ","
                        sChecked &= rForfaitAvecBareme(0)("Forfait_Id")
                    End If
                Next

                ' Forfait vacant - Vérification de l'existence du forfait et création/mise à jour si nécessaire :
                rForfaitSansBareme = dsForfaits.Tables("ForfaitPeriode").Select("Regime_Id = " & sRegimeId & " AND Categorie_Id = " & Convert.ToTxtBDD(sCategorieId) & " AND Bareme_Id IS NULL " & " AND Etab_Id = " & sEtabId)
                If rForfaitSansBareme.Length = 0 Then
                    ' S'il n'a pas été modifié manuellement, le forfait n'existe pas → en créer un : 
                    iJoursPresentsForfait = CInt(rPeriode("Periode_Nbr_Jours"))
                    ' Si potentiellement modifié manuellement (forfait vacant), récupération du nombre de jours conservé :
                    rForfaitSansBareme = dsForfaits.Tables("ForfaitPeriode").Select("Regime_Id = " & sRegimeId & " AND Categorie_Id = " & Convert.ToTxtBDD(sCategorieId) & " AND Etab_Id = " & sEtabId)
                    If rForfaitSansBareme.Length > 0 Then
                        iJoursPresentsForfait = CInt(rForfaitSansBareme(0)("Forfait_Nb_Jour"))
                    End If

                    iManquementId = ELRETRA.InsererForfait(iPeriodeId, sCategorieId, CInt(sEtabId), CInt(sRegimeId), iJoursPresentsForfait * iPrixSansBareme, iJoursPresentsForfait, iPrixSansBareme, True, 0, iPrixOrgaReversement, True)
                    If sChecked.Length > 0 Then sChecked &= ","
                    sChecked &= iManquementId

                    ' La modification des montants des forfaits est suffisamment importante pour qu'il soit nécessaire de la consigner.
                    bForfaitsELRETRAModifies = True
                Else
                    ' Forfait déjà créé (ou modifié manuellement), seul le montant est mis à jour :
                    If rForfaitSansBareme(0)("Forfait_Mnt_Forfait") <> (rForfaitSansBareme(0)("Forfait_Nb_Jour") * iPrixSansBareme) OrElse rForfaitSansBareme(0)("Forfait_Mnt_1jRO") <> iPrixSansBareme OrElse rForfaitSansBareme(0)("Forfait_Mnt_1j_Reversement_Solidaire") <> iPrixOrgaReversement OrElse rForfaitSansBareme(0)("Forfait_Avec_Bareme") <> (dsTranches.Tables("IdfTrancheTarif").Rows.Count > 0) Then
                        ' Vérification que le forfait n'est pas utilisé (ie. bloqué); si oui abandon de la mise à jour
                        If rForfaitSansBareme(0)("Forfait_Mnt_Forfait") <> (rForfaitSansBareme(0)("Forfait_Nb_Jour") * iPrixSansBareme) OrElse rForfaitSansBareme(0)("Forfait_Mnt_1jRO") <> iPrixSansBareme Then
                            ' Same rule as for tranche rates: a billed vacant rate cannot
                            ' change amount.
                            If ELRETRA.IsForfaitConstate(CInt(rForfaitSansBareme(0)("Forfait_Id"))) Then
                                Throw New Exception("Un forfait (id:" & rForfaitSansBareme(0)("Forfait_Id") & ") mal configuré a déjà été utilisé dans une constatation. Veuillez régulariser cette situation (en annulant la constatation).")
                            End If
                        End If

                        sSQL = "  UPDATE ELRETRA_Forfait SET "
                        sSQL &= "   Forfait_Mnt_Forfait = " & (rForfaitSansBareme(0)("Forfait_Nb_Jour") * iPrixSansBareme) & ", "
                        sSQL &= "   Forfait_Mnt_1jRO = " & iPrixSansBareme & ", "
                        sSQL &= "   Forfait_Mnt_1j_Reversement_Solidaire = " & iPrixOrgaReversement & ", "
                        ' The Boolean is concatenated as True/False text into the SQL.
                        sSQL &= "   Forfait_Avec_Bareme = " & (dsTranches.Tables("IdfTrancheTarif").Rows.Count > 0)
                        sSQL &= " WHERE Forfait_Id = " & rForfaitSansBareme(0)("Forfait_Id")
                        If Not BDD.ExecuteUpdate(sSQL, False) Then
                            Throw New Exception(BDD.ErrorMessage)
                        End If

                        ' La modification des montants des forfaits est suffisamment importante pour qu'il soit nécessaire de la consigner.
                        bForfaitsELRETRAModifies = True
                    End If

                    If sChecked.Length > 0 Then sChecked &= ","
                    sChecked &= rForfaitSansBareme(0)("Forfait_Id")
                End If

                ' Si le forfait existe dans Arpège mais qu'il ne figure plus dans la grille du Département :
                sSQL = "  SELECT ELRETRA_Forfait.Forfait_Id, TSF_Regime.Regime_Lib, ELRETRA_Forfait.Categorie_Id, TSF_Etab.Etab_Nom, (AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) As Periode_Lib,"
                ' True as soon as any creance or sous-creance references the rate. The inner
                ' COALESCE turns rows with no reference into 0.
                sSQL &= "   COALESCE(MAX(COALESCE(ELRETRA_Creance.Forfait_Id, ELRETRA_SousCreance.Forfait_Id, 0)) > 0, False) AS ForfaitUtilise "
                sSQL &= " FROM ELRETRA_Forfait "
                sSQL &= "   INNER JOIN TSF_Regime ON TSF_Regime.Regime_Id = ELRETRA_Forfait.Regime_Id "
                sSQL &= "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = ELRETRA_Forfait.Etab_Id "
                sSQL &= "   INNER JOIN TSC_Periode ON TSC_Periode.Periode_Id = ELRETRA_Forfait.Periode_Id"
                sSQL &= "   INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id"
                sSQL &= "   LEFT JOIN ELRETRA_Creance ON ELRETRA_Creance.Forfait_Id = ELRETRA_Forfait.Forfait_Id "
                sSQL &= "   LEFT JOIN ELRETRA_SousCreance ON ELRETRA_SousCreance.Forfait_Id = ELRETRA_Forfait.Forfait_Id "
                sSQL &= " WHERE ELRETRA_Forfait.Regime_Id = " & sRegimeId
                sSQL &= "   AND ELRETRA_Forfait.Categorie_Id = " & Convert.ToTxtBDD(sCategorieId)
                sSQL &= "   AND ELRETRA_Forfait.Periode_Id = " & iPeriodeId
                sSQL &= "   AND ELRETRA_Forfait.Etab_Id = " & sEtabId
                ' sChecked holds every rate kept or created for this regime, category and
                ' school in this period. Only the rest is a deletion candidate. The guard
                ' avoids an invalid "NOT IN ()".
                If sChecked.Length > 0 Then
                    sSQL &= " AND ELRETRA_Forfait.Forfait_Id NOT IN (" & sChecked & ")"
                End If
                sSQL &= " GROUP BY ELRETRA_Forfait.Forfait_Id, TSF_Regime.Regime_Lib, ELRETRA_Forfait.Categorie_Id, TSF_Etab.Etab_Nom, (AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) "
                If Not BDD.ExecuteSelect(sSQL, "ForfaitsELRETRANePlusUtiliser", dsForfaits, False) Then
                    Throw New Exception(BDD.ErrorMessage)
                End If
                ' Anything left here exists in the database but matches no current tranche and
                ' is not the vacant rate.
                If dsForfaits.Tables("ForfaitsELRETRANePlusUtiliser").Rows.Count > 0 Then
                    ' Le forfait avait été ajouté par le collectivité, la grille actuelle ne le prend pas en compte.
                    ' Si le forfait n'est pas utilisé : suppression en base.
                    ' Si le forfait est utilisé : demande à l'utilisation de dé-liminer avec commentaire et supprimer les créances
                    Dim sForfaitsUtilises As String = ""
                    For Each rForfait As DataRow In dsForfaits.Tables("ForfaitsELRETRANePlusUtiliser").Rows
                        If CBool(rForfait("ForfaitUtilise")) Then
                            sForfaitsUtilises &= vbCrLf & "    - " & rForfait("Regime_Lib") & "/" & rForfait("Categorie_Id") & "/" & rForfait("Periode_Lib") & "/" & rForfait("Etab_Nom")
                        End If
                    Next
                    ' Every used rate is listed and the method throws before the DELETE. If
                    ' even one obsolete rate is billed, none of them is deleted.
                    If sForfaitsUtilises.Length > 0 Then
                        Throw New Exception("D'après les informations fournies par la Région, certains forfaits doivent être supprimés." & vbCrLf & "Or ils sont déjà associés à des créances. Veuillez régulariser ces créances avant de pouvoir débloquer cette situation." & vbCrLf & vbCrLf & "Liste des forfaits concernés (Qualité/Catégorie/Période/Etablissement) :" & vbCrLf & sForfaitsUtilises)
                    End If

                    ' Same filter as the SELECT above, so exactly the listed (unused) rates
                    ' are removed.
                    sSQL = "  DELETE FROM ELRETRA_Forfait "
                    sSQL &= " WHERE Regime_Id = " & sRegimeId
                    sSQL &= "   AND Categorie_Id = " & Convert.ToTxtBDD(sCategorieId)
                    sSQL &= "   AND Periode_Id = " & iPeriodeId
                    sSQL &= "   AND Etab_Id = " & sEtabId
                    If sChecked.Length > 0 Then
                        sSQL &= " AND Forfait_Id NOT IN (" & sChecked & ")"
                    End If
                    If Not BDD.ExecuteUpdate(sSQL, False) Then
                        Throw New Exception(BDD.ErrorMessage)
                    End If

                    ' La modification des montants des forfaits est suffisamment importante pour qu'il soit nécessaire de la consigner.
                    bForfaitsELRETRAModifies = True
                End If
            Next
        Next
    End Sub

#End Region

#End Region

#End Region

End Class
