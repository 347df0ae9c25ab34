Partial Class frmUser
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents BoutonsGroupeUser As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreGroupe As System.Windows.Forms.Label
    Friend WithEvents grdGroupeUser As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents tabPageAide As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreAccesType2Aides As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType1Aides As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType0Aides As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optAideConfiguration As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optAideEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optAideHistorique As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optAideVisualisation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreAideConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAideEdition As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAideHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAideVisualisation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdEtablissementAutoriseAffichage As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents optCafeteriaVisualisation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optRetardVisualisation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optAccesVisualisation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optPhotocopieVisualisation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreGestClefVisualisation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optGestClefVisualisation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optCarteJetableVisualisation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tabPageELRETRA As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreAccesType2Elretra As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType1Elretra As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType0Elretra As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optELRETRAContentieux As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optELRETRAMaintenance As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optELRETRAModificationMultiple As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optELRETRAModificationFiche As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optELRETRAConfiguration As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optELRETRAValidationEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optELRETRAEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optELRETRAVisualisation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreELRETRAContentieux As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreELRETRAMaintenance As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreELRETRAModificationMultiple As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreELRETRAModificationFiche As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreELRETRAConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreELRETRAValidationEdition As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreELRETRAEdition As Infragistics.Win.Misc.UltraLabel

End Class
