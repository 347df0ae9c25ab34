Partial Class frmConfigGlobal
    Inherits VELRELIA.Forms.PopupTS

    Friend WithEvents lblTexte As System.Windows.Forms.Label
    Friend WithEvents lblTitreLicence As System.Windows.Forms.Label
    Friend WithEvents lblTitreNbBorne As System.Windows.Forms.Label
    Friend WithEvents lblTitreSelf As System.Windows.Forms.Label
    Friend WithEvents lblTitreReserv As System.Windows.Forms.Label
    Friend WithEvents lblTitreCafet As System.Windows.Forms.Label
    Friend WithEvents lblTitreAide As System.Windows.Forms.Label
    Friend WithEvents lblTitreRetard As System.Windows.Forms.Label
    Friend WithEvents lblTitreAcces As System.Windows.Forms.Label
    Friend WithEvents lblTitreGestClef As System.Windows.Forms.Label
    Friend WithEvents lblTitrePhotocop As System.Windows.Forms.Label
    Friend WithEvents lblTitreModule As System.Windows.Forms.Label
    Friend WithEvents lblTitreVersionBDD As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents txtLicenceSelf As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLicenceReserv As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLicenceCafet As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLicenceAide As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLicenceRetard As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLicenceAcces As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLicenceGestClef As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLicencePhotocop As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents updBorneSelf As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents updBorneReserv As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents updBorneCafet As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents updBorneRetard As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents updBornePhotocop As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents grpSeparateur As Infragistics.Win.Misc.UltraGroupBox

    Friend WithEvents lblMontrerLicence As System.Windows.Forms.Label

    Friend WithEvents BoutonModifier As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdFermer As VELRELIA.ControlsLook.TS_BoutonFermer
    Friend WithEvents tabConfig As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageModule As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageConfig As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents chkUseForfait As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseForfaitModule As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseArgent As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseStagiaire As System.Windows.Forms.CheckBox
    Friend WithEvents chkUsePlageHoraire As System.Windows.Forms.CheckBox
    Friend WithEvents chkUsePlanning As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseQuota As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseCarteJetable As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseCorrespondant As System.Windows.Forms.CheckBox
    Friend WithEvents lblVersionBDD As System.Windows.Forms.Label
    Friend WithEvents grpCles As System.Windows.Forms.GroupBox
End Class
