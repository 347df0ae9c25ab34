Partial Class TS_Encaissement
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents cboTireur As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cboMoyPaiement As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents cmdRemplirChq As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pnlEncaiss As System.Windows.Forms.Panel
    Friend WithEvents pnlInfoEncaiss As System.Windows.Forms.Panel
    Friend WithEvents grdSaisieEncaiss As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsValide As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdAjouterHote As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkToutesLesCreances As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
