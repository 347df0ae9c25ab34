' Checks the selected rows of oImport._dtImportFinal before an import of oppositions, payments,
' ELRETRA aid or household income, with one function per kind of import. Each function walks every
' row whose Selection is True, writes a red line naming the pupil to Variables.Rapport for each
' bad value, and sets one bit per kind of fault in an integer mask. Most checks end the row's
' checks at the first fault with GoTo SuivantRow. After the loop, a nonzero mask is turned into
' one message with a line for each set bit; the function shows it, adds "ABANDON" to the report
' and returns False. Some checks also rewrite hours in the table or read the database.
Imports VELRELIA.Global

Partial Module modFunctions


    '-----------------------------------------------------------------------------------------------------------
    ' Procedure :   IsSaisieOppositionValide
    ' Descrption :  Vérification des données des oppositions saisis
    '-----------------------------------------------------------------------------------------------------------
    Public Function IsSaisieOppositionValide() As Boolean
        Dim sMsg As String = ""

        ' Bit mask of fault kinds, with one bit per check (1, 2, 4, 8, 16). Because the bits are
        ' ORed in, each kind is listed once in the final message however many rows have it: a bad
        ' start date in one row and a bad end hour in another give 1 Or 16 = 17.
        Dim lError As Integer = 0

        Dim Row As DataRow

        ' Each row is visited, but only rows with Selection = True are checked; the others fall
        ' straight through to the label before Next.
        For Each Row In oImport._dtImportFinal.Rows
            ' Interrogations si la ligne est sélectionnée
            If Row.Item("Selection") = True Then

                ' Vérification de la validité des dates
                If oImport._dtImportFinal.Columns.Contains("Opposition_Debut") AndAlso Not IsDBNull(Row.Item("Opposition_Debut")) AndAlso Row.Item("Opposition_Debut").ToString.Length > 0 AndAlso Not IsDate(Row.Item("Opposition_Debut")) Then
                    ' Reached only when the column exists and the value is neither DBNull nor
                    ' empty, so a missing column or a blank date is accepted and only a non-empty
                    ' non-date is reported.
                    Variables.Rapport.Add(Row.Item("Hote_EleNom") & " " & Row.Item("Hote_ElePre") & " : '" & Row.Item("Opposition_Debut") & "' n'est pas une date de début d'opposition valide", Drawing.Color.Red)
                    lError = lError Or 1
                ElseIf oImport._dtImportFinal.Columns.Contains("Opposition_Fin") AndAlso Not IsDBNull(Row.Item("Opposition_Fin")) AndAlso Row.Item("Opposition_Fin").ToString.Length > 0 AndAlso Not IsDate(Row.Item("Opposition_Fin")) Then
                    ' Because this is an ElseIf, the end date is only checked when the start date
                    ' passed. A row with either bad date skips the borne and hour checks held in
                    ' the Else branch.
                    Variables.Rapport.Add(Row.Item("Hote_EleNom") & " " & Row.Item("Hote_ElePre") & " : '" & Row.Item("Opposition_Fin") & "' n'est pas une date de fin d'opposition valide", Drawing.Color.Red)
                    lError = lError Or 2
                Else
                    ' Vérification de la validité du numéro de borne
                    If oImport._dtImportFinal.Columns.Contains("Opposition_Borne") AndAlso Not IsDBNull(Row.Item("Opposition_Borne")) AndAlso Row.Item("Opposition_Borne").ToString.Length > 0 Then
                        ' A non-numeric value is caught first, and OrElse keeps the comparison
                        ' with 0 from running on it. Zero is accepted and only negative numbers
                        ' are rejected.
                        If Not IsNumeric(Row.Item("Opposition_Borne")) OrElse Row.Item("Opposition_Borne") < 0 Then
                            Variables.Rapport.Add(Row.Item("Hote_EleNom") & " " & Row.Item("Hote_ElePre") & " : '" & Row.Item("Opposition_Borne") & "' n'est pas un numéro de borne valide", Drawing.Color.Red)
                            lError = lError Or 4
                            ' Jumps to the label just before Next, so the hour checks are skipped
                            ' for this row and the loop moves on to the next one.
                            GoTo SuivantRow
                        End If
                    End If

                    ' Vérification de la validité de l'heure de début
                    If oImport._dtImportFinal.Columns.Contains("Opposition_HeureDebut") AndAlso Not IsDBNull(Row.Item("Opposition_HeureDebut")) AndAlso Row.Item("Opposition_HeureDebut").ToString.Length > 0 Then
                        ' Writes the rewritten value back into the DataTable before IsDate runs,
                        ' so "11h18" is checked as "11:18" and the report shows the rewritten
                        ' text. The change stays in the table even when the row is rejected. Only
                        ' a lowercase h is replaced.
                        Row.Item("Opposition_HeureDebut") = Row.Item("Opposition_HeureDebut").ToString.Replace("h", ":")      'Remplacement de 11h18 par 11:18
                        If Not IsDate(Row.Item("Opposition_HeureDebut")) Then
                            Variables.Rapport.Add(Row.Item("Hote_EleNom") & " " & Row.Item("Hote_ElePre") & " : '" & Row.Item("Opposition_HeureDebut") & "' n'est pas une heure de début valide", Drawing.Color.Red)
                            lError = lError Or 8
                            GoTo SuivantRow
                        End If
                    End If

                    ' Vérification de la validité de l'heure de fin
                    If oImport._dtImportFinal.Columns.Contains("Opposition_HeureFin") AndAlso Not IsDBNull(Row.Item("Opposition_HeureFin")) AndAlso Row.Item("Opposition_HeureFin").ToString.Length > 0 Then
                        ' Same rewrite as the start hour. This is the row's last check, so no GoTo
                        ' follows the report.
                        Row.Item("Opposition_HeureFin") = Row.Item("Opposition_HeureFin").ToString.Replace("h", ":")      'Remplacement de 11h18 par 11:18
                        If Not IsDate(Row.Item("Opposition_HeureFin")) Then
                            Variables.Rapport.Add(Row.Item("Hote_EleNom") & " " & Row.Item("Hote_ElePre") & " : '" & Row.Item("Opposition_HeureFin") & "' n'est pas une heure de fin valide", Drawing.Color.Red)
                            lError = lError Or 16
                        End If
                    End If
                End If

            End If

