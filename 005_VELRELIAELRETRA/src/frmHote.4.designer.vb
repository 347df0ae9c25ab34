Partial Class frmHote
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents grpDebuggage As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tabPageEdition As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel21 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPictureBox4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel22 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox4 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraTextEditor2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraGroupBox5 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraGroupBox6 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraOptionSet1 As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraLabel23 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPictureBox5 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox7 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdHoteAgrandir As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdHoteReduire As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtEleveSupprime As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotalTransfert As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents lblTitreTotalTransfert As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpAvisDetailleEleves As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboEditionAvisTalon As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboEditionAvisBas As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboEditionAvisHaut As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grpFacture As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboEditionFacture As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grpRelance2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboEditionRelance2Talon As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboEditionRelance2Bas As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grpRelance3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboEditionRelance3Talon As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboEditionRelance3Bas As Infragistics.Win.UltraWinGrid.UltraCombo

End Class
