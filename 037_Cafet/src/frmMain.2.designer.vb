Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents BoutonsCafet As VELRELIA.ControlsLook.TS_BoutonCafetGroupeArticle
    Friend WithEvents tmrScrut As System.Windows.Forms.Timer
    Friend WithEvents pnlMessage As System.Windows.Forms.Panel
    Friend WithEvents lblMessage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents tmrCloseMessage As System.Windows.Forms.Timer
    Friend WithEvents imgErreurTrans As System.Windows.Forms.PictureBox
    Friend WithEvents tmrReconnect As System.Windows.Forms.Timer
    Friend WithEvents lblCartes As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgPassageFiltre As System.Windows.Forms.PictureBox
    Friend WithEvents Compteur As VELRELIA.ControlsActif.TS_Compteur
    Friend WithEvents Aff1 As TS_PassageHote
    Friend WithEvents cmdQuitter As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdAide As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdRecherche As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents VerrouClavier As VELRELIA.ControlsLook.TS_VerrouClavier
    Friend WithEvents cmdEcranSuivant As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdEcranPrecedent As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdValider As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdImprimer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tmrRepas As System.Windows.Forms.Timer
    Friend WithEvents cmdDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdEncaisser As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ctrlTicket As TS_GridTicket
    Friend WithEvents cmdUp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdDown As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTicket As System.Windows.Forms.Label
    Friend WithEvents lblService As System.Windows.Forms.Label
    Friend WithEvents cmdEdition As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabEcrans As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents imgLockEdition As System.Windows.Forms.PictureBox
    Friend WithEvents pnlTotal As System.Windows.Forms.Panel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdPassage As Infragistics.Win.Misc.UltraButton
    Friend WithEvents ledTrans As Iocomp.Instrumentation.Standard.Led
    Friend WithEvents EspionEVROTEC As System.IO.FileSystemWatcher

End Class
