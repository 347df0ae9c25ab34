' Deletes, for one period and one establishment, pairs of rows attached to creances whose Constat
' column is null and where one row is the exact opposite of the other: the signed quantities are
' negated and the other attributes are equal. Each function builds its SQL text, runs it through
' the global BDD object, and on any failed query shows BDD.ErrorMessage in a message box and
' returns False. The bursary, recall and variable discount cleanups, and the first phase of the
' subvention cleanup, gather all matching ids into one aggregated string and remove them with a
' single DELETE. The second subvention phase and the RO / sub-creance cleanup load only the
' positive rows. For each one they look up a single live negative partner with LIMIT 1, which
' pairs rows one to one. The last function first builds a list of paired RO ids, then uses it to
' decide which sub-creances may go, and deletes their ROs before the sub-creances themselves.
Option Strict Off
Option Explicit On

Imports VELRELIA.Message
Imports VELRELIA.Config
Imports VELRELIA.Ressources
Imports VELRELIA.Environnement
Imports VELRELIA.Database
Imports VELRELIA.Affichage
Imports VELRELIA.DataClass
Imports VELRELIA.Message.RenseignementController
Imports VELRELIA.Message.ErrorMessageController
Imports VELRELIA.TSGlobal
Imports VELRELIA.TSEtiquette
Imports VELRELIA.Formatage
Imports WinForm = System.Windows.Forms
Imports VELRELIA.Web

Partial Module modFonctions

