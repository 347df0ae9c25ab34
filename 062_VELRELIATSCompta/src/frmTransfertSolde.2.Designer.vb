Partial Class frmTransfertSolde
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents cmdMultipleComblerNegatif As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdPropagerMultipleCompteCredit As System.Windows.Forms.Button
    Friend WithEvents cmdPropagerMultipleCompteDebit As System.Windows.Forms.Button
    Friend WithEvents UltraPictureBox7 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox6 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BoutonsHoteMultiple As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents UltraPictureBox5 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTitreMultiplePeriode As System.Windows.Forms.Label
    Friend WithEvents cboMultiplePeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents cmdPropagerMultiplePeriode As System.Windows.Forms.Button
    Friend WithEvents pnlELRETRAMultiple As System.Windows.Forms.Panel
    Friend WithEvents grdMultipleHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdTransfererMultiple As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents UltraPictureBox9 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTotalMultiple As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreTotalMultiple As System.Windows.Forms.Label
    Friend WithEvents cboMultipleCompteCredit As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdMultiplePrendrePositif As Infragistics.Win.Misc.UltraButton

End Class
