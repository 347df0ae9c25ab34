' Shared helpers for this partial class run SQL through Variables.BDD.ExecuteSelect and turn the
' results into tables, amounts and strings. Each query is built by string concatenation and read
' from a named table in a DataSet. When ExecuteSelect fails, the query throws an exception
' carrying Variables.BDD.ErrorMessage. GetInscriptions and GetListeUsagesAides let that exception
' reach the caller. GetMntTrancheAvecInternat and GetQualitesAvecInternat catch any failure and
' return a default: the theoretical amount or an empty string.
Imports VELRELIA.Ressources
Imports VELRELIA.Validation
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Protocole
Imports VELRELIA.Graphisme
Imports VELRELIA.Config
Imports VELRELIA.[Global]

Partial Public Class CollectiviteValraZo
    Inherits Collectivite

#Region "Variables"

#End Region

#Region "Methodes"

#Region "Factures"

#Region "Regularisation trop étalé"

    ''' <summary>
    ''' Supprime de la data-table passee en parametre les lignes relatives a un type de nombre
    ''' s'il s'avere que tous les enregistrements contiennent un nombre de repas à 0.
    ''' Retourne True si aucun enregistrement avec le type de nombre donné
    ''' ne possede un nombre de repas supérieur à 0.
    ''' </summary>
    Private Shared Function GetExplicationRepasPris_NettoyerTypeNombrePasUtilise(ByRef dt As DataTable, ByVal iTypeNombre As Integer) As Boolean
        ' Starts at True, so a type with no rows at all also returns True, even though nothing is
        ' deleted.
        Dim bNettoyerTypeNombre As Boolean = True
        ' Select returns a separate array of matching rows, so deleting through this array does
        ' not disturb the loop as iterating dt.Rows would.
        Dim drFiltresTypNbr() As DataRow = dt.Select("TypeNombre = " & iTypeNombre)
        If Not drFiltresTypNbr Is Nothing AndAlso drFiltresTypNbr.Length > 0 Then
            For Each dr As DataRow In drFiltresTypNbr
                ' A DBNull count is treated as zero. One positive count keeps every row of this
                ' type.
                If Not IsDBNull(dr.Item("NombreRepas")) AndAlso dr.Item("NombreRepas") > 0 Then
                    bNettoyerTypeNombre = False
                    Exit For
                End If
            Next
            If bNettoyerTypeNombre Then
                For Each dr As DataRow In drFiltresTypNbr
                    ' Rows are only marked deleted in dt; unchanged rows stay in the table until
                    ' AcceptChanges is called.
                    dr.Delete()
                Next
            End If
        End If

        Return bNettoyerTypeNombre
    End Function

#End Region

#End Region

#Region "Inscriptions / Changements de quotient"

    Public Shared Function GetInscriptions(ByVal iAnneeScoId As Integer, ByVal iEtabId As Integer) As DataSet
        Dim dsRes As New DataSet
        ' The aliases keep the inscription's division and regime apart from the same-named columns
        ' that TSF_Hote brings in through the wildcard.
        Dim sSQL As String = "  SELECT HI.Division_Divcod as Inscription_Division, HI.Regime_Id as Inscription_Regime, * "
        sSQL &= " FROM TSF_HoteInscription HI "
        sSQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = HI.Hote_Id "
        sSQL &= " WHERE Etab_Id = " & iEtabId
        sSQL &= "   AND AnneeSco_Id = " & iAnneeScoId
        ' Excludes any host of this establishment that has a matching act-817 event with a
        ' non-empty TypeJustQf, dated on or after the cutoff below.
        sSQL &= "   AND TSF_Hote.Hote_Id NOT IN ("
        sSQL &= "            SELECT DISTINCT TSF_EventFiche.Hote_Id"
        sSQL &= "            FROM TSF_EventFiche "
        sSQL &= "              INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSF_EventFiche.Hote_Id "
        sSQL &= "              INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sSQL &= "              INNER JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = TSF_HoteInfos.Bareme_Id "
        ' The cutoff is August 1 of the current calendar year, formatted by ToDateBDD.
        sSQL &= "            WHERE EventFiche_Date_Heure::date >= " & ToDateBDD(CStr(New Date(Now.Year, 8, 1)))
        sSQL &= "              AND EventFiche_Acte = " & 817
        sSQL &= "              AND TSF_Hote.Etab_Id = " & iEtabId
        ' The inner join on TSC_Bareme also requires the host infos to have a bareme.
        sSQL &= "              AND (HoteInfos_TypeJustQf IS NOT NULL AND LENGTH(HoteInfos_TypeJustQf) > 0) "
        sSQL &= "            )"

        If Not Variables.BDD.ExecuteSelect(sSQL, "Inscriptions", dsRes) Then
            Throw New Exception(Variables.BDD.ErrorMessage)
        End If
        Return dsRes
    End Function

