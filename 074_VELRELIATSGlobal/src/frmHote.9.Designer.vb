Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid

Partial Class frmHote
    Inherits VELRELIA.Forms.FormTS

    Friend WithEvents UltraLabel17 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel18 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel19 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel20 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel21 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreForfaitModule As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgTitreRecap As System.Windows.Forms.PictureBox
    Friend WithEvents imgPresent As System.Windows.Forms.PictureBox
    Friend WithEvents imgNotPresent As System.Windows.Forms.PictureBox
    Friend WithEvents imgNotDocument As System.Windows.Forms.PictureBox
    Friend WithEvents imgNotGroupe As System.Windows.Forms.PictureBox
    Friend WithEvents imgNotCasParticulier As System.Windows.Forms.PictureBox
    Friend WithEvents imgNotClef As System.Windows.Forms.PictureBox
    Friend WithEvents imgNotAide As System.Windows.Forms.PictureBox
    Friend WithEvents imgNotMajoration As System.Windows.Forms.PictureBox
    Friend WithEvents imgNotPlanning As System.Windows.Forms.PictureBox
    Friend WithEvents imgNotQuota As System.Windows.Forms.PictureBox
    Friend WithEvents imgNotOpposition As System.Windows.Forms.PictureBox
    Friend WithEvents imgNotAcces As System.Windows.Forms.PictureBox
    Friend WithEvents imgNotPhotocop As System.Windows.Forms.PictureBox
    Friend WithEvents imgNotCafet As System.Windows.Forms.PictureBox
    Friend WithEvents imgNotReservation As System.Windows.Forms.PictureBox
    Friend WithEvents imgNotSelf As System.Windows.Forms.PictureBox
    Friend WithEvents tabPageBail As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents xgrpControlBarre As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel2 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents ClockAnalog As Iocomp.Instrumentation.Professional.ClockAnalog
    Friend WithEvents xgrpSoldeRepas As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel3 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents pnlTarifSelf As System.Windows.Forms.Panel
    Friend WithEvents lblTotalAide As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreTotalAides As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTarifSelf As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPrixRepas As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlSoldeRepas As System.Windows.Forms.Panel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSoldeReste As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSoldeNbRepas As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSoldeSelf As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSoldeMode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlPhoto As System.Windows.Forms.Panel
    Friend WithEvents imgPhoto As System.Windows.Forms.PictureBox
    Friend WithEvents tabPageArticleAVendre As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageSondage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents imgBiometrieOk As System.Windows.Forms.PictureBox
    Friend WithEvents lblDateEnvoiEmail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgBiometrieKo As System.Windows.Forms.PictureBox
    Friend WithEvents imgAlertOppositionFutur As System.Windows.Forms.PictureBox
    Friend WithEvents lnkModifTarif As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkConfigGlobal As System.Windows.Forms.LinkLabel
    Friend WithEvents imgEspaceNumConfigMailTraiter As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel22 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgEspaceNumMailValide As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel24 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel23 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgEspaceNumDataEnvoye As System.Windows.Forms.PictureBox
    Friend WithEvents imgEspaceNumMdpModifie As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel28 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel26 As Infragistics.Win.Misc.UltraLabel

End Class
