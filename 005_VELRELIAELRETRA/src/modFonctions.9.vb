' Manages subsidy attributions in ELRETRA_SubventionAttrib and reminders in ELRETRA_Rappel by
' building SQL text and running it through BDD. An attribution with no SubventionAttrib_Constat is
' cancelled by deleting it through SuppressionSubvention. One that has a Constat is cancelled by
' creating an opposite-signed row with the same SubventionAttrib_Num through
' CreationSubventionAttrib. ReattribuerSubventions applies this cancellation to the current
' creance first, then rebuilds amount rows (Num above 4) and rate rows (Num 0 to 4) from the
' previous creance, using the defaults of the current creance's period. Every database failure
' shows BDD.ErrorMessage in a message box, and the caller then receives False, -1 or 0.
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.Global

Partial Module modFonctions

#Region "Subvention"

    ''' <summary>
    ''' Returns True when the id matches no row, when an unrecorded attribution is deleted, or when
    ''' a recorded one is offset or already has a pending offset. It returns False on any query
    ''' error, on a non-positive amount or rate, or when a delete or create fails.
    ''' </summary>
    Public Function AnnulationSubvention(ByVal SA_Id As Integer) As Boolean
        Dim dtsdta As New DataSet
        Dim dtrdta As DataRow
        Dim lngrequete As String

        ' The id is an Integer, so concatenation always yields a plain numeric literal in the
        ' WHERE clause.
        lngrequete = "  SELECT * "
        lngrequete += " FROM ELRETRA_SubventionAttrib "
        lngrequete += " WHERE SubventionAttrib_Id = " & SA_Id

        If Not BDD.ExecuteSelect(lngrequete, "Subvention", dtsdta, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' An empty result falls through to Return True, so cancelling an id that does not exist
        ' counts as success.
        If dtsdta.Tables("Subvention").Rows.Count > 0 Then
            dtrdta = dtsdta.Tables("Subvention").Rows(0)

            ' AndAlso binds tighter than OrElse, so each null test guards its own comparison. For
            ' example, Mnt=150 with a null Taux passes, while Mnt=-150 or Taux=0 is refused. This
            ' refusal keeps a row that is already an offset from being cancelled again.
            If Not IsDBNull(dtrdta("SubventionAttrib_Mnt")) AndAlso dtrdta("SubventionAttrib_Mnt") <= 0 _
            OrElse Not IsDBNull(dtrdta("SubventionAttrib_Taux")) AndAlso dtrdta("SubventionAttrib_Taux") <= 0 Then
                Erreur("")
                Return False
            Else
                'Pas de traitement supplémentaire
            End If

            'Vérifie s'il existe un créance de ID de subvention_motif et 
            'de montant négatif pour la même période que la créance courante. Si oui, on ne fait rien, sinon on en crée une.
            If IsDBNull(dtrdta("SubventionAttrib_Constat")) Then
                ' With no Constat, the attribution is simply deleted and no offset row is needed.
                If Not SuppressionSubvention(SA_Id) Then
                    Return False
                End If
            Else
                'On cherche une Subvention non constatée avec des montants positifs
                lngrequete = "  SELECT * "
                ' The row is recorded, so any still-unrecorded positive row with the same number
                ' on the same creance is removed first.
                lngrequete += " FROM ELRETRA_SubventionAttrib"
                lngrequete += " WHERE SubventionAttrib_Num = " & dtrdta("SubventionAttrib_Num")
                lngrequete += "   AND Creance_Id = " & dtrdta("Creance_Id")
                lngrequete += "   AND SubventionAttrib_Constat Is Null"
                lngrequete += "   AND (SubventionAttrib_Mnt > 0 OR SubventionAttrib_Taux > 0)"

                ' Each query fills a differently named table in the same dataset, so the row held
                ' in dtrdta stays valid.
                If Not BDD.ExecuteSelect(lngrequete, "Subvention_positif", dtsdta, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                ' Only the first matching positive row is deleted, even if the query returns
                ' several.
                If dtsdta.Tables("Subvention_positif").Rows.Count > 0 Then
                    If Not SuppressionSubvention(dtsdta.Tables("Subvention_positif").Rows(0)("SubventionAttrib_Id")) Then
                        Return False
                    End If
                End If

                'On cherche une Subvention non constatée avec des montants négatifs
                lngrequete = "  SELECT * "
                ' An unrecorded negative row with the same number means an offset is already
                ' pending, so a second one is not created.
                lngrequete += " FROM ELRETRA_SubventionAttrib"
                lngrequete += " WHERE SubventionAttrib_Num = " & dtrdta("SubventionAttrib_Num")
                lngrequete += "   AND Creance_Id = " & dtrdta("Creance_Id")
                lngrequete += "   AND SubventionAttrib_Constat Is Null"
                lngrequete += "   AND (SubventionAttrib_Mnt < 0 OR SubventionAttrib_Taux < 0)"
                If Not BDD.ExecuteSelect(lngrequete, "Subvention_negatif", dtsdta, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                If dtsdta.Tables("Subvention_negatif").Rows.Count = 0 Then
                    ' Amount and rate are negated, and a null becomes 0 first. Example: Mnt=200
                    ' with a null Taux creates Mnt=-200 and Taux=0, with the same Num,
                    ' Paiement_Separe and Avant_RP. A return of -1 from CreationSubventionAttrib
                    ' is treated as failure.
                    If CreationSubventionAttrib(dtrdta("Creance_Id"), dtrdta("Subvention_Id"), dtrdta("SubventionMotif_Id"), -Conversion.Convert.SiDbNull(dtrdta.Item("SubventionAttrib_Mnt"), Conversion.Convert.RetourDbNull.Zero), -Conversion.Convert.SiDbNull(dtrdta.Item("SubventionAttrib_Taux"), Conversion.Convert.RetourDbNull.Zero), dtrdta("SubventionAttrib_Paiement_Separe"), _
                            dtrdta("SubventionAttrib_Avant_RP"), dtrdta("SubventionAttrib_Num")) = -1 Then
                        Return False
                    End If
                End If
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Fills the five ByRef ids for rate slots Num 0 to 4, in the order Z, A, B, C, D. All outputs
    ''' are reset to 0 first, so a slot without a positive first row, or every slot after a query
    ''' error, comes back as 0.
    ''' </summary>
    Public Function RecupererIdSubventionTaux(ByVal Creance_Id As Integer, ByRef SubvTauxZ_Id As Integer, ByRef SubvTauxA_Id As Integer, ByRef SubvTauxB_Id As Integer, ByRef SubvTauxC_Id As Integer, ByRef SubvTauxD_Id As Integer) As Boolean
        Dim dtrdta As DataRow
        Dim dtsdta As New DataSet
        Dim lngrequete As String
        Dim Numero As Integer

        RecupererIdSubventionTaux = False
        SubvTauxZ_Id = 0
        SubvTauxA_Id = 0
        SubvTauxB_Id = 0
        SubvTauxC_Id = 0
        SubvTauxD_Id = 0

        lngrequete = "  SELECT SubventionAttrib_Num, Subvention_Id, SubventionAttrib_Constat, SubventionAttrib_Taux"
        lngrequete += " FROM ELRETRA_SubventionAttrib"
        lngrequete += " WHERE Creance_Id = " & Creance_Id
        lngrequete += "   AND SubventionAttrib_Num < 5"
        ' Within one Num, the sort puts rows by descending Constat and then the highest rate
        ' first, and only that first row is examined below.
        lngrequete += " ORDER BY SubventionAttrib_Num, SubventionAttrib_Constat DESC, SubventionAttrib_Taux DESC"
        If Not BDD.ExecuteSelect(lngrequete, "IdSubventionTaux", dtsdta, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Numero holds the previous row's number, starting at -1, so the first row of each
            ' number group is the only one examined.
            Numero = -1
            For Each dtrdta In dtsdta.Tables(0).Rows
                ' Later rows of the same number are ignored. Example: for Num 2, rows with Taux 5
                ' and -5 and the same Constat sort 5 first, so SubvTauxB_Id takes that row's
                ' Subvention_Id. If -5 came first instead, the slot would stay 0.
                If dtrdta("SubventionAttrib_Num") <> Numero Then
                    If dtrdta.Item("SubventionAttrib_Taux") > 0 Then
                        Select Case dtrdta.Item("SubventionAttrib_Num")
                            Case 0
                                SubvTauxZ_Id = dtrdta.Item("Subvention_Id")
                            Case 1
                                SubvTauxA_Id = dtrdta.Item("Subvention_Id")
                            Case 2
                                SubvTauxB_Id = dtrdta.Item("Subvention_Id")
                            Case 3
                                SubvTauxC_Id = dtrdta.Item("Subvention_Id")
                            Case 4
                                SubvTauxD_Id = dtrdta.Item("Subvention_Id")
                        End Select
                    End If
                End If
                ' Numero is updated for every row, not only for examined ones, so the rest of the
                ' group is skipped.
                Numero = dtrdta("SubventionAttrib_Num")
            Next
            ' The result is True even when no row matched, and in that case all five ids are 0.
            RecupererIdSubventionTaux = True
        End If

    End Function
    Public Function ReattribuerSubventions(ByVal Creance_Id As Integer, ByVal Creance_Id_Prec As Integer, ByVal lstSubvention_Id As String) As Boolean
        'Préalable : les subventions appliquées sont annulées au préalable
        'Pourquoi annuler avant? 
        '   Pour éviter de faire la différence entre les créances à enlever et à garder (recalculé)
        'Il faut être sur que toutes les subventions antérieurs sont annulées avant de lancer la recup
        'Pas de double attribution des Subventions
        Dim dtsdta As New DataSet
        Dim dtrdta As DataRow, dtrdta2 As DataRow
        Dim lngrequete As String
        Dim lngNumero As Integer
        Dim lngSubventionMotif_Id As Integer, lngMontant As Integer
        Dim TabSubv As String()
        Dim lisSubvId As ArrayList
        Dim lngSubv As String

        ' The motif id is fetched before any change, and a value below 1 aborts with nothing
        ' modified.
        lngSubventionMotif_Id = GetIdSubventionMotif("")
        If lngSubventionMotif_Id < 1 Then Return False

        'On remet en place uniquement les subventions d'état
        lngrequete = "  SELECT * "
        lngrequete += " FROM ELRETRA_SubventionAttrib "
        lngrequete += " WHERE Creance_Id = " & Creance_Id
        ' The sort places, for each number, the recorded row with the largest amount and then the
        ' largest rate first, and the loop below acts only on that row.
        lngrequete += " ORDER BY SubventionAttrib_Num, SubventionAttrib_Constat DESC, SubventionAttrib_Mnt DESC, SubventionAttrib_Taux DESC "
        If Not BDD.ExecuteSelect(lngrequete, "SubventionActuelle", dtsdta, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If dtsdta.Tables("SubventionActuelle").Rows.Count > 0 Then
            lisSubvId = New ArrayList
            ' Entries are trimmed, so a list such as "3, 7" matches Subvention_Id.ToString values
            ' "3" and "7".
            TabSubv = lstSubvention_Id.Split(",")
            For Each lngSubv In TabSubv
                lisSubvId.Add(lngSubv.Trim)
            Next

            lngNumero = -1
            For Each dtrdta In dtsdta.Tables("SubventionActuelle").Rows
                ' Only the first row of each number is considered, as in
                ' RecupererIdSubventionTaux.
                If lngNumero <> dtrdta("SubventionAttrib_Num") Then
                    lngNumero = dtrdta("SubventionAttrib_Num")
                    If lisSubvId.Contains(dtrdta("Subvention_Id").ToString) Then
                        ' If the first row has neither a positive amount nor a positive rate,
                        ' there is nothing to cancel for that number.
                        If Not IsDBNull(dtrdta("SubventionAttrib_Mnt")) AndAlso dtrdta("SubventionAttrib_Mnt") > 0 _
                        OrElse Not IsDBNull(dtrdta("SubventionAttrib_Taux")) AndAlso dtrdta("SubventionAttrib_Taux") > 0 Then
                            'Pas de traitement supplémentaire
                        Else
                            Continue For
                        End If
                        ' The same cancellation rule as AnnulationSubvention applies, but without
                        ' looking for pending positive or negative rows of the same number.
                        If IsDBNull(dtrdta("SubventionAttrib_Constat")) Then
                            'Annulation de la subvention
                            If Not SuppressionSubvention(dtrdta("SubventionAttrib_Id")) Then
                                Return False
                            End If
                        Else
                            'Création d'une subvention à 0
                            If CreationSubventionAttrib(Creance_Id, dtrdta("Subvention_Id"), dtrdta("SubventionMotif_Id"), -Conversion.Convert.SiDbNull(dtrdta.Item("SubventionAttrib_Mnt"), Conversion.Convert.RetourDbNull.Zero), -Conversion.Convert.SiDbNull(dtrdta.Item("SubventionAttrib_Taux"), Conversion.Convert.RetourDbNull.Zero), dtrdta("SubventionAttrib_Paiement_Separe"), _
                                                        dtrdta("SubventionAttrib_Avant_RP"), dtrdta("SubventionAttrib_Num")) = -1 Then
                                Return False
                            End If
                        End If
                    End If
                End If
            Next
        End If

        'Seuls des identifiants numériques sont repris dans les requêtes
        Dim lstSubventionSql As String = String.Empty
        If lstSubvention_Id IsNot Nothing Then
            ' Keeps only the entries that parse as integers, trimmed and joined with ", ".
            ' Example: "12, x ,7" becomes "12, 7".
            lstSubventionSql = String.Join(", ", lstSubvention_Id.Split(","c).Where(Function(s) Integer.TryParse(s.Trim, 0)).Select(Function(s) s.Trim))
        End If

        'pour chaque créance antérieure, on recupère les subventions appliquées en tenant compte des conditions. 
        'on réaffecte à la créance courante les subventions 

        'Si la subvention_taux vaut 0, il faut aller chercher les valeurs par défaut
        lngrequete = "  SELECT ELRETRA_SubventionAttrib.Subvention_Id, SubventionVar_Id, SUM(SubventionAttrib_Mnt) AS SubventionAttrib_Mnt "
        ' Amount attributions (Num above 4) of the previous creance are summed per subsidy and
        ' SubventionVar_Id. The HAVING clause drops subsidies whose rows cancel out, so 300 and
        ' -300 are dropped while 300 alone is kept.
        lngrequete += " FROM ELRETRA_SubventionAttrib "
        lngrequete += "   INNER JOIN ELRETRA_Subvention ON ELRETRA_Subvention.Subvention_Id = ELRETRA_SubventionAttrib.Subvention_Id "
        lngrequete += " WHERE Creance_Id = " & Creance_Id_Prec
        lngrequete += "   AND SubventionAttrib_Num > 4 "
        lngrequete += "   AND ELRETRA_SubventionAttrib.Subvention_Id IN ( " & lstSubventionSql & " ) "
        lngrequete += " GROUP BY ELRETRA_SubventionAttrib.Subvention_Id, SubventionVar_Id "
        lngrequete += " HAVING SUM(SubventionAttrib_Mnt) <> 0 "

        If Not BDD.ExecuteSelect(lngrequete, "SubventionPrecedente", dtsdta, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If dtsdta.Tables("SubventionPrecedente").Rows.Count > 0 Then
            For Each dtrdta In dtsdta.Tables("SubventionPrecedente").Rows
                ' The period table is emptied before each query, so that Rows(0) cannot be a row
                ' left over from the previous subsidy.
                If dtsdta.Tables.Contains("SubventionPeriode") Then : dtsdta.Tables("SubventionPeriode").Clear() : End If

                'Récupération du montant de la subvention période
                lngrequete = "  SELECT Subvention_Id, SubventionPeriode_Mnt_Defo, SubventionPeriode_Paiement_Separe, SubventionPeriode_Avant_RP "
                ' The default amount comes from the period of the current creance, found by
                ' subquery, and rows with a null default are excluded.
                lngrequete += " FROM ELRETRA_SubventionPeriode "
                lngrequete += " WHERE Subvention_Id = " & dtrdta("Subvention_Id")
                lngrequete += "   AND Periode_Id = (SELECT ELRETRA_Creance.Periode_Id FROM ELRETRA_Creance WHERE Creance_Id = " & Creance_Id & ")"
                lngrequete += "   AND SubventionPeriode_Mnt_Defo IS NOT Null "

                If Not BDD.ExecuteSelect(lngrequete, "SubventionPeriode", dtsdta, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                If dtsdta.Tables("SubventionPeriode").Rows.Count > 0 Then
                    dtrdta2 = dtsdta.Tables("SubventionPeriode").Rows(0)
                    lngMontant = Conversion.Convert.SiDbNull(dtrdta2.Item("SubventionPeriode_Mnt_Defo"), Conversion.Convert.RetourDbNull.Zero)

                    ' For a variable subsidy, the computed amount replaces the period default. A
                    ' negative result aborts the whole process, and zero creates nothing.
                    If Not IsDBNull(dtrdta("SubventionVar_Id")) Then
                        lngMontant = CalculerMntSubventionVar(Creance_Id, dtrdta("Subvention_Id"), Nothing)
                    End If

                    If lngMontant < 0 Then
                        Return False
                    ElseIf lngMontant > 0 Then
                        'On crée une subvention attribution de montant
                        If CreationSubventionAttrib(Creance_Id, dtrdta("Subvention_Id"), lngSubventionMotif_Id, lngMontant, 0, dtrdta2("SubventionPeriode_Paiement_Separe"), _
                                                dtrdta2("SubventionPeriode_avant_RP"), GetNextSubventionAttribNum(Creance_Id)) = -1 Then
                            ' The new amount row gets the next free number from
                            ' GetNextSubventionAttribNum, not the previous creance's number.
                            Return False
                        End If
                    End If
                End If
            Next
        End If

        'On traite à présent les subventions de taux
        dtsdta = Nothing
        ' Rate attributions (Num 0 to 4) of the previous creance are summed per subsidy and
        ' number, and a net rate of zero is dropped. Unlike amounts, each rate keeps its slot
        ' number on the current creance.
        lngrequete = "  SELECT Subvention_Id, SubventionAttrib_Num, SUM(SubventionAttrib_Taux) AS SubventionAttrib_Taux "
        lngrequete += " FROM ELRETRA_SubventionAttrib "
        lngrequete += " WHERE Creance_Id = " & Creance_Id_Prec
        lngrequete += "   AND SubventionAttrib_Num <= 4 "
        lngrequete += "   AND Subvention_Id IN ( " & lstSubventionSql & " ) "
        lngrequete += " GROUP BY Subvention_Id, SubventionAttrib_Num "
        lngrequete += " HAVING SUM(SubventionAttrib_Taux) <> 0 "

        If Not BDD.ExecuteSelect(lngrequete, "SubventionPrecedente", dtsdta, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If dtsdta.Tables("SubventionPrecedente").Rows.Count > 0 Then
            For Each dtrdta In dtsdta.Tables("SubventionPrecedente").Rows
                If dtsdta.Tables.Contains("SubventionPeriode") Then : dtsdta.Tables("SubventionPeriode").Clear() : End If

                'Récupération du taux par défaut de la subvention période
                lngrequete = "  SELECT Subvention_Id, SubventionPeriode_Taux_Defo, SubventionPeriode_Paiement_Separe, SubventionPeriode_Avant_RP "
                lngrequete += " FROM ELRETRA_SubventionPeriode "
                lngrequete += " WHERE Subvention_Id = " & dtrdta("Subvention_Id")
                lngrequete += "   AND Periode_Id = (SELECT ELRETRA_Creance.Periode_Id FROM ELRETRA_Creance WHERE Creance_Id = " & Creance_Id & ")"
                lngrequete += "   AND SubventionPeriode_Taux_Defo IS NOT Null "
                ' Only a positive default rate for the current period leads to a new rate row.
                lngrequete += "   AND SubventionPeriode_Taux_Defo > 0 "

                If Not BDD.ExecuteSelect(lngrequete, "SubventionPeriode", dtsdta, False) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
                ' The rate row is created with amount 0 and Paiement_Separe False. Avant_RP is
                ' True only for Num below 3, so Num 1 gives True and Num 3 gives False.
                If dtsdta.Tables("SubventionPeriode").Rows.Count > 0 Then
                    dtrdta2 = dtsdta.Tables("SubventionPeriode").Rows(0)

                    'On crée une subvention attribution de taux
                    If CreationSubventionAttrib(Creance_Id, dtrdta("Subvention_Id"), lngSubventionMotif_Id, 0, dtrdta2("SubventionPeriode_Taux_Defo"), False, _
                                            dtrdta("SubventionAttrib_Num") < 3, dtrdta("SubventionAttrib_Num")) = -1 Then
                        Return False
                    End If
                End If
            Next
        End If

        Return True
    End Function
#End Region

#Region "Rappel"

    ''' Rôle         : Génération du rappel recherché
    ''' Paramètres   : ID de la créance 
    ''' Accès        : Système
    ''' Retour       : ID du rappel créé, -1 si une erreur s'est produite
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function CreationRappel(ByVal Creance_Id As Integer, ByVal Famille As RappelFamille,
                                   ByVal Rappel_Id As Integer, ByVal Rappel_Lib As String, ByVal Montant As Integer,
                                   ByVal Motif As String, ByVal Paiement_Separe As Boolean,
                                   ByVal Avant_RP As Boolean, ByVal Subvention_Id As Integer) As Integer

        'Insere une créance de type rappel portant sur la créance
        Dim lngrequete As String
        Dim dtsdta As DataSet

        ' The wait cursor is set here and restored on both exit paths below.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)
        ' -1 asks for a new id from NextId('ELRETRA_Rappel'). Any other value is inserted as given.
        If Rappel_Id = -1 Then
            lngrequete = "SELECT NextId('ELRETRA_Rappel') "
            dtsdta = New DataSet
            ' On failure Rappel_Id is still -1, so the caller receives -1.
            If Not BDD.ExecuteSelect(lngrequete, "RappelId", dtsdta, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
                Return Rappel_Id
            End If
            ' NextId returns a single value, read from the first column of the first row.
            Rappel_Id = dtsdta.Tables(0).Rows(0)(0)
        End If

        ' Rappel_Constat is always inserted as Null, so a new reminder is never recorded.
        lngrequete = "INSERT INTO ELRETRA_Rappel (Rappel_Id, Creance_Id, Rappel_Lib, Rappel_Famille, Rappel_Mnt_Rappel, Rappel_Constat, Subvention_Id, Rappel_Motif, Rappel_Paiement_Separe, Rappel_Avant_RP)"
        lngrequete += "VALUES ("
        lngrequete += Rappel_Id & ", "
        lngrequete += Creance_Id & ", "
        lngrequete += Conversion.Convert.ToTxtBDD(Rappel_Lib) & ", "
        ' The enum is concatenated as its numeric value. Subvention_Id is written only for the
        ' RM_Subvention family and is Null otherwise.
        lngrequete += Famille & ", "
        lngrequete += Montant & ", "
        lngrequete += "Null, "
        lngrequete += IIf(Famille = RappelFamille.RM_Subvention, Subvention_Id, "Null") & ", "
        lngrequete += Conversion.Convert.ToTxtBDD(Motif) & ", "
        ' The Booleans are concatenated as the text True or False.
        lngrequete += Paiement_Separe & ", "
        lngrequete += Avant_RP & ") "

        ' An insert failure returns -1 even when the caller supplied the id.
        If Not BDD.ExecuteInsert(lngrequete, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Rappel_Id = -1
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
        Return Rappel_Id
    End Function

    ''' <summary>
    ''' Returns the id of an unrecorded reminder with a positive amount for this creance and family.
    ''' It returns -1 when there is none and 0 on a query error, so callers must tell these apart.
    ''' With several matches, the query has no ORDER BY, so which row comes first is not fixed.
    ''' </summary>
    Public Function GetIdRappelNonConstate(ByVal Creance_Id As Integer, ByVal Famille As RappelFamille) As Integer
        Dim lngrequete As String
        Dim dtsdta As DataSet
        Dim lngId As Integer = -1

        lngrequete = String.Empty
        lngrequete = "  SELECT Rappel_Id"
        lngrequete += " FROM ELRETRA_Rappel"
        lngrequete += " WHERE Creance_Id = " & Creance_Id
        lngrequete += " AND Rappel_Famille = " & Famille
        lngrequete += " AND Rappel_Constat Is Null"
        lngrequete += " AND Rappel_Mnt_Rappel > 0"
        dtsdta = New DataSet
        If Not BDD.ExecuteSelect(lngrequete, "RMVar_Id", dtsdta, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If
        If dtsdta.Tables(0).Rows.Count > 0 Then lngId = dtsdta.Tables(0).Rows(0)(0)
        Return lngId
    End Function

#End Region

End Module