#End Region

    ''' <summary>
    ''' Retourne la liste des usages d'aides pour un élève donné
    ''' </summary>
    Public Shared Function GetListeUsagesAides(ByVal Hote_Id As Integer) As String
        Dim sSql As String
        Dim dsRes As New DataSet
        Dim drUsagesAides As DataRow

        sSql = "  SELECT H.Etab_Id, IRER.NbRepasParJour, IRER.Code "
        sSql &= " FROM TSF_Hote H "
        sSql &= "   LEFT JOIN COL_IdfRegimeEleveRegime IRER ON IRER.Regime_Id = H.Regime_Id "
        sSql &= " WHERE H.Hote_Id = " & Hote_Id
        If Not Variables.BDD.ExecuteSelect(sSql, "ListeUsagesAides", dsRes, False) Then
            Throw New Exception(Variables.BDD.ErrorMessage)
        End If
        ' Reads only the first row. An unknown Hote_Id leaves the table empty, so this indexing
        ' throws.
        drUsagesAides = dsRes.Tables("ListeUsagesAides").Rows(0)

        ' The left join gives DBNull when the regime has no COL_IdfRegimeEleveRegime row. That
        ' case, like an establishment outside ValraZo, yields an empty list.
        If Not IsEtabConcerne(drUsagesAides("Etab_Id"), CollectiviteSpecificite.ValraZo) _
            OrElse IsDBNull(drUsagesAides("NbRepasParJour")) Then
            Return ""
        End If

        GetListeUsagesAides = ""
        ' With 2 meals a day both aids are listed, comma-separated. With 1 meal and code INTERNE
        ' both are listed too. With 0 meals and INT-EXTERN only Internat is listed.
        If drUsagesAides("NbRepasParJour") >= 1 Then
            If GetListeUsagesAides.Length > 0 Then GetListeUsagesAides &= ","
            GetListeUsagesAides &= EnumAide.RERD
        End If
        If drUsagesAides("NbRepasParJour") >= 2 _
        OrElse drUsagesAides("Code") = "INTERNE" _
        OrElse drUsagesAides("Code") = "INT-EXTERN" Then
            If GetListeUsagesAides.Length > 0 Then GetListeUsagesAides &= ","
            GetListeUsagesAides &= EnumAide.Internat
        End If

    End Function

    Public Shared Function GetMntTrancheAvecInternat(ByVal sTrancheLib As String, ByVal Forfait_Id As Integer, ByVal iMntTrancheTheorique As Integer) As Integer
        ' The theoretical amount is kept when the forfait or the tranche is missing, and on any
        ' exception.
        Dim iMntTrancheRetour As Integer = iMntTrancheTheorique
        Dim sSql As String
        Try
            sSql = "  SELECT P.Periode_Debut, F.Regime_Id, F.Forfait_Mnt_1jRO, B.Bareme_Lib, IRER.Code, IRER.NbRepasParJour, EI.EtabInfos_Code_2p5, EI.EtabInfos_Num_Etab "
            sSql &= " FROM ELRETRA_Forfait F "
            sSql &= "   INNER JOIN TSF_Etab E ON E.Etab_Id = F.Etab_Id "
            sSql &= "   INNER JOIN TSF_EtabInfos EI ON EI.EtabInfos_Id = E.EtabInfos_Id "
            sSql &= "   INNER JOIN TSC_Periode P ON P.Periode_Id = F.Periode_Id "
            sSql &= "   INNER JOIN COL_IdfRegimeEleveRegime IRER ON IRER.Regime_Id = F.Regime_Id "
            sSql &= "   LEFT JOIN TSC_Bareme B ON B.Bareme_Id = F.Bareme_Id "
            sSql &= " WHERE F.Forfait_Id = " & Forfait_Id
            Dim dsForfait As New DataSet
            If Not Variables.BDD.ExecuteSelect(sSql, "Forfait", dsForfait) Then
                Throw New Exception(Variables.BDD.ErrorMessage)
            End If
            If dsForfait.Tables("Forfait").Rows.Count > 0 Then
                Dim drForfait As DataRow = dsForfait.Tables("Forfait").Rows(0)
                Dim iAnneeSco As Integer = 0
                Dim dDateDebutPeriode As Date
                dDateDebutPeriode = CDate(drForfait("Periode_Debut"))
                ' Derives the school year from the period start. With MoisDebutAnneeSco at 9, a
                ' period starting in month 10 of year Y gives Y, and one starting in month 3 gives
                ' Y - 1.
                If dDateDebutPeriode.Month >= CDbl(Variables.ListParametre.Item("MoisDebutAnneeSco").Parametre_Valeur) Then
                    iAnneeSco = dDateDebutPeriode.Year
                Else
                    iAnneeSco = dDateDebutPeriode.Year - 1
                End If

                ' From school year 2016, this establishment code short-circuits to 0 before any
                ' tranche lookup.
                If iAnneeSco >= 2016 AndAlso drForfait("EtabInfos_Code_2p5") = 1531 Then
                    Return 0
                End If

                sSql = "  SELECT TFF, TRF "
                sSql &= " FROM COL_IdfTrancheTarif "
                sSql &= " WHERE Annee = " & iAnneeSco
                ' The tranche is matched case-insensitively within that school year. TFF becomes
                ' the family share per meal and TRF the Renmemex share per meal.
                sSql &= "   AND UPPER(Code) = UPPER(" & ToTxtBDD(sTrancheLib) & ")"
                ' Adds a second table to the same DataSet, so drForfait stays valid.
                If Not Variables.BDD.ExecuteSelect(sSql, "PartFamilleRepas", dsForfait) Then
                    Throw New Exception(Variables.BDD.ErrorMessage)
                End If
                If dsForfait.Tables("PartFamilleRepas").Rows.Count > 0 Then
                    Dim bFormuleDemandee As Boolean = True
                    Dim iPrixJournalier As Integer = CInt(drForfait("Forfait_Mnt_1jRO"))
                    Dim iRepasParJour As Integer = CInt(drForfait("NbRepasParJour"))
                    Dim iPartFamille As Integer = CInt(dsForfait.Tables("PartFamilleRepas").Rows(0).Item("TFF"))

                    ' The fixed floor is 310, lowered to 124 for one establishment code combined
                    ' with INT-EXTERN. If that comparison throws, for instance on a null column,
                    ' the empty Catch keeps 310.
                    Dim iPartRenmemex As Integer = 310
                    Try
                        If drForfait("EtabInfos_Code_2p5") = 1350 AndAlso drForfait("Code") = "INT-EXTERN" Then
                            iPartRenmemex = 124
                        End If
                    Catch
                    End Try

                    Dim iPartRenmemexRepas As Integer = CInt(dsForfait.Tables("PartFamilleRepas").Rows(0).Item("TRF"))

                    ' From 2016, when IsEtabAvecFormuleDemandee is true, the per-meal share is
                    ' forced to 350 and the cap below is switched off.
                    If iAnneeSco >= 2016 _
                        AndAlso IsEtabAvecFormuleDemandee(CStr(SiDbNull(drForfait("EtabInfos_Num_Etab"), RetourDbNull.ZERO)), 2016, 2015) Then
                        iPartRenmemexRepas = 350
                        bFormuleDemandee = False
                    End If

                    ' The Renmemex share never drops below its fixed floor. It is raised when the
                    ' per-meal shares leave a larger remainder of the day price.
                    iPartRenmemex = Math.Max(iPartRenmemex, iPrixJournalier - iRepasParJour * iPartRenmemexRepas)

                    ' Worked example: day price 1000, 2 meals a day, TRF 300, TFF 150. The
                    ' Renmemex share becomes Max(310, 1000 - 600) = 400 and the result is 1000 -
                    ' 400 - 300 = 300. A negative result is raised to 0.
                    iMntTrancheRetour = Math.Max(0, iPrixJournalier - iPartRenmemex - iPartFamille * iRepasParJour)

                    ' The result is capped at the theoretical amount unless the flag was cleared
                    ' above.
                    If bFormuleDemandee AndAlso iMntTrancheRetour > iMntTrancheTheorique Then
                        iMntTrancheRetour = iMntTrancheTheorique
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure, including a cast of a null column, falls back to the theoretical
            ' amount.
            iMntTrancheRetour = iMntTrancheTheorique
        End Try

        Return iMntTrancheRetour
    End Function

    Public Shared Function GetQualitesAvecInternat() As String
        Dim sQualitesAvecInternat As String = ""
        Try
            Dim dsRes As New DataSet
            ' group_concat wraps each regime id in stars and joins them with commas, for example
            ' "*3*,*7*". A search for "*3*" therefore cannot match "*13*".
            If Not Variables.BDD.ExecuteSelect("SELECT group_concat('*' || Regime_Id || '*') AS QualitesAvecInternat FROM COL_IdfRegimeEleveRegime WHERE Code IN ('INTERNE','INT-EXTERN')", "QualitesAvecInternat", dsRes) Then
                Throw New Exception(Variables.BDD.ErrorMessage)
            End If
            If dsRes.Tables("QualitesAvecInternat").Rows.Count > 0 Then
                ' With no matching regime, group_concat yields NULL, which goes through SiDbNull
                ' before CStr.
                sQualitesAvecInternat = CStr(SiDbNull(dsRes.Tables("QualitesAvecInternat").Rows(0).Item("QualitesAvecInternat"), RetourDbNull.ZERO))
            End If
        Catch
            ' Any failure, including a database error, returns an empty string instead of
            ' throwing.
            sQualitesAvecInternat = ""
        End Try
        Return sQualitesAvecInternat
    End Function

#End Region

End Class
