' Moves the balances of selected donor accounts to one beneficiary, either onto a chosen account
' (internal transfer) or against one selected ELRETRA debt. CalculTotalRegroupement adds up the
' visible child-row amounts of each selected donor and writes them back on the donor row and in
' the total label. It enables the button only when the user has write access and
' IsSaisieValideRegroupement accepts the input. RegroupementSolde then reads those per-row
' Montant_Num values and the label inside one database transaction: it takes a piece number,
' writes the donor lines, checks the sum, writes the beneficiary lines and commits.
' SelectListeCompteBenef fills the beneficiary account combo, and ChargeTabPageMultiple prepares
' the Multiple tab.
#Region "Imports"
Imports System.Windows.Forms
Imports Infragistics.Win
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Affichage
Imports VELRELIA.Affichage.Affichage
#End Region

Partial Public Class frmTransfertSolde
    Inherits FormTS

#Region "variables"

#End Region

#Region "Contrôles"

#End Region

#Region "Methodes Méthodes"

    ''' <summary>
    ''' Returns True only after the commit and the close both succeed. A failed step shows the
    ''' database error where one is available and jumps to Fin, which skips CommitTransaction and
    ''' returns False. Amounts are whole cents held as Integer.
    ''' </summary>
    Private Function RegroupementSolde() As Boolean
        Dim bSortieOK As Boolean = False
        Dim Resultat As New DataSet
        Dim IdCredit As Integer
        Dim lRet As Integer
        Dim lNumPiece As Integer = 0
        Dim dDate As Date


        IdCredit = 0

        ' The hourglass stays on during all database work; Fin puts the default cursor back.
        Cursor.Current = Curseur(Affichage.Affichage.Curseurs.Sablier)

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Initie le processus transaction Oracle
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' Alimente la table des Sequence
        If Not BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", Resultat, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        ' Reads the single value returned by the sequence function. This one piece number is
        ' shared by every journal line written in this call, on both the donor and the beneficiary
        ' side.
        lNumPiece = CType(Resultat.Tables(0).Rows(0).Item(0), Integer)

        dDate = New Date
        ' One timestamp is taken so that all lines of the piece carry the same date.
        dDate = Now
        lRet = 0

        ' creation du libelle pour le journal
        Dim DonateurAffiches As String = ""
        Dim Libelle As String
        Dim LibelleBenef As String
        ' Recherche des informations sur le premier Donateur
        For Each ligne As UltraWinGrid.UltraGridRow In grdDonateurs.Rows
            ' Keeps the first name and last name of the first selected, visible donor. They are
            ' used in the label only in the single-donor case.
            If ligne.Cells("Select").Value AndAlso Not ligne.IsFilteredOut Then
                DonateurAffiches = ligne.Cells("Hote_ElePre").Text & " " & ligne.Cells("Hote_EleNom").Text
                Exit For
            End If
        Next
        ' With more than one selected donor, the label names the beneficiary and says "plusieurs
        ' donateurs". For example, Interne gives "Vir.Int. pour NOM Prénom" and VersELRETRA gives
        ' "Vir. Vers ELRETRA pour NOM Prénom".
        If grdDonateurs.NbSelect > 1 Then
            ' plusieurs donateurs
            LibelleBenef = "Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.") & " pour " & IdentiteBeneficiaire.Hote_EleNom & " " & IdentiteBeneficiaire.Hote_ElePre
            Libelle = "Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.") & " depuis plusieurs donateurs"
        Else
            ' 1 seul donateur
            If CDbl(grdDonateurs.Rows(0).Cells("Hote_Id").Text) = IdentiteBeneficiaire.Hote_Id Then
                ' même personne
                LibelleBenef = "Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.") & " pour lui-même "
                ' When the donor Hote_Id equals the beneficiary's, both labels read "lui-même"
                ' instead of a name.
                Libelle = "Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.") & " depuis lui-même "
            Else
                ' 2 personnes différentes
                LibelleBenef = "Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.") & " pour " & IdentiteBeneficiaire.Hote_EleNom & " " & IdentiteBeneficiaire.Hote_ElePre
                Libelle = "Vir." & IIf(_TypeTransfert = Journal.TypeTransf.VersELRETRA, " Vers ELRETRA", "Int.") & " depuis " & DonateurAffiches
            End If
        End If
        ' Both labels are cut to their first 50 characters, so a 62-character label keeps
        ' characters 1 to 50.
        If LibelleBenef.Length > 50 Then LibelleBenef = LibelleBenef.Substring(0, 50)
        If Libelle.Length > 50 Then Libelle = Libelle.Substring(0, 50)

        Dim MontantPrelev As Integer = 0
        Dim MontantVerse As Integer = 0
        For Each ligne As UltraWinGrid.UltraGridRow In grdDonateurs.Rows

            If ligne.Cells("Select").Value AndAlso Not ligne.IsFilteredOut Then
                ' Montant_Num on the donor row is the total written by CalculTotalRegroupement.
                ' Donors whose total is zero are skipped entirely.
                If ligne.Cells("Montant_Num").Value > 0 Then
                    MontantPrelev = 0

                    ' Prélèvement des comptes des donateurs
                    For Each LigneC As UltraWinGrid.UltraGridRow In ligne.ChildBands(0).Rows
                        If Not LigneC.IsFilteredOut Then
                            If LigneC.Cells("Montant_Num").Value > 0 Then
                                ' For each visible child account with a positive amount, a debit
                                ' is written on that account, passing its Compte_Id and its Solde
                                ' converted to cents. A credit of the same amount follows. Any
                                ' return value below 1 counts as a failure.
                                lRet = Journal.InsertDebitJournal(ligne.Cells("Hote_Id").Value, lNumPiece, AmountToInteger(LigneC.Cells("Montant").Value), ligne.Cells("Hote_Mode").Value, Acte.AutoRgtIamDom, LibelleBenef, dDate, LigneC.Cells("Compte_Id").Value, AmountToInteger(LigneC.Cells("Solde").Value), 0)
                                If lRet < 1 Then GoTo Fin
                                If Journal.InsertCreditJournal(ligne.Cells("Hote_Id").Value, lNumPiece, LigneC.Cells("Montant_Num").Value, ligne.Cells("Hote_Mode").Value, Acte.AutoRgtIamDom, LibelleBenef, dDate, 0) < 1 Then GoTo Fin
                                ' Adds up this donor's amounts in cents; for example, 1250 and 300
                                ' give 1550.
                                MontantPrelev += LigneC.Cells("Montant_Num").Value
                            End If
                        End If
                    Next LigneC

                    MontantVerse += MontantPrelev
                    ' The event note divides cents by 100, so 1550 appears as 15.5, with the
                    ' decimal separator following the current culture.
                    Evenement.SetEvenFiche(ligne.Cells("Hote_Id").Value, Acte.AutoRgtIamDom, LibelleBenef & " de " & MontantPrelev / 100)

                End If
            End If
        Next
        ' Le montant total des débiteurs doit être égal à celui que le donateur va recevoir
        If MontantVerse <> AmountToInteger(Me.lblTotalRegroupement.Text) Then
            ' The label is turned back into cents and compared with the sum of the lines just
            ' written. The two differ if the grid changed after the last CalculTotalRegroupement.
            ' On a mismatch the jump to Fin leaves the transaction uncommitted.
            MessageBox.Show("Le montant total des débiteurs n'est pas égal à celui que le donateur va recevoir (" & AmountToDecimal(MontantVerse) & " différent de " & Me.lblTotalRegroupement.Text & ")." & ControlChars.CrLf & ControlChars.CrLf & _
                            "Veuillez contacter le service technique LorbeVo au 01.02.03.04.05 pour régler ce problème.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' The beneficiary side depends on the transfer type chosen for the form.
        Select Case _TypeTransfert
            ' Internal transfer: the beneficiary gets a debit, then a credit of the full total,
            ' and the credit goes to the account chosen in cboCompteBeneficiaire. IdCredit keeps
            ' the id of that credit line.
            Case Journal.TypeTransf.Interne
                '--- MaJ du Journal
                ' Debit
                lRet = Journal.InsertDebitJournal(IdentiteBeneficiaire.Hote_Id, lNumPiece, MontantVerse, IdentiteBeneficiaire.Hote_Mode, Acte.AutoRgtIamDom, Libelle, dDate, 0, &H7BC3, 0)
                If lRet < 1 Then GoTo Fin
                ' Credit
                IdCredit = Journal.InsertCreditJournal(IdentiteBeneficiaire.Hote_Id, lNumPiece, MontantVerse, IdentiteBeneficiaire.Hote_Mode, Acte.AutoRgtIamDom, Libelle, dDate, Me.cboCompteBeneficiaire.Value, &H7BC3, 0)
                If IdCredit < 1 Then GoTo Fin

            Case Journal.TypeTransf.VersELRETRA
                '--- regroupement de créances

                'prepare le remboursement
                Dim lidComptePourx As Integer = 0
                Dim MontantPourx As Integer = 0
                Dim lidCompteDeniers As Integer = 0
                Dim MontantCDeniers As Integer = 0
                ' Works on the single selected debt row. The call fills by reference the two
                ' target accounts and their amounts; if it returns False, nothing is committed.
                If Not ELRETRA.PreparerRepartitionEncaissELRETRA(Me.grdCreanceBeneficiaire.Selected.Rows(0).Cells("Creance_Id").Value, IdentiteBeneficiaire.Hote_Id, lidComptePourx, MontantPourx, lidCompteDeniers, MontantCDeniers) Then
                    GoTo Fin
                End If

                Dim MontantADeniers As Integer = MontantVerse
                ' MontantPourx is negated, so a negative value is the part still owed on that
                ' account. For example, a total of 5000 with MontantPourx = -1200 gives 1200 here
                ' and 3800 for ARembourser. With MontantPourx = 0, all 5000 goes to ARembourser.
                Dim ARembourserPourX As Integer = System.Math.Min(MontantADeniers, -MontantPourx)
                Dim ARembourser As Integer = MontantADeniers - ARembourserPourX

                ' Each part is written as a debit and credit pair. Every line is linked to the
                ' selected debt through InsertJournalCreance, and IdCredit holds the id of
                ' whichever line was written last.
                If ARembourserPourX > 0 Then
                    IdCredit = Journal.InsertDebitJournal(IdentiteBeneficiaire.Hote_Id, lNumPiece, ARembourserPourX, IdentiteBeneficiaire.Hote_Mode, Acte.AutoRgtIamDom, Libelle, dDate, 0, &H7BC3, 0)
                    If IdCredit < 1 Then GoTo Fin
                    If ELRETRA.InsertJournalCreance(IdCredit, Me.grdCreanceBeneficiaire.Selected.Rows(0).Cells("Creance_Id").Value, 0, 0) < 1 Then GoTo Fin
                    IdCredit = Journal.InsertCreditJournal(IdentiteBeneficiaire.Hote_Id, lNumPiece, ARembourserPourX, IdentiteBeneficiaire.Hote_Mode, Acte.AutoRgtIamDom, Libelle, dDate, lidComptePourx, &H7BC3, 0)
                    If IdCredit < 1 Then GoTo Fin
                    If ELRETRA.InsertJournalCreance(IdCredit, Me.grdCreanceBeneficiaire.Selected.Rows(0).Cells("Creance_Id").Value, 0, 0) < 1 Then GoTo Fin
                End If
                If ARembourser > 0 Then
                    IdCredit = Journal.InsertDebitJournal(IdentiteBeneficiaire.Hote_Id, lNumPiece, ARembourser, IdentiteBeneficiaire.Hote_Mode, Acte.AutoRgtIamDom, Libelle, dDate, 0, &H7BC3, 0)
                    If IdCredit < 1 Then GoTo Fin
                    If ELRETRA.InsertJournalCreance(IdCredit, Me.grdCreanceBeneficiaire.Selected.Rows(0).Cells("Creance_Id").Value, 0, 0) < 1 Then GoTo Fin
                    IdCredit = Journal.InsertCreditJournal(IdentiteBeneficiaire.Hote_Id, lNumPiece, ARembourser, IdentiteBeneficiaire.Hote_Mode, Acte.AutoRgtIamDom, Libelle, dDate, lidCompteDeniers, &H7BC3, 0)
                    If IdCredit < 1 Then GoTo Fin
                    ' Only the last link, the credit on the deniers account, passes
                    ' MontantCDeniers; the other links pass 0.
                    If ELRETRA.InsertJournalCreance(IdCredit, Me.grdCreanceBeneficiaire.Selected.Rows(0).Cells("Creance_Id").Value, 0, MontantCDeniers) < 1 Then GoTo Fin
                End If

                ' Rebalances the debt after all links exist. On failure the function returns at
                ' once, and bSortieOK is still False.
                If Not ELRETRA.ReequilibrerCreance(Me.grdCreanceBeneficiaire.Selected.Rows(0).Cells("Creance_Id").Value) Then
                    Exit Function
                End If

        End Select

        ' The beneficiary's event records the total exactly as it is displayed in the label.
        Evenement.SetEvenFiche(IdentiteBeneficiaire.Hote_Id, Acte.AutoRgtIamDom, Libelle & " de " & Me.lblTotalRegroupement.Text)

        ' VALIDE LA DATA BASE
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If

        ' This is reached only when the commit and the close have both succeeded.
        bSortieOK = True

Fin:
        ' Every path through Fin, including success, passes here.
        Cursor.Current = Curseur(Affichage.Affichage.Curseurs.Defaut)

        Return bSortieOK

    End Function

    ''' <summary>
    ''' For each selected, visible donor, adds up Montant_Num over the visible child rows; for
    ''' example, 1000 and 250 give 1250. Unselected or filtered donors get 0 written on their row,
    ''' which makes RegroupementSolde skip them.
    ''' </summary>
    Private Sub CalculTotalRegroupement()
        Dim MontantTotal As Integer = 0
        Dim MontantVerse As Integer = 0
        For Each ligne As UltraWinGrid.UltraGridRow In grdDonateurs.Rows
            ' Reset for each donor, so an excluded donor row is overwritten with 0 rather than
            ' keeping an old total.
            MontantVerse = 0
            If ligne.Cells("Select").Value AndAlso Not ligne.IsFilteredOut Then
                For Each LigneC As UltraWinGrid.UltraGridRow In ligne.ChildBands(0).Rows
                    If Not LigneC.IsFilteredOut Then
                        MontantVerse += LigneC.Cells("Montant_Num").Value
                    End If
                Next LigneC
                MontantTotal += MontantVerse
            End If
            ligne.Cells("Montant").Value = AmountToDecimal(MontantVerse)
            ligne.Cells("Montant_Num").Value = MontantVerse
        Next
        Me.lblTotalRegroupement.Text = AmountToDecimal(MontantTotal)
        ' The button is enabled only with write access to RegroupementSoldesCompte and input that
        ' passes validation.
        Me.cmdRegrouper.Enabled = ((Autorisation.TypeAcces(Droit.RegroupementSoldesCompte) = TypeAcces.Ecriture) AndAlso IsSaisieValideRegroupement())
    End Sub

    ''' <summary>
    ''' Checks the input in order: a beneficiary is set, which its Hote_Id of -1 rules out; a target
    ''' exists for the transfer type; the total is positive; and the grid has rows. Finally, no
    ''' positive amount may be moved from the beneficiary's own account onto the account chosen as
    ''' target.
    ''' </summary>
    Private Function IsSaisieValideRegroupement() As Boolean

        ' Verif Beneficiaire
        If IdentiteBeneficiaire.Hote_Id = -1 Then Return False
        ' Verif Compte Beneficiaire
        Select Case _TypeTransfert
            Case Journal.TypeTransf.Interne
                ' For Interne, an account must be chosen in the combo.
                If Me.cboCompteBeneficiaire.Value = Nothing Then Return False
            Case Journal.TypeTransf.VersELRETRA
                ' For VersELRETRA, exactly one debt row must be selected.
                If Me.grdCreanceBeneficiaire.Selected.Rows.Count <> 1 Then Return False
        End Select

        ' Verif montant
        If CDbl(lblTotalRegroupement.Text) <= 0 Then Return False

        ' The total label is parsed with CDbl, so it must hold a number in the current culture.
        If grdDonateurs.Rows.Count = 0 Then Return False

        Dim LigneOk As Boolean = False
        For Each ligneD As UltraWinGrid.UltraGridRow In grdDonateurs.Rows
            If ligneD.Cells("Select").Value AndAlso Not ligneD.IsFilteredOut Then
                LigneOk = True
                For Each LigneC As UltraWinGrid.UltraGridRow In ligneD.ChildBands(0).Rows
                    If Not LigneC.IsFilteredOut Then
                        ' Only donor rows that are the beneficiary are tested. A visible account
                        ' equal to the target account with a positive amount blocks the transfer.
                        If ligneD.Cells("Hote_Id").Value = IdentiteBeneficiaire.Hote_Id Then
                            ' on ne peut pas virer un compte sur lui-même !
                            If LigneC.Cells("Compte_Id").Value = cboCompteBeneficiaire.Value Then
                                If LigneC.Cells("Montant_Num").Value > 0 Then Return False
                            End If
                        End If
                    End If
                Next
            End If
        Next

        Return True
    End Function

