Partial Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents cmdEditerAvisExcedentBas As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cmdEditerAvisRestDuSsPrelevBas As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents chkAvisDetailleElevesResteDuAvecPrelev As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cboEditionAvisRestDuAvecPrelevBas As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerAvisRestDuAvecPrelevBas As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionAvisRestDuAvecPrelevHaut As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerAvisRestDuAvecPrelevHaut As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionAvisRestDuAvecPrelevTalon As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerAvisRestDuAvecPrelevTalon As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionAvisExcedentTalon As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboEditionAvisRestDuSsPrelevTalon As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerAvisCreanceSoldeeTalon As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cmdEditerAvisExcedentTalon As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cmdEditerAvisRestDuSsPrelevTalon As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionAvisCreanceSoldeeTalon As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grpRelance1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboEditionRelance1Talon As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerRelance1Talon As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionRelance1Bas As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerRelance1Bas As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents grpRelance2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboEditionRelance2Talon As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerRelance2Talon As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionRelance2Bas As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerRelance2Bas As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents grpRelance3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboEditionRelance3Talon As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerRelance3Talon As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionRelance3Bas As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerRelance3Bas As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents grpFacture As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboEditionFacture As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerFacture As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionVisa As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerVisa As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents grpAutorisation As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboEditionAutorisationPoursuiteCorps As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerAutorisationPoursuiteCorps As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionAutorisationPoursuiteHaut As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerAutorisationPoursuiteHaut As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents grpLettreRecouvrement As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboEditionLettreRecouvBas As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmdEditerLettreRecouvBas As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents cboEditionLettreRecouvHaut As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
