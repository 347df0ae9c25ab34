Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Graphisme


Partial Public Class TS_HoteAcces
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lnkPropagerProfil As VELRELIA.ControlsLook.TS_LinkPropager
    Friend WithEvents lnkPropagerLecteur As VELRELIA.ControlsLook.TS_LinkPropager
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents dtAccesHisto As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents imgAccesProfil As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgAccesHistorique As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents tabAcces As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabPageAccesDroits As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdAccesLecteur As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreAccesDroits As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsAccesLecteur As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdRecapLecteur As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents tabPageAccesHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdAccesHistorique As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents chkAccesPassageValide As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblTitreAccesHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsAccesHistorique As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents chkAccesPassageRefuse As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents tabPageAccesConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BoutonsAccesConfiguration As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents chkHoteProfilAcces1 As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents chkHoteProfilAcces2 As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents lblTitreAcces As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgAccesDroit As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreAccesProfil As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabSharedPageAcces As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents imgAcces As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents grdGroupe As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreGroupe As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsGroupe As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreAccesLecteur As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreRecapLecteur As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblNoteRecapLecteur As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdAccesPermis As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdPrintHistoAcces As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents chkHoteProfilAcces3 As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents cmdVisualiserRecap As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdGrille As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpProfil As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtCarte3 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreCarte3 As Infragistics.Win.Misc.UltraLabel
End Class
