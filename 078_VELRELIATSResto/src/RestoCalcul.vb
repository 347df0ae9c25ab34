' Recalculates restaurant journal passages (TSC_Journal rows) for chosen hosts and a date range,
' covering aid lines, division/quality/regime fields and tariff mode. Each public batch method
' cleans the host id list and selects journal rows ordered so that each passage's lines sit
' together. It then copies one passage at a time into a scratch table and passes it to a private
' per-passage method that writes SQL directly. Invoiced passages are refused and reported. The
' batches share the main form's progress bar, the global report and the popup's cancel flag, and
' return counters in ResultatRecalcul; a separate check says whether retroactive aid recalculation
' is allowed.
Imports VELRELIA.Global
Imports VELRELIA.Ressources
Imports VELRELIA.Forms
Imports VELRELIA.Conversion

''' <summary>
''' Every member is Shared, so callers use the class without an instance; apart from the resource
''' manager below, the state it touches lives in the global Variables objects (database access, main
''' form, report).
''' </summary>
Public Class RestoCalcul
    ''' <summary>
    ''' Resource manager over the VELRELIA.Ressources.Rapport resources, read from the assembly that
    ''' contains the Ressources type; the batches take the RepasFacture and RecalculAideJournalKo
    ''' texts from it when they refuse an invoiced passage.
    ''' </summary>
    Private Shared rmErreur As New System.Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Returns True only when none of the given hosts has an aid row that overlaps the period and
    ''' carries a non-zero maximum amount or a non-zero meal threshold; any such row blocks the
    ''' retroactive recalculation. A failed query shows the database error and also returns False,
    ''' so the return value alone does not tell a blocking aid from a query error.
    ''' </summary>
    Public Shared Function IsRecalculerAidesAuxRepasRetroactifPossible(ByVal Etab_Id As Integer, ByVal appli As Appli, ByVal usage As Usage, ByVal dateDebut As Date, ByVal dateFin As Date, ByVal lstHoteId As String) As Boolean
        Dim dtsPassage As New DataSet
        Dim sSql As String = ""

        ' The id list is spliced into the IN clause, so it is first reduced to comma-separated
        ' numbers by NettoyerListeIds.
        lstHoteId = NettoyerListeIds(lstHoteId)

        sSql = "  SELECT HoteAide.* "
        sSql &= " FROM HoteAide "
        sSql &= "   INNER JOIN TSF_Hote ON HoteAide.Hote_Id = TSF_Hote.Hote_Id "

        sSql &= " WHERE TSF_Hote.Hote_Id IN (" & lstHoteId & ")"

        ' Establishment and usage filters are only added for a positive Etab_Id and a non-zero
        ' usage; 0 means every establishment or every usage.
        If Etab_Id > 0 Then
            sSql &= "   AND TSF_Hote.Etab_Id = " & Etab_Id
        End If
        If usage <> 0 Then
            sSql &= "   AND Aide_Usage = " & usage
        End If

        ' Overlap test between the aid's validity and the period: the aid starts on or before
        ' dateFin and has no end or ends on or after dateDebut. Example: period 15/03–10/04 and
        ' aid 01/03–20/03 overlap, since 01/03 <= 10/04 and 20/03 >= 15/03; an aid ending 14/03
        ' does not.
        sSql &= "   AND HoteAide_Date_Debut <= " & Convert.ToDateBDD(dateFin.ToShortDateString) & " "
        sSql &= "   AND (HoteAide_Date_Fin IS Null OR HoteAide_Date_Fin >= " & Convert.ToDateBDD(dateDebut.ToShortDateString) & ") "

        ' Only aids with a cap (HoteAide_Montant_Max) or a meal-count threshold
        ' (HoteAide_Nb_Repas_Seuil) count here; NULL and 0 are both treated as unset.
        sSql &= "   AND ("
        sSql &= "         (HoteAide_Montant_Max IS NOT NULL AND HoteAide_Montant_Max <> 0) "
        sSql &= "         OR"
        sSql &= "         (HoteAide_Nb_Repas_Seuil IS NOT NULL AND HoteAide_Nb_Repas_Seuil <> 0) "
        sSql &= "       )"

        ' Execute the SQL.
        If Not Variables.BDD.ExecuteSelect(sSql, "AideParHote", dtsPassage, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Any matching row makes the result False.
        Return (dtsPassage.Tables("AideParHote").Rows.Count = 0)
    End Function

    ''' <summary>
    ''' Batch recalculation of aid lines on paying restaurant passages. It loads the passages and
    ''' the hosts' aids, regroups journal lines by Journal_Piece, and for each non-invoiced passage
    ''' calls RecalculerAidesSurUnPassage with the aids of that passage's host. dDebutProgress and
    ''' dFinProgress give the slice of the shared progress bar this call fills, so several steps can
    ''' share one bar. The returned structure carries the totals, with bResultat False after any
    ''' error or cancellation.
    ''' </summary>
    Public Shared Function RecalculerAidesAuxRepas(ByVal Etab_Id As Integer, ByVal appli As Appli, ByVal usage As Usage, ByVal dateDebut As Date, ByVal dateFin As Date, ByVal lstHoteId As String, ByVal frmParent As PopupTS, ByVal bAiderLesDebitsRepasReservesNonConsommes As Boolean, Optional ByVal dDebutProgress As Decimal = 0, Optional ByVal dFinProgress As Decimal = 100) As ResultatRecalcul

        Dim bResultat As New ResultatRecalcul
        Dim bPassageModifie As Boolean
        Dim dProgress As Decimal

        ' Initialisation du rapport
        bResultat.bResultat = True

        ' Counters start at zero; each completed passage adds 1 to the total and 1 to exactly one
        ' of modified, unchanged or in error.
        bResultat.iNbPassagesTotal = 0
        bResultat.iNbPassagesModifies = 0
        bResultat.iNbPassagesInchanges = 0
        bResultat.iNbPassagesAvecErreur = 0

        lstHoteId = NettoyerListeIds(lstHoteId)

        Try
            ' Déclaration des variables
            Dim passage As DataRow
            Dim dtsPassage As DataSet
            Dim dtPassage As DataTable
            Dim iHoteId As Integer
            Dim arrAide() As DataRow
            Dim sSql As String = ""
            Dim iCpt As Integer

            ' Requéte des passages
            sSql = "  SELECT TSC_Journal.*, Hote_Elenom, Hote_Elepre, TO_CHAR(Journal_Date_Heure_Action, 'dd/MM/yy') AS JourPassage "
            sSql &= " FROM TSC_Journal "
            sSql &= "   INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            sSql &= " WHERE TSC_Journal.Journal_Piece IS NOT Null "    ' Uniquement les passages payants

            ' Journal_Passage_Ok is used directly as a boolean predicate, and lines already linked
            ' to a Bfm_Id are left out.
            sSql &= "   AND Journal_Passage_Ok"
            sSql &= "   AND TSC_Journal.Bfm_Id IS Null "

            If Etab_Id > 0 Then
                sSql &= "   AND TSF_Hote.Etab_Id = " & Etab_Id
            End If
            ' The journal act is derived from the application through GetActe, so only lines of
            ' that act are recalculated.
            sSql &= "   AND TSC_Journal.Journal_Acte = " & [Global].Data.GetActe(appli)
            If usage <> 0 Then
                sSql &= "   AND TSC_Journal.Journal_Usage = " & usage
            End If
            ' Half-open date window: lines from midnight of dateDebut up to, but excluding,
            ' midnight after dateFin. Example: dateFin 10/04 gives "< 11/04", so a line at 10/04
            ' 23:30 is included.
            sSql &= "   AND TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(dateDebut.ToShortDateString)
            sSql &= "   AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(dateFin.AddDays(1).ToShortDateString)
            sSql &= "   AND TSC_Journal.Hote_Id IN (" & lstHoteId & ")"

            ' Sorting by host then piece keeps every line of one passage contiguous, which the
            ' grouping loop below relies on; within a piece, lines are further ordered by whether
            ' they carry a debit and by Aide_Id descending.
            sSql &= " ORDER BY TSC_Journal.Hote_Id, Journal_Piece, (Journal_Mnt_Debit IS NOT NULL), Aide_Id DESC "

            dtsPassage = New DataSet
            ' Execute the SQL.
            If Not Variables.BDD.ExecuteSelect(sSql, "RecalculAide", dtsPassage, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                bResultat.bResultat = False
                Return bResultat
            End If

            ' Requéte des aides autorisées
            sSql = "  SELECT HoteAide.* "
            sSql &= " FROM HoteAide "
            sSql &= "   INNER JOIN TSF_Hote ON HoteAide.Hote_Id = TSF_Hote.Hote_Id "

            ' Loads every aid of the listed hosts whose validity overlaps the period, with the
            ' same overlap test as the pre-check but without its amount or threshold filter; the
            ' rows go into the same DataSet under the table name AideParHote.
            sSql &= " WHERE TSF_Hote.Etab_Id = " & Etab_Id
            sSql &= "   AND TSF_Hote.Hote_Id IN (" & lstHoteId & ")"
            If usage <> 0 Then
                sSql &= "   AND Aide_Usage = " & usage
            End If

            sSql &= "   AND HoteAide_Date_Debut <= " & Convert.ToDateBDD(dateFin.ToShortDateString) & " "
            sSql &= "   AND (HoteAide_Date_Fin IS Null OR HoteAide_Date_Fin >= " & Convert.ToDateBDD(dateDebut.ToShortDateString) & ") "

            ' Execute the SQL.
            If Not Variables.BDD.ExecuteSelect(sSql, "AideParHote", dtsPassage, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                bResultat.bResultat = False
                Return bResultat
            End If

            ' Initiaisation de la jauge
            dProgress = dDebutProgress
            bPassageModifie = False
            ' The bar starts at dDebutProgress and is made visible here; it is hidden in Finally
            ' only when this call's slice ends at 100.
            Variables.fMain.ProgressBar.Position = dProgress
            Variables.fMain.ProgressBar.Visible = True

            ' Clone copies the schema only, giving an empty scratch table with the same columns;
            ' it receives the lines of one passage at a time and is cleared after each.
            dtPassage = dtsPassage.Tables("RecalculAide").Clone

            ' Pour chaque journal
            For iCpt = 0 To dtsPassage.Tables("RecalculAide").Rows.Count - 1

                ' Lines are appended to dtPassage until the next row has another Journal_Piece or
                ' the end is reached; only then is the passage processed. Example: pieces 10, 10,
                ' 10, 11 give one passage of three lines handled at index 2 and one of a single
                ' line handled at index 3.
                passage = dtsPassage.Tables("RecalculAide").Rows(iCpt)

                ' Charger un passage complet dans la table
                dtPassage.Rows.Add(passage.ItemArray)

                ' Si c'est le dernier journal du passage
                If iCpt = dtsPassage.Tables("RecalculAide").Rows.Count - 1 _
                OrElse dtsPassage.Tables("RecalculAide").Rows(iCpt + 1).Item("Journal_Piece") <> passage.Item("Journal_Piece") Then

                    ' The flag is reset per passage and the host id below is read from the group's
                    ' last line.
                    bPassageModifie = False

                    bResultat.iNbPassagesTotal += 1

                    ' Déterminer si le passage est un passage de réservataire
                    iHoteId = passage.Item("Hote_Id")

                    ' In that case a passage whose Journal_Anomalie has bit 25 set (NULL read as
                    ' 0) is looked up under the key -123 instead of its host id, so none of the
                    ' host's own aids apply to it and its existing aid lines are judged against
                    ' aids filed under that key only.
                    If Not bAiderLesDebitsRepasReservesNonConsommes Then
                        ' Si on n'aide pas les débits sur le repas d'un passage réservé et non consommé, on regarde si le passage est un passage réservé et non consommé
                        If Convert.IsBitTrue(Convert.SiDbNull(passage.Item("Journal_Anomalie"), Convert.RetourDbNull.ZERO), 25) Then iHoteId = -123

                    End If

                    ' Remplir le tableau des aides à recalculer en fonction du nouvel Hote_Id
                    arrAide = Utils.SelectRowsFromDatatable(dtsPassage.Tables("AideParHote"), "Hote_Id", iHoteId)


                    ' Si le passage en cours n'est pas un passage facturé
                    If Not [Global].Resto.IsRepasFacturePiece(passage.Item("Journal_Piece")) Then

                        ' Appeler la fonction de recalcul sur le passage en cours
                        If RecalculerAidesSurUnPassage(dtPassage, arrAide, bPassageModifie) Then
                            ' Afficher le résultat des modifications dans le rapport
                            If bPassageModifie Then
                                ' The counters follow the bPassageModifie flag that
                                ' RecalculerAidesSurUnPassage sets by reference.
                                bResultat.iNbPassagesModifies += 1
                            Else
                                bResultat.iNbPassagesInchanges += 1
                            End If

                        Else
                            ' A False return from the per-passage method (missing line kind or a
                            ' failed statement) counts the passage as an error and makes the whole
                            ' result False, but the loop goes on with the next passage.
                            bResultat.iNbPassagesAvecErreur += 1
                            bResultat.bResultat = False
                        End If

                    Else
                        ' Invoiced passages are not changed; they count as errors and two red
                        ' lines are added to the shared report.
                        bResultat.iNbPassagesAvecErreur += 1
                        bResultat.bResultat = False
                        Variables.Rapport.Add(rmErreur.GetString("RepasFacture"), System.Drawing.Color.Red)
                        Variables.Rapport.Add(rmErreur.GetString("RecalculAideJournalKo"), System.Drawing.Color.Red)
                    End If

                    ' Vider la table temporaire avant de passer au passage suivant
                    dtPassage.Rows.Clear()
                End If

                ' Avancer la jauge
                dProgress += (((dFinProgress - dDebutProgress) / dtsPassage.Tables("RecalculAide").Rows.Count))
                ' Progress advances once per journal line, not per passage: with a 0–50 slice and
                ' 200 lines each step adds 0.25. Math.Min keeps rounding from pushing the bar past
                ' the slice end.
                Variables.fMain.ProgressBar.Position = Math.Min(dProgress, dFinProgress)
                ' Cancellation is checked after every line and returns the counters reached so far
                ' with bResultat False; Finally still runs.
                If frmParent IsNot Nothing AndAlso frmParent.TraitementAnnule Then

                    ' Mettre le résultat à faux si l'utilisateur annule le traitement
                    bResultat.bResultat = False

                    Return bResultat
                End If

            Next

        Catch ex As System.Exception
            ' Any unexpected exception ends the batch with a message box; the counters keep the
            ' values reached before it.
            MessageBox.Show("Erreur dans la fonction RecalculerAidesAuxRepas :" & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bResultat.bResultat = False

        Finally
            ' Hiding the bar has its own empty Try so that an error while doing it does not escape
            ' the method and replace the returned result.
            Try
                ' Finaliser la barre de progression
                If dFinProgress = 100 Then
                    Variables.fMain.ProgressBar.Visible = False
                End If
            Catch
            End Try
        End Try

        Return bResultat
    End Function

    ''' <summary>
    ''' Rewrites the aid lines of one passage against the allowed aids in rowsAide and moves the net
    ''' difference onto the meal debit line. It returns False when the passage lacks either line
    ''' kind or when a statement fails; bPassageModifie comes back True as soon as any aid line is
    ''' updated, deleted or inserted.
    ''' </summary>
    Private Shared Function RecalculerAidesSurUnPassage(ByVal dtPassage As DataTable, ByVal rowsAide As DataRow(), ByRef bPassageModifie As Boolean) As Boolean

        ' Algorithme du processus de modification :
        '   1. Modifier le prix du repas sur le compte bénéficiaire du repas
        '   2. Modifier le crédit des lignes d'aide
        '   3. Modifier le débit sur le compte bénéficiaire du repas
        '   4. Créer les lignes d'aide manquantes
        '   5. Supprimer les lignes d'aide devenues inutiles

        Dim passage As DataRow
        Dim aide As DataRow
        Dim rowDebit As DataRow
        Dim rowCredit As DataRow
        Dim iMontant As Integer
        Dim bContinue As Boolean
        Dim sSql As String = ""

        ' Initialiser l'indicateur de modification du passage
        bPassageModifie = False
        rowDebit = Nothing
        rowCredit = Nothing
        iMontant = 0

        ' Rechercher les lignes des aides
        For Each passage In dtPassage.Rows
            ' Lines are classified by their columns: a NULL debit marks rowDebit, a debit with no
            ' Aide_Id marks rowCredit, and aid lines fall through both tests. If several lines
            ' qualify, the last one seen wins.
            If IsDBNull(passage.Item("Journal_Mnt_Debit")) Then
                ' Le crédit du passage
                rowDebit = passage
            ElseIf IsDBNull(passage.Item("Aide_Id")) Then
                ' La ligne de débit du repas
                rowCredit = passage
            End If
        Next

        ' Both lines are required; otherwise nothing is written and the caller counts the passage
        ' as an error.
        If rowDebit Is Nothing OrElse rowCredit Is Nothing Then Return False

        ' With scales in use, every journal line sharing the series number (or, without one, the
        ' piece) is updated with the value it already holds, before any amount is touched. A
        ' failure is handed to GererRetourErreur, whose result becomes the return value.
        If Bareme.UseBareme() Then
            sSql = "  UPDATE TSC_Journal SET "
            If Not IsDBNull(rowDebit.Item("Journal_Num_Serie")) Then
                sSql &= "   Journal_Num_Serie = " & rowDebit.Item("Journal_Num_Serie")
                sSql &= " WHERE Journal_Num_Serie = " & rowDebit.Item("Journal_Num_Serie")

            ElseIf Not IsDBNull(rowDebit.Item("Journal_Piece")) Then
                sSql &= "   Journal_Piece = " & rowDebit.Item("Journal_Piece")
                sSql &= " WHERE Journal_Piece = " & rowDebit.Item("Journal_Piece")

            End If

            ' Executer l'update
            If Not Variables.BDD.ExecuteUpdate(sSql, False) Then
                Return [Global].Data.GererRetourErreur(Variables.BDD.ErrorMessage, False, False)
            End If

        End If


        bContinue = True

        ' Recalculer le montant du repas et les lignes d'aide
        For Each passage In dtPassage.Rows
            ' Retirer toutes les aides et garder que les nouvelles
            If Not IsDBNull(passage.Item("Aide_Id")) Then

                ' Par défaut, considérer que l'aide n'est pas autorisée
                bContinue = True

                ' Parcourir les aides valides afin de vérifier si l'aide est encore utilisable
                For Each aide In rowsAide

                    ' Aid lines are matched to allowed aids by Aide_Id. A match that fails the
                    ' date or usage test leaves bContinue True and exits, so the line is deleted
                    ' below exactly as if no allowed aid matched.
                    If passage.Item("Aide_Id") = aide.Item("Aide_Id") Then

                        ' The date part of the line's action time must lie between the aid's start
                        ' and, when present, its end, both inclusive.
                        If CDate(passage.Item("Journal_Date_Heure_Action")).Date < aide.Item("HoteAide_Date_Debut") OrElse _
                           (Not IsDBNull(aide.Item("HoteAide_Date_Fin")) AndAlso CDate(passage.Item("Journal_Date_Heure_Action")).Date > aide.Item("HoteAide_Date_Fin")) Then
                            ' L'aide n'est pas valide pour ce passage
                            bContinue = True
                            Exit For
                        End If

                        ' Tester si l'aide est encore valable
                        If aide.Item("Aide_Usage") <> 0 AndAlso aide.Item("Aide_Usage") <> passage.Item("Journal_Usage") Then
                            ' L'aide n'est pas valide pour cet usage
                            bContinue = True
                            ' An aid usage of 0 fits every usage; otherwise it must equal the
                            ' line's Journal_Usage.
                            Exit For
                        End If

                        ' Vérifier la nature de la modification sur l'aide
                        If passage.Item("Journal_Mnt_Debit") <> aide.Item("Aide_Mnt_Aide") Then

                            ' Mettre à jour le compteur de montant utilisé pour mettre à jour le débit
                            iMontant += (aide.Item("Aide_Mnt_Aide") - passage.Item("Journal_Mnt_Debit"))

                            ' Préparer le SQL pour la modification du montant de l'aide
                            sSql = "  UPDATE TSC_Journal SET "
                            ' The aid line is set to the aid's current amount; the difference
                            ' added to iMontant just above is later subtracted from the meal line
                            ' so the passage total stays unchanged.
                            sSql &= "   Journal_Mnt_Debit = " & aide.Item("Aide_Mnt_Aide")
                            sSql &= " WHERE Journal_Id = " & passage.Item("Journal_Id")

                            ' Executer l'update
                            If Not Variables.BDD.ExecuteUpdate(sSql, False) Then
                                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If

                            ' Indiquer que le passage a été modifié
                            bPassageModifie = True
                        End If

                        ' L'aide du passage existe toujours
                        bContinue = False
                        ' A valid match, changed or not, keeps the line, so bContinue is cleared
                        ' before leaving the search.
                        Exit For

                    End If

                Next    ' Pour chaque aide autorisée

                ' Deleting an aid line removes its debit, so iMontant drops by that amount and the
                ' meal line is later raised by the same amount.
                If bContinue Then
                    ' Mettre à jour le compteur de montant utilisé pour mettre à jour le débit
                    iMontant -= passage.Item("Journal_Mnt_Debit")

                    ' Supprimer la ligne d'aide de la base de données
                    sSql = "  DELETE FROM TSC_Journal "
                    sSql &= " WHERE Journal_Id = " & passage.Item("Journal_Id")
                    If Not Variables.BDD.ExecuteDelete(sSql, False) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    ' Indiquer que le passage a été modifié
                    bPassageModifie = True
                End If

            End If
        Next    ' Pour chaque ligne de passage

        ' Rechercher les aides à créer
        For Each aide In rowsAide

            ' Second pass: each allowed aid valid on the date of rowCredit (start and end
            ' inclusive, NULL end open) and fitting its usage is created when the passage has no
            ' line with that Aide_Id yet.
            If CDate(rowCredit.Item("Journal_Date_Heure_Action")).Date >= aide.Item("HoteAide_Date_Debut") Then

                If Not IsDBNull(aide.Item("HoteAide_Date_Fin")) Then
                    If Not CDate(rowCredit.Item("Journal_Date_Heure_Action")).Date <= aide.Item("HoteAide_Date_Fin") Then
                        Continue For
                    End If
                End If

                ' Tester si l'aide est encore valable
                If aide.Item("Aide_Usage") <> 0 AndAlso aide.Item("Aide_Usage") <> rowCredit.Item("Journal_Usage") Then
                    Continue For
                End If

                ' Vérifier si l'aide existe déjà
                bContinue = True

                ' The search runs over dtPassage, that is the lines as loaded; lines deleted above
                ' are still present in it.
                For Each passage In dtPassage.Rows
                    ' Si cette ligne est une aide
                    If Not IsDBNull(passage.Item("Aide_Id")) AndAlso passage.Item("Aide_Id") = aide.Item("Aide_Id") Then
                        ' L'aide est déjà présente
                        bContinue = False
                        Exit For
                    End If
                Next

                ' Si l'aide n'existe pas encore, la créer
                If bContinue Then
                    ' Mettre à jour le compteur de montant utilisé pour mettre à jour le débit
                    iMontant += aide.Item("Aide_Mnt_Aide")

                    ' Créer l'aide non trouvée
                    sSql = "INSERT INTO TSC_Journal "
                    ' The new aid line copies the identity, tariff, usage, mode, act, dates,
                    ' series and passage flag of rowCredit, takes its debit amount, Compte_Id and
                    ' Aide_Id from the aid, and leaves credit, VAT rate and prior balance NULL;
                    ' Journal_Id comes from NextId('TSC_Journal') in the database.
                    sSql &= "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Aide_Id, Regime_Id, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok) "
                    sSql &= "VALUES ("
                    sSql &= "NextId('TSC_Journal'), "   '  Journal_Id
                    sSql &= rowCredit.Item("Hote_Id") & ", "   '  Hote_Id
                    sSql &= Convert.ToTxtBDD(rowCredit.Item("Journal_User")) & ", "   '  Journal_User
                    sSql &= rowCredit.Item("Journal_Piece") & ", "   '  Journal_Piece
                    sSql &= rowCredit.Item("Journal_Num_Tarif") & ", "   '  Journal_Num_Tarif
                    sSql &= Convert.ToTxtBDD(rowCredit.Item("Journal_Lib_Tarif")) & ", "   '  Journal_Lib_Tarif
                    sSql &= rowCredit.Item("Journal_Usage") & ", "   '  Journal_Usage
                    sSql &= "Null, "   '  Journal_Mnt_Credit
                    sSql &= "Null, "   '  Journal_Taux_Tva
                    sSql &= "Null, "   '  Journal_Solde_Avant
                    sSql &= rowCredit.Item("Journal_Mode") & ", "   '  Journal_Mode
                    sSql &= Convert.SiDbNull(rowCredit.Item("Journal_Anomalie"), Convert.RetourDbNull.NULL) & ", "   '  Journal_Anomalie
                    sSql &= rowCredit.Item("Journal_Acte") & ", "   '  Journal_Acte
                    sSql &= Convert.ToTxtBDD(rowCredit.Item("Journal_Detail")) & ", "   '  Journal_Detail
                    sSql &= aide.Item("Aide_Mnt_Aide") & ", "   '  Journal_Mnt_Debit : Valeur saisie
                    sSql &= Convert.ToDateBDD(rowCredit.Item("Journal_Date_Heure")) & ", "   '  Journal_Date_Heure
                    sSql &= Convert.ToDateBDD(rowCredit.Item("Journal_Date_Heure_Action")) & ", "     '  Journal_Date_Heure_Action
                    sSql &= aide.Item("Compte_Id") & ", "   '  Compte_Id
                    sSql &= aide.Item("Aide_Id") & ", "   '  Aide_Id
                    sSql &= Convert.SiDbNull(rowCredit.Item("Regime_Id"), Convert.RetourDbNull.NULL) & ", "   '  Regime_Id
                    sSql &= rowCredit.Item("Journal_Local") & ", "   '  Journal_Local
                    sSql &= rowCredit.Item("Journal_Num_Serie") & ", "   '  Journal_Num_Serie
                    sSql &= rowCredit.Item("Journal_Passage_Ok")   '  Journal_Passage_Ok
                    sSql &= ")"
                    ' Exécuter le SQL
                    If Not Variables.BDD.ExecuteInsert(sSql, False) Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    ' Indiquer que le passage a été modifié
                    bPassageModifie = True
                End If
            End If
        Next

        ' The meal line absorbs the net change of the aid lines, written relative to its stored
        ' value, so the sum of debits over the passage is preserved. Example: meal 500, aid A 200
        ' now worth 250 (+50), aid B 100 no longer allowed (-100), new aid C 80 (+80): iMontant =
        ' 30, the meal becomes 470, and 470 + 250 + 80 = 800 = 500 + 200 + 100.
        If iMontant <> 0 Then

            ' Créer le SQL pour la modification du montant du repas
            sSql = "  UPDATE TSC_Journal SET "
            sSql &= "   Journal_Mnt_Debit = Journal_Mnt_Debit - " & iMontant
            sSql &= " WHERE Journal_Id = " & rowCredit.Item("Journal_Id")

            If Not Variables.BDD.ExecuteUpdate(sSql, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        End If

        Return True
    End Function

    ''' <summary>
    ''' Aligns the regime, division code and scale label stored on one passage with the host's
    ''' current values, found in the Regime_Hote, Division_Hote and Bareme_Hote columns of the batch
    ''' query. Only the first line of dtPassage is read, and the update targets every journal line
    ''' with its series number. A passage without series number is left alone and counted as
    ''' unchanged by the caller.
    ''' </summary>
    Private Shared Function RecalculerDivisionQualiteTrancheSurUnPassage(ByVal dtPassage As DataTable, ByVal appli As Appli, ByRef bPassageModifie As Boolean) As Boolean

        ' Sans numéro de série, le passage ne peut pas être mis à jour
        If IsDBNull(dtPassage.Rows(0).Item("Journal_Num_Serie")) Then
            Return True
        End If

        ' Initialiser l'indicateur de modification du passage
        bPassageModifie = False

        Dim sSql As String
        Dim sCodeDivisonHote As String
        Dim sLibelleQualiteHote As String
        Dim iRegimeHote As Integer
        Dim sCodeDivisionPassage As String
        Dim sLibelleQualitePassage As String
        Dim iRegimePassage As Integer

        ' NULL is read as 0 or the blank value on both sides, so a NULL value and 0 or blank
        ' compare equal and cause no update.
        iRegimePassage = Convert.SiDbNull(dtPassage.Rows(0).Item("Regime_Id"), Convert.RetourDbNull.ZERO)
        sCodeDivisionPassage = Convert.SiDbNull(dtPassage.Rows(0).Item("Division_Divcod"), Convert.RetourDbNull.BlanK)
        sLibelleQualitePassage = Convert.SiDbNull(dtPassage.Rows(0).Item("Bareme_Lib"), Convert.RetourDbNull.BlanK)

        iRegimeHote = Convert.SiDbNull(dtPassage.Rows(0).Item("Regime_Hote"), Convert.RetourDbNull.ZERO)
        sCodeDivisonHote = Convert.SiDbNull(dtPassage.Rows(0).Item("Division_Hote"), Convert.RetourDbNull.BlanK)
        sLibelleQualiteHote = Convert.SiDbNull(dtPassage.Rows(0).Item("Bareme_Hote"), Convert.RetourDbNull.BlanK)

        ' Si le régime ou la qualité a changé, créer l'update
        If iRegimePassage <> iRegimeHote OrElse _
           sCodeDivisionPassage <> sCodeDivisonHote OrElse _
           sLibelleQualitePassage <> sLibelleQualiteHote Then

            ' Mettre à jour le code de la division au niveau de Qualité - Tranche
            sSql = " UPDATE TSC_Journal SET "
            ' A host regime of 0 is written as NULL; division and label are formatted by ToTxtBDD.
            ' Any single difference rewrites all three columns.
            sSql &= "  Regime_Id = " & IIf(iRegimeHote = 0, "Null", iRegimeHote)
            sSql &= ", Division_Divcod = " & Convert.ToTxtBDD(sCodeDivisonHote)
            sSql &= ", Bareme_Lib = " & Convert.ToTxtBDD(sLibelleQualiteHote)
            sSql &= " WHERE Journal_Num_Serie = " & dtPassage.Rows(0).Item("Journal_Num_Serie")

            ' Executer l'update
            If Not Variables.BDD.ExecuteUpdate(sSql, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            bPassageModifie = True
        End If

        Return True
    End Function

    ''' <summary>
    ''' Reconciles one restaurant passage with the host's current tariff mode and tariff. It locates
    ''' the credit line, the product debit line, the aid lines and the TSC_JournalResto summary
    ''' line, gets the tariff the host would pay now and, unless nothing critical differs, picks a
    ''' rewrite (augmenter, diminuer, inserer or effacer) from the host's mode, the passage's mode,
    ''' the forfait day and whether a credit line exists. The chosen statements are sent as one
    ''' batch, and newPrixRepas receives the resulting meal price.
    ''' </summary>
    Private Shared Function RecalculerModeTarifSurUnPassage(ByVal dtPassage As DataTable, ByVal appli As Appli, ByRef bPassageModifie As Boolean, ByRef newPrixRepas As Integer) As Boolean

        bPassageModifie = False

        Dim rowDebitCompteBeneficiaire As DataRow   ' Débit sur le compte du bénéficiaire du repas
        Dim rowDebitProduit As DataRow              ' Débit final sur le compte produit
        Dim rowJournalResto As DataRow
        Dim rowDetail As DataRow
        Dim sSql As String

        Dim iPrixClient As Integer
        Dim iDebitProduit As Integer
        Dim eModeTarif As Mode
        Dim eModeTarifPassage As Mode
        Dim sLibTarifTarif As String
        Dim iNumTarifTarif As Integer
        Dim iPrixRepasTarif As Integer
        Dim iRegimeHote As Integer
        Dim iAide As Integer
        Dim iPieceActe As Integer

        ' Charger le mode actuel de l'hôte et le mode enregistré sur le passage
        eModeTarif = Convert.SiDbNull(dtPassage.Rows(0).Item("Hote_Mode"), Convert.RetourDbNull.ZERO)
        eModeTarifPassage = Convert.SiDbNull(dtPassage.Rows(0).Item("Journal_Mode"), Convert.RetourDbNull.ZERO)
        iRegimeHote = Convert.SiDbNull(dtPassage.Rows(0).Item("Regime_Hote"), Convert.RetourDbNull.ZERO)

        ' A host and passage both in Maison mode need nothing; every other combination goes on.
        If eModeTarif = Mode.Maison Then
            If eModeTarif = eModeTarifPassage Then
                Return True
            End If
        End If

        ' Recalculer le montant du repas et les lignes d'aide
        sSql = ""
        rowDebitCompteBeneficiaire = Nothing
        rowDebitProduit = Nothing
        rowJournalResto = Nothing
        iDebitProduit = 0

        ' A line with a credit is rowDebitCompteBeneficiaire, a debit line without aid is
        ' rowDebitProduit, and debits of aid lines are summed in iDebitProduit. Independently, the
        ' last line joined to a TSC_JournalResto row becomes rowJournalResto.
        For Each rowDetail In dtPassage.Rows
            If Not IsDBNull(rowDetail.Item("Journal_Mnt_Credit")) Then
                ' Le crédit du passage
                rowDebitCompteBeneficiaire = rowDetail
            ElseIf IsDBNull(rowDetail.Item("Aide_Id")) AndAlso Not IsDBNull(rowDetail.Item("Journal_Mnt_Debit")) Then
                ' La 1ère ligne de passage
                rowDebitProduit = rowDetail
            ElseIf Not IsDBNull(rowDetail.Item("Aide_Id")) AndAlso Not IsDBNull(rowDetail.Item("Journal_Mnt_Debit")) Then
                ' Cumuler les aides
                iDebitProduit += rowDetail.Item("Journal_Mnt_Debit")
            End If

            If Not IsDBNull(rowDetail.Item("JournalResto_Id")) Then
                ' La ligne de résumé du repas
                rowJournalResto = rowDetail
            End If
        Next

        ' rowJournalResto is read here without a check, so the group is expected to contain a line
        ' joined to TSC_JournalResto.
        iNumTarifTarif = Convert.SiDbNull(rowJournalResto.Item("Journal_Num_Tarif"), Convert.RetourDbNull.ZERO)
        sLibTarifTarif = Convert.SiDbNull(rowJournalResto.Item("JournalResto_Lib_Tarif"), Convert.RetourDbNull.BlanK)
        iPrixRepasTarif = Convert.SiDbNull(rowJournalResto.Item("JournalResto_Mnt_Tarif"), Convert.RetourDbNull.ZERO)

        iPrixClient = 0
        iAide = 0

        ' Charger le prix du repas crédité
        If Not rowDebitCompteBeneficiaire Is Nothing Then
            iPrixClient = rowDebitCompteBeneficiaire.Item("Journal_Mnt_Credit")
        End If

        ' Charger le débit sur le compte produit
        If Not rowDebitProduit Is Nothing Then
            iAide = rowDebitProduit.Item("Journal_Mnt_Debit")
        End If

        ' bControlCredit is True when the passage has no credit line; it separates the two
        ' Reservataire cases below.
        Dim bControlCredit As Boolean = rowDebitCompteBeneficiaire Is Nothing

        Dim iControlAide As Integer = 0
        Dim sTarifTarifControl As String = ""
        Dim iNumTarifControl As Integer = 0
        Dim iPrixRepasControl As Integer = 0
        Dim bJourForfait As Boolean = True

        ' For any mode other than Maison, GetTarif is given the summary line's host, usage and
        ' JournalResto_Borne value plus the three control variables; in Maison mode those keep 0
        ' and the blank string.
        If Not eModeTarif = Mode.Maison Then
            ' Obtenir le tarif du repas
            [Global].Data.GetTarif(rowJournalResto.Item("Hote_Id"), appli, rowJournalResto.Item("Journal_Usage"), rowJournalResto.Item("JournalResto_Borne"), iNumTarifControl, sTarifTarifControl, iPrixRepasControl)
        End If

        ' iControlAide is what the client is charged: the control tariff price outside a forfait
        ' day and 0 on one.
        If Not [Global].Resto.IsJourForfait(eModeTarif, rowJournalResto.Item("HoteProfil_Forfait_Module"), rowJournalResto.Item("Journal_Date_Heure_Action")) Then
            ' Ce n'est pas un jour de forfait, le repas est payant
            bJourForfait = False
            iControlAide = iPrixRepasControl
        End If

        ' Si les valeurs critiques d'un passage sont identiques aux valeurs recalculées, inutile de traiter le passage
        If eModeTarif = eModeTarifPassage AndAlso sTarifTarifControl = sLibTarifTarif AndAlso iControlAide = iPrixClient AndAlso iAide = iPrixClient - iDebitProduit Then
            ' Nothing is written when mode and tariff label match and the amounts already balance.
            ' Example: credit 450, control price 450, aids 150 and product debit 300 pass all four
            ' tests, since 300 = 450 - 150.
            Return True
        End If

        Dim bAugmenter As Boolean = False
        Dim bDiminuer As Boolean = False
        Dim bInserer As Boolean = False
        Dim bEffacer As Boolean = False
        Dim iPieceActeOriginal As Integer = Convert.SiDbNull(rowJournalResto.Item("Journal_Piece"), Convert.RetourDbNull.ZERO)

        ' With more than two lines, an original piece, a changed client price and aids exceeding
        ' the new price (control 300 and aids 400 give -100), every aid line of the piece is
        ' deleted at once and iDebitProduit is reset to 0 so the amounts computed below ignore
        ' them.
        If dtPassage.Rows.Count > 2 AndAlso iPieceActeOriginal > 0 AndAlso iPrixClient <> iControlAide AndAlso iControlAide - iDebitProduit < 0 Then
            ' Les aides sont trop grandes : supprimer toutes les lignes d'aide du passage
            Dim sSqlDelete As String

            sSqlDelete = "  DELETE FROM TSC_Journal "
            sSqlDelete &= " WHERE Aide_Id IS NOT NULL "
            sSqlDelete &= "   AND Journal_Piece = " & rowJournalResto.Item("Journal_Piece")

            ' Exécuter le SQL
            If Not Variables.BDD.ExecuteDelete(sSqlDelete, False) Then
                ' Afficher un message d'erreur et retourner une valeur booléenne fausse
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            iDebitProduit = 0

            ' Préparer le marqueur de passage modifié
            bPassageModifie = True
        End If

        ' The summary line is updated when its stored tariff label or price differs from the
        ' control one; newPrixRepas then takes the tariff price, which the final rewrite step
        ' overwrites when it runs.
        If sLibTarifTarif <> sTarifTarifControl OrElse iPrixRepasTarif <> iPrixRepasControl Then

            ' Préparer le SQL pour la mise à jour de la ligne de résumé
            sSql = "  UPDATE TSC_JournalResto "
            sSql &= " SET "
            sSql &= "   JournalResto_Mnt_Tarif = " & iPrixRepasControl & ", "
            sSql &= "   JournalResto_Lib_Tarif = " & Convert.ToTxtBDD(sTarifTarifControl)
            sSql &= " WHERE JournalResto_Id = " & rowJournalResto.Item("JournalResto_Id")

            ' Exécuter le SQL
            If Not Variables.BDD.ExecuteUpdate(sSql, False) Then
                ' Afficher un message d'erreur et retourner une valeur booléenne fausse
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                Return False
            End If

            bPassageModifie = True

            newPrixRepas = iPrixRepasControl

        End If
        ' Host in Fact mode: a Fact passage, or a Reservataire one with a credit line, has its
        ' amounts brought to the tariff (diminuer); a Maison passage, or a Reservataire one
        ' without credit line, gets a new piece (inserer).
        If eModeTarif = Mode.Fact Then
            If eModeTarifPassage = Mode.Fact Then
                bDiminuer = True

            ElseIf eModeTarifPassage = Mode.Maison Then
                bInserer = True

            ElseIf eModeTarifPassage = Mode.Reservataire AndAlso bControlCredit Then
                bInserer = True

            ElseIf eModeTarifPassage = Mode.Reservataire AndAlso Not bControlCredit Then
                bDiminuer = True

            End If

        ElseIf eModeTarif = Mode.Maison Then
            ' Host in Maison mode: a Fact passage, or a Reservataire one with a credit line, is
            ' cleared (effacer); a Reservataire passage without credit line only has its mode and
            ' regime updated (augmenter).
            If eModeTarifPassage = Mode.Fact Then
                bEffacer = True

            ElseIf eModeTarifPassage <> Mode.Maison Then
                If eModeTarifPassage = Mode.Reservataire AndAlso bControlCredit Then
                    bAugmenter = True

                ElseIf eModeTarifPassage = Mode.Reservataire AndAlso Not bControlCredit Then
                    bEffacer = True

                End If
            End If

        ElseIf eModeTarif = Mode.Reservataire AndAlso bJourForfait Then
            ' Host in Reservataire mode on a forfait day: Fact passages and Reservataire ones with
            ' a credit line are cleared, Maison passages get mode and regime updated, and
            ' Reservataire passages without credit line keep their lines.
            If eModeTarifPassage = Mode.Fact Then
                bEffacer = True

            ElseIf eModeTarifPassage = Mode.Maison Then
                bAugmenter = True

            ElseIf eModeTarifPassage = Mode.Reservataire Then
                If Not bControlCredit Then
                    bEffacer = True

                End If

            End If

        ElseIf eModeTarif = Mode.Reservataire AndAlso Not bJourForfait Then
            ' Host in Reservataire mode on a paying day: Fact passages and Reservataire ones with
            ' a credit line are brought to the tariff, while Maison passages and Reservataire ones
            ' without credit line get a new piece. Hosts in any other mode set no flag.
            If eModeTarifPassage = Mode.Fact Then
                bDiminuer = True

            ElseIf eModeTarifPassage = Mode.Maison Then
                bInserer = True

            ElseIf eModeTarifPassage = Mode.Reservataire Then
                If bControlCredit Then
                    bInserer = True

                Else
                    bDiminuer = True

                End If

            End If

        End If


        ' Créer le SQL correspondant aux mises à jour
        sSql = ""

        ' Augmenter only rewrites the mode and regime on the summary's journal line; each
        ' statement ends with ';' so the statements of one passage can be chained into a single
        ' command.
        If bAugmenter Then
            sSql &= " UPDATE TSC_Journal "
            sSql &= " SET "
            sSql &= "   Journal_Mode = " & eModeTarif
            sSql &= " , Regime_Id = " & iRegimeHote
            sSql &= " WHERE Journal_Id = " & rowJournalResto.Item("Journal_Id") & ";"

        End If

        ' Diminuer sets the credit line to the client price and the product line to that price
        ' minus the remaining aids. Example: control 450 and aids 150 give credit 450 and product
        ' debit 300, so debits (300 + 150) again equal the credit.
        If bDiminuer Then
            sSql &= " UPDATE TSC_Journal "
            sSql &= " SET "
            sSql &= "   Journal_Mode = " & eModeTarif
            sSql &= " , Journal_Num_Tarif = " & iNumTarifControl
            sSql &= " , Journal_Lib_Tarif = " & Convert.ToTxtBDD(sTarifTarifControl)
            sSql &= " , Journal_Mnt_Credit = " & iControlAide
            sSql &= " , Regime_Id = " & iRegimeHote
            sSql &= " WHERE Journal_Id = " & rowDebitCompteBeneficiaire.Item("Journal_Id") & ";"

            sSql &= " UPDATE TSC_Journal "
            sSql &= " SET "
            sSql &= "   Journal_Mode = " & eModeTarif
            sSql &= " , Journal_Num_Tarif = " & iNumTarifControl
            sSql &= " , Journal_Lib_Tarif = " & Convert.ToTxtBDD(sTarifTarifControl)
            sSql &= " , Journal_Mnt_Debit = " & iControlAide - iDebitProduit
            sSql &= " , Regime_Id = " & iRegimeHote
            sSql &= " WHERE Journal_Id = " & rowDebitProduit.Item("Journal_Id") & ";"

        End If

        ' Inserer asks the database for a new piece number, inserts a credit line of iControlAide
        ' on the self account, then moves the summary's journal line under that piece as a debit
        ' of the same amount on the accounting account.
        If bInserer Then
            Dim rDs As New DataSet

            ' Récupérer une nouvelle piece acte
            If Not Variables.BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", rDs, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            ' The first cell of the first returned row holds the value of
            ' NextValeur('Journal_Piece').
            iPieceActe = rDs.Tables(0).Rows(0).Item(0)

            Dim iCptElementCompta As Integer = 0
            Dim iCptEltSelf As Integer = 0

            ' GetCompteSelf is given the host's Hote_Elecom, its establishment and both account
            ' variables; iCptEltSelf is then written on the new credit line and iCptElementCompta
            ' on the debit line.
            [Global].Resto.GetCompteSelf(rowJournalResto.Item("Hote_Elecom"), rowJournalResto.Item("Etab_Hote"), iCptElementCompta, iCptEltSelf)

            sSql &= "INSERT INTO TSC_Journal "
            sSql &= "(Journal_Id, Hote_Id, Journal_User, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Aide_Id, Regime_Id, Journal_Local, Journal_Num_Serie, Journal_Passage_Ok) "
            sSql &= "VALUES ("
            sSql &= "NextId('TSC_Journal'), "   '  Journal_Id
            sSql &= rowJournalResto.Item("Hote_Id") & ", "   '  Hote_Id
            sSql &= Convert.ToTxtBDD(rowJournalResto.Item("Journal_User")) & ", "   '  Journal_User
            sSql &= iPieceActe & ", "            '  Journal_Piece
            sSql &= iNumTarifControl & ", "   '  Journal_Num_Tarif
            sSql &= Convert.ToTxtBDD(sTarifTarifControl) & ", "   '  Journal_Lib_Tarif
            sSql &= rowJournalResto.Item("Journal_Usage") & ", "   '  Journal_Usage
            sSql &= iControlAide & ", "   '  Journal_Mnt_Credit
            sSql &= "Null, "   '  Journal_Taux_Tva
            sSql &= "Null, "   '  Journal_Solde_Avant
            sSql &= eModeTarif & ", "   '  Journal_Mode
            sSql &= Convert.SiDbNull(rowJournalResto.Item("Journal_Anomalie"), Convert.RetourDbNull.NULL) & ", "   '  Journal_Anomalie
            sSql &= rowJournalResto.Item("Journal_Acte") & ", "   '  Journal_Acte
            sSql &= Convert.ToTxtBDD(rowJournalResto.Item("Journal_Detail")) & ", "   '  Journal_Detail
            sSql &= "Null, "                                                           '  Journal_Mnt_Debit : Valeur saisie
            sSql &= Convert.ToDateBDD(rowJournalResto.Item("Journal_Date_Heure")) & ", "   '  Journal_Date_Heure
            sSql &= Convert.ToDateBDD(rowJournalResto.Item("Journal_Date_Heure_Action")) & ", "     '  Journal_Date_Heure_Action
            sSql &= iCptEltSelf & ", "   '  Compte_Id
            sSql &= "Null, "   '  Aide_Id
            sSql &= iRegimeHote & ", "   '  Regime_Id
            sSql &= rowJournalResto.Item("Journal_Local") & ", "   '  Journal_Local
            sSql &= rowJournalResto.Item("Journal_Num_Serie") & ", "   '  Journal_Num_Serie
            sSql &= rowJournalResto.Item("Journal_Passage_Ok")   '  Journal_Passage_Ok
            sSql &= ");"

            sSql &= " UPDATE TSC_Journal "
            sSql &= " SET "
            sSql &= "   Journal_Mode = " & eModeTarif
            sSql &= " , Journal_Num_Tarif = " & iNumTarifControl
            sSql &= " , Journal_Lib_Tarif = " & Convert.ToTxtBDD(sTarifTarifControl)
            sSql &= " , Journal_Mnt_Debit = " & iControlAide
            sSql &= " , Journal_Piece = " & iPieceActe
            ' GetSoldeCompte runs while the SQL text is built, so the prior balance written is the
            ' one before any statement of this batch executes.
            sSql &= " , Journal_Solde_Avant = " & [Global].Journal.GetSoldeCompte(iCptElementCompta, rowJournalResto.Item("Hote_Id"))
            sSql &= " , Compte_Id = " & iCptElementCompta
            sSql &= " , Regime_Id = " & iRegimeHote
            sSql &= " WHERE Journal_Id = " & rowJournalResto.Item("Journal_Id") & ";"

        End If

        ' Effacer deletes every line of the credit line's piece except the product line, then
        ' strips that line of piece, tariff, amounts, account, majoration and balance, leaving a
        ' single line in the host's mode and regime.
        If bEffacer Then
            sSql &= " DELETE FROM TSC_Journal "
            sSql &= " WHERE Journal_Piece = " & rowDebitCompteBeneficiaire.Item("Journal_Piece")
            sSql &= "   AND Journal_Id <> " & rowDebitProduit.Item("Journal_Id") & ";"

            sSql &= " UPDATE TSC_Journal "
            sSql &= " SET "
            sSql &= "   Journal_Mode = " & eModeTarif
            sSql &= " , Journal_Num_Tarif = Null"
            sSql &= " , Journal_Lib_Tarif = ''"
            sSql &= " , Journal_Mnt_Debit = Null"
            sSql &= " , Journal_Piece = Null"
            sSql &= " , Journal_Solde_Avant = Null"
            sSql &= " , Compte_Id = Null"
            sSql &= " , Journal_Majoration = Null"
            sSql &= " , Regime_Id = " & iRegimeHote
            sSql &= " WHERE Journal_Id = " & rowDebitProduit.Item("Journal_Id") & ";"

        End If

        ' All chosen statements go to the database in one ExecuteCommand call; an empty string
        ' means no flag was set and nothing more is written.
        If sSql.Length > 0 Then

            ' Exécuter le SQL
            If Not Variables.BDD.ExecuteCommand(sSql, False) Then

                ' Afficher un message d'erreur et retourner une valeur booléenne fausse
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            bPassageModifie = True

            ' After a rewrite, the reported meal price is the client price minus the remaining
            ' aids, 0 of them after the bulk deletion above; for example 450 - 150 = 300.
            newPrixRepas = iControlAide - iDebitProduit

        End If

        Return True
    End Function

    ''' <summary>
    ''' Batch form of RecalculerDivisionQualiteTrancheSurUnPassage. Unlike the aid batch, it also
    ''' takes lines without piece, groups lines by Journal_Num_Serie, and lets a passage with a NULL
    ''' piece through the invoice check. Progress, cancellation and counters behave as in
    ''' RecalculerAidesAuxRepas.
    ''' </summary>
    Public Shared Function RecalculerPassageDivisionQualiteTranche(ByVal Etab_Id As Integer, _
                                                                   ByVal appli As Appli, _
                                                                   ByVal usage As Usage, _
                                                                   ByVal dateDebut As Date, _
                                                                   ByVal dateFin As Date, _
                                                                   ByVal lstHoteId As String, _
                                                                   ByVal frmParent As PopupTS, _
                                                                   Optional ByVal dDebutProgress As Decimal = 0, _
                                                                   Optional ByVal dFinProgress As Decimal = 100) As ResultatRecalcul

        Dim bResultat As New ResultatRecalcul
        Dim bPassageModifie As Boolean
        Dim dProgress As Decimal

        ' Initialisation du rapport
        bResultat.bResultat = True

        bResultat.iNbPassagesTotal = 0
        bResultat.iNbPassagesModifies = 0
        bResultat.iNbPassagesInchanges = 0
        bResultat.iNbPassagesAvecErreur = 0

        lstHoteId = NettoyerListeIds(lstHoteId)

        Try
            ' Déclaration des variables
            Dim passage As DataRow
            Dim dtsPassage As DataSet
            Dim dtPassage As DataTable
            Dim sSql As String = ""
            Dim iCpt As Integer

            ' Requéte des passages
            sSql = "  SELECT TSC_Journal.*, TSF_Hote.Etab_Id AS Etab_Hote, Hote_Elenom, Hote_Elepre, Hote_Mode, Hote_Elecom, TO_CHAR(Journal_Date_Heure_Action, 'dd/MM/yy') AS JourPassage, TSF_Hote.Regime_Id AS Regime_Hote, TSF_Division.Division_Divcod AS Division_Hote, TSC_Bareme.Bareme_Lib AS Bareme_Hote "
            sSql &= " FROM TSC_Journal "
            sSql &= "   INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            sSql &= "   INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
            sSql &= "   LEFT JOIN TSC_Bareme ON TSF_HoteInfos.Bareme_Id = TSC_Bareme.Bareme_Id "
            sSql &= "   LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "

            ' No Journal_Piece filter is applied here, so passages without piece are included.
            sSql &= " WHERE Journal_Passage_Ok"
            sSql &= "   AND TSC_Journal.Bfm_Id IS Null "

            If Etab_Id > 0 Then
                sSql &= "   AND TSF_Hote.Etab_Id = " & Etab_Id
            End If
            sSql &= "   AND TSC_Journal.Journal_Acte = " & [Global].Data.GetActe(appli)
            If usage <> 0 Then
                sSql &= "   AND TSC_Journal.Journal_Usage = " & usage
            End If
            sSql &= "   AND TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(dateDebut.ToShortDateString)
            sSql &= "   AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(dateFin.AddDays(1).ToShortDateString)
            sSql &= "   AND TSC_Journal.Hote_Id IN (" & lstHoteId & ")"

            ' Sorting by host then series number keeps each passage's lines contiguous for the
            ' Journal_Num_Serie grouping below.
            sSql &= " ORDER BY TSC_Journal.Hote_Id, Journal_Num_Serie, Journal_Piece, (Journal_Mnt_Debit IS NOT NULL), Aide_Id DESC "

            dtsPassage = New DataSet
            ' Execute the SQL.
            If Not Variables.BDD.ExecuteSelect(sSql, "RecalculPassageDivisionQualiteTranche", dtsPassage, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                bResultat.bResultat = False
                Return bResultat
            End If

            ' Initiaisation de la jauge
            dProgress = dDebutProgress
            bPassageModifie = False
            Variables.fMain.ProgressBar.Position = dProgress
            Variables.fMain.ProgressBar.Visible = True

            dtPassage = dtsPassage.Tables("RecalculPassageDivisionQualiteTranche").Clone

            ' Pour chaque journal
            For iCpt = 0 To dtsPassage.Tables("RecalculPassageDivisionQualiteTranche").Rows.Count - 1

                passage = dtsPassage.Tables("RecalculPassageDivisionQualiteTranche").Rows(iCpt)

                ' Charger un passage complet dans la table
                dtPassage.Rows.Add(passage.ItemArray)

                ' Si c'est le dernier journal du passage
                If iCpt = dtsPassage.Tables("RecalculPassageDivisionQualiteTranche").Rows.Count - 1 _
                OrElse dtsPassage.Tables("RecalculPassageDivisionQualiteTranche").Rows(iCpt + 1).Item("Journal_Num_Serie") <> passage.Item("Journal_Num_Serie") Then

                    bPassageModifie = False

                    bResultat.iNbPassagesTotal += 1

                    ' A passage with a NULL piece is treated as not invoiced; OrElse keeps
                    ' IsRepasFacturePiece from being called with DBNull.
                    If IsDBNull(passage.Item("Journal_Piece")) OrElse Not [Global].Resto.IsRepasFacturePiece(passage.Item("Journal_Piece")) Then
                        ' Le passage n'est pas une facture

                        ' Appeler la fonction de recalcul sur le passage en cours
                        If RecalculerDivisionQualiteTrancheSurUnPassage(dtPassage, appli, bPassageModifie) Then
                            ' Afficher le résultat des modifications dans le rapport
                            If bPassageModifie Then
                                bResultat.iNbPassagesModifies += 1
                            Else
                                bResultat.iNbPassagesInchanges += 1
                            End If

                        Else
                            bResultat.iNbPassagesAvecErreur += 1
                            bResultat.bResultat = False
                        End If

                    Else
                        bResultat.iNbPassagesAvecErreur += 1
                        bResultat.bResultat = False

                        Variables.Rapport.Add(rmErreur.GetString("RepasFacture"), System.Drawing.Color.Red)
                        Variables.Rapport.Add(rmErreur.GetString("RecalculAideJournalKo"), System.Drawing.Color.Red)
                    End If

                    ' Vider la table temporaire avant de passer au passage suivant
                    dtPassage.Rows.Clear()
                End If

                ' Avancer la jauge
                dProgress += (((dFinProgress - dDebutProgress) / dtsPassage.Tables("RecalculPassageDivisionQualiteTranche").Rows.Count))
                Variables.fMain.ProgressBar.Position = Math.Min(dProgress, dFinProgress)
                If frmParent IsNot Nothing AndAlso frmParent.TraitementAnnule Then

                    ' Mettre le résultat à faux si l'utilisateur annule le traitement
                    bResultat.bResultat = False

                    Return bResultat
                End If

            Next

        Catch ex As System.Exception
            MessageBox.Show("Erreur dans la fonction RecalculerPassageDivisionQualiteTranche :" & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bResultat.bResultat = False

        Finally
            Try
                ' Finaliser la barre de progression
                If dFinProgress = 100 Then
                    Variables.fMain.ProgressBar.Visible = False
                End If
            Catch
            End Try
        End Try

        Return bResultat

    End Function

    ''' <summary>
    ''' Batch form of RecalculerModeTarifSurUnPassage, with the same filters and grouping as the
    ''' division batch plus the JournalResto summary and the host's mode, profile forfait module and
    ''' regime. Each modified passage can record a tariff-change event on the host file and puts its
    ''' new price in a dictionary keyed by series number, which is sent once after the loop to the
    ''' remote server when the conditions there hold.
    ''' </summary>
    Public Shared Function RecalculerPassageModeTarif(ByVal Etab_Id As Integer, _
                                                                   ByVal appli As Appli, _
                                                                   ByVal usage As Usage, _
                                                                   ByVal dateDebut As Date, _
                                                                   ByVal dateFin As Date, _
                                                                   ByVal lstHoteId As String, _
                                                                   ByVal frmParent As PopupTS, _
                                                                   Optional ByVal dDebutProgress As Decimal = 0, _
                                                                   Optional ByVal dFinProgress As Decimal = 100) As ResultatRecalcul

        Dim bResultat As New ResultatRecalcul
        Dim bPassageModifie As Boolean
        Dim dProgress As Decimal

        ' Initialisation du rapport
        bResultat.bResultat = True

        bResultat.iNbPassagesTotal = 0
        bResultat.iNbPassagesModifies = 0
        bResultat.iNbPassagesInchanges = 0
        bResultat.iNbPassagesAvecErreur = 0

        lstHoteId = NettoyerListeIds(lstHoteId)

        Try
            ' Déclaration des variables
            Dim passage As DataRow
            Dim dtsPassage As DataSet
            Dim dtPassage As DataTable

            ' Requéte des passages
            Dim sSql As String = ""
            sSql = "  SELECT TSC_Journal.*, TSC_JournalResto.*, TSF_Hote.Etab_Id AS Etab_Hote, Hote_Elenom, Hote_Elepre, Hote_Mode, Hote_Elecom, HoteProfil_Forfait_Module, TO_CHAR(Journal_Date_Heure_Action, 'dd/MM/yy') AS JourPassage, TSF_Hote.Regime_Id AS Regime_Hote "
            sSql &= " FROM TSC_Journal "
            sSql &= "   INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
            ' The INNER JOIN on TSF_HoteProfil keeps only lines of hosts that have a profile row.
            sSql &= "   INNER JOIN TSF_HoteProfil ON TSF_HoteProfil.Hote_Id = TSF_Hote.Hote_Id "
            ' The LEFT JOIN keeps lines without a summary; only lines with one carry
            ' JournalResto_Id, which the per-passage method uses to find the summary line.
            sSql &= "   LEFT JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "

            sSql &= " WHERE Journal_Passage_Ok"
            sSql &= "   AND TSC_Journal.Bfm_Id IS Null "

            If Etab_Id > 0 Then
                sSql &= "   AND TSF_Hote.Etab_Id = " & Etab_Id
            End If
            sSql &= "   AND TSC_Journal.Journal_Acte = " & [Global].Data.GetActe(appli)
            If usage <> 0 Then
                sSql &= "   AND TSC_Journal.Journal_Usage = " & usage
            End If
            sSql &= "   AND TSC_Journal.Journal_Date_Heure_Action >= " & Convert.ToDateBDD(dateDebut.ToShortDateString)
            sSql &= "   AND TSC_Journal.Journal_Date_Heure_Action < " & Convert.ToDateBDD(dateFin.AddDays(1).ToShortDateString)
            sSql &= "   AND TSC_Journal.Hote_Id IN (" & lstHoteId & ")"

            sSql &= " ORDER BY TSC_Journal.Hote_Id, Journal_Num_Serie, Journal_Piece, (Journal_Mnt_Debit IS NOT NULL), Aide_Id DESC "

            dtsPassage = New DataSet
            ' Execute the SQL.
            If Not Variables.BDD.ExecuteSelect(sSql, "RecalculPassageModeTarif", dtsPassage, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                bResultat.bResultat = False
                Return bResultat
            End If

            ' Initiaisation de la jauge
            dProgress = dDebutProgress
            bPassageModifie = False
            Variables.fMain.ProgressBar.Position = dProgress
            Variables.fMain.ProgressBar.Visible = True

            Dim rmUsage As New System.Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)
            Dim newPrixRepas As Integer
            Dim sMsg As String

            dtPassage = dtsPassage.Tables("RecalculPassageModeTarif").Clone

            ' dtJourCompullsé collects the dd/MM/yy day texts already handled, and dctCarteRepas
            ' maps each modified series number to its new price.
            Dim dtJourCompullsé As New List(Of String)
            Dim dctCarteRepas As New Dictionary(Of String, Integer)

            ' Pour chaque journal
            For iCpt As Integer = 0 To dtsPassage.Tables("RecalculPassageModeTarif").Rows.Count - 1

                passage = dtsPassage.Tables("RecalculPassageModeTarif").Rows(iCpt)

                ' Charger un passage complet dans la table
                dtPassage.Rows.Add(passage.ItemArray)

                ' Si c'est le dernier journal du passage
                If iCpt = dtsPassage.Tables("RecalculPassageModeTarif").Rows.Count - 1 _
                OrElse dtsPassage.Tables("RecalculPassageModeTarif").Rows(iCpt + 1).Item("Journal_Num_Serie") <> passage.Item("Journal_Num_Serie") Then

                    bPassageModifie = False

                    bResultat.iNbPassagesTotal += 1

                    ' newPrixRepas is reset for each passage because the per-passage method only
                    ' assigns it when it writes something.
                    newPrixRepas = 0

                    If IsDBNull(passage.Item("Journal_Piece")) OrElse Not [Global].Resto.IsRepasFacturePiece(passage.Item("Journal_Piece")) Then
                        ' Le passage n'est pas une facture

                        ' Appeler la fonction de recalcul sur le passage en cours
                        If RecalculerModeTarifSurUnPassage(dtPassage, appli, bPassageModifie, newPrixRepas) Then
                            ' Afficher le résultat des modifications dans le rapport
                            If bPassageModifie Then
                                bResultat.iNbPassagesModifies += 1

                                ' The message names the usage through the Usage resources, or
                                ' "passage" when the usage is NULL, followed by the passage day
                                ' and the recalculated period.
                                sMsg = "Changement de tarif sur le "
                                sMsg &= IIf(IsDBNull(passage.Item("journal_usage")), " passage", rmUsage.GetString(passage.Item("journal_usage")))
                                sMsg &= " du " & passage.Item("JourPassage").ToString & " (rétroactif du " & dateDebut.ToShortDateString & " au " & dateFin.ToShortDateString & ")"

                                ' An event is written only for the first modified passage of a
                                ' given day text in this run; the day is recorded after each
                                ' modified passage.
                                If Not dtJourCompullsé.Contains(passage.Item("JourPassage").ToString) Then
                                    ' Enregistrer un événement sur la fiche de l'hôte
                                    Evenement.SetEvenFiche(passage.Item("Hote_Id"), Acte.ChangementTarif, sMsg)

                                End If
                                dtJourCompullsé.Add(passage.Item("JourPassage").ToString)
                                ' The key is the passage's series number and the value the price
                                ' returned by the per-passage method.
                                dctCarteRepas.Add(passage.Item("Journal_Num_Serie"), newPrixRepas)

                            Else
                                bResultat.iNbPassagesInchanges += 1

                            End If

                        Else
                            bResultat.iNbPassagesAvecErreur += 1
                            bResultat.bResultat = False

                        End If


                    Else
                        bResultat.iNbPassagesAvecErreur += 1
                        bResultat.bResultat = False

                        Variables.Rapport.Add(rmErreur.GetString("RepasFacture"), System.Drawing.Color.Red)
                        Variables.Rapport.Add(rmErreur.GetString("RecalculAideJournalKo"), System.Drawing.Color.Red)

                    End If

                    ' Vider la table temporaire avant de passer au passage suivant
                    dtPassage.Rows.Clear()
                End If

                ' Avancer la jauge
                dProgress += (((dFinProgress - dDebutProgress) / dtsPassage.Tables("RecalculPassageModeTarif").Rows.Count))
                Variables.fMain.ProgressBar.Position = Math.Min(dProgress, dFinProgress)
                If frmParent IsNot Nothing AndAlso frmParent.TraitementAnnule Then

                    ' Mettre le résultat à faux si l'utilisateur annule le traitement
                    bResultat.bResultat = False

                    Return bResultat
                End If

            Next

            Try
                ' The history is pushed only when at least one passage changed, application entry
                ' 33 is active, the establishment has both a login and a password configured, and
                ' IsPcClient holds for the proxy; the Remote object targets the configured server
                ' PC name.
                If dctCarteRepas.Count > 0 AndAlso Variables.ListAppli.Item(33).IsActivate() AndAlso Variables.ListEtabConfig(Etab_Id).EtabEspaceNum_Login <> "" AndAlso _
                    Variables.ListEtabConfig(Etab_Id).EtabEspaceNum_Pwd <> "" AndAlso Environnement.Environnement.IsPcClient(Variables.Proxy) Then
                    Dim remot As New VELRELIA.ClientWinSock.Remote(Variables.ConfigGeneral.Nom_PC_Serveur)

                    If Not remot.ModifierHistoriquePassage(dctCarteRepas, Variables.ListEtabConfig(Etab_Id).EtabEspaceNum_Login, Variables.ListEtabConfig(Etab_Id).EtabEspaceNum_Pwd, Variables.Proxy, Etab_Id) Then
                        ' A refusal is turned into an exception so the local Catch shows the
                        ' remote error message.
                        Throw New Exception(remot.ErrorMessage)
                    End If
                End If

            Catch ex As Exception
                ' Failures of the remote push only show a message; bResultat and the counters stay
                ' as the loop left them. A cancellation returns before this block, so nothing is
                ' pushed then.
                MessageBox.Show("Modification des passages sur l'espace numérique." & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try


        Catch ex As System.Exception
            MessageBox.Show("Erreur dans la fonction RecalculerPassageModeTarif :" & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            bResultat.bResultat = False

        Finally
            Try
                ' Finaliser la barre de progression
                If dFinProgress = 100 Then
                    Variables.fMain.ProgressBar.Visible = False
                End If
            Catch
            End Try
        End Try

        Return bResultat

    End Function

    ''' <summary>
    ''' Keeps only entries that parse as a Long after trimming and rejoins them with ", "; Nothing
    ''' gives an empty string. Example: " 12,abc, +7 ,,-3" becomes "12, 7, -3", since each kept
    ''' value is rewritten from the parsed number.
    ''' </summary>
    Private Shared Function NettoyerListeIds(ByVal lstIds As String) As String
        ' Ne garder que des identifiants numériques dans la liste
        Dim lstValides As New List(Of String)
        Dim lId As Long

        If lstIds Is Nothing Then Return ""

        For Each sId As String In lstIds.Split(","c)
            If Long.TryParse(sId.Trim, lId) Then lstValides.Add(lId.ToString)
        Next

        Return String.Join(", ", lstValides)
    End Function

    ''' <summary>
    ''' Result of a batch. bResultat is False after a query failure, an exception, a cancellation or
    ''' any passage in error; for every passage processed to the end, iNbPassagesTotal grows by one
    ''' together with exactly one of the three other counters.
    ''' </summary>
    Public Structure ResultatRecalcul
        Public bResultat As Boolean
        Public iNbPassagesTotal As Integer
        Public iNbPassagesModifies As Integer
        Public iNbPassagesInchanges As Integer
        Public iNbPassagesAvecErreur As Integer
    End Structure
End Class
