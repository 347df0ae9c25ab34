' Carries variable discounts and bursaries over from a previous creance to the current one, and
' reads bursary, subsidy and subsidy-motive data, all through SQL run on the shared Variables.BDD
' object. Each carry-over first cancels what the current creance holds: a row whose RMVar_Constat
' or BourseAttrib_Constat is null is deleted, and a row where that column is set is offset by a
' new row of opposite sign. It then inserts one row carrying the previous creance's net total.
' When a query fails, most methods show the BDD error message and return False, -1 or 0. The label
' lookups GetBourseLib, GetSubventionLibCourt and GetSubventionMotif throw an exception instead.
' InsertSubventionMotif is the only method here that opens, commits and closes the connection and
' wraps its work in a transaction.
Imports VELRELIA.Instrumentation
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinMaskedEdit
Imports VELRELIA.Data
Imports VELRELIA.Conversion
Imports VELRELIA.Graphisme.Controles
Imports VELRELIA.Affichage
Imports VELRELIA.Message
Imports VELRELIA.Edition
Imports VELRELIA.Passe
Imports VELRELIA.Validation
Imports VELRELIA.Compta.Commun
Imports VELRELIA.Annexe.Commun
Imports VELRELIA.Etiquette
Imports VELRELIA.Global
Imports VELRELIA.Databases

Partial Module modFonctions

