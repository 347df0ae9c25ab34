' Checks the accommodation claim entries on this form in a fixed order: claim days and the remise
' d'ordre grid, then the visible quality-correction tabs, the bourse, the subvention grid, the
' five rate combos and finally the rappel fields and grid. The first failing check brings its tab
' forward, focuses the control or grid cell, shows the message through the shared ErrorProvider, a
' grid CellFocus call or a message box, and returns False. Only the total-days check can be passed
' by the user, through a Yes/No question. True is returned once every check has passed.
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Forms.Form
Imports System.Data.SqlClient

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

#Region "Déclarations des variables locales"

#Region "Numérique"

#End Region

#End Region

#Region "Méthodes personalisées"

    '------------------------------------------------------------------------------------------
    '   MÉTHODE DE VÉRIFICATION DES SAISIES
    '------------------------------------------------------------------------------------------
    Private Function IsSaisieValideELRETRA() As Boolean
        ' II and JJ are reused as outer and inner loop counters for each grid; NbJoursForfait has
        ' no explicit start value and so begins at the Double default of 0 before the tab loop
        ' adds to it.
        Dim II As Integer
        Dim JJ As Integer
        Dim NbJoursConstates As Double
        Dim NbJoursRO As Double
        Dim NbJoursForfait As Double
        Dim MontantRO As Integer
        Dim LibelleCre As String
        Dim IdsJourForfait As String
        Dim Ligne As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim LibelleSub As String
        Dim IdSub As String
        Dim _HoteTabQualiteCorrection As TS_HoteTabQualiteCorrection
        Dim Msg As String

        ' Clearing first removes icons left by an earlier failed run, so only the error found by
        ' this run is shown.
        ErrorProvider.Clear()

        '--- vérification du nombre de jour pour la durée de la créance
        If txtNbJourCreance.Value < 0 Then
            ' Only negative values are rejected, so a claim of 0 days passes this check.
            tabConstatation.Tabs.Item("Constatation").Selected = True
            txtNbJourCreance.Focus()
            ErrorProvider.SetIconAlignment(txtNbJourCreance, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtNbJourCreance, "Le nombre de jours de la créance doit être strictement positif")
            Return (False)
        End If

        '--- vérification du nombre de jours et du montant de la remises d'ordre
        II = 0
        JJ = 0
        NbJoursRO = 0
        MontantRO = 0
        ' The loop stops at Rows.Count - 2, so the last grid row is never checked or summed; with
        ' one row or none the body does not run and both totals stay 0.
        For II = 0 To (grdRemiseOrdre.Rows.Count - 2)
            ' Per row the checks run in order (numeric days, non-empty motif, amount present and
            ' above 0), so the first failing cell of the first failing row gets the focus.
            If Not IsNumeric(grdRemiseOrdre.Rows(II).Cells("RO_Jour").Value) Then
                tabConstatation.Tabs.Item("Constatation").Selected = True
                tabRemiseOrdre.Tabs.Item("QualiteInitial").Selected = True
                grdRemiseOrdre.CellFocus(II, "RO_Jour", False, "Veuillez saisir un nombre de jours (à virgule si nécessaire)")
                Return (False)
            End If
            If (grdRemiseOrdre.Rows(II).Cells("RO_Motif_Ro").Text = String.Empty) Then
                tabConstatation.Tabs.Item("Constatation").Selected = True
                tabRemiseOrdre.Tabs.Item("QualiteInitial").Selected = True
                grdRemiseOrdre.CellFocus(grdRemiseOrdre.Rows(II).Cells("RO_Motif_Ro"), "Un motif de remise d'ordre doit être saisi")
                Return (False)
            End If
            ' OrElse stops at DBNull, so a missing amount never reaches the numeric comparison.
            If IsDBNull(grdRemiseOrdre.Rows(II).Cells("RO_Mnt_Ro").Value) OrElse grdRemiseOrdre.Rows(II).Cells("RO_Mnt_Ro").Value <= 0 Then
                tabConstatation.Tabs.Item("Constatation").Selected = True
                tabRemiseOrdre.Tabs.Item("QualiteInitial").Selected = True
                grdRemiseOrdre.CellFocus(grdRemiseOrdre.Rows(II).Cells("RO_Mnt_Ro"), "Un montant positif doit être saisi")
                Return (False)
            End If
            ' Days are summed as Double, so fractional days count. Two rows of 2.5 and 1 days give
            ' NbJoursRO = 3.5. Amounts go through AmountToInteger and are summed as Integer.
            NbJoursRO += grdRemiseOrdre.Rows(II).Cells("RO_Jour").Value
            MontantRO += AmountToInteger(grdRemiseOrdre.Rows(II).Cells("RO_Mnt_Ro").Value)
        Next II
        ' Days are checked before amounts, and the amount error is also attached to
        ' txtNbJourCreance. With a 10-day claim, 3.5 remise days pass and 10.5 fail.
        If txtNbJourCreance.Value < NbJoursRO Then
            tabConstatation.Tabs.Item("Constatation").Selected = True
            txtNbJourCreance.Focus()
            ErrorProvider.SetIconAlignment(txtNbJourCreance, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtNbJourCreance, "Le nombre de jours de remise d'ordre ne doit pas dépasser le nombre de jours de la créance")
            Return (False)
        ElseIf (txtMontantCreance_Num < MontantRO) Then
            tabConstatation.Tabs.Item("Constatation").Selected = True
            txtNbJourCreance.Focus()
            ErrorProvider.SetIconAlignment(txtNbJourCreance, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtNbJourCreance, "Le montant total des remises d'ordre ne doit pas dépasser le montant de la créance")
            Return (False)
        End If

        '--- vérification des jours des forfaits pour le nombre de jours total de la créance
        IdsJourForfait = "*"
        If Me.Creance.Forfait_Id > 0 Then
            IdsJourForfait += Me.Creance.Forfait_Id & "*"
        End If
        ' LibelleCre is a day breakdown used only in the total-days question. Claim 10 days with 2
        ' remise days, plus a tab of 5 days with 1 remise day and a 12-day limit, gives "10 j - 2
        ' j + ( 5 j - 1 j ) > 12 j ".
        LibelleCre = txtNbJourCreance.Value.ToString & " j "
        If NbJoursRO > 0 Then
            LibelleCre += "- " & NbJoursRO.ToString() & " j "
        End If
        ' Tab index 0 is skipped. Each later tab must hold a TS_HoteTabQualiteCorrection as its
        ' first control, and the cast is made before the visibility test, so hidden tabs are cast
        ' too.
        For II = 1 To (tabRemiseOrdre.Tabs.Count - 1)
            _HoteTabQualiteCorrection = CType(tabRemiseOrdre.Tabs(II).TabPage.Controls(0), TS_HoteTabQualiteCorrection)
            If (tabRemiseOrdre.Tabs(II).Visible) Then
                ' Each visible tab first runs its own checks against the shared ErrorProvider. A
                ' failure selects that tab and stops here before its days are counted.
                If Not _HoteTabQualiteCorrection.IsSaisieValideHoteTabQualiteCorrection(ErrorProvider) Then
                    tabConstatation.Tabs.Item("Constatation").Selected = True
                    tabRemiseOrdre.Tabs(II).Selected = True
                    Return (False)
                End If
                ' Each tab adds its days net of its own remise days. A tab of 5 days with 1 remise
                ' day adds 4.
                NbJoursForfait += _HoteTabQualiteCorrection.NbJours - _HoteTabQualiteCorrection.NbJoursRO
                LibelleCre += "+ ( " & _HoteTabQualiteCorrection.NbJours.ToString() & " j "
                If _HoteTabQualiteCorrection.NbJoursRO > 0 Then
                    LibelleCre += "- " & _HoteTabQualiteCorrection.NbJoursRO.ToString() & " j "
                End If
                LibelleCre += ") "
                ' A forfait id already in the list, including the claim's own one, is reported by
                ' a message box rather than an ErrorProvider icon. Otherwise the id is appended
                ' for the tabs that follow.
                If IdsJourForfait.Contains("*" & _HoteTabQualiteCorrection.Forfait_Id & "*") Then
                    msgBox.Show("La qualité '" & _HoteTabQualiteCorrection.cboQualite.Text & "' est utilisée plusieurs fois sur cette créance." & vbCrLf & "Vous devez regrouper ces informations en une seule fois.", System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    tabConstatation.Tabs.Item("Constatation").Selected = True
                    tabRemiseOrdre.Tabs(II).Selected = True
                    Return (False)
                Else
                    IdsJourForfait += _HoteTabQualiteCorrection.Forfait_Id & "*"
                End If
            End If
        Next II
        ' The net total is tab days plus claim days minus claim remise days, compared with
        ' txtNbJours. With 4 + 10 - 2 = 12 against 11 days the question appears. The message text
        ' comes from the rmMessage resource keyed by the form Name. Yes lets validation go on, No
        ' returns False.
        If (NbJoursForfait + txtNbJourCreance.Value - NbJoursRO > txtNbJours.Value) Then
            LibelleCre += "> " & txtNbJours.Value.ToString() & " j "
            Msg = rmMessage.GetString(Name & ".NbJoursTotal") & vbCrLf & LibelleCre
            If msgBox.Show(Msg, System.Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Return (False)
            End If
        End If

        '--- vérification de la bourse
        If cboBourse.Value Is Nothing Then
            cboBourse.Focus()
            ErrorProvider.SetIconAlignment(cboBourse, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboBourse, "Veuillez sélectionner une bourse dans la liste")
            Return (False)
        End If
        If cboBourse.Value <> -1 Then
            ' Negative bourse days fail and 0 days passes.
            If txtBourseNbJours.Value < 0 Then
                txtBourseNbJours.Focus()
                ErrorProvider.SetIconAlignment(txtBourseNbJours, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(txtBourseNbJours, "Le nombre de jours de la bourse doit être au moins égal à 0")
                Return (False)
            End If
            ' Only a rate of exactly 0 fails this test. The message reads "nombre de parts" when
            ' Niveau_Id is above 4 and "taux" otherwise.
            If (txtBourseTauxPart.Value = 0) Then
                txtBourseTauxPart.Focus()
                ErrorProvider.SetIconAlignment(txtBourseTauxPart, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(txtBourseTauxPart, "Le " & IIf(Me.Creance.Niveau_Id > 4, "nombre de parts", "taux") & " de la bourse doit être strictement positif")
                Return (False)
            End If
        End If

        '--- vérification des subventions
        '--- validation des saisies de la grille des subventions
        For II = 0 To (grdSubvention.Rows.Count - 2)
            Ligne = grdSubvention.Rows(II)
            If (Ligne.Cells("Subvention_Id").Text = String.Empty) Then
                tabSubventions.Tabs.Item("Subventions").Selected = True
                grdSubvention.CellFocus(Ligne.Cells("Subvention_Id"), "Une aide doit être sélectionnée")
                Return (False)
            End If
            If (Ligne.Cells("Montant").Text.Length = 0) OrElse (Ligne.Cells("Montant").Value <= 0) Then
                tabSubventions.Tabs.Item("Subventions").Selected = True
                grdSubvention.CellFocus(Ligne.Cells("Montant"), "Veuillez saisir un montant strictement positif")
                Return (False)
            End If
            ' The inner loop starts at II + 1, so each pair of rows is compared once and the focus
            ' goes to the later duplicate. Rows clash when both aide and motif texts match
            ' ignoring case, so one aide may appear with different motifs.
            IdSub = Ligne.Cells("Subvention_Id").Text
            LibelleSub = Ligne.Cells("SubventionMotif_Lib").Text
            For JJ = II + 1 To (grdSubvention.Rows.Count - 2)
                If (grdSubvention.Rows(JJ).Cells("Subvention_Id").Text.ToUpper = IdSub.ToUpper) AndAlso (grdSubvention.Rows(JJ).Cells("SubventionMotif_Lib").Text.ToUpper = LibelleSub.ToUpper) Then
                    tabSubventions.Tabs.Item("Subventions").Selected = True
                    grdSubvention.CellFocus(grdSubvention.Rows(JJ).Cells("Subvention_Id"), "Chaque couple aide/motif doit être unique")
                    Return (False)
                End If
            Next JJ
        Next II

        '--- validation des taux (scission de droit)
        If cboSubventionTauxZ.Value Is Nothing Then
            tabSubventions.Tabs.Item("Subventions").Selected = True
            cboSubventionTauxZ.Focus()
            ErrorProvider.SetIconAlignment(cboSubventionTauxZ, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboSubventionTauxZ, "Veuillez sélectionner une aide dans la liste")
            Return (False)
        End If
        If cboSubventionTauxZ.Value <> -1 Then
            ' The rate must lie in the range 1 to 10000. By the message, 10000 stands for 100%, so
            ' the value carries two implied decimals: 2550 passes as 25.50% and 10001 fails.
            If (txtSubventionTauxZ_Num <= 0) Then
                txtSubventionTauxZ.Focus()
                ErrorProvider.SetIconAlignment(txtSubventionTauxZ, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(txtSubventionTauxZ, "Le taux de l'aide doit être strictement positif")
                Return (False)
            End If
            If (txtSubventionTauxZ_Num > 10000) Then
                txtSubventionTauxZ.Focus()
                ErrorProvider.SetIconAlignment(txtSubventionTauxZ, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(txtSubventionTauxZ, "Le taux de l'aide ne peut dépasser les 100%")
                Return (False)
            End If
        End If
        ' Same checks as rate Z, applied to rate A.
        If cboSubventionTauxA.Value Is Nothing Then
            tabSubventions.Tabs.Item("Subventions").Selected = True
            cboSubventionTauxA.Focus()
            ErrorProvider.SetIconAlignment(cboSubventionTauxA, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboSubventionTauxA, "Veuillez sélectionner une aide dans la liste")
            Return (False)
        End If
        If cboSubventionTauxA.Value <> -1 Then
            If (txtSubventionTauxA_Num <= 0) Then
                txtSubventionTauxA.Focus()
                ErrorProvider.SetIconAlignment(txtSubventionTauxA, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(txtSubventionTauxA, "Le taux de l'aide doit être strictement positif")
                Return (False)
            End If
            If (txtSubventionTauxA_Num > 10000) Then
                txtSubventionTauxA.Focus()
                ErrorProvider.SetIconAlignment(txtSubventionTauxA, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(txtSubventionTauxA, "Le taux de l'aide ne peut dépasser les 100%")
                Return (False)
            End If
        End If
        ' Same checks as rate Z, applied to rate B.
        If cboSubventionTauxB.Value Is Nothing Then
            tabSubventions.Tabs.Item("Subventions").Selected = True
            cboSubventionTauxB.Focus()
            ErrorProvider.SetIconAlignment(cboSubventionTauxB, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboSubventionTauxB, "Veuillez sélectionner une aide dans la liste")
            Return (False)
        End If
        If cboSubventionTauxB.Value <> -1 Then
            If (txtSubventionTauxB_Num <= 0) Then
                txtSubventionTauxB.Focus()
                ErrorProvider.SetIconAlignment(txtSubventionTauxB, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(txtSubventionTauxB, "Le taux de l'aide doit être strictement positif")
                Return (False)
            End If
            If (txtSubventionTauxB_Num > 10000) Then
                txtSubventionTauxB.Focus()
                ErrorProvider.SetIconAlignment(txtSubventionTauxB, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(txtSubventionTauxB, "Le taux de l'aide ne peut dépasser les 100%")
                Return (False)
            End If
        End If
        ' Same checks as rate Z, applied to rate C.
        If cboSubventionTauxC.Value Is Nothing Then
            tabSubventions.Tabs.Item("Subventions").Selected = True
            cboSubventionTauxC.Focus()
            ErrorProvider.SetIconAlignment(cboSubventionTauxC, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboSubventionTauxC, "Veuillez sélectionner une aide dans la liste")
            Return (False)
        End If
        If cboSubventionTauxC.Value <> -1 Then
            If (txtSubventionTauxC_Num <= 0) Then
                txtSubventionTauxC.Focus()
                ErrorProvider.SetIconAlignment(txtSubventionTauxC, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(txtSubventionTauxC, "Le taux de l'aide doit être strictement positif")
                Return (False)
            End If
            If (txtSubventionTauxC_Num > 10000) Then
                txtSubventionTauxC.Focus()
                ErrorProvider.SetIconAlignment(txtSubventionTauxC, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(txtSubventionTauxC, "Le taux de l'aide ne peut dépasser les 100%")
                Return (False)
            End If
        End If
        ' Same checks as rate Z, applied to rate D.
        If cboSubventionTauxD.Value Is Nothing Then
            tabSubventions.Tabs.Item("Subventions").Selected = True
            cboSubventionTauxD.Focus()
            ErrorProvider.SetIconAlignment(cboSubventionTauxD, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboSubventionTauxD, "Veuillez sélectionner une aide dans la liste")
            Return (False)
        End If
        If cboSubventionTauxD.Value <> -1 Then
            If (txtSubventionTauxD_Num <= 0) Then
                txtSubventionTauxD.Focus()
                ErrorProvider.SetIconAlignment(txtSubventionTauxD, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(txtSubventionTauxD, "Le taux de l'aide doit être strictement positif")
                Return (False)
            End If
            If (txtSubventionTauxD_Num > 10000) Then
                txtSubventionTauxD.Focus()
                ErrorProvider.SetIconAlignment(txtSubventionTauxD, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(txtSubventionTauxD, "Le taux de l'aide ne peut dépasser les 100%")
                Return (False)
            End If
        End If

        '--- validation des saisies des rappels constatation 
        If txtRappelForfait.Value < 0 Then
            tabConstatation.Tabs.Item("RappelsConstatation").Selected = True
            txtRappelForfait.Focus()
            ErrorProvider.SetIconAlignment(txtRappelForfait, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtRappelForfait, "Le montant du rappel de forfait doit être strictement positif")
            Return (False)
        End If
        If txtRappelRemiseOrdre.Value < 0 Then
            tabConstatation.Tabs.Item("RappelsConstatation").Selected = True
            txtRappelRemiseOrdre.Focus()
            ErrorProvider.SetIconAlignment(txtRappelRemiseOrdre, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtRappelRemiseOrdre, "Le montant du rappel de remise d'ordre doit être strictement positif")
            Return (False)
        End If
        If txtRappelRemiseVariable.Value < 0 Then
            tabConstatation.Tabs.Item("RappelsConstatation").Selected = True
            txtRappelRemiseVariable.Focus()
            ErrorProvider.SetIconAlignment(txtRappelRemiseVariable, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtRappelRemiseVariable, "Le montant du rappel de remise variable doit être strictement positif")
            Return (False)
        End If

        '--- validation des saisies des rappels déductions 
        If txtRappelBourse.Value < 0 Then
            tabSubventions.Tabs.Item("RappelsDeductions").Selected = True
            txtRappelBourse.Focus()
            ErrorProvider.SetIconAlignment(txtRappelBourse, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtRappelBourse, "Le montant du rappel de bourse doit être strictement positif")
            Return (False)
        End If
        ' As in the other grids, the last row is left out. Each rappel row needs an aide, then a
        ' non-empty amount, then an amount above 0, checked in that order.
        For II = 0 To (grdRappelSubvention.Rows.Count - 2)
            Ligne = grdRappelSubvention.Rows(II)
            If (Ligne.Cells("Subvention_Id").Text = String.Empty) Then
                tabSubventions.Tabs.Item("RappelsDeductions").Selected = True
                grdRappelSubvention.CellFocus(Ligne.Cells("Subvention_Id"), "Une aide source de rappel doit être sélectionnée")
                Return (False)
            End If
            If (Ligne.Cells("Montant").Text.Length = 0) Then
                tabSubventions.Tabs.Item("RappelsDeductions").Selected = True
                grdRappelSubvention.CellFocus(Ligne.Cells("Montant"), "Un montant doit être saisi")
                Return (False)
            End If
            If (Ligne.Cells("Montant").Text.Length > 0) AndAlso (Ligne.Cells("Montant").Value <= 0) Then
                tabSubventions.Tabs.Item("RappelsDeductions").Selected = True
                grdRappelSubvention.CellFocus(Ligne.Cells("Montant"), "Le montant saisi doit être strictement positif")
                Return (False)
            End If
            ' Duplicates are found by aide id alone, ignoring case, so each aide can have one
            ' rappel row, unlike the subvention grid which also compares the motif.
            IdSub = Ligne.Cells("Subvention_Id").Text
            For JJ = II + 1 To (grdRappelSubvention.Rows.Count - 2)
                If grdRappelSubvention.Rows(JJ).Cells("Subvention_Id").Text.ToUpper = IdSub.ToUpper Then
                    tabSubventions.Tabs.Item("RappelsDeductions").Selected = True
                    grdRappelSubvention.CellFocus(grdRappelSubvention.Rows(JJ).Cells("Subvention_Id"), "Une aide ne peut donner lieu qu'à un rappel")
                    Return (False)
                End If
            Next JJ
        Next II

        '--- saisie validée
        Return (True)

    End Function

#End Region

End Class
