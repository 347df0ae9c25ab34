' Keeps a school year's region-level data in step with the reference tables: the variable-aid
' tranches for each period and regime, the self tariff of each guest, and the region aids
' attributed to each guest. Each routine loads its reference rows and the current rows into a
' DataSet through BDD.ExecuteSelect, compares them, and writes only where they differ. Any failed
' query throws an exception carrying BDD.ErrorMessage, which stops the routine part-way through.
' iAnnee is the first year of a school year running from 1 August to 31 July. lstEtab is inserted
' as-is into SQL IN clauses, so it must already be valid list text.
Imports System.Data.OleDb

Imports TypeDate = VELRELIA.Conversion.Convert.Types
Imports RetourDbNull = VELRELIA.Conversion.Convert.RetourDbNull
Imports SelectCB = VELRELIA.Ressources.ObjetSélectionCombo
Imports UltraInt32CellEditor = Infragistics.Win.UltraWinGrid.UltraInt32Cell
Imports UltraGridColumn = Infragistics.Win.UltraWinGrid.UltraGridColumn
Imports UltraGrid = Infragistics.Win.UltraWinGrid.UltraGrid
Imports UltraGridLayout = Infragistics.Win.UltraWinGrid.UltraGridLayout
Imports UltraGridBand = Infragistics.Win.UltraWinGrid.UltraGridBand
Imports UltraGridRow = Infragistics.Win.UltraWinGrid.UltraGridRow
Imports UltraGridCell = Infragistics.Win.UltraWinGrid.UltraGridCell
Imports UltraTextMask = VELRELIA.Controles.UltraTextMask
Imports UltraGridEx = VELRELIA.Controles.UltraGridEx

Partial Public Class CollectiviteValraZo
	Inherits Collectivite

#Region "Méthodes publiques communes"

