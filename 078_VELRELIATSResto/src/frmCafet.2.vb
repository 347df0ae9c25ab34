' Event handlers for the cafeteria form, plus the designer-declared controls for its edition and
' absences tabs. Selecting a tab loads its content only when the tab's Tag does not evaluate to
' True. Changes to the history period, filter, checkbox or establishment each rebuild the history
' grid through InitGridHisto. The Apply button hides after SelectHistoCafet runs and shows again
' when grdHistoResto raises Cleared. Deleting passages runs in this order: selection check,
' confirmation, IsCafetPassageSupprimable, DeleteCafetPassage, then ResetTab.
Imports System.Windows.Forms
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit

Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsLook.SuperFleche
Imports VELRELIA.ControlsLook.Validation
Imports VELRELIA.ControlsLook.BaseDonnee
Imports VELRELIA.ControlsLook.Impression

Imports Microsoft.VisualBasic.ControlChars
Imports System.Drawing.Color
Imports System.Drawing
Imports System.Data.SqlClient
Imports System.Data
Imports VELRELIA.TSCompta
Imports VELRELIA.Forms
Imports VELRELIA.DataClass
Imports VELRELIA.LecteurPortable


Partial Public Class frmCafet
    Inherits FormTS

    ''' <summary>
    ''' Declaring the controls WithEvents is what lets the Handles clauses in this class bind to
    ''' their events.
    ''' </summary>
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents tabPageEditionAbsent As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdImprimerArticleConfig As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cmdAjouterGroupe As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdSupprimerGroupe As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdEffacerTout As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdSaveBouton As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdLoadBouton As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdPlaceBouton As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents optEditionPassageValeur As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents grpEditionPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents dtEditionPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grpEditionUsage As System.Windows.Forms.GroupBox
    Friend WithEvents chkEditionUsage As VELRELIA.ControlsLook.TS_ChkUsage
    Friend WithEvents grpEditionDetail As System.Windows.Forms.GroupBox
    Friend WithEvents optEditionRecap As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents chkConfigImprimeTva As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkEditionSyntheseInclureSelf As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grpEditionSynthese As System.Windows.Forms.GroupBox
    Friend WithEvents optEditionSynthese As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents filterEditionArticle As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdAbsencesImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents optAbsencesRecap As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents triAbsences As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterAbsences As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAbsencesUsage As VELRELIA.ControlsLook.TS_ChkUsage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dtAbsencesPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents cmdAbsencesVisualiser As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grdAbsences As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents chkAbsencesInclureAbsentSelf As System.Windows.Forms.CheckBox
    Friend WithEvents chkAbsencesInclureOpp As System.Windows.Forms.CheckBox
    Friend WithEvents chkAbsencesOnlyPlateau As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents filterEditionSynthese As VELRELIA.ControlsActif.TS_Filtrer

    Private Sub frmCafet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AddHandler tabCafeteria.SelectedTabChanged, AddressOf tabCafeteria_SelectedTabChanged
    End Sub

    Private Sub tabCafeteria_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabCafeteria.SelectedTabChanged
        ' Tag is read as a loaded flag. A Tag of Nothing converts to False, so Not gives True and
        ' ChargeTabCafeteria runs; a Tag of True skips the reload.
        If Not tabCafeteria.SelectedTab.Tag Then  '10-12-2013
            ChargeTabCafeteria()
        End If
    End Sub

    ''' <summary>
    ''' The period change, the filter change and the chkHistoCafetCJ toggle below all do the same
    ''' thing: rebuild the history grid through InitGridHisto.
    ''' </summary>
    Private Sub tsPeriodeHisto_ValueChanged() Handles tsPeriodeHisto.ValueChanged
        InitGridHisto()
    End Sub

    Private Sub filterHistorique_SelectChanged() Handles filterHistorique.SelectChanged
        InitGridHisto()
    End Sub

    Private Sub chkHistoCafetCJ_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHistoCafetCJ.CheckedChanged
        InitGridHisto()
    End Sub

    Private Sub cmdHistoAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHistoAppliquer.Click
        SelectHistoCafet()
        ' The button stays hidden until grdHistoResto_Cleared shows it again.
        cmdHistoAppliquer.Visible = False
    End Sub


    Private Sub cboHistoEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboHistoEtab.RowSelected
        'affiche les bouton appropriés selon la situation

        If cboHistoEtab.Value = 0 Then
            'Debit manuel inutilisé en toutes Lieux
            cmdDebitManuelMultiple.Enabled = False
            ' A Value of 0 means all places, per the comment above, where manual debit is unused.
            ' Deletion is disabled there too.
            BoutonsHistoSupprimer.Enabled = False
        Else
            cmdDebitManuelMultiple.Enabled = True
            BoutonsHistoSupprimer.Enabled = True
            ' The buttons are enabled first, and only then is AccesBoutons called with the history
            ' write right, so AccesBoutons gets the final say for the signed-in user.
            BoutonsHistoSupprimer.AccesBoutons(VELRELIA.Global.Droit.DROIT_ECRITURE_HISTO)
        End If
        ' Both branches end by rebuilding the grid for the newly selected establishment.
        InitGridHisto()
    End Sub

