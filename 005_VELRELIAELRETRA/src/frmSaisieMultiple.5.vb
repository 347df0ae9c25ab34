' Undoes a bulk operation previously applied to many receivables, in one of two forms: removing
' the order remissions (RO) recorded for a motive, or deleting payment journals identified by
' their piece numbers. Both routines follow the same path: confirm with the user, check the
' comma-separated list they splice into SQL, look for receivables in litigation, then process each
' affected receivable. Each processed receivable adds a line to a clsRapport report and advances
' the main form's progress bar. The shared TraitementAnnule flag is polled between steps so that a
' cancellation stops the work with False. Each routine returns True only when the caller may treat
' the bulk entry as undone.
#Region "Imports"

Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Message
Imports VELRELIA.Affichage
Imports VELRELIA.Environnement
Imports VELRELIA.Database
Imports VELRELIA.Ressources
Imports VELRELIA.Config
Imports VELRELIA.Graphisme
Imports VELRELIA.Conversion

#End Region

Partial Public Class frmSaisieMultiple
    Inherits FormTS

#Region "Méthodes"
    ''' <summary>
    ''' LstCreance is a comma-separated list of receivable ids. strParam(0) is either a day count or
    ''' "mnt" followed by an integer amount, strParam(1) is the motive, and any later entries are
    ''' "Creance_Id;value" pairs used when strParam(0) is zero. Any receivable in litigation blocks
    ''' the whole run. Per receivable, a matching unrecognised RO is deleted directly; a recognised
    ''' one makes the code replace sub-receivable 1 and retry the lookup. Returns True when every
    ''' receivable was corrected or the user accepts partial correction.
    ''' </summary>
    Private Function AnnulerMultiRO(ByVal LstCreance As String, ByVal strParam() As String) As Boolean

        ' Running progress percentage; each processed receivable adds 100 divided by the number of
        ' receivables kept after deduplication.
        Dim dDbl As Decimal

        Dim drCreance As DataRow
        Dim dsTmp As New DataSet
        Dim frm As frmRapport
        Dim intNbCreanceContent As Integer
        Dim intNbCreanceNonCorrig As Integer
        ' Reused for two purposes: the previous row's Creance_Id in the dedup pass, and the index
        ' over strParam in the per-receivable criteria search.
        Dim intCreanceId As Integer
        Dim intJourParam As Integer
        Dim intLigneParamMontantFixe As Integer
        Dim intMontantFixe As Integer

        ' Reused for three purposes: the row index in the dedup pass, the day criterion of the RO
        ' lookup, and the new id returned by CreationSousCreance.
        Dim intResult As Integer
        Dim objRapport As clsRapport
        Dim SQL As String
        Dim strMotif As String
        Dim strTmp As String

        Dim strResultTab() As String

        Dim bolResult As Boolean = False

        intJourParam = 0
        intLigneParamMontantFixe = 0
        ' A "mnt" prefix selects amount mode: "mnt1500" gives intLigneParamMontantFixe = 1500,
        ' while "3" gives intJourParam = 3, and the other value stays 0. A zero in either mode
        ' means the value is looked up per receivable from strParam(2) onward.
        If strParam(0).StartsWith("mnt") Then
            intLigneParamMontantFixe = CInt(strParam(0).Substring(CStr("mnt").Length))
        Else
            intJourParam = CInt(strParam(0))
        End If
        strMotif = strParam(1)

        dDbl = 0.0#

        objRapport = New clsRapport
        frm = New frmRapport
        frm.Succes = False

        strTmp = "Vous êtes sur le point de supprimer les lignes indiquant "
        If strParam(0).StartsWith("mnt") Then
            ' The integer amount is shown with two decimals via Convert.AmountToDecimal, followed
            ' by the currency symbol, and zero shows a generic wording instead. The count is the
            ' number of comma-separated entries, taken before validation, so duplicates are
            ' counted.
            strTmp &= IIf(intLigneParamMontantFixe = 0, _
                       "le montant anciennement calculé", _
                       String.Format("{0:0.00}", Convert.AmountToDecimal(intLigneParamMontantFixe)) & " " & Environnement.Environnement.GetCurrencySymbol()) _
                   & " de remises d'ordre pour le motif '" & strMotif & "' sur " _
                   & LstCreance.Split(CChar(",")).Length & " créances." & ControlChars.CrLf _
                   & ControlChars.CrLf _
                   & "Voulez-vous vraiment continuer ?"
        Else
            strTmp &= IIf(intJourParam = 0, _
                       "le nombre anciennement calculé de", _
                       intJourParam) _
                   & " jours de remises d'ordre pour le motif '" & strMotif & "' sur " _
                   & LstCreance.Split(CChar(",")).Length & " créances." & ControlChars.CrLf _
                   & ControlChars.CrLf _
                   & "Voulez-vous vraiment continuer ?"
        End If
        If msgBox.Show(strTmp, _
                       Application.ProductName, _
                       MessageBoxButtons.YesNo, _
                       MessageBoxIcon.Question) = DialogResult.No Then
            Return False
        End If

        'La liste des créances ne doit contenir que des identifiants numériques
        For Each strTmp In LstCreance.Split(CChar(","))
            ' Every entry must parse as an integer because LstCreance is concatenated unquoted
            ' into the IN clauses below. One bad entry returns False without any message, after
            ' the user has already confirmed.
            If Not Integer.TryParse(strTmp.Trim(), intCreanceId) Then
                Return False
            End If
        Next

        'Test si une des créances est actuellement au contentieux
        intNbCreanceContent = 0
        ' Here litigation blocks the cancellation outright, unlike AnnulerMultiEncaiss, which only
        ' warns. Each receivable found is listed as its label followed by the host's surname and
        ' first name.
        SQL = "  SELECT (Creance_Lib || ' : ' || Hote_EleNom || ' ' || Hote_ElePre) AS Creance_Au_Contentieux "
        SQL &= " FROM ELRETRA_Creance "
        SQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        SQL &= " WHERE Creance_Id IN ( " & LstCreance & " ) "
        SQL &= "   AND Creance_Contentieux = True "
        If Not BDD.ExecuteSelect(SQL, _
                                 "CreancesContentieux", _
                                 dsTmp) Then
            msgBox.Show(BDD.ErrorMessage, _
                        Application.ProductName, _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
            Return False
        End If
        intNbCreanceContent = dsTmp.Tables("CreancesContentieux").Rows.Count
        If intNbCreanceContent > 0 Then
            strTmp = "Parmi les créances concernées par cette annulation de remise d'ordre, " _
                   & CStr(intNbCreanceContent) & " sont actuellement au contentieux." & ControlChars.CrLf _
                   & ControlChars.CrLf _
                   & "L'annulation est donc impossible tant que les créances ci-dessous ne sont pas corrigées."
            strTmp &= ControlChars.CrLf & ControlChars.CrLf
            For Each drCreance In dsTmp.Tables("CreancesContentieux").Rows
                strTmp &= drCreance("Creance_Au_Contentieux") & ControlChars.CrLf
            Next
            msgBox.Show(strTmp, _
                        Application.ProductName, _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
            Return False
        End If

        If TraitementAnnule Then
            Return False
        End If

        intNbCreanceNonCorrig = 0
        ' Only sub-receivable number 1 of each receivable is loaded. Rows are grouped by host
        ' name, then by Creance_Id, and ordered within a receivable by SousCreance_Constat and
        ' SousCreance_Nb_Jour, both descending, so the dedup pass keeps the first row of that
        ' order.
        SQL = "  SELECT ELRETRA_SousCreance.*, " _
                 & "ELRETRA_Creance.Hote_Id, " _
                 & "Periode_Id, " _
                 & "Hote_EleNom, Hote_ElePre "
        SQL &= " FROM ELRETRA_Creance "
        SQL &= "   INNER JOIN ELRETRA_SousCreance ON ELRETRA_SousCreance.Creance_Id = ELRETRA_Creance.Creance_Id "
        SQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        SQL &= " WHERE ELRETRA_Creance.Creance_Id IN ( " & LstCreance & " ) "
        SQL &= "   AND SousCreance_Num = 1 "
        SQL &= " ORDER BY Hote_EleNom, Hote_ElePre, Creance_Id, SousCreance_Constat DESC, SousCreance_Nb_Jour DESC "
        If Not BDD.ExecuteSelect(SQL, _
                                 "Creances", _
                                 dsTmp) Then
            msgBox.Show(BDD.ErrorMessage, _
                        Application.ProductName, _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
            Return False
        End If

        intCreanceId = -1
        ' Walking backwards lets RemoveAt run without shifting rows not yet visited. Each row is
        ' compared with the row just before it: rows for receivable 7 at indexes 3, 4 and 5 lose 5
        ' and 4 and keep 3. Row 0 has no predecessor, so it is removed only when its day count is
        ' negative.
        For intResult = dsTmp.Tables("Creances").Rows.Count - 1 To 0 Step -1
            If TraitementAnnule Then
                Return False
            End If
            drCreance = dsTmp.Tables("Creances").Rows(intResult)
            'On ne remonte normalement que la première sous-créance de chaque créance
            'car on recopie à ce moment-là toutes les RO de toutes les sous-créances
            If intResult = 0 Then
                intCreanceId = -1
            Else
                intCreanceId = CType(dsTmp.Tables("Creances").Rows(intResult - 1)("Creance_Id"), Integer)
            End If
            'idem créance précédente ? ou sous-créance avec nb jour négatif non constatée (SaisieMultiRO est rentrée plusieurs fois dans la boucle, on n'est pas sur le bon enregistrement)
            If intCreanceId = drCreance("Creance_Id") OrElse _
              drCreance("SousCreance_Nb_Jour") < 0 Then
                dsTmp.Tables("Creances").Rows.RemoveAt(intResult)
            End If
        Next intResult

        If strParam(0).StartsWith("mnt") Then
            objRapport.Add("Liste des créances corrigées par cette annulation " _
                       & IIf(intLigneParamMontantFixe = 0, _
                           "d'un montant anciennement calculé", _
                           "de " & String.Format("{0:0.00}", Convert.AmountToDecimal(intLigneParamMontantFixe)) & " " & Environnement.Environnement.GetCurrencySymbol()) _
                       & " de Remise d'Ordre pour le motif '" & strMotif & "'")
        Else
            objRapport.Add("Liste des créances corrigées par cette annulation " _
                       & IIf(intJourParam = 0, _
                           "d'un nombre anciennement calculé de", _
                           "de " & intJourParam) _
                       & " jours de Remise d'Ordre pour le motif '" & strMotif & "'")
        End If
        objRapport.Add("")

        For Each drCreance In dsTmp.Tables("Creances").Rows
            ' This loop repeats the RO lookup for one receivable. It leaves through Exit Do after
            ' deleting an unrecognised RO, jumps to NextCreanceBis when no RO matches, and loops
            ' again after a recognised sub-receivable has been replaced.
            Do
                If TraitementAnnule Then
                    Return False
                End If

                ' Cleared before each lookup so that Rows(0) below reflects only this receivable's
                ' current search.
                If dsTmp.Tables.Contains("RO") Then
                    dsTmp.Tables("RO").Clear()
                End If

                'Récupération des critères de recherche
                intResult = intJourParam
                intMontantFixe = intLigneParamMontantFixe
                ' Per-receivable criteria are searched only when the global day count and amount
                ' are both zero, and the first matching "Creance_Id;value" entry wins. For
                ' example, "12;mnt800" sets an amount of 800 for receivable 12, while "12;4" sets
                ' 4 days. If no entry matches, both values stay zero and only the motive filters
                ' the lookup.
                If intResult = 0 AndAlso _
                   intMontantFixe = 0 Then
                    For intCreanceId = 2 To strParam.Length - 1
                        strResultTab = strParam(intCreanceId).Split(CChar(";"))
                        If strResultTab(0) = drCreance("Creance_Id") Then
                            If strResultTab(1).StartsWith("mnt") Then
                                intMontantFixe = CInt(strResultTab(1).Substring(CStr("mnt").Length))
                            Else
                                intResult = CInt(strResultTab(1))
                            End If
                            Exit For
                        End If
                    Next intCreanceId
                End If

                ' A positive amount or day count adds an exact-match filter, and the motive is
                ' quoted through Convert.ToTxtBDD. Ordering by RO_Num descending makes Rows(0) the
                ' highest-numbered matching RO, which is the only one acted on in each pass.
                SQL = "  SELECT RO_Id, RO_Num, RO_Constat, RO_Jour "
                SQL &= " FROM ELRETRA_RO "
                SQL &= " WHERE SousCreance_Id = " & drCreance("SousCreance_Id")
                If intMontantFixe > 0 Then
                    SQL &= "   AND RO_Mnt_Ro = " & intMontantFixe
                End If
                If intResult > 0 Then
                    SQL &= "   AND RO_Jour = " & intResult
                End If
                SQL &= "   AND RO_Motif_Ro = " & Convert.ToTxtBDD(strMotif)
                SQL &= " ORDER BY RO_Num DESC "
                If Not BDD.ExecuteSelect(SQL, _
                                         "RO", _
                                         dsTmp) Then
                    msgBox.Show(BDD.ErrorMessage, _
                                Application.ProductName, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                    Return False
                End If

                If dsTmp.Tables("RO").Rows.Count > 0 Then
                    ' A null RO_Constat means the RO is not recognised yet, so SuppressionRO
                    ' deletes it directly and the receivable is finished.
                    If IsDBNull(dsTmp.Tables("RO").Rows(0)("RO_Constat")) Then
                        'La Remise d'Ordre n'est pas constatée
                        If Not SuppressionRO(CType(dsTmp.Tables("RO").Rows(0)("RO_Id"), Integer)) Then
                            Return False
                        End If
                        Exit Do
                    Else
                        'La Remise d'Ordre est constatée
                        If IsDBNull(drCreance("SousCreance_Constat")) Then
                            ' A recognised RO under an unrecognised sub-receivable is treated as
                            ' inconsistent data and aborts the whole run.
                            Erreur("Une remise d'ordre constatée a été détectée dans une sous-créance non constatée.")
                            Return False
                        Else
                            'Annulation de la sous créance
                            If Not AnnulationSousCreance(CType(drCreance("SousCreance_Id"), Integer)) Then
                                Return False
                            End If

                            'Re-création de la sous créance
                            intResult = CreationSousCreance(CType(drCreance("Creance_Id"), Integer), _
                                                            CType(drCreance("Forfait_Id"), Integer), _
                                                            CType(drCreance("Hote_Mode"), Integer), _
                                                            CStr(drCreance("Categorie_Id")), _
                                                            CStr(drCreance("Division_Divcod")), _
                                                            CStr(drCreance("Regime_Lib")), _
                                                            CType(drCreance("SousCreance_Nb_Jour"), Integer), _
                                                            1)
                            If intResult = -1 Then
                                Return False
                            End If

                            If Not RecopieAnciennesRO(CType(drCreance("SousCreance_Id"), Integer), intResult) Then Return False

                            'On pointe ensuite les Remise d'Ordre vers un nouveau Sous-Crèance numéro 1
                            drCreance("SousCreance_Id") = intResult

                            'On ne fait la différence avec la routine SuppressionRO
                            'que là. Comme la sous créance n'est pas constaté, on supprime la ligne
                            drCreance("SousCreance_Constat") = DBNull.Value

                        End If
                    End If
                Else
                    ' Reached when nothing matches, either on the first pass or on the retry after
                    ' recreation. In the retry case, the new sub-receivable 1 stays in place.
                    GoTo NextCreanceBis
                End If
            Loop

            'Recalcul de la création
            If Not RecalculerCreance(CType(drCreance("Hote_Id"), Integer), _
                                     CType(drCreance("Periode_Id"), Integer)) Then
                Return False
            End If

            'Trace la ligne d'evennement
            strTmp = "Suppr RO (annul multiple) : " & dsTmp.Tables("RO").Rows(0)("RO_Jour") & " j pour '" & strMotif & "'"
            If Not Evenement.SetEvenFicheELRETRA(CType(drCreance("Hote_Id"), Long), _
                                             strTmp, _
                                             CType(drCreance("Periode_Id"), Integer)) Then
                Return False
            End If

            'Mise à jour de l'affichage
            objRapport.Add(drCreance("Hote_EleNom") & " " & drCreance("Hote_ElePre"))

            ' Skips the failure branch so that a corrected receivable is not also counted as
            ' uncorrected.
            GoTo NextCreance

' Reached only by GoTo from the Do loop. The receivable is reported in red bold and counted as
' uncorrected, and it skips RecalculerCreance and the event log.
NextCreanceBis:
            'La Remise d'Ordre concernée n'est plus dans la créance
            'La sous créance numéro 1 est pourtant créée donc est visible
            objRapport.Add(drCreance("Hote_EleNom") & " " & drCreance("Hote_ElePre") & " - annulation impossible : la créance n'indique plus ces jours de RO", _
                                Color.Red, _
                                FontStyle.Bold)
            intNbCreanceNonCorrig += 1

NextCreance:

            'Progress Bar
            dDbl += 100.0# / dsTmp.Tables("Creances").Rows.Count
            ' With 8 receivables, each adds 12.5; Position and the label show the running total.
            fMain.ProgressBar.Position = dDbl
            fMain.ProgressBar.LabelMessage = dDbl.ToString("0.0") & "%"

        Next drCreance

        ' Forced to exactly 100 so the bar ends full despite rounding of the increments or an
        ' empty list.
        dDbl = 100.0#
        fMain.ProgressBar.Position = dDbl
        fMain.ProgressBar.LabelMessage = dDbl.ToString("0.0") & "%"

        'Affichage du rapport de fin d'opération
        objRapport.Add("")
        'Nombre de créances corrigées
        objRapport.Add("Nombre de créances corrigées : " & CStr(dsTmp.Tables("Creances").Rows.Count - intNbCreanceNonCorrig))
        'Nombre de créances non corrigées
        If intNbCreanceNonCorrig > 0 Then
            objRapport.Add("Nombre de créances NON corrigées : " & CStr(intNbCreanceNonCorrig), _
                           Color.Red, _
                           FontStyle.Bold)
        End If
        ' The report is marked successful only when no kept receivable failed. The corrected count
        ' below is the number of rows kept minus the failures.
        frm.Succes = (intNbCreanceNonCorrig = 0)
        If TraitementAnnule Then
            Return False
        End If
        frm.AfficheRapport(objRapport.Rtf)

        'Afin de ne pas perdre le travail effectif accompli, si toutes les écritures
        'effectuées pendant l'exécution de la procedure n'ont pas abouties avec succès
        'proposer à l'utilisateur d'annuler la ligne et de continuer malgrés les erreurs
        If intNbCreanceNonCorrig <= 0 OrElse _
           msgBox.Show(CStr(intNbCreanceNonCorrig) & " des " & CStr(dsTmp.Tables("Creances").Rows.Count) & " créances touchées n'ont pu être corrigées." & ControlChars.CrLf _
                     & "Voulez-vous quand même annuler les Remises d'Ordre faites sur les autres créances et supprimer cette saisie multiple de l'historique ?", _
                       Application.ProductName, _
                       MessageBoxButtons.YesNo, _
                       MessageBoxIcon.Warning) <> DialogResult.No Then
            If TraitementAnnule Then
                Return False
            End If

            ' When some receivables failed, any answer other than No accepts the partial result.
            ' True tells the caller it may drop the bulk entry from the history, as the prompt
            ' states.
            bolResult = True
        End If

        Return bolResult

    End Function

    ''' <summary>
    ''' LstJournalPiece is a comma-separated list of piece numbers or quoted labels, spliced into
    ''' SQL. The routine confirms, validates the list, warns about litigation while letting the user
    ''' continue, reads the affected receivables, deletes the journals, and then calls
    ''' ReequilibrerCreance for each affected row.
    ''' </summary>
    Private Function AnnulerMultiEncaiss(ByVal Periode_Id As Integer, ByVal LstJournalPiece As String) As Boolean

        Dim dDbl As Decimal

        Dim drCreance As DataRow
        Dim dsTmp As New DataSet
        Dim frm As frmRapport
        Dim intNbCreanceContent As Integer
        ' Counts rows processed in the report loop, which can exceed the number of distinct
        ' receivables (see the query below).
        Dim intCreanceCorrig As Integer
        Dim lngPiece As Long
        Dim objRapport As clsRapport
        Dim SQL As String
        Dim strPiece As String
        Dim strTmp As String

        Dim bolResult As Boolean = False

        strTmp = ""

        dDbl = 0.0#

        objRapport = New clsRapport
        frm = New frmRapport
        ' Set True at the start and never changed afterwards.
        frm.Succes = True

        intCreanceCorrig = 0
        strTmp = "Vous êtes sur le point de supprimer les " _
          & CStr(LstJournalPiece.Split(CChar(",")).Length) & " encaissements effectués sur des créances." & ControlChars.CrLf _
          & "Toute modification éventuelle faite sur l'encaissement d'une de ces créances après cette application multiple sera également perdue." & ControlChars.CrLf _
          & ControlChars.CrLf _
          & "Voulez-vous vraiment continuer ?"
        If msgBox.Show(strTmp, _
                       Application.ProductName, _
                       MessageBoxButtons.YesNo, _
                       MessageBoxIcon.Question) = DialogResult.No Then
            Return False
        End If

        'La liste des pièces ne doit contenir que des numéros ou des libellés entre apostrophes
        For Each strPiece In LstJournalPiece.Split(CChar(","))
            strPiece = strPiece.Trim()
            ' Each entry must be a whole number or a quoted label whose inner apostrophes appear
            ' only doubled. "'A''B'" has the inner text A''B, which becomes AB once '' pairs are
            ' removed, so it passes. "'A'B'" keeps a lone apostrophe and is rejected, and so is a
            ' lone "'", which is shorter than 2.
            If Not Long.TryParse(strPiece, lngPiece) AndAlso _
               Not (strPiece.Length >= 2 AndAlso _
                    strPiece.StartsWith("'") AndAlso _
                    strPiece.EndsWith("'") AndAlso _
                    Not strPiece.Substring(1, strPiece.Length - 2).Replace("''", "").Contains("'")) Then
                Return False
            End If
        Next

        If TraitementAnnule Then
            Return False
        End If

        'Test si une des créances est actuellement au contentieux
        intNbCreanceContent = 0
        ' Litigation only warns here: the list is ordered by label, and answering anything but No
        ' continues.
        SQL = "  SELECT DISTINCT ELRETRA_Creance.Creance_Id," _
            & " (Creance_Lib || ' : ' || Hote_EleNom || ' ' || Hote_ElePre) AS Creance_Au_Contentieux "
        SQL &= " FROM ELRETRA_Creance "
        SQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        SQL &= "   INNER JOIN TSC_JournalCreance ON TSC_JournalCreance.Creance_Id = ELRETRA_Creance.Creance_Id "
        SQL &= "   INNER JOIN TSC_Journal ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
        SQL &= " WHERE Journal_Piece IN ( " & LstJournalPiece & " ) "
        SQL &= "   AND Creance_Contentieux = True "
        SQL &= " ORDER BY Creance_Au_Contentieux "

        If Not BDD.ExecuteSelect(SQL, _
                                 "CreancesContentieux", _
                                 dsTmp) Then
            msgBox.Show(BDD.ErrorMessage, _
                        Application.ProductName, _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
            Return False
        End If
        intNbCreanceContent = dsTmp.Tables("CreancesContentieux").Rows.Count
        If intNbCreanceContent > 0 Then
            strTmp = "ATTENTION : Parmi les créances concernées par cette annulation d'encaissement, " _
                   & CStr(intNbCreanceContent) & " sont actuellement au contentieux (liste ci-dessous)." & ControlChars.CrLf _
                   & ControlChars.CrLf _
                   & "Voulez-vous quand même annuler tous ces encaissements ?"
            strTmp &= ControlChars.CrLf & ControlChars.CrLf
            For Each drCreance In dsTmp.Tables("CreancesContentieux").Rows
                strTmp &= drCreance("Creance_Au_Contentieux") & ControlChars.CrLf
            Next
            If msgBox.Show(strTmp, _
                           Application.ProductName, _
                           MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Error) = DialogResult.No Then
                Return False
            End If
            If TraitementAnnule Then
                Return False
            End If
        End If


        objRapport.Add("Liste des créances modifiées par cette annulation d'encaissements multiples")
        objRapport.Add("")
        ' Must run before the DELETE below, since the receivables are found through the
        ' TSC_Journal rows it removes. DISTINCT also covers the piece, so a receivable linked to
        ' two listed pieces yields two rows.
        SQL = "  SELECT DISTINCT ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Hote_Id, Hote_EleNom, Hote_ElePre," _
            & " (AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) As Periode_Lib, " _
            & "TSC_Journal.Journal_Piece "
        SQL &= " FROM TSC_Journal "
        SQL &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id "
        SQL &= "   INNER JOIN TSC_JournalCreance ON TSC_Journal.Journal_Id = TSC_JournalCreance.Journal_Id "
        SQL &= "   INNER JOIN ELRETRA_Creance ON ELRETRA_Creance.Creance_Id = TSC_JournalCreance.Creance_Id "
        SQL &= "   INNER JOIN TSC_Periode ON TSC_Periode.Periode_Id = ELRETRA_Creance.Periode_Id"
        SQL &= ControlChars.Tab & "  INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id"
        SQL &= " WHERE Journal_Piece IN (" & LstJournalPiece & ")"
        SQL &= " ORDER BY Hote_EleNom, Hote_ElePre, Hote_Id "
        If Not BDD.ExecuteSelect(SQL, _
                                 "CreancesTouchees", _
                                 dsTmp) Then
            msgBox.Show(BDD.ErrorMessage, _
                        Application.ProductName, _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
            Return False
        End If

        'Suppression des journaux
        SQL = " DELETE FROM TSC_Journal WHERE Journal_Piece IN (" & LstJournalPiece & ") "
        ' Every listed journal is deleted in one statement before any receivable is rebalanced.
        If Not BDD.ExecuteDelete(SQL, False) Then
            msgBox.Show(BDD.ErrorMessage, _
                        Application.ProductName, _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Error)
            Return False
        End If

        ' A receivable that appears on two rows is rebalanced, reported and counted twice.
        For Each drCreance In dsTmp.Tables("CreancesTouchees").Rows
            'Recalcul de la création
            If Not ReequilibrerCreance(CType(drCreance("Creance_Id"), Integer)) Then
                Return False
            End If

            'Mise à jour de l'affichage
            objRapport.Add("'" & drCreance("Periode_Lib") & "' " & drCreance("Hote_EleNom") & " " & drCreance("Hote_ElePre"))
            intCreanceCorrig += 1
            ' Cancelling here stops the remaining rebalancing, but the journal deletion above has
            ' already run.
            If TraitementAnnule Then
                Return False
            End If

            'Trace la ligne d'evennement
            Evenement.SetEvenFiche(CType(drCreance("Hote_Id"), Long), _
                                   Acte.ELRETRA_Encaiss_Suppr, _
                                   "Suppression d'un encaissement ELRETRA (multiple) (Pièce : " & drCreance("Journal_Piece") & ")")

            'Progress Bar
            dDbl += 100.0# / dsTmp.Tables("CreancesTouchees").Rows.Count
            ' Same running percentage as in AnnulerMultiRO, based on the number of affected rows.
            fMain.ProgressBar.Position = dDbl
            fMain.ProgressBar.LabelMessage = dDbl.ToString("0.0") & "%"

        Next

        dDbl = 100.0#
        fMain.ProgressBar.Position = dDbl
        fMain.ProgressBar.LabelMessage = dDbl.ToString("0.0") & "%"
        objRapport.Add("")
        objRapport.Add("Nombre de créances modifiées : " & CStr(intCreanceCorrig))
        frm.AfficheRapport(objRapport.Rtf)
        If TraitementAnnule Then
            Return False
        End If
        ' Reached only when no step failed and no cancellation was seen after the report was
        ' shown.
        bolResult = True

        Return bolResult

    End Function
#End Region

End Class
