Partial Class frmPlageHoraire
    Inherits VELRELIA.Forms.FormTS

#Region " Code généré par le Concepteur Windows Form "

    Friend WithEvents cmdAppliquerGrilleSelf As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdAppliquerGrilleCafet As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents tabPageRegime As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdPropagerQualite As VELRELIA.ControlsLook.TS_BoutonPropager
    Friend WithEvents BoutonsRegime As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdRegime As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents uddSelf As Infragistics.Win.UltraWinGrid.UltraDropDown
    Friend WithEvents uddCafet As Infragistics.Win.UltraWinGrid.UltraDropDown
    Friend WithEvents optCafetDim As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optCafetSam As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optCafetVen As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optCafetJeu As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optCafetMer As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optCafetMar As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optCafetLun As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreCafet As System.Windows.Forms.Label
    Friend WithEvents BoutonsGrilleCafet As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents pnlGrilleCafet As System.Windows.Forms.Panel
    Friend WithEvents lblTitreGrilleCafetMer As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleCafetDim As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleCafetSam As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleCafetVen As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleCafetJeu As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleCafetMar As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleCafetLun As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdGrilleCafet As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents tabSemaineCafet As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabSemaineCafetOnglet As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabUsageCafet As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabUsageCafetOnglet As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents cmdTouteSemaineCafet As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tabDroitResto As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents sharedPageDroitResto As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageCafet As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageSelf As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblHeure12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsGrilleSelf As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreSelf As System.Windows.Forms.Label
    Friend WithEvents lblHeure9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleSelfDim As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleSelfSam As Infragistics.Win.Misc.UltraLabel
#End Region

End Class
