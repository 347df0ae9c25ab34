Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Global
Imports VELRELIA.Ressources
Imports Infragistics.Shared
Imports Infragistics.Win
Imports VELRELIA.Graphisme

Partial Class frmKiosk
    Inherits FormTS

    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsSupprimerEncaiss As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents pnlELRETRA As System.Windows.Forms.Panel
    Friend WithEvents optELRETRAChoixCreance As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents cboELRETRACreanceUnique As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboELRETRARepartAuto As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdValiderEncaiss As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents tabKiosk As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents sharedPageDroitResto As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageValidationChq As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreSelf As System.Windows.Forms.Label
    Friend WithEvents grdKiosk As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsConfigKiosk As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents tabFonctionKiosk As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents pnlGrille As System.Windows.Forms.Panel
    Friend WithEvents cmdTout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdAucun As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pnlGrilleKiosk As System.Windows.Forms.Panel
    Friend WithEvents GrilleKiosk As VELRELIA.ControlsLook.TS_Grille
    Friend WithEvents lblTitreGrille0 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille14 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille20 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille22 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrille24 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblGrille1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkActiver As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cmdKioskCopy As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tabPageGrille As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tabPageTransaction As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents grdTransaction As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpTransactionMoyenPaiement As System.Windows.Forms.GroupBox
    Friend WithEvents chkMonnayeur As System.Windows.Forms.CheckBox
    Friend WithEvents chkCB As System.Windows.Forms.CheckBox

End Class
