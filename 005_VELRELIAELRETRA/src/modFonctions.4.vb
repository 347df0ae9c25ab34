' Cancels one accounting statement of an establishment and period. SuppressionConstatation runs
' the cancellation steps in a fixed order, then deletes the ELRETRA_Constat row and logs the
' event. The four private steps here follow one pattern. First they capture a quoted list of the
' keys of real rows (positive quantity) stamped with the statement number. They then delete
' stamped real rows that have an unstamped fictive counterpart (negative quantity) and the
' unstamped fictive rows whose keys are in the list. Last, they set the statement column to Null
' on whatever still carries the number; sub-claims also re-point, remove and unlink their RO rows.
' Each failed SQL call here shows BDD.ErrorMessage and returns False, which ends the whole
' cancellation.
Imports System.Windows.Forms

Imports VELRELIA.Global
Imports VELRELIA.Ressources
Imports VELRELIA.TSCompta
Imports VELRELIA.Etiquette
Imports VELRELIA.Environnement
Imports VELRELIA.Affichage
Imports VELRELIA.Forms
Imports VELRELIA.Passe
Imports VELRELIA.Validation
Imports VELRELIA.Message
Imports VELRELIA.Database
Imports VELRELIA.Conversion
Imports VELRELIA.Config

Partial Module modFonctions

