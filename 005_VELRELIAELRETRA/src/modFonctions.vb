' Turns a creance row's amounts into signed detail rows of the Passage table held by a DiskROLMRE,
' and records a constatation header in ELRETRA_Constat inside a database transaction.
' PreparerPassageROLMRE writes one row per non-zero amount; a recall row instead gets a single row
' carrying its net amount. CreationConstatation opens the BDD connection and begins a transaction,
' then takes a new id and calls GetNextConstatNum for the next number within the period and
' establishment. It inserts the totals and passes the creance list to ConstaterCreances. Only a
' successful commit clears the flag that otherwise sends control to a rollback at LabelFin.
Option Strict Off
Option Explicit On

Imports VELRELIA.Global
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.TSCompta
Imports VELRELIA.TSEtiquette
Imports VELRELIA.Graphisme
Imports VELRELIA.Environnement
Imports VELRELIA.Validation
Imports VELRELIA.Ressources

Partial Module modFonctions

    ''' <summary>
    ''' Appends to diskROLMRE.DataHote.Tables("Passage") the lines for one creance row dr, each
    ''' keyed by Creance_Id and Hote_Id and labelled with a numbered Usage_Lib. Every line stores
    ''' the unit amount and total twice: as AmountToInteger output in the _Num columns and as
    ''' fixed-point text from Format "F". Amounts that are zero or not numeric produce no line.
    ''' </summary>
    Private Function PreparerPassageROLMRE(ByVal dr As DataRow, ByVal diskROLMRE As DiskROLMRE) As Boolean
        Try
            Dim drPassage As DataRow
            ' Ordinary flat-rate line, used only when the row is neither a recall nor an RO line:
            ' one passage at the full Mnt_Forfait.
            If Not dr("Ligne_Rappel") AndAlso Not dr("Ligne_RO") AndAlso IsNumeric(dr("Mnt_Forfait")) AndAlso dr("Mnt_Forfait") <> 0 Then
                drPassage = diskROLMRE.DataHote.Tables("Passage").NewRow
                drPassage("Facture_Num_Fact") = dr("Creance_Id")
                drPassage("Hote_Id") = dr("Hote_Id")

                drPassage("Usage_Lib") = "001 Forfait"
                drPassage("NbPassages") = 1
                drPassage("Tarif_Mnt_Num") = AmountToInteger(dr("Mnt_Forfait"))
                drPassage("Tarif_Mnt") = Format(dr("Mnt_Forfait"), "F")
                drPassage("Mnt_Num") = AmountToInteger(dr("Mnt_Forfait"))
                drPassage("Mnt") = Format(dr("Mnt_Forfait"), "F")

                diskROLMRE.DataHote.Tables("Passage").Rows.Add(drPassage)
            End If

            ' RO variant of the flat rate. It spreads the amount over Jour_Forfait days with
            ' negative count and unit, so count times unit still equals the positive total.
            If Not dr("Ligne_Rappel") AndAlso dr("Ligne_RO") AndAlso IsNumeric(dr("Mnt_Forfait")) AndAlso dr("Mnt_Forfait") <> 0 Then
                drPassage = diskROLMRE.DataHote.Tables("Passage").NewRow
                drPassage("Facture_Num_Fact") = dr("Creance_Id")
                drPassage("Hote_Id") = dr("Hote_Id")

                drPassage("Usage_Lib") = "002 Remise d'Ordre"
                drPassage("NbPassages") = -dr("Jour_Forfait")
                ' Example: Mnt_Forfait 120 and Jour_Forfait 4 give NbPassages -4, unit -30.00 and
                ' total 120.00.
                drPassage("Tarif_Mnt_Num") = AmountToInteger(-dr("Mnt_Forfait") / dr("Jour_Forfait"))
                drPassage("Tarif_Mnt") = Format(-dr("Mnt_Forfait") / dr("Jour_Forfait"), "F")
                drPassage("Mnt_Num") = AmountToInteger(dr("Mnt_Forfait"))
                drPassage("Mnt") = Format(dr("Mnt_Forfait"), "F")

                diskROLMRE.DataHote.Tables("Passage").Rows.Add(drPassage)
            End If

            ' Grant line: Nb_Part negative passages at the per-part amount, with a negative total.
            ' Example: Mnt_Bourse_Eleve 30 and Nb_Part 3 give NbPassages -3, unit 10.00 and total
            ' -30.00.
            If Not dr("Ligne_Rappel") AndAlso IsNumeric(dr("Mnt_Bourse_Eleve")) AndAlso dr("Mnt_Bourse_Eleve") <> 0 Then
                drPassage = diskROLMRE.DataHote.Tables("Passage").NewRow
                drPassage("Facture_Num_Fact") = dr("Creance_Id")
                drPassage("Hote_Id") = dr("Hote_Id")

                drPassage("Usage_Lib") = "003 Bourse"
                drPassage("NbPassages") = -dr("Nb_Part")
                drPassage("Tarif_Mnt_Num") = AmountToInteger(dr("Mnt_Bourse_Eleve") / dr("Nb_Part"))
                drPassage("Tarif_Mnt") = Format(dr("Mnt_Bourse_Eleve") / dr("Nb_Part"), "F")
                drPassage("Mnt_Num") = -AmountToInteger(dr("Mnt_Bourse_Eleve"))
                drPassage("Mnt") = Format(-dr("Mnt_Bourse_Eleve"), "F")

                diskROLMRE.DataHote.Tables("Passage").Rows.Add(drPassage)
            End If

            ' This block and the two that follow it share one deduction pattern: one negative
            ' passage at the positive amount, giving a negative total.
            If Not dr("Ligne_Rappel") AndAlso IsNumeric(dr("SubventionAttrib_Mnt_Avant")) AndAlso dr("SubventionAttrib_Mnt_Avant") <> 0 Then
                drPassage = diskROLMRE.DataHote.Tables("Passage").NewRow
                drPassage("Facture_Num_Fact") = dr("Creance_Id")
                drPassage("Hote_Id") = dr("Hote_Id")

                drPassage("Usage_Lib") = "004 Prime"
                drPassage("NbPassages") = -1
                drPassage("Tarif_Mnt_Num") = AmountToInteger(dr("SubventionAttrib_Mnt_Avant"))
                drPassage("Tarif_Mnt") = Format(dr("SubventionAttrib_Mnt_Avant"), "F")
                drPassage("Mnt_Num") = -AmountToInteger(dr("SubventionAttrib_Mnt_Avant"))
                drPassage("Mnt") = Format(-dr("SubventionAttrib_Mnt_Avant"), "F")

                diskROLMRE.DataHote.Tables("Passage").Rows.Add(drPassage)
            End If

            If Not dr("Ligne_Rappel") AndAlso IsNumeric(dr("Mnt_RP")) AndAlso dr("Mnt_RP") <> 0 Then
                drPassage = diskROLMRE.DataHote.Tables("Passage").NewRow
                drPassage("Facture_Num_Fact") = dr("Creance_Id")
                drPassage("Hote_Id") = dr("Hote_Id")

                drPassage("Usage_Lib") = "005 Remise de Principe"
                drPassage("NbPassages") = -1
                drPassage("Tarif_Mnt_Num") = AmountToInteger(dr("Mnt_RP"))
                drPassage("Tarif_Mnt") = Format(dr("Mnt_RP"), "F")
                drPassage("Mnt_Num") = -AmountToInteger(dr("Mnt_RP"))
                drPassage("Mnt") = Format(-dr("Mnt_RP"), "F")

                diskROLMRE.DataHote.Tables("Passage").Rows.Add(drPassage)
            End If

            If Not dr("Ligne_Rappel") AndAlso IsNumeric(dr("SubventionAttrib_Mnt_Apres")) AndAlso dr("SubventionAttrib_Mnt_Apres") <> 0 Then
                drPassage = diskROLMRE.DataHote.Tables("Passage").NewRow
                drPassage("Facture_Num_Fact") = dr("Creance_Id")
                drPassage("Hote_Id") = dr("Hote_Id")

                drPassage("Usage_Lib") = "006 Fonds Social"
                drPassage("NbPassages") = -1
                drPassage("Tarif_Mnt_Num") = AmountToInteger(dr("SubventionAttrib_Mnt_Apres"))
                drPassage("Tarif_Mnt") = Format(dr("SubventionAttrib_Mnt_Apres"), "F")
                drPassage("Mnt_Num") = -AmountToInteger(dr("SubventionAttrib_Mnt_Apres"))
                drPassage("Mnt") = Format(-dr("SubventionAttrib_Mnt_Apres"), "F")

                diskROLMRE.DataHote.Tables("Passage").Rows.Add(drPassage)
            End If

            ' A recall row gets no detail lines above. Instead its flat rate, less the grant, both
            ' aid amounts and RP, becomes one net line. Example: forfait 100, grant 30 and RP 10
            ' give 60.00. Non-numeric amounts are skipped and count as zero.
            If dr("Ligne_Rappel") Then
                Dim dblMontantRappel As Double = 0

                If IsNumeric(dr("Mnt_Forfait")) Then
                    dblMontantRappel += dr("Mnt_Forfait")
                End If
                If IsNumeric(dr("Mnt_Bourse_Eleve")) Then
                    dblMontantRappel -= dr("Mnt_Bourse_Eleve")
                End If
                If IsNumeric(dr("SubventionAttrib_Mnt_Avant")) Then
                    dblMontantRappel -= dr("SubventionAttrib_Mnt_Avant")
                End If
                If IsNumeric(dr("Mnt_RP")) Then
                    dblMontantRappel -= dr("Mnt_RP")
                End If
                If IsNumeric(dr("SubventionAttrib_Mnt_Apres")) Then
                    dblMontantRappel -= dr("SubventionAttrib_Mnt_Apres")
                End If

                ' A net of exactly zero adds nothing, so a fully offset recall leaves no trace in
                ' Passage.
                If dblMontantRappel <> 0 Then
                    drPassage = diskROLMRE.DataHote.Tables("Passage").NewRow
                    drPassage("Facture_Num_Fact") = dr("Creance_Id")
                    drPassage("Hote_Id") = dr("Hote_Id")

                    drPassage("Usage_Lib") = "007 Rappel"
                    drPassage("NbPassages") = 1
                    drPassage("Tarif_Mnt_Num") = AmountToInteger(dblMontantRappel)
                    drPassage("Tarif_Mnt") = Format(dblMontantRappel, "F")
                    drPassage("Mnt_Num") = AmountToInteger(dblMontantRappel)
                    drPassage("Mnt") = Format(dblMontantRappel, "F")

                    diskROLMRE.DataHote.Tables("Passage").Rows.Add(drPassage)
                End If
            End If

            ' True means every applicable line was added.
            Return True
        Catch ex As Exception
            ' Any exception ends up here, but lines added before the failure stay in the Passage
            ' table.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts one ELRETRA_Constat row with the totals from the first row of dtTotaux, then hands
    ''' the creances in ListeCreanceId to ConstaterCreances under the new number. The event log gets
    ''' the amount to pay and the remaining due. Returns True only when the commit and the final
    ''' close both succeed.
    ''' </summary>
    Public Function CreationConstatation(ByVal ListeCreanceId As String, ByVal Periode_Id As Integer, ByVal Etab_Id As Integer, ByVal bReconstat As Boolean, ByVal dtTotaux As DataTable, ByVal filtre As String) As Boolean
        Dim successImageExport As Boolean = False
        Dim succes As Boolean = False

        Cursor.Current = Curseur(Curseurs.Attente)

        If Not BDD.Open Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf Not BDD.BeginTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' From here on, succes means "the transaction is open and must be rolled back at
            ' LabelFin". Each early exit or failed step leaves it True.
            succes = True
            Dim requete As String
            requete = "SELECT NextId('ELRETRA_Constat') "

            Dim reader As New DataSet
            If Not BDD.ExecuteSelect(requete, "ConstatId", reader, False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo LabelFin
            Else
                ' The new id comes from the NextId call, read from the first cell of the first
                ' row.
                Dim Constat_Id As Integer = reader.Tables(0).Rows(0)(0)
                Dim Constat_Num As Integer = GetNextConstatNum(Periode_Id, Etab_Id)
                ' GetNextConstatNum returns -1 when its query fails. The block is then skipped and
                ' the transaction is rolled back.
                If Not Constat_Num = -1 Then
                    ' With no totals row there is nothing to insert, so the transaction is rolled
                    ' back and the function returns False.
                    If dtTotaux.Rows.Count = 0 Then
                        GoTo LabelFin
                    End If

                    ' Constat_Lib is written as the converted empty string and Constat_Ref as
                    ' Null. Every total goes through AmountToInteger, the same conversion the
                    ' Passage _Num columns use.
                    requete = "  INSERT INTO ELRETRA_Constat (Constat_Id, Periode_Id, Etab_Id, Constat_Lib, Constat_Date_Heure, Constat_Ref, Constat_Num, Constat_Reconstat, Constat_Filtre, "
                    requete += " Constat_Total_Forfait, Constat_Total_RO, Constat_Total_Bourse, Constat_Total_Aide_Avant_RP, Constat_Total_RP, Constat_Total_Aide_Apres_RP, Constat_Total_A_Verser, Constat_Total_Du_Par, Constat_Total_Non_Deductible) "
                    requete += " VALUES ("
                    requete += Constat_Id & ", "
                    requete += Periode_Id & ", "
                    requete += Etab_Id & ", "
                    requete += ToTxtBDD("") & ", "
                    requete += ToDateBDD(Now) & ", "
                    requete += "Null, "
                    requete += Constat_Num & ", "
                    ' The Boolean is concatenated as its text form, unlike filtre, which goes
                    ' through ToTxtBDD.
                    requete += bReconstat & ", "

                    requete += ToTxtBDD(filtre) & ", "

                    requete += AmountToInteger(dtTotaux.Rows(0)("Total_Mnt_Forfait")) & ", "
                    requete += AmountToInteger(dtTotaux.Rows(0)("Total_Mnt_RO")) & ", "
                    requete += AmountToInteger(dtTotaux.Rows(0)("Total_Mnt_Bourse_Eleve")) & ", "
                    requete += AmountToInteger(dtTotaux.Rows(0)("Total_SubventionAttrib_Mnt_Avant")) & ", "
                    requete += AmountToInteger(dtTotaux.Rows(0)("Total_Mnt_RP")) & ", "
                    requete += AmountToInteger(dtTotaux.Rows(0)("Total_SubventionAttrib_Mnt_Apres")) & ", "

                    requete += AmountToInteger(dtTotaux.Rows(0)("Total_A_Verser")) & ", "
                    requete += AmountToInteger(dtTotaux.Rows(0)("Total_Du_Par")) & ", "
                    requete += AmountToInteger(dtTotaux.Rows(0)("Total_Non_Deductible")) & ") "

                    If Not BDD.ExecuteInsert(requete, False) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        ' An empty list skips ConstaterCreances, so a header with no creances can
                        ' still be committed. A failure there rolls back the header too.
                        If ListeCreanceId.Length > 0 Then
                            If Not ConstaterCreances(ListeCreanceId, Constat_Num, Constat_Id) Then GoTo LabelFin
                        End If
                        ' Amounts in the event text use two decimals, followed by the
                        ' environment's currency symbol.
                        SetEvenSoft(Acte.ConstatationCrée, IIf(bReconstat, "Reconstatation", "Constatation") & " - A verser : " & String.Format("{0:0.00}", dtTotaux.Rows(0)("Total_A_Verser")) & " " & Environnement.GetCurrencySymbol & ", Reste dû : " & String.Format("{0:0.00}", dtTotaux.Rows(0)("Total_Du_Par")) & " " & Environnement.GetCurrencySymbol)

                        If Not BDD.CommitTransaction(False) Then
                            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            ' After a successful commit nothing remains to roll back, so LabelFin
                            ' must skip the rollback.
                            succes = False

                            If Not BDD.Close Then
                                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                ' If Close fails here, the function returns False even though the
                                ' constatation is already committed.
                                successImageExport = True
                            End If
                        End If
                    End If
                End If
            End If
        End If
' Shared exit: an open transaction is rolled back and the connection closed. If either step fails,
' the function returns False immediately.
LabelFin:
        If succes Then
            If Not BDD.RollbackTransaction(False) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            If Not BDD.Close Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If
        Cursor.Current = Curseur(Curseurs.Normal)
        Return successImageExport
    End Function

    ''' <summary>
    ''' Returns the highest Constat_Num for the period and establishment plus one, or -1 when the
    ''' query fails. Existing numbers 1 to 4 give 5.
    ''' </summary>
    Public Function GetNextConstatNum(ByVal Periode_Id As Integer, ByVal Etab_Id As Integer) As Integer
        Dim requete As String = String.Empty
        requete = "  SELECT Max(Constat_Num)"
        requete += " FROM ELRETRA_Constat"
        requete += " WHERE Periode_Id = " & Periode_Id
        requete += "   AND Etab_Id = " & Etab_Id

        Dim reader As New DataSet
        If Not BDD.ExecuteSelect(requete, "ConstatNum", reader, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        Else
            GetNextConstatNum = 1
            ' With no constatation yet for the pair, Max returns NULL and numbering starts at 1.
            If IsDBNull(reader.Tables(0).Rows(0)(0)) Then
                GetNextConstatNum = 1
            Else
                GetNextConstatNum = reader.Tables(0).Rows(0)(0) + 1
            End If
        End If
    End Function

End Module
