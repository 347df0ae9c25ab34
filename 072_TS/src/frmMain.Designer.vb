<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmMain_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Private _ProgressBar As VELRELIA.ControlsLook.TS_StatusProgressBar
    Private _Cancel As Boolean
    Private SizeMax As System.Drawing.Size
    Private FormActive As Object
    Private rmMessage As System.Resources.ResourceManager
    Private fAcces As VELRELIA.TSAcces.frmAcces
    Private fAide As VELRELIA.TSResto.frmAide
    Private fArticleAVendre As VELRELIA.TSArticleAVendre.frmArticleAVendre
    Private fAvis As VELRELIA.TSCompta.frmAvis
    Private fBail As VELRELIA.TSBail.frmBail
    Private fBalance As VELRELIA.TSCompta.frmBalance
    Private fBanque As VELRELIA.TSCompta.frmBanque
    Private fBE As VELRELIA.TSCompta.frmBE
    Private fCafet As VELRELIA.TSResto.frmCafet
    Private fCantineGeree As VELRELIA.TSCantineGeree.frmCantineGeree
    Private fCarte As VELRELIA.TSGlobal.frmCarte
    Private fCarteRemplace As VELRELIA.TSGlobal.frmCarteRemplace
    Private fClef As VELRELIA.TSClef.frmClef
    Private fCloture As VELRELIA.TSCompta.frmCloture
    Private fCollectivite As VELRELIA.TSCollectivite.frmCollectivite
    Private fComptaCorrectif As VELRELIA.TSCompta.frmCorrectif
    Private fCompte As VELRELIA.TSCompta.frmCompte
    Private fConsommation As VELRELIA.TSCompta.frmConsommation
    Private fDivision As VELRELIA.TSGlobal.frmDivision
    Private fEncaiss As VELRELIA.TSCompta.frmEncaiss
    Private fEncaissGroupe As VELRELIA.TSCompta.frmEncaissGroupe
    Private fEtab As VELRELIA.TSGlobal.frmEtab
    Private fEtiquette As VELRELIA.TSEtiquette.frmEtiquette
    Private fEventSoft As VELRELIA.TSAnnexe.frmEventSoft
    Private fEventSynchro As VELRELIA.TSAnnexe.frmEventSynchro
    Private fFacture As VELRELIA.TSCompta.frmFacture
    Private fFactureCharlemagne As VELRELIA.TSCompta.frmFactureCharlemagne
    Private fFQE As VELRELIA.TSCompta.frmFQE
    Private fGroupe As VELRELIA.TSGlobal.frmGroupe
    Private fHoteCommensal As VELRELIA.TSGlobal.frmHote
    Private fHoteEditCompta As VELRELIA.TSCompta.frmHoteEdit
    Private fHoteEditGlobal As VELRELIA.TSGlobal.frmHoteEdit
    Private fHoteEleve As VELRELIA.TSGlobal.frmHote
    Private fHoteListeBloque As VELRELIA.TSGlobal.frmHoteListeBloque
    Private fHoteListeCache As VELRELIA.TSGlobal.frmHoteListeCache
    Private fHoteListeCommensal As VELRELIA.TSCompta.frmHoteListe
    Private fHoteListeEleve As VELRELIA.TSCompta.frmHoteListe
    Private fHoteListeStagiaire As VELRELIA.TSCompta.frmHoteListe
    Private fHoteListeSupprime As VELRELIA.TSGlobal.frmHoteListeSupprime
    Private fHoteStagiaire As VELRELIA.TSGlobal.frmHote
    Private fHoteSuppression As VELRELIA.TSGlobal.frmHoteSuppression
    Private fJet As VELRELIA.TSJet.frmJet
    Private fJournal As VELRELIA.TSCompta.frmJournal
    Private fKiosk As VELRELIA.TSCompta.frmKiosk
    Private fListDoublon As VELRELIA.TSGlobal.frmListeDoublon
    Private fListeModif As VELRELIA.TSGlobal.frmListeModif
    Private fMajoration As VELRELIA.TSCompta.frmMajoration
    Private fMajorationGestion As VELRELIA.TSGlobal.frmMajorationGestion
    Private fMessage As VELRELIA.TSGlobal.frmMessage
    Private fNote As VELRELIA.TSAnnexe.frmNote
    Private fOpposition As VELRELIA.TSGlobal.frmOpposition
    Private fOppositionRaison As VELRELIA.TSGlobal.frmOppositionRaison
    Private fPanier As VELRELIA.TSGlobal.frmPanier
    Private fPhoto As VELRELIA.TSGlobal.frmPhoto
    Private fPhotocop As VELRELIA.TSPhotocop.frmPhotocop
    Private fPlageHoraire As VELRELIA.TSResto.frmPlageHoraire
    Private fPrelevement As VELRELIA.TSCompta.frmPrelevement
    Private fQuota As VELRELIA.TSGlobal.frmQuota
    Private fRemboursement As VELRELIA.TSCompta.frmRemboursement
    Private fReserv As VELRELIA.TSReserv.frmReserv
    Private fRetard As VELRELIA.TSRetard.frmRetard
    Public fSelf As VELRELIA.TSResto.frmSelf
    Private fSituation As VELRELIA.TSCompta.frmSituation
    Private fSondage As VELRELIA.TSSondage.frmSondage
    Private fStat As VELRELIA.TSGlobal.frmStat
    Private fTarif As VELRELIA.TSCompta.frmTarif
    Private fTransfertDivision As VELRELIA.TSGlobal.frmTransfertDivision
    Private fTransfertSolde As VELRELIA.TSCompta.frmTransfertSolde
    Private fUser As VELRELIA.TSAnnexe.frmUser
    Private fVacances As VELRELIA.TSAnnexe.frmVacances
    Private fPaiementInternet As VELRELIA.TSCompta.frmPaiementInternet
    Private dtLastUse As System.DateTime
    Private RS232 As VELRELIA.Port.RS232
    Private RS232_Cheque As VELRELIA.Port.RS232
    Private LoadFormsDelegate As System.Windows.Forms.MethodInvoker
    Private bChequeActiveEcoutePermanenteSansF11_avantDemande As Boolean
    Private _dlgFile As VELRELIA.ControlsLook.FileDialogExt
    Private bLectureChequeParF11EnCours As Boolean
End Class
