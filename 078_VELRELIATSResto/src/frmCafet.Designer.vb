Partial Class frmCafet
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabSharedControlsPage3 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabEdition As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl8 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageEditionPassage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageEditionArticle As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageEditionSynthese As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageCafeteriaEdition As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageCafeteriaArticle As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageCafeteriaBoutons As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageCafeteriaConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabCafeteria As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents tabPageConfigurationCaisse As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreConfigurationCaisse As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageConfigurationTicket As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreConfigurationTicket As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageConfigurationFamille As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreConfigurationFamille As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreEdition As System.Windows.Forms.Label
    Friend WithEvents lblTitreArticles As System.Windows.Forms.Label
    Friend WithEvents lblTitreBouton As System.Windows.Forms.Label
    Friend WithEvents tabConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents lblTitreConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsCaisse As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdCaisse As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsTicket As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreEtab As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents chkConfigDataHote As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkConfigCoupeTotal As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkConfigDataEtab As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtConfigEntete As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreConfigEntete As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreConfigNumReleve As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreNumTicket As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtConfigPied As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreConfigPied As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlConfigurationTicket As System.Windows.Forms.Panel
    Friend WithEvents grdFamille As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsFamille As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents BoutonsArticle As VELRELIA.ControlsLook.TS_BoutonsEditDetail

End Class
