Partial Public Class frmClef
    Inherits VELRELIA.Forms.FormTS


#Region " Code généré par le Concepteur Windows Form "

    Friend WithEvents BoutonsConfigFournisseur As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdConfigBatiment As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cboEtabConfigBatiment As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents tabClef As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents grdHotePorte As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdHoteClef As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdHoteHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cboEtabHote As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblHoteClef As System.Windows.Forms.Label
    Friend WithEvents lblHoteNomPrenom As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents grdClefPorte As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdClefHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdClefClef As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblClefClef As System.Windows.Forms.Label
    Friend WithEvents lblClefHote As System.Windows.Forms.Label
    Friend WithEvents grdPorteClef As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdPortePorte As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdPorteHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblPorteHote As System.Windows.Forms.Label
    Friend WithEvents lblPortePorte As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox5 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox6 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox7 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox8 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox9 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cboGroupe As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdAttribuerPorte As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdAttribuerHote As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboTypeHote As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cboCategorie As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboEtabPorte As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cboBatiment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grpImprimanteHote As System.Windows.Forms.GroupBox
#End Region


End Class
