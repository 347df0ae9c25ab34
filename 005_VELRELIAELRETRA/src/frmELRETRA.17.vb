' Fills the DataSet behind the detailed notice edition with three more tables: per-claim payment
' lines, the RTF text blocks chosen in the form's combo boxes, and the main bank details of each
' host. Each step runs one select through Variables.BDD. On failure it shows the error message and
' returns False. It also returns False as soon as TraitementAnnule is set. The steps share
' dProgress and iNbBoucles with the rest of the form, each adding its timeEtape share to dProgress
' across its loop and moving Variables.fMain.ProgressBar. The bank-details step reads the Creances
' table, so that table must already be in the DataSet when it runs.
Imports System.Windows.Forms
Imports VELRELIA.Global
Imports VELRELIA.DataClass
Imports VELRELIA.Ressources
Imports VELRELIA.ELRETRA.Enumerations
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Conversion

Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Loads one placeholder row per claim id in strCreances into a Paiements table, then replaces
    ''' each placeholder with one row per nonzero journal total. strCreances must be a non-empty
    ''' comma-separated id list, since it is pasted into the IN clause as is. Claims whose host has
    ''' no TSF_Hote row are dropped by the inner join.
    ''' </summary>
    Private Function Edition_AvisDetaille_Paiements(ByRef ds As DataSet, ByVal timeEtape As Integer, ByVal strCreances As String) As Boolean

        Dim sSqlSelect As String

        'Récupération des paiements
        sSqlSelect = " " & vbTab & "SELECT C.Creance_Id, C.Hote_Id,"
        ' The empty label and the zero float8 amount give the columns their types, so the loop
        ' below can fill them per total.
        sSqlSelect &= "   '' AS Libelle,"
        sSqlSelect &= "   0::float8 AS Montant"
        sSqlSelect &= " FROM ELRETRA_Creance AS C"
        sSqlSelect &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = C.Hote_Id"
        sSqlSelect &= " WHERE C.Creance_Id IN ( " & strCreances & " ) "
        sSqlSelect &= " ORDER BY Creance_Id"

        If Not Variables.BDD.ExecuteSelect(sSqlSelect, "Paiements", ds) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If TraitementAnnule Then
            Return False
        End If


        '********************************************
        'CREATION DES PAIEMENTS FACE D'UNE CREANCE
        '********************************************

        Dim drNew As DataRow

        Dim i As Integer

        ' True once the current claim already holds one total. The first nonzero total reuses the
        ' selected row, and each later one gets a new row.
        Dim bAjoutDRTotauxJournal As Boolean = False

        ' These Integer totals are read back after GetTotauxJournal for each claim and are turned
        ' into decimals through AmountToDecimal when written.
        Dim dMontantPrelements As Integer = 0
        Dim dMontantEncaissements As Integer = 0

        Dim dMontantReaffectationsEntrantes As Integer = 0
        Dim dMontantTransfertsInternesEntrants As Integer = 0

        Dim dMontantremboursement As Integer = 0

        Dim dMontantPayeHorsCollectif As Integer = 0

        Dim dMontantReaffectationsSortantes As Integer = 0
        Dim dMontantTransfertsInternesSortants As Integer = 0

        Dim dMontantRemboursements As Integer = 0

        ' The row count is taken before the loop, so rows inserted or removed below change neither
        ' the number of passes nor the progress step.
        iNbBoucles = ds.Tables("Paiements").Rows.Count
        ' Walks backward so that InsertAt(i) and RemoveAt(i) only shift rows after i, which are
        ' already done; rows still to visit keep their indexes.
        For i = ds.Tables("Paiements").Rows.Count - 1 To 0 Step -1

            bAjoutDRTotauxJournal = False

            ' Calculs des totaux pour la création 
            '**************************************
            If Not VELRELIA.Global.ELRETRA.GetTotauxJournal(CInt(ds.Tables("Paiements").Rows(i)("Creance_Id")), dMontantPrelements, dMontantEncaissements, dMontantReaffectationsEntrantes, dMontantTransfertsInternesEntrants, dMontantremboursement, dMontantPayeHorsCollectif, dMontantReaffectationsSortantes, dMontantTransfertsInternesSortants, dMontantRemboursements) Then
                ' A failed totals lookup stops the whole step, leaving the Paiements table partly
                ' rebuilt.
                Return False
            End If
            '*******************************
            'Fin de calcul des totaux
            '*******************************

            If dMontantPayeHorsCollectif <> 0 Then

                If bAjoutDRTotauxJournal Then
                    'Ajout d'un nouveau totaux au journal.
                    drNew = ds.Tables("Paiements").NewRow
                    ' After an insert, Rows(i) is the newest row of the same claim, so the keys
                    ' copied are still those of this claim.
                    PreparerLignePaiements(drNew, ds.Tables("Paiements").Rows(i))
                Else
                    drNew = ds.Tables("Paiements").Rows(i)
                End If

                drNew("Libelle") = "Déjà payé séparément (géré à part)"
                ' The paid-outside amount keeps its sign, as does the refund amount below, while
                ' the entering reallocations, internal transfers, direct debits and cashings are
                ' negated.
                drNew("Montant") = VELRELIA.Conversion.Convert.AmountToDecimal(dMontantPayeHorsCollectif)

                If bAjoutDRTotauxJournal Then
                    ' Inserting at i puts each later total above the earlier ones, so a claim's
                    ' lines end up in reverse order of these checks. For example, with
                    ' paid-outside and debit totals nonzero, the debit line sits at i and the
                    ' reused placeholder moves to i+1.
                    ds.Tables("Paiements").Rows.InsertAt(drNew, i)
                End If
                bAjoutDRTotauxJournal = True
            End If

            If dMontantReaffectationsEntrantes <> 0 Then

                If bAjoutDRTotauxJournal Then
                    'Ajout d'un nouveau totaux au journal.
                    drNew = ds.Tables("Paiements").NewRow
                    PreparerLignePaiements(drNew, ds.Tables("Paiements").Rows(i))
                Else
                    drNew = ds.Tables("Paiements").Rows(i)
                End If

                drNew("Libelle") = "Réaffectations"
                drNew("Montant") = -VELRELIA.Conversion.Convert.AmountToDecimal(dMontantReaffectationsEntrantes)

                If bAjoutDRTotauxJournal Then
                    ds.Tables("Paiements").Rows.InsertAt(drNew, i)
                End If
                bAjoutDRTotauxJournal = True
            End If

            If dMontantTransfertsInternesEntrants <> 0 Then

                If bAjoutDRTotauxJournal Then
                    'Ajout d'un nouveau totaux au journal.
                    drNew = ds.Tables("Paiements").NewRow
                    PreparerLignePaiements(drNew, ds.Tables("Paiements").Rows(i))
                Else
                    drNew = ds.Tables("Paiements").Rows(i)
                End If

                drNew("Libelle") = "Transferts internes"
                drNew("Montant") = -VELRELIA.Conversion.Convert.AmountToDecimal(dMontantTransfertsInternesEntrants)

                If bAjoutDRTotauxJournal Then
                    ds.Tables("Paiements").Rows.InsertAt(drNew, i)
                End If
                bAjoutDRTotauxJournal = True
            End If

            If dMontantremboursement <> 0 Then

                If bAjoutDRTotauxJournal Then
                    'Ajout d'un nouveau totaux au journal.
                    drNew = ds.Tables("Paiements").NewRow
                    PreparerLignePaiements(drNew, ds.Tables("Paiements").Rows(i))
                Else
                    drNew = ds.Tables("Paiements").Rows(i)
                End If

                drNew("Libelle") = "Déjà remboursé"
                drNew("Montant") = VELRELIA.Conversion.Convert.AmountToDecimal(dMontantremboursement)

                If bAjoutDRTotauxJournal Then
                    ds.Tables("Paiements").Rows.InsertAt(drNew, i)
                End If
                bAjoutDRTotauxJournal = True
            End If

            If dMontantPrelements <> 0 Then

                If bAjoutDRTotauxJournal Then
                    'Ajout d'un nouveau totaux au journal.
                    drNew = ds.Tables("Paiements").NewRow
                    PreparerLignePaiements(drNew, ds.Tables("Paiements").Rows(i))
                Else
                    drNew = ds.Tables("Paiements").Rows(i)
                End If

                drNew("Libelle") = "Déjà prélèvé"
                drNew("Montant") = -VELRELIA.Conversion.Convert.AmountToDecimal(dMontantPrelements)

                If bAjoutDRTotauxJournal Then
                    ds.Tables("Paiements").Rows.InsertAt(drNew, i)
                End If
                bAjoutDRTotauxJournal = True
            End If

            If dMontantEncaissements <> 0 Then

                If bAjoutDRTotauxJournal Then
                    'Ajout d'un nouveau totaux au journal.
                    drNew = ds.Tables("Paiements").NewRow
                    PreparerLignePaiements(drNew, ds.Tables("Paiements").Rows(i))
                Else
                    drNew = ds.Tables("Paiements").Rows(i)
                End If

                drNew("Libelle") = "Déjà encaissé"
                drNew("Montant") = -VELRELIA.Conversion.Convert.AmountToDecimal(dMontantEncaissements)

                If bAjoutDRTotauxJournal Then
                    ds.Tables("Paiements").Rows.InsertAt(drNew, i)
                End If
                bAjoutDRTotauxJournal = True
            End If

            If Not bAjoutDRTotauxJournal Then
                ' A claim whose totals are all zero leaves no line in the Paiements table.
                ds.Tables("Paiements").Rows.RemoveAt(i)
            End If

            If TraitementAnnule Then
                Return False
            End If

            ' Each claim adds timeEtape / iNbBoucles; with 4 claims and timeEtape 20, dProgress
            ' grows by 5 per pass. With no claims the loop never runs, so the division by zero is
            ' never reached.
            dProgress += timeEtape / iNbBoucles

            ' The bar only moves once dProgress passes its position by more than one point, which
            ' limits UI updates.
            If dProgress > Variables.fMain.ProgressBar.Position + 1 Then
                Variables.fMain.ProgressBar.Position = dProgress
                Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Copies only the claim and host keys onto a new row; the caller sets Libelle and Montant.
    ''' </summary>
    Private Sub PreparerLignePaiements(ByRef row As DataRow, ByVal drReference As DataRow)

        row("Creance_Id") = drReference("Creance_Id")
        row("Hote_Id") = drReference("Hote_Id")

    End Sub

    ''' <summary>
    ''' Builds an RTF table with one row per editiontexte_condition value, each row holding the
    ''' texts chosen in the twelve combo boxes, spread into columns by their position. It must run
    ''' once per DataSet, since adding a second table named RTF raises an error.
    ''' </summary>
    Private Function Edition_AvisDetaille_Rtf(ByRef ds As DataSet, ByVal timeEtape As Integer) As Boolean


        Dim conditions As String = ""
        Dim sSqlRTF As String = ""
        Dim dsRTF As DataSet = New DataSet

        ' Condition of the last RTF row created; -1 makes the first text open a new row.
        Dim ConditionBis As Integer = -1

        ' An empty combo box contributes 0 to the id list, so the IN clause always has twelve
        ' entries and is never empty.
        conditions = CStr(IIf(cboEditionAvisCreanceSoldeeBas.Value <> "", cboEditionAvisCreanceSoldeeBas.Value, "0"))
        conditions &= "," & IIf(cboEditionAvisCreanceSoldeeHaut.Value <> "", cboEditionAvisCreanceSoldeeHaut.Value, "0")
        conditions &= "," & IIf(cboEditionAvisCreanceSoldeeTalon.Value <> "", cboEditionAvisCreanceSoldeeTalon.Value, "0")
        conditions &= "," & IIf(cboEditionAvisExcedentBas.Value <> "", cboEditionAvisExcedentBas.Value, "0")
        conditions &= "," & IIf(cboEditionAvisExcedentHaut.Value <> "", cboEditionAvisExcedentHaut.Value, "0")
        conditions &= "," & IIf(cboEditionAvisExcedentTalon.Value <> "", cboEditionAvisExcedentTalon.Value, "0")
        conditions &= "," & IIf(cboEditionAvisRestDuAvecPrelevBas.Value <> "", cboEditionAvisRestDuAvecPrelevBas.Value, "0")
        conditions &= "," & IIf(cboEditionAvisRestDuAvecPrelevHaut.Value <> "", cboEditionAvisRestDuAvecPrelevHaut.Value, "0")
        conditions &= "," & IIf(cboEditionAvisRestDuAvecPrelevTalon.Value <> "", cboEditionAvisRestDuAvecPrelevTalon.Value, "0")
        conditions &= "," & IIf(cboEditionAvisRestDuSsPrelevBas.Value <> "", cboEditionAvisRestDuSsPrelevBas.Value, "0")
        conditions &= "," & IIf(cboEditionAvisRestDuSsPrelevHaut.Value <> "", cboEditionAvisRestDuSsPrelevHaut.Value, "0")
        conditions &= "," & IIf(cboEditionAvisRestDuSsPrelevTalon.Value <> "", cboEditionAvisRestDuSsPrelevTalon.Value, "0")

        'récupération du texte des majoration
        sSqlRTF &= "SELECT editiontexte_contenurtf, editiontexte_position, editiontexte_condition"
        ' Ordering by condition keeps texts of the same condition next to each other, which the
        ' grouping loop below relies on.
        sSqlRTF &= " FROM elretra_editiontexte WHERE editiontexte_id IN(" & conditions & ") order by editiontexte_condition"

        If Not Variables.BDD.ExecuteSelect(sSqlRTF, "RTFTmp", dsRTF) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If TraitementAnnule Then
            Return False
        End If

        ds.Tables.Add(New DataTable("RTF"))
        ds.Tables("RTF").Columns.Add("condition")
        ds.Tables("RTF").Columns.Add("Haut_Rtf")
        ds.Tables("RTF").Columns.Add("Bas_Rtf")
        ds.Tables("RTF").Columns.Add("Talon_Rtf")
        ds.Tables("RTF").Columns.Add("Visa_Rtf")
        ds.Tables("RTF").Columns.Add("Corps_Rtf")

        iNbBoucles = dsRTF.Tables("RTFTmp").Rows.Count

        Dim drRTF As DataRow
        For Each dr As DataRow In dsRTF.Tables("RTFTmp").Rows
            ' A new condition value opens a new RTF row. Otherwise the text goes into the last
            ' row, which belongs to the same condition because of the ordering.
            If (ConditionBis <> dr("editiontexte_condition")) Then
                drRTF = ds.Tables("RTF").NewRow()


                ' A position matching none of the cases leaves the row with only its condition
                ' set.
                Select Case dr("editiontexte_position")

                    Case EditionELRETRA_Position.Bas

                        drRTF("Bas_Rtf") = dr("editiontexte_contenuRtf")

                    Case EditionELRETRA_Position.Corps

                        drRTF("Corps_Rtf") = dr("editiontexte_contenuRtf")

                    Case EditionELRETRA_Position.Haut

                        drRTF("Haut_Rtf") = dr("editiontexte_contenuRtf")

                    Case EditionELRETRA_Position.Talon
                        drRTF("Talon_Rtf") = dr("editiontexte_contenuRtf")

                    Case EditionELRETRA_Position.Visa
                        drRTF("Visa_Rtf") = dr("editiontexte_contenuRtf")

                End Select

                drRTF("condition") = dr("editiontexte_condition")
                ds.Tables("RTF").Rows.Add(drRTF)
                ConditionBis = CInt(dr("editiontexte_condition"))

            Else

                Select Case dr("editiontexte_position")

                    Case EditionELRETRA_Position.Bas
                        ' When two texts share a condition and a position, the later one
                        ' overwrites the earlier.
                        ds.Tables("RTF").Rows(ds.Tables("RTF").Rows.Count - 1)("Bas_Rtf") = dr("editiontexte_contenuRtf")

                    Case EditionELRETRA_Position.Corps
                        ds.Tables("RTF").Rows(ds.Tables("RTF").Rows.Count - 1)("Corps_Rtf") = dr("editiontexte_contenuRtf")

                    Case EditionELRETRA_Position.Haut
                        ds.Tables("RTF").Rows(ds.Tables("RTF").Rows.Count - 1)("Haut_Rtf") = dr("editiontexte_contenuRtf")

                    Case EditionELRETRA_Position.Talon
                        ds.Tables("RTF").Rows(ds.Tables("RTF").Rows.Count - 1)("Talon_Rtf") = dr("editiontexte_contenuRtf")

                    Case EditionELRETRA_Position.Visa
                        ds.Tables("RTF").Rows(ds.Tables("RTF").Rows.Count - 1)("Visa_Rtf") = dr("editiontexte_contenuRtf")

                End Select
            End If
            If TraitementAnnule Then
                Return False

            End If

            ' Same progress step as in the payments loop; with no texts the loop never runs.
            dProgress += timeEtape / iNbBoucles

            If dProgress > Variables.fMain.ProgressBar.Position + 1 Then
                Variables.fMain.ProgressBar.Position = dProgress
                Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
            End If

        Next

        Return True
    End Function

    ''' <summary>
    ''' Loads the main bank details of every host found in the Creances table into a RIB table, one
    ''' query for all hosts.
    ''' </summary>
    Private Function Edition_AvisDetaille_RIB(ByRef ds As DataSet, ByVal timeEtape As Integer) As Boolean

        Dim sSqlRIB As String
        Dim strIN As String = String.Empty
        For Each drCreance As DataRow In ds.Tables("Creances").Rows
            If strIN.Length > 0 Then
                strIN &= ", "
            End If
            ' A host shared by several claims appears several times in the list, which the IN
            ' clause tolerates.
            strIN &= drCreance("Hote_Id")

            If TraitementAnnule Then
                Return False
            End If

            ' Progress here is spread over the claim count rather than over iNbBoucles.
            dProgress += timeEtape / ds.Tables("Creances").Rows.Count
            If dProgress > Variables.fMain.ProgressBar.Position + 1 Then
                Variables.fMain.ProgressBar.Position = dProgress
                Variables.fMain.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
            End If

        Next

        sSqlRIB = " " & vbTab & "SELECT Hote_Id, HoteRib_Titulaire, HoteRib_Rib, HoteRib_Iban, HoteRib_Bic, EtabPayeur_Lib "
        sSqlRIB &= " FROM TSC_HoteRib "
        ' The left join keeps a bank row whose paying establishment is missing, with a null
        ' EtabPayeur_Lib.
        sSqlRIB &= "   LEFT JOIN TSC_EtabPayeur ON TSC_EtabPayeur.EtabPayeur_Id = TSC_HoteRib.EtabPayeur_Id "
        ' With no claims the query still runs with WHERE False, so an empty RIB table with its
        ' columns is still created for later steps.
        If strIN.Length = 0 Then
            sSqlRIB &= " WHERE False "
        Else
            sSqlRIB &= " WHERE Hote_Id IN (" & strIN & ") "
        End If
        ' Only bank rows flagged as main are kept.
        sSqlRIB &= "   AND HoteRib_Rib_Principal = True "

        sSqlRIB &= " ORDER BY Hote_Id "

        If Not Variables.BDD.ExecuteSelect(sSqlRIB, "RIB", ds) Then
            msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True

    End Function

End Class