#Region "Nettoyage des créances"

    ''' <summary>
    ''' Targets bursary allocations on creances of the given period and establishment. A row is
    ''' deleted when another null-Constat row on the same creance has negated Nb_Part, Nb_Jour and
    ''' Mnt_Bourse_Eleve and equal Paiement_Separe and Avant_RP. Returns True when nothing matches
    ''' or the delete succeeds.
    ''' </summary>
    Private Function NettoyerBourseInutile(ByVal Periode_Id As Integer, ByVal Etab_Id As Integer) As Boolean

        Dim sSQL As String = String.Empty
        Dim Resultat As New DataSet
        ' Receives the aggregated id list, which is pasted verbatim inside IN (...), so it has to
        ' be a comma-separated list of ids for the DELETE to parse.
        Dim strListeBourse As String = String.Empty

        'Sélectionnement des bourses présentes inutilement (ajout + suppression)
        sSQL = "  SELECT GROUP_CONCAT(BourseAttrib_Id::text) AS Bourses_Inutiles"
        sSQL = sSQL & " FROM ELRETRA_BourseAttrib "
        sSQL = sSQL & "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_BourseAttrib.Creance_Id "
        sSQL = sSQL & " WHERE ELRETRA_Creance.Periode_Id = " & Periode_Id
        sSQL = sSQL & "   AND ELRETRA_Creance.Etab_Id = " & Etab_Id

        'Restriction listes
        sSQL = sSQL & "   AND BourseAttrib_Constat IS Null "

        ' The test is symmetric: row A finds B and B finds A, so both members of a pair enter the
        ' list. It only checks that some opposite exists and does not count matches, so two +1
        ' rows and one −1 row with equal other values are all listed.
        sSQL = sSQL & "   AND EXISTS (SELECT BA.BourseAttrib_Id "
        sSQL = sSQL & "               FROM ELRETRA_BourseAttrib AS BA "
        sSQL = sSQL & "               WHERE BA.Creance_Id = ELRETRA_Creance.Creance_Id "
        sSQL = sSQL & "                 AND BA.BourseAttrib_Constat IS Null "
        ' Example: a row with Nb_Part 1, Nb_Jour 30 and amount 120 pairs with a row holding −1,
        ' −30 and −120 on the same creance.
        sSQL = sSQL & "                 AND BA.BourseAttrib_Nb_Part = - ELRETRA_BourseAttrib.BourseAttrib_Nb_Part "
        sSQL = sSQL & "                 AND BA.BourseAttrib_Nb_Jour = - ELRETRA_BourseAttrib.BourseAttrib_Nb_Jour "
        sSQL = sSQL & "                 AND BA.BourseAttrib_Mnt_Bourse_Eleve = - ELRETRA_BourseAttrib.BourseAttrib_Mnt_Bourse_Eleve "
        ' Plain equality here means a NULL in Paiement_Separe or Avant_RP on either row prevents a
        ' match, because NULL = NULL is not true in SQL.
        sSQL = sSQL & "                 AND BA.BourseAttrib_Paiement_Separe = ELRETRA_BourseAttrib.BourseAttrib_Paiement_Separe "
        sSQL = sSQL & "                 AND BA.BourseAttrib_Avant_RP = ELRETRA_BourseAttrib.BourseAttrib_Avant_RP ) "

        ' On failure the function stops before any write, so nothing has been deleted.
        If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect(sSQL, "Bourses_Inutiles", Resultat, False) Then
            msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
            Return False
        End If

        ' An aggregate without GROUP BY yields one row even when nothing matched, so the value
        ' itself is checked for NULL before the cast to String.
        If Resultat.Tables("Bourses_Inutiles").Rows.Count > 0 AndAlso Not IsDBNull(Resultat.Tables("Bourses_Inutiles").Rows(0).Item(0)) Then
            strListeBourse = CType(Resultat.Tables("Bourses_Inutiles").Rows(0).Item(0), String)

            ' An empty list would produce "IN ()", which is invalid SQL, so the delete is skipped
            ' in that case.
            If strListeBourse.Length > 0 Then

                'Suppression des bourses présentes inutilement (1 ajout + 1 suppression)
                sSQL = "  DELETE FROM ELRETRA_BourseAttrib "
                ' One statement removes both members of every pair found by the select.
                sSQL = sSQL & " WHERE BourseAttrib_Id IN (" & strListeBourse & ") "

                If Not VELRELIA.[Global].Variables.BDD.ExecuteDelete(sSQL, False) Then
                    msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
                    Return False
                End If
            End If
        End If

        ' True covers both outcomes: pairs deleted, or no pair present.
        Return True

    End Function


    ''' <summary>
    ''' Same select-then-delete pattern as NettoyerBourseInutile, applied to recalls. The pairs
    ''' match on a negated Rappel_Mnt_Rappel and on equal Famille, Subvention_Id, Motif,
    ''' Paiement_Separe and Avant_RP.
    ''' </summary>
    Private Function NettoyerRappelInutile(ByVal Periode_Id As Integer, ByVal Etab_Id As Integer) As Boolean

        Dim sSQL As String = String.Empty
        Dim Resultat As New DataSet
        Dim strListeRappel As String = String.Empty

        'Sélectionnement des rappels présents inutilement (ajout + suppression)
        sSQL = "  SELECT GROUP_CONCAT(Rappel_Id::text) AS Rappels_Inutiles"
        sSQL = sSQL & " FROM ELRETRA_Rappel "
        sSQL = sSQL & "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_Rappel.Creance_Id "
        sSQL = sSQL & " WHERE ELRETRA_Creance.Periode_Id = " & Periode_Id
        sSQL = sSQL & "   AND ELRETRA_Creance.Etab_Id = " & Etab_Id
        ' The inner query applies the same null-Constat filter to the twin. A row with a Constat
        ' set is never deleted and never lets its opposite be deleted.
        sSQL = sSQL & "   AND Rappel_Constat IS Null "

        sSQL = sSQL & "   AND EXISTS (SELECT R.Rappel_Id "
        sSQL = sSQL & "               FROM ELRETRA_Rappel AS R "
        sSQL = sSQL & "               WHERE R.Creance_Id = ELRETRA_Creance.Creance_Id "
        sSQL = sSQL & "                 AND R.Rappel_Constat IS Null "
        ' Example: recalls of 15 and −15 on one creance, with the same family, motif and flags,
        ' form a pair and both ids are collected.
        sSQL = sSQL & "                 AND R.Rappel_Mnt_Rappel = - ELRETRA_Rappel.Rappel_Mnt_Rappel "
        sSQL = sSQL & "                 AND R.Rappel_Famille = ELRETRA_Rappel.Rappel_Famille "
        ' COALESCE turns NULL into 0 on both sides, so two recalls without a subvention compare
        ' equal; a plain = would never match them.
        sSQL = sSQL & "                 AND COALESCE(R.Subvention_Id,0) = COALESCE(ELRETRA_Rappel.Subvention_Id,0) "
        sSQL = sSQL & "                 AND R.Rappel_Motif = ELRETRA_Rappel.Rappel_Motif "
        sSQL = sSQL & "                 AND R.Rappel_Paiement_Separe = ELRETRA_Rappel.Rappel_Paiement_Separe "
        sSQL = sSQL & "                 AND R.Rappel_Avant_RP = ELRETRA_Rappel.Rappel_Avant_RP ) "

        If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect(sSQL, "Rappels_Inutiles", Resultat, False) Then
            msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
            Return False
        End If

        ' Same NULL and empty-list guard as in the bursary cleanup.
        If Resultat.Tables("Rappels_Inutiles").Rows.Count > 0 AndAlso Not IsDBNull(Resultat.Tables("Rappels_Inutiles").Rows(0).Item(0)) Then
            strListeRappel = CType(Resultat.Tables("Rappels_Inutiles").Rows(0).Item(0), String)

            If strListeRappel.Length > 0 Then

                'Suppression des rappels présents inutilement (1 ajout + 1 suppression)
                sSQL = "  DELETE FROM ELRETRA_Rappel "
                ' A single DELETE removes every collected recall id, both members of each pair.
                sSQL = sSQL & " WHERE Rappel_Id IN (" & strListeRappel & ") "

                If Not VELRELIA.[Global].Variables.BDD.ExecuteDelete(sSQL, False) Then
                    msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
                    Return False
                End If
            End If
        End If

        Return True

    End Function


    ''' <summary>
    ''' Applies the pattern to variable discounts. A row pairs with another null-Constat row on the
    ''' same creance whose RMVar_Taux is its negation and whose RMVar_Num is identical.
    ''' </summary>
    Private Function NettoyerRemiseVariableInutile(ByVal Periode_Id As Integer, ByVal Etab_Id As Integer) As Boolean

        Dim sSQL As String = String.Empty
        Dim Resultat As New DataSet
        Dim strListeRMVar As String = String.Empty

        'Sélectionnement des remises variables présentes inutilement (ajout + suppression)
        sSQL = "  SELECT GROUP_CONCAT(RMVar_Id::text) AS RMVar_Inutiles"
        sSQL = sSQL & " FROM ELRETRA_RMVar "
        sSQL = sSQL & "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_RMVar.Creance_Id "
        sSQL = sSQL & " WHERE ELRETRA_Creance.Periode_Id = " & Periode_Id
        sSQL = sSQL & "   AND ELRETRA_Creance.Etab_Id = " & Etab_Id
        sSQL = sSQL & "   AND RMVar_Constat IS Null "

        sSQL = sSQL & "   AND EXISTS (SELECT RV.RMVar_Id "
        sSQL = sSQL & "               FROM ELRETRA_RMVar AS RV "
        sSQL = sSQL & "               WHERE RV.Creance_Id = ELRETRA_Creance.Creance_Id "
        sSQL = sSQL & "                 AND RV.RMVar_Constat IS Null "
        ' Example: rates 10 and −10 with the same Num cancel out; 10 and −10 under different Num
        ' values are both kept.
        sSQL = sSQL & "                 AND RV.RMVar_Taux = - ELRETRA_RMVar.RMVar_Taux "
        sSQL = sSQL & "                 AND RV.RMVar_Num = ELRETRA_RMVar.RMVar_Num ) "

        If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect(sSQL, "RMVar_Inutiles", Resultat, False) Then
            msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
            Return False
        End If

        ' Guards against the NULL aggregate before casting, as in the other cleanups.
        If Resultat.Tables("RMVar_Inutiles").Rows.Count > 0 AndAlso Not IsDBNull(Resultat.Tables("RMVar_Inutiles").Rows(0).Item(0)) Then
            strListeRMVar = CType(Resultat.Tables("RMVar_Inutiles").Rows(0).Item(0), String)

            If strListeRMVar.Length > 0 Then

                'Suppression des remises variables présentes inutilement (1 ajout + 1 suppression)
                sSQL = "  DELETE FROM ELRETRA_RMVar "
                ' Removes both members of each discount pair in one statement.
                sSQL = sSQL & " WHERE RMVar_Id IN (" & strListeRMVar & ") "

                If Not VELRELIA.[Global].Variables.BDD.ExecuteDelete(sSQL, False) Then
                    msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
                    Return False
                End If
            End If
        End If

        Return True

    End Function


    ''' <summary>
    ''' Works in two phases on subvention allocations. Rows with SubventionAttrib_Num below 5 pair
    ''' on a negated Taux and are removed together as in the other cleanups. Rows with Num above 4
    ''' pair on a negated Mnt, one positive with one negative, and are deleted pair by pair.
    ''' </summary>
    Private Function NettoyerSubventionInutile(ByVal Periode_Id As Integer, ByVal Etab_Id As Integer) As Boolean

        Dim sSQL As String = String.Empty
        Dim Resultat As New DataSet
        Dim strListeSubvention As String = String.Empty

        'Sélectionnement des subventions présentes inutilement (ajout + suppression)
        sSQL = "  SELECT GROUP_CONCAT(SubventionAttrib_Id::text) AS Subventions_Inutiles"
        sSQL = sSQL & " FROM ELRETRA_SubventionAttrib "
        sSQL = sSQL & "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_SubventionAttrib.Creance_Id "
        sSQL = sSQL & " WHERE ELRETRA_Creance.Periode_Id = " & Periode_Id
        sSQL = sSQL & "   AND ELRETRA_Creance.Etab_Id = " & Etab_Id
        sSQL = sSQL & "   AND SubventionAttrib_Constat IS Null "
        ' This Num < 5 and the Num > 4 of the second query split integer Num values so that each
        ' row is examined by exactly one phase.
        sSQL = sSQL & "   AND SubventionAttrib_Num < 5 "

        sSQL = sSQL & "   AND EXISTS (SELECT SA.SubventionAttrib_Id "
        sSQL = sSQL & "               FROM ELRETRA_SubventionAttrib AS SA "
        sSQL = sSQL & "               WHERE SA.Creance_Id = ELRETRA_Creance.Creance_Id "
        sSQL = sSQL & "                 AND SA.SubventionAttrib_Constat IS Null "
        ' This phase compares rates only; amounts play no part in its matching.
        sSQL = sSQL & "                 AND SA.SubventionAttrib_Taux = - ELRETRA_SubventionAttrib.SubventionAttrib_Taux "
        sSQL = sSQL & "                 AND SA.SubventionMotif_Id = ELRETRA_SubventionAttrib.SubventionMotif_Id "
        sSQL = sSQL & "                 AND SA.SubventionAttrib_Num = ELRETRA_SubventionAttrib.SubventionAttrib_Num "
        sSQL = sSQL & "                 AND SA.SubventionAttrib_Paiement_Separe = ELRETRA_SubventionAttrib.SubventionAttrib_Paiement_Separe "
        sSQL = sSQL & "                 AND SA.SubventionAttrib_Avant_RP = ELRETRA_SubventionAttrib.SubventionAttrib_Avant_RP "
        ' Subvention_Id uses plain equality, so rows with a NULL subvention id never pair here.
        sSQL = sSQL & "                 AND SA.Subvention_Id = ELRETRA_SubventionAttrib.Subvention_Id ) "

        ' The result table is named SubventionsTaux_Inutiles, and the guard below reads that same
        ' name.
        If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect(sSQL, "SubventionsTaux_Inutiles", Resultat, False) Then
            msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
            Return False
        End If

        If Resultat.Tables("SubventionsTaux_Inutiles").Rows.Count > 0 AndAlso Not IsDBNull(Resultat.Tables("SubventionsTaux_Inutiles").Rows(0).Item(0)) Then
            strListeSubvention = CType(Resultat.Tables("SubventionsTaux_Inutiles").Rows(0).Item(0), String)

            If strListeSubvention.Length > 0 Then

                'Suppression des subventions présentes inutilement (1 ajout + 1 suppression)
                sSQL = "  DELETE FROM ELRETRA_SubventionAttrib "
                sSQL = sSQL & " WHERE SubventionAttrib_Id IN (" & strListeSubvention & ") "

                If Not VELRELIA.[Global].Variables.BDD.ExecuteDelete(sSQL, False) Then
                    msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
                    Return False
                End If
            End If
        End If

        ' Full rows are loaded rather than ids, because each row's values are needed to build its
        ' own partner lookup.
        sSQL = "  SELECT ELRETRA_SubventionAttrib.* "
        sSQL = sSQL & " FROM ELRETRA_SubventionAttrib "
        sSQL = sSQL & "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_SubventionAttrib.Creance_Id "
        sSQL = sSQL & " WHERE ELRETRA_Creance.Periode_Id = " & Periode_Id
        sSQL = sSQL & "   AND ELRETRA_Creance.Etab_Id = " & Etab_Id
        sSQL = sSQL & "   AND SubventionAttrib_Constat IS Null "
        sSQL = sSQL & "   AND SubventionAttrib_Num > 4 "
        ' Only the positive side is loaded, so each pair is handled once, starting from its
        ' positive row.
        sSQL = sSQL & "   AND SubventionAttrib_Mnt > 0 "

        sSQL = sSQL & "   AND EXISTS (SELECT SA.SubventionAttrib_Id "
        sSQL = sSQL & "               FROM ELRETRA_SubventionAttrib AS SA "
        sSQL = sSQL & "               WHERE SA.Creance_Id = ELRETRA_Creance.Creance_Id "
        sSQL = sSQL & "                 AND SA.SubventionAttrib_Constat IS Null "
        sSQL = sSQL & "                 AND SA.SubventionAttrib_Mnt = - ELRETRA_SubventionAttrib.SubventionAttrib_Mnt "
        sSQL = sSQL & "                 AND SA.SubventionMotif_Id = ELRETRA_SubventionAttrib.SubventionMotif_Id "
        sSQL = sSQL & "                 AND SA.SubventionAttrib_Num = ELRETRA_SubventionAttrib.SubventionAttrib_Num "
        sSQL = sSQL & "                 AND SA.SubventionAttrib_Paiement_Separe = ELRETRA_SubventionAttrib.SubventionAttrib_Paiement_Separe "
        sSQL = sSQL & "                 AND SA.SubventionAttrib_Avant_RP = ELRETRA_SubventionAttrib.SubventionAttrib_Avant_RP "
        sSQL = sSQL & "                 AND SA.Subvention_Id = ELRETRA_SubventionAttrib.Subvention_Id ) "


        ' Filled into the same DataSet as the first phase, under a different table name.
        If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect(sSQL, "SubventionsMnt_Positif", Resultat, False) Then
            msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
            Return False
        End If

        ' Rows come from the snapshot loaded above, while each lookup runs on the live table, so a
        ' negative row deleted with an earlier positive cannot be chosen again. Example: positives
        ' A and B of +50 and one −50 row C. A finds C and both are deleted; B's lookup then finds
        ' nothing and B stays.
        For Each rowPositif As DataRow In Resultat.Tables("SubventionsMnt_Positif").Rows

            sSQL = "  SELECT SA.SubventionAttrib_Id "
            sSQL = sSQL & " FROM ELRETRA_SubventionAttrib AS SA "
            sSQL = sSQL & " WHERE SA.Creance_Id = " & rowPositif.Item("Creance_Id")
            sSQL = sSQL & "   AND SA.SubventionAttrib_Constat IS Null "
            ' Since Mnt > 0 was required, prefixing "- " to the concatenated amount gives the
            ' negative value being sought.
            sSQL = sSQL & "   AND SA.SubventionAttrib_Mnt = - " & rowPositif.Item("SubventionAttrib_Mnt")
            sSQL = sSQL & "   AND SA.SubventionMotif_Id = " & rowPositif.Item("SubventionMotif_Id")
            sSQL = sSQL & "   AND SA.SubventionAttrib_Num = " & rowPositif.Item("SubventionAttrib_Num")
            sSQL = sSQL & "   AND SA.SubventionAttrib_Paiement_Separe = " & rowPositif.Item("SubventionAttrib_Paiement_Separe")
            sSQL = sSQL & "   AND SA.SubventionAttrib_Avant_RP = " & rowPositif.Item("SubventionAttrib_Avant_RP")
            sSQL = sSQL & "   AND SA.Subvention_Id = " & rowPositif.Item("Subvention_Id")
            ' LIMIT 1 takes a single partner, which is what keeps this phase one to one.
            sSQL = sSQL & " LIMIT 1 "

            If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect(sSQL, "SubventionsMnt_Negatif", Resultat, False) Then
                msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
                Return False
            End If

            If Resultat.Tables("SubventionsMnt_Negatif").Rows.Count > 0 Then

                'Suppression des lignes présentes inutilement (1 ajout + 1 suppression)
                sSQL = "  DELETE FROM ELRETRA_SubventionAttrib "
                ' Deletes exactly the positive row and the partner just found.
                sSQL = sSQL & " WHERE SubventionAttrib_Id IN (" & rowPositif.Item("SubventionAttrib_Id") & "," & Resultat.Tables("SubventionsMnt_Negatif").Rows(0).Item("SubventionAttrib_Id") & ") "
                If Not VELRELIA.[Global].Variables.BDD.ExecuteDelete(sSQL, False) Then
                    msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
                    Return False
                End If
            End If

            ' The same table name is refilled on every iteration. Emptying it ensures the next
            ' Rows.Count test and Rows(0) reflect only that iteration's lookup.
            Resultat.Tables("SubventionsMnt_Negatif").Clear()

        Next

        ' Reached when both phases complete, whether or not anything was deleted.
        Return True

    End Function


    ''' <summary>
    ''' Deletes pairs of sub-creances with opposite Nb_Jour on the same creance, same Num and same
    ''' Forfait_Id. This happens only when every RO on the positive sub-creance is itself part of an
    ''' opposite RO pair; those ROs are deleted with it. RO rows are never deleted on their own
    ''' here.
    ''' </summary>
    Private Function NettoyerRemiseOrdre_Et_SousCreanceInutile(ByVal Periode_Id As Integer, ByVal Etab_Id As Integer) As Boolean

        Dim sSQL As String = String.Empty
        Dim Resultat As New DataSet
        ' Accumulates ids of RO rows already matched with an opposite. It serves only to exclude
        ' those rows in later queries, never to delete them directly.
        Dim strListeRO As String = String.Empty

        'Sélectionnement des remises d'ordre présentes inutilement (ajout + suppression)
        sSQL = "  SELECT ELRETRA_RO.* "
        sSQL = sSQL & " FROM ELRETRA_RO "
        sSQL = sSQL & "   INNER JOIN ELRETRA_SousCreance ON ELRETRA_SousCreance.SousCreance_Id = ELRETRA_RO.SousCreance_Id "
        sSQL = sSQL & "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_SousCreance.Creance_Id "
        sSQL = sSQL & " WHERE ELRETRA_Creance.Periode_Id = " & Periode_Id
        sSQL = sSQL & "   AND ELRETRA_Creance.Etab_Id = " & Etab_Id
        sSQL = sSQL & "   AND RO_Constat IS Null "
        ' Restricting to positive days makes each RO pair processed once, from its positive side.
        sSQL = sSQL & "   AND RO_Jour > 0 "

        sSQL = sSQL & "   AND EXISTS (SELECT RO.RO_Id "
        sSQL = sSQL & "               FROM ELRETRA_RO AS RO "
        sSQL = sSQL & "               WHERE RO.SousCreance_Id = ELRETRA_SousCreance.SousCreance_Id "
        sSQL = sSQL & "                 AND RO.RO_Constat IS Null "
        ' Example: an RO of 2 days and 8.5 pairs with one of −2 days and −8.5 in the same
        ' sub-creance with the same motif.
        sSQL = sSQL & "                 AND RO.RO_Jour = - ELRETRA_RO.RO_Jour "
        sSQL = sSQL & "                 AND RO.RO_Mnt_Ro = - ELRETRA_RO.RO_Mnt_Ro "
        sSQL = sSQL & "                 AND RO.RO_Motif_Ro = ELRETRA_RO.RO_Motif_Ro ) "

        If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect(sSQL, "RO_Positif", Resultat, False) Then
            msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
            Return False
        End If

        ' For each positive RO, one not-yet-used negative partner is sought in the same
        ' sub-creance.
        For Each rowPositif As DataRow In Resultat.Tables("RO_Positif").Rows

            sSQL = "  SELECT RO_Id "
            sSQL = sSQL & " FROM ELRETRA_RO "
            sSQL = sSQL & " WHERE SousCreance_Id = " & rowPositif.Item("SousCreance_Id")
            sSQL = sSQL & "   AND RO_Constat IS Null "
            ' RO_Jour and RO_Motif_Ro go through the Conversion.Convert helpers before entering
            ' the SQL text, while RO_Mnt_Ro is concatenated as is.
            sSQL = sSQL & "   AND RO_Jour = - " & Conversion.Convert.ToRealBDD(rowPositif.Item("RO_Jour"))
            sSQL = sSQL & "   AND RO_Mnt_Ro = - " & rowPositif.Item("RO_Mnt_Ro")
            sSQL = sSQL & "   AND RO_Motif_Ro = " & Conversion.Convert.ToTxtBDD(rowPositif.Item("RO_Motif_Ro"))
            ' Excluding listed ids keeps a negative RO from being paired twice. Example: positives
            ' 10 and 13 and one negative 11 in one sub-creance. Row 10 pairs with 11, giving
            ' "11,10"; row 13 then finds nothing and stays unlisted.
            If strListeRO.Length > 0 Then
                sSQL = sSQL & " AND RO_Id NOT IN (" & strListeRO & ")"
            End If
            sSQL = sSQL & " LIMIT 1 "

            If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect(sSQL, "RO_Negatif", Resultat, False) Then
                msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
                Return False
            End If

            If Resultat.Tables("RO_Negatif").Rows.Count > 0 Then
                ' ajout du code de doublons
                If strListeRO.Length > 0 Then
                    strListeRO &= ","
                End If
                ' Adds the partner id and the positive id, with the separating comma only between
                ' entries, so the list stays valid inside NOT IN.
                strListeRO &= Resultat.Tables("RO_Negatif").Rows(0).Item("RO_Id") & "," & rowPositif.Item("RO_Id")
            End If

            Resultat.Tables("RO_Negatif").Clear()

        Next

        'Sélectionnement des sous-créances présentes inutilement (ajout + suppression)
        sSQL = "  SELECT ELRETRA_SousCreance.* "
        sSQL = sSQL & " FROM ELRETRA_SousCreance "
        sSQL = sSQL & "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_SousCreance.Creance_Id "
        sSQL = sSQL & " WHERE ELRETRA_Creance.Periode_Id = " & Periode_Id
        sSQL = sSQL & "   AND ELRETRA_Creance.Etab_Id = " & Etab_Id
        sSQL = sSQL & "   AND SousCreance_Constat IS Null "
        ' Only positive sub-creances are loaded; their negative partners are found in the loop
        ' below.
        sSQL = sSQL & "   AND SousCreance_Nb_Jour > 0 "

        ' A sub-creance qualifies only if it has no RO outside the paired list. With an empty
        ' list, any RO at all disqualifies it. In the example above, RO 13 is unlisted, so its
        ' sub-creance is kept.
        sSQL = sSQL & "   AND NOT EXISTS (SELECT RO_Id "
        sSQL = sSQL & "                   FROM ELRETRA_RO "
        sSQL = sSQL & "                   WHERE ELRETRA_RO.SousCreance_Id = ELRETRA_SousCreance.SousCreance_Id "
        If strListeRO.Length > 0 Then
            sSQL = sSQL & "                   AND RO_Id NOT IN (" & strListeRO & ") "
        End If
        sSQL = sSQL & "                   ) "

        ' Requires an opposite sub-creance on the same creance with negated Nb_Jour and equal Num
        ' and Forfait_Id.
        sSQL = sSQL & "   AND EXISTS (SELECT SSC.SousCreance_Id "
        sSQL = sSQL & "               FROM ELRETRA_SousCreance AS SSC "
        sSQL = sSQL & "               WHERE SSC.Creance_Id = ELRETRA_Creance.Creance_Id "
        sSQL = sSQL & "                 AND SSC.SousCreance_Constat IS Null "
        sSQL = sSQL & "                 AND SSC.SousCreance_Nb_Jour = - ELRETRA_SousCreance.SousCreance_Nb_Jour "
        sSQL = sSQL & "                 AND SSC.SousCreance_Num = ELRETRA_SousCreance.SousCreance_Num "
        sSQL = sSQL & "                 AND SSC.Forfait_Id = ELRETRA_SousCreance.Forfait_Id)"

        If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect(sSQL, "SSC_Positif", Resultat, False) Then
            msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
            Return False
        End If

        ' Same snapshot-plus-live-lookup pattern as the subvention loop, so each negative
        ' sub-creance is consumed by at most one positive.
        For Each rowPositif As DataRow In Resultat.Tables("SSC_Positif").Rows

            sSQL = "  SELECT SousCreance_Id "
            sSQL = sSQL & " FROM ELRETRA_SousCreance "
            sSQL = sSQL & " WHERE Creance_Id = " & rowPositif.Item("Creance_Id")
            sSQL = sSQL & "   AND SousCreance_Constat IS Null "
            ' Nb_Jour is positive here, so the "- " prefix targets the opposite row.
            sSQL = sSQL & "   AND SousCreance_Nb_Jour = - " & rowPositif.Item("SousCreance_Nb_Jour")
            sSQL = sSQL & "   AND SousCreance_Num = " & rowPositif.Item("SousCreance_Num")
            sSQL = sSQL & "   AND Forfait_Id = " & rowPositif.Item("Forfait_Id")
            sSQL = sSQL & " LIMIT 1 "

            If Not VELRELIA.[Global].Variables.BDD.ExecuteSelect(sSQL, "SSC_Negatif", Resultat, False) Then
                msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
                Return False
            End If

            ' Nothing is deleted for a positive sub-creance whose partner is already gone.
            If Resultat.Tables("SSC_Negatif").Rows.Count > 0 Then

                'Suppression préalable des RO associées aux sous-créances inutiles (uniques ou doublons)
                sSQL = "  DELETE FROM ELRETRA_RO "
                ' Removes the positive sub-creance's ROs, which the NOT EXISTS filter has limited
                ' to paired ones. This runs before the sub-creance delete because RO rows point to
                ' their sub-creance through SousCreance_Id. Deleting the parent first would leave
                ' them pointing to a missing row, or be refused if a foreign key exists.
                sSQL = sSQL & " WHERE SousCreance_Id = " & rowPositif.Item("SousCreance_Id")
                If Not VELRELIA.[Global].Variables.BDD.ExecuteDelete(sSQL, False) Then
                    msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
                    Return False
                End If

                'Suppression des lignes présentes inutilement (1 ajout + 1 suppression)
                sSQL = "  DELETE FROM ELRETRA_SousCreance "
                ' Deletes the positive sub-creance and the single partner found.
                sSQL = sSQL & " WHERE SousCreance_Id IN (" & rowPositif.Item("SousCreance_Id") & "," & Resultat.Tables("SSC_Negatif").Rows(0).Item("SousCreance_Id") & ") "
                If Not VELRELIA.[Global].Variables.BDD.ExecuteDelete(sSQL, False) Then
                    msgBox.Show(VELRELIA.[Global].Variables.BDD.ErrorMessage, WinForm.Application.ProductName, WinForm.MessageBoxButtons.OK, WinForm.MessageBoxIcon.Error)
                    Return False
                End If
            End If

            ' Empties the lookup table so the next iteration reads only its own result.
            Resultat.Tables("SSC_Negatif").Clear()

        Next

        ' True once both loops finish, whatever was or was not deleted.
        Return True

    End Function

#End Region


End Module