' Label placed directly before Next; every GoTo SuivantRow in this function continues with the
' next row.
SuivantRow:
        Next

        ' Arret si erreur
        If lError <> 0 Then
            ' sMsg is only filled here, after the loop, and the header is followed by one line for
            ' each bit found in lError.
            sMsg = "Les erreurs listées ci-dessous sont survenues lors de la préparation de l'importation des oppositions :"
            If (lError And 1) = 1 Then sMsg &= vbCrLf & " - Au moins 1 date de début d'opposition contient une valeur non valide"
            If (lError And 2) = 2 Then sMsg &= vbCrLf & " - Au moins 1 date de fin d'opposition contient une valeur non valide"
            If (lError And 4) = 4 Then sMsg &= vbCrLf & " - Au moins 1 un numéro de borne contient une valeur non valide"
            If (lError And 8) = 8 Then sMsg &= vbCrLf & " - Au moins 1 heure de début contient une valeur non valide"
            If (lError And 16) = 16 Then sMsg &= vbCrLf & " - Au moins 1 heure de fin contient une valeur non valide"
            sMsg &= vbCrLf & vbCrLf & "Vérifiez votre fichier source ainsi que votre configuration LorbeVo avant de retenter une importation."

            ' Modal warning shown once per call, whatever the number of faulty rows; the per-row
            ' details are in Variables.Rapport.
            MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Variables.Rapport.Add("ABANDON", Drawing.Color.Red)
            Return False
        End If

        Return True
    End Function

    '-----------------------------------------------------------------------------------------------------------
    ' Procedure :   IsSaisieEncaissValide
    ' Descrption :  Vérification des données des encaissements saisis
    '-----------------------------------------------------------------------------------------------------------
    Public Function IsSaisieEncaissValide() As Boolean
        Dim sMsg As String = ""

        Dim lError As Integer = 0

        Dim Row As DataRow
        For Each Row In oImport._dtImportFinal.Rows
            ' Interrogations si la ligne est sélectionnée
            If Row.Item("Selection") = True Then

                ' Vérification de la validité du montant
                If Not IsDBNull(Row.Item("Encaiss_Montant")) AndAlso Row.Item("Encaiss_Montant").ToString.Length > 0 Then
                    ' Encaiss_Montant is read without a Columns.Contains test, so this column must
                    ' exist in the table. A blank or DBNull amount is accepted, zero is accepted
                    ' and a negative amount is rejected.
                    If Not IsNumeric(Row.Item("Encaiss_Montant")) OrElse Row.Item("Encaiss_Montant") < 0 Then
                        Variables.Rapport.Add(Row.Item("Hote_EleNom") & " " & Row.Item("Hote_ElePre") & " : '" & Row.Item("Encaiss_Montant") & "' n'est pas un montant d'encaissement valide", Drawing.Color.Red)
                        lError = lError Or 1
                        GoTo SuivantRow
                    End If
                End If

                ' Vérification de la validité de la date d'action
                If oImport._dtImportFinal.Columns.Contains("Encaiss_DateAction") AndAlso Not IsDBNull(Row.Item("Encaiss_DateAction")) Then
                    ' Only DBNull is skipped here, not an empty string, so a blank action date
                    ' fails IsDate and is reported with bit 2.
                    If Not IsDate(Row.Item("Encaiss_DateAction")) Then
                        Variables.Rapport.Add(Row.Item("Hote_EleNom") & " " & Row.Item("Hote_ElePre") & " : '" & Row.Item("Encaiss_DateAction") & "' n'est pas une date d'action d'encaissement valide", Drawing.Color.Red)
                        lError = lError Or 2
                        GoTo SuivantRow
                    ElseIf Not Journal.IsModifiable(CDate(Row.Item("Encaiss_DateAction")), oImport.Etab) Then
                        Variables.Rapport.Add(Row.Item("Hote_EleNom") & " " & Row.Item("Hote_ElePre") & " : '" & Row.Item("Encaiss_DateAction") & "' fait l'objet d'une cloture de fin de mois", Drawing.Color.Red)
                        lError = lError Or 8
                        GoTo SuivantRow
                    End If
                End If

                ' Vérification de la validité du numéro de chèque
                If oImport._dtImportFinal.Columns.Contains("Encaiss_NumCheque") AndAlso Not IsDBNull(Row.Item("Encaiss_NumCheque")) AndAlso Row.Item("Encaiss_NumCheque").ToString.Length > 0 Then
                    ' Only IsNumeric is tested, so a negative or decimal value passes as a cheque
                    ' number.
                    If Not IsNumeric(Row.Item("Encaiss_NumCheque")) Then
                        Variables.Rapport.Add(Row.Item("Hote_EleNom") & " " & Row.Item("Hote_ElePre") & " : '" & Row.Item("Encaiss_NumCheque") & "' n'est pas un numéro de chèque valide", Drawing.Color.Red)
                        lError = lError Or 4
                        GoTo SuivantRow
                    End If
                End If

            End If

