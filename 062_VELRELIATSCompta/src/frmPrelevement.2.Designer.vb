Partial Class frmPrelevement
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents tabPrelevement As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageFacture As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageAppelReglement As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cboPrelevEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreReglement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cboEtabHisto As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents cmdAppliquerHistorique As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpCritere As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents cmdImprimerHisto As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents grdHoteHisto As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsSupprimerPrelev As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboEtabDiskTG As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdDiskTG As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsSupprimerDiskTG As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents optPrelevEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents cmdPrelevExecuter As VELRELIA.ControlsLook.TS_BoutonExecuter
    Friend WithEvents cmdPrelevImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cboPrelevImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents grpPrelevEdition2 As System.Windows.Forms.GroupBox
    Friend WithEvents dtPrelevCompens As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblPrelevCompens As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPrelevTotal As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreTotalRemboursement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlDiskTGDateComp As System.Windows.Forms.Panel
    Friend WithEvents lblDiskTGDateComp As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grdCompteHisto As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents cmdEditerRTFEcheancier As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpPrelevEdition1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboEditionImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdEditionImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents filterEditionPrelevable As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents filterEditionDemande As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents optEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents grdPrelevHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents pnlPrelevDate As System.Windows.Forms.Panel
    Friend WithEvents UltraTabSharedControlsPage3 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents BoutonsPrelev As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cboPrelevPeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents lblTitrePrelevPeriode As Infragistics.Win.Misc.UltraLabel

End Class