#Region "Imports de données"

    ''' <summary>
    ''' Rebuilds, for each period of the school year, the region's variable-aid tranches and their
    ''' links to boarding statuses. bAidesVariablesELRETRAModifiees is only ever set to True here, so it
    ''' must arrive False for the change check to mean anything.
    ''' </summary>
    Private Shared Sub ModifierMontantsAidesVariablesELRETRA(ByVal iAnnee As Integer, ByVal lstEtab As String, ByRef bAidesVariablesELRETRAModifiees As Boolean)
        ' All reference tables for the run share this one DataSet, each under its own table name.
        ' The per-period loop below reads them by those names.
        Dim dsPeriodes As New DataSet
        Dim sSql As String
        ' These are the tariff tranches of the year. The Crb column is what the loop reads into
        ' iVqfNew as the per-meal amount, and Code names the bareme tranche.
        sSql = "  SELECT Code, Vqf, Crb "
        sSql &= " FROM COL_IdfTrancheTarif "
        sSql &= " WHERE Annee = " & iAnnee
        sSql &= " ORDER BY Vqf "
        If BDD.ExecuteSelect(sSql, "IdfTrancheTarif", dsPeriodes, False) = False Then Throw New Exception(BDD.ErrorMessage)

        ' Regimes come from two sources. The first part takes regimes of guests in the listed
        ' establishments with mode Midi or Etudes. The second takes regimes whose code starts with
        ' "forfait", case-insensitive. The cross join with TSF_Etab only makes the second part
        ' depend on at least one listed establishment existing. UNION DISTINCT leaves one row per
        ' regime and meal-count pair.
        sSql = "  SELECT DISTINCT COL_IdfRegimeEleveRegime.Regime_Id, NbRepasParJour "
        sSql &= " FROM COL_IdfRegimeEleveRegime "
        sSql &= "   INNER JOIN TSF_Hote ON TSF_Hote.Regime_Id = COL_IdfRegimeEleveRegime.Regime_Id "
        sSql &= " WHERE TSF_Hote.Hote_Mode IN (" & ecModeRepas.Midi & ", " & ecModeRepas.Etudes & ") "
        sSql &= "   AND TSF_Hote.Etab_Id IN (" & lstEtab & ") "
        sSql &= " UNION DISTINCT "
        sSql &= " SELECT DISTINCT COL_IdfRegimeEleveRegime.Regime_Id, NbRepasParJour "
        sSql &= " FROM COL_IdfRegimeEleveRegime, TSF_Etab "
        sSql &= " WHERE COL_IdfRegimeEleveRegime.Code ILIKE 'forfait%' "
        sSql &= "   AND TSF_Etab.Etab_Id IN (" & lstEtab & ") "
        If BDD.ExecuteSelect(sSql, "QualiteEtab", dsPeriodes, False) = False Then Throw New Exception(BDD.ErrorMessage)

        ' Only periods lying wholly inside the school year are kept. For iAnnee 2016, a period
        ' must start on or after 2016-08-01 and end on or before 2017-07-31. A period overlapping
        ' either bound is skipped.
        sSql = "  SELECT Periode_Id "
        sSql &= " FROM TSC_Periode "
        sSql &= " WHERE Appli_Id = " & ecApplication.Idf
        sSql &= "   AND Periode_Debut >= " & Conversion.Convert.ToDateBDD(CStr(New Date(iAnnee, 8, 1)))
        sSql &= "   AND Periode_Fin <= " & Conversion.Convert.ToDateBDD(CStr(New Date(iAnnee + 1, 7, 31)))
        If BDD.ExecuteSelect(sSql, "Periode", dsPeriodes, False) = False Then Throw New Exception(BDD.ErrorMessage)

        ' The configured variable aid must map to exactly one subvention row. Zero or several rows
        ' throw, because row 0 is read without further checks below.
        Dim iSubventionVarId As Integer = GetConfigSubventionVar()
        sSql = "  SELECT Subvention_Id, Subvention_Paiement_Separe, Subvention_Avant_RP "
        sSql &= " FROM ELRETRA_Subvention "
        sSql &= " WHERE SubventionVar_Id = " & iSubventionVarId
        If BDD.ExecuteSelect(sSql, "Subvention", dsPeriodes, False) = False Then Throw New Exception(BDD.ErrorMessage)
        If dsPeriodes.Tables("Subvention").Rows.Count <> 1 Then
            Throw New Exception("L'aide variable de la Région doit être associée à une aide et une seule. Veuillez corriger ce point.")
        End If

        ' Gestion du cas où un établissement a choisi de demander la formule 
        ' "Budget total de la collectivité" pour le calcul de l'aide dès 2016.
        Dim bFuturFormuleHote As Boolean = False 'Déterminer si l'établissement est concerné par un changement de formule en cours d'année
        ' The flag becomes True when any listed establishment passes IsEtabAvecFormuleDemandee.
        ' The first match ends the loop, since one establishment is enough. A null establishment
        ' number is passed as zero.
        If iAnnee >= 2016 Then
            sSql = "  SELECT DISTINCT EtabInfos_Num_Etab "
            sSql &= " FROM TSF_EtabInfos "
            sSql &= "   INNER JOIN TSF_Etab USING (EtabInfos_Id) "
            sSql &= " WHERE Etab_Id IN (" & lstEtab & ")"

            If BDD.ExecuteSelect(sSql, "Etab", dsPeriodes, False) = False Then Throw New Exception(BDD.ErrorMessage)

            For Each drEtab As DataRow In dsPeriodes.Tables("Etab").Rows
                If iAnnee >= 2016 AndAlso _
                         IsEtabAvecFormuleDemandee(CStr(Conversion.Convert.SiDbNull(drEtab("EtabInfos_Num_Etab"), RetourDbNull.ZéroEntier)), 2016, 2015) Then
                    bFuturFormuleHote = True
                    Exit For
                End If
            Next

        End If

        ' The Contains check further down expects this string to hold each regime id wrapped in
        ' asterisks.
        Dim sLstQualitesAvecInternat As String = GetQualitesAvecInternat()
        Dim iSubventionId As Integer = CInt(dsPeriodes.Tables("Subvention").Rows(0)("Subvention_Id"))
        Dim bSubventionPaiementSepare As Boolean = CBool(dsPeriodes.Tables("Subvention").Rows(0)("Subvention_Paiement_Separe"))
        Dim bSubventionAvantRP As Boolean = CBool(dsPeriodes.Tables("Subvention").Rows(0)("Subvention_Avant_RP"))

        Dim sCodeBareme As String = ""
        Dim iBaremeId As Integer = 0
        Dim sBaremeLib As String = ""
        Dim iBaremeMntMin As Integer = 0
        Dim iBaremeMntMax As Integer = 0

        Dim drPeriode As DataRow
        Dim iPeriodeId As Integer
        ' Each period is handled on its own. Its links are deleted, rebuilt from the reference
        ' tables, orphaned tranches are purged, and then before and after are compared.
        For Each drPeriode In dsPeriodes.Tables("Periode").Rows
            iPeriodeId = CInt(drPeriode("Periode_Id"))

            ' A subvention-period row must exist for the period before tranches are attached. A
            ' missing one is created through ELRETRA.InsererSubventionPeriode.
            Dim dsCheckSubvPeriode As New DataSet
            sSql = "  SELECT SubventionPeriode_Mnt_Defo "
            sSql &= " FROM ELRETRA_SubventionPeriode "
            sSql &= " WHERE Periode_Id = " & iPeriodeId
            sSql &= "   AND Subvention_Id = " & iSubventionId
            If BDD.ExecuteSelect(sSql, "SubventionPeriode", dsCheckSubvPeriode, False) = False Then Throw New Exception(BDD.ErrorMessage)
            If dsCheckSubvPeriode.Tables("SubventionPeriode").Rows.Count = 0 Then
                ELRETRA.InsererSubventionPeriode(iPeriodeId, iSubventionId, 0, -1, bSubventionPaiementSepare, bSubventionAvantRP, True)
            End If

            ' This snapshot of the links is taken before the delete below. It is ordered the same
            ' way as the later snapshot so the two can be compared row by row.
            sSql = "  SELECT SubventionVarTranche_Id, Regime_Id "
            sSql &= " FROM ELRETRA_SubventionVarTranche_Regime "
            sSql &= " WHERE SubventionVarTranche_Id IN ( "
            sSql &= "          SELECT SubventionVarTranche_Id "
            sSql &= "          FROM ELRETRA_SubventionVarTranche "
            sSql &= "          WHERE Periode_Id = " & iPeriodeId
            sSql &= "            AND SubventionVar_Id = " & iSubventionVarId
            sSql &= "          ) "
            sSql &= " ORDER BY SubventionVarTranche_Id, Regime_Id "
            If BDD.ExecuteSelect(sSql, "SVT_Regime_Avant", dsCheckSubvPeriode, False) = False Then Throw New Exception(BDD.ErrorMessage)

            ' All tranche-regime links of the period are removed. The tranche rows themselves
            ' stay, so they can be reused or updated in the loop. Those left without any link are
            ' deleted afterwards.
            sSql = "  DELETE FROM ELRETRA_SubventionVarTranche_Regime "
            sSql &= " WHERE SubventionVarTranche_Id IN ( "
            sSql &= "          SELECT SubventionVarTranche_Id "
            sSql &= "          FROM ELRETRA_SubventionVarTranche "
            sSql &= "          WHERE Periode_Id = " & iPeriodeId
            sSql &= "            AND SubventionVar_Id = " & iSubventionVarId
            sSql &= "          ) "
            If BDD.ExecuteDelete(sSql, False) = False Then Throw New Exception(BDD.ErrorMessage)

            Dim iIndiceRow As Integer
            Dim iVqfNew As Integer
            Dim drTranche As DataRow
            Dim drRegime As DataRow
            Dim iRegimeId As String
            Dim bBaseSurJour As Boolean
            Dim iMntNew As Integer
            Dim iMntRp20 As Integer
            Dim iMntRp30 As Integer
            Dim iMntRp40 As Integer
            Dim iMntRp100 As Integer
            Dim dsSvtIdentiques As DataSet
            Dim iSVT_Id As Integer
            ' Every tariff tranche is crossed with every regime to decide which tranche amount
            ' each regime links to.
            For iIndiceRow = 0 To dsPeriodes.Tables("IdfTrancheTarif").Rows.Count - 1
                drTranche = dsPeriodes.Tables("IdfTrancheTarif").Rows(iIndiceRow)
                iVqfNew = CInt(drTranche("Crb"))
                sCodeBareme = CStr(drTranche("Code"))

                ' The tranche code is resolved to a bareme id, and the out parameters receive its
                ' label and bounds. An id below 1 throws, so an unknown code aborts the whole run.
                iBaremeId = GetBaremeIdFromBaremeLibOuEquivalent(sCodeBareme, sBaremeLib, iBaremeMntMin, iBaremeMntMax)
                If iBaremeId < 1 Then Throw New Exception("La tranche de barème " & sCodeBareme & " n'existe pas.")

                For Each drRegime In dsPeriodes.Tables("QualiteEtab").Rows
                    iRegimeId = CStr(drRegime("Regime_Id"))

                    ' Rows whose value is not Forfaitaire apply to every regime. A Forfaitaire row
                    ' applies only from 2016, when the formula flag is set, the code is not
                    ' TRANCHE_J, and the regime is in the boarding list. Example: in 2015, every
                    ' Forfaitaire row is skipped for all regimes.
                    Dim bQualiteConcerne As Boolean = True
                    If iVqfNew = tiVQF.Forfaitaire Then
                        bQualiteConcerne = False
                        If iAnnee >= 2016 Then
                            If bFuturFormuleHote AndAlso sCodeBareme.CompareTo("TRANCHE_J") <> 0 Then
                                If sLstQualitesAvecInternat.Contains("*" & iRegimeId & "*") Then
                                    bQualiteConcerne = True
                                End If
                            End If
                        End If
                    End If
                    If bQualiteConcerne = False Then Continue For

                    Dim iNbRepasParJour As Integer = CInt(drRegime("NbRepasParJour"))
                    bBaseSurJour = True

                    ' The tranche amount is the per-meal value times meals per day. For example,
                    ' 350 with 2 meals gives 700 for Mnt and for Rp20, Rp30 and Rp40, while Rp100
                    ' stays 0 and the base is per day.
                    iMntNew = iVqfNew * iNbRepasParJour
                    iMntRp20 = iMntNew
                    iMntRp30 = iMntNew
                    iMntRp40 = iMntNew
                    iMntRp100 = 0

                    ' This looks for a tranche of the same period, bareme and amounts. If one
                    ' exists, the regime is only relinked to it and no change is flagged here.
                    ' Whether the links themselves moved is checked at the end of the period.
                    dsSvtIdentiques = New DataSet
                    sSql = "  SELECT SubventionVarTranche_Id "
                    sSql &= " FROM ELRETRA_SubventionVarTranche "
                    sSql &= " WHERE SubventionVar_Id = " & iSubventionVarId
                    sSql &= "   AND Periode_Id = " & iPeriodeId
                    sSql &= "   AND Bareme_Id = " & iBaremeId
                    sSql &= "   AND SubventionVarTranche_Base_Sur_Jour = " & bBaseSurJour
                    sSql &= "   AND SubventionVarTranche_Mnt = " & iMntNew
                    sSql &= "   AND SubventionVarTranche_Mnt_Rp20 = " & iMntRp20
                    sSql &= "   AND SubventionVarTranche_Mnt_Rp30 = " & iMntRp30
                    sSql &= "   AND SubventionVarTranche_Mnt_Rp40 = " & iMntRp40
                    sSql &= "   AND SubventionVarTranche_Mnt_Rp100 = " & iMntRp100
                    If BDD.ExecuteSelect(sSql, "SVT_identique", dsSvtIdentiques, False) = False Then Throw New Exception(BDD.ErrorMessage)
                    If dsSvtIdentiques.Tables("SVT_identique").Rows.Count > 0 Then
                        ELRETRA.InsererSubventionVarTrancheRegime(CInt(dsSvtIdentiques.Tables("SVT_identique").Rows(0)("SubventionVarTranche_Id")), CInt(iRegimeId), True)

                    Else 'Déclinaison Tarif Différent à modifier ou à créer
                        ' No identical tranche exists, so a change is recorded. A tranche of the
                        ' same bareme that has no link yet is reused first: after the delete
                        ' above, that means any tranche not already relinked in this pass. Its
                        ' amounts are overwritten before it is linked. Only when none exists is a
                        ' new tranche inserted.
                        bAidesVariablesELRETRAModifiees = True

                        sSql = "  SELECT SubventionVarTranche_Id "
                        sSql &= " FROM ELRETRA_SubventionVarTranche "
                        sSql &= " WHERE SubventionVar_Id = " & iSubventionVarId
                        sSql &= "   AND Periode_Id = " & iPeriodeId
                        sSql &= "   AND Bareme_Id = " & iBaremeId
                        sSql &= "   AND SubventionVarTranche_Id NOT IN (SELECT SubventionVarTranche_Id FROM ELRETRA_SubventionVarTranche_Regime)"
                        If BDD.ExecuteSelect(sSql, "SVT_a_modifier", dsSvtIdentiques, False) = False Then Throw New Exception(BDD.ErrorMessage)
                        If dsSvtIdentiques.Tables("SVT_a_modifier").Rows.Count > 0 Then
                            sSql = "  UPDATE ELRETRA_SubventionVarTranche SET "
                            sSql &= "   SubventionVarTranche_Base_Sur_Jour = " & bBaseSurJour
                            sSql &= " , SubventionVarTranche_Mnt = " & iMntNew
                            sSql &= " , SubventionVarTranche_Mnt_Rp20 = " & iMntRp20
                            sSql &= " , SubventionVarTranche_Mnt_Rp30 = " & iMntRp30
                            sSql &= " , SubventionVarTranche_Mnt_Rp40 = " & iMntRp40
                            sSql &= " , SubventionVarTranche_Mnt_Rp100 = " & iMntRp100
                            sSql &= " WHERE SubventionVarTranche_Id = " & dsSvtIdentiques.Tables("SVT_a_modifier").Rows(0)("SubventionVarTranche_Id")
                            If BDD.ExecuteUpdate(sSql, False) = False Then Throw New Exception(BDD.ErrorMessage)
                            ELRETRA.InsererSubventionVarTrancheRegime(CInt(dsSvtIdentiques.Tables("SVT_a_modifier").Rows(0)("SubventionVarTranche_Id")), CInt(iRegimeId), True)

                        Else
                            iSVT_Id = ELRETRA.InsererSubventionVarTranche(iPeriodeId, iSubventionVarId, iBaremeId, sCodeBareme, bBaseSurJour, iMntNew, iMntRp20, iMntRp30, iMntRp40, iMntRp100, True)
                            ELRETRA.InsererSubventionVarTrancheRegime(iSVT_Id, CInt(iRegimeId), True)
                        End If

                    End If

                Next

            Next iIndiceRow

            'Suppression des tranches inutiles : soit le baremeId n'est associé à aucune tranche, soit la tranche devient 'vide' de régimes associés.
            sSql = "  SELECT SubventionVarTranche_Id "
            sSql &= " FROM ELRETRA_SubventionVarTranche "
            sSql &= " WHERE Periode_Id = " & iPeriodeId
            sSql &= "   AND SubventionVar_Id = " & iSubventionVarId
            sSql &= "   AND (Bareme_Id IS NULL OR SubventionVarTranche_Id NOT IN (SELECT SubventionVarTranche_Id FROM ELRETRA_SubventionVarTranche_Regime)) "
            If BDD.ExecuteSelect(sSql, "SubventionVarTranche_a_supprimer", dsCheckSubvPeriode, False) = False Then Throw New Exception(BDD.ErrorMessage)

            If dsCheckSubvPeriode.Tables("SubventionVarTranche_a_supprimer").Rows.Count > 0 Then
                sSql = "  DELETE FROM ELRETRA_SubventionVarTranche "
                sSql &= " WHERE Periode_Id = " & iPeriodeId
                sSql &= "   AND SubventionVar_Id = " & iSubventionVarId
                sSql &= "   AND (Bareme_Id IS NULL OR SubventionVarTranche_Id NOT IN (SELECT SubventionVarTranche_Id FROM ELRETRA_SubventionVarTranche_Regime)) "
                If BDD.ExecuteDelete(sSql, False) = False Then Throw New Exception(BDD.ErrorMessage)
                bAidesVariablesELRETRAModifiees = True
            End If

            ' The flag is ByRef and accumulates over periods. Once an earlier period set it, later
            ' periods skip this comparison.
            If bAidesVariablesELRETRAModifiees = False Then
                sSql = "  SELECT SubventionVarTranche_Id, Regime_Id "
                sSql &= " FROM ELRETRA_SubventionVarTranche_Regime "
                sSql &= " WHERE SubventionVarTranche_Id IN ( "
                sSql &= "          SELECT SubventionVarTranche_Id "
                sSql &= "          FROM ELRETRA_SubventionVarTranche "
                sSql &= "          WHERE Periode_Id = " & iPeriodeId
                sSql &= "            AND SubventionVar_Id = " & iSubventionVarId
                sSql &= "          ) "
                sSql &= " ORDER BY SubventionVarTranche_Id, Regime_Id "
                If BDD.ExecuteSelect(sSql, "SVT_Regime_Apres", dsCheckSubvPeriode, False) = False Then Throw New Exception(BDD.ErrorMessage)
                ' Both snapshots share the same ordering. A different row count, or any pair
                ' differing in tranche id or regime id, means the links changed.
                If dsCheckSubvPeriode.Tables("SVT_Regime_Avant").Rows.Count <> dsCheckSubvPeriode.Tables("SVT_Regime_Apres").Rows.Count Then
                    bAidesVariablesELRETRAModifiees = True
                Else
                    Dim iIndice As Integer
                    Dim drSvt_Regime_Avant As DataRow
                    Dim drSvt_Regime_Apres As DataRow
                    For iIndice = 0 To dsCheckSubvPeriode.Tables("SVT_Regime_Avant").Rows.Count - 1
                        drSvt_Regime_Avant = dsCheckSubvPeriode.Tables("SVT_Regime_Avant").Rows(iIndice)
                        drSvt_Regime_Apres = dsCheckSubvPeriode.Tables("SVT_Regime_Apres").Rows(iIndice)
                        If drSvt_Regime_Avant("SubventionVarTranche_Id") <> drSvt_Regime_Apres("SubventionVarTranche_Id") OrElse _
                               drSvt_Regime_Avant("Regime_Id") <> drSvt_Regime_Apres("Regime_Id") Then
                            bAidesVariablesELRETRAModifiees = True
                            Exit For
                        End If
                    Next iIndice

                End If
            End If

        Next drPeriode

    End Sub

    ''' <summary>
    ''' Gives each guest in Forfait or Etudes mode the eleve tariff mapped to its bareme. When no
    ''' mapping is found, it uses the tariff from GetConfigTarif. A guest is written only when its
    ''' current tariff differs.
    ''' </summary>
    Private Shared Sub AttribuerTarifsSelf(ByVal iAnnee As Integer, ByVal lstEtab As String)
        Dim dsTarifs As New DataSet
        ' This is the mapping from bareme to tariff, looked up by bareme id for each guest.
        Dim sSql As String = "  SELECT TSC_Bareme.Bareme_Id, Tarif_Id, Bareme_Plafond_1_Enfant "
        sSql &= " FROM COL_IdfBaremeTarif "
        sSql &= "   INNER JOIN TSC_Bareme ON COL_IdfBaremeTarif.Bareme_Id = TSC_Bareme.Bareme_Id "
        sSql &= " ORDER BY Bareme_Plafond_1_Enfant "
        If BDD.ExecuteSelect(sSql, "IdfBaremeTarif", dsTarifs, False) = False Then Throw New Exception(BDD.ErrorMessage)

        ' A guest qualifies only if both Hote_Mode and Hote_Elecom are Forfait or Etudes. A guest
        ' with no eleve-application tariff gets -1, so it always differs from a real tariff id and
        ' is updated.
        sSql = "  SELECT TSF_Hote.Hote_Id, COALESCE(TarifEleve.Tarif_Id, -1) AS Tarif_Id, COL_IdfRegimeEleveRegime.Regime_Id, TSF_HoteInfos.Bareme_Id "
        sSql &= " FROM COL_IdfRegimeEleveRegime "
        sSql &= "   INNER JOIN TSF_Hote ON TSF_Hote.Regime_Id = COL_IdfRegimeEleveRegime.Regime_Id "
        sSql &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sSql &= "   LEFT JOIN (SELECT Tarif_Id, Hote_Id FROM TSC_HoteTarif INNER JOIN TSC_Tarif USING (Tarif_Id) WHERE TSC_Tarif.Appli_Id = " & ecApplication.Eleve & ") AS TarifEleve ON TSF_Hote.Hote_Id = TarifEleve.Hote_Id "
        sSql &= " WHERE TSF_Hote.Etab_Id IN (" & lstEtab & ") "
        sSql &= "   AND TSF_Hote.Hote_Mode IN (" & ecModeRepas.Forfait & ", " & ecModeRepas.Etudes & ") "
        sSql &= "   AND TSF_Hote.Hote_Elecom IN (" & ecModeRepas.Forfait & ", " & ecModeRepas.Etudes & ") "
        If BDD.ExecuteSelect(sSql, "Hotes", dsTarifs, False) = False Then Throw New Exception(BDD.ErrorMessage)

        Dim iTarifSelfSansTarif As Integer = GetConfigTarif()

        For Each drHote As DataRow In dsTarifs.Tables("Hotes").Rows
            ' A null bareme is replaced by the RetourDbNull.Deux fallback before the positive
            ' check. A non-positive value keeps the default tariff.
            Dim iBaremeId As Integer = CInt(Conversion.Convert.SiDbNull(drHote("Bareme_Id"), RetourDbNull.Deux))
            Dim iTarifIdADefinir As Integer = iTarifSelfSansTarif
            If iBaremeId > 0 Then
                ' When several tariffs share the bareme, only the first returned row is used.
                Dim drTarifs() As DataRow = dsTarifs.Tables("IdfBaremeTarif").Select("Bareme_Id = " & iBaremeId)
                If drTarifs.Length > 0 Then
                    iTarifIdADefinir = CInt(drTarifs(0)("Tarif_Id"))
                End If
            End If
            ' Writing only on a difference avoids rewriting guests whose tariff is already
            ' correct. A failed write throws with BDD.ErrorMessage.
            If drHote("Tarif_Id") <> iTarifIdADefinir Then
                If Hote.ModifierTarifSelf(CInt(drHote("Hote_Id")), iTarifIdADefinir, False) = False Then Throw New Exception(BDD.ErrorMessage)
            End If
        Next drHote

    End Sub

    ''' <summary>
    ''' Aligns each guest's region-source aids with the aids attached to its bareme, dated for the
    ''' school year. ModifierAidesSelf is called only when the aid list or the dates differ.
    ''' </summary>
    Private Shared Sub AttribuerAidesSelf(ByVal iAnnee As Integer, ByVal lstEtab As String)
        Dim dsAttributionsAides As New DataSet
        Dim iSourceIdRegion As Integer = GetConfigSourceAide()
        ' This is the expected date text, checked against what the query builds from each
        ' attribution. For iAnnee 2016 it is "2016-08-01-2017-07-31".
        Dim sDebutFin As String = iAnnee & "-08-01-" & (iAnnee + 1) & "-07-31"

        ' Only aids whose source is the configured region source are mapped, each through its
        ' bareme.
        Dim sSql As String = "  SELECT TSC_Bareme.Bareme_Id, Aide_Id, Bareme_Plafond_1_Enfant "
        sSql &= " FROM AID_Aide "
        sSql &= "   INNER JOIN TSC_Bareme ON AID_Aide.Bareme_Id = TSC_Bareme.Bareme_Id "
        sSql &= " WHERE Source_Id = " & iSourceIdRegion
        sSql &= " ORDER BY Bareme_Plafond_1_Enfant "
        If BDD.ExecuteSelect(sSql, "BaremeAide", dsAttributionsAides, False) = False Then Throw New Exception(BDD.ErrorMessage)

        ' Per guest, the query concatenates its region aid ids, giving "-1" when it has none. It
        ' also concatenates the distinct debut-fin pairs, giving "sans date" when there are none,
        ' with a missing date written as "0". Several distinct date ranges produce text that
        ' cannot equal the expected range, so those guests are rewritten.
        sSql = "  SELECT TSF_Hote.Hote_Id, TSF_HoteInfos.Bareme_Id, "
        sSql &= "        COALESCE(GROUP_CONCAT(Aides.Aide_Id::text), '-1') AS AidesRegion, "
        sSql &= "        COALESCE(GROUP_CONCAT(DISTINCT COALESCE(Aides.HoteAide_Date_Debut::text, '0') || '-' || COALESCE(Aides.HoteAide_Date_Fin::text, '0')), 'sans date') AS AidesRegionDebutFin  "
        sSql &= " FROM COL_IdfRegimeEleveRegime "
        sSql &= "   INNER JOIN TSF_Hote ON TSF_Hote.Regime_Id = COL_IdfRegimeEleveRegime.Regime_Id "
        sSql &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sSql &= "   LEFT JOIN (SELECT AID_HoteAide.Aide_Id, Hote_Id, HoteAide_Date_Debut, HoteAide_Date_Fin FROM AID_HoteAide INNER JOIN AID_Aide USING (Aide_Id) WHERE Source_Id = " & iSourceIdRegion & ") AS Aides ON TSF_Hote.Hote_Id = Aides.Hote_Id "
        sSql &= " WHERE TSF_Hote.Etab_Id IN (" & lstEtab & ") "
        sSql &= "   AND TSF_Hote.Hote_Mode IN (" & ecModeRepas.Forfait & ", " & ecModeRepas.Etudes & ") "
        sSql &= "   AND TSF_Hote.Hote_Elecom IN (" & ecModeRepas.Forfait & ", " & ecModeRepas.Etudes & ") "
        sSql &= " GROUP BY TSF_Hote.Hote_Id, TSF_HoteInfos.Bareme_Id "
        If BDD.ExecuteSelect(sSql, "Hotes", dsAttributionsAides, False) = False Then Throw New Exception(BDD.ErrorMessage)

        Dim sLstAideFromBareme As String
        ' The aid ids of the guest's bareme are joined with ", ". The result becomes "-1" when
        ' there is none, so it can be compared with the query's "-1" placeholder.
        For Each drHote As DataRow In dsAttributionsAides.Tables("Hotes").Rows
            Dim iBaremeId As Integer = CInt(Conversion.Convert.SiDbNull(drHote("Bareme_Id"), RetourDbNull.Deux))
            sLstAideFromBareme = ""
            If iBaremeId > 0 Then
                Dim drAides() As DataRow = dsAttributionsAides.Tables("BaremeAide").Select("Bareme_Id = " & iBaremeId)
                If drAides.Length > 0 Then
                    For Each drAideVariable As DataRow In drAides
                        If sLstAideFromBareme.Length > 0 Then sLstAideFromBareme &= ", "
                        sLstAideFromBareme &= drAideVariable("Aide_Id")
                    Next drAideVariable
                End If
            End If
            If sLstAideFromBareme.Length = 0 Then sLstAideFromBareme = "-1"
            ' Guests that neither should have nor already have a region aid are skipped. The
            ' others are rewritten when the aid text or the date text differs. Both are compared
            ' as plain strings.
            If sLstAideFromBareme <> "-1" OrElse drHote("AidesRegion") <> "-1" Then
                If drHote("AidesRegion") <> sLstAideFromBareme OrElse drHote("AidesRegionDebutFin") <> sDebutFin Then
                    ' ModifierAidesSelf receives "-1" when the bareme maps to no aid but the guest
                    ' still holds a region aid.
                    ModifierAidesSelf(iAnnee, CInt(drHote("Hote_Id")), iSourceIdRegion, sLstAideFromBareme)
                End If
            End If
        Next drHote

    End Sub

#End Region

#End Region

End Class