' Target of every GoTo in this function: the next row is checked after a fault.
SuivantRow:
        Next

        ' Arret si erreur
        If lError <> 0 Then
            ' Bits are tested in numeric order, so the closed-month line (bit 8) comes after the
            ' cheque line (bit 4) even though its check runs earlier in each row.
            sMsg = "Les erreurs listées ci-dessous sont survenues lors de la préparation de l'importation des encaissements :"
            If (lError And 1) = 1 Then sMsg &= vbCrLf & " - Au moins 1 montant d'encaissement contient une valeur non valide"
            If (lError And 2) = 2 Then sMsg &= vbCrLf & " - Au moins 1 date d'action d'encaissement contient une valeur non valide"
            If (lError And 4) = 4 Then sMsg &= vbCrLf & " - Au moins 1 un numéro de chèque contient une valeur non valide"
            If (lError And 8) = 8 Then sMsg &= vbCrLf & " - Au moins 1 date d'action d'encaissement est dans un mois ayant déjà fait l'objet d'une cloture"
            sMsg &= vbCrLf & vbCrLf & "Vérifiez votre fichier source ainsi que votre configuration LorbeVo avant de retenter une importation."

            ' Single warning for the whole table, followed by the "ABANDON" marker in the report
            ' and a False result.
            MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Variables.Rapport.Add("ABANDON", Drawing.Color.Red)
            Return False
        End If

        Return True
    End Function

    '-----------------------------------------------------------------------------------------------------------
    ' Procedure :   IsSaisieAideELRETRAValide
    ' Descrption :  Vérification des données d'aides ELRETRA
    '-----------------------------------------------------------------------------------------------------------
    Public Function IsSaisieAideELRETRAValide() As Boolean
        Dim sMsg As String = ""

        ' Replaced with a fresh DataSet for each checked row, so the "Creance" table read below
        ' only holds that pupil's result.
        Dim dsDatas As New DataSet
        Dim lError As Integer = 0

        Dim row As DataRow
        For Each row In oImport._dtImportFinal.Rows
            ' Interrogations si la ligne est sélectionnée
            If row.Item("Selection") = True Then

                ' Vérification de l'état de la fiche (on ne traite pas de nouvelle fiche)
                If row.Item("EtatFiche") = StatusFiche.Nouvelle Then
                    ' A row whose EtatFiche equals StatusFiche.Nouvelle gets bit 1 and none of the
                    ' other checks, since they all sit in the Else branch.
                    Variables.Rapport.Add(row.Item("Hote_EleNom") & " " & row.Item("Hote_ElePre") & " : Nouvel élève", Drawing.Color.Red)
                    lError = lError Or 1
                Else
                    ' Vérification de la présence de créances
                    dsDatas = New DataSet
                    ' sMsg first holds the SQL text and is overwritten by the message after the
                    ' loop. Hote_Id passes through Val and CLng, so a non-numeric value becomes 0;
                    ' the period and establishment come from oImport.
                    sMsg = "  SELECT Creance_Id, Niveau_Id "
                    sMsg &= " FROM ELRETRA_Creance "
                    sMsg &= " WHERE Hote_Id = " & CLng(Val(row.Item("Hote_Id").ToString))
                    sMsg &= "   AND Periode_Id = " & oImport.AideELRETRAPeriode
                    sMsg &= "   AND Etab_Id = " & oImport.Etab
                    ' A failed query makes the function return False at once, with no message box
                    ' and no "ABANDON" line from this function.
                    If Not Variables.BDD.ExecuteSelect(sMsg, "Creance", dsDatas, False) Then Return False

                    ' -1 means no creance was found for this pupil, period and establishment. When
                    ' several rows come back, only the first is used.
                    Dim iCreance_Id As Integer = -1
                    Dim iNiveau_Id As Integer = -1
                    If dsDatas.Tables("Creance").Rows.Count > 0 Then
                        iCreance_Id = dsDatas.Tables("Creance").Rows(0).Item("Creance_Id")
                        iNiveau_Id = dsDatas.Tables("Creance").Rows(0).Item("Niveau_Id")
                    End If

                    ' Vérification de la validité du montant de l'aide
                    If Not IsDBNull(row.Item("AideELRETRA_Montant")) AndAlso row.Item("AideELRETRA_Montant").ToString.Length > 0 Then
                        ' Same rule as for payment amounts: blanks and zero are accepted, and
                        ' non-numeric or negative values are rejected with bit 2.
                        If Not IsNumeric(row.Item("AideELRETRA_Montant")) OrElse row.Item("AideELRETRA_Montant") < 0 Then
                            Variables.Rapport.Add(row.Item("Hote_EleNom") & " " & row.Item("Hote_ElePre") & " : '" & row.Item("AideELRETRA_Montant") & "' n'est pas un montant d'aide valide", Drawing.Color.Red)
                            lError = lError Or 2
                            GoTo SuivantRow
                        End If
                    End If

                    ' Only a DBNull amount avoids this fault. An empty-string amount passes Not
                    ' IsDBNull, so a row without a creance is still reported with bit 4 when the
                    ' amount is blank.
                    If iCreance_Id = -1 AndAlso Not IsDBNull(row.Item("AideELRETRA_Montant")) Then
                        Variables.Rapport.Add(row.Item("Hote_EleNom") & " " & row.Item("Hote_ElePre") & " : Fiche Droits Constatés non initialisée", Drawing.Color.Red)
                        lError = lError Or 4
                    End If
                End If

            End If

