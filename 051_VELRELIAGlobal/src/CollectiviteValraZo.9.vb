Imports Infragistics.Win.UltraWinGrid

Partial Public Class CollectiviteValraZo
    Inherits Collectivite

#Region "Constantes"
    Public Enum TABLE_TRANSCODAGE
        REGIME_ELEVE = 1
        TYPE_JUST_QF = 2
        TRANCHE_TARIF = 3
    End Enum

    Public Enum STATUT_ELEVE
        PREBAC = 1
        POSTBAC = 2
        APPRENTIS = 3
    End Enum

    Public Enum MODELE
        VELRELIA = 1
    End Enum

#End Region

#Region "Attributs"


#End Region

#Region "Méthodes"

    ''' <summary>
    ''' Replaces the host's aids from one source with the ids in lstAideId. Each new link runs
    ''' from 1 Aug of iAnnee to 31 Jul of the next year, so 2023 gives 2023-08-01 to 2024-07-31.
    ''' </summary>
    Private Shared Sub ModifierAidesSelf(ByVal iAnnee As Integer, ByVal Hote_Id As Integer, ByVal Source_Id As Integer, ByVal lstAideId As String)

        Dim strSQL As String = "  DELETE FROM AID_HoteAide "
        strSQL &= " WHERE Hote_Id = " & Hote_Id
        strSQL &= "   AND Aide_Id IN (SELECT Aide_Id FROM AID_Aide WHERE Source_Id = " & Source_Id & ") "

        ' The delete runs before the inserts, so the list replaces the host's aids rather than
        ' adding to them. If the delete fails, nothing is inserted.
        If Not BDD.ExecuteDelete(strSQL, False) Then
            Throw New System.Exception(BDD.ErrorMessage)
        End If

        ' An empty list or "-1" leaves the host with no aid from this source. Blank, "-1" and
        ' non-integer entries inside the list are skipped.
        If lstAideId.Length > 0 AndAlso lstAideId <> "-1" Then
            For Each strAideId As String In lstAideId.Split(","c)

                If strAideId.Trim.Length > 0 AndAlso strAideId.Trim <> "-1" Then
                    Dim iAideId As Integer = 0
                    If Integer.TryParse(strAideId.Trim, iAideId) Then
                        strSQL = "INSERT INTO AID_HoteAide "
                        strSQL &= " (Hote_Id, Aide_Id, HoteAide_Date_Debut, HoteAide_Date_Fin) VALUES ("
                        strSQL &= Hote_Id & ", "
                        ' The trimmed text is inserted only after TryParse has accepted it as
                        ' an integer.
                        strSQL &= strAideId.Trim & ", "
                        strSQL &= Conversion.Convert.ToDateBDD(New Date(iAnnee, 8, 1)) & ", "
                        strSQL &= Conversion.Convert.ToDateBDD(New Date(iAnnee + 1, 7, 31)) & ") "

                        If Not BDD.ExecuteInsert(strSQL, False) Then
                            Throw New System.Exception(BDD.ErrorMessage)
                        End If
                    End If
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Recalcule les créances (qui ont soit une aide VARIABLE associée soit des créances libres) de l'année scolaire
    ''' </summary>
    ''' <param name="iAnnee">Année scolaire à recalculer</param>
    ''' <param name="lstEtab">Liste des établissements impactés par le recalcul</param>
    Private Shared Sub RecalculerTrimestresELRETRA(ByVal iAnnee As Integer, ByVal lstEtab As String)

        Dim dsTemp As New DataSet() ' Permet de rassembler les DS

        ' 1 - On récupère toutes les périodes de l'année scolaire à recalculer
        Dim strSQL As String = "  SELECT TSC_Periode.Periode_Id, (AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) As Periode_Lib "
        ' Only periods lying wholly between 1 Aug and 31 Jul are kept. A period that crosses
        ' either bound is not recalculated.
        strSQL &= " FROM TSC_Periode "
        strSQL &= "   INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id"
        strSQL &= " WHERE Periode_Debut >= " & Conversion.Convert.ToDateBDD(New Date(iAnnee, 8, 1))
        strSQL &= "   AND Periode_Fin <= " & Conversion.Convert.ToDateBDD(New Date(iAnnee + 1, 7, 31))

        If Not BDD.ExecuteSelect(strSQL, "PeriodesAnnee", dsTemp, False) Then Throw New System.Exception(BDD.ErrorMessage)

        ' 2 - On récupère l'id de la subvention variable au quota Régional 
        Dim iSubventionVarId As Integer = GetConfigSubventionVar()

        ' 3 - On récupère lid de l'aide régionale qui est associée à l'aide régionale variable
        strSQL = "  SELECT Subvention_Id "
        strSQL &= " FROM ELRETRA_Subvention "
        strSQL &= " WHERE SubventionVar_Id = " & iSubventionVarId

        If Not BDD.ExecuteSelect(strSQL, "IdfAideELRETRA", dsTemp, False) Then Throw New System.Exception(BDD.ErrorMessage)

        ' On s'assure que l'on a bien d'aide ELRETRA associée à l'aide variable
        If dsTemp.Tables("IdfAideELRETRA").Rows.Count <> 1 Then
            Throw New System.Exception("L'aide régionale variable doit être associée à une aide Droits Constatés et une seule.")
        End If

        Dim iSubventionId As Integer = CType(dsTemp.Tables("IdfAideELRETRA").Rows(0).Item("Subvention_Id"), Integer)


        ' Pour chaque période dont on doit recalculer
        For Each DRPeriode As DataRow In dsTemp.Tables("PeriodesAnnee").Rows

            Dim iPeriodeId As Integer = CType(DRPeriode.Item("Periode_Id"), Integer)

            ' Pour chaque établissement située dans la liste
            For Each strEtabId As String In lstEtab.Split(","c)

                Dim dsTmp As New DataSet() ' Permet de rassembler les DS
                ' Each entry must be a number. An empty or non-numeric entry makes the
                ' conversion throw.
                Dim iEtabId As Integer = CType(strEtabId.Trim(), Integer)

                ' 1 - On s'assure que la période n'est pas cloturée
                If ELRETRA.IsPeriodeCloturee(iEtabId, iPeriodeId) Then
                    Throw New System.Exception("La période '" & DRPeriode.Item("Periode_Lib") & "' est cloturée. Impossible de modifier les créances.")
                End If

                ' 2 - On bloque les créances
                Dim iCreanceBlockId As Integer = ELRETRA.GererBlocageCreances(iPeriodeId, iEtabId, "Recalcul des créances suite à modification par la Région Ile de France (RENMEMEX).", False)

                ' A return of -1 means the claims could not be blocked, so none of them is
                ' touched.
                If iCreanceBlockId = -1 Then
                    Throw New System.Exception("Erreur lors du blocage des créances")
                End If

                ' 3 - On appelle la fonction de RecalculerCreance() pour chaque créance de la période et l'établissement sélectionnés
                ' Les créances recalculées sont maj avec les infos foyer du dernier dispositif valide

                ' a - On récupère toutes les créances de la période et de l'établissement selectionnés
                strSQL = "  SELECT Creance_Id, ELRETRA_Creance.Hote_Id, Hote_Elenom, Hote_Elepre "
                strSQL &= " FROM ELRETRA_Creance "
                strSQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
                strSQL &= " WHERE ELRETRA_Creance.Periode_Id = " & iPeriodeId
                strSQL &= "   AND ELRETRA_Creance.Etab_Id = " & iEtabId

                If Not BDD.ExecuteSelect(strSQL, "HotesAvecCreance", dsTmp, False) Then Throw New System.Exception(BDD.ErrorMessage)

                ' b. On boucle sur chacune de ces créances de la liste précédente
                If dsTmp.Tables("HotesAvecCreance").Rows.Count > 0 Then
                    fMain.ProgressBar.Position = 0
                    fMain.ProgressBar.Visible = True
                    Dim dProgress As Decimal = 0

                    For Each drCreance As DataRow In dsTmp.Tables("HotesAvecCreance").Rows

                        ' The variable amount is computed only for claims that do not already
                        ' carry the variable subsidy. A result of 0 applies nothing, and a
                        ' negative result is treated as an error.
                        If Not ELRETRA.HasSubventionVariable(CType(drCreance.Item("Creance_Id"), Integer), iSubventionVarId) Then
                            Dim iMotifId As Integer = ELRETRA.GetIdSubventionMotif("")

                            Dim iMontantAV As Integer = ELRETRA.CalculerMntSubventionVar(CType(drCreance.Item("Creance_Id"), Integer), iSubventionId, Nothing)

                            If iMontantAV < 0 Then
                                Throw New System.Exception("Erreur lors du recalcul du montant de l'aide variable de " & drCreance.Item("Hote_Elenom") & " " & drCreance.Item("Hote_Elepre"))
                            ElseIf iMontantAV > 0 Then
                                If Not ELRETRA.AppliquerSubventionMontant(CType(drCreance.Item("Creance_Id"), Integer), CType(drCreance.Item("Hote_Id"), Integer), iPeriodeId, iSubventionId, iMotifId, iMontantAV, CType(drCreance.Item("Hote_Elenom"), String), CType(drCreance.Item("Hote_Elepre"), String)) Then
                                    Throw New System.Exception("Erreur lors du recalcul du montant de l'aide variable de " & drCreance.Item("Hote_Elenom") & " " & drCreance.Item("Hote_Elepre"))
                                End If
                            End If
                        End If

                        ' This runs for every claim, after any subsidy has been applied, so
                        ' the recalculated claim includes it.
                        If Not ELRETRA.RecalculerCreance(CType(drCreance.Item("Hote_Id"), Integer), iPeriodeId) Then
                            fMain.ProgressBar.Visible = False
                            Throw New System.Exception("Erreur dans RecalculerCreance de RecalculerTrimestresELRETRA pour " & drCreance.Item("Hote_Elenom") & " " & drCreance.Item("Hote_Elepre") & ".")
                        End If

                        ' The bar restarts at 0 for each period and school pair. For example,
                        ' with 8 claims each step adds 12.5 and the last one reaches 100.
                        dProgress += (100 / dsTmp.Tables("HotesAvecCreance").Rows.Count)
                        fMain.ProgressBar.Position = dProgress
                        fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
                    Next
                    fMain.ProgressBar.Visible = False

                End If

                ' 5 - On débloque les créances pris en charge par ce lot
                ELRETRA.DebloquerCreance(iCreanceBlockId, False)

            Next

        Next

    End Sub

    ''' <summary>
    ''' Permet de contrôler que chaque foyer soumis au conditions du RIF dispose bien d'un barème.
    ''' Si ce n'est pas le cas, on recalcule le barème, on modifie le dispositif et on propage les infos foyer sur les créances.
    ''' </summary>
    Private Shared Sub VerifierTranchesAttribuees()

        Dim iNewId As Integer
        Dim iOldId As Integer
        Dim strSQL As String = ""
        Dim ds As New DataSet

        ' 1. On récupère la liste des établissements concernés
        Dim strEtabIds As String = GetListeEtabConcernes(CollectiviteSpecificite.ValraZo)
        ' If no school is concerned, the method returns before building a query with an empty
        ' IN list.
        If strEtabIds.Trim.Length = 0 Then
            Exit Sub
        End If


        ' 2. On ne sélectionne que les foyers actifs et non sortis.
        '    On récupère leurs infos foyer.
        strSQL = "  SELECT TSF_Hote.Hote_Id, HoteInfos_Revenu_Fiscal, HoteInfos_Nb_Enfants_Charge, COALESCE(TSF_HoteInfos.Bareme_Id, -1) AS Bareme_Id "
        strSQL &= " FROM TSF_Hote "
        strSQL &= "   INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
        strSQL &= "   INNER JOIN COL_IdfRegimeEleveRegime ON COL_IdfRegimeEleveRegime.Regime_Id = TSF_Hote.Regime_Id "
        strSQL &= "   INNER JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
        strSQL &= " WHERE TSF_Division.Division_Sortante = False "
        strSQL &= "   AND TSF_Hote.Hote_Supprime = False "
        strSQL &= "   AND TSF_Hote.Etab_Id IN (" & strEtabIds & ")"
        strSQL &= "   AND TSF_Hote.Hote_Elecom IN (" & 0 & "," & 2 & ")"
        ' Households with no fiscal income are skipped, because the bracket is computed from
        ' it.
        strSQL &= "   AND HoteInfos_Revenu_Fiscal IS NOT NULL "

        If Not BDD.ExecuteSelect(strSQL, "AnomaliesBaremes", ds) Then Throw New System.Exception(BDD.ErrorMessage)

        ' 3. Pour chaque foyer sélectionné, on vérifie s'ils ont un numéro de barème cohérent.
        For Each DR As DataRow In ds.Tables("AnomaliesBaremes").Rows

            ' IdTrancheBarème théorique
            iNewId = Bareme.GetIdTrancheBaremeLaPlusBasse(CType(DR.Item("HoteInfos_Revenu_Fiscal"), Integer), CType(DR.Item("HoteInfos_Nb_Enfants_Charge"), Integer), False, -1)

            ' IdTrancheBareme actuel
            iOldId = CType(DR.Item("Bareme_Id"), Integer)

            ' Only households whose stored bracket differs from the computed one are
            ' rewritten.
            If iNewId <> iOldId Then

                ' Si l'id de Barème ne correspond pas à la TB calculée, on met à jour.
                Dim oInfosFoyer As Bareme.InfosFoyer = Bareme.GetInfosFoyerTS(CType(DR.Item("Hote_Id"), Integer))
                oInfosFoyer.iBaremeId = iNewId

                ' The household record and its aid rights are updated first. The same
                ' oInfosFoyer is then copied onto the following claims of the school year.
                Bareme.ModifierInfosFoyerTSEtCorrigerDroitsAuxAidesSelfABareme(CType(DR.Item("Hote_Id"), Integer), oInfosFoyer)
                Dim strListCreanceId As String = ELRETRA.GetCreancesSuivantesDansAnneeScolaire(CType(DR.Item("Hote_Id"), Integer), -1, True)

                ' A Nothing or empty list means there is no claim to update. Integer.Parse
                ' throws on a malformed id.
                If strListCreanceId <> Nothing AndAlso strListCreanceId.Trim.Length > 0 Then
                    For Each strCreanceId As String In strListCreanceId.Split(","c)
                        Dim iCreanceId As Integer = Integer.Parse(strCreanceId.Trim())
                        ELRETRA.PropagerInfosFoyerVersCreance(oInfosFoyer, iCreanceId)
                    Next
                End If
            End If
        Next
    End Sub

#End Region

End Class
