' Expands the edition dataset so that one receivable can span several bordereau rows, one for each
' financial aid or variable RP rate. AjouterBordereauSubvention reads the current aid attributions
' of a Creance_Id and folds them into at most seven labelled entries. It hands each entry to
' InsererBordereauSubvention, which writes into the first free before-RP or after-RP column of
' that receivable's rows, or inserts a new row right after them. AjouterBordereauRP does the same
' for RMVar rates and reuses the receivable row for the first rate. Both expect the rows of one
' Creance_Id to sit contiguously in dsEdition.Tables(0) starting at index i, and both return -1
' after showing a database error.
Option Strict Off
Option Explicit On

Imports VELRELIA.Global
Imports TSCompta
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Passe
Imports Infragistics.Shared
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolbars
Imports VELRELIA.Graphisme
Imports VELRELIA.Data
Imports VELRELIA.Config
Imports VELRELIA.Forms
Imports VELRELIA.Passe.PasseForm
Imports VELRELIA.Edition
Imports VELRELIA.DataClass
Imports VELRELIA.Message
Imports VELRELIA.Library
Imports System.Web.Mail
Imports ADODB
Imports CrystalDecisions.Shared

Partial Public Class frmELRETRA
    Inherits Forms.FormTS

#Region " Declarations "


    ''' <summary>
    ''' Insère les bordereaux d'une créance présentant des aides financières
    ''' </summary>
    ''' <returns>nombre de bordereaux créés, -1 erreur </returns>
    Private Function AjouterBordereauSubvention(ByRef drCreance As DataRow, ByRef dsEdition As DataSet, ByVal i As Integer, ByVal Constat_Num As Integer) As Integer
        ' Code_A, Code_B, Code_D, Code_E and Code_G hold the labels for aid numbers 0, 1, 2, 3 and
        ' 4. Code_C and Code_F collect the labels of aids numbered above 4, before and after RP
        ' respectively, and their totals go in Montant_A and Montant_B.
        Dim Code_A As String
        Dim Code_B As String
        Dim Code_C As String
        Dim Code_D As String
        Dim Code_E As String
        Dim Code_F As String
        Dim Code_G As String
        Dim drSubvention As DataRow
        Dim dsSubvention As DataSet
        Dim Montant_A As Double
        Dim Montant_B As Double
        Dim iTaux_A As Integer
        Dim iTaux_B As Integer
        Dim iTaux_C As Integer
        Dim iTaux_D As Integer
        Dim iTaux_Fixe As Integer
        Dim iBordereauCree As Integer
        Dim Subv_Num As Integer
        ' Sum of the aids paid separately. These produce no bordereau and are added to the
        ' receivable's Non_Deductible column instead.
        Dim Mnt_N_Deduc As Double

        iBordereauCree = 0

        dsSubvention = Nothing

        ' Amounts are stored in hundredths and divided by 100 here, so SubventionAttrib_Mnt
        ' arrives as a decimal value. Rates are read raw and are only converted for display.
        Dim sSQL As String = "  SELECT Creance_Id,"
        sSQL &= "   SubventionAttrib_Num,"
        sSQL &= "   FLOAT8(SubventionAttrib_Mnt)/100 AS SubventionAttrib_Mnt,"
        sSQL &= "   SubventionAttrib_Taux,"
        sSQL &= "   Subvention_Lib_Court,"
        sSQL &= "   SubventionAttrib_Constat,"
        sSQL &= "   SubventionAttrib_Avant_RP,"
        sSQL &= "   SubventionAttrib_Paiement_Separe"
        sSQL &= " FROM ELRETRA_SubventionAttrib AS SA "
        sSQL &= "   INNER JOIN ELRETRA_Subvention AS S ON SA.Subvention_Id = S.Subvention_Id "
        sSQL &= " WHERE Creance_Id = " & drCreance("Creance_Id")
        ' For each aid number, keeps only the rows at the highest constat, with a null constat
        ' ranking as 9999. When Constat_Num is non-zero, the subquery considers only constats up
        ' to that number.
        sSQL &= "   AND COALESCE(SubventionAttrib_Constat,9999) = (SELECT MAX(COALESCE(SubventionAttrib_Constat,9999)) "
        sSQL &= "                                                  FROM ELRETRA_SubventionAttrib "
        sSQL &= "                                                  WHERE ELRETRA_SubventionAttrib.Creance_Id = SA.Creance_Id "
        sSQL &= "                                                    AND ELRETRA_SubventionAttrib.SubventionAttrib_Num = SA.SubventionAttrib_Num "
        If Constat_Num <> 0 Then
            sSQL &= "                     AND ELRETRA_SubventionAttrib.SubventionAttrib_Constat <= " & Constat_Num
        End If
        sSQL &= "                                                  ) "
        ' Attributions with neither an amount nor a rate would produce nothing, so they are
        ' filtered out.
        sSQL &= "   AND (SubventionAttrib_Mnt > 0 OR SubventionAttrib_Taux > 0)"
        ' Ordering by number groups duplicate numbers together, which the Subv_Num check in the
        ' loop relies on.
        sSQL &= " ORDER BY SubventionAttrib_Num "
        If Not BDD.ExecuteSelect(sSQL, "Subvention", dsSubvention) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' -1 tells the caller the database read failed, which is distinct from 0, meaning the
            ' receivable has no aid to print.
            Return -1
        End If

        Code_A = ""
        Code_B = ""
        iTaux_A = 0
        Code_C = ""
        Montant_A = 0
        Code_D = ""
        iTaux_B = 0
        Code_E = ""
        iTaux_C = 0
        Code_F = ""
        Montant_B = 0
        Code_G = ""
        iTaux_D = 0
        Mnt_N_Deduc = 0
        ' Starting at -1 means the first row is always processed. Later rows repeating the same
        ' number, for example several rows at the same constat, are skipped.
        Subv_Num = -1

        For Each drSubvention In dsSubvention.Tables(0).Rows
            If drSubvention("SubventionAttrib_Num") <> Subv_Num Then
                Subv_Num = drSubvention("SubventionAttrib_Num")
                ' A null amount or rate counts as zero in this test.
                If IIf(IsDBNull(drSubvention("SubventionAttrib_Mnt")), 0, drSubvention("SubventionAttrib_Mnt")) + IIf(IsDBNull(drSubvention("SubventionAttrib_Taux")), 0, drSubvention("SubventionAttrib_Taux")) > 0 Then
                    ' An aid paid separately is left out of the bordereaux whatever its number.
                    If drSubvention("SubventionAttrib_Paiement_Separe") Then
                        Mnt_N_Deduc += drSubvention("SubventionAttrib_Mnt")
                    Else
                        ' Numbers 0 to 4 are rate aids, each with its own entry whose label shows
                        ' its rate as a percentage. Higher numbers are amount aids merged into one
                        ' entry per side of RP. Example: numbers 5 and 6, both Avant_RP, with
                        ' labels X and Y and amounts 10 and 15, give Code_C = "X, Y" and Montant_A
                        ' = 25, hence one bordereau.
                        Select Case drSubvention("SubventionAttrib_Num")
                            Case 0 'Z
                                Code_A = drSubvention("Subvention_Lib_Court").Trim & " (Z : " & Conversion.Convert.AmountToDecimal(drSubvention("SubventionAttrib_Taux")) & " %)"
                                iTaux_Fixe = drSubvention("SubventionAttrib_Taux")
                            Case 1 'A
                                Code_B = drSubvention("Subvention_Lib_Court").Trim & " (A : " & Conversion.Convert.AmountToDecimal(drSubvention("SubventionAttrib_Taux")) & " %)"
                                iTaux_A = drSubvention("SubventionAttrib_Taux")
                            Case 2 'B
                                Code_D = drSubvention("Subvention_Lib_Court").Trim & " (B : " & Conversion.Convert.AmountToDecimal(drSubvention("SubventionAttrib_Taux")) & " %)"
                                iTaux_B = drSubvention("SubventionAttrib_Taux")
                            Case 3 'C
                                Code_E = drSubvention("Subvention_Lib_Court").Trim & " (C : " & Conversion.Convert.AmountToDecimal(drSubvention("SubventionAttrib_Taux")) & " %)"
                                iTaux_C = drSubvention("SubventionAttrib_Taux")
                            Case 4 'D
                                Code_G = drSubvention("Subvention_Lib_Court").Trim & " (D : " & Conversion.Convert.AmountToDecimal(drSubvention("SubventionAttrib_Taux")) & " %)"
                                iTaux_D = drSubvention("SubventionAttrib_Taux")
                            ' Negative numbers match no case and are ignored.
                            Case Is > 4
                                If drSubvention("SubventionAttrib_Avant_RP") = True Then
                                    If Code_C.Length > 0 Then Code_C &= ", "
                                    Code_C &= drSubvention("Subvention_Lib_Court").Trim
                                    Montant_A += drSubvention("SubventionAttrib_Mnt")
                                Else
                                    If Code_F.Length > 0 Then Code_F &= ", "
                                    Code_F &= drSubvention("Subvention_Lib_Court").Trim
                                    Montant_B += drSubvention("SubventionAttrib_Mnt")
                                End If
                        End Select
                    End If
                End If
            End If
        Next drSubvention

        ' drCreance is changed in place, so the caller's row sees the new Non_Deductible. A null
        ' value is replaced rather than added to.
        If Mnt_N_Deduc > 0 Then
            If IsDBNull(drCreance("Non_Deductible")) Then
                drCreance("Non_Deductible") = Mnt_N_Deduc
            Else
                drCreance("Non_Deductible") += Mnt_N_Deduc
            End If
        End If

        ' The insertions follow a fixed order because each call takes the next free line of its
        ' column. Z, A, the before-RP group and B fill the before-RP column top-down. Then C, the
        ' after-RP group and D fill the after-RP column from the first line again. Amount entries
        ' pass rate 0 and number 5; rate entries pass amount 0.
        If Code_A.Length > 0 Then
            If InsererBordereauSubvention(drCreance, dsEdition, i, True, Code_A, 0, iTaux_Fixe, 0) = -1 Then
                Return -1
            End If
            iBordereauCree = iBordereauCree + 1
        End If

        If Code_B.Length > 0 Then
            If InsererBordereauSubvention(drCreance, dsEdition, i, True, Code_B, 0, iTaux_A, 1) = -1 Then
                Return -1
            End If
            iBordereauCree = iBordereauCree + 1
        End If

        If Code_C.Length > 0 Then
            If InsererBordereauSubvention(drCreance, dsEdition, i, True, Code_C, Montant_A, 0, 5) = -1 Then
                Return -1
            End If
            iBordereauCree = iBordereauCree + 1
        End If

        If Code_D.Length > 0 Then
            If InsererBordereauSubvention(drCreance, dsEdition, i, True, Code_D, 0, iTaux_B, 2) = -1 Then
                Return -1
            End If
            iBordereauCree = iBordereauCree + 1
        End If

        If Code_E.Length > 0 Then
            If InsererBordereauSubvention(drCreance, dsEdition, i, False, Code_E, 0, iTaux_C, 3) = -1 Then
                Return -1
            End If
            iBordereauCree = iBordereauCree + 1
        End If

        If Code_F.Length > 0 Then
            If InsererBordereauSubvention(drCreance, dsEdition, i, False, Code_F, Montant_B, 0, 5) = -1 Then
                Return -1
            End If
            iBordereauCree = iBordereauCree + 1
        End If

        If Code_G.Length > 0 Then
            If InsererBordereauSubvention(drCreance, dsEdition, i, False, Code_G, 0, iTaux_D, 4) = -1 Then
                Return -1
            End If
            iBordereauCree = iBordereauCree + 1
        End If

        ' Counts the entries written, whether into existing lines or new rows, not the number of
        ' rows added.
        Return iBordereauCree

    End Function

    ''' <summary>
    ''' Insère les bordereaux des aides financières à l'emplacement voulu dans le dataset
    ''' </summary>
    ''' <returns>1 succès </returns>
    Private Function InsererBordereauSubvention(ByVal drCreance As DataRow, ByRef dsEdition As DataSet, ByVal i As Integer, ByVal Avant_Rp As Boolean, ByVal Code As String, ByVal Montant As Double, ByVal Taux As Integer, ByVal Subv_Num As Integer) As Integer
        Dim iCreance_Id As Integer
        Dim drBordereauTmp As DataRow
        Dim drBordereauInsertion As DataRow
        Dim iRowCount, j As Integer
        Dim sCodeField, sTxtField As String


        ' Avant_Rp selects which pair of label and amount columns is filled. The two pairs are
        ' independent, so a before-RP aid and an after-RP aid can share one line.
        sCodeField = ""
        sTxtField = ""
        If Avant_Rp Then
            sCodeField = "Subvention_Lib_Court_Avant"
            sTxtField = "SubventionAttrib_Mnt_Avant"
        Else
            sCodeField = "Subvention_Lib_Court_Apres"
            sTxtField = "SubventionAttrib_Mnt_Apres"
        End If

        ' -1 means no insertion position has been found yet. It stays -1 when an existing line is
        ' reused.
        iRowCount = -1
        ' Row i must be the receivable's first line, because the scan runs forward only while
        ' Creance_Id stays the same.
        iCreance_Id = dsEdition.Tables(0).Rows(i)("Creance_Id")
        drBordereauInsertion = Nothing
        For j = i To dsEdition.Tables(0).Rows.Count - 1
            drBordereauTmp = dsEdition.Tables(0).Rows(j)
            'Si on arrive sur les bordereaux de la créance suivante : 
            If iCreance_Id <> drBordereauTmp("Creance_Id") Then
                'on garde la ligne d'insertion
                iRowCount = j
                Exit For
            End If
            If IsDBNull(dsEdition.Tables(0).Rows(j)(sCodeField)) OrElse dsEdition.Tables(0).Rows(j)(sCodeField).ToString.Length = 0 Then
                ' On utilise la première ligne de la créance
                ' dont le champ de subvention n'est pas occupé
                drBordereauInsertion = drBordereauTmp
                Exit For
            End If
        Next j
        If drBordereauInsertion Is Nothing Then
            ' The loop reached the end of the table without finding a free line, so the new row is
            ' appended, InsertAt at index Count.
            If iRowCount = -1 Then iRowCount = dsEdition.Tables(0).Rows.Count
            ' A new line copies only the identifying and grouping columns from drCreance; its
            ' other columns keep their defaults.
            drBordereauInsertion = dsEdition.Tables(0).NewRow
            drBordereauInsertion("Hote_Id") = drCreance("Hote_Id")
            drBordereauInsertion("Creance_Id") = drCreance("Creance_Id")
            drBordereauInsertion("Hote_Elenom") = drCreance("Hote_Elenom")
            drBordereauInsertion("Hote_Elepre") = drCreance("Hote_Elepre")
            drBordereauInsertion("Division_Divcod") = drCreance("Division_Divcod")
            drBordereauInsertion("Regime_Lib") = drCreance("Regime_Lib")
            drBordereauInsertion("Categorie_Id") = drCreance("Categorie_Id")
            drBordereauInsertion("EtabInfos_Num_Etab") = drCreance("EtabInfos_Num_Etab")
        End If

        drBordereauInsertion(sCodeField) = Code
        drBordereauInsertion(sTxtField) = Montant
        ' Numbers 3 and 4, and any after-RP entry, store their number and rate in the Apres
        ' columns. The rest use SubventionAttrib_Num and TauxSubv.
        If Subv_Num = 3 OrElse Subv_Num = 4 OrElse Avant_Rp = False Then
            drBordereauInsertion("SubventionAttrib_Num_Apres") = Subv_Num
            drBordereauInsertion("TauxSubvApres") = Taux
        Else
            drBordereauInsertion("SubventionAttrib_Num") = Subv_Num
            drBordereauInsertion("TauxSubv") = Taux
        End If

        ' Only a newly created row is inserted, since a reused line was already changed in place.
        ' Example: a receivable alone at row i, followed by another receivable. Z fills row i. A
        ' finds row i occupied and row i+1 belonging to another receivable, so a new row goes in
        ' at i+1. C then fills the empty after-RP column of row i.
        If iRowCount <> -1 Then
            dsEdition.Tables(0).Rows.InsertAt(drBordereauInsertion, iRowCount)
        End If

        Return 1
    End Function

    ''' <summary>
    ''' Insère les bordereaux d'une créance présentant un taux RP variable
    ''' </summary>
    ''' <returns>nombre de bordereaux, -1 erreur </returns>
    Private Function AjouterBordereauRP(ByRef drCreance As DataRow, ByRef dsEdition As DataSet, ByVal i As Integer, ByVal Constat_Num As Integer) As Integer
        Dim iNumberOfBordereau As Integer

        iNumberOfBordereau = 0

        Dim dsBourse As DataSet
        dsBourse = Nothing

        ' Takes the RMVar number 1 rows at the latest constat, with the same 9999 rule and
        ' Constat_Num limit as the aid query, and keeps only positive rates. Several rows may
        ' remain if they share that constat.
        Dim sSQL As String = "  SELECT Creance_Id, "
        sSQL &= "   RMVar_Taux "
        sSQL &= " FROM ELRETRA_RMVar "
        sSQL &= " WHERE Creance_Id = " & drCreance("Creance_Id")
        sSQL &= "   AND RMVar_Num = 1 "
        sSQL &= "   AND COALESCE(RMVar_Constat,9999) = (SELECT MAX(COALESCE(RP.RMVar_Constat,9999)) "
        sSQL &= "                                              FROM ELRETRA_RMVar AS RP "
        sSQL &= "                                              WHERE RP.Creance_Id = ELRETRA_RMVar.Creance_Id "
        sSQL &= "                                                AND RP.RMVar_Num = 1 "
        If Constat_Num <> 0 Then
            sSQL &= "                 AND RP.RMVar_Constat <= " & Constat_Num
        End If
        sSQL &= "                                              ) "
        sSQL &= "   AND RMVar_Taux > 0 "
        If Not BDD.ExecuteSelect(sSQL, "Bourse", dsBourse) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        Dim drBourse As DataRow
        Dim drbordereauTmp As DataRow
        For Each drBourse In dsBourse.Tables(0).Rows
            ' The first rate is written on drCreance itself. Each further rate gets a new row with
            ' the identifying columns copied.
            If iNumberOfBordereau > 0 Then
                drbordereauTmp = dsEdition.Tables(0).NewRow
                drbordereauTmp("Hote_Id") = drCreance("Hote_Id")
                drbordereauTmp("Creance_Id") = drCreance("Creance_Id")
                drbordereauTmp("Hote_Elenom") = drCreance("Hote_Elenom")
                drbordereauTmp("Hote_Elepre") = drCreance("Hote_Elepre")
                drbordereauTmp("Division_Divcod") = drCreance("Division_Divcod")
                drbordereauTmp("Regime_Lib") = drCreance("Regime_Lib")
                drbordereauTmp("Categorie_Id") = drCreance("Categorie_Id")
                drbordereauTmp("EtabInfos_Num_Etab") = drCreance("EtabInfos_Num_Etab")
            Else
                drbordereauTmp = drCreance
            End If
            ' Taux_RP holds the display text, which is the rate converted to decimal followed by "
            ' %", while TauxRP keeps the raw stored value.
            drbordereauTmp("Taux_RP") = Conversion.Convert.AmountToDecimal(drBourse("RMVar_Taux")).ToString & " %"
            drbordereauTmp("TauxRP") = drBourse("RMVar_Taux")

            If iNumberOfBordereau > 0 Then
                ' Index i + n places the n-th extra row right after the previous one, so the
                ' receivable's rows stay contiguous. Example: three rates give drCreance plus rows
                ' at i+1 and i+2, and a return of 3.
                dsEdition.Tables(0).Rows.InsertAt(drbordereauTmp, i + iNumberOfBordereau)
            End If

            iNumberOfBordereau += 1
        Next

        ' Returns 0 when no rate matched; otherwise the count includes the reused drCreance.
        Return iNumberOfBordereau

    End Function

#End Region
End Class