' Next-row label for the amount GoTo. Faults from bits 1 and 4 fall through to it without a jump.
SuivantRow:
        Next

        ' Arret si erreur
        If lError <> 0 Then
            sMsg = "Les erreurs listées ci-dessous sont survenues lors de la préparation de l'importation :"
            ' Each set bit adds one explanatory line. The closing advice below names the Droits
            ' Constatés configuration, unlike the other three functions.
            If (lError And 1) = 1 Then sMsg &= vbCrLf & " - La récupération de l'aide ne peut que mettre à jour les créances d'élèves existants. Or le fichier contient des nouveaux élèves"
            If (lError And 2) = 2 Then sMsg &= vbCrLf & " - Au moins 1 montant d'aide contient une valeur non valide"
            If (lError And 4) = 4 Then sMsg &= vbCrLf & " - L'application de l'aide ne peut avoir lieu car la fiche Droits Constatés n'existe pas"
            sMsg &= vbCrLf & vbCrLf & "Vérifiez votre fichier source ainsi que votre configuration LorbeVo Droits Constatés avant de retenter une importation."

            ' Shown once for the whole table; the details per pupil are already in
            ' Variables.Rapport.
            MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Variables.Rapport.Add("ABANDON", Drawing.Color.Red)
            Return False
        End If

        Return True
    End Function

    '-----------------------------------------------------------------------------------------------------------
    ' Procedure :   IsSaisieRevenuValide
    ' Descrption :  Vérification des données foyer
    '-----------------------------------------------------------------------------------------------------------
    Public Function IsSaisieRevenuValide() As Boolean
        Dim sMsg As String = ""

        Dim lError As Integer = 0

        Dim row As DataRow
        For Each row In oImport._dtImportFinal.Rows
            ' Interrogations si la ligne est sélectionnée
            If row.Item("Selection") = True Then

                ' Vérification de la validité du revenu
                If Not IsDBNull(row.Item("HoteInfos_Revenu_Fiscal")) AndAlso row.Item("HoteInfos_Revenu_Fiscal").ToString.Length > 0 Then
                    ' The income must be numeric and strictly positive, so zero is rejected here,
                    ' unlike amounts elsewhere. The report wording follows the
                    ' UseRevenuFiscalAuLieuDeQF parameter: "revenu fiscal" when it is true and
                    ' "quotient familial" otherwise.
                    If Not IsNumeric(row.Item("HoteInfos_Revenu_Fiscal")) OrElse row.Item("HoteInfos_Revenu_Fiscal") <= 0 Then
                        Variables.Rapport.Add(row.Item("Hote_EleNom") & " " & row.Item("Hote_ElePre") & " : '" & row.Item("HoteInfos_Revenu_Fiscal") & "' n'est pas un " & IIf(Variables.ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur, "revenu fiscal", "quotient familial") & " valide", Drawing.Color.Red)
                        lError = lError Or 1
                        GoTo SuivantRow
                    End If
                End If

                ' The child-count and pairing checks below run only when UseRevenuFiscalAuLieuDeQF
                ' is set. Otherwise only the income value is checked.
                If Variables.ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur Then

                    ' Vérification de la validité du nombre d'enfants à charge
                    If Not IsDBNull(row.Item("HoteInfos_Nb_Enfants_Charge")) AndAlso row.Item("HoteInfos_Nb_Enfants_Charge").ToString.Length > 0 Then
                        ' The number of dependent children must be numeric and at least above
                        ' zero, so 0 is rejected with bit 2.
                        If Not IsNumeric(row.Item("HoteInfos_Nb_Enfants_Charge")) OrElse row.Item("HoteInfos_Nb_Enfants_Charge") <= 0 Then
                            Variables.Rapport.Add(row.Item("Hote_EleNom") & " " & row.Item("Hote_ElePre") & " : '" & row.Item("HoteInfos_Nb_Enfants_Charge") & "' n'est pas un nombre d'enfants à charge valide", Drawing.Color.Red)
                            lError = lError Or 2
                            GoTo SuivantRow
                        End If
                    End If

                    ' Vérification de la présence d'informations complémentaires (on vérifie que si une, alors toutes les autres sont présentes)
                    If Not IsDBNull(row.Item("HoteInfos_Revenu_Fiscal")) AndAlso row.Item("HoteInfos_Revenu_Fiscal").ToString.Length > 0 Then
                        ' Reached only with an income that already passed the check above. A row
                        ' with an income but a blank or DBNull child count gets bit 4.
                        If IsDBNull(row.Item("HoteInfos_Nb_Enfants_Charge")) OrElse row.Item("HoteInfos_Nb_Enfants_Charge").ToString.Length = 0 Then
                            Variables.Rapport.Add(row.Item("Hote_EleNom") & " " & row.Item("Hote_ElePre") & " : contient un revenu mais pas le nombre d'enfants à charge", Drawing.Color.Red)
                            lError = lError Or 4
                            GoTo SuivantRow
                        End If
                    End If
                    ' The reverse pairing: a child count without an income gets bit 8. Together
                    ' the two checks require both values or neither.
                    If Not IsDBNull(row.Item("HoteInfos_Nb_Enfants_Charge")) AndAlso row.Item("HoteInfos_Nb_Enfants_Charge").ToString.Length > 0 Then
                        ' This is the row's last check, so no GoTo follows the report.
                        If IsDBNull(row.Item("HoteInfos_Revenu_Fiscal")) OrElse row.Item("HoteInfos_Revenu_Fiscal").ToString.Length = 0 Then
                            Variables.Rapport.Add(row.Item("Hote_EleNom") & " " & row.Item("Hote_ElePre") & " : contient le nombre d'enfants à charge mais pas le revenu fiscal", Drawing.Color.Red)
                            lError = lError Or 8
                        End If
                    End If

                End If
            End If
