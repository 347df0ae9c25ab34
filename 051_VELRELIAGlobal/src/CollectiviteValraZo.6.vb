' Keeps self-service meal tariffs and bareme-linked aids in line with the yearly rows of
' COL_IdfTrancheTarif. Each tranche Code is resolved to a bareme through a lookup that tries
' several spellings of the label. The tariff sync then rewrites the price and label of each
' tranche's tariff and points COL_IdfConfig at the tariff with the highest total. The aid sync
' inserts or updates AID_Aide rows per meal usage and detaches the bareme from aids no tranche
' matched. Any database failure throws at once, leaving earlier writes in place, and the ByRef
' flags are only ever set to True, never reset.
Imports VELRELIA.Data
Imports VELRELIA.Environnement
Imports VELRELIA.Config
Imports VELRELIA.Conversion

Partial Public Class CollectiviteValraZo
    Inherits Collectivite


    ''' <summary>
    ''' Tries spellings in a fixed order on each pass: the label as given, underscores replaced by
    ''' spaces, underscores removed, then without a leading "Tranche_" prefix of any case. If all
    ''' fail and the label ends in an underscore plus a letter A to P, the letter becomes its rank
    ''' and the pass repeats once. Example: "Tranche_B" tries "Tranche_B", "Tranche B", "TrancheB"
    ''' and "B", then becomes "Tranche_2" and tries "Tranche_2", "Tranche 2", "Tranche2" and "2"
    ''' before returning -1.
    ''' </summary>
    Public Shared Function GetBaremeIdFromBaremeLibOuEquivalent(ByVal libelleRecherche As String, ByRef Bareme_Lib As String, ByRef QF As Integer, ByRef TarifSelf As Integer) As Integer
        ' Out values are reset first, so a caller reusing its variables does not start from the
        ' previous call's values.
        Bareme_Lib = ""
        QF = 0
        TarifSelf = -1

        Do
            Dim iBareme_id As Integer = GetBaremeId(libelleRecherche, Bareme_Lib, QF, TarifSelf)
            If iBareme_id > 0 Then
                ' Barème trouvé
                Return iBareme_id
            End If

            iBareme_id = GetBaremeId(libelleRecherche.Replace("_", " "), Bareme_Lib, QF, TarifSelf)
            If iBareme_id > 0 Then
                ' Barème trouvé
                Return iBareme_id
            End If

            iBareme_id = GetBaremeId(libelleRecherche.Replace("_", ""), Bareme_Lib, QF, TarifSelf)
            If iBareme_id > 0 Then
                ' Barème trouvé
                Return iBareme_id
            End If

            If libelleRecherche.ToLower.StartsWith("tranche_") Then
                ' Substring uses the length of "Tranche_" (8), so the prefix is cut whatever its
                ' case, since the test above compares in lower case.
                iBareme_id = GetBaremeId(libelleRecherche.Substring("Tranche_".Length), Bareme_Lib, QF, TarifSelf)
                If iBareme_id > 0 Then
                    ' Barème trouvé
                    Return iBareme_id
                End If
            End If

            ' EndsWith is case-sensitive here, so "_a" is not converted. Substring keeps the
            ' underscore and drops only the letter, e.g. "X_J" becomes "X_10".
            If libelleRecherche.EndsWith("_A") Then
                libelleRecherche = libelleRecherche.Substring(0, libelleRecherche.Length - 1) + "1"
            ElseIf libelleRecherche.EndsWith("_B") Then
                libelleRecherche = libelleRecherche.Substring(0, libelleRecherche.Length - 1) + "2"
            ElseIf libelleRecherche.EndsWith("_C") Then
                libelleRecherche = libelleRecherche.Substring(0, libelleRecherche.Length - 1) + "3"
            ElseIf libelleRecherche.EndsWith("_D") Then
                libelleRecherche = libelleRecherche.Substring(0, libelleRecherche.Length - 1) + "4"
            ElseIf libelleRecherche.EndsWith("_E") Then
                libelleRecherche = libelleRecherche.Substring(0, libelleRecherche.Length - 1) + "5"
            ElseIf libelleRecherche.EndsWith("_F") Then
                libelleRecherche = libelleRecherche.Substring(0, libelleRecherche.Length - 1) + "6"
            ElseIf libelleRecherche.EndsWith("_G") Then
                libelleRecherche = libelleRecherche.Substring(0, libelleRecherche.Length - 1) + "7"
            ElseIf libelleRecherche.EndsWith("_H") Then
                libelleRecherche = libelleRecherche.Substring(0, libelleRecherche.Length - 1) + "8"
            ElseIf libelleRecherche.EndsWith("_I") Then
                libelleRecherche = libelleRecherche.Substring(0, libelleRecherche.Length - 1) + "9"
            ElseIf libelleRecherche.EndsWith("_J") Then
                libelleRecherche = libelleRecherche.Substring(0, libelleRecherche.Length - 1) + "10"
            ElseIf libelleRecherche.EndsWith("_K") Then
                libelleRecherche = libelleRecherche.Substring(0, libelleRecherche.Length - 1) + "11"
            ElseIf libelleRecherche.EndsWith("_L") Then
                libelleRecherche = libelleRecherche.Substring(0, libelleRecherche.Length - 1) + "12"
            ElseIf libelleRecherche.EndsWith("_M") Then
                libelleRecherche = libelleRecherche.Substring(0, libelleRecherche.Length - 1) + "13"
            ElseIf libelleRecherche.EndsWith("_N") Then
                libelleRecherche = libelleRecherche.Substring(0, libelleRecherche.Length - 1) + "14"
            ElseIf libelleRecherche.EndsWith("_O") Then
                libelleRecherche = libelleRecherche.Substring(0, libelleRecherche.Length - 1) + "15"
            ElseIf libelleRecherche.EndsWith("_P") Then
                libelleRecherche = libelleRecherche.Substring(0, libelleRecherche.Length - 1) + "16"
            Else
                ' A converted label ends in a digit and matches no branch on the next pass, so the
                ' loop runs at most twice.
                Exit Do
            End If
        Loop

        Return -1
    End Function


    ''' <summary>
    ''' For each tranche of the year, resolves its bareme and that bareme's tariff id, reads the
    ''' current self-service lunch price, and rewrites price and label when it differs from Trt+Cse.
    ''' It also tracks which tariff carries the highest total for the config update.
    ''' </summary>
    Private Shared Sub ModifierMontantsTarifsSelf(ByVal iAnnee As Integer, ByRef bTarifsSelfModifies As Boolean)
        Dim ds As New DataSet
        Dim sSql As String

        ' Totals are computed in SQL. Ascending order means that, among rows tied on the highest
        ' TarifTotalArgent, the first one, with the lowest forfait total and then the lowest Vqf,
        ' is kept as the maximum.
        sSql = "  SELECT Code, Vqf, (Trt+Cse) AS TarifTotalArgent, (Trf+Cse) AS TarifTotalForfait "
        sSql += " FROM COL_IdfTrancheTarif "
        sSql += " WHERE Annee = " & iAnnee
        sSql += " ORDER BY TarifTotalArgent, TarifTotalForfait, Vqf "

        If Not BDD.ExecuteSelect(sSql, "IdfTrancheTarif", ds, False) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        Dim sCode As String = ""
        Dim iBareme_id As Integer = 0
        Dim sLib_Bareme As String = ""
        Dim iTarif As Integer = 0
        Dim iMontantAide As Integer = 0
        Dim iTarif_Id As Integer = 0
        Dim iMaxTarifTotal As Integer = 0
        Dim iMaxTarifId As Integer = 0

        For i As Integer = 0 To ds.Tables("IdfTrancheTarif").Rows.Count - 1
            ' Reset on every row so that a failed GetTarifInfos is seen as -1 rather than reusing
            ' the previous row's price.
            iTarif = -1

            Dim dr As DataRow = ds.Tables("IdfTrancheTarif").Rows(i)
            sCode = dr("Code")
            ' The QF out value lands in iMontantAide and is not used further. The fourth out value
            ' is the tariff id that the updates below target.
            iBareme_id = GetBaremeIdFromBaremeLibOuEquivalent(sCode, sLib_Bareme, iMontantAide, iTarif_Id)
            If iBareme_id < 1 Then
                Throw New Exception("La tranche de barème " & sCode & " n'existe pas.")
            End If
            GetTarifInfos(iTarif_Id, Appli.Self, Usage.Dejeuner, 1, iTarif)
            If iTarif = -1 Then
                Throw New Exception("Erreur lors de la recherche du tarif associé à la tranche '" & sLib_Bareme & "'.")
            End If

            If iTarif <> dr("TarifTotalArgent") Then
                ' Mise à jour du montant du tarif TSC
                sSql = "UPDATE TSC_Prix "
                sSql &= " SET Prix_Montant = " & dr("TarifTotalArgent")
                sSql &= " WHERE Tarif_Id = " & iTarif_Id
                ' Only the price row with usage 3 is changed, so prices for other usages of the
                ' same tariff stay as they are.
                sSql &= "   AND Prix_Usage = " & 3

                If Not BDD.ExecuteUpdate(sSql, False) Then
                    Throw New System.Exception(BDD.ErrorMessage)
                End If

                ' Mise à jour du libellé du tarif TSC
                Dim sTarifLib As String = "Tarif "
                ' Label has the form "Tarif <money total>/<forfait total> <currency symbol>", with
                ' both totals formatted by Convert.AmountToDecimal.
                sTarifLib += Convert.AmountToDecimal(dr("TarifTotalArgent")) & "/"
                sTarifLib += Convert.AmountToDecimal(dr("TarifTotalForfait")) & " " & Environnement.Environnement.GetCurrencySymbol
                sSql = "UPDATE TSC_Tarif "
                sSql &= " SET Tarif_Lib = " & Convert.ToTxtBDD(sTarifLib)
                sSql &= " WHERE Tarif_Id = " & iTarif_Id

                If Not BDD.ExecuteUpdate(sSql, False) Then
                    Throw New System.Exception(BDD.ErrorMessage)
                End If

                bTarifsSelfModifies = True
            End If

            ' Strict comparison keeps the first row reaching the highest total. Example: totals
            ' 300, 450, 450 keep the tariff of the first 450 row.
            If iMaxTarifTotal < dr("TarifTotalArgent") Then
                iMaxTarifTotal = dr("TarifTotalArgent")
                iMaxTarifId = iTarif_Id
            End If

        Next

        ' iTarif_Id is reused to hold the configured tariff. Nothing is written when no total is
        ' positive or when the config already points at the highest one.
        iTarif_Id = GetConfigTarif()
        If iMaxTarifTotal > 0 AndAlso iMaxTarifId <> iTarif_Id Then
            ' Mise à jour du barème maxi
            sSql = "  UPDATE COL_IdfConfig SET "
            sSql &= "   Tarif_Id = " & iMaxTarifId

            If Not BDD.ExecuteUpdate(sSql, False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            bTarifsSelfModifies = True
        End If
    End Sub

    ''' <summary>
    ''' Lunch aids are always synchronized. Dinner aids are added when some regime allows at least 2
    ''' meals a day, and breakfast aids when one allows at least 3, using the largest
    ''' NbRepasParJour, with nulls counted as 0.
    ''' </summary>
    Private Shared Sub ModifierMontantsAidesSelf(ByVal iAnnee As Integer, ByRef bAidesSelfModifiees As Boolean)
        Dim ds As New DataSet
        Dim sSql As String

        sSql = "  SELECT MAX(COALESCE(NbRepasParJour,0)) "
        sSql += " FROM COL_IdfRegimeEleveRegime "

        If Not BDD.ExecuteSelect(sSql, "NbUsagesAGerer", ds, False) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        ModifierMontantsAidesSelfUsage(iAnnee, bAidesSelfModifiees, Usage.Dejeuner)
        ' The row-count check keeps the index from running past an empty result.
        If ds.Tables("NbUsagesAGerer").Rows.Count > 0 AndAlso ds.Tables("NbUsagesAGerer").Rows(0).Item(0) >= 2 Then
            ModifierMontantsAidesSelfUsage(iAnnee, bAidesSelfModifiees, Usage.Diner)
        End If
        If ds.Tables("NbUsagesAGerer").Rows.Count > 0 AndAlso ds.Tables("NbUsagesAGerer").Rows(0).Item(0) >= 3 Then
            ModifierMontantsAidesSelfUsage(iAnnee, bAidesSelfModifiees, Usage.Petit_Dejeuner)
        End If

    End Sub


    ''' <summary>
    ''' Only tranches of the year with a positive Crb take part. The existing aids for this usage
    ''' and the configured aid source are loaded once and matched in memory by Bareme_Id.
    ''' </summary>
    Private Shared Sub ModifierMontantsAidesSelfUsage(ByVal iAnnee As Integer, ByRef bAidesSelfModifiees As Boolean, _
    ByVal iUsage As Usage)
        Dim ds As New DataSet
        Dim sSql As String

        sSql = "  SELECT Code, Vqf, Crb "
        sSql += " FROM COL_IdfTrancheTarif "
        sSql += " WHERE Annee = " & iAnnee
        sSql += "   AND Crb > 0"
        sSql += " ORDER BY Vqf "

        If Not BDD.ExecuteSelect(sSql, "IdfTrancheTarif", ds, False) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        Dim iSource_Id As Integer = GetConfigSourceAide()

        sSql = "  SELECT Aide_Id, Aide_Mnt_Aide, Bareme_Id "
        sSql += " FROM AID_Aide "
        sSql += " WHERE Aide_Usage = " & CInt(iUsage)
        sSql += "   AND Source_Id = " & iSource_Id
        sSql += " ORDER BY Aide_Mnt_Aide "

        If Not BDD.ExecuteSelect(sSql, "AidesSelf", ds, False) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        Dim sCode As String = ""
        Dim iBareme_id As Integer = 0
        Dim sLib_Bareme As String = ""
        Dim iQF As Integer = 0
        Dim iTarifSelf As Integer = 0
        Dim iAideExistante As Integer = 0
        Dim sListeAidesModifiees As String = ""

        For i As Integer = 0 To ds.Tables("IdfTrancheTarif").Rows.Count - 1
            iAideExistante = -1

            Dim dr As DataRow = ds.Tables("IdfTrancheTarif").Rows(i)
            sCode = dr("Code")
            iBareme_id = GetBaremeIdFromBaremeLibOuEquivalent(sCode, sLib_Bareme, iQF, iTarifSelf)
            If iBareme_id < 1 Then
                Throw New Exception("La tranche de barème " & sCode & " n'existe pas.")
            End If

            ' When several aids share the bareme, only the first match, the one with the lowest
            ' amount, is compared and updated.
            Dim drs() As DataRow = ds.Tables("AidesSelf").Select("Bareme_Id = " & iBareme_id)

            If drs.Length = 0 Then
                ' L'aide n'existe pas
                Dim iAide_Id As Integer = Data.GetNextIdTable("AID_Aide", True)

                sSql = " INSERT INTO AID_Aide (Aide_Id, Source_Id, Aide_Usage, Aide_Mnt_Aide, Bareme_Id) VALUES ("
                sSql &= iAide_Id & ", "
                sSql &= iSource_Id & ", "
                sSql &= CInt(iUsage) & ", "
                sSql &= dr("Crb") & ", "
                sSql &= iBareme_id & ")"

                If Not BDD.ExecuteInsert(sSql, False) Then
                    Throw New Exception(BDD.ErrorMessage)
                End If

                ' Comma-separated ids of every aid still tied to a tranche, whether new, updated
                ' or unchanged. They are excluded from the detach step below.
                If sListeAidesModifiees.Length > 0 Then sListeAidesModifiees &= ","
                sListeAidesModifiees &= iAide_Id
                bAidesSelfModifiees = True
            Else
                ' L'aide barème existe déjà

                If drs(0).Item("Aide_Mnt_Aide") <> dr("Crb") Then
                    ' Mise à jour du montant de l'aide
                    sSql = "UPDATE AID_Aide "
                    sSql &= " SET Aide_Mnt_Aide = " & dr("Crb")
                    sSql &= " WHERE Aide_Id = " & drs(0).Item("Aide_Id")

                    If Not BDD.ExecuteUpdate(sSql, False) Then
                        Throw New System.Exception(BDD.ErrorMessage)
                    End If

                    bAidesSelfModifiees = True
                End If

                If sListeAidesModifiees.Length > 0 Then sListeAidesModifiees &= ","
                sListeAidesModifiees &= drs(0).Item("Aide_Id")
            End If
        Next

        ' Supression des relations barèmes aides qui ne sont plus utilisées.
        sSql = "  SELECT Aide_Id "
        sSql += " FROM AID_Aide "
        sSql += " WHERE Aide_Usage = " & CInt(iUsage)
        sSql += "   AND Source_Id = " & iSource_Id
        sSql += "   AND Bareme_Id IS NOT NULL "
        If sListeAidesModifiees.Length > 0 Then
            sSql += " AND Aide_Id NOT IN (" & sListeAidesModifiees & ")"
        End If

        ' Counting first means the flag below is raised only when some link is actually cleared.
        If Not BDD.ExecuteSelect(sSql, "AidesSelfAvecBaremeNonUtilise", ds, False) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        If ds.Tables("AidesSelfAvecBaremeNonUtilise").Rows.Count > 0 Then
            ' Suppression de la relation existificielle pour les tarifs qui ne sont plus utilisés.
            sSql = "  UPDATE AID_Aide SET "
            sSql &= "   Bareme_Id = Null "
            sSql += " WHERE Aide_Usage = " & CInt(iUsage)
            sSql += "   AND Source_Id = " & iSource_Id
            sSql += "   AND Bareme_Id IS NOT NULL "
            If sListeAidesModifiees.Length > 0 Then
                sSql += " AND Aide_Id NOT IN (" & sListeAidesModifiees & ")"
            End If

            If Not BDD.ExecuteUpdate(sSql, False) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            bAidesSelfModifiees = True
        End If

    End Sub

    ''' <summary>
    ''' Returns the usage-3 aid amount for a source and bareme. If no row matches, Rows(0) throws.
    ''' If several match, the first row returned is used.
    ''' </summary>
    Private Shared Function GetMontantAide(ByVal Source_Id As Integer, ByVal Bareme_Id As Integer) As Integer
        Dim ds As New DataSet
        Dim sSql As String

        sSql = "  SELECT Aide_Mnt_Aide "
        sSql += " FROM AID_Aide "
        sSql += " WHERE Aide_Usage = " & 3
        sSql += "   AND Source_Id = " & Source_Id
        sSql += "   AND Bareme_Id = " & Bareme_Id

        If Not BDD.ExecuteSelect(sSql, "MontantAide", ds, False) Then
            Throw New Exception(BDD.ErrorMessage)
        End If

        Return ds.Tables("MontantAide").Rows(0).Item("Aide_Mnt_Aide")

    End Function

End Class