#Region " Fonctions générales "

    ''' <summary>
    ''' Réattribution d'une remise variable
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>
    ''' Réattribution d'une remise variable d'une période à la suivante
    ''' </remarks>
    Public Function ReattribuerRemiseVariable(ByVal Creance_Id As Integer, ByVal Creance_Id_Prec As Integer, ByVal RMVar_Num As Integer) As Boolean
        ' The previous creance's net rate is loaded into this same DataSet under another table
        ' name, so both result tables sit side by side. The method returns True only when every
        ' query, deletion, creation and event write succeeds, and it returns False at the first
        ' step that fails.
        Dim dstRemiseActuelle As New DataSet()
        Dim dtbRemiseActuelle As DataTable
        Dim drwRemiseActuelle As DataRow
        Dim strSQL As String
        ' Both stay 0 when no positive current rate or no non-zero previous total is found. The
        ' event text below relies on 0 to tell an addition, a removal and a change apart.
        Dim dblPercentActuel As Integer = 0
        Dim dblPercentPrec As Integer = 0
        Dim strEven As String

        '======================== Réattribution de la remise variable ==========================

        '-- Chercher la remise actuelle
        strSQL = "  SELECT * "
        strSQL += " FROM ELRETRA_RMVar "
        strSQL += " WHERE Creance_Id = " & Creance_Id
        strSQL += "   AND RMVar_Num = " & RMVar_Num
        ' Only the first row of this ordering is examined. The one row cancelled is therefore the
        ' highest-rate row among those sorted first by RMVar_Constat, and any other rows for the
        ' same creance and number are left as they are.
        strSQL += " ORDER BY RMVar_Constat DESC, RMVar_Taux DESC "
        If Not Variables.BDD.ExecuteSelect(strSQL, "RMVarActuelle", dstRemiseActuelle, False) Then
            modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End If

        dtbRemiseActuelle = dstRemiseActuelle.Tables("RMVarActuelle")
        If dtbRemiseActuelle.Rows.Count > 0 Then
            drwRemiseActuelle = dtbRemiseActuelle.Rows(0)
            ' Only a strictly positive rate is cancelled. A zero or negative first row, such as an
            ' earlier offsetting row, leaves dblPercentActuel at 0 and removes nothing.
            If drwRemiseActuelle("RMVar_Taux") > 0 Then
                dblPercentActuel = drwRemiseActuelle("RMVar_Taux")
                ' A null RMVar_Constat means the row can still be deleted outright. Otherwise the
                ' row is kept and balanced by a new row at the opposite rate: for example, 1500
                ' produces a row at -1500, so the creance's rates sum to 0.
                If IsDBNull(drwRemiseActuelle("RMVar_Constat")) Then
                    '-- Créance non constatée : suppression de "la remise actuelle"
                    If Not SuppressionRemiseVariable(drwRemiseActuelle("RMVar_Id")) Then
                        Return False
                    End If
                Else
                    '-- Créance constatée : Création d'une remise variable à un taux opposé
                    If CreationRemiseVariable(Creance_Id, -dblPercentActuel, RMVar_Num) = -1 Then
                        Return False
                    End If
                End If
            End If
        End If

        '-- Chercher la remise précédente
        strSQL = "  SELECT SUM(RMVar_Taux) AS RMVar_Taux "
        strSQL += " FROM ELRETRA_RMVar "
        strSQL += " WHERE Creance_Id = " & Creance_Id_Prec
        strSQL += "   AND RMVar_Num = " & RMVar_Num
        ' HAVING discards the single aggregate row when the previous creance's rates net to 0, or
        ' when it has no rows, because SUM is then null. For example, 1500 followed by -1500
        ' yields an empty table and nothing is carried forward.
        strSQL += " HAVING SUM(RMVar_Taux) <> 0 "
        If Not Variables.BDD.ExecuteSelect(strSQL, "RMVarPrecedente", dstRemiseActuelle, False) Then
            modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End If
        If dstRemiseActuelle.Tables("RMVarPrecedente").Rows.Count > 0 Then
            ' The net total is carried over, not the latest row. Previous rows of 1000 and 500
            ' give one new row of 1500 on the current creance.
            dblPercentPrec = dstRemiseActuelle.Tables("RMVarPrecedente").Rows(0).Item("RMVar_Taux")
            '-- Création d'une remise variable à remonter à l'année suivante
            If CreationRemiseVariable(Creance_Id, dblPercentPrec, RMVar_Num) = -1 Then
                Return False
            End If
        End If

        ' Equal rates mean the removal and the re-creation cancel each other out, so no event is
        ' logged. This includes the case where both are 0.
        If dblPercentActuel = dblPercentPrec Then Return True
        Dim Eleve_Id As Integer = 0
        Dim Periode_Id As Integer = -1
        ' The student and period for the event come from the current creance. If they cannot be
        ' obtained, the method returns False even though the rate rows have already been written.
        If Not GetInfosCreancePourEvenFiche(Creance_Id, Eleve_Id, Periode_Id) Then Return False
        ' Rates are divided by 100 and rounded with CInt, which rounds halves to even: 1550 shows
        ' as 16 % and 1250 as 12 %. For current 1000 and previous 1500, the text is "Modif RP : 10
        ' % -> 15 %".
        If dblPercentActuel = 0 Then
            strEven = "Ajout RP : " & CInt(dblPercentPrec / 100) & " %"
        ElseIf dblPercentPrec = 0 Then
            strEven = "Suppr RP : " & CInt(dblPercentActuel / 100) & " %"
        Else
            strEven = "Modif RP : " & CInt(dblPercentActuel / 100) & " % -> " & CInt(dblPercentPrec / 100) & " %"
        End If
        strEven &= " - Réattribué depuis période précédente"
        If Not VELRELIA.Global.Evenement.SetEvenFicheELRETRA(Eleve_Id, strEven, Periode_Id) Then Return False
        Return True
        '======================== Fin réattribution ==========================
    End Function

    ''' <summary>
    ''' Annulation d'un Bourse
    ''' </summary>
    ''' <param name="BourseAttrib_Id">BourseAttrib_Id</param>
    ''' <returns>Boolean</returns>
    ''' <remarks>
    ''' Annulation d'un Bourse
    ''' </remarks>
    Public Function AnnulationBourse(ByVal BourseAttrib_Id As Integer) As Boolean
        ' Cancels one bursary attribution by its id. The method also returns True when no row has
        ' that id, since nothing is then done.
        Dim Bourse As DataRow
        Dim dstBourse As New DataSet()

        '-- Rechercher Bourse de la créance
        Dim strSQL As String = "  SELECT * "
        strSQL += " FROM ELRETRA_BourseAttrib "
        strSQL += " WHERE BourseAttrib_Id = " & BourseAttrib_Id
        If Not Variables.BDD.ExecuteSelect(strSQL, "Bourse", dstBourse, False) Then
            modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End If
        If dstBourse.Tables("Bourse").Rows.Count > 0 Then
            Bourse = dstBourse.Tables("Bourse").Rows(0)
            ' A row with negative parts is itself an offsetting row, so cancelling it is refused
            ' through Erreur and the method returns False.
            If Bourse("BourseAttrib_Nb_Part") < 0 Then
                Erreur("")
                Return False
            End If
            If IsDBNull(Bourse("BourseAttrib_Constat")) Then
                '-- Avant constat : suppression de la Bourse
                If Not VELRELIA.Global.ELRETRA.SuppressionBourse(BourseAttrib_Id) Then
                    Return False
                End If
            Else
                '-- Créance constatée : Création d'une Bourse à une part inverse
                'Rechercher si on pas déjà annulé la Bourse
                strSQL = "  SELECT * "
                strSQL += " FROM ELRETRA_BourseAttrib"
                ' The follow-up searches filter by the creance of the loaded row, not by
                ' BourseAttrib_Id. They therefore find any rows of that creance with no
                ' BourseAttrib_Constat, whatever their Bourse_Id.
                strSQL = strSQL & " WHERE Creance_Id = " & Bourse("Creance_Id")
                strSQL += "   AND BourseAttrib_Constat Is Null"
                strSQL += "   AND BourseAttrib_Nb_Part > 0"
                If Not Variables.BDD.ExecuteSelect(strSQL, "Bourse_positif", dstBourse, False) Then
                    modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Return False
                End If
                ' Only the first pending positive row is deleted, so that no pending positive
                ' attribution is left beside the offsetting row.
                If dstBourse.Tables("Bourse_positif").Rows.Count > 0 Then
                    'Suppression de positif avant de créer l'annulation
                    If Not VELRELIA.Global.ELRETRA.SuppressionBourse(dstBourse.Tables("Bourse_positif").Rows(0)("BourseAttrib_Id")) Then
                        Return False
                    End If
                End If
                'Rechercher si on a créé l'annulation
                strSQL = "  SELECT * "
                strSQL += " FROM ELRETRA_BourseAttrib"
                strSQL = strSQL & " WHERE Creance_Id = " & Bourse("Creance_Id")
                strSQL += "   AND BourseAttrib_Constat Is Null"
                strSQL += "   AND BourseAttrib_Nb_Part < 0"
                If Not Variables.BDD.ExecuteSelect(strSQL, "Bourse_negatif", dstBourse, False) Then
                    modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    Return False
                End If
                ' The negative row is created only when no pending negative row exists yet, so
                ' repeating the call does not add a second cancellation. Days, parts and student
                ' amount are negated, while Bourse_Id and the separate-payment flag are copied: 3
                ' parts, 20 days and 450 give -3, -20 and -450.
                If dstBourse.Tables("Bourse_negatif").Rows.Count = 0 Then
                    If VELRELIA.Global.ELRETRA.CreationBourse(Bourse("Creance_Id"), Bourse("Bourse_Id"), -Bourse("BourseAttrib_Nb_Jour"), -Bourse("BourseAttrib_Nb_Part"), -Bourse("BourseAttrib_Mnt_Bourse_Eleve"), Bourse("BourseAttrib_Paiement_Separe")) = -1 Then
                        Return False
                    End If
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Recherche du libellé d'une Bourse
    ''' </summary>
    ''' <param name="Bourse_Id">Id de la Bourse</param>
    ''' <returns>String</returns>
    ''' <remarks>
    ''' Recherche du libellé d'une Bourse sur un Id donnée
    ''' </remarks>
    Public Function GetBourseLib(ByVal Bourse_Id As Integer) As String
        ' A failed query throws an exception carrying the id and the database message. When no row
        ' matches, Rows(0) throws, and a null label makes CStr throw, so callers receive either a
        ' label or an exception.
        Dim dstBourse As New DataSet
        Dim strSQL As String = "  SELECT Bourse_Lib "
        strSQL += " FROM ELRETRA_Bourse "
        strSQL += " WHERE Bourse_Id = " & Bourse_Id
        If Not Variables.BDD.ExecuteSelect(strSQL, "Bourse_Lib", dstBourse) Then
            Throw New Exception("Erreur dans GetBourseLib pour le Bourse_Id = " & Bourse_Id & vbCrLf & "Détail:" & Variables.BDD.ErrorMessage)
        End If
        Return CStr(dstBourse.Tables("Bourse_Lib").Rows(0).Item("Bourse_Lib"))
    End Function

