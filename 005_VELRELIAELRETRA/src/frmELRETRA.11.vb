' Expands one claim row of a print dataset into several report lines read from the database:
' flat-rate sub-claim lines, deduction (RO) lines for one sub-claim, and scholarship lines. Each
' function takes a source row, the edition DataSet and an index i. It fills lines either in the
' source row itself or in new rows inserted into the first table at i+1, i+2 and so on. It returns
' how many lines it filled, or -1 after showing the database error. The flat-rate and scholarship
' queries pick the latest constat version, capped at Constat_Num when that is not zero.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.ControlChars
Imports VELRELIA.Global
Imports VELRELIA.Divers
Imports VELRELIA.Format
Imports VELRELIA.Validation
Imports VELRELIA.Forms
Imports VELRELIA.Ressources

Partial Public Class frmELRETRA
    Inherits FormTS

    ''' <summary>
    ''' Builds the sub-claim lines for drCreance. The first sub-claim is written into drCreance
    ''' itself. Each later one goes into a new row that copies the claim's identity columns. Returns
    ''' the number of sub-claims, 0 if none, or -1 if the query fails.
    ''' </summary>
    Private Function AjouterBordereauForfait(ByRef drCreance As DataRow, ByRef dsEdition As DataSet, ByVal i As Integer, ByVal Constat_Num As Integer) As Integer
        Dim iSsCre As Integer
        Dim dsTemp As DataSet
        Dim drCreance0 As DataRow

        iSsCre = 0
        dsTemp = Nothing

        'Liste des forfaits
        Dim sSQL As String
        sSQL = "  SELECT Creance_Id, SousCreance_Id, "
        sSQL = sSQL & " Regime_Lib,"
        ' Prorates the flat-rate amount by the sub-claim's days and casts it to int: a flat rate
        ' of 30000 over 30 days gives 30000*10/30 = 10000 for a 10-day sub-claim.
        sSQL = sSQL & " (Forfait_Mnt_Forfait * SSC.SousCreance_Nb_Jour/(Forfait_Nb_Jour))::int AS SSC_Forfait_Mnt,"
        sSQL = sSQL & " SSC.SousCreance_Nb_Jour AS SSC_Forfait_Jour,"
        sSQL = sSQL & " SousCreance_Num, SousCreance_Constat"
        sSQL = sSQL & " FROM ELRETRA_SousCreance AS SSC"
        sSQL = sSQL & "   INNER JOIN ELRETRA_Forfait ON SSC.Forfait_Id = ELRETRA_Forfait.Forfait_Id"
        sSQL = sSQL & " WHERE Creance_Id = " & drCreance("Creance_Id")

        ' Keeps only the row with the highest constat for each SousCreance_Num. A null constat
        ' counts as 9999, so an unconstated row wins over any numbered one.
        sSQL = sSQL & "   AND COALESCE(SousCreance_Constat,9999) = (SELECT MAX(COALESCE(SousCreance_Constat,9999)) "
        sSQL = sSQL & "                                             FROM ELRETRA_SousCreance "
        sSQL = sSQL & "                                             WHERE ELRETRA_SousCreance.Creance_Id = SSC.Creance_Id "
        sSQL = sSQL & "                                               AND ELRETRA_SousCreance.SousCreance_Num = SSC.Souscreance_Num "
        'Si on se base sur un constat on ne prend en compte que les constats crees avant le constat d'edition
        If Constat_Num <> 0 Then
            ' With a cap, the subquery only sees constats up to Constat_Num, and null constats
            ' fail this test. The version kept is then the latest numbered one not after
            ' Constat_Num.
            sSQL = sSQL & "                AND ELRETRA_SousCreance.Souscreance_Constat <= " & Constat_Num
        End If
        sSQL = sSQL & "                                             ) "

        ' Zero-day sub-claims are left out and give no line.
        sSQL = sSQL & "   AND SSC.SousCreance_Nb_Jour > 0 "
        sSQL = sSQL & " ORDER BY SousCreance_Num "

        If Not BDD.ExecuteSelect(sSQL, "Forfait", dsTemp) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        Dim j As Integer
        j = 0
        For Each drSSC As DataRow In dsTemp.Tables(0).Rows

            ' Reusing drCreance for the first sub-claim means the claim needs no extra line. Only
            ' later sub-claims need a new row.
            If iSsCre > 0 Then
                drCreance0 = dsEdition.Tables(0).NewRow

                drCreance0("Hote_Id") = drCreance("Hote_Id")
                drCreance0("Creance_Id") = drCreance("Creance_Id")
                drCreance0("Hote_Elenom") = drCreance("Hote_Elenom")
                drCreance0("Hote_Elepre") = drCreance("Hote_Elepre")
                drCreance0("Division_Divcod") = drCreance("Division_Divcod")
                drCreance0("Regime_Lib") = drCreance("Regime_Lib")
                drCreance0("Categorie_Id") = drCreance("Categorie_Id")
                drCreance0("EtabInfos_Num_Etab") = drCreance("EtabInfos_Num_Etab")

            Else
                drCreance0 = drCreance
            End If

            drCreance0("SousCreance_Num") = drSSC("SousCreance_Num")
            drCreance0("SousCreance_Id") = drSSC("SousCreance_Id")
            drCreance0("Code_Forfait") = drSSC("Regime_Lib").Trim()
            drCreance0("Mnt_Forfait") = Conversion.Convert.AmountToDecimal(drSSC("SSC_Forfait_Mnt"))
            drCreance0("Jour_Forfait") = drSSC("SSC_Forfait_Jour")

            If iSsCre > 0 Then
                ' Inserting at i+iSsCre before the counter moves puts the second sub-claim at i+1
                ' and the third at i+2, keeping SousCreance_Num order.
                dsEdition.Tables(0).Rows.InsertAt(drCreance0, i + iSsCre)
            End If

            iSsCre += 1
        Next

        Return iSsCre
    End Function

    ''' <summary>
    ''' Adds one line for each distinct RO_Num of the sub-claim in drForfait. Every line is a new
    ''' row flagged Ligne_RO that copies the claim identity and SousCreance_Num. drForfait itself is
    ''' never changed, so the count covers only inserted rows.
    ''' </summary>
    Private Function AjouterBordereauRO(ByRef drForfait As DataRow, ByRef dsEdition As DataSet, ByVal i As Integer, ByVal Constat_Num As Integer) As Integer
        Dim iSsRO As Integer
        Dim dsTemp As DataSet
        Dim drCreance0 As DataRow

        iSsRO = 0
        dsTemp = Nothing

        Dim sSQL As String
        sSQL = "  SELECT Creance_Id,"
        sSQL &= "   RO_Motif_Ro,"
        ' Negates the amount and divides it by 100, so a stored 1500 becomes -15.
        sSQL &= "   FLOAT4(-RO_Mnt_Ro)/100 as ro_mnt_ro,"
        sSQL &= "   RO_Jour,"
        sSQL &= "   RO_Num,"
        sSQL &= "   RO_Constat" 'CP-21355
        sSQL &= " FROM ELRETRA_SousCreance AS SSC "
        sSQL &= "   INNER JOIN ELRETRA_RO ON SSC.SousCreance_Id = ELRETRA_RO.SousCreance_Id "
        sSQL &= " WHERE SSC.SousCreance_Id = " & drForfait("SousCreance_Id") 'CP-19511
        sSQL &= "   AND RO_Jour > 0 "
        ' Ordering by RO_Num places repeated numbers next to each other, which the loop needs to
        ' keep one line per number.
        sSQL &= " ORDER BY RO_Num"

        If Not BDD.ExecuteSelect(sSQL, "RO", dsTemp) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        Dim j As Integer
        Dim iRO_Num As Integer = 0

        For Each drRO As DataRow In dsTemp.Tables(0).Rows

            'Il ne doit y avoir qu'une ligne de RO dans le bordereau (!!)
            If iRO_Num <> drRO("Ro_Num") Then 'CP-21355
                If drRO("RO_Jour") > 0 Then
                    drCreance0 = dsEdition.Tables(0).NewRow
                    drCreance0("Hote_Id") = drForfait("Hote_Id")
                    drCreance0("Creance_Id") = drForfait("Creance_Id")
                    drCreance0("Hote_Elenom") = drForfait("Hote_Elenom")
                    drCreance0("Hote_Elepre") = drForfait("Hote_Elepre")
                    drCreance0("Division_Divcod") = drForfait("Division_Divcod")
                    drCreance0("Regime_Lib") = drForfait("Regime_Lib")
                    drCreance0("Categorie_Id") = drForfait("Categorie_Id")
                    drCreance0("EtabInfos_Num_Etab") = drForfait("EtabInfos_Num_Etab")
                    drCreance0("SousCreance_Num") = drForfait("SousCreance_Num")

                    'CP-21355
                    drCreance0("Ligne_RO") = True
                    drCreance0("Code_Forfait") = drRO("RO_Motif_Ro")
                    drCreance0("Mnt_Forfait") = drRO("RO_Mnt_Ro")
                    drCreance0("Jour_Forfait") = drRO("RO_Jour")

                    ' Counting up before inserting puts the first RO line at i+1, directly after
                    ' index i.
                    iSsRO += 1
                    dsEdition.Tables(0).Rows.InsertAt(drCreance0, i + iSsRO)
                End If
                iRO_Num = drRO("Ro_Num")
            End If
        Next
        Return iSsRO
    End Function


    ''' <summary>
    ''' Builds the scholarship lines for drCreance. Separately paid attributions add no line; their
    ''' amounts are summed into drCreance's Non_Deductible. The other attributions follow the
    ''' flat-rate pattern, and only they are counted in the result.
    ''' </summary>
    Private Function AjouterBordereauBourse(ByRef drCreance As DataRow, ByRef dsEdition As DataSet, ByVal i As Integer, ByVal Constat_Num As Integer) As Integer
        Dim iSsBourse As Integer
        Dim dsTemp As DataSet
        Dim drCreance0 As DataRow

        iSsBourse = 0
        dsTemp = Nothing

        Dim sSQL As String
        sSQL = "  SELECT Creance_Id, "
        sSQL &= "   Bourse_Lib_Court, BourseAttrib_Nb_Part, "
        ' The stored amount is divided by 100 as a double, so 2550 becomes 25.5.
        sSQL &= "   FLOAT8(BourseAttrib_Mnt_Bourse_Eleve)/100 As Mnt_Bourse_Eleve, BourseAttrib_Nb_Jour, "
        sSQL &= "   BourseAttrib_Paiement_Separe "
        sSQL &= " FROM ELRETRA_BourseAttrib "
        sSQL &= "   INNER JOIN ELRETRA_Bourse ON ELRETRA_BourseAttrib.Bourse_Id = ELRETRA_Bourse.Bourse_Id "
        sSQL &= " WHERE Creance_Id = " & drCreance("Creance_Id")

        ' The subquery matches on Creance_Id only. All attributions of the claim are therefore
        ' taken from the single highest constat, with null counting as 9999, rather than per
        ' scholarship.
        sSQL &= "   AND COALESCE(BourseAttrib_Constat,9999) = (SELECT MAX(COALESCE(BA.BourseAttrib_Constat,9999)) "
        sSQL &= "                                              FROM ELRETRA_BourseAttrib AS BA "
        sSQL &= "                                              WHERE BA.Creance_Id = ELRETRA_BourseAttrib.Creance_Id "
        'Si on se base sur un constat on ne prend en compte que les constats crees avant le constat d'edition
        If Constat_Num <> 0 Then
            sSQL = sSQL & "                 AND BA.BourseAttrib_Constat <= " & Constat_Num
        End If
        sSQL = sSQL & "                                              ) "

        ' Attributions with no parts are left out. The query has no ORDER BY, so line order
        ' follows the order in which the database returns rows.
        sSQL &= "   AND BourseAttrib_Nb_Part > 0 "

        If Not BDD.ExecuteSelect(sSQL, "Bourse", dsTemp) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        Dim j As Integer
        j = 0
        For Each drB As DataRow In dsTemp.Tables(0).Rows

            If drB.Item("BourseAttrib_Paiement_Separe") Then
                'Il n'y a qu'une ligne de bordereau pour les boureses payees separement
                If IsDBNull(drCreance("Non_Deductible")) Then
                    drCreance("Non_Deductible") = drB("Mnt_Bourse_Eleve")
                Else
                    drCreance("Non_Deductible") += drB("Mnt_Bourse_Eleve")

                End If
            Else
                ' iSsBourse counts only attributions that are not paid separately. A separately
                ' paid one earlier in the loop therefore does not shift positions, and the first
                ' other attribution still goes into drCreance.
                If iSsBourse > 0 Then
                    drCreance0 = dsEdition.Tables(0).NewRow()
                    drCreance0("Hote_Id") = drCreance("Hote_Id")
                    drCreance0("Creance_Id") = drCreance("Creance_Id")
                    drCreance0("Hote_Elenom") = drCreance("Hote_Elenom")
                    drCreance0("Hote_Elepre") = drCreance("Hote_Elepre")
                    drCreance0("Division_Divcod") = drCreance("Division_Divcod")
                    drCreance0("Regime_Lib") = drCreance("Regime_Lib")
                    drCreance0("Categorie_Id") = drCreance("Categorie_Id")
                    drCreance0("EtabInfos_Num_Etab") = drCreance("EtabInfos_Num_Etab")
                Else
                    drCreance0 = drCreance
                End If
                drCreance0("Bourse_Lib_Court") = drB("Bourse_Lib_Court")
                drCreance0("Nb_Part") = drB("BourseAttrib_Nb_Part")
                drCreance0("Mnt_Bourse_Eleve") = drB("Mnt_Bourse_Eleve")
                drCreance0("Nb_Jour") = drB("BourseAttrib_Nb_Jour")
                If iSsBourse > 0 Then
                    dsEdition.Tables(0).Rows.InsertAt(drCreance0, i + iSsBourse)
                End If
                iSsBourse += 1
            End If
        Next

        Return iSsBourse
    End Function

End Class
