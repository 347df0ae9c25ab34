' Recalculates the money totals shown on the host form: the variable discount, the aids computed
' after the discount, the adjustments, the journal totals, and the period and global balances. It
' also loads the grid of advance types. Amounts are kept as integers in the fields ending in _Num
' and converted with AmountToDecimal only for display. The update methods call each other in a
' chain: ActualiserTotalRappelConstatation or ActualiserTotalRappelBourseEtSubventions leads to
' ActualiserTotalRappel, then ActualiserMontantRemiseVariable, then
' ActualiserTotalSubventionApresRP, then ActualiserTotalPeriode, and ActualiserTotalJournal also
' ends in ActualiserTotalPeriode. Each link is skipped while NePasEnchainerLesActualiser is True,
' so a caller that sets the flag must run the later steps itself. ActualiserTotalPeriode always
' finishes with ActualiserTotalGlobal.
Imports System.Math
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.Message
Imports VELRELIA.Database
Imports VELRELIA.Ressources
Imports VELRELIA.Environnement
Imports VELRELIA.Validation
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip


Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Gets the variable discount from CalculMontantRemiseDePrincipe, using the selected discount,
    ''' the flat total, the order discount, the grant total and the pre-discount aid total. The
    ''' other arguments are passed as zero. The variable discount total simply mirrors this amount.
    ''' </summary>
    Private Sub ActualiserMontantRemiseVariable()
        txtMontantRemiseVariable_Num = CalculMontantRemiseDePrincipe(cboRemiseVariable.Value, _
              txtTotalForfait_Num, txtTotalRemiseOrdre_Num, 0, txtTotalBourse_Num, 0, txtTotalSubventionAvantRP_Num, 0, 0)
        txtTotalRemiseVariable_Num = txtMontantRemiseVariable_Num
        txtMontantRemiseVariable.Value = AmountToDecimal(txtMontantRemiseVariable_Num)
        txtTotalRemiseVariable.Value = AmountToDecimal(txtTotalRemiseVariable_Num)
        ' Moves on to the after-discount aids, because their calculation base subtracts
        ' txtTotalRemiseVariable_Num, which was just updated.
        If NePasEnchainerLesActualiser = False Then ActualiserTotalSubventionApresRP()
    End Sub

    ''' <summary>
    ''' Computes the rate C aid on a base equal to the flat total minus the order discount, the
    ''' grant, the pre-discount aids and the variable discount. It then adds the non-separate grid
    ''' aids and computes rate D on what is left. Example: a flat total of 100000 with a 20000 grant
    ''' and a 10000 variable discount gives a base of 70000. If rate C comes to 7000 and the grid
    ''' holds 3000 of non-separate aids, rate D applies to 60000.
    ''' </summary>
    Private Sub ActualiserTotalSubventionApresRP(Optional ByVal sender As Object = Nothing, Optional ByVal e As EventArgs = Nothing)
        Dim i As Integer
        Dim iMntPaiementSepare As Integer
        Dim iMntPaiementNONSepare As Integer
        Dim iMntBaseCalcul As Integer
        Dim iSub As UltraWinGrid.UltraGridRow

        ' VerifierMntSubventionVar(True) is called before any amount is read, so the totals below
        ' use the values it leaves in place.
        VerifierMntSubventionVar(True)

        'Calcul de la base de calcul
        iMntBaseCalcul = txtTotalForfait_Num - txtTotalRemiseOrdre_Num - txtTotalBourse_Num _
               - txtTotalSubventionAvantRP_Num - txtTotalRemiseVariable_Num

        'Taux C
        txtSubventionTauxCMnt_Num = 0
        ' The C amount stays 0 when the combo holds -1 or the aid is paid separately. A base of
        ' zero or less also gives 0, so a rate can never produce a negative aid.
        If cboSubventionTauxC.Value <> -1 Then
            If chkSubventionTauxCPaiementSepare.Checked = False Then
                txtSubventionTauxCMnt_Num = AmountToInteger(IIf(iMntBaseCalcul > 0, AmountToDecimal(iMntBaseCalcul) * AmountToDecimal(txtSubventionTauxC_Num) / 100, 0))
            End If
        End If

        iMntPaiementNONSepare = 0
        iMntPaiementSepare = 0

        ' Rows marked for separate payment are summed into the separate total whatever their
        ' Avant_RP flag says. Other rows count only when Avant_RP is explicitly False, so rows
        ' with a null Avant_RP are ignored. A null amount counts as 0.
        For Each iSub In grdSubvention.Rows
            If Not iSub.Cells("SubventionAttrib_Paiement_Separe").Value Then
                If Not IsDBNull(iSub.Cells("SubventionAttrib_Avant_RP").Value) Then
                    If iSub.Cells("SubventionAttrib_Avant_RP").Value = False Then
                        iMntPaiementNONSepare += IIf(IsDBNull(iSub.Cells("SubventionAttrib_Mnt").Value), 0, iSub.Cells("SubventionAttrib_Mnt").Value)
                    End If
                End If
            Else
                iMntPaiementSepare += IIf(IsDBNull(iSub.Cells("SubventionAttrib_Mnt").Value), 0, iSub.Cells("SubventionAttrib_Mnt").Value)
            End If
        Next

        'Calcul de la nouvelle base de calcul
        i = iMntBaseCalcul - (txtSubventionTauxCMnt_Num + iMntPaiementNONSepare)

        'Taux D
        txtSubventionTauxDMnt_Num = 0
        ' Rate D is applied to the base left after rate C and the non-separate grid aids. The same
        ' -1, separate-payment and non-positive-base rules give an amount of 0.
        If cboSubventionTauxD.Value <> -1 Then
            If chkSubventionTauxDPaiementSepare.Checked = False Then
                txtSubventionTauxDMnt_Num = AmountToInteger(IIf(i > 0, AmountToDecimal(i) * AmountToDecimal(txtSubventionTauxD_Num) / 100, 0))
            End If
        End If

        ' Aids paid separately are kept out of the after-discount total, so they do not reduce the
        ' balance. They only appear in the separate-payment display, which also adds the separate
        ' grant total.
        txtTotalSubventionApresRP_Num = txtSubventionTauxCMnt_Num + iMntPaiementNONSepare + txtSubventionTauxDMnt_Num
        txtTotalSubventionSepare_Num = iMntPaiementSepare
        txtSubventionTauxCMnt.Value = AmountToDecimal(txtSubventionTauxCMnt_Num)
        txtSubventionTauxDMnt.Value = AmountToDecimal(txtSubventionTauxDMnt_Num)
        txtTotalSubventionApresRP.Value = AmountToDecimal(txtTotalSubventionApresRP_Num)
        txtTotalPaiementSepare.Value = AmountToDecimal(txtTotalBourseSepare_Num + txtTotalSubventionSepare_Num)

        'Entete expandableGroupBox
        If txtSubventionTauxZ_Num + txtSubventionTauxA_Num + txtSubventionTauxB_Num + txtSubventionTauxC_Num + txtSubventionTauxD_Num > 0 Then
            ' The header shows the total amount for rates Z, A, B, C and D whenever the sum of the
            ' five rates is positive. The Z, A and B amounts are read here as they stand.
            grpExpSubventionsTaux.Text = "Aides à taux " & _
                        "(" & AmountToDecimal(txtSubventionTauxZMnt_Num + txtSubventionTauxAMnt_Num + txtSubventionTauxBMnt_Num + txtSubventionTauxCMnt_Num + txtSubventionTauxDMnt_Num) & _
                        " " & Environnement.GetCurrencySymbol & ")"
        Else
            grpExpSubventionsTaux.Text = "Aides à taux"
        End If

        If NePasEnchainerLesActualiser = False Then
            ActualiserTotalPeriode()
        End If
    End Sub

    Private Sub ActualiserTotalRappelConstatation(Optional ByVal sender As Object = Nothing, Optional ByVal e As EventArgs = Nothing)
        ' The flat-total adjustment is negated and the two discount adjustments are added, which
        ' matches the period balance where amounts owed are negative. Example: a flat-total
        ' adjustment of 50 and an order discount adjustment of 10 give -40.
        MntRappelConstatation = (0 - AmountToInteger(txtRappelForfait.Value)) + AmountToInteger(txtRappelRemiseOrdre.Value) + AmountToInteger(txtRappelRemiseVariable.Value)

        ' The tab caption includes the amount only when the adjustment is non-zero.
        If MntRappelConstatation <> 0 Then
            tabConstatation.Tabs("RappelsConstatation").Text = "Rappels de constat. (" & AmountToDecimal(MntRappelConstatation) & " " & Environnement.GetCurrencySymbol & ")"
        Else
            tabConstatation.Tabs("RappelsConstatation").Text = "Rappels de constatation"
        End If

        If NePasEnchainerLesActualiser = False Then
            ' Both adjustment methods meet in ActualiserTotalRappel, which adds together the two
            ' module-level amounts.
            ActualiserTotalRappel()
        End If
    End Sub

    ''' <summary>
    ''' Sums the aid adjustments from rows that are not paid separately and whose amount is not
    ''' null. They are split by the Avant_RP flag, but only the after-discount part goes into the
    ''' displayed aid adjustment and into MntRappelBourseEtSubventions, together with the grant
    ''' adjustment.
    ''' </summary>
    Private Sub ActualiserTotalRappelBourseEtSubventions(Optional ByVal sender As Object = Nothing, Optional ByVal e As EventArgs = Nothing)
        Dim iMntRappelAvantRp As Integer = 0
        Dim iMntRappelApresRp As Integer = 0
        Dim iSub As UltraWinGrid.UltraGridRow

        For Each iSub In grdRappelSubvention.Rows
            If Not iSub.Cells("Rappel_Paiement_Separe").Value AndAlso Not IsDBNull(iSub.Cells("Rappel_Mnt_Rappel").Value) Then
                If CBool(iSub.Cells("Rappel_Avant_RP").Value) Then
                    iMntRappelAvantRp += iSub.Cells("Rappel_Mnt_Rappel").Value
                Else
                    iMntRappelApresRp += iSub.Cells("Rappel_Mnt_Rappel").Value
                End If
            End If
        Next
        txtRappelSubvention.Value = AmountToDecimal(iMntRappelApresRp)
        MntRappelBourseEtSubventions = AmountToInteger(txtRappelBourse.Value) + iMntRappelApresRp

        ' As with the other adjustment tab, the amount appears in the caption only when it is
        ' non-zero.
        If MntRappelBourseEtSubventions <> 0 Then
            tabSubventions.Tabs("RappelsDeductions").Text = "Rappels de bourse et d'aides (" & AmountToDecimal(MntRappelBourseEtSubventions) & " " & Environnement.GetCurrencySymbol & ")"
        Else
            tabSubventions.Tabs("RappelsDeductions").Text = "Rappels de bourse et d'aides"
        End If

        If NePasEnchainerLesActualiser = False Then
            ActualiserTotalRappel()
        End If
    End Sub

    Private Sub ActualiserTotalRappel()
        ' The total adjustment is the sum of the last values stored by the two adjustment methods,
        ' so either one can be recalculated on its own.
        txtTotalRappel_Num = MntRappelConstatation + MntRappelBourseEtSubventions
        txtTotalRappel.Value = AmountToDecimal(txtTotalRappel_Num)

        If NePasEnchainerLesActualiser = False Then
            ' Continues the chain into the variable discount, which then runs through the aids and
            ' down to the balances.
            ActualiserMontantRemiseVariable()
        End If
    End Sub

    ''' <summary>
    ''' Loads the journal totals for the current debt through GetTotauxJournal, then reads the
    ''' fields passed to it as the amounts to show. If the call fails, every journal field and
    ''' display is set to zero, so the period balance is computed without journal movements. The
    ''' kiosk totals are checked separately, using _Hote_Id.
    ''' </summary>
    Private Sub ActualiserTotalJournal()
        Dim sToolTipText As String
        Dim infoLib As UltraToolTipInfo
        If GetTotauxJournal(Creance.Creance_Id, txtTotalPrelevement_Num, _
                 txtTotalEncaissement_Num, txtTotalReaffectations_Num, _
                 txtTotalTransfert_Num, txtTotalRemboursement_Num, txtTotalPaiementSepareJournal_Num, _
                 txtTotalPrelevementAttenteValidation_Num, _
                 txtTotalRemboursementAttenteValidation_Num, txtTotalPaiementSepareJournalAttenteValidation_Num) Then
            ' The displayed receipts combine direct debits and receipts. ActualiserTotalPeriode
            ' adds the same two fields to the balance.
            txtTotalEncaissement.Value = AmountToDecimal(txtTotalPrelevement_Num + txtTotalEncaissement_Num)
            txtTotalReaffectations.Value = AmountToDecimal(txtTotalReaffectations_Num)
            txtTotalTransfert.Value = AmountToDecimal(txtTotalTransfert_Num)
            txtTotalRemboursement.Value = AmountToDecimal(txtTotalRemboursement_Num)
            txtTotalPaiementSepareJournal.Value = AmountToDecimal(txtTotalPaiementSepareJournal_Num)
            'On gère les types d'encaissements en attente de validation Tg (contraintes)
            If txtTotalPrelevementAttenteValidation_Num > 0 Then
                ' Pending amounts are not added to any total. They only appear as a tooltip on a
                ' label that is visible while the pending amount is positive.
                sToolTipText = "plus " & _
                    AmountToDecimal(txtTotalPrelevementAttenteValidation_Num) & " " & _
                                        Environnement.GetCurrencySymbol & _
                    " de prélèvements en attente de validation TG"
                infoLib = New UltraToolTipInfo
                infoLib.ToolTipText = sToolTipText
                ToolTip.SetUltraToolTip(lblTotalEncaissementAttenteValidation, infoLib)
                lblTotalEncaissementAttenteValidation.Visible = True
            Else
                lblTotalEncaissementAttenteValidation.Visible = False
            End If
            If txtTotalRemboursementAttenteValidation_Num > 0 Then
                sToolTipText = "plus " & _
                    AmountToDecimal(txtTotalRemboursementAttenteValidation_Num) & " " & _
                                        Environnement.GetCurrencySymbol & _
                    " de remboursements en attente de validation TG"
                infoLib = New UltraToolTipInfo
                infoLib.ToolTipText = sToolTipText
                ToolTip.SetUltraToolTip(lblTotalRemboursementAttenteValidation, infoLib)
                lblTotalRemboursementAttenteValidation.Visible = True
            Else
                lblTotalRemboursementAttenteValidation.Visible = False
            End If
            If txtTotalPaiementSepareJournalAttenteValidation_Num > 0 Then
                sToolTipText = "plus " & _
                    AmountToDecimal(txtTotalPaiementSepareJournalAttenteValidation_Num) & " " & _
                                        Environnement.GetCurrencySymbol & _
                    " de paiements de bourses et aides non déductibles en attente de validation TG"
                infoLib = New UltraToolTipInfo
                infoLib.ToolTipText = sToolTipText
                ToolTip.SetUltraToolTip(lblTotalPaiementSepareJournalAttenteValidation, infoLib)
                lblTotalPaiementSepareJournalAttenteValidation.Visible = True
            Else
                lblTotalPaiementSepareJournalAttenteValidation.Visible = False
            End If
        Else
            txtTotalPrelevement_Num = 0
            txtTotalEncaissement_Num = 0
            txtTotalReaffectations_Num = 0
            txtTotalTransfert_Num = 0
            txtTotalRemboursement_Num = 0
            txtTotalPaiementSepareJournal_Num = 0
            txtTotalPrelevementAttenteValidation_Num = 0
            txtTotalRemboursementAttenteValidation_Num = 0
            txtTotalPaiementSepareJournalAttenteValidation_Num = 0
            txtTotalEncaissement.Value = 0
            txtTotalReaffectations.Value = 0
            txtTotalTransfert.Value = 0
            txtTotalRemboursement.Value = 0
            txtTotalPaiementSepareJournal.Value = 0
            lblTotalEncaissementAttenteValidation.Visible = False
            lblTotalRemboursementAttenteValidation.Visible = False
            lblTotalPaiementSepareJournalAttenteValidation.Visible = False
        End If
        'Gestion des Kiosk
        If GetTotauxKiosk(_Hote_Id, txtTotalEncaissementAttenteKiosk_Num, txtTotalPrelevementAttenteKiosk_Num) Then
            'On gère les types d'encaissements en attente de traitement sur les KIOSK
            If txtTotalEncaissementAttenteKiosk_Num > 0 OrElse txtTotalPrelevementAttenteKiosk_Num > 0 Then
                ' The tooltip can hold one line or two. The line break is added only when both the
                ' receipt and the direct-debit pending amounts are positive.
                sToolTipText = ""
                If txtTotalEncaissementAttenteKiosk_Num > 0 Then
                    sToolTipText = sToolTipText & _
                        "plus " & _
                        AmountToDecimal(txtTotalEncaissementAttenteKiosk_Num) & " " & _
                        Environnement.GetCurrencySymbol & _
                        " d'encaissements en attente de traitement sur le KIOSK"
                End If
                If txtTotalPrelevementAttenteKiosk_Num > 0 Then
                    If sToolTipText.Length > 0 Then sToolTipText = sToolTipText & vbNewLine
                    sToolTipText = sToolTipText & _
                        "plus " & _
                        AmountToDecimal(txtTotalPrelevementAttenteKiosk_Num) & " " & _
                        Environnement.GetCurrencySymbol & _
                        " de prélèvements en attente de traitement sur le KIOSK"
                End If
                infoLib = New UltraToolTipInfo
                infoLib.ToolTipText = sToolTipText
                ToolTip.SetUltraToolTip(lblTotalEncaissementKiosk, infoLib)
                lblTotalEncaissementKiosk.Visible = True
            Else
                lblTotalEncaissementKiosk.Visible = False
            End If
        Else
            ' If the kiosk totals cannot be read, both kiosk amounts are reset and the indicator
            ' is hidden.
            txtTotalEncaissementAttenteKiosk_Num = 0
            txtTotalPrelevementAttenteKiosk_Num = 0
            lblTotalEncaissementKiosk.Visible = False
        End If
        ' Journal movements change only the balances, so the chain goes straight to the period
        ' total.
        If NePasEnchainerLesActualiser = False Then
            ActualiserTotalPeriode()
        End If
    End Sub

    ''' <summary>
    ''' Builds the period balance with the amount owed counted as negative. The flat total is
    ''' subtracted, then the discounts, grants, aids, adjustments, reallocations, transfers,
    ''' receipts and debits are added, and refunds are subtracted. Example: a flat total of 100000,
    ''' a 30000 grant and 50000 received give -20000, which is shown as "RESTE DÛ" 20000. A balance
    ''' of exactly zero also counts as amount still due, with 0 shown.
    ''' </summary>
    Private Sub ActualiserTotalPeriode()
        tempSoldePeriode = 0 - txtTotalForfait_Num
        tempSoldePeriode += txtTotalRemiseOrdre_Num
        tempSoldePeriode += txtTotalBourse_Num
        tempSoldePeriode += txtTotalSubventionAvantRP_Num
        tempSoldePeriode += txtTotalRemiseVariable_Num
        tempSoldePeriode += txtTotalSubventionApresRP_Num
        tempSoldePeriode += txtTotalRappel_Num
        tempSoldePeriode += txtTotalReaffectations_Num
        tempSoldePeriode += txtTotalTransfert_Num
        tempSoldePeriode -= txtTotalRemboursement_Num
        tempSoldePeriode += txtTotalEncaissement_Num + txtTotalPrelevement_Num
        If tempSoldePeriode > 0 Then
            lblTitreTotalPeriode.Text = """EXCEDENT"""
            lblTitreTotalPeriode.Appearance.ForeColor = Color.Green
            txtTotalPeriode.Value = AmountToDecimal(tempSoldePeriode)
        Else
            lblTitreTotalPeriode.Text = """RESTE DÛ"""
            lblTitreTotalPeriode.Appearance.ForeColor = Color.Red
            txtTotalPeriode.Value = AmountToDecimal(0 - tempSoldePeriode)
        End If
        ' CalculAvance runs only in debug mode.
        If bModeDebug Then
            CalculAvance()
        End If
        ' The global balance always follows, because it reads the tempSoldePeriode value just
        ' computed.
        ActualiserTotalGlobal()
    End Sub

    Private Sub ActualiserTotalGlobal()
        ' With no debt loaded, the period balance is reset to zero in the field itself, so the
        ' global total shows only MntSoldeGlobalAutresCreances.
        If Creance Is Nothing OrElse Creance.IsEmpty Then tempSoldePeriode = 0
        ' Uses the same sign rule as the period: only a strictly positive sum is a surplus, and
        ' the amount shown is always positive.
        If MntSoldeGlobalAutresCreances + tempSoldePeriode > 0 Then
            lblTitreTotalGlobal.Text = """EXCEDENT"" total"
            lblTitreTotalGlobal.Appearance.ForeColor = Color.Green
            txtTotalGlobal.Value = AmountToDecimal(MntSoldeGlobalAutresCreances + tempSoldePeriode)
        Else
            lblTitreTotalGlobal.Text = """RESTE DÛ"" total"
            lblTitreTotalGlobal.Appearance.ForeColor = Color.Red
            txtTotalGlobal.Value = AmountToDecimal(0 - (MntSoldeGlobalAutresCreances + tempSoldePeriode))
        End If
    End Sub

    ''' <summary>
    ''' Reads the advance types configured for the establishment, taking it from the loaded debt or
    ''' otherwise from the establishment combo. Then it fills grdAvance with every advance type. The
    ''' Etab_Id value is joined straight into the SQL text.
    ''' </summary>
    Private Sub SelectListeAvance()
        Dim sSql As String
        Dim dsDataSet As DataSet

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)

        sSql = "  SELECT ELRETRA_Source.TypeAvance_Id, ELRETRA_EtabConfig.EtabConfig_TypeAvanceRappelEncaiss "
        sSql = sSql & " FROM ELRETRA_EtabConfig "
        sSql = sSql & "   INNER JOIN ELRETRA_Source ON ELRETRA_Source.Source_Id = ELRETRA_EtabConfig.EtabConfig_SourceBourse "
        If Creance IsNot Nothing AndAlso Not Creance.IsEmpty Then
            sSql = sSql & " WHERE ELRETRA_EtabConfig.Etab_Id = " & Creance.Etab_Id
        Else
            sSql = sSql & " WHERE ELRETRA_EtabConfig.Etab_Id = " & cboEtab.Value
        End If

        dsDataSet = New DataSet
        ' If the configuration query fails, the error is shown and the grid is left as it was. The
        ' cursor is still set back afterwards.
        If Not Variables.BDD.ExecuteSelect(sSql, "EtabConfig", dsDataSet) Then
            modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If dsDataSet.Tables("EtabConfig").Rows.Count > 0 Then
                TA_Bourse = dsDataSet.Tables("EtabConfig").Rows(0).Item("TypeAvance_Id")
                TA_RappelsEncaiss = dsDataSet.Tables("EtabConfig").Rows(0).Item("EtabConfig_TypeAvanceRappelEncaiss")
            Else
                ' An establishment with no configuration row gets -1 in both advance-type fields
                ' after the warning, and the grid is still filled.
                modMain.msgBox.Show("Etablissement non paramétré." & vbNewLine & "Veuillez vérifier votre configuration des établissements", _
                   Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TA_Bourse = -1
                TA_RappelsEncaiss = -1
            End If

            ' MntFiche and MntJournal start as zero integer columns on every row. The ::int4 cast
            ' is PostgreSQL syntax.
            sSql = "  SELECT TypeAvance_Id, TypeAvance_Num, TypeAvance_Lib, 0::int4 as MntFiche, 0::int4 as MntJournal, Compte_Id "
            sSql = sSql & " FROM ELRETRA_TypeAvance "
            sSql = sSql & " ORDER BY TypeAvance_Num "

            ' BeginUpdate and EndUpdate wrap both the fill and the column formatting, so the grid
            ' is redrawn once.
            grdAvance.BeginUpdate()
            grdAvance.RempliGrid(sSql, True, False, False, False)
            ModifGridAvance()
            grdAvance.EndUpdate()
        End If

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Defaut)
    End Sub

    Private Sub ModifGridAvance()
        Dim oBand As UltraWinGrid.UltraGridBand
        Dim c As UltraWinGrid.UltraGridColumn

        oBand = grdAvance.Bands(0)
        For Each c In oBand.Columns
            ' Each caption is first read from the resource strings using the form name and the
            ' column key. Five columns are then given fixed captions, and TypeAvance_Id keeps its
            ' resource caption but is hidden.
            c.Header.Caption = rmLibelle.GetString(Name & "." & c.Key)
        Next

        oBand.Columns("TypeAvance_Num").Header.Caption = "N° Excédent"
        oBand.Columns("TypeAvance_Lib").Header.Caption = "Excédent"
        oBand.Columns("MntFiche").Header.Caption = "Fiche"
        oBand.Columns("MntJournal").Header.Caption = "Journal"
        oBand.Columns("Compte_Id").Header.Caption = "Compte"

        oBand.Columns("TypeAvance_Id").Hidden = True
        ' The two amount columns use the Double style and are centred, like the number column.
        oBand.Columns("MntFiche").Style = UltraWinGrid.ColumnStyle.Double
        oBand.Columns("MntJournal").Style = UltraWinGrid.ColumnStyle.Double
        oBand.Columns("TypeAvance_Num").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        oBand.Columns("MntFiche").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center
        oBand.Columns("MntJournal").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Center

        grdAvance.UpdateData()
        grdAvance.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        grdAvance.AutoFitStyle = UltraWinGrid.AutoFitStyle.ResizeAllColumns
    End Sub

End Class