' Label before Next, the target of every GoTo in this function.
SuivantRow:
        Next

        ' Arret si erreur
        If lError <> 0 Then
            sMsg = "Les erreurs listées ci-dessous sont survenues lors de la préparation de l'importation des informations de foyer :"
            ' The parameter is read again when the message is built, so this line uses the same
            ' income or quotient wording as the per-row report lines.
            If (lError And 1) = 1 Then sMsg &= vbCrLf & " - Au moins 1 " & IIf(Variables.ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur, "revenu fiscal", "quotient familial") & " contient une valeur non valide"
            If (lError And 2) = 2 Then sMsg &= vbCrLf & " - Au moins 1 nombre d'enfants à charge contient une valeur non valide"
            If (lError And 4) = 4 Then sMsg &= vbCrLf & " - Au moins 1 information de nombre d'enfants à charge est manquante (pour une personne qui dispose de l'information de revenu fiscal)"
            If (lError And 8) = 8 Then sMsg &= vbCrLf & " - Au moins 1 information de revenu fiscal est manquante (pour une personne qui dispose de l'information de nombre d'enfants à charge)"
            sMsg &= vbCrLf & vbCrLf & "Vérifiez votre fichier source ainsi que votre configuration LorbeVo avant de retenter une importation."

            ' Warning shown once, then "ABANDON" is written to the report and the function returns
            ' False so the import does not go on.
            MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Variables.Rapport.Add("ABANDON", Drawing.Color.Red)
            Return False
        End If

        Return True
    End Function

End Module