#Region "Détail"
    ''' <summary>
    ''' Remembers the current combo value, reloads the list, then restores that value if it is still
    ''' listed; otherwise it selects the first row. The list keeps accounts whose Compte_Cpt_Affect
    ''' starts with 4, whose Appli_Id is null, and which are attached to an establishment.
    ''' </summary>
    Private Sub SelectListeCompteBenef()
        Dim IndexCurItem As String = "0"

        If cboCompteBeneficiaire.Value IsNot Nothing Then IndexCurItem = CType(cboCompteBeneficiaire.Value, String)

        Cursor.Current = Curseur(Affichage.Affichage.Curseurs.Sablier)

        ' Recherche des Besoins possibles
        Dim SQL As String
        SQL = "SELECT DISTINCT TSC_Compte.Compte_Id, (TSC_Compte.Compte_Lib || ' - ' || TSC_Compte.Compte_Cpt_Affect) AS Lib, TSC_Compte.Compte_Cpt_Affect " & _
              "FROM TSC_Compte " & _
              "LEFT JOIN TSC_CptAffect ON TSC_Compte.Compte_Id = TSC_CptAffect.Compte_Id " & _
              "WHERE TSC_Compte.Compte_Cpt_Affect LIKE '4%' " & _
              "  AND TSC_Compte.Appli_Id IS Null " & _
              "  AND EXISTS (SELECT TSC_CompteEtab.Etab_Id " & _
              "              FROM TSC_CompteEtab " & _
              "              WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "
        ' With a known beneficiary who has an establishment, only that establishment is used.
        ' Otherwise the list allowed by Autorisation.GetListEtab is used.
        If IdentiteBeneficiaire.Hote_Id <> -1 AndAlso IdentiteBeneficiaire.Etab_Id <> 0 Then
            SQL &= "              AND TSC_CompteEtab.Etab_Id = " & IdentiteBeneficiaire.Etab_Id
        Else
            SQL &= "              AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        SQL &= "             ) " & _
              "ORDER BY TSC_Compte.Compte_Cpt_Affect "

        VELRELIA.Global.Controls.RempliCombo(SQL, Me.cboCompteBeneficiaire, "Compte_Id", "Lib")
        ' on repositionne la combo sur la valeur qu'eventuellemnt on avait avant
        If IndexCurItem <> "0" Then
            ' The codes are compared as strings against the saved value, so the combo is restored
            ' only on an exact match.
            For Each Item As Item In CType(cboCompteBeneficiaire.DataSource, ArrayList)
                If (Item.Code.CompareTo(IndexCurItem) = 0) Then
                    cboCompteBeneficiaire.Value = IndexCurItem
                    Exit For
                End If
            Next
        End If

        If cboCompteBeneficiaire.Value Is Nothing Then cboCompteBeneficiaire.Rows(0).Selected = True

        Cursor.Current = Curseur(Affichage.Affichage.Curseurs.Defaut)
    End Sub

#End Region

#Region "Multiple"
    ''' <summary>
    ''' Applies the RegroupementSoldesCompte rights to the Multiple tab and its buttons. Hote
    ''' buttons are set to read-only mode and the grid to edit mode. The debit and credit lists are
    ''' loaded with SelectListeCompteMultiple(0) before the two combo fills. The transfer button
    ''' starts disabled.
    ''' </summary>
    Private Sub ChargeTabPageMultiple()
        Autorisation.AccesTab(Droit.RegroupementSoldesCompte, tabTransfert.Tabs("Multiple"))
        cmdTransfererMultiple.AccesBoutons(Droit.RegroupementSoldesCompte)
        BoutonsHoteMultiple.AccesBoutons(Droit.RegroupementSoldesCompte)
        BoutonsHoteMultiple.ModeEdit = ModeEdit.Consultation
        grdMultipleHote.ModeEdit = ModeEdit.Edition
        ListCompteDebit = SelectListeCompteMultiple(0)
        ListCompteCredit = SelectListeCompteMultiple(0)
        SelectListeMultipleCompteDebit()
        SelectListeMultipleCompteCredit()
        cboMultiplePeriode.Init(Appli.TSCompta)
        InitGrilleMultiple()
        cmdTransfererMultiple.Enabled = False
    End Sub

#End Region
#End Region

End Class
