Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports VELRELIA.ControlsLook
Imports VELRELIA.Graphisme
Imports VELRELIA.Forms
Imports VELRELIA.Validation
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.Global
Imports VELRELIA.Environnement
Imports VELRELIA.DateTime
Imports VELRELIA.Database
Imports VELRELIA.Ressources
Imports VELRELIA.Edition
Imports VELRELIA.TSEtiquette
Imports VELRELIA.Message
Imports VELRELIA.IO
Imports VELRELIA.DataClass
Imports VELRELIA.TSAnnexe
Imports VELRELIA.TSMaintenance

Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

#Region "-------------------------------------------- RELANCES --------------------------------------------"

    Private Sub cmdEditerRelance2Talon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRelance2Talon.Click
        ' Only a selection greater than 0 opens a template. The same rule holds for the other
        ' template buttons.
        If cboEditionRelance2Talon.Value > 0 Then Me.EditerRtf(CInt(cboEditionRelance2Talon.Value))
    End Sub

    Private Sub cmdEditerRelance3Bas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRelance3Bas.Click
        If cboEditionRelance3Bas.Value > 0 Then Me.EditerRtf(CInt(cboEditionRelance3Bas.Value))
    End Sub

    Private Sub cmdEditerRelance3Talon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerRelance3Talon.Click
        If cboEditionRelance3Talon.Value > 0 Then Me.EditerRtf(CInt(cboEditionRelance3Talon.Value))
    End Sub

#End Region

#Region "-------------------------------------------- FACTURES --------------------------------------------"

    Private Sub cmdEditerVisa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerFacture.Click
        If cboEditionFacture.Value > 0 Then Me.EditerRtf(CInt(cboEditionFacture.Value))
    End Sub

#End Region

#Region "-------------------------------------------- APPEL DE PAIEMENT --------------------------------------------"

    Private Sub cmdEditerAppelPmtTalon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAppelPmtTalon.Click
        If cboEditionAppelPmtTalon.Value > 0 Then Me.EditerRtf(CInt(cboEditionAppelPmtTalon.Value))
    End Sub

    Private Sub cmdEditerAppelPmtBas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAppelPmtBas.Click
        If cboEditionAppelPmtBas.Value > 0 Then Me.EditerRtf(CInt(cboEditionAppelPmtBas.Value))
    End Sub

    Private Sub cmdEditerAppelPmtHaut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerAppelPmtHaut.Click
        If cboEditionAppelPmtHaut.Value > 0 Then Me.EditerRtf(CInt(cboEditionAppelPmtHaut.Value))
    End Sub

#End Region

#Region "-------------------------------------------- DEMANDE DE RIB --------------------------------------------"

    Private Sub cmdEditerDemandeRIB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEditerDemandeRIB.Click
        Dim RtfFileName As String
        Dim EDITEURRTF As String
        Try
            EDITEURRTF = ConfigTS.Value("sCheminLocal", "C:\VELRELIA") & "\Bin\EditeurRTF.exe" ' Chemin de l'éditeur RTF

            ' The bank-details request template is not chosen from a combo. It is always the file
            ' named after cINT_RIB in EditionDir.
            RtfFileName = EditionDir & "\" & CStr(cINT_RIB) & ".rtf"

            File.OpenRTF(EDITEURRTF, RtfFileName)
        Catch ex As Exception
            ' Any exception is only shown to the user, and the form stays open.
            msgBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "FONCTIONs"

