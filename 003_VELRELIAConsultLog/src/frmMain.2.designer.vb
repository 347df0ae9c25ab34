Partial Class frmMain
    Inherits VELRELIA.Forms.PopupTS

    Friend WithEvents cmdTSVersion As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdLogPostgre As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblAvancement2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtContent As System.Windows.Forms.TextBox
    Friend WithEvents cmdRazRapport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdEnvoyerRapport As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grdRapport As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdLogTransactionCB As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdMemoire As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdLogKiosk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdLogCentrale As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdLogMonnayeur As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdJournalDeFondCB As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdParcourir As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtCheminLOG As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cmdEnvoyerFTP As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdClientFtp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtCodeClientFtp As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grpHyper As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdRefreshLogsFtp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tvwLogsFtp As Infragistics.Win.UltraWinTree.UltraTree
    Friend WithEvents cmdLogSelf As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdLogClientWinSock As Infragistics.Win.Misc.UltraButton
    Public WithEvents progressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdLogSynchroOnLine As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdLogBackupOnLine As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblPasDispoSiHyper As System.Windows.Forms.Label
    Friend WithEvents cmdLogSelfTrace As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents pnlRepLog As System.Windows.Forms.Panel
    Friend WithEvents cmdLogCAD30 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkMonnayeurFiltreErreur As System.Windows.Forms.CheckBox
    Friend WithEvents chkMonnayeurFichierTexte As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
