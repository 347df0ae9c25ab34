' Checks whether a receivable may be deleted, updates its attributes, stamps the validation date
' of printed notices and reminders, copies household data from an earlier receivable and sums
' annual flat fees. Every method builds a SQL string, runs it through BDD.ExecuteSelect or
' BDD.ExecuteUpdate, and on failure shows BDD.ErrorMessage before returning False or 0. The
' deletion check works in two stages. Hard blockers on the record itself are reported together and
' stop the check. Accounting entries are then gathered and either block deletion outright or lead
' to a Yes/No confirmation. Option Strict Off lets row values be compared with True, numbers and
' each other through late binding.
Option Strict Off
Option Explicit On

Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Environnement
Imports VELRELIA.Message

Partial Module modFonctions 'IMPORTANT : ajouter le mot clé (Partial) dans la déclaration du module

#Region "Méthodes privées"
    ''' <summary>
    ''' Returns True only when every test passes and, if accounting entries exist, the user
    ''' confirms. It returns False for a non-numeric id, a failed query, a count other than exactly
    ''' one record row, any stage-one blocker, any entry on FQE or BE, or the user answering No.
    ''' </summary>
    Private Function IsSupprimableCreance(ByVal Creance_Id As Object) As Boolean
        'Seul un identifiant numérique est accepté
        If Not IsNumeric(Creance_Id) Then
            ' Creance_Id is an Object and is pasted straight into each query below, so anything
            ' non-numeric is turned away before any SQL is built.
            Return False
        End If

        Dim sSql As String = String.Empty
        ' One DataSet is reused for every query, each result going into its own named table
        ' ("Creance", "BFM", "DiskTG", "Encaissement" and so on), so each test reads back the
        ' table filled just before it.
        Dim Creance As DataSet = New DataSet
        ' Collects one line per blocking reason, so the user sees every problem at once instead of
        ' only the first.
        Dim sMessage As String = String.Empty
        'Pb : On ne peut pas supprimer une créance appartenant à un fichier TG dont le statut n'est pas "Validé"

        'Tests rapides
        sSql = "  SELECT TSF_Hote.Hote_Cache, TSF_Hote.Hote_Fiche_Bloque, ELRETRA_Creance.Creance_Constat, ELRETRA_Creance.Creance_Contentieux "
        ' The inner join to TSF_Hote means a receivable whose host row is absent yields no row,
        ' which the row-count test below treats as not deletable.
        sSql &= " FROM ELRETRA_Creance "
        sSql &= "   INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id "
        sSql &= " WHERE ELRETRA_Creance.Creance_Id = " & Creance_Id
        If Not BDD.ExecuteSelect(sSql, "Creance", Creance, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' Zero rows (unknown id or missing host) or several rows both end the check with False and
        ' no message.
        If Creance.Tables("Creance").Rows.Count <> 1 Then
            Return False
        End If
        If Creance.Tables("Creance").Rows(0).Item("Hote_Cache") = True Then
            sMessage &= vbNewLine & " - la fiche est cachée"
        End If
        If Creance.Tables("Creance").Rows(0).Item("Hote_Fiche_Bloque") = True Then
            sMessage &= vbNewLine & " - la fiche est bloquée"
        End If
        ' Any non-null Creance_Constat value counts as an existing finding, whatever it contains.
        If Not IsDBNull(Creance.Tables("Creance").Rows(0).Item("Creance_Constat")) Then
            sMessage &= vbNewLine & " - la fiche fait déjà l'objet d'une constatation"
        End If
        If Creance.Tables("Creance").Rows(0).Item("Creance_Contentieux") = True Then
            sMessage &= vbNewLine & " - la créance est au contentieux"
        End If
        ' The period-closure test is delegated to the shared ELRETRA helper with the same raw id.
        If VELRELIA.Global.ELRETRA.IsPeriodeCloturee(Creance_Id) Then
            sMessage &= vbNewLine & " - la créance appartient à une période cloturée"
        End If

        'Test d'appartenance à une clôture de fin de mois
        sSql = "  SELECT COUNT(DISTINCT TSC_Journal.Journal_Piece) "
        sSql &= " FROM TSC_Journal "
        sSql &= "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
        sSql &= " WHERE TSC_JournalCreance.Creance_Id = " & Creance_Id
        sSql &= "   AND TSC_Journal.Bfm_Id IS NOT Null "
        ' COUNT always returns exactly one row, even when nothing matches, so Rows(0) exists for
        ' the test that follows.
        If Not BDD.ExecuteSelect(sSql, "BFM", Creance, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Creance.Tables("BFM").Rows(0).Item(0) > 0 Then
            sMessage &= vbNewLine & " - cette créance fait partie d'une clôture de fin de mois"
        End If

        'Test d'appartenance à un DiskTG
        sSql = "  SELECT COUNT(TSC_DiskTG.DiskTG_Id) "
        sSql &= " FROM TSC_DiskTG "
        sSql &= " WHERE TSC_DiskTG.Creance_Id = " & Creance_Id
        ' Same single-row COUNT pattern, here counting pending TG file entries that reference the
        ' receivable.
        If Not BDD.ExecuteSelect(sSql, "DiskTG", Creance, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Creance.Tables("DiskTG").Rows(0).Item(0) > 0 Then
            sMessage &= vbNewLine & " - cette créance fait partie d'un fichier TG en attente de validation"
        End If

        ' Example: a hidden record that also sits in a pending TG file produces two reason lines
        ' in one message, and the function stops here before any accounting query runs.
        If sMessage.Length > 0 Then
            msgBox.Show("Suppression de la créance impossible :" & sMessage & vbNewLine & vbNewLine & "Pour pouvoir supprimer cette créance, vous devez au préalable corriger ces points bloquants", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        'Tests sur les écritures comptables
        Dim blnBE As Boolean = False
        ' The message is reset for the accounting stage. blnBE becomes True as soon as any entry
        ' is found on FQE or BE, which turns the final prompt into a refusal.
        sMessage = String.Empty

        'Encaissements
        sSql = "  SELECT MIN(FQE_Id) AS FQE, MIN(BE_Id) AS BE, Journal_Piece, COUNT(DISTINCT TSC_Journal.Hote_Id) AS NbHotes "
        ' The subquery finds the collection pieces that have a line on this receivable. The outer
        ' query then takes every collection line of those pieces, including lines of other
        ' receivables and hosts, and groups them per piece. MIN(FQE_Id) and MIN(BE_Id) are
        ' therefore null only when no line of the piece carries one.
        sSql &= " FROM TSC_Journal "
        sSql &= "   LEFT JOIN TSC_JournalEncaiss ON TSC_JournalEncaiss.Journal_Id = TSC_Journal.Journal_Id "
        sSql &= " WHERE TSC_Journal.Journal_Acte = " & ActeComptable.Encaissement
        sSql &= "   AND TSC_Journal.Journal_Piece IN ( "
        sSql &= "             SELECT J.Journal_Piece"
        sSql &= "             FROM TSC_Journal AS J"
        sSql &= "               INNER JOIN TSC_JournalCreance AS JC ON JC.Journal_Id = J.Journal_Id "
        sSql &= "             WHERE J.Journal_Acte = " & ActeComptable.Encaissement
        sSql &= "               AND JC.Creance_Id = " & Creance_Id
        sSql &= "                                    )"
        sSql &= " GROUP BY Journal_Piece "
        sSql &= " ORDER BY FQE "
        If Not BDD.ExecuteSelect(sSql, "Encaissement", Creance, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' The count shown is the number of distinct pieces. Example: two pieces, one with a BE,
        ' gives " - 2 encaissements (dont certains sur BE)" and sets blnBE.
        If Creance.Tables("Encaissement").Rows.Count > 0 Then
            sMessage &= vbNewLine & " - " & Creance.Tables("Encaissement").Rows.Count & " encaissements"
            ' The FQE test reads only the first row of the ordered result, whereas the BE test
            ' below filters all rows with DataTable.Select.
            If Not IsDBNull(Creance.Tables("Encaissement").Rows(0).Item("FQE")) Then
                sMessage &= " (dont certains sur FQE)"
                blnBE = True
            End If
            If Creance.Tables("Encaissement").Select("BE IS NOT Null").Length > 0 Then
                sMessage &= " (dont certains sur BE)"
                blnBE = True
            End If
            ' Pieces spanning several persons only add text. They do not set blnBE, so on their
            ' own they lead to a confirmation rather than a refusal.
            If Creance.Tables("Encaissement").Select("NbHotes > 1").Length > 0 Then
                sMessage &= " (dont certains sur plusieurs personnes)"
            End If
        End If

        'Prélévements
        sSql = "  SELECT DISTINCT FQE_Id, Journal_Piece "
        ' Unlike collections, direct debits are read straight from this receivable's own lines.
        ' DISTINCT on the FQE_Id/Journal_Piece pair means a piece whose lines carry two FQE ids is
        ' counted twice.
        sSql &= " FROM TSC_Journal "
        sSql &= "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
        sSql &= " WHERE TSC_JournalCreance.Creance_Id = " & Creance_Id
        sSql &= "   AND TSC_Journal.Journal_Acte = " & ActeComptable.Prelevement
        sSql &= " ORDER BY FQE_Id "
        If Not BDD.ExecuteSelect(sSql, "Prelevement", Creance, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Creance.Tables("Prelevement").Rows.Count > 0 Then
            sMessage &= vbNewLine & " - " & Creance.Tables("Prelevement").Rows.Count & " prélèvements"
            If Not IsDBNull(Creance.Tables("Prelevement").Rows(0).Item("FQE_Id")) Then
                sMessage &= " (dont certains sur FQE)"
                blnBE = True
            End If
        End If

        'Remboursements
        sSql = "  SELECT DISTINCT FQE_Id, Journal_Piece "
        ' Refunds use the same per-receivable shape as direct debits, so the FQE test again looks
        ' only at the first row ordered by FQE_Id.
        sSql &= " FROM TSC_Journal "
        sSql &= "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
        sSql &= " WHERE TSC_JournalCreance.Creance_Id = " & Creance_Id
        sSql &= "   AND TSC_Journal.Journal_Acte = " & ActeComptable.Remboursement
        sSql &= " ORDER BY FQE_Id "
        If Not BDD.ExecuteSelect(sSql, "Remboursement", Creance, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Creance.Tables("Remboursement").Rows.Count > 0 Then
            sMessage &= vbNewLine & " - " & Creance.Tables("Remboursement").Rows.Count & " remboursements"
            If Not IsDBNull(Creance.Tables("Remboursement").Rows(0).Item("FQE_Id")) Then
                sMessage &= " (dont certains sur FQE)"
                blnBE = True
            End If
        End If

        'Transferts
        sSql = "  SELECT MIN(FQE_Id) AS FQE, Journal_Piece "
        ' Transfers use the piece-based pattern of collections without a BE column. Every transfer
        ' line of a piece touching this receivable contributes to its MIN(FQE_Id).
        sSql &= " FROM TSC_Journal "
        sSql &= " WHERE TSC_Journal.Journal_Acte = " & ActeComptable.Transfert
        sSql &= "   AND TSC_Journal.Journal_Piece IN ( "
        sSql &= "             SELECT J.Journal_Piece"
        sSql &= "             FROM TSC_Journal AS J"
        sSql &= "               INNER JOIN TSC_JournalCreance AS JC ON JC.Journal_Id = J.Journal_Id "
        sSql &= "             WHERE J.Journal_Acte = " & ActeComptable.Transfert
        sSql &= "               AND JC.Creance_Id = " & Creance_Id
        sSql &= "                                    )"
        sSql &= " GROUP BY Journal_Piece "
        sSql &= " ORDER BY FQE "
        If Not BDD.ExecuteSelect(sSql, "Transfert", Creance, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Creance.Tables("Transfert").Rows.Count > 0 Then
            sMessage &= vbNewLine & " - " & Creance.Tables("Transfert").Rows.Count & " transferts"
            If Not IsDBNull(Creance.Tables("Transfert").Rows(0).Item("FQE")) Then
                sMessage &= " (dont certains sur FQE)"
                blnBE = True
            End If
        End If

        'Réaffectations
        sSql = "  SELECT MIN(FQE_Id) AS FQE, Journal_Piece "
        ' Reallocations repeat the transfer logic with the Reaffectation act code.
        sSql &= " FROM TSC_Journal "
        sSql &= " WHERE TSC_Journal.Journal_Acte = " & ActeComptable.Reaffectation
        sSql &= "   AND TSC_Journal.Journal_Piece IN ( "
        sSql &= "             SELECT J.Journal_Piece"
        sSql &= "             FROM TSC_Journal AS J"
        sSql &= "               INNER JOIN TSC_JournalCreance AS JC ON JC.Journal_Id = J.Journal_Id "
        sSql &= "             WHERE J.Journal_Acte = " & ActeComptable.Reaffectation
        sSql &= "               AND JC.Creance_Id = " & Creance_Id
        sSql &= "                                    )"
        sSql &= " GROUP BY Journal_Piece "
        sSql &= " ORDER BY FQE "
        If Not BDD.ExecuteSelect(sSql, "Reaffectation", Creance, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Creance.Tables("Reaffectation").Rows.Count > 0 Then
            sMessage &= vbNewLine & " - " & Creance.Tables("Reaffectation").Rows.Count & " réaffectations"
            If Not IsDBNull(Creance.Tables("Reaffectation").Rows(0).Item("FQE")) Then
                sMessage &= " (dont certaines sur FQE)"
                blnBE = True
            End If
        End If

        'Paiements non déductibles
        sSql = "  SELECT DISTINCT FQE_Id, Journal_Piece "
        ' Non-deductible payments are only counted and listed. They never set blnBE, so they can
        ' only ever lead to the confirmation prompt.
        sSql &= " FROM TSC_Journal "
        sSql &= "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
        sSql &= " WHERE TSC_JournalCreance.Creance_Id = " & Creance_Id
        sSql &= "   AND TSC_Journal.Journal_Acte = " & ActeComptable.PaiementSepare
        sSql &= " ORDER BY FQE_Id "
        If Not BDD.ExecuteSelect(sSql, "PaiementSepare", Creance, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If Creance.Tables("PaiementSepare").Rows.Count > 0 Then
            sMessage &= vbNewLine & " - " & Creance.Tables("PaiementSepare").Rows.Count & " paiements non déductibles"
        End If

        'Message d'erreur éventuel
        If sMessage.Length > 0 Then
            ' If no accounting entry was found, sMessage is empty and the function goes straight
            ' to True without any prompt.
            If blnBE Then
                msgBox.Show("Cette créance possède des écritures comptables bloquantes :" & sMessage & vbNewLine & vbNewLine & "Pour pouvoir supprimer cette créance, vous devez d'abord annuler les BE et FQE bloquants.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            Else
                ' Only an explicit No stops the deletion; Yes falls through to True.
                If msgBox.Show("Cette créance possède des écritures comptables :" & sMessage & vbNewLine & vbNewLine & "Voulez-vous continuer ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If
        End If

        Return True
    End Function
#End Region

#Region "Méthodes Publiques"
    ''' <summary>
    ''' Overwrites the receivable's mode, flat fee, category, level, division and regime, and stamps
    ''' Creance_Modif with the current time. Integer arguments are concatenated as they are, and
    ''' text arguments go through ToTxtBDD.
    ''' </summary>
    Public Function ModificationCreance(ByVal Creance_Id As Integer, ByVal Hote_Mode As Integer, ByVal Forfait_Id As Integer, ByVal Categorie_Id As String, ByVal Niveau_Id As Integer, ByVal Division_Divcod As String, ByVal Regime_Lib As String) As Boolean
        Dim sSql As String = "  UPDATE ELRETRA_Creance "
        sSql &= " SET "
        sSql &= "   Hote_Mode = " & Hote_Mode & ", "
        ' IIf evaluates both branches and returns an Object. Passing -1 yields "Forfait_Id = Null,
        ' ", and any other value yields its number.
        sSql &= "   Forfait_Id = " & IIf(Forfait_Id = -1, "Null", Forfait_Id) & ", "
        sSql &= "   Categorie_Id = " & ToTxtBDD(Categorie_Id) & ", "
        sSql &= "   Niveau_Id = " & Niveau_Id & ", "
        sSql &= "   Division_Divcod = " & ToTxtBDD(Division_Divcod) & ", "
        sSql &= "   Regime_Lib = " & ToTxtBDD(Regime_Lib) & ", "
        sSql &= "   Creance_Modif = " & ToDateBDD(Now)
        sSql &= " WHERE Creance_Id = " & Creance_Id
        If Not BDD.ExecuteUpdate(sSql, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Valider l'édition de la créance
    ''' </summary>
    ''' <param name="_NumEdition">Le numéro de l'édition concernée</param>
    ''' <param name="_lstCreanceId">La liste des créances</param>
    ''' <returns>False en cas d'erreur, True sinon</returns>
    ''' <remarks>On appellera cette méthode au clic sur le bouton 'Valider' de la FrmAvisFamille.</remarks>
    Public Function GererValidationAvisFamille(ByVal _NumEdition As Integer, ByVal _lstCreanceId As String) As Boolean
        ' The edition number fixes three things: the label used in the person events, the singular
        ' or plural phrase for the prompt, and the name of the date column to stamp.
        Dim sLibEdition As String = ""
        Dim sLibCreance As String = ""
        Dim sName As String = ""

        Select Case _NumEdition
            Case VELRELIA.Edition.ELRETRA.AvisDetaille
                sLibEdition = "Avis détaillé"
                ' Plurality is decided only by the presence of a comma. For example, "12,15" gives
                ' "ces avis détaillés" and "12" gives "cet avis détaillé".
                sLibCreance = IIf(_lstCreanceId.Contains(","), "ces avis détaillés", "cet avis détaillé")
                sName = "Creance_Avis_Detail"

            Case VELRELIA.Edition.ELRETRA.Relance1
                sLibEdition = "Relance n°1"
                sLibCreance = IIf(_lstCreanceId.Contains(","), "ces relances n°1", "cette relance n°1")
                sName = "Creance_Relance1"

            Case VELRELIA.Edition.ELRETRA.Relance2
                sLibEdition = "Relance n°2"
                sLibCreance = IIf(_lstCreanceId.Contains(","), "ces relances n°2", "cette relance n°2")
                sName = "Creance_Relance2"

            Case VELRELIA.Edition.ELRETRA.Relance3
                sLibEdition = "Relance n°3"
                sLibCreance = IIf(_lstCreanceId.Contains(","), "ces relances n°3", "cette relance n°3")
                sName = "Creance_Relance3"

            ' An unrecognised edition number returns False before any prompt or database access.
            Case Else
                Return False
        End Select

        ' Answering No also returns False, the same value as an error, so a caller cannot tell a
        ' refusal from a failure.
        If msgBox.Show("Voulez-vous valider l'édition de " & sLibCreance & " ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' The resource manager is used only for the access-denied message in the Else branch.
            Dim Msg As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_Global", GetType(Ressources.Ressources).Assembly)

            'On met la column à jour avec la date du jour
            If Autorisation.TypeAcces(Droit.ValidationAvisFamille) = TypeAcces.Modif Then

                'Seule une liste d'identifiants numériques est acceptée
                If Not System.Text.RegularExpressions.Regex.IsMatch(_lstCreanceId, "^\s*\d+(\s*,\s*\d+)*\s*$") Then
                    ' Accepts comma-separated digits with optional spaces, such as " 12, 15 ,7 ".
                    ' A rejected list returns False silently, and this check runs only after the
                    ' confirmation and the rights check.
                    Return False
                End If

                'On met la colonne aux créances sélectionnées
                Dim sSql As String = String.Empty &
                    "  UPDATE ELRETRA_Creance " &
                    "   SET " & sName & " = " & ToDateBDD(Now) &
                    " WHERE Creance_Id IN ( " & _lstCreanceId & " ) "

                ' The column name comes from the Select Case above, never from the caller, and the
                ' id list has already passed the regex.
                If Not BDD.ExecuteUpdate(sSql) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                '----Paramètre pour générer des événements sur fiches personnes----
                Dim dtSoldes As New DataSet
                ' The inner join with CreanceSolde means a selected receivable with no row there
                ' gets its date stamped but no person event.
                sSql = "  SELECT ELRETRA_Creance.Hote_Id, CreanceSolde.SoldeCreance, Periode_Id "
                sSql &= " FROM ELRETRA_Creance "
                sSql &= "   INNER JOIN CreanceSolde ON CreanceSolde.Creance_Id = ELRETRA_Creance.Creance_Id"
                sSql &= " WHERE ELRETRA_Creance.Creance_Id IN ( " & _lstCreanceId & " ) "

                If Not BDD.ExecuteSelect(sSql, "Soldes", dtSoldes) Then
                    msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                Dim dr As DataRow
                Dim sSolde As String = ""
                ' For each receivable, the balance's sign picks the event text. Example: a
                ' SoldeCreance of -1500 is negated to 1500 before AmountToDecimal, and the text
                ' reads " - reste dû de " followed by that converted amount and the currency
                ' symbol.
                For Each dr In dtSoldes.Tables("Soldes").Rows
                    If dr("SoldeCreance") > 0 Then
                        sSolde = " - excédent de " & Convert.AmountToDecimal(dr("SoldeCreance")) & " " & GetCurrencySymbol()
                    ElseIf dr("SoldeCreance") < 0 Then
                        sSolde = " - reste dû de " & Convert.AmountToDecimal(-dr("SoldeCreance")) & " " & GetCurrencySymbol()
                    ElseIf dr("SoldeCreance") = 0 Then
                        sSolde = " - créance soldée"
                    End If
                    ' One event per host is written with the edition label plus the balance text.
                    ' The first failure returns False, so later rows in the loop get no event.
                    If Not Evenement.SetEvenFicheELRETRA(dr("Hote_Id"), sLibEdition & sSolde, dr("Periode_Id")) Then
                        Return False
                    End If
                Next

            Else
                ' Without modification rights on ValidationAvisFamille, nothing is written, and
                ' the resource message is shown.
                msgBox.Show(Msg.GetString("Droit.MsgBoxAcces"), Application.ProductName, MessageBoxButtons.OK)
                Return False
            End If

            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' On réattribut les informations de foyer à une créance ELRETRA.
    ''' Les aides variables sont réinitialisées lors de cette action
    ''' </summary>
    ''' <param name="Creance_Id">Créance sur lequel on doit supprimer ses aides variables/fixes</param>
    ''' <remarks>Fonction utilisée sur le formulaire permettant de créer une créance depuis une créance issue d'un autre module</remarks>
    Public Function ReattribuerInfosFoyer(ByVal Creance_Id As Integer, ByVal Creance_Id_Prec As Integer) As Boolean
        ' The household information is returned as a value holding at least a scale id and a
        ' fiscal income, where -1 marks an absent value.
        Dim Bareme As VELRELIA.Global.Bareme.InfosFoyer

        Try
            '----------- On charge les informations de la dernière créance sur laquelle ont a été créés des aides fixes
            Bareme = VELRELIA.Global.ELRETRA.GetInfosFoyerCreance(Creance_Id_Prec)
        Catch
            ' Any exception while loading the previous receivable's data returns False without a
            ' message.
            Return False
        End Try

        ' When both the scale id and the fiscal income are -1, there is nothing to copy, and the
        ' function returns True without touching the new receivable.
        If Bareme.iBaremeId <> -1 OrElse Bareme.iRevenuFiscal <> -1 Then
            Try
                '-----------On applique ces informations à la nouvelle créance
                VELRELIA.Global.ELRETRA.ModifierInfosFoyerCreanceEtCorrigerAidesVariables(Creance_Id, Bareme, False)
            Catch ex As Exception
                ' Unlike the loading step, a failure while applying the data is reported to the
                ' user together with the exception text.
                msgBox.Show("Une erreur est survenue lors de la reprise des informations de foyer de la créance précédente." & vbNewLine & "Détail : " & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' renvoie le montant du forfait annuel pour un étab, régime et une catégorie donnée
    ''' </summary>
    Public Function GetMontantForfaitAnnuel(ByVal AnneeCivile_Id As Integer, ByVal Categorie_Id As String, ByVal Etab_Id As Integer, ByVal Regime_Id As Integer) As Integer
        ' Adds up the flat-fee amounts of every period belonging to the given civil year, for one
        ' establishment, regime and category.
        Dim sSql As String = "  SELECT SUM(ELRETRA_Forfait.Forfait_Mnt_Forfait) AS MntAnnuel "
        sSql &= " FROM ELRETRA_Forfait "
        sSql &= "   INNER JOIN TSC_Periode ON ELRETRA_Forfait.Periode_Id = TSC_Periode.Periode_Id "
        sSql &= " WHERE TSC_Periode.AnneeCivile_Id = " & AnneeCivile_Id & " "
        sSql &= "   AND ELRETRA_Forfait.Categorie_Id = " & ToTxtBDD(Categorie_Id) & " "
        sSql &= "   AND ELRETRA_Forfait.Etab_Id = " & Etab_Id & " "
        sSql &= "   AND ELRETRA_Forfait.Regime_Id = " & Regime_Id & " "
        ' Only flat fees not tied to a scale (Bareme_Id null) enter the sum.
        sSql &= "   AND ELRETRA_Forfait.Bareme_Id IS NULL "

        Dim dsForfait As New DataSet
        If Not BDD.ExecuteSelect(sSql, "ForfaitAnnuel", dsForfait) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        Else
            ' The aggregate always yields one row, and its value is returned through an implicit
            ' conversion to Integer permitted by Option Strict Off. On query failure the function
            ' returns 0, which the caller cannot tell apart from a real total of zero.
            Return dsForfait.Tables(0).Rows(0).Item("MntAnnuel")
        End If
    End Function
#End Region

End Module