#Region "---------------------------------------- GERER LES HANDLERS CHANGED DANS ELRETRA ----------------------------------------"

    ''' <summary>Gérer l'ajout et la suppression des handlers changed des contrôles de collecte de la créance par l'utilisateur dans ELRETRA</summary>
    Private Sub InitHandler(ByVal Add As Boolean)
        ' The Remove branch must list exactly the same pairs as the Add branch. A handler added
        ' twice fires twice, and removing one that was never added does nothing. The Z, A and B
        ' separate-payment checkboxes refresh the before-RP total and C and D the after-RP total,
        ' matching which rates each method computes.
        If Add Then
            AddHandler cboTri.TriChanged, AddressOf cboTri_TriChanged

            AddHandler tabHote.SelectedTabChanged, AddressOf tabHote_SelectedTabChanged
            AddHandler tabGeneral.SelectedTabChanged, AddressOf tabGeneral_SelectedTabChanged
            AddHandler tabConfiguration.SelectedTabChanged, AddressOf tabConfiguration_SelectedTabChanged

            AddHandler cboSubventionTauxZ.ValueChanged, AddressOf cboSubventionTaux_ValueChanged
            AddHandler cboSubventionTauxA.ValueChanged, AddressOf cboSubventionTaux_ValueChanged
            AddHandler cboSubventionTauxB.ValueChanged, AddressOf cboSubventionTaux_ValueChanged
            AddHandler cboSubventionTauxC.ValueChanged, AddressOf cboSubventionTaux_ValueChanged
            AddHandler cboSubventionTauxD.ValueChanged, AddressOf cboSubventionTaux_ValueChanged

            AddHandler cboSubventionTauxZMotif.Validated, AddressOf cboSubventionTauxMotif_Validated
            AddHandler cboSubventionTauxAMotif.Validated, AddressOf cboSubventionTauxMotif_Validated
            AddHandler cboSubventionTauxBMotif.Validated, AddressOf cboSubventionTauxMotif_Validated
            AddHandler cboSubventionTauxCMotif.Validated, AddressOf cboSubventionTauxMotif_Validated
            AddHandler cboSubventionTauxDMotif.Validated, AddressOf cboSubventionTauxMotif_Validated

            AddHandler txtMontantCreance.ValueChanged, AddressOf ActualiserTotalForfait
            AddHandler txtSubventionTauxZ.ValueChanged, AddressOf txtSubventionTaux_ValueChanged
            AddHandler txtSubventionTauxA.ValueChanged, AddressOf txtSubventionTaux_ValueChanged
            AddHandler txtSubventionTauxB.ValueChanged, AddressOf txtSubventionTaux_ValueChanged
            AddHandler txtSubventionTauxC.ValueChanged, AddressOf txtSubventionTaux_ValueChanged
            AddHandler txtSubventionTauxD.ValueChanged, AddressOf txtSubventionTaux_ValueChanged

            AddHandler chkSubventionTauxZPaiementSepare.CheckedChanged, AddressOf ActualiserTotalSubventionAvantRP
            AddHandler chkSubventionTauxAPaiementSepare.CheckedChanged, AddressOf ActualiserTotalSubventionAvantRP
            AddHandler chkSubventionTauxBPaiementSepare.CheckedChanged, AddressOf ActualiserTotalSubventionAvantRP
            AddHandler chkSubventionTauxCPaiementSepare.CheckedChanged, AddressOf ActualiserTotalSubventionApresRP
            AddHandler chkSubventionTauxDPaiementSepare.CheckedChanged, AddressOf ActualiserTotalSubventionApresRP

            AddHandler txtRappelSubvention.ValueChanged, AddressOf ActualiserTotalRappelBourseEtSubventions

        Else
            RemoveHandler cboTri.TriChanged, AddressOf cboTri_TriChanged

            RemoveHandler tabHote.SelectedTabChanged, AddressOf tabHote_SelectedTabChanged
            RemoveHandler tabGeneral.SelectedTabChanged, AddressOf tabGeneral_SelectedTabChanged
            RemoveHandler tabConfiguration.SelectedTabChanged, AddressOf tabConfiguration_SelectedTabChanged

            RemoveHandler cboSubventionTauxZ.ValueChanged, AddressOf cboSubventionTaux_ValueChanged
            RemoveHandler cboSubventionTauxA.ValueChanged, AddressOf cboSubventionTaux_ValueChanged
            RemoveHandler cboSubventionTauxB.ValueChanged, AddressOf cboSubventionTaux_ValueChanged
            RemoveHandler cboSubventionTauxC.ValueChanged, AddressOf cboSubventionTaux_ValueChanged
            RemoveHandler cboSubventionTauxD.ValueChanged, AddressOf cboSubventionTaux_ValueChanged

            RemoveHandler cboSubventionTauxZMotif.Validated, AddressOf cboSubventionTauxMotif_Validated
            RemoveHandler cboSubventionTauxAMotif.Validated, AddressOf cboSubventionTauxMotif_Validated
            RemoveHandler cboSubventionTauxBMotif.Validated, AddressOf cboSubventionTauxMotif_Validated
            RemoveHandler cboSubventionTauxCMotif.Validated, AddressOf cboSubventionTauxMotif_Validated
            RemoveHandler cboSubventionTauxDMotif.Validated, AddressOf cboSubventionTauxMotif_Validated

            RemoveHandler txtMontantCreance.ValueChanged, AddressOf ActualiserTotalForfait
            RemoveHandler txtSubventionTauxZ.ValueChanged, AddressOf txtSubventionTaux_ValueChanged
            RemoveHandler txtSubventionTauxA.ValueChanged, AddressOf txtSubventionTaux_ValueChanged
            RemoveHandler txtSubventionTauxB.ValueChanged, AddressOf txtSubventionTaux_ValueChanged
            RemoveHandler txtSubventionTauxC.ValueChanged, AddressOf txtSubventionTaux_ValueChanged
            RemoveHandler txtSubventionTauxD.ValueChanged, AddressOf txtSubventionTaux_ValueChanged

            RemoveHandler chkSubventionTauxZPaiementSepare.CheckedChanged, AddressOf ActualiserTotalSubventionAvantRP
            RemoveHandler chkSubventionTauxAPaiementSepare.CheckedChanged, AddressOf ActualiserTotalSubventionAvantRP
            RemoveHandler chkSubventionTauxBPaiementSepare.CheckedChanged, AddressOf ActualiserTotalSubventionAvantRP
            RemoveHandler chkSubventionTauxCPaiementSepare.CheckedChanged, AddressOf ActualiserTotalSubventionApresRP
            RemoveHandler chkSubventionTauxDPaiementSepare.CheckedChanged, AddressOf ActualiserTotalSubventionApresRP

            RemoveHandler txtRappelSubvention.ValueChanged, AddressOf ActualiserTotalRappelBourseEtSubventions
        End If
    End Sub

#End Region

#Region "---------------------------------------- RecalculerCreance ----------------------------------------"

    Private Sub RazCreance()

        txtNbJourCreance.Value = 0
        txtMontantCreance.Value = 0
        ' ActualiserTotalForfait reads the _Num field, so resetting only the displayed value would
        ' keep the old amount in the total.
        txtMontantCreance_Num = 0

        grdRemiseOrdre.Clear()
        ' Retrait de tous les onglets créés excepté le premier
        Dim i As Integer
        ' The upper bound is fixed when the loop starts, and each pass removes whatever now sits
        ' at index 1. All tabs but the first go, and Count ends at 1. Removing Tabs(i) instead
        ' would skip every other tab.
        For i = 1 To tabRemiseOrdre.Tabs.Count - 1
            tabRemiseOrdre.Tabs.Remove(tabRemiseOrdre.Tabs(1))
        Next
        ' Annulation du solde des subventions variables
        grdSubvention.Clear()
        ' Init du compteur de qualité dans les corrections
        NbOngletQualite = 1

        txtMontantRemiseVariable_Num = 0
        txtTotalRemiseVariable_Num = 0
        txtMontantRemiseVariable.Value = 0

        txtRappelForfait.Value = 0
        txtRappelForfaitMotif.Text = 0
        txtRappelRemiseOrdre.Value = 0
        txtRappelRemiseOrdreMotif.Text = 0
        txtRappelRemiseVariable.Value = 0
        txtRappelRemiseVariableMotif.Text = 0
        txtRappelBourse.Value = 0
        txtRappelBourseMotif.Text = 0
        txtRappelSubvention.Value = 0

        ' Forfait and remise d'ordre are refreshed before the subvention totals because both feed
        ' the gap. Each ActualiserTotal also chains to the next one unless
        ' NePasEnchainerLesActualiser is set, so some totals are recomputed more than once here.
        ActualiserTotalForfait()
        ActualiserTotalRemiseOrdre()
        ActualiserTotalBourse()
        ActualiserTotalSubventionAvantRP()
        ActualiserTotalRappelConstatation(Nothing, Nothing)
        ActualiserTotalRappelBourseEtSubventions(Nothing, Nothing)
        ActualiserTotalRappel()
        ActualiserMontantRemiseVariable()
        ActualiserTotalSubventionApresRP(Nothing, Nothing)

        ' Total des écritures dans le journal
        Call ActualiserTotalJournal()

        ' Total des soldes autre créances
        ActualiserTotalPeriode()
    End Sub

    ''' <summary>Calculer le solde de chacune des autres créances de l'hote, cloturées ou non, car il faut prendre en compte le solde au début de la période</summary>
    ''' <param name="HoteId">Id de l'hôte pour lequel on va calculer les soldes de ses créances, cloturées ou non</param>
    ''' <param name="PeriodeId_Exclue">Id de la période à exclure du calcul</param>
    ''' <remarks></remarks>
    Private Function CalculSoldeAutresCreances(ByVal HoteId As Double, ByVal PeriodeId_Exclue As Integer) As Integer
        Dim sSQL As String = String.Empty
        Dim drSoldeCreance As New DataSet
        Dim SoldeCreanceTotal As Integer = 0

        'Recherche du solde de la créance (Differe de TS_Period)
        sSQL = "  SELECT J.Hote_Id, "
        ' The balance is credit minus debit, with a missing amount counted as 0. For example,
        ' credits of 1500 and debits of 2000 give -500. Only entries on the creance, past creance,
        ' contentieux and advance-type accounts are summed.
        sSQL = sSQL & " SUM( COALESCE(J.Journal_Mnt_Credit,0) - COALESCE(J.Journal_Mnt_Debit,0) ) As SoldeGlobal_Num "
        sSQL = sSQL & " FROM ELRETRA_Creance AS Cr"
        sSQL = sSQL & " INNER JOIN ELRETRA_EtabConfig AS EC ON EC.Etab_Id = Cr.Etab_Id"
        sSQL = sSQL & " INNER JOIN TSC_JournalCreance AS JC ON JC.Creance_Id = Cr.Creance_Id"
        sSQL = sSQL & " INNER JOIN TSC_Journal AS J ON J.Journal_Id = JC.Journal_Id"
        sSQL = sSQL & " WHERE	(  J.Compte_Id = EC.EtabConfig_CompteCreance"
        sSQL = sSQL & " 	    OR J.Compte_Id = EC.EtabConfig_CompteCreancePassee"
        sSQL = sSQL & " 	    OR J.Compte_Id = EC.EtabConfig_CompteContentieux"
        sSQL = sSQL & " 	    OR J.Compte_Id IN (SELECT ELRETRA_TypeAvance.Compte_Id FROM ELRETRA_TypeAvance)"
        sSQL = sSQL & " 	    )"
        sSQL = sSQL & " AND Cr.Hote_Id = " & HoteId
        ' The excluded period's entries are left out, so only the other periods' balances are
        ' summed.
        sSQL = sSQL & " AND Cr.Periode_Id <> " & PeriodeId_Exclue
        sSQL = sSQL & " AND Cr.Etab_Id IN (" & GetListEtab() & ") "
        ' With a single hôte filtered, grouping by Hote_Id yields at most one row.
        sSQL = sSQL & " GROUP BY J.Hote_Id"

        If Not (BDD.ExecuteSelect(sSQL, "SoldeCreance", drSoldeCreance)) Then
            ' Si on a eu une erreur SQL
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' An SQL error is shown to the user and returns 0, the same result as a hôte with no
            ' other balance.
            Return 0
        Else
            ' No matching entries means no row, so the balance stays 0.
            If drSoldeCreance.Tables(0).Rows.Count > 0 Then
                SoldeCreanceTotal = drSoldeCreance.Tables(0).Rows(0).Item("SoldeGlobal_Num")
            End If
        End If

        Return SoldeCreanceTotal
    End Function

    ''' <summary>Recalculer tous les calculs suivant la qualité non redressée par rapport aux éléments de la créance au début du mois</summary>
    Private Function RecalculerTouteLaCreance() As Boolean
        Dim bReturn As Boolean = False
        Dim LockNum As Integer = -1

        Try
            ' Acquisition du verrou en dure 4 heures
            LockNum = GererBlocage1Creance(Creance.Creance_Id, "Recalcul des montants des forfaits à barème et des aides variables", True)
            ' -1 means the lock was not acquired, so nothing is read or changed.
            If LockNum = -1 Then Exit Try

            ' The closed-period check runs under the lock, so it holds for the whole update.
            If IsPeriodeCloturee(Creance.Creance_Id) Then
                msgBox.Show("Cette période est cloturée. Impossible de modifier la créance", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Try
            End If
            ' Pas de contrôle de validation car on écrit pas un acompte proprement dit dans la compta, on croise uniquement des créances
            ' Indiquer que la créance de cette période est actuellement en cours de mise à'à jour

            If Not (Creance.BeginUpdateCreance()) Then
                ' If the creance cannot be marked as being updated, it stops before any amount is
                ' written. Any later Exit Try skips EndUpdateCreance, but the lock is still
                ' released below.
                Exit Try
            End If

            ' --------------------------------------------------------------------------------------------------------------------------------------
            ' 1) Tri des subventions variables à barème qui n'ont pas encore de montant attribué, par montant de forfait à barème du plus élevé au plus petit
            Dim SubventionVarIds As String = Creance.GetIdsSubventionVarNonAttribuees()
            Dim SubventionMotifId As Integer = GetIdSubventionMotif("")
            ' --------------------------------------------------------------------------------------------------------------------------------------
            ' 2) Calcule du montant de la subvention variable à barème non nul
            If SubventionVarIds.Length > 0 Then
                Dim SubventionMnt As Integer
                Dim SubventionVarIdString As String
                Dim SubventionVarId As Integer
                ' The ids arrive as a comma-separated list. A non-numeric entry makes CInt throw,
                ' which the Catch reports. An empty list never reaches here because of the Length
                ' test.
                For Each SubventionVarIdString In SubventionVarIds.Split(New Char() {","c})
                    SubventionVarId = CInt(SubventionVarIdString.Trim)
                    SubventionMnt = CalculerMntSubventionVar(Creance.Creance_Id, SubventionVarId, Nothing)
                    ' A negative amount signals a failed calculation and aborts the whole
                    ' recalculation. Zero means there is nothing to apply.
                    If SubventionMnt < 0 Then Exit Try

                    '------------------------------------------------------------------------------------------------------------------------------------
                    'Maj du montant de la subvention si on en a trouvé une nouvelle
                    If SubventionMnt > 0 AndAlso Not AppliquerSubventionMontant(Creance.Creance_Id, _Hote_Id, CInt(cboFiltrePeriode.Value), _
                                                                                SubventionVarId, SubventionMotifId, SubventionMnt, _
                                                                                txtEleNom.Text, txtElePre.Text) Then
                        Exit Try
                    End If

                Next
            End If

            ' --------------------------------------------------------------------------------------------------------------------------------------
            ' 5) Recherche de la date d'arrêt de l'élève sur l'établissement dans l'année scolaire
            If Not (RecalculerCreance(_Hote_Id, CInt(cboFiltrePeriode.Value))) Then Exit Try

            ' bReturn becomes True only once EndUpdateCreance has succeeded.
            If Not (Creance.EndUpdateCreance()) Then Exit Try
            bReturn = True
        Catch ex As Exception
            msgBox.Show("Erreur du recalcul du montant des éventuels forfaits à barème et aides variables déjà attribués." & vbCrLf & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' On libére tous les verrous en place car on a quitté l'application
        If Not (DebloquerCreance(LockNum, True)) Then Return False

        ' A failed unlock makes the function return False even when the recalculation itself
        ' succeeded.
        Return bReturn
    End Function

#End Region

#Region "---------------------------------------- RecalculerSubventionVar ----------------------------------------"

    ''' <summary>Recalculer le montant de la subventionVar de l'élève si une modification sur la qualité de l'élève est intervenue</summary>
    Private Function RecalculerMontantSubventionVar(ByVal bQueCellesATranchesBaseesSurBareme As Boolean) As Boolean
        Dim bReturn As Boolean = False
        Dim LockNum As Integer = -1

        Try
            ' Acquisition du verrou en dure 4 heures
            LockNum = GererBlocage1Creance(Creance.Creance_Id, "Recalcul des montants des aides variables", True)
            If LockNum = -1 Then Exit Try

            If IsPeriodeCloturee(Creance.Creance_Id) Then
                msgBox.Show("Cette période est cloturée. Impossible de modifier la créance", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Try
            End If
            ' Pas de contrôle de validation car on écrit pas un acompte proprement dit dans la compta, on croise uniquement des créances
            ' Indiquer que la créance de cette période est actuellement en cours de mise à'à jour

            If Not (Creance.BeginUpdateCreance()) Then Exit Try

            ' Reparcourir toutes les lignes d'aides déjà calculées et appliquées pour savoir celles qu'on doit recalculer et donc recalculer
            If Not (Creance.RecalculerSubventionVar(bQueCellesATranchesBaseesSurBareme)) Then Exit Try

            If Not (Creance.EndUpdateCreance()) Then Exit Try
            bReturn = True
        Catch ex As Exception
            msgBox.Show("Erreur du recalcul du montant des éventuelles aides variables déjà attribuées." & vbCrLf & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' On libére tous les verrous en place car on a quitté l'application
        If Not (DebloquerCreance(LockNum, True)) Then Return False

        Return bReturn
    End Function

#End Region

#Region "---------------------------------------- ActualiserTotal ----------------------------------------"

    Private Function HasSubventionVariable(ByVal bOnlyCellesSansExcedent As Boolean) As Boolean
        Dim i As Integer
        ' When ModeEdit is nonzero, the last grid row is not examined. IIf evaluates both bounds.
        ' On an empty grid the bound is negative, the loop does not run and the result is False.
        For i = 0 To IIf(grdSubvention.ModeEdit = 0, grdSubvention.Rows.Count - 1, grdSubvention.Rows.Count - 2)
            ' Rows without a SubventionVar_Id are not variable subventions and are skipped.
            If Not (IsDBNull(grdSubvention.Rows(i).Cells("SubventionVar_Id").Value)) Then
                ' When bOnlyCellesSansExcedent is False, any variable row is enough, and OrElse
                ' skips the excess check.
                If Not (bOnlyCellesSansExcedent) OrElse IsSubventionVariableSansExcedent(CInt(grdSubvention.Rows(i).Cells("SubventionVar_Id").Value)) Then
                    Return True
                End If
            End If
        Next

        Return False
    End Function

    Private Sub ActualiserTotalForfait(Optional ByVal sender As Object = Nothing, Optional ByVal e As System.EventArgs = Nothing)

        ' Total autres forfaits
        Dim ForfaitCorrection As TS_HoteTabQualiteCorrection
        Dim i As Integer

        ' The main creance amount is the base. The loop from index 1 adds only visible correction
        ' tabs, so a hidden tab drops out of the total.
        txtTotalForfait_Num = txtMontantCreance_Num

        For i = 1 To tabRemiseOrdre.Tabs.Count - 1
            ' The first control of every tab after the first must be a
            ' TS_HoteTabQualiteCorrection, or CType throws.
            ForfaitCorrection = CType(tabRemiseOrdre.Tabs(i).TabPage.Controls(0), TS_HoteTabQualiteCorrection)
            If (tabRemiseOrdre.Tabs(i).Visible) Then
                txtTotalForfait_Num += ForfaitCorrection.MontantForfait
            End If
        Next

        ' Total forfait
        txtTotalForfait.Value = AmountToDecimal(txtTotalForfait_Num)
        ' Idem ActualiserTotalSubventionAvantRP
        If Not (NePasEnchainerLesActualiser) Then Call ActualiserTotalSubventionAvantRP()
    End Sub

    Private Sub ActualiserTotalRemiseOrdre(Optional ByVal sender As System.Object = Nothing, Optional ByVal e As System.EventArgs = Nothing)
        Dim RemiseOrdreCorrection As TS_HoteTabQualiteCorrection
        Dim i As Integer

        ' Total Remise de principe
        txtTotalRemiseOrdre_Num = GetMontantTotalRemiseOrdre()

        ' Total autres remises de principe
        ' On ne parcourt pas le premier onglet car il est toujours affiché et c'est dans les écran des autres onglets qu'on agrégé la remise d'ordre de ce premier onglet
        For i = 1 To tabRemiseOrdre.Tabs.Count - 1
            ' As in ActualiserTotalForfait, each tab past the first must hold a
            ' TS_HoteTabQualiteCorrection as its first control. Hidden tabs are not added.
            RemiseOrdreCorrection = CType(tabRemiseOrdre.Tabs(i).TabPage.Controls(0), TS_HoteTabQualiteCorrection)
            If (tabRemiseOrdre.Tabs(i).Visible) Then
                txtTotalRemiseOrdre_Num += RemiseOrdreCorrection.MontantTotalRemiseOrdre
            End If
        Next

        txtTotalRemiseOrdre.Value = AmountToDecimal(txtTotalRemiseOrdre_Num)
        ' Idem ActualiserTotalSubventionAvantRP
        If Not (NePasEnchainerLesActualiser) Then Call ActualiserTotalSubventionAvantRP()
    End Sub

    Private Sub ActualiserTotalBourse(Optional ByVal sender As Object = Nothing, Optional ByVal e As System.EventArgs = Nothing)
        ' The bourse goes either into the total, where it reduces the gap for A and B, or into the
        ' separate total, never both.
        If chkBoursePaiementSepare.Checked Then
            txtTotalBourse_Num = 0
            txtTotalBourseSepare_Num = txtBourseMontant_Num
        Else
            txtTotalBourse_Num = txtBourseMontant_Num
            txtTotalBourseSepare_Num = 0
        End If

        txtTotalBourse.Value = AmountToDecimal(txtTotalBourse_Num)

        ' Puisque c'est à l'intérieur de cette fonction que se trouve la remise automatique éventuelle suivant le mode de saisie,
        ' il faut enchainer la mise à'à jour du total des remises éventuelles à faire pour remettre à'à jour le fossé au cas où
        ' l'action ci-dessus est modifié
        If Not (NePasEnchainerLesActualiser) Then Call ActualiserTotalSubventionAvantRP()
    End Sub

    ''' <summary>
    ''' Déterminer le plein droit automatique suivant les montants de réduction de l'hote et la valeur qui est dans le fossé.
    ''' Plein droit = (Forfait + RO + autres forfaits) - (RO + autres RO + Bourses)
    ''' Idem Schoolmate:GetMontantTotalSubventionAvantRP()
    ''' </summary>
    Private Sub ActualiserTotalSubventionAvantRP(Optional ByVal sender As Object = Nothing, Optional ByVal e As System.EventArgs = Nothing)
        Dim Fosse, TotalSubvRP As Integer

        VerifierMntSubventionVar(False)

        ' The gap starts as total forfait minus total remise d'ordre and shrinks after each rate,
        ' so Z, A and B always apply in that order. Example with forfait 100000 and remise 20000:
        ' the gap is 80000, and Z at 10% gives 8000. With a bourse of 30000 the gap falls to
        ' 42000, and A at 50% gives 21000. Grid rows of 5000 leave 16000, and B at 25% gives 4000,
        ' for a total of 38000.
        Fosse = txtTotalForfait_Num - txtTotalRemiseOrdre_Num

        ' Montant du pourcentage P1
        txtSubventionTauxZMnt_Num = 0
        If cboSubventionTauxZ.Value <> -1 AndAlso Not (chkSubventionTauxZPaiementSepare.Checked) Then
            ' A gap of zero or below gives 0 rather than a negative amount. A combo value of -1
            ' means no rate is chosen. A rate paid separately is left out entirely.
            txtSubventionTauxZMnt_Num = AmountToInteger(IIf(Fosse > 0, AmountToDecimal(Fosse) * AmountToDecimal(txtSubventionTauxZ_Num) / 100, 0))
        End If
        ' Fossée utilisée pour le prochain pourcentage
        Fosse -= (txtSubventionTauxZMnt_Num + txtTotalBourse_Num)

        ' Montant du pourcentage P2
        txtSubventionTauxAMnt_Num = 0
        If cboSubventionTauxA.Value <> -1 AndAlso Not (chkSubventionTauxAPaiementSepare.Checked) Then
            txtSubventionTauxAMnt_Num = AmountToInteger(IIf(Fosse > 0, AmountToDecimal(Fosse) * AmountToDecimal(txtSubventionTauxA_Num) / 100, 0))
        End If

        ' Total des subventions à appliquer indépendamment de l'option de paiement spéparé défini pour chaque subvention
        Dim LigneSubvention As UltraGridRow
        TotalSubvRP = 0
        For Each LigneSubvention In grdSubvention.Rows
            ' Only rows flagged before RP and not paid separately are counted. A null before-RP
            ' flag counts as not flagged.
            If Not (IsDBNull(LigneSubvention.Cells("SubventionAttrib_Avant_RP").Value)) AndAlso CBool(LigneSubvention.Cells("SubventionAttrib_Avant_RP").Value) AndAlso Not LigneSubvention.Cells("SubventionAttrib_Paiement_Separe").Value Then
                TotalSubvRP += LigneSubvention.Cells("SubventionAttrib_Mnt").Value
            End If
        Next

        ' Fossée utilisée pour le prochain pourcentage
        Fosse -= (txtSubventionTauxAMnt_Num + TotalSubvRP)

        ' Montant du pourcentage P3
        txtSubventionTauxBMnt_Num = 0
        If cboSubventionTauxB.Value <> -1 AndAlso Not (chkSubventionTauxBPaiementSepare.Checked) Then
            txtSubventionTauxBMnt_Num = AmountToInteger(IIf(Fosse > 0, AmountToDecimal(Fosse) * AmountToDecimal(txtSubventionTauxB_Num) / 100, 0))
        End If

        ' Total des remises à faire
        txtTotalSubventionAvantRP_Num = txtSubventionTauxZMnt_Num + txtSubventionTauxAMnt_Num + TotalSubvRP + txtSubventionTauxBMnt_Num
        ' Affichage des remises à faire avant rappel
        txtSubventionTauxZMnt.Value = AmountToDecimal(txtSubventionTauxZMnt_Num)
        txtSubventionTauxAMnt.Value = AmountToDecimal(txtSubventionTauxAMnt_Num)
        txtSubventionTauxBMnt.Value = AmountToDecimal(txtSubventionTauxBMnt_Num)
        txtTotalSubventionAvantRP.Value = AmountToDecimal(txtTotalSubventionAvantRP_Num)

        ' Puisque c'est à l'intérieur de cette fonction que se trouve la remise automatique éventuelle suivant le mode de saisie,
        ' il faut enchainer la mise à'à jour du total des remises éventuelles à faire pour remettre à'à jour le fossé au cas où
        ' l'action ci-dessus est modifié
        If Not (NePasEnchainerLesActualiser) Then Call ActualiserMontantRemiseVariable()
    End Sub

#End Region

#End Region

End Class