#Region "Suppression d'une passage Cafet"
    'Suppression d'une passage Cafet
    Private Sub BoutonsHistoSupprimer_SupprimerClick() Handles BoutonsHistoSupprimer.SupprimerClick
        Dim Si_Supprimer As Boolean
        Dim Message As String
        ' Only rows in band index 2 count as cafeteria passages, and only the first selected row's
        ' band is checked. For example, selecting a parent row in band 0 falls through to the
        ' "select a passage" message.
        If grdHistoResto.Selected.Rows.Count > 0 AndAlso grdHistoResto.Selected.Rows(0).Band.Index = 2 Then
            'Demande la confirmation
            If grdHistoResto.Selected.Rows.Count = 1 Then
                ' For a single row, the question is built from the resource text followed by the
                ' host's Hote_Elenom and Hote_Elepre cell texts.
                Message = rmMessage.GetString(Me.Name & ".MsgBoxSuppr1CafetPassage")
                Message &= grdHistoResto.Selected.Rows(0).Cells("Hote_Elenom").Text & " "
                Message &= grdHistoResto.Selected.Rows(0).Cells("Hote_Elepre").Text & " ?"
            Else
                ' For several rows, the resource's [NBCAFET] placeholder is replaced by the
                ' selection count. For example, three selected rows insert "3".
                Message = rmMessage.GetString(Me.Name & ".MsgBoxSupprNCafetPassage").Replace("[NBCAFET]", grdHistoResto.Selected.Rows.Count.ToString())
            End If

            ' Only a Yes answer sets Si_Supprimer; No leaves it False and nothing is deleted.
            Si_Supprimer = (MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes)
            'Supprime la cafeteria
            If Si_Supprimer Then
                ' Deletability is checked only after the user confirms. When it fails, the refusal
                ' message is shown, and that message's resource key refers to invoicing.
                If IsCafetPassageSupprimable() Then
                    DeleteCafetPassage()
                    ' ResetTab runs only after a successful DeleteCafetPassage, so the tab is
                    ' refreshed without the removed passages.
                    ResetTab()
                Else
                    MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSupprCafetPassageImpossibleFacture"), Application.ProductName, MessageBoxButtons.OK)
                End If
            End If
        Else
            ' Reached when nothing is selected or the first selected row is not in band 2.
            MessageBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxSelectCafetPassage"), Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Clearing the history grid brings the Apply button back, so the user can run SelectHistoCafet
    ''' again.
    ''' </summary>
    Private Sub grdHistoResto_Cleared() Handles grdHistoResto.Cleared
        '21 nov.2011
        cmdHistoAppliquer.Visible = True
    End Sub

End Class
