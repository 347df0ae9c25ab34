' Declares the controls of a Windows Forms screen derived from VELRELIA.Forms.FormTS, along with a
' private integer and a private string constant. The screen is organised as tab controls whose
' pages hold grids, check boxes, text and masked editors, labels and button bars. Grids are mostly
' declared next to a TS_BoutonsEditDetail bar with a matching suffix, such as Caisse, Famille,
' SousFamille and Article. Every control is declared WithEvents, so any method of the class can
' attach to its events through a Handles clause, and Friend, so code in the same assembly can
' reach it.
Option Explicit On 
Option Strict Off

Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook

Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

    'Déclaration des Resources Manager

    Private Config_Id As Integer
    ''' <summary>
    ''' As a Const, this text is fixed at compile time and shared by every instance of the form, and
    ''' it cannot be changed at run time.
    ''' </summary>
    Private Const ENTETE_LISTE_HOTE As String = "LISTE_HOTE_EFFECTIF_BORDEREAU_ELRETRA__"



#Region " Code généré par le Concepteur Windows Form "
    ''' <summary>
    ''' Non-visual components added here are disposed together when the container itself is
    ''' disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Shared controls pages hold controls that appear on every tab of their UltraTabControl,
    ''' rather than on a single page.
    ''' </summary>
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabSharedControlsPage3 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage

    ''' <summary>
    ''' An Infragistics UltraTabControl whose pages include the UltraTabPageControl fields declared
    ''' just below it.
    ''' </summary>
    Friend WithEvents tabEdition As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageEditionGestionFinance As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents tabPageEditionConstat As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents tabPageEditionBourSubvRap As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    ''' <summary>
    ''' Each UltraTabPageControl is the client area of one tab and hosts the controls shown when
    ''' that tab is selected.
    ''' </summary>
    Friend WithEvents tabPageELRETRAEdition As Infragistics.Win.UltraWinTabControl.UltraTabPageControl

    Friend WithEvents tabPageCafeteriaArticle As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageCafeteriaBoutons As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageELRETRAConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    ''' <summary>
    ''' Unlike the other tab controls in this form, this one uses the VELRELIA.ControlsLook
    ''' TS_TabControl type instead of the Infragistics tab control directly.
    ''' </summary>
    Friend WithEvents tabELRETRA As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents tabPageConfigurationCaisse As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreConfigurationCaisse As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageConfigurationTicket As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreConfigurationTicket As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageConfigurationFamille As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreConfigurationFamille As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreEdition As System.Windows.Forms.Label
    Friend WithEvents lblTitreArticles As System.Windows.Forms.Label
    Friend WithEvents lblTitreBouton As System.Windows.Forms.Label

    ''' <summary>
    ''' A nested tab control whose configuration pages are declared above as
    ''' tabPageConfigurationCaisse, tabPageConfigurationTicket and tabPageConfigurationFamille.
    ''' </summary>
    Friend WithEvents tabConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents lblTitreConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsCaisse As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    ''' <summary>
    ''' A TS_Grid paired by name with the BoutonsCaisse edit and detail button bar declared just
    ''' above it.
    ''' </summary>
    Friend WithEvents grdCaisse As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsConfig As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreEtab As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    ''' <summary>
    ''' These UltraCheckEditor values are Boolean states that can be read through their Checked
    ''' property.
    ''' </summary>
    Friend WithEvents chkConfigDataHote As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkConfigCoupeTotal As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkConfigDataEtab As Infragistics.Win.UltraWinEditors.UltraCheckEditor


    ''' <summary>
    ''' The header and footer texts (Entete and Pied) are free-text UltraTextEditors, whereas the
    ''' ticket and statement numbers further down use masked editors.
    ''' </summary>
    Friend WithEvents txtConfigEntete As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreConfigEntete As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreConfigNumReleve As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreNumTicket As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtConfigPied As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreConfigPied As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlConfigurationTicket As System.Windows.Forms.Panel
    Friend WithEvents BoutonsSousFamille As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdSousFamille As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdFamille As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsFamille As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents BoutonsArticle As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdArticle As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpApercu As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' UltraMaskedEdit accepts only input that fits its configured input mask.
    ''' </summary>
    Friend WithEvents txtConfigNumTicket As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtConfigNumReleve As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents tabEcrans As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage4 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageEcran1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    ''' <summary>
    ''' UltraCombo shows its drop-down list as an UltraWinGrid.
    ''' </summary>
    Friend WithEvents cboCaisse As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdSupprimerGroupe As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdAjouterGroupe As Infragistics.Win.Misc.UltraButton
    ''' <summary>
    ''' The group control, the single preview button and the add, delete and clear-all buttons
    ''' around it are all declared together.
    ''' </summary>
    Friend WithEvents GroupeBoutons As VELRELIA.ControlsLook.TS_BoutonCafetGroupe
    Friend WithEvents BoutonCafetApercu As VELRELIA.ControlsLook.TS_BoutonCafet
    Friend WithEvents cmdEffacerTout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtModifTextOnglet As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmdHistoAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpPeriodeHisto As System.Windows.Forms.GroupBox
    Friend WithEvents cmdRegenererDiskTransfert As System.Windows.Forms.Button
    ''' <summary>
    ''' A matching Oui and Non pair of check editors, each of which can be checked independently
    ''' unless handler code keeps them exclusive.
    ''' </summary>
    Friend WithEvents chkAvisDetailleDerniereConstatNon As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAvisDetailleDerniereConstatOui As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel19 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkAvisDetailleCacherJoursForfait As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents grpAvisDetailleOptions As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdListeHoteEffectifBordereauELRETRA As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkUseSubventionVar As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents pnlConfig As System.Windows.Forms.Panel
    Friend WithEvents chkUseForfaitBareme As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAvisDetailleELIOR As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    ''' <summary>
    ''' A VELRELIA TS_ComboTri control, kept separate from the Infragistics editors.
    ''' </summary>
    Friend WithEvents triEditionControleCoherence As VELRELIA.ControlsLook.TS_ComboTri
#End Region

End Class