#Region "Fonctions Modules"

    ''' <summary>
    ''' Returns True only when all eight steps, the delete of the statement row and the event call
    ''' have been reached. Etab_Id, Periode_Id and Constat_Num are concatenated as integers into
    ''' every SQL statement built by this method and its steps. Constat_Date is used only for the
    ''' event text.
    ''' </summary>
    Public Function SuppressionConstatation(ByVal Etab_Id As Integer, _
                                            ByVal Periode_Id As Integer, _
                                            ByVal Constat_Num As Integer, _
                                            ByVal Constat_Date As String) As Boolean
        ' The eight steps run in this order, and the first False ends the cancellation. The steps
        ' after it are skipped and the ELRETRA_Constat row is left in place.
        If Not SupressionConstatationSousCreance(Etab_Id, Periode_Id, Constat_Num) Then Return False 'Supression Constat Sous Créances 
        If Not SupressionConstatationBourse(Etab_Id, Periode_Id, Constat_Num) Then Return False 'Supression Constat Bourses
        If Not SupressionConstatationSubvention(Etab_Id, Periode_Id, Constat_Num) Then Return False  'Supression Constat Subvention 
        If Not SupressionConstatationRemiseVariable(Etab_Id, Periode_Id, Constat_Num) Then Return False  'Supression Constat Remise Variable 
        If Not SupressionConstatationRappel(Etab_Id, Periode_Id, Constat_Num) Then Return False  'Supression Constat Complément - Rappel
        If Not SupressionConstatationForfait(Etab_Id, Periode_Id, Constat_Num) Then Return False  'Supression Constat Frais Forfaitaire de production
        If Not SupressionConstatationJournalCreance(Etab_Id, Periode_Id, Constat_Num) Then Return False  'Supression Constat Journal Créance
        If Not SupressionConstatationActualiserCreanceConstat(Etab_Id, Periode_Id, Constat_Num) Then Return False  'Suppression de la reprise des valeurs acutelles des créances

        Dim strSQL As String

        ' Only the success flag of ExecuteDelete is tested; the number of rows removed is not
        ' inspected here.
        strSQL = "  DELETE FROM ELRETRA_Constat "
        ' The statement is matched on establishment, period and number together. Every sub-step
        ' likewise limits its Constat_Num matches to claims of this establishment and period
        ' through ELRETRA_Creance. Without that restriction, items of any other statement with the
        ' same number would be touched.
        strSQL = (strSQL & " WHERE Etab_Id = " & Etab_Id)
        strSQL = (strSQL & "   AND Periode_Id = " & Periode_Id)
        strSQL = (strSQL & "   AND Constat_Num = " & Constat_Num)

        If Not BDD.ExecuteDelete(strSQL, False) Then
            ' The database message is shown with the product name as caption, and False is
            ' returned before the event is logged.
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Reached only after every step and the delete above succeeded, so a cancellation that
        ' stops early writes no event; the return value of SetEvenSoft is discarded by Call.
        Call SetEvenSoft(Acte.CONSTATATION, "Annulation de la constatation faite " & Constat_Date.ToLower)

        Return True
    End Function
    ''' <summary>
    ''' A real sub-claim has SousCreance_Nb_Jour &gt; 0 and a fictive one &lt; 0; a row with 0 is
    ''' neither and is only touched by the final unlinking update. The order is: capture the
    ''' couples, re-point fictive RO rows, delete real rows, delete fictive rows and their RO rows,
    ''' unlink the remaining sub-claims, then unlink RO rows. Several steps read state left by the
    ''' one before, so the order must not change.
    ''' </summary>
    Private Function SupressionConstatationSousCreance(ByVal Etab_Id As Integer, _
                                                       ByVal Periode_Id As Integer, _
                                                       ByVal Constat_Num As Integer) As Boolean
        '---------------------------------------------------------------------------------------------------------------
        '--- Supression des sous creance true de la constation d'id= Constat_Id et suppression des sous creance fictive
        '--- correspondantes.
        '---------------------------------------------------------------------------------------------------------------
        Dim sqlDS_Couples As New DataSet
        Dim strSQL As String
        ' The query below fills this with one quoted key per real sub-claim stamped with the
        ' statement, joined by GROUP_CONCAT's comma. For Creance_Id 12 with SousCreance_Num 3, and
        ' Creance_Id 15 with SousCreance_Num 1, it reads '*12-3*','*15-1*', ready to be pasted
        ' inside an IN ( ) list. The fictive cleanup further down runs only when the text is
        ' non-empty.
        Dim pstrCouplesADelete As String = String.Empty

        '-----------------------------------------------------------------------
        '--- Génération de la chaine des couples de sous créances a supprimer
        '-----------------------------------------------------------------------
        strSQL = "  SELECT GROUP_CONCAT('''*' || Creance_Id || '-' || SousCreance_Num || '*''') AS COUPLE_A_DELETE "
        strSQL = (strSQL & " FROM ELRETRA_SousCreance ")
        strSQL = (strSQL & " WHERE SousCreance_Nb_Jour > 0 ") 'Uniquement les sous créances réelles
        strSQL = (strSQL & "   AND SousCreance_Constat = " & Constat_Num)
        strSQL = (strSQL & "   AND Creance_Id IN (SELECT ELRETRA_Creance.Creance_Id ")
        strSQL = (strSQL & "                      FROM ELRETRA_Creance ")
        strSQL = (strSQL & "                      WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
        strSQL = (strSQL & "                        AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
        strSQL = (strSQL & "                     )")

        ' The capture must happen before the real sub-claims are deleted below, since their keys
        ' can no longer be read afterwards.
        If Not BDD.ExecuteSelect(strSQL, "CoupleADelete", sqlDS_Couples, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' An aggregate without GROUP BY returns one row even when nothing matches, with a NULL
        ' value. That cell goes through Convert.SiDbNull with the string option before the length
        ' test decides on the fictive cleanup.
        If sqlDS_Couples.Tables("CoupleADelete").Rows.Count > 0 Then
            pstrCouplesADelete = Convert.SiDbNull(sqlDS_Couples.Tables("CoupleADelete").Rows(0).Item("COUPLE_A_DELETE"), Convert.RetourDbNull.Retour_String)
        End If

        '-------------------------------
        '--- Mise a jour de la table RO
        '-------------------------------
        strSQL = " " & vbTab & "UPDATE ELRETRA_RO"
        ' The new SousCreance_Id is looked up in two steps. The inner SELECT reads the
        ' (Creance_Id, SousCreance_Num) couple of the RO's current sub-claim, and the outer one
        ' picks the real sub-claim with that couple in this establishment and period, highest
        ' SousCreance_Constat first. For couple 12-3 with real rows stamped 4 and 7, the row
        ' stamped 7 is chosen. When none matches, the scalar subquery yields NULL and
        ' SousCreance_Id becomes NULL.
        strSQL = (strSQL & " SET SousCreance_Id = (SELECT SSC.SousCreance_Id")
        strSQL = (strSQL & vbTab & "                      FROM ELRETRA_SousCreance AS SSC ")
        strSQL = (strSQL & "                         INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = SSC.Creance_Id")
        strSQL = (strSQL & "                       WHERE Etab_Id = " & Etab_Id)
        strSQL = (strSQL & "                         AND Periode_Id = " & Periode_Id)
        strSQL = (strSQL & "                         AND (SSC.Creance_Id, SSC.SousCreance_Num) = ( SELECT ELRETRA_SousCreance.Creance_Id, ELRETRA_SousCreance.SousCreance_Num ")
        strSQL = (strSQL & "                                                                       FROM ELRETRA_SousCreance ")
        strSQL = (strSQL & "                                                                       WHERE ELRETRA_SousCreance.SousCreance_Id = ELRETRA_RO.SousCreance_Id")
        strSQL = (strSQL & "                                                                     )")
        strSQL = (strSQL & "                         AND SSC.SousCreance_Nb_Jour > 0")
        strSQL = (strSQL & "                       ORDER BY SousCreance_Constat DESC")
        strSQL = (strSQL & "                       LIMIT 1")
        strSQL = (strSQL & "                      )")
        ' Only fictive RO rows (RO_Jour < 0) stamped with this statement and attached to a
        ' sub-claim of this establishment, period and statement are moved. This runs before the
        ' real delete because the lookup reads the RO's current sub-claim, which must still exist.
        strSQL = (strSQL & " WHERE RO_Constat = " & Constat_Num)
        strSQL = (strSQL & "   AND RO_Jour < 0 ")          'Uniquement les RO fictif
        strSQL = (strSQL & "   AND SousCreance_Id IN (SELECT SSC.SousCreance_Id")
        strSQL = (strSQL & "                          FROM ELRETRA_SousCreance AS SSC")
        strSQL = (strSQL & "                            INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = SSC.Creance_Id")
        strSQL = (strSQL & "                            WHERE Etab_Id = " & Etab_Id)
        strSQL = (strSQL & "                              AND Periode_Id = " & Periode_Id)
        strSQL = (strSQL & "                              AND SousCreance_Constat = " & Constat_Num)
        strSQL = (strSQL & "                         )")

        If Not BDD.ExecuteUpdate(strSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        '-----------------------------------------------------
        '--- Supression des SouCreance reelles de la constatation
        '-----------------------------------------------------
        strSQL = "  DELETE FROM ELRETRA_SousCreance "
        ' A real sub-claim of the statement is deleted only when an unstamped fictive sub-claim
        ' with the same couple exists in this establishment and period. Real 12-3 goes if a
        ' fictive 12-3 with no statement exists; otherwise it stays and is only unlinked by the
        ' update further down.
        strSQL = (strSQL & " WHERE SousCreance_Nb_Jour > 0 ")
        strSQL = (strSQL & "   AND SousCreance_Constat = " & Constat_Num)
        strSQL = (strSQL & "   AND (Creance_Id, SousCreance_Num) ")
        strSQL = (strSQL & "                  IN (SELECT SSC.Creance_Id, SSC.SousCreance_Num ")
        strSQL = (strSQL & "                      FROM ELRETRA_SousCreance AS SSC ")
        strSQL = (strSQL & "                        INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = SSC.Creance_Id")
        strSQL = (strSQL & "                      WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
        strSQL = (strSQL & "                        AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
        strSQL = (strSQL & "                        AND SSC.SousCreance_Constat IS Null ")
        strSQL = (strSQL & "                        AND SSC.SousCreance_Nb_Jour < 0 ")
        strSQL = (strSQL & "                     )")

        If Not BDD.ExecuteDelete(strSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        '--- Suppression des sous créances fictives avirées ------------------------------------------------------------------------------------------------------------------------------------
        If pstrCouplesADelete.Length > 0 Then
            '--- Suppression des sous créances fictives de l'exercice dont les sous créances réelles ont été supprimées ---------------------------------
            strSQL = "  DELETE FROM ELRETRA_SousCreance "
            ' Removes unstamped fictive sub-claims whose couple is in the list captured earlier,
            ' whether or not the real row of that couple was deleted just above.
            strSQL = (strSQL & " WHERE SousCreance_Nb_Jour < 0 ")    'Uniquement les sous créances ficitves
            strSQL = (strSQL & "   AND SousCreance_Constat IS Null ")
            strSQL = (strSQL & "   AND Creance_Id IN (SELECT ELRETRA_Creance.Creance_Id ")
            strSQL = (strSQL & "                      FROM ELRETRA_Creance ")
            strSQL = (strSQL & "                      WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
            strSQL = (strSQL & "                        AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
            strSQL = (strSQL & "                     )")
            ' The per-row expression rebuilds the same '*id-num*' text as the capture query, so
            ' for Creance_Id 12 and SousCreance_Num 3 it yields *12-3* and meets the quoted item
            ' '*12-3*'; changing one side alone would make the IN test match nothing.
            strSQL = (strSQL & "   AND ('*' || Creance_Id || '-' || SousCreance_Num || '*') IN ( " & pstrCouplesADelete & " ) ")

            If Not BDD.ExecuteDelete(strSQL, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            strSQL = "  DELETE FROM ELRETRA_RO "
            ' Removes fictive RO rows not yet in any statement when they hang on a real, unstamped
            ' sub-claim whose couple is in the list. Sub-claims still stamped with this statement
            ' do not match here, because their stamp is cleared only by the update below.
            strSQL = (strSQL & " WHERE RO_Jour < 0 ")
            strSQL = (strSQL & "   AND RO_Constat IS Null ")
            strSQL = (strSQL & "   AND SousCreance_Id IN (SELECT ELRETRA_SousCreance.SousCreance_Id ")
            strSQL = (strSQL & "                          FROM ELRETRA_SousCreance ")
            strSQL = (strSQL & "                            INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_SousCreance.Creance_Id ")
            strSQL = (strSQL & "                          WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
            strSQL = (strSQL & "                            AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
            strSQL = (strSQL & "                            AND SousCreance_Nb_Jour > 0")
            strSQL = (strSQL & "                            AND SousCreance_Constat IS Null")
            strSQL = (strSQL & "                            AND ('*' || ELRETRA_Creance.Creance_Id || '-' || SousCreance_Num || '*') IN ( " & pstrCouplesADelete & " ) ")
            strSQL = (strSQL & "                         )")

            If Not BDD.ExecuteDelete(strSQL, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        '-----------------------------------------------------------------------------------------------
        '--- Mise a jour des autres sous créances réelles de l'exercice qui ne sont pas de cette prise
        '-----------------------------------------------------------------------------------------------
        strSQL = "  UPDATE ELRETRA_SousCreance "
        ' Clears the stamp on anything still carrying this statement number, such as real
        ' sub-claims kept by the conditional delete and rows with SousCreance_Nb_Jour = 0.
        ' Afterwards no sub-claim of this establishment and period refers to the statement.
        strSQL = (strSQL & " SET SousCreance_Constat = Null ")
        strSQL = (strSQL & " WHERE SousCreance_Constat = " & Constat_Num)
        strSQL = (strSQL & "   AND Creance_Id IN (SELECT ELRETRA_Creance.Creance_Id ")
        strSQL = (strSQL & "                      FROM ELRETRA_Creance ")
        strSQL = (strSQL & "                      WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
        strSQL = (strSQL & "                        AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
        strSQL = (strSQL & "                     )")

        If Not BDD.ExecuteUpdate(strSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        '--- /Mise a jour des autres sous créances réelles de l'exercice qui ne sont pas de cette prise

        'Mise a jour des ro de la constatation
        strSQL = "  UPDATE ELRETRA_RO "
        ' RO rows of the statement are unlinked only when their sub-claim is now unstamped, which
        ' depends on the update just above, so the two must keep this order. An RO row re-pointed
        ' earlier to a real sub-claim still stamped with another statement keeps its RO_Constat.
        strSQL = (strSQL & " SET RO_Constat = Null ")
        strSQL = (strSQL & " WHERE RO_Constat = " & Constat_Num)
        strSQL = (strSQL & "   AND SousCreance_Id IN (SELECT ELRETRA_SousCreance.SousCreance_Id ")
        strSQL = (strSQL & "                          FROM ELRETRA_SousCreance ")
        strSQL = (strSQL & "                            INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = ELRETRA_SousCreance.Creance_Id ")
        strSQL = (strSQL & "                          WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
        strSQL = (strSQL & "                            AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
        strSQL = (strSQL & "                            AND ELRETRA_SousCreance.SousCreance_Constat IS Null ")
        strSQL = (strSQL & "                         )")

        If Not BDD.ExecuteUpdate(strSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Same sequence as for sub-claims, but keyed on Creance_Id alone and with no RO handling.
    ''' BourseAttrib_Nb_Part &gt; 0 marks a real grant and &lt; 0 a fictive one; a row with 0 parts
    ''' is neither and is only reached by the final unlinking update.
    ''' </summary>
    Private Function SupressionConstatationBourse(ByVal Etab_Id As Integer, _
                                                  ByVal Periode_Id As Integer, _
                                                  ByVal Constat_Num As Integer) As Boolean
        '------------------------------------------------------------------------------------------------------------
        '--- Supression des bourses true de la constation d'id= Constat_Num et suppression des bources fictives
        '--- correspondantes.
        '------------------------------------------------------------------------------------------------------------
        Dim sqlDS_Couples As New DataSet
        Dim strSQL As String
        ' Built as '*12*','*15*' for claims 12 and 15. There is one item per real grant, so a
        ' claim with two stamped real grants appears twice, which the IN test tolerates.
        Dim pstrCouplesADelete As String = String.Empty

        '-----------------------------------------------------------------------
        '--- Génération de la chaine des bourses a supprimer
        '-----------------------------------------------------------------------
        strSQL = "  SELECT GROUP_CONCAT('''*' || Creance_Id || '*''') AS COUPLE_A_DELETE "
        strSQL = (strSQL & " FROM ELRETRA_BourseAttrib ")
        strSQL = (strSQL & " WHERE BourseAttrib_Nb_Part > 0 ") 'Uniquement les bource réelles
        strSQL = (strSQL & "   AND BourseAttrib_Constat = " & Constat_Num)
        strSQL = (strSQL & "   AND Creance_Id IN (SELECT ELRETRA_Creance.Creance_Id ")
        strSQL = (strSQL & "                      FROM ELRETRA_Creance ")
        strSQL = (strSQL & "                      WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
        strSQL = (strSQL & "                        AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
        strSQL = (strSQL & "                     )")

        ' Must run before the delete below removes the real grants it reads.
        If Not BDD.ExecuteSelect(strSQL, "CoupleADelete", sqlDS_Couples, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If sqlDS_Couples.Tables("CoupleADelete").Rows.Count > 0 Then
            pstrCouplesADelete = Convert.SiDbNull(sqlDS_Couples.Tables("CoupleADelete").Rows(0).Item("COUPLE_A_DELETE"), Convert.RetourDbNull.Retour_String)
        End If

        '--------------------------------------------
        '--- Suppression des bourse réelles de la prise
        '--------------------------------------------
        strSQL = "  DELETE FROM ELRETRA_BourseAttrib "
        ' A stamped real grant is deleted only when its claim also has an unstamped fictive grant
        ' in this establishment and period; the others stay and are unlinked at the end.
        strSQL = (strSQL & " WHERE BourseAttrib_Nb_Part > 0 ")
        strSQL = (strSQL & "   AND BourseAttrib_Constat = " & Constat_Num)
        strSQL = (strSQL & "   AND (Creance_Id) IN (SELECT BA.Creance_Id ")
        strSQL = (strSQL & "                        FROM ELRETRA_BourseAttrib AS BA ")
        strSQL = (strSQL & "                          INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = BA.Creance_Id")
        strSQL = (strSQL & "                        WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
        strSQL = (strSQL & "                          AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
        strSQL = (strSQL & "                          AND BA.BourseAttrib_Constat IS Null ")
        strSQL = (strSQL & "                          AND BA.BourseAttrib_Nb_Part < 0 ")
        strSQL = (strSQL & "                        )")

        If Not BDD.ExecuteDelete(strSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        '--- Suppression des bourse fictives avirées ------------------------------------------------------------------------------------------------------------------------------------
        If pstrCouplesADelete.Length > 0 Then
            '--- Suppression des bourses fictives de l'exercice dont les bourses réelles ont été supprimées ---------------------------------
            strSQL = "  DELETE FROM ELRETRA_BourseAttrib "
            ' Removes unstamped fictive grants of any listed claim, even when no real grant of
            ' that claim was deleted just above.
            strSQL = (strSQL & " WHERE BourseAttrib_Nb_Part < 0 ")
            strSQL = (strSQL & "   AND BourseAttrib_Constat IS Null ") 'Uniquement les bourse ficitves
            strSQL = (strSQL & "   AND Creance_Id IN (SELECT ELRETRA_Creance.Creance_Id ")
            strSQL = (strSQL & "                      FROM ELRETRA_Creance ")
            strSQL = (strSQL & "                      WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
            strSQL = (strSQL & "                        AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
            strSQL = (strSQL & "                     )")
            ' For claim 12 the expression gives *12*, compared with the quoted items '*12*' of the
            ' list.
            strSQL = (strSQL & "   AND ('*' || Creance_Id || '*') IN ( " & pstrCouplesADelete & " ) ")

            If Not BDD.ExecuteDelete(strSQL, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        '-------------------------------------------------------------------------------------
        '--- Mise a jour des autres bourses réelles de l'exercice qui ne sont pas de cette prise
        '-------------------------------------------------------------------------------------
        strSQL = "  UPDATE ELRETRA_BourseAttrib "
        ' Clears the stamp of the remaining real grants, and of any other row still carrying the
        ' number, for claims of this establishment and period.
        strSQL = (strSQL & " SET BourseAttrib_Constat = Null ")
        strSQL = (strSQL & " WHERE BourseAttrib_Constat = " & Constat_Num)
        strSQL = (strSQL & "   AND Creance_Id IN (SELECT ELRETRA_Creance.Creance_Id ")
        strSQL = (strSQL & "                      FROM ELRETRA_Creance ")
        strSQL = (strSQL & "                      WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
        strSQL = (strSQL & "                        AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
        strSQL = (strSQL & "                     )")


        If Not BDD.ExecuteUpdate(strSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True 'La suppression a été effectuée avec succés
    End Function
    ''' <summary>
    ''' Keyed on (Creance_Id, SubventionAttrib_Num). A grant is real when its amount or rate is
    ''' positive and fictive when its amount or rate is negative. A row with both at zero is
    ''' neither, while one with a positive amount and a negative rate meets both filters.
    ''' </summary>
    Private Function SupressionConstatationSubvention(ByVal Etab_Id As Integer, _
                                                      ByVal Periode_Id As Integer, _
                                                      ByVal Constat_Num As Integer) As Boolean

        '------------------------------------------------------------------------------------------------------------
        '--- Supression des subventions true de la constation d'id= Constat_Num et suppression des subventions fictives
        '--- correspondantes.
        '------------------------------------------------------------------------------------------------------------
        Dim sqlDS_Couples As New DataSet
        Dim strSQL As String
        ' Built as '*12-2*','*15-1*' for claim 12 number 2 and claim 15 number 1, one item per
        ' stamped real subsidy.
        Dim pstrCouplesADelete As String = String.Empty

        '-----------------------------------------------------------------------
        '--- Génération de la chaine des couples de subventions a supprimer
        '-----------------------------------------------------------------------
        strSQL = "  SELECT GROUP_CONCAT('''*' || Creance_Id || '-' || SubventionAttrib_Num || '*''') AS COUPLE_A_DELETE "
        strSQL = (strSQL & " FROM ELRETRA_SubventionAttrib ")
        strSQL = (strSQL & " WHERE (SubventionAttrib_Mnt > 0 OR SubventionAttrib_Taux > 0) ") 'Uniquement les subventions reelles
        strSQL = (strSQL & "   AND SubventionAttrib_Constat = " & Constat_Num)
        strSQL = (strSQL & "   AND Creance_Id IN (SELECT ELRETRA_Creance.Creance_Id ")
        strSQL = (strSQL & "                      FROM ELRETRA_Creance ")
        strSQL = (strSQL & "                      WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
        strSQL = (strSQL & "                        AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
        strSQL = (strSQL & "                     )")

        ' Must run before the real subsidies are deleted below, since the list is read from them.
        If Not BDD.ExecuteSelect(strSQL, "CoupleADelete", sqlDS_Couples, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If sqlDS_Couples.Tables("CoupleADelete").Rows.Count > 0 Then
            pstrCouplesADelete = Convert.SiDbNull(sqlDS_Couples.Tables("CoupleADelete").Rows(0).Item("COUPLE_A_DELETE"), Convert.RetourDbNull.Retour_String)
        End If

        '---------------------------------------------------------------
        '--- Supression des subventions réelles de la prise
        '---------------------------------------------------------------
        strSQL = "  DELETE FROM ELRETRA_SubventionAttrib "
        ' A stamped real subsidy is deleted only when an unstamped fictive subsidy with the same
        ' couple exists in this establishment and period; the others are only unlinked at the end.
        strSQL = (strSQL & " WHERE (SubventionAttrib_Mnt > 0 OR SubventionAttrib_Taux > 0) ")
        strSQL = (strSQL & "   AND SubventionAttrib_Constat = " & Constat_Num)
        strSQL = (strSQL & "   AND (Creance_Id, SubventionAttrib_Num) IN (SELECT SA.Creance_Id, SA.SubventionAttrib_Num ")
        strSQL = (strSQL & "                                              FROM ELRETRA_SubventionAttrib AS SA")
        strSQL = (strSQL & "                                                INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = SA.Creance_Id")
        strSQL = (strSQL & "                                              WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
        strSQL = (strSQL & "                                                AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
        strSQL = (strSQL & "                                                AND SA.SubventionAttrib_Constat IS Null ")
        strSQL = (strSQL & "                                                AND (SA.SubventionAttrib_Mnt < 0 OR SA.SubventionAttrib_Taux < 0) ")
        strSQL = (strSQL & "                                             )")

        If Not BDD.ExecuteDelete(strSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        '--- Suppression des subventions fictives avirées ------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        If pstrCouplesADelete.Length > 0 Then
            '--- Suppression des subventions fictives de l'exercice dont les subventions réelles ont été supprimées ---------------------------------
            strSQL = "  DELETE FROM ELRETRA_SubventionAttrib "
            ' Removes unstamped fictive subsidies whose couple was captured, whether or not the
            ' matching real row was deleted above.
            strSQL = (strSQL & " WHERE (SubventionAttrib_Mnt < 0 OR SubventionAttrib_Taux < 0) ")    'Uniquement les subventions ficitves
            strSQL = (strSQL & "   AND SubventionAttrib_Constat IS Null ")
            strSQL = (strSQL & "   AND Creance_Id IN (SELECT ELRETRA_Creance.Creance_Id ")
            strSQL = (strSQL & "                      FROM ELRETRA_Creance ")
            strSQL = (strSQL & "                      WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
            strSQL = (strSQL & "                        AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
            strSQL = (strSQL & "                     )")
            strSQL = (strSQL & "   AND ('*' || Creance_Id || '-' || SubventionAttrib_Num || '*') IN ( " & pstrCouplesADelete & " ) ")

            If Not BDD.ExecuteDelete(strSQL, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        '-------------------------------------------------------------------------------------
        '--- Mise a jour des autres subventions réelles de l'exercice qui ne sont pas de cette prise
        '-------------------------------------------------------------------------------------
        strSQL = "  UPDATE ELRETRA_SubventionAttrib "
        ' Unlinks whatever still carries the statement number among subsidies of this
        ' establishment and period.
        strSQL = (strSQL & " SET SubventionAttrib_Constat = Null ")
        strSQL = (strSQL & " WHERE SubventionAttrib_Constat = " & Constat_Num)
        strSQL = (strSQL & "   AND Creance_Id IN (SELECT ELRETRA_Creance.Creance_Id ")
        strSQL = (strSQL & "                      FROM ELRETRA_Creance ")
        strSQL = (strSQL & "                      WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
        strSQL = (strSQL & "                        AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
        strSQL = (strSQL & "                     )")

        If Not BDD.ExecuteUpdate(strSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Keyed on (Creance_Id, RMVar_Num). RMVar_Taux &gt; 0 marks a real variable discount and &lt;
    ''' 0 a fictive one; a zero rate is neither and is only reached by the final unlinking update.
    ''' </summary>
    Private Function SupressionConstatationRemiseVariable(ByVal Etab_Id As Integer, _
                                                         ByVal Periode_Id As Integer, _
                                                         ByVal Constat_Num As Integer) As Boolean
        '-----------------------------------------------------------------------------------------------------------------------
        '--- Supression des Rémises variables true de la constation d'id= Constat_Num et suppression des RMVar fictives
        '--- correspondantes.
        '-----------------------------------------------------------------------------------------------------------------------
        Dim sqlDS_Couples As New DataSet
        Dim strSQL As String
        ' Built as '*12-1*','*12-2*' for numbers 1 and 2 of claim 12, one item per stamped real
        ' discount.
        Dim pstrCouplesADelete As String = String.Empty

        '-----------------------------------------------------------------------
        '--- Génération de la chaine des couples de remises variables a supprimer
        '-----------------------------------------------------------------------
        strSQL = "  SELECT GROUP_CONCAT('''*' || Creance_Id || '-' || RMVar_Num || '*''') AS COUPLE_A_DELETE "
        strSQL = (strSQL & " FROM ELRETRA_RMVar ")
        strSQL = (strSQL & " WHERE RMVar_Taux > 0 ") 'Uniquement les RMVar reelles
        strSQL = (strSQL & "   AND RMVar_Constat = " & Constat_Num)
        strSQL = (strSQL & "   AND Creance_Id IN (SELECT ELRETRA_Creance.Creance_Id ")
        strSQL = (strSQL & "                      FROM ELRETRA_Creance ")
        strSQL = (strSQL & "                      WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
        strSQL = (strSQL & "                        AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
        strSQL = (strSQL & "                     )")

        ' Must run before the real discounts are deleted below, since the list is read from them.
        If Not BDD.ExecuteSelect(strSQL, "CoupleADelete", sqlDS_Couples, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If sqlDS_Couples.Tables("CoupleADelete").Rows.Count > 0 Then
            pstrCouplesADelete = Convert.SiDbNull(sqlDS_Couples.Tables("CoupleADelete").Rows(0).Item("COUPLE_A_DELETE"), Convert.RetourDbNull.Retour_String)
        End If

        '---------------------------------------------------------------------------
        '--- Suppression des remises variables reelles de la prise
        '---------------------------------------------------------------------------
        strSQL = "  DELETE FROM ELRETRA_RMVar "
        ' A stamped real discount is deleted only when an unstamped fictive discount with the same
        ' couple exists in this establishment and period; the others are only unlinked at the end.
        strSQL = (strSQL & " WHERE RMVar_Taux > 0 ")
        strSQL = (strSQL & "   AND RMVar_Constat = " & Constat_Num)
        strSQL = (strSQL & "   AND (Creance_Id, RMVar_Num) IN (SELECT RV.Creance_Id, RV.RMVar_Num ")
        strSQL = (strSQL & "                                   FROM ELRETRA_RMVar AS RV ")
        strSQL = (strSQL & "                                     INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = RV.Creance_Id")
        strSQL = (strSQL & "                                   WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
        strSQL = (strSQL & "                                     AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
        strSQL = (strSQL & "                                     AND RV.RMVar_Constat IS Null ")
        strSQL = (strSQL & "                                     AND RV.RMVar_Taux < 0 ")
        strSQL = (strSQL & "                                  )")


        If Not BDD.ExecuteDelete(strSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        '--- Suppression des remises variables fictives avirées -----------------------------------------------------------------------------------------------------------------------------------------------------------------------------
        If pstrCouplesADelete.Length > 0 Then
            '--- Suppression des remises variables fictives de l'exercice dont les remises variables réelles ont été supprimées ---------------------------------
            strSQL = "  DELETE FROM ELRETRA_RMVar "
            ' Removes unstamped fictive discounts whose couple was captured, even when the
            ' matching real row survived the delete above.
            strSQL = (strSQL & " WHERE RMVar_Taux < 0 ")    'Uniquement les remises variables ficitves
            strSQL = (strSQL & "   AND RMVar_Constat IS Null ")
            strSQL = (strSQL & "   AND Creance_Id IN (SELECT ELRETRA_Creance.Creance_Id ")
            strSQL = (strSQL & "                      FROM ELRETRA_Creance ")
            strSQL = (strSQL & "                      WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
            strSQL = (strSQL & "                        AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
            strSQL = (strSQL & "                     )")
            strSQL = (strSQL & "   AND ('*' || Creance_Id || '-' || RMVar_Num || '*') IN ( " & pstrCouplesADelete & " ) ")

            If Not BDD.ExecuteDelete(strSQL, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        '-------------------------------------------------------------------------------------
        '--- Mise a jour des autres remises variables réelles de l'exercice qui ne sont pas de cette prise
        '-------------------------------------------------------------------------------------
        strSQL = "  UPDATE ELRETRA_RMVar "
        ' Unlinks the remaining discounts that still carry the statement number for claims of this
        ' establishment and period.
        strSQL = (strSQL & " SET RMVar_Constat = Null ")
        strSQL = (strSQL & " WHERE RMVar_Constat = " & Constat_Num)
        strSQL = (strSQL & "   AND Creance_Id IN (SELECT ELRETRA_Creance.Creance_Id ")
        strSQL = (strSQL & "                      FROM ELRETRA_Creance ")
        strSQL = (strSQL & "                      WHERE ELRETRA_Creance.Etab_Id = " & Etab_Id)
        strSQL = (strSQL & "                        AND ELRETRA_Creance.Periode_Id = " & Periode_Id)
        strSQL = (strSQL & "                     )")

        If Not BDD.ExecuteUpdate(strSQL, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' True lets SuppressionConstatation go on to the next step.
        Return True
    End Function

#End Region

End Module
