' Undoes a multiple application of one aid across several creances, putting each creance's aid
' back to the amount, reason and flags it had before that application. The caller passes a period
' id and one "Creance_Id;Subvention_Id;Amount;Motif_Id;AvantRP;PaiSep" string per creance. The
' work runs in order: confirm with the user, refuse if any creance is now in litigation, then
' rebuild and recalculate each creance. Progress goes to the main form's progress bar, and each
' change is written as an event on the student's record. A report lists corrected, uncorrected and
' vanished creances.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Conversion
Imports VELRELIA.Environnement
Imports VELRELIA.Global


Partial Public Class frmSaisieMultiple
    Inherits VELRELIA.Forms.FormTS

#Region " Annulation "

#Region " Aides "

    ''' <summary>
    ''' Returns True only when every step finishes and the user accepts the outcome. Each Exit
    ''' Function leaves the unassigned function value at its Boolean default, False.
    ''' </summary>
    Private Function AnnulerMultiSubvention(ByVal Periode_Id As Integer, ByVal LstOldSubv() As String) As Boolean
        Dim Retour As Boolean = False
        Dim DS As New DataSet
        Dim DR As DataRow
        ' Running progress percentage, advanced by an equal share per processed entry.
        Dim DecPers As Decimal = 0D

        ' r collects the lines of the final report, and fRapp shows its RTF once the loop ends.
        Dim r As New clsRapport
        Dim fRapp As New Forms.frmRapport
        fRapp.Succes = True

        ' Working copies of the fields of the entry being processed, reset before the loop and
        ' overwritten on each pass.
        Dim Creance_Id As Integer
        Dim Subvention_Id As Integer
        Dim Attrib_Mnt As Integer
        Dim Motif_Id As Integer
        Dim PaiSep As Boolean
        Dim AvantRP As Boolean
        Dim Hote_Id As Integer

        ' Three counters: creances restored, creances refused because the aid now matches several
        ' lines, and creances with no row left at all.
        Dim NbrCreanceOk As Integer = 0
        Dim NbrCreanceNonOk As Integer = 0
        Dim AideMultipleStr As String = ""
        Dim NbrCreanceDisparue As Integer = 0

        Dim LstSubventionVList As ValueList = ListSubvention()

        ' Recherche du nom de l'aide avant modification (après/avant) 
        Dim SubventionDispayName As String
        ' The aid's display name comes only from the second field of the first entry. An id absent
        ' from the aid list aborts before any change.
        Dim OldSubvVl As ValueListItem = LstSubventionVList.FindByDataValue(LstOldSubv(0).Split(CChar(";"))(1))
        If OldSubvVl Is Nothing Then
            msgBox.Show("Annulation impossible." & vbCrLf & "L'aide que vous essayer de restaurer n'existe plus.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        SubventionDispayName = OldSubvVl.DisplayText


        ' The count shown to the user is the number of entries, one per creance.
        Dim Msg As String = "Vous êtes sur le point de restaurer l'aide '" & SubventionDispayName & "' de " & LstOldSubv.Length & " créances dans l'état où elle était avant cette application multiple d'aide."
        Msg &= vbCrLf & "Toute modification éventuelle faite sur cette aide pour une de ces créances après cette application multiple sera également écrasée."
        Msg &= vbCrLf & vbCrLf & "Voulez-vous vraiment continuer ?"
        ' L'utilisateur annule
        If msgBox.Show(Msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Return False

        ' TraitementAnnule is checked between stages and, when set, ends the method with False.
        If TraitementAnnule Then Exit Function

        ' Neutral values for the working fields before any entry is parsed.
        Creance_Id = -1
        Subvention_Id = -1
        Attrib_Mnt = 0
        Motif_Id = -1
        PaiSep = False
        AvantRP = False
        Hote_Id = -1
        Dim NbrCreance As Integer = 0
        Dim ListCreanceContentieux As String = ""
        ' On vérifie qu'aucune créance visée dans cette annulation n'est désormais contentieuse
        Dim Req As String
        ' Builds a comma-separated id list for the IN clause, e.g. "12,15,40". One non-numeric
        ' creance id aborts silently with False.
        For Each LeOldSubv As String In LstOldSubv
            Dim OldSubv2() As String = LeOldSubv.Split(CChar(";"))
            Dim CreanceIdLue As Integer
            If Not Integer.TryParse(OldSubv2(0), CreanceIdLue) Then Exit Function
            If ListCreanceContentieux.Length > 0 Then ListCreanceContentieux &= ","
            ListCreanceContentieux &= CreanceIdLue
        Next
        ' Any row returned means a targeted creance now has Creance_Contentieux set, and the whole
        ' undo is refused before any write.
        Req = "  SELECT (Creance_Lib || ' : ' || Hote_EleNom || ' ' || Hote_ElePre) AS Creance_Au_Contentieux "
        Req &= " FROM ELRETRA_Creance "
        Req &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        Req &= " WHERE Creance_Id IN ( " & ListCreanceContentieux & " ) "
        Req &= "   AND Creance_Contentieux = True "
        If Not Variables.BDD.ExecuteSelect(Req, "CreancesContentieux", DS) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If
        NbrCreance = DS.Tables("CreancesContentieux").Rows.Count
        ' Si cette créance est au contentieux
        If NbrCreance > 0 Then
            Msg = "Parmi les créances concernées par cette annulation de modification d'aide, " & NbrCreance & " sont actuellement au contentieux."
            Msg &= vbCrLf & vbCrLf & "L'annulation est donc impossible tant que les créances ci-dessous ne sont pas corrigées."
            Msg &= vbCrLf & vbCrLf
            For Each DR In DS.Tables("CreancesContentieux").Rows
                Msg &= DR.Item("Creance_Au_Contentieux") & vbCrLf
            Next
            msgBox.Show(Msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        ' CreanceNumOk holds the SubventionAttrib_Num of the row just above the current one during
        ' the duplicate filter.
        Dim CreanceNumOk As Integer = -1
        Dim i As Integer = 0

        Dim NbrAideMultiple As Integer = 0

        Dim Env As String = ""
        ' Report header. Each restored creance later adds its student name under it.
        r.Add("Liste des créances corrigées par cette annulation d'aide multiple")
        r.Add("")
        ' One pass per entry. Each pass re-queries the database, so it sees lines created by
        ' earlier passes for other creances.
        For AttribNum As Integer = 0 To LstOldSubv.Length - 1
            ' Requête spécifique annul mod = renvois Constat + all Aides
            DS = New DataSet

            ' Fields 4 and 5 are true only when exactly "T". CInt on the other fields throws on a
            ' malformed entry, since only field 0 was validated earlier.
            Dim OldSubv() As String = LstOldSubv(AttribNum).Split(CChar(";"))
            Creance_Id = CInt(OldSubv(0))
            Subvention_Id = CInt(OldSubv(1))
            Attrib_Mnt = CInt(OldSubv(2))
            Motif_Id = CInt(OldSubv(3))
            AvantRP = OldSubv(4).CompareTo("T") = 0
            PaiSep = OldSubv(5).CompareTo("T") = 0

            ' The LEFT JOIN keeps one row per existing creance even when it has no line for this
            ' aid, so zero rows means the creance itself is gone. Only line numbers above 4 are
            ' considered.
            Req = "  SELECT ELRETRA_Creance.Hote_Id, Hote_EleNom, Hote_ElePre, ELRETRA_SubventionAttrib.* "
            Req &= " FROM ELRETRA_Creance "
            Req &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
            Req &= "   LEFT JOIN ELRETRA_SubventionAttrib ON (ELRETRA_SubventionAttrib.Creance_Id = ELRETRA_Creance.Creance_Id AND SubventionAttrib_Num > 4 AND Subvention_Id = " & Subvention_Id & ")"
            Req &= " WHERE ELRETRA_Creance.Creance_Id = " & Creance_Id
            ' This order decides which row of a line-number group comes first and so survives the
            ' filter below.
            Req &= " ORDER BY SubventionAttrib_Num, SubventionAttrib_Constat DESC, SubventionAttrib_Mnt DESC "
            If Not Variables.BDD.ExecuteSelect(Req, "Aide", DS, False) Then
                msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
            ' Cette créance n'a plus aucune Aide => elle a dû être supprimée entre l'applic multi et l'annul
            If DS.Tables("Aide").Rows.Count = 0 Then
                ' Counted for the report only. Nothing is written for this creance.
                NbrCreanceDisparue += 1
            Else

                ' Student id and name come from row 0, since every row repeats the creance's join
                ' columns.
                Hote_Id = CInt(DS.Tables("Aide").Rows(0).Item("Hote_Id"))
                Dim Nom As String = DS.Tables("Aide").Rows(0).Item("Hote_EleNom") & " " & DS.Tables("Aide").Rows(0).Item("Hote_ElePre")
                CreanceNumOk = -1
                ' Walks backward so RemoveAt(i) never shifts rows not yet visited. Row i-1 is
                ' still intact when compared.
                For i = DS.Tables("Aide").Rows.Count - 1 To 0 Step -1
                    DR = DS.Tables("Aide").Rows(i)

                    ' A row is kept only if it has an attribution id, a non-negative amount and a
                    ' line number different from the row above it. For example, numbers 5,5,7 keep
                    ' rows 0 and 2, leaving two lines.
                    If i = 0 Then
                        CreanceNumOk = -1
                    Else
                        CreanceNumOk = CInt(DS.Tables("Aide").Rows(i - 1).Item("SubventionAttrib_Num"))
                    End If

                    ' Si le SubventionAttrib_Id est NULL, c'est que cette aide a été supprimée définitivement => on ne la modifie pas dans la requête fille SQL (elle sera passée dans la prioritaire)
                    ' Si le SubventionAttrib_Constat est NULL, c'est que cette aide a été supprimé à la création
                    If Not IsDBNull(DR.Item("SubventionAttrib_Id")) Then
                        ' Si cette aide a déjà été corrigée, on la supprime de la liste à corriger, sauf s'il s'agit du suppl de l'aide ré-attribuée
                        If CreanceNumOk <> DR.Item("SubventionAttrib_Num") AndAlso DR.Item("SubventionAttrib_Mnt") >= 0 Then Continue For
                    End If
                    ' Si cette aide a déjà été corrigé mais que c'est le contre-passement de l'aide ré-attribué (montant négatif), on le supprime
                    DS.Tables("Aide").Rows.RemoveAt(i)
                Next

                ' The surviving rows are the distinct current lines of this aid on the creance.
                NbrAideMultiple = DS.Tables("Aide").Rows.Count
                Env = ""
                Select Case NbrAideMultiple
                    ' With several distinct lines the method cannot tell which one to restore, so
                    ' the creance is left as is and listed in red.
                    Case Is > 1
                        Dim tmpMsg As String = Nom & " : annulation impossible car l'aide est désormais associée plusieurs fois (pour des motifs différents)"
                        r.Add(tmpMsg, Color.Red, FontStyle.Bold)
                        NbrCreanceNonOk += 1
                        AideMultipleStr &= vbCrLf & Nom

                    ' Exactly one current line: restore the old amount on it, or remove it if the
                    ' old amount was zero or less.
                    Case 1
                        ' Modif col Constat
                        DR = DS.Tables("Aide").Rows(0)

                        If Attrib_Mnt > 0 Then
                            ' A line with no Constat is edited in place. A line with a Constat is
                            ' left untouched: a line of minus its current amount is added, plus
                            ' the old line when the old amount is positive, all under the same
                            ' line number.
                            If IsDBNull(DR.Item("SubventionAttrib_Constat")) Then
                                If Not ModificationSubvention(DR.Item("SubventionAttrib_Id"), Subvention_Id, Motif_Id, Attrib_Mnt, 0, PaiSep, AvantRP, CInt(DR.Item("SubventionAttrib_Num"))) Then
                                    Exit Function
                                End If
                            Else
                                ' Cette aide ne peut qu'avoir été modifiée, pas supprimée, à son attribution multiple
                                If CreationSubventionAttrib(Creance_Id, DR.Item("Subvention_Id"), DR.Item("SubventionMotif_Id"), -DR.Item("SubventionAttrib_Mnt"), 0, CBool(DR.Item("SubventionAttrib_Paiement_Separe")), CBool(DR.Item("SubventionAttrib_Avant_RP")), CInt(DR.Item("SubventionAttrib_Num"))) < 1 OrElse CreationSubventionAttrib(Creance_Id, Subvention_Id, Motif_Id, Attrib_Mnt, 0, PaiSep, AvantRP, CInt(DR.Item("SubventionAttrib_Num"))) < 1 Then Exit Function
                            End If
                            ' Event text in the form "old amount (aid, RP, separate) -> restored
                            ' amount (aid, RP, separate) (reason)". The aid label uses the
                            ' parameter id, which equals the row's because the join filters on it.
                            Env = "Modif Aide (annul multiple) : " & Convert.AmountToDecimal(DR.Item("SubventionAttrib_Mnt")) & " " & GetCurrencySymbol()
                            Env &= " (" & GetSubventionLibCourt(Subvention_Id)
                            Env &= IIf(CBool(DR.Item("SubventionAttrib_Avant_RP")), ", Av. RP", ", Ap. RP")
                            Env &= IIf(CBool(DR.Item("SubventionAttrib_Paiement_Separe")), ", Pai. sép.", "") & ")"
                            Env &= " -> " & Convert.AmountToDecimal(Attrib_Mnt) & " " & GetCurrencySymbol()
                            Env &= " (" & GetSubventionLibCourt(Subvention_Id)
                            Env &= IIf(AvantRP, ", Av. RP", ", Ap. RP")
                            Env &= IIf(PaiSep, ", Pai. sép.", "") & ")"
                            Env &= IIf(GetSubventionMotif(Motif_Id).Trim.Length > 0, " (Motif : " & GetSubventionMotif(Motif_Id).Trim & ")", "")

                        Else
                            ' Same split as above: direct delete when there is no Constat,
                            ' otherwise only the negative counter-line, so the net amount drops to
                            ' zero.
                            If IsDBNull(DR.Item("SubventionAttrib_Constat")) Then
                                If Not SuppressionSubvention(DR.Item("SubventionAttrib_Id")) Then
                                    Exit Function
                                End If
                            Else
                                ' Cette aide ne peut qu'avoir été modifiée, pas supprimée, à son attribution multiple
                                If CreationSubventionAttrib(Creance_Id, DR.Item("Subvention_Id"), DR.Item("SubventionMotif_Id"), -DR.Item("SubventionAttrib_Mnt"), 0, CBool(DR.Item("SubventionAttrib_Paiement_Separe")), CBool(DR.Item("SubventionAttrib_Avant_RP")), CInt(DR.Item("SubventionAttrib_Num"))) < 1 Then Exit Function
                            End If
                            ' The deletion event shows the amount and flags being cancelled, taken
                            ' from the row before the change.
                            Env = "Suppr Aide (annul multiple) : " & Convert.AmountToDecimal(DR.Item("SubventionAttrib_Mnt")) & " " & GetCurrencySymbol()
                            Env &= " (" & GetSubventionLibCourt(DR.Item("Subvention_Id"))
                            Env &= IIf(CBool(DR.Item("SubventionAttrib_Avant_RP")), ", Av. RP", ", Ap. RP")
                            Env &= IIf(CBool(DR.Item("SubventionAttrib_Paiement_Separe")), ", Pai. sép.", "") & ")"

                            Env &= IIf(GetSubventionMotif(DR.Item("SubventionMotif_Id")).Trim.Length > 0, " (Motif : " & GetSubventionMotif(DR.Item("SubventionMotif_Id")).Trim & ")", "")
                        End If

                        ' Totals are recomputed per student and period after each change. A
                        ' failure stops the whole undo.
                        If Not RecalculerCreance(Hote_Id, Periode_Id) Then
                            Exit Function
                        End If
                        r.Add(Nom)
                        NbrCreanceOk += 1

                    ' No current line: the aid was removed, so it is recreated when the old amount
                    ' is positive. With a zero or negative old amount nothing is written, yet the
                    ' creance still counts as corrected.
                    Case 0
                        ' Si l'aide est supprimée, on le créé
                        If Attrib_Mnt > 0 Then
                            ' A number below 5 is treated as a failure, which matches the "> 4"
                            ' filter used when reading lines.
                            Dim PrevNum As Integer = GetNextSubventionAttribNum(Creance_Id)
                            If PrevNum < 5 Then
                                msgBox.Show("Erreur de récupération du prochain numéro d'aide à montant de la créance de " & Nom, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Function
                            End If
                            ' Creation returns a value below 1 on failure, which ends the method.
                            If CreationSubventionAttrib(Creance_Id, Subvention_Id, Motif_Id, Attrib_Mnt, 0, PaiSep, AvantRP, PrevNum) < 1 Then
                                Exit Function
                            End If

                            Env = "Ajout Aide (annul multiple) : " & Convert.AmountToDecimal(Attrib_Mnt) & " " & GetCurrencySymbol()
                            Env &= " (" & GetSubventionLibCourt(Subvention_Id)
                            Env &= IIf(AvantRP, ", Av. RP", ", Ap. RP")
                            Env &= IIf(PaiSep, ", Pai. sép.", "") & ")"
                            Env &= IIf(GetSubventionMotif(Motif_Id).Trim.Length > 0, " (Motif : " & GetSubventionMotif(Motif_Id).Trim & ")", "")

                            If Not RecalculerCreance(Hote_Id, Periode_Id) Then
                                Exit Function
                            End If

                        End If
                        ' Env stays empty when nothing was written or the creance was refused, so
                        ' no event is recorded in those cases.
                        r.Add(Nom)
                        NbrCreanceOk += 1
                End Select

                ' On crée l'Évènement en fiche élève
                If Env.Length <> 0 AndAlso Not SetEvenFicheELRETRA(Hote_Id, Env, Periode_Id) Then Exit Function
            End If

            ' Checked after each creance, so an interruption can leave earlier creances already
            ' changed.
            If TraitementAnnule Then Exit Function

            ' Each entry adds 100 divided by the entry count. With 3 entries the label reads
            ' 33.3%, 66.7%, then 100.0%.
            DecPers += 100 / LstOldSubv.Length
            Variables.fMain.ProgressBar.Position = DecPers
            Variables.fMain.ProgressBar.LabelMessage = DecPers.ToString("0.0") & "%"
        Next

        ' Forces exactly 100 at the end, absorbing the rounding left by repeated fractional steps.
        DecPers = 100
        Variables.fMain.ProgressBar.Position = DecPers
        Variables.fMain.ProgressBar.LabelMessage = DecPers.ToString("0.0") & "%"

        ' Totals come after the per-creance lines. The red lines appear only when their counters
        ' are non-zero.
        r.Add("")
        r.Add("Nombre de créances corrigées : " & NbrCreanceOk)
        If NbrCreanceNonOk > 0 Then
            r.Add("Nombre de créances NON corrigées : " & NbrCreanceNonOk, Color.Red, FontStyle.Bold)
        End If
        If NbrCreanceDisparue > 0 Then
            r.Add("Nombre de créances supprimées depuis cette opération : " & NbrCreanceDisparue, Color.Red, FontStyle.Bold)
        End If
        ' The report is flagged successful only when no creance was refused for multiple lines.
        ' Vanished creances do not affect this flag.
        fRapp.Succes = NbrCreanceNonOk = 0
        fRapp.AfficheRapport(r.Rtf)

        ' Checked again after the report, which gives one more exit point before the final
        ' decision.
        If TraitementAnnule Then Exit Function

        ' Writes for the restored creances are already done here. Answering No makes the method
        ' return False without reverting them in this code.
        If NbrCreanceNonOk > 0 Then
            Dim AnnulerMalgreProbleme As String = "ATTENTION : L'aide '" & SubventionDispayName & "' n'a pas pu être rétablie pour certaines créances."
            AnnulerMalgreProbleme &= vbCrLf & "Cela vient du fait que cette aide apparaît désormais sous plusieurs motifs différents pour ces créances."
            AnnulerMalgreProbleme &= vbCrLf & "Par conséquent, le logiciel ne peut savoir laquelle annuler."
            AnnulerMalgreProbleme &= vbCrLf & ""
            AnnulerMalgreProbleme &= vbCrLf & "Si vous décidez de valider l'annulation de la saisie multiple de cette aide, ces créances resteront non corrigées."
            AnnulerMalgreProbleme &= vbCrLf & "Vous devrez régulariser les fiches des élèves à problème (listés ci-dessous) par vous-même."
            AnnulerMalgreProbleme &= vbCrLf & ""
            AnnulerMalgreProbleme &= vbCrLf & "Voulez-vous quand même valider cette annulation de saisie multiple d'aide ?"
            AnnulerMalgreProbleme &= vbCrLf & vbCrLf & vbCrLf & AideMultipleStr

            ' AideMultipleStr appends the names of the refused students, one per line, to the
            ' warning.
            If msgBox.Show(AnnulerMalgreProbleme, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
                Exit Function
            End If

        End If

        If TraitementAnnule Then Exit Function

        ' Reached only when every stage passed and the user accepted any partial result.
        Retour = True

        Return Retour
    End Function
#End Region

#End Region

End Class
