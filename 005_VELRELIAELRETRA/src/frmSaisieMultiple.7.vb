' Undoes a multiple bursary application for a list of receivables. Each entry of the list is a
' semicolon-separated string holding a receivable id, the previous bursary id (-1 for none), its
' parts, its days and a "T" flag for separate payment. After the user confirms, the whole
' operation is refused if any listed receivable is in litigation. Otherwise, each receivable's
' latest bursary attribution is deleted, edited, or cancelled with negated entries, and the old
' one is recreated. The receivable is then recalculated, an event is logged and a report line is
' added, with the progress bar advancing per entry.
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.Passe
Imports VELRELIA.Forms

Partial Public Class frmSaisieMultiple
	Inherits FormTS

#Region " Menu "

	''' <summary>
	''' Returns True only when every entry was processed and no cancellation was requested. Any
	''' early exit returns the default False, including a No answer, a query failure or a failing
	''' ELRETRA call. Entries already processed before such an exit stay applied.
	''' </summary>
	Private Function AnnulerMultiBourse(ByVal Periode_Id As Integer, ByVal LstOldBourse() As String) As Boolean
		Dim Bourse_Id As Integer
		Dim Pourcentage As Decimal = 0
		Dim drBourse As DataRow
		Dim ds As New DataSet
		Dim oFrmRapport As frmRapport
        Dim strIn As String

		Dim oRapport As New VELRELIA.Global.clsRapport

		Dim NbCreanceModif As Integer = 0
        Dim OldBourse_Id As Integer
		Dim OldBourse_Nb_Jour As Integer
		Dim OldBourse_Nb_Part As Integer
		Dim OldBourse_Paie_Sepa As Boolean

		Dim NbCreanceSuppr As Integer = 0
		Dim NbCreancePbContentieux As Integer

		' Amount of the restored bursary, computed only in the branches where an old bursary
		' exists. It is reused by the "Ajout" and "Modif" event texts of the same iteration.
		Dim Montant_Bourse_1jour As Integer

		Dim Continuer As Boolean = False

		Dim sql As String
		Dim Msg As String

		oFrmRapport = New frmRapport
        oFrmRapport.Succes = True

		NbCreanceModif = 0
		NbCreanceSuppr = 0

		Msg = "Vous êtes sur le point de restaurer les bourses de " & LstOldBourse.Length & " créances dans l'état où elles étaient avant cette application multiple de bourse." & vbCrLf & "Toute modification éventuelle faite sur la bourse d'une de ces créances après cette application multiple sera également perdue." & vbCrLf & vbCrLf & "Voulez-vous vraiment continuer ?"
		' Answering No exits before any database access, so nothing is changed.
		If msgBox.Show(Msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then Exit Function

        If TraitementAnnule Then
            Return Continuer
		End If

		' -1 is the marker for "no bursary", both here and in the second field of each entry.
		Bourse_Id = -1		' variable à -1
        OldBourse_Id = -1
		OldBourse_Nb_Part = 0
		OldBourse_Nb_Jour = 0
		OldBourse_Paie_Sepa = False

        NbCreancePbContentieux = 0
        strIn = ""

        ' Builds the IN list from the first field of each entry; an unparsable id becomes -1.
        ' Example: entries "12;3;2;5;T" and "15;-1;0;0;F" give strIn = "12,15".
        For Each sElement As String In LstOldBourse
            Dim LstElement() As String = sElement.Split(";")
            Dim Creance_Id As Integer
            If Not Integer.TryParse(LstElement(0), Creance_Id) Then Creance_Id = -1
            If strIn.Length > 0 Then strIn = strIn & ","
            strIn = strIn & Creance_Id
        Next

        sql = "  SELECT (Creance_Lib || ' : ' || Hote_EleNom || ' ' || Hote_ElePre) AS Creance_Au_Contentieux "
        sql &= " FROM ELRETRA_Creance "
        sql &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        sql &= " WHERE Creance_Id IN ( " & strIn & " ) "
        sql &= "   AND Creance_Contentieux = True "

        If Not BDD.ExecuteSelect(sql, "CreancesContentieux", ds) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        ' A single receivable in litigation blocks all of them, and the check runs before any
        ' modification. This means the undo is never partially applied for this reason.
        NbCreancePbContentieux = ds.Tables("CreancesContentieux").Rows.Count
        If NbCreancePbContentieux > 0 Then
            Msg = "Parmi les créances concernées par cette annulation de modification de bourse, " & NbCreancePbContentieux & " sont actuellement au contentieux." & vbCrLf & vbCrLf & "L'annulation est donc impossible tant que les créances ci-dessous ne sont pas corrigées."
            Msg &= ControlChars.CrLf & ControlChars.CrLf
            For Each drCreance As DataRow In ds.Tables("CreancesContentieux").Rows
                Msg &= drCreance("Creance_Au_Contentieux") & ControlChars.CrLf
            Next
            msgBox.Show(Msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        Montant_Bourse_1jour = 0
        Dim sAssoc As String = ""

		oRapport.Add("Liste des créances corrigées par cette annulation de bourse multiple")
		oRapport.Add("")

        For i As Integer = 0 To LstOldBourse.Length - 1
            ' A new DataSet per entry, so the "Bourse" and "BoursePartOld" tables read below
            ' belong to the current receivable only.
            ds = New DataSet

            Dim sElement As String = LstOldBourse(i)
            Dim LstElement() As String = sElement.Split(";")

            ' La créance et sa dernière bourse pour la consulter et mémoriser ces derniers éléments
            ' permettant de créer la nouvelle bourse et de la supprimer en cas d'erreur.
            Bourse_Id = CInt(LstElement(0))
            OldBourse_Id = CInt(LstElement(1))
            OldBourse_Nb_Part = CInt(LstElement(2))
            OldBourse_Nb_Jour = CInt(LstElement(3))
            ' Only the exact string "T" means separate payment; any other value is False.
            OldBourse_Paie_Sepa = (LstElement(4).CompareTo("T") = 0)

            sql = "  SELECT ELRETRA_BourseAttrib.*, ELRETRA_Creance.Hote_Id, Hote_EleNom, Hote_ElePre, ELRETRA_Creance.Niveau_Id "
            sql &= " FROM ELRETRA_Creance "
            sql &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
            sql &= "   LEFT JOIN ELRETRA_BourseAttrib ON ELRETRA_BourseAttrib.Creance_Id = ELRETRA_Creance.Creance_Id "
            sql &= " WHERE ELRETRA_Creance.Creance_Id = " & Bourse_Id
            ' The LEFT JOIN returns one row with null attribution columns when the receivable has
            ' no attribution. The sort on Constat DESC, then parts DESC, with LIMIT 1, keeps the
            ' latest attribution.
            sql &= " ORDER BY Hote_EleNom, Hote_ElePre, Creance_Id, BourseAttrib_Constat DESC, BourseAttrib_Nb_Part DESC "
            sql &= " LIMIT 1 "     ' pour avoir la dernière s'il y en a plus d'1

            If Not BDD.ExecuteSelect(sql, "Bourse", ds) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            Else

                ' No row means the receivable itself no longer exists; it is only counted for the
                ' report, and no event or recalculation is done.
                If ds.Tables("Bourse").Rows.Count = 0 Then
                    NbCreanceSuppr += 1
                Else

                    ' The attribution is treated as active when it exists with more than zero
                    ' parts. Otherwise the old bursary is simply recreated, if there was one.
                    drBourse = ds.Tables("Bourse").Rows(0)

                    'Traitements
                    If IsDBNull(drBourse("BourseAttrib_Id")) = False AndAlso drBourse("BourseAttrib_Nb_Part") > 0 Then

                        ' Restoring "no bursary": an unconstated attribution is deleted outright.
                        ' A constated one is kept and offset by a new attribution with negated
                        ' days, parts and amount.
                        If OldBourse_Id = -1 Then
                            If IsDBNull(drBourse("BourseAttrib_Constat")) Then
                                If VELRELIA.Global.ELRETRA.SuppressionBourse(drBourse("BourseAttrib_Id")) = False Then Exit Function
                            Else
                                If VELRELIA.Global.ELRETRA.CreationBourse(Bourse_Id, drBourse("Bourse_Id"), -drBourse("BourseAttrib_Nb_Jour"), -drBourse("BourseAttrib_Nb_Part"), -drBourse("BourseAttrib_Mnt_Bourse_Eleve"), drBourse("BourseAttrib_Paiement_Separe")) < 1 Then Exit Function
                            End If
                        Else
                            ' Bourse_Part of the old bursary decides whether the number of parts
                            ' multiplies the amount. If the old bursary id is gone from the
                            ' configuration, the entry cannot be restored and processing stops.
                            If Not BDD.ExecuteSelect("SELECT Bourse_Part FROM ELRETRA_Bourse WHERE Bourse_Id = " & OldBourse_Id, "BoursePartOld", ds) Then
                                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Function
                            Else
                                If ds.Tables("BoursePartOld").Rows.Count = 0 Then
                                    msgBox.Show("L'ancienne bourse n'existe plus dans la configuration. Impossible de la restaurer", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Function
                                End If
                                ' Example: 5 days, Bourse_Part true, 2 parts and a one-day rate of
                                ' 3.5 give 5 * 2 * 3.5 = 35 before AmountToInteger. With
                                ' Bourse_Part false the parts are replaced by 1, giving 17.5.
                                Montant_Bourse_1jour = AmountToInteger(OldBourse_Nb_Jour * IIf(ds.Tables("BoursePartOld").Rows(0)("Bourse_Part"), OldBourse_Nb_Part, 1) * VELRELIA.Global.ELRETRA.GetMontantBoursePeriode1Jour(OldBourse_Id, Periode_Id))
                                If IsDBNull(drBourse("BourseAttrib_Constat")) Then
                                    ' Unconstated attribution: it is edited in place to the old
                                    ' values.
                                    If VELRELIA.Global.ELRETRA.ModificationBourse(drBourse("BourseAttrib_Id"), OldBourse_Id, OldBourse_Nb_Jour, OldBourse_Nb_Part, Montant_Bourse_1jour, OldBourse_Paie_Sepa) = False Then Exit Function
                                Else
                                    ' Constated attribution: it is first cancelled by a negated
                                    ' copy, then the old bursary is added as a new attribution.
                                    ' The order leaves the net result equal to the old bursary.
                                    If VELRELIA.Global.ELRETRA.CreationBourse(Bourse_Id, drBourse("Bourse_Id"), -drBourse("BourseAttrib_Nb_Jour"), -drBourse("BourseAttrib_Nb_Part"), -drBourse("BourseAttrib_Mnt_Bourse_Eleve"), drBourse("BourseAttrib_Paiement_Separe")) < 1 Then Exit Function
                                    If VELRELIA.Global.ELRETRA.CreationBourse(Bourse_Id, OldBourse_Id, OldBourse_Nb_Jour, OldBourse_Nb_Part, Montant_Bourse_1jour, OldBourse_Paie_Sepa) < 1 Then Exit Function
                                End If
                            End If
                        End If
                    ElseIf OldBourse_Id <> -1 Then
                        ' No active attribution but an old bursary existed: the old one is
                        ' recreated without cancelling anything.
                        If Not BDD.ExecuteSelect("SELECT Bourse_Part FROM ELRETRA_Bourse WHERE Bourse_Id = " & OldBourse_Id, "BoursePartOld", ds) Then
                            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Function
                        Else
                            If ds.Tables("BoursePartOld").Rows.Count = 0 Then
                                msgBox.Show("L'ancienne bourse n'existe plus dans la configuration. Impossible de la restaurer", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Function
                            End If
                            Montant_Bourse_1jour = AmountToInteger(OldBourse_Nb_Jour * IIf(ds.Tables("BoursePartOld").Rows(0)("Bourse_Part"), OldBourse_Nb_Part, 1) * VELRELIA.Global.ELRETRA.GetMontantBoursePeriode1Jour(OldBourse_Id, Periode_Id))
                            If VELRELIA.Global.ELRETRA.CreationBourse(Bourse_Id, OldBourse_Id, OldBourse_Nb_Jour, OldBourse_Nb_Part, Montant_Bourse_1jour, OldBourse_Paie_Sepa) < 1 Then Exit Function
                        End If
                    End If

                    'Evenement
                    sAssoc = ""
                    ' The event text depends on the case. "Ajout" is used when the current
                    ' attribution is absent or has no parts and an old bursary existed. "Suppr" is
                    ' used when the old state had none. "Modif" is used when any of id, parts,
                    ' days or separate payment differs. If nothing differs, sAssoc stays empty and
                    ' no event is written. Parts appear in the text only when Niveau_Id is above
                    ' 4.
                    If IsDBNull(drBourse("Bourse_Id")) OrElse drBourse("BourseAttrib_Nb_Part") <= 0 OrElse drBourse("Bourse_Id") = -1 Then
                        If OldBourse_Id <> -1 Then
                            ' On ajoute -1 à la liste, c'est donc que la créance n'avait pas de bourse et qu'il y a donc automatiquement eu une suppression
                            sAssoc = "Ajout Bourse (annul multiple) : " & AmountToDecimal(Montant_Bourse_1jour) & " " & Environnement.Environnement.GetCurrencySymbol
                            sAssoc &= " (" & GetBourseLib(OldBourse_Id) & ", " & IIf(drBourse("Niveau_Id") > 4, OldBourse_Nb_Part & " parts, ", "") & OldBourse_Nb_Jour & "j" & IIf(OldBourse_Paie_Sepa, ", Pai. sép.", "") & ")"
                        End If
                    ElseIf OldBourse_Id = -1 Then
                        sAssoc = "Suppr Bourse (annul multiple) : " & AmountToDecimal(drBourse("BourseAttrib_Mnt_Bourse_Eleve")) & " " & Environnement.Environnement.GetCurrencySymbol
                        sAssoc &= " (" & GetBourseLib(drBourse("Bourse_Id")) & ", " & IIf(drBourse("Niveau_Id") > 4, drBourse("BourseAttrib_Nb_Part") & " parts, ", "") & drBourse("BourseAttrib_Nb_Jour") & "j" & IIf(drBourse("BourseAttrib_Paiement_Separe"), ", Pai. sép.", "") & ")"
                    ElseIf OldBourse_Id <> drBourse("Bourse_Id") OrElse OldBourse_Nb_Part <> drBourse("BourseAttrib_Nb_Part") OrElse OldBourse_Nb_Jour <> drBourse("BourseAttrib_Nb_Jour") OrElse OldBourse_Paie_Sepa <> drBourse("BourseAttrib_Paiement_Separe") Then
                        sAssoc = "Modif Bourse (annul multiple) : " & AmountToDecimal(drBourse("BourseAttrib_Mnt_Bourse_Eleve")) & " " & Environnement.Environnement.GetCurrencySymbol
                        sAssoc &= " -> " & AmountToDecimal(Montant_Bourse_1jour) & " " & Environnement.Environnement.GetCurrencySymbol
                        sAssoc &= " (" & GetBourseLib(OldBourse_Id) & ", " & IIf(drBourse("Niveau_Id") > 4, OldBourse_Nb_Part & " parts, ", "") & OldBourse_Nb_Jour & "j" & IIf(OldBourse_Paie_Sepa, ", Pai. sép.", "") & ")"
                    End If

                    '****
                    ' Recalcul de la créance concernée par cette modifciation de bourse
                    '****
                    If VELRELIA.Global.ELRETRA.RecalculerCreance(drBourse("Hote_Id"), Periode_Id) = False Then Exit Function
                    ' Recalculation runs before the event is written. A nonzero sAssoc.Length acts
                    ' as True, so an empty text skips SetEvenFicheELRETRA.
                    If sAssoc.Length AndAlso Evenement.SetEvenFicheELRETRA(drBourse("Hote_Id"), sAssoc, Periode_Id) = False Then Exit Function

                    'Rapport
                    oRapport.Add(drBourse("Hote_EleNom") & " " & drBourse("Hote_ElePre"))
                    ' Counted as corrected even when no event text was produced.
                    NbCreanceModif += 1
                End If

                ' Cancellation is checked after each entry; entries already handled keep their
                ' changes and no report is shown.
                If TraitementAnnule Then
                    Exit Function
                End If

                'Pourcentage du traitement
                Pourcentage = Pourcentage + 100 / LstOldBourse.Length
                ' Each entry adds 100 / count, e.g. three entries give 33.3, 66.7 and 100.0.
                ' Deleted receivables also advance the bar.
                fMain.ProgressBar.Position = Pourcentage
                fMain.ProgressBar.LabelMessage = Pourcentage.ToString("0.0") & "%"
            End If
        Next

        ' Forced to exactly 100 at the end, whatever the sum of the increments reached.
        Pourcentage = 100
        fMain.ProgressBar.Position = Pourcentage
        fMain.ProgressBar.LabelMessage = Pourcentage.ToString("0.0") & "%"

        oRapport.Add("")
        oRapport.Add("Nombre de créances corrigées : " & NbCreanceModif)

        If NbCreanceSuppr > 0 Then
            ' Receivables that disappeared since the multiple application are reported in red
            ' bold, separately from the corrected count.
            oRapport.Add("Nombre de créances supprimées depuis cette opération : " & NbCreanceSuppr, Color.Red, FontStyle.Bold)
        End If

        ' The report is displayed before the final cancellation check, so it appears even if that
        ' check then returns False.
        oFrmRapport.AfficheRapport(oRapport.Rtf)

        If TraitementAnnule Then
            Exit Function
		End If

		' The only path that sets the result to True.
		Continuer = True

		Return Continuer
	End Function

#End Region

End Class