#End Region

#Region " Fonctions de Bourse "
    ''' <summary>
    ''' Returns -1 when the creance has no positive attribution with null BourseAttrib_Constat, and
    ''' 0 when the query fails, so callers can tell "none" from "error". If several rows match, the
    ''' first returned row wins; the query sets no ordering.
    ''' </summary>
    Public Function GetIdBourseNonConstatee(ByVal Creance_Id As Integer) As Integer
        'Retourne le BourseAttrib_Id de la Bourse de part positive non constatée de cette créance
        Dim retour As Integer = -1
        'Rechercher Bourse pas constatée
        Dim strSQL As String = String.Empty
        strSQL = "  SELECT BourseAttrib_Id"
        strSQL += " FROM ELRETRA_BourseAttrib"
        strSQL = strSQL & " WHERE Creance_Id = " & Creance_Id
        strSQL += "   AND BourseAttrib_Constat Is Null"
        strSQL += "   AND BourseAttrib_Nb_Part > 0"
        Dim dstBourse As New DataSet
        If Not Variables.BDD.ExecuteSelect(strSQL, "BourseAttrib_Id", dstBourse, False) Then
            modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return 0
        End If

        If dstBourse.Tables(0).Rows.Count > 0 Then
            retour = CInt(dstBourse.Tables(0).Rows(0).Item(0))
        End If

        Return retour
    End Function
    ''' <summary>
    ''' Réattribution Bourse
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks>
    ''' Réattribution Bourse d'une période à la suivante
    ''' </remarks>
    Public Function ReattribuerBourse(ByVal Creance_Id As Integer, ByVal Creance_Id_Prec As Integer) As Boolean
        ' Follows the same cancel-then-recreate sequence as ReattribuerRemiseVariable, but the new
        ' row's days, amount and payment flag are rebuilt from the current period's bursary
        ' settings instead of being copied.
        Dim dstBourseActuelle As New DataSet()
        Dim strSQL As String

        '======================== Réattribution de la Bourse ==========================

        '-- Chercher la Bourse actuelle
        strSQL = "  SELECT * "
        strSQL += " FROM ELRETRA_BourseAttrib "
        strSQL += " WHERE Creance_Id = " & Creance_Id
        ' Only the first row of this ordering is considered. A zero or negative part count in that
        ' row leaves the current creance untouched.
        strSQL += " ORDER BY BourseAttrib_Constat DESC, BourseAttrib_Nb_Part DESC "
        If Not Variables.BDD.ExecuteSelect(strSQL, "BourseActuelle", dstBourseActuelle, False) Then
            modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End If
        If dstBourseActuelle.Tables("BourseActuelle").Rows.Count > 0 Then
            Dim BourseActuelle As DataRow = dstBourseActuelle.Tables("BourseActuelle").Rows(0)
            If BourseActuelle("BourseAttrib_Nb_Part") > 0 Then
                If IsDBNull(BourseActuelle("BourseAttrib_Constat")) Then
                    '-- Créance non constatée : suppression de "la Bourse actuelle"
                    If Not VELRELIA.Global.ELRETRA.SuppressionBourse(BourseActuelle("BourseAttrib_Id")) Then
                        Return False
                    End If
                Else
                    '-- Créance constatée : Création d'une Bourse à une part inverse
                    If VELRELIA.Global.ELRETRA.CreationBourse(Creance_Id, BourseActuelle("Bourse_Id"), -BourseActuelle("BourseAttrib_Nb_Jour"), -BourseActuelle("BourseAttrib_Nb_Part"), -BourseActuelle("BourseAttrib_Mnt_Bourse_Eleve"), BourseActuelle("BourseAttrib_Paiement_Separe")) = -1 Then
                        Return False
                    End If
                End If
            End If
        End If

        '-- Chercher la Bourse précédente
        strSQL = "  SELECT Bourse_Id, SUM(BourseAttrib_Nb_Part) AS BourseAttrib_Nb_Part "
        strSQL += " FROM ELRETRA_BourseAttrib "
        strSQL += " WHERE Creance_Id = " & Creance_Id_Prec
        ' Parts are totalled per Bourse_Id, and groups netting to 0 are dropped. If several
        ' bursaries remain, only the first returned row's Bourse_Id is carried forward.
        strSQL += " GROUP BY Bourse_Id "
        strSQL += " HAVING SUM(BourseAttrib_Nb_Part) <> 0 "
        If Not Variables.BDD.ExecuteSelect(strSQL, "BoursePrecedente", dstBourseActuelle, False) Then
            modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End If
        ' Returns True without creating anything when the previous creance has no net parts. Any
        ' cancellation of the current attribution has already been written at this point.
        If dstBourseActuelle.Tables("BoursePrecedente").Rows.Count = 0 Then Return True

        Dim Bourse_Id As Integer = dstBourseActuelle.Tables("BoursePrecedente").Rows(0).Item("Bourse_Id")
        strSQL = "  SELECT ELRETRA_BoursePeriode.Bourse_Id, BoursePeriode_Nb_Jours, BoursePeriode_Mnt_Defo, BoursePeriode_Paiement_Separe, Bourse_Part "
        strSQL += " FROM ELRETRA_BoursePeriode "
        strSQL += "   INNER JOIN ELRETRA_Bourse ON ELRETRA_Bourse.Bourse_Id = ELRETRA_BoursePeriode.Bourse_Id "
        strSQL += " WHERE ELRETRA_BoursePeriode.Bourse_Id = " & Bourse_Id
        ' Settings come from the BoursePeriode row of that bursary for the current creance's
        ' period, which is found through ELRETRA_Creance. If no such row exists, nothing is
        ' created and the method still returns True.
        strSQL += "   AND Periode_Id = (SELECT ELRETRA_Creance.Periode_Id FROM ELRETRA_Creance WHERE Creance_Id = " & Creance_Id & ")"
        If Not Variables.BDD.ExecuteSelect(strSQL, "BoursePeriode", dstBourseActuelle, False) Then
            modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return False
        End If
        If dstBourseActuelle.Tables("BoursePeriode").Rows.Count = 0 Then Return True

        Dim BoursePrecedente As DataRow = dstBourseActuelle.Tables("BoursePrecedente").Rows(0)
        Dim BoursePeriode As DataRow = dstBourseActuelle.Tables("BoursePeriode").Rows(0)

        ' When Bourse_Part is true, the default amount is multiplied by the carried parts;
        ' otherwise it is taken once. For example, 2 parts at 300 give 600 when true and 300 when
        ' false.
        Dim Montant As Integer = IIf(BoursePeriode("Bourse_Part"), BoursePrecedente("BourseAttrib_Nb_Part"), 1) * BoursePeriode("BoursePeriode_Mnt_Defo")
        If VELRELIA.Global.ELRETRA.CreationBourse(Creance_Id, Bourse_Id, BoursePeriode("BoursePeriode_Nb_Jours"), BoursePrecedente("BourseAttrib_Nb_Part"), Montant, BoursePeriode("BoursePeriode_Paiement_Separe")) = -1 Then
            Return False
        End If
        Return True
        '======================== Fin réattribution ==========================
    End Function
    ''' <summary>
    ''' Liste des Subventions
    ''' </summary>
    ''' <returns>Infragistics.Win.ValueList</returns>
    ''' <remarks>
    ''' Liste des Subventions
    ''' </remarks>
    Public Function ListSubvention() As Infragistics.Win.ValueList
        ' The empty list created here is replaced by the one RempliValueList builds from the
        ' query. The wait cursor is shown only while that runs, and the list is sorted by label.
        Dim lstSubvention As New Infragistics.Win.ValueList

        Cursor.Current = Curseur(Curseurs.Attendre)

        '-- Chercher les Subventions
        Dim strSQL As String = "  SELECT Subvention_Id, Subvention_Lib"
        strSQL += " FROM ELRETRA_Subvention"
        strSQL += " ORDER BY Subvention_Lib"
        lstSubvention = VELRELIA.Global.Controls.RempliValueList(strSQL, "Subvention_Id", "Subvention_Lib")

        Cursor.Current = Curseur(Curseurs.Normal)

        Return lstSubvention
    End Function

    ''' <summary>
    ''' Liste des motifs de Subventions
    ''' </summary>
    ''' <returns>Infragistics.Win.ValueList</returns>
    ''' <remarks>
    ''' Liste des motifs de Subventions
    ''' </remarks>
    Public Function ListSubventionMotif() As Infragistics.Win.ValueList
        Dim lstSubventionMotif As New Infragistics.Win.ValueList

        Cursor.Current = Curseur(Curseurs.Attendre)

        '-- Chercher les motifs des Subventions
        Dim strSQL As String = "  SELECT SubventionMotif_Lib"
        strSQL += " FROM ELRETRA_SubventionMotif"
        strSQL += " WHERE SubventionMotif_Supprime = False"
        strSQL += " ORDER BY SubventionMotif_Lib"
        ' The label column serves as both value and display text, so a choice yields the motif
        ' text itself. Motifs with SubventionMotif_Supprime set to true are excluded.
        lstSubventionMotif = VELRELIA.Global.Controls.RempliValueList(strSQL, "SubventionMotif_Lib", "SubventionMotif_Lib")

        Cursor.Current = Curseur(Curseurs.Normal)

        Return lstSubventionMotif
    End Function

    ''' <summary>
    ''' Recherche du libellé Court d'une Subvention
    ''' </summary>
    ''' <param name="lstSubvention_Id">Liste des Id des subventions</param>
    ''' <returns>String</returns>
    ''' <remarks>
    ''' Recherche du libellé Court d'une Subvention sur un Id donnée
    ''' </remarks>
    Public Function GetSubventionLibCourt(ByVal lstSubvention_Id As String) As String
        Dim dstSubvention As New DataSet
        Dim lstIds As New List(Of String)
        ' Appending "" turns Nothing into an empty string before splitting. Each piece is trimmed
        ' and kept only if it parses as a Long, so " 3, x,12" gives "3,12" and only digits reach
        ' the IN list.
        For Each strId As String In (lstSubvention_Id & "").Split(","c)
            Dim lngId As Long
            If Long.TryParse(strId.Trim(), lngId) Then lstIds.Add(lngId.ToString())
        Next
        Dim strSQL As String = "  SELECT GROUP_CONCAT(Subvention_Lib_Court) AS Subvention_Lib_Court "
        strSQL += " FROM ELRETRA_Subvention "
        strSQL += " WHERE Subvention_Id IN (" & String.Join(",", lstIds) & ")"
        If Not Variables.BDD.ExecuteSelect(strSQL, "Subvention_Lib_Court", dstSubvention) Then
            Throw New Exception("Erreur dans GetSubventionLibCourt pour le Subvention_Id IN (" & lstSubvention_Id & ")." & vbCrLf & "Détail:" & Variables.BDD.ErrorMessage)
        End If
        ' GROUP_CONCAT joins the short labels of the matching rows into one value, and this query
        ' does not fix their order. A null result is passed through Convert.SiDbNull with
        ' RetourDbNull.Rien before CStr.
        Return CStr(Convert.SiDbNull(dstSubvention.Tables("Subvention_Lib_Court").Rows(0).Item("Subvention_Lib_Court"), Convert.RetourDbNull.Rien))
    End Function

    ''' <summary>
    ''' Recherche du motif d'une Subvention
    ''' </summary>
    ''' <param name="SubventionMotif_Id">Id du motif Subvention</param>
    ''' <returns>String</returns>
    ''' <remarks>
    ''' Recherche du libellé du motif d'une Subvention sur un Id donnée
    ''' </remarks>
    Public Function GetSubventionMotif(ByVal SubventionMotif_Id As String) As String
        Dim dstSubvention As New DataSet
        Dim lngMotifId As Long
        Dim strSQL As String = "  SELECT SubventionMotif_Lib "
        strSQL += " FROM ELRETRA_SubventionMotif "
        ' A non-numeric id becomes NULL in the comparison. That matches no row, so the lookup
        ' falls through to the "--Motif inexistant--" text rather than failing the query.
        strSQL += " WHERE SubventionMotif_Id = " & If(Long.TryParse(SubventionMotif_Id, lngMotifId), lngMotifId.ToString(), "NULL")
        If Not Variables.BDD.ExecuteSelect(strSQL, "SubventionMotif_Lib", dstSubvention) Then
            Throw New Exception("Erreur dans GetSubventionMotif pour le SubventionMotif_Id = " & SubventionMotif_Id & "." & vbCrLf & "Détail:" & Variables.BDD.ErrorMessage)
        End If
        Dim retour As String
        ' Any error while reading the first row, whether there is no row or a null label that CStr
        ' cannot convert, yields the placeholder text. Only a failed query throws.
        Try
            retour = CStr(dstSubvention.Tables("SubventionMotif_Lib").Rows(0).Item("SubventionMotif_Lib"))
        Catch ex As Exception
            retour = "--Motif inexistant--"
        End Try
        Return retour
    End Function

    ''' <summary>
    ''' Indique le nombre de tranches basés sur un barème  
    ''' </summary>
    ''' <param name="_Subvention_Id">Id de la subvention</param>
    ''' <returns>int</returns>
    ''' <remarks>
    ''' Indique le nombre de tranches basés sur un barème  
    ''' </remarks>
    Public Function GetNbTranchesVariablesBaseesSurBareme(ByVal _Subvention_Id As Integer) As Integer
        Dim dstTranche As New DataSet
        Dim strSQL As String = "  SELECT COUNT(DISTINCT SubventionVarTranche_Id) "
        strSQL += " FROM ELRETRA_SubventionVarTranche"
        ' Counts the distinct tranches that have a Bareme_Id, taken from the SubventionVar linked
        ' to this subsidy. A subsidy with no such tranche gives 0, while a failed query gives -1
        ' after the message, so callers must check for a negative result separately.
        strSQL += " WHERE SubventionVar_Id = (SELECT SubventionVar_Id FROM ELRETRA_Subvention WHERE Subvention_Id = " & _Subvention_Id & ")"
        strSQL += "   AND Bareme_Id IS NOT NULL "
        If Not Variables.BDD.ExecuteSelect(strSQL, "TrancheABareme", dstTranche) Then
            modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return -1
        End If
        Return CInt(dstTranche.Tables("TrancheABareme").Rows(0).Item(0))
    End Function

    ''' <summary>
    ''' Détermine si le motif existe (si exclus : false)
    ''' </summary>
    ''' <param name="motif">Le motif Subvention</param>
    ''' <returns>Boolean</returns>
    ''' <remarks>
    ''' Détermine si le motif existe (si exclus : false)
    ''' </remarks>
    Public Function IsSubventionMotifExistant(ByVal motif As String) As Boolean
        '-- Rechercher si le motif existe
        Dim strSQL As String = "  SELECT SubventionMotif_Id "
        strSQL += " FROM ELRETRA_SubventionMotif "
        ' The text is turned into an SQL literal by Convert.ToTxtBDD and compared with
        ' SubventionMotif_Lib. Because deleted motifs are filtered out, a motif whose row exists
        ' but is marked deleted yields False.
        strSQL += " WHERE SubventionMotif_Lib = " & Convert.ToTxtBDD(motif)
        strSQL += "   AND SubventionMotif_Supprime = False "
        Dim dstMotif As New DataSet
        If Not Variables.BDD.ExecuteSelect(strSQL, "Motif", dstMotif) Then
            modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End If

        If dstMotif.Tables(0).Rows.Count > 0 Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Procède à l'ajout/Modif d'un motif d'aide
    ''' </summary>
    ''' <param name="Motif">Le motif d'aide</param>
    ''' <param name="Supprime">S'il doit être supprimé</param>
    ''' <remarks>
    ''' Procède à l'ajout ou à la modification d'un motif d'aide pour être sûr qu'il n'existe qu'une fois dans la base
    ''' </remarks>
    Public Sub InsertSubventionMotif(ByVal Motif As String, ByVal Supprime As Boolean)
        ' EnModeTransact tracks whether a transaction is open, so the code at Fin rolls back only
        ' after a failure between BeginTransaction and CommitTransaction.
        Dim EnModeTransact As Boolean = False
        Cursor.Current = Curseur(Curseurs.Attendre)
        If Not Variables.BDD.Open Then
            modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            GoTo Fin
        End If
        '-- Active le mode transactionnel
        If Not Variables.BDD.BeginTransaction Then
            modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            GoTo Fin
        End If
        EnModeTransact = True

        ' The return values are handled as follows: 0 is an error, -1 means the label is absent
        ' (insert), and any other value is the existing id (update). A re-added motif therefore
        ' only flips its Supprime flag, so each label stays on a single row.
        Dim iMotifId As Integer = VELRELIA.Global.ELRETRA.GetIdSubventionMotif(Motif)

        If iMotifId = 0 Then
            Erreur("Erreur de gestion du motif d'aide")
            GoTo Fin
        End If

        Dim strSQL As String
        If iMotifId = -1 Then
            strSQL = "INSERT INTO" & vbTab & "ELRETRA_SubventionMotif ("
            strSQL += "SubventionMotif_Id, "
            strSQL += "SubventionMotif_Lib, "
            strSQL += "SubventionMotif_Supprime "
            strSQL += ") "
            strSQL += "VALUES ("
            ' NextId('ELRETRA_SubventionMotif') is evaluated by the database to supply the new
            ' row's id.
            strSQL += "NextId('ELRETRA_SubventionMotif'), "
            strSQL += Convert.ToTxtBDD(Motif) & ", "
            ' The Boolean is concatenated as "True" or "False", the same literal form the
            ' "SubventionMotif_Supprime = False" filters elsewhere in this module use.
            strSQL += Supprime & ")"
            If Not Variables.BDD.ExecuteInsert(strSQL, False) Then
                modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                GoTo Fin
            End If
        Else
            strSQL = "  UPDATE ELRETRA_SubventionMotif"
            strSQL += " SET "
            strSQL += "   SubventionMotif_Supprime = " & Supprime
            strSQL += " WHERE SubventionMotif_Id = " & iMotifId
            If Not Variables.BDD.ExecuteUpdate(strSQL, False) Then
                modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                GoTo Fin
            End If
        End If

        '-- Valide les opérations en BDD
        If Not Variables.BDD.CommitTransaction Then
            modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            GoTo Fin
        End If
        ' The flag is cleared right after the commit, so a failed Close jumps to Fin without
        ' rolling back work that is already committed.
        EnModeTransact = False

        '-- Déconnexion de la base
        If Not Variables.BDD.Close Then
            modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            GoTo Fin
        End If


' On a failure after BeginTransaction, Fin rolls back and then closes the connection; if the
' rollback fails, it exits without closing. Every exit path sets the cursor back to normal.
Fin:
        If EnModeTransact Then
            If Not Variables.BDD.RollbackTransaction Then
                modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Cursor.Current = Curseur(Curseurs.Normal)
                Exit Sub
            End If
            If Not Variables.BDD.Close Then
                modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Cursor.Current = Curseur(Curseurs.Normal)
                Exit Sub
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Normal)
    End Sub
#End Region

End Module
