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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Les outils de MenuTS portent les clés que traitent MenuTS_ToolClick et InitMenu ; les menus les
    'regroupent comme MenuTS_ToolClick (Fichier, Editions, Affichage, Comptabilité, Outils, Spécial,
    'Modules, Configuration, Aide), la barre de boutons reprend les raccourcis mnuBtn*.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim StatusBarPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim StatusBarPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim StatusBarPanel3 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MainMenu")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("MenuBouton")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuFichier")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierEleve")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierEleveListe")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierStagiaire")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierStagiaireListe")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierCommensaux")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierCommensauxListe")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierDivision")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierGroupe")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierJET")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHistoResto")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHistoCafet")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHistoRetard")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHistoAcces")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierDoublon")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierFicheSupprime")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierFicheCache")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierFicheBloque")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierPanier")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierListeModif")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierRecapPlageHoraire")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierStat")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierMajoration")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierMessage")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierOpposition")
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierCarteRemplace")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierQuota")
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierImport")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierExport")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierSauvegarder")
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierChangeUser")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierRelancer")
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierVerrouiller")
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuFichierQuitter")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuEdit")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditHote")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditEcran")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditIndividuel")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditAvis")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditBE")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditFQE")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditBalance")
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditListeRIB")
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditJournal")
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditConsommation")
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditRepas")
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditCafet")
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditReserv")
        Dim ButtonTool47 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditAide")
        Dim ButtonTool48 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditRetard")
        Dim ButtonTool49 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditAcces")
        Dim ButtonTool50 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditGestClef")
        Dim ButtonTool51 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditPhotocop")
        Dim ButtonTool52 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditBail")
        Dim ButtonTool53 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditSondage")
        Dim ButtonTool54 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditArticleAVendre")
        Dim ButtonTool55 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditJet")
        Dim ButtonTool56 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditCantineGeree")
        Dim ButtonTool57 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditCollectiviteValraZo")
        Dim ButtonTool58 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditEtiquette")
        Dim ButtonTool59 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditPhoto")
        Dim ButtonTool60 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEditReImprimer")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuAffich")
        Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAffichRefresh")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuAffichAtteindre")
        Dim ButtonTool62 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAffichAtteindreFirst")
        Dim ButtonTool63 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAffichAtteindrePrevious")
        Dim ButtonTool64 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAffichAtteindreNext")
        Dim ButtonTool65 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAffichAtteindreLast")
        Dim ButtonTool66 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAffichRechercher")
        Dim ButtonTool67 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAffichRaccourcis")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuCompta")
        Dim ButtonTool68 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuComptaEncaissSimple")
        Dim ButtonTool69 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuComptaEncaissGroupe")
        Dim ButtonTool70 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuComptaValiderChqKiosk")
        Dim ButtonTool71 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuComptaPaiementInternet")
        Dim ButtonTool72 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuComptaTransfert")
        Dim ButtonTool73 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuComptaFacture")
        Dim ButtonTool74 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuComptaFactureCharlemagne")
        Dim ButtonTool75 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuComptaRembours")
        Dim ButtonTool76 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuComptaPrelevement")
        Dim ButtonTool77 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuComptaCorrectif")
        Dim ButtonTool78 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuComptaSituation")
        Dim ButtonTool79 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuComptaCloture")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuOutil")
        Dim ButtonTool80 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuOutilExterne")
        Dim ButtonTool81 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuOutilCalc")
        Dim ButtonTool82 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuOutilNotepad")
        Dim ButtonTool83 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuOutilCalandar")
        Dim ButtonTool84 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuOutilPlannifTache")
        Dim ButtonTool85 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuOutilNote")
        Dim ButtonTool86 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuOutilSendMessage")
        Dim ButtonTool87 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuOutilRefreshDataCentrale")
        Dim ButtonTool88 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuOutilOption")
        Dim ButtonTool89 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuOutilMaintenance")
        Dim ButtonTool90 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuOutilRecap")
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuSpecial")
        Dim ButtonTool91 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialTransfertRepas")
        Dim ButtonTool92 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialDeplacerRepas")
        Dim ButtonTool93 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialDebitManuelMultiple")
        Dim ButtonTool94 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialDeplacerReserv")
        Dim ButtonTool95 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialDebitReservNonConso")
        Dim ButtonTool96 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialPrepaRepas")
        Dim ButtonTool97 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialRecepRepas")
        Dim ButtonTool98 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialRecepRepasPointage")
        Dim ButtonTool99 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialGenererPasse")
        Dim ButtonTool100 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialTransfertMenuKiosk")
        Dim ButtonTool101 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialAbsentMoliere")
        Dim ButtonTool102 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialLecteurPortable")
        Dim ButtonTool103 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialCheque")
        Dim ButtonTool104 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialPDA")
        Dim ButtonTool105 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialCharlemagne")
        Dim ButtonTool106 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialOmtLvs")
        Dim ButtonTool107 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialAttribCarte")
        Dim ButtonTool108 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialRazCarte")
        Dim ButtonTool109 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialAttribAide")
        Dim ButtonTool110 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialBiometrieEnroler")
        Dim ButtonTool111 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialBiometrieSvgNouvellesMains")
        Dim ButtonTool112 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialAttribPhoto")
        Dim ButtonTool113 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialRazPhoto")
        Dim ButtonTool114 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialTransfertDivision")
        Dim ButtonTool115 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialImportSiecle")
        Dim ButtonTool116 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialMAJ")
        Dim ButtonTool117 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialChangementEtablissement")
        Dim ButtonTool118 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialSuppressionHote")
        Dim ButtonTool119 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRentreeScolaireProcedure")
        Dim ButtonTool120 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialRetourVacances")
        Dim ButtonTool121 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSpecialBientotVacances")
        Dim PopupMenuTool8 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuModule")
        Dim ButtonTool122 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuModuleSelf")
        Dim ButtonTool123 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuModuleKiosk")
        Dim ButtonTool124 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuModuleReserv")
        Dim ButtonTool125 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuModuleCafet")
        Dim ButtonTool126 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuModuleAide")
        Dim ButtonTool127 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuModuleRetard")
        Dim ButtonTool128 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuModuleAcces")
        Dim ButtonTool129 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuModuleGestClef")
        Dim ButtonTool130 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuModulePhotocop")
        Dim ButtonTool131 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuModuleBail")
        Dim ButtonTool132 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuModuleSondage")
        Dim ButtonTool133 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuModuleArticleAVendre")
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuConfig")
        Dim ButtonTool134 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigQualite")
        Dim ButtonTool135 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigPlageHoraire")
        Dim ButtonTool136 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigOppositionRaison")
        Dim ButtonTool137 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigSelf")
        Dim ButtonTool138 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigReserv")
        Dim ButtonTool139 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigCafet")
        Dim ButtonTool140 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigAide")
        Dim ButtonTool141 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigRetard")
        Dim ButtonTool142 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigAcces")
        Dim ButtonTool143 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigGestClef")
        Dim ButtonTool144 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigPhotocop")
        Dim ButtonTool145 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigBail")
        Dim ButtonTool146 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigKiosk")
        Dim ButtonTool147 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigSondage")
        Dim ButtonTool148 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigArticleAVendre")
        Dim ButtonTool149 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigJET")
        Dim ButtonTool150 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigCantineGeree")
        Dim ButtonTool151 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigCollectiviteValraZo")
        Dim ButtonTool152 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigCollectiviteAlsace")
        Dim ButtonTool153 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigTarif")
        Dim ButtonTool154 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigMajoration")
        Dim ButtonTool155 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigBanque")
        Dim ButtonTool156 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigCompte")
        Dim ButtonTool157 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigEspaceNum")
        Dim ButtonTool158 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigEtab")
        Dim ButtonTool159 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigVacances")
        Dim ButtonTool160 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigGlobal")
        Dim ButtonTool161 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuConfigAdmin")
        Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuHelp")
        Dim ButtonTool162 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpPriseEnMainRapide")
        Dim ButtonTool163 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpAfficherLorbeVo")
        Dim ButtonTool164 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpAfficherCafet")
        Dim ButtonTool165 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpAfficherKiosk")
        Dim ButtonTool166 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpAfficherPDAHP")
        Dim ButtonTool167 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpAfficherPDAPidion")
        Dim ButtonTool168 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpVideoPresentation")
        Dim ButtonTool169 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpSynchroHeure")
        Dim ButtonTool170 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpRaccourcis")
        Dim ButtonTool171 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpVerifConfig")
        Dim ButtonTool172 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpAssistant")
        Dim ButtonTool173 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpFAQ")
        Dim ButtonTool174 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpAssistance")
        Dim ButtonTool175 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpTeleMaintenance")
        Dim ButtonTool176 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpAccesEspaceClient")
        Dim ButtonTool177 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpTSAssistance")
        Dim ButtonTool178 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpSendMail")
        Dim ButtonTool179 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpEvenementSoft")
        Dim ButtonTool180 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpEvenementSynchro")
        Dim ButtonTool181 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpWebTS")
        Dim ButtonTool182 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpActualite")
        Dim ButtonTool183 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpIPWan")
        Dim ButtonTool184 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpWebShare")
        Dim ButtonTool185 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpFTP")
        Dim ButtonTool186 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpHistoVersion")
        Dim ButtonTool187 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpMajNET")
        Dim ButtonTool188 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpMajTeamBox")
        Dim ButtonTool189 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpCreatePatch")
        Dim ButtonTool190 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpAbout")
        Dim ButtonTool191 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnEleve")
        Dim ButtonTool192 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnStagiaire")
        Dim ButtonTool193 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnCommensaux")
        Dim ButtonTool194 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnDivision")
        Dim ButtonTool195 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnJET")
        Dim ButtonTool196 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnEncaiss")
        Dim ButtonTool197 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnSelf")
        Dim ButtonTool198 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnReserv")
        Dim ButtonTool199 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnCafet")
        Dim ButtonTool200 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnAide")
        Dim ButtonTool201 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnRetard")
        Dim ButtonTool202 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnAcces")
        Dim ButtonTool203 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnGestClef")
        Dim ButtonTool204 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnPhotocop")
        Dim ButtonTool205 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnCantineGeree")
        Dim ButtonTool206 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnELRETRA")
        Dim ButtonTool207 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnELRETRADemo")
        Dim ButtonTool208 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBtnRaccourcis")
        Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.MenuTS = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmMain_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmMain_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmMain_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmMain_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.SuspendLayout()
        '
        'StatusBar
        '
        Me.StatusBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBar.InterPanelSpacing = 5
        Me.StatusBar.Name = "StatusBar"
        StatusBarPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        StatusBarPanel1.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Text
        StatusBarPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        StatusBarPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Marquee
        StatusBarPanel3.Key = "Progress"
        StatusBarPanel3.ProgressBarInfo.Label = "....."
        StatusBarPanel3.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        StatusBarPanel3.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Progress
        StatusBarPanel3.Visible = False
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {StatusBarPanel1, StatusBarPanel2, StatusBarPanel3})
        Me.StatusBar.Size = New System.Drawing.Size(1024, 17)
        Me.StatusBar.SizeGripVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.StatusBar.TabIndex = 5
        '
        'Timer
        '
        Me.Timer.Interval = 1000
        '
        'MenuTS
        '
        Me.MenuTS.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.[True]
        Me.MenuTS.DockWithinContainer = Me
        Me.MenuTS.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.MenuTS.LockToolbars = True
        Me.MenuTS.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
        Me.MenuTS.ShowFullMenusDelay = 0
        Me.MenuTS.ShowShortcutsInToolTips = True
        Me.MenuTS.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2003
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.IsMainMenuBar = True
        UltraToolbar1.Tools.AddTool("mnuFichier")
        UltraToolbar1.Tools.AddTool("mnuEdit")
        UltraToolbar1.Tools.AddTool("mnuAffich")
        UltraToolbar1.Tools.AddTool("mnuCompta")
        UltraToolbar1.Tools.AddTool("mnuOutil")
        UltraToolbar1.Tools.AddTool("mnuSpecial")
        UltraToolbar1.Tools.AddTool("mnuModule")
        UltraToolbar1.Tools.AddTool("mnuConfig")
        UltraToolbar1.Tools.AddTool("mnuHelp")
        UltraToolbar1.Text = "MainMenu"
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 1
        UltraToolbar2.Tools.AddTool("mnuBtnEleve")
        UltraToolbar2.Tools.AddTool("mnuBtnStagiaire")
        UltraToolbar2.Tools.AddTool("mnuBtnCommensaux")
        UltraToolbar2.Tools.AddTool("mnuBtnDivision")
        UltraToolbar2.Tools.AddTool("mnuBtnJET")
        UltraToolbar2.Tools.AddTool("mnuBtnEncaiss").InstanceProps.IsFirstInGroup = True
        UltraToolbar2.Tools.AddTool("mnuBtnSelf").InstanceProps.IsFirstInGroup = True
        UltraToolbar2.Tools.AddTool("mnuBtnReserv")
        UltraToolbar2.Tools.AddTool("mnuBtnCafet")
        UltraToolbar2.Tools.AddTool("mnuBtnAide")
        UltraToolbar2.Tools.AddTool("mnuBtnRetard")
        UltraToolbar2.Tools.AddTool("mnuBtnAcces")
        UltraToolbar2.Tools.AddTool("mnuBtnGestClef")
        UltraToolbar2.Tools.AddTool("mnuBtnPhotocop")
        UltraToolbar2.Tools.AddTool("mnuBtnCantineGeree")
        UltraToolbar2.Tools.AddTool("mnuBtnELRETRA")
        UltraToolbar2.Tools.AddTool("mnuBtnELRETRADemo")
        UltraToolbar2.Tools.AddTool("mnuBtnRaccourcis").InstanceProps.IsFirstInGroup = True
        UltraToolbar2.Settings.CaptionPlacement = Infragistics.Win.TextPlacement.BelowImage
        UltraToolbar2.Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        UltraToolbar2.Text = "MenuBouton"
        Me.MenuTS.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1, UltraToolbar2})
        PopupMenuTool1.SharedProps.Caption = "&Fichier"
        ButtonTool1.SharedProps.Caption = "Élèves"
        ButtonTool2.SharedProps.Caption = "Liste des élèves ..."
        ButtonTool3.SharedProps.Caption = "Stagiaires"
        ButtonTool4.SharedProps.Caption = "Liste des stagiaires ..."
        ButtonTool5.SharedProps.Caption = "Commensaux"
        ButtonTool6.SharedProps.Caption = "Liste des commensaux ..."
        ButtonTool7.SharedProps.Caption = "Divisions"
        ButtonTool8.SharedProps.Caption = "Groupes"
        ButtonTool9.SharedProps.Caption = "Cartes jetables"
        ButtonTool10.SharedProps.Caption = "Historique des repas ..."
        ButtonTool11.SharedProps.Caption = "Historique de la cafétéria ..."
        ButtonTool12.SharedProps.Caption = "Historique des retards ..."
        ButtonTool13.SharedProps.Caption = "Historique des accès ..."
        ButtonTool14.SharedProps.Caption = "Liste des doublons ..."
        ButtonTool15.SharedProps.Caption = "Liste des fiches supprimées ..."
        ButtonTool16.SharedProps.Caption = "Liste des fiches cachées ..."
        ButtonTool17.SharedProps.Caption = "Liste des fiches bloquées ..."
        ButtonTool18.SharedProps.Caption = "Panier de sélection ..."
        ButtonTool19.SharedProps.Caption = "Liste des modifications ..."
        ButtonTool20.SharedProps.Caption = "Récapitulatif des plages horaires ..."
        ButtonTool21.SharedProps.Caption = "Statistiques ..."
        ButtonTool22.SharedProps.Caption = "Majorations ..."
        ButtonTool23.SharedProps.Caption = "Messages ..."
        ButtonTool24.SharedProps.Caption = "Oppositions ..."
        ButtonTool25.SharedProps.Caption = "Cartes de remplacement ..."
        ButtonTool26.SharedProps.Caption = "Quotas ..."
        ButtonTool27.SharedProps.Caption = "Importation ..."
        ButtonTool28.SharedProps.Caption = "Exportation ..."
        ButtonTool29.SharedProps.Caption = "Sauvegarde / Restauration ..."
        ButtonTool30.SharedProps.Caption = "Changer d'utilisateur ..."
        ButtonTool31.SharedProps.Caption = "Relancer le programme"
        ButtonTool31.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftK
        ButtonTool32.SharedProps.Caption = "Verrouiller le programme"
        ButtonTool33.SharedProps.Caption = "Quitter"
        ButtonTool33.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlK
        PopupMenuTool2.SharedProps.Caption = "&Editions"
        ButtonTool34.SharedProps.Caption = "Liées aux hôtes ..."
        ButtonTool35.SharedProps.Caption = "Imprimer l'écran ..."
        ButtonTool36.SharedProps.Caption = "Imprimer la fiche en cours"
        ButtonTool37.SharedProps.Caption = "Avis aux familles ..."
        ButtonTool38.SharedProps.Caption = "BE ...   (Bordereau d'Encaissement)"
        ButtonTool38.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F9
        ButtonTool39.SharedProps.Caption = "FQE ... (Fiche Quotidienne d'Encaissement)"
        ButtonTool39.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F10
        ButtonTool40.SharedProps.Caption = "Balance ..."
        ButtonTool41.SharedProps.Caption = "Liste des Personnes avec/sans R.I.B. ..."
        ButtonTool42.SharedProps.Caption = "Journal des écritures ..."
        ButtonTool43.SharedProps.Caption = "Consommations ..."
        ButtonTool44.SharedProps.Caption = "Repas ..."
        ButtonTool44.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F6
        ButtonTool45.SharedProps.Caption = "Cafétéria ..."
        ButtonTool46.SharedProps.Caption = "Réservations ..."
        ButtonTool47.SharedProps.Caption = "Bourses et aides ..."
        ButtonTool48.SharedProps.Caption = "Retards ..."
        ButtonTool49.SharedProps.Caption = "Accès ..."
        ButtonTool50.SharedProps.Caption = "Clés ..."
        ButtonTool51.SharedProps.Caption = "Photocopies ..."
        ButtonTool52.SharedProps.Caption = "Baux ..."
        ButtonTool53.SharedProps.Caption = "Sondages ..."
        ButtonTool54.SharedProps.Caption = "Articles à vendre ..."
        ButtonTool55.SharedProps.Caption = "Cartes jetables ..."
        ButtonTool56.SharedProps.Caption = "Cantine gérée ..."
        ButtonTool57.SharedProps.Caption = "Région Ile de France (RENMEMEX) ..."
        ButtonTool58.SharedProps.Caption = "Etiquettes ..."
        ButtonTool59.SharedProps.Caption = "Trombinoscope ..."
        ButtonTool60.SharedProps.Caption = "Ré-imprimer la dernière Edition"
        PopupMenuTool3.SharedProps.Caption = "&Affichage"
        ButtonTool61.SharedProps.Caption = "Actualiser"
        ButtonTool61.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F5
        PopupMenuTool4.SharedProps.Caption = "Atteindre"
        ButtonTool62.SharedProps.Caption = "Premier enregistrement"
        ButtonTool63.SharedProps.Caption = "Enregistrement précédent"
        ButtonTool64.SharedProps.Caption = "Enregistrement suivant"
        ButtonTool65.SharedProps.Caption = "Dernier enregistrement"
        ButtonTool66.SharedProps.Caption = "Rechercher"
        ButtonTool67.SharedProps.Caption = "Barre de raccourcis LorbeVo"
        ButtonTool67.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlF5
        PopupMenuTool5.SharedProps.Caption = "&Comptabilité"
        ButtonTool68.SharedProps.Caption = "Encaissements ..."
        ButtonTool68.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F8
        ButtonTool69.SharedProps.Caption = "Encaissements groupés ..."
        ButtonTool70.SharedProps.Caption = "Valider les dépôts de Chèques ..."
        ButtonTool71.SharedProps.Caption = "Paiements par Internet ..."
        ButtonTool72.SharedProps.Caption = "Transfert de soldes ..."
        ButtonTool73.SharedProps.Caption = "Factures ..."
        ButtonTool74.SharedProps.Caption = "Factures Charlemagne ..."
        ButtonTool75.SharedProps.Caption = "Remboursements ..."
        ButtonTool76.SharedProps.Caption = "Prélèvements ..."
        ButtonTool77.SharedProps.Caption = "Écritures correctives ..."
        ButtonTool78.SharedProps.Caption = "Situation des comptes ..."
        ButtonTool79.SharedProps.Caption = "Clôture de mois ..."
        PopupMenuTool6.SharedProps.Caption = "&Outils"
        ButtonTool80.SharedProps.Caption = "Outils externes"
        ButtonTool81.SharedProps.Caption = "Calculatrice"
        ButtonTool82.SharedProps.Caption = "Bloc-notes Windows"
        ButtonTool83.SharedProps.Caption = "Calendrier Scolaire"
        ButtonTool84.SharedProps.Caption = "Planificateur de tâches ..."
        ButtonTool85.SharedProps.Caption = "Notes interactives LorbeVo ..."
        ButtonTool86.SharedProps.Caption = "Envoyer un message à un poste ..."
        ButtonTool87.SharedProps.Caption = "Mettre à jour les données des PC Centrale"
        ButtonTool88.SharedProps.Caption = "Options ..."
        ButtonTool88.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F12
        ButtonTool89.SharedProps.Caption = "Maintenance ..."
        ButtonTool90.SharedProps.Caption = "Récapitulatif de l'installation ..."
        PopupMenuTool7.SharedProps.Caption = "Fonctions &Spéciales"
        ButtonTool91.SharedProps.Caption = "Transférer des repas ..."
        ButtonTool92.SharedProps.Caption = "Déplacer des repas ..."
        ButtonTool93.SharedProps.Caption = "Débits manuels multiples ..."
        ButtonTool94.SharedProps.Caption = "Déplacer des réservations ..."
        ButtonTool95.SharedProps.Caption = "Débiter les réservations non consommées ..."
        ButtonTool96.SharedProps.Caption = "Préparation des repas ..."
        ButtonTool97.SharedProps.Caption = "Réception des repas ..."
        ButtonTool98.SharedProps.Caption = "Réception des pointages ..."
        ButtonTool99.SharedProps.Caption = "Générer les mots de passe ..."
        ButtonTool100.SharedProps.Caption = "Transférer les menus vers les Kiosk ..."
        ButtonTool101.SharedProps.Caption = "Absents Molière ..."
        ButtonTool102.SharedProps.Caption = "Lecteur portable ..."
        ButtonTool103.SharedProps.Caption = "Lire un chèque (lecteur de chèques)"
        ButtonTool103.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F11
        ButtonTool104.SharedProps.Caption = "PDA ..."
        ButtonTool105.SharedProps.Caption = "Charlemagne ..."
        ButtonTool106.SharedProps.Caption = "OMT ..."
        ButtonTool107.SharedProps.Caption = "Attribuer des cartes ..."
        ButtonTool108.SharedProps.Caption = "Remettre à zéro des cartes ..."
        ButtonTool109.SharedProps.Caption = "Attribuer des aides ..."
        ButtonTool110.SharedProps.Caption = "Enrôler en biométrie ..."
        ButtonTool111.SharedProps.Caption = "Récupérer les nouvelles mains du lecteur de biométrie ..."
        ButtonTool112.SharedProps.Caption = "Attribuer des photos ..."
        ButtonTool113.SharedProps.Caption = "Supprimer des photos ..."
        ButtonTool114.SharedProps.Caption = "Transférer des hôtes de division ..."
        ButtonTool115.SharedProps.Caption = "Importation SIECLE ..."
        ButtonTool116.SharedProps.Caption = "Mise à jour des données ..."
        ButtonTool117.SharedProps.Caption = "Changement d'établissement ..."
        ButtonTool118.SharedProps.Caption = "Suppression des hôtes ..."
        ButtonTool119.SharedProps.Caption = "Procédure de rentrée scolaire"
        ButtonTool120.SharedProps.Caption = "Consignes au retour des vacances"
        ButtonTool121.SharedProps.Caption = "Consignes avant les vacances"
        PopupMenuTool8.SharedProps.Caption = "&Modules"
        ButtonTool122.SharedProps.Caption = "Self ..."
        ButtonTool122.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        ButtonTool123.SharedProps.Caption = "Kiosk ..."
        ButtonTool124.SharedProps.Caption = "Réservations ..."
        ButtonTool124.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        ButtonTool125.SharedProps.Caption = "Cafétéria ..."
        ButtonTool126.SharedProps.Caption = "Bourses et aides ..."
        ButtonTool127.SharedProps.Caption = "Retards ..."
        ButtonTool127.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlT
        ButtonTool128.SharedProps.Caption = "Accès ..."
        ButtonTool128.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        ButtonTool129.SharedProps.Caption = "Clés ..."
        ButtonTool129.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlL
        ButtonTool130.SharedProps.Caption = "Photocopies ..."
        ButtonTool130.SharedProps.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        ButtonTool131.SharedProps.Caption = "Baux ..."
        ButtonTool132.SharedProps.Caption = "Sondages ..."
        ButtonTool133.SharedProps.Caption = "Articles à vendre ..."
        PopupMenuTool9.SharedProps.Caption = "Con&figuration"
        ButtonTool134.SharedProps.Caption = "Qualités ..."
        ButtonTool135.SharedProps.Caption = "Plages horaires ..."
        ButtonTool136.SharedProps.Caption = "Raisons d'opposition ..."
        ButtonTool137.SharedProps.Caption = "Self ..."
        ButtonTool138.SharedProps.Caption = "Réservations ..."
        ButtonTool139.SharedProps.Caption = "Cafétéria ..."
        ButtonTool140.SharedProps.Caption = "Bourses et aides ..."
        ButtonTool141.SharedProps.Caption = "Retards ..."
        ButtonTool142.SharedProps.Caption = "Accès ..."
        ButtonTool143.SharedProps.Caption = "Clés ..."
        ButtonTool144.SharedProps.Caption = "Photocopies ..."
        ButtonTool145.SharedProps.Caption = "Baux ..."
        ButtonTool146.SharedProps.Caption = "Kiosk ..."
        ButtonTool147.SharedProps.Caption = "Sondages ..."
        ButtonTool148.SharedProps.Caption = "Articles à vendre ..."
        ButtonTool149.SharedProps.Caption = "Cartes jetables ..."
        ButtonTool150.SharedProps.Caption = "Cantine gérée ..."
        ButtonTool151.SharedProps.Caption = "Région Ile de France (RENMEMEX) ..."
        ButtonTool152.SharedProps.Caption = "Conseil Général d'Alsace ..."
        ButtonTool153.SharedProps.Caption = "Tarifs ..."
        ButtonTool154.SharedProps.Caption = "Majorations ..."
        ButtonTool155.SharedProps.Caption = "Banques ..."
        ButtonTool156.SharedProps.Caption = "Comptes comptables ..."
        ButtonTool157.SharedProps.Caption = "Espace numérique ..."
        ButtonTool158.SharedProps.Caption = "Etablissements ..."
        ButtonTool159.SharedProps.Caption = "Vacances Scolaires ..."
        ButtonTool160.SharedProps.Caption = "Configuration générale ..."
        ButtonTool161.SharedProps.Caption = "Utilisateurs et droits ..."
        PopupMenuTool10.SharedProps.Caption = "Aide"
        ButtonTool162.SharedProps.Caption = "Prise en main rapide ..."
        ButtonTool163.SharedProps.Caption = "Guide utilisateur LorbeVo ..."
        ButtonTool163.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F1
        ButtonTool164.SharedProps.Caption = "Guide utilisateur Cafétéria ..."
        ButtonTool165.SharedProps.Caption = "Guide utilisateur Kiosk ..."
        ButtonTool166.SharedProps.Caption = "Guide utilisateur PDA (HP) ..."
        ButtonTool167.SharedProps.Caption = "Guide utilisateur PDA (Pidion) ..."
        ButtonTool168.SharedProps.Caption = "Vidéos d'autoformation ..."
        ButtonTool169.SharedProps.Caption = "Synchroniser l'heure sur Internet"
        ButtonTool170.SharedProps.Caption = "Raccourcis clavier ..."
        ButtonTool171.SharedProps.Caption = "Vérifier la configuration ..."
        ButtonTool172.SharedProps.Caption = "Assistant de configuration ..."
        ButtonTool173.SharedProps.Caption = "Foire aux questions ..."
        ButtonTool174.SharedProps.Caption = "La Hot-Line du service technique ..."
        ButtonTool175.SharedProps.Caption = "Télé-assistance ..."
        ButtonTool176.SharedProps.Caption = "Espace client"
        ButtonTool177.SharedProps.Caption = "Assistance"
        ButtonTool178.SharedProps.Caption = "Nous envoyer un e-mail ..."
        ButtonTool179.SharedProps.Caption = "Evénements globaux sur le logiciel ..."
        ButtonTool180.SharedProps.Caption = "Evénements de synchronisation ..."
        ButtonTool181.SharedProps.Caption = "Le site Internet LorbeVo"
        ButtonTool182.SharedProps.Caption = "Actualités LorbeVo"
        ButtonTool183.SharedProps.Caption = "Adresse IP externe"
        ButtonTool184.SharedProps.Caption = "Echange de fichiers sur Internet en WebShare ..."
        ButtonTool185.SharedProps.Caption = "Echange de fichiers sur Internet en FTP ..."
        ButtonTool186.SharedProps.Caption = "Historique des versions ..."
        ButtonTool187.SharedProps.Caption = "Recherche de mise à jour ..."
        ButtonTool188.SharedProps.Caption = "Mise à jour de la TeamBox ..."
        ButtonTool189.SharedProps.Caption = "Créer une installation à partir de votre version ..."
        ButtonTool190.SharedProps.Caption = "A propos de LorbeVo ..."
        ButtonTool191.SharedProps.Caption = "Élèves"
        ButtonTool191.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F2
        ButtonTool192.SharedProps.Caption = "Stagiaires"
        ButtonTool192.SharedProps.Shortcut = System.Windows.Forms.Shortcut.ShiftF2
        ButtonTool193.SharedProps.Caption = "Commensaux"
        ButtonTool193.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F3
        ButtonTool194.SharedProps.Caption = "Divisions"
        ButtonTool194.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F4
        ButtonTool195.SharedProps.Caption = "Cartes jetables"
        ButtonTool195.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F7
        ButtonTool196.SharedProps.Caption = "Encaissements"
        ButtonTool197.SharedProps.Caption = "Self"
        ButtonTool198.SharedProps.Caption = "Réservations"
        ButtonTool199.SharedProps.Caption = "Cafétéria"
        ButtonTool200.SharedProps.Caption = "Aides"
        ButtonTool201.SharedProps.Caption = "Retards"
        ButtonTool202.SharedProps.Caption = "Accès"
        ButtonTool203.SharedProps.Caption = "Clés"
        ButtonTool204.SharedProps.Caption = "Photocopies"
        ButtonTool205.SharedProps.Caption = "Cantine gérée"
        ButtonTool206.SharedProps.Caption = "Droits constatés"
        ButtonTool207.SharedProps.Caption = "Droits constatés (démo)"
        ButtonTool208.SharedProps.Caption = "Raccourcis"
        Me.MenuTS.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool1, ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11, _
            ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19, ButtonTool20, ButtonTool21, ButtonTool22, ButtonTool23, _
            ButtonTool24, ButtonTool25, ButtonTool26, ButtonTool27, ButtonTool28, ButtonTool29, ButtonTool30, ButtonTool31, ButtonTool32, ButtonTool33, PopupMenuTool2, ButtonTool34, _
            ButtonTool35, ButtonTool36, ButtonTool37, ButtonTool38, ButtonTool39, ButtonTool40, ButtonTool41, ButtonTool42, ButtonTool43, ButtonTool44, ButtonTool45, ButtonTool46, _
            ButtonTool47, ButtonTool48, ButtonTool49, ButtonTool50, ButtonTool51, ButtonTool52, ButtonTool53, ButtonTool54, ButtonTool55, ButtonTool56, ButtonTool57, ButtonTool58, _
            ButtonTool59, ButtonTool60, PopupMenuTool3, ButtonTool61, PopupMenuTool4, ButtonTool62, ButtonTool63, ButtonTool64, ButtonTool65, ButtonTool66, ButtonTool67, PopupMenuTool5, _
            ButtonTool68, ButtonTool69, ButtonTool70, ButtonTool71, ButtonTool72, ButtonTool73, ButtonTool74, ButtonTool75, ButtonTool76, ButtonTool77, ButtonTool78, ButtonTool79, _
            PopupMenuTool6, ButtonTool80, ButtonTool81, ButtonTool82, ButtonTool83, ButtonTool84, ButtonTool85, ButtonTool86, ButtonTool87, ButtonTool88, ButtonTool89, ButtonTool90, _
            PopupMenuTool7, ButtonTool91, ButtonTool92, ButtonTool93, ButtonTool94, ButtonTool95, ButtonTool96, ButtonTool97, ButtonTool98, ButtonTool99, ButtonTool100, ButtonTool101, _
            ButtonTool102, ButtonTool103, ButtonTool104, ButtonTool105, ButtonTool106, ButtonTool107, ButtonTool108, ButtonTool109, ButtonTool110, ButtonTool111, ButtonTool112, ButtonTool113, _
            ButtonTool114, ButtonTool115, ButtonTool116, ButtonTool117, ButtonTool118, ButtonTool119, ButtonTool120, ButtonTool121, PopupMenuTool8, ButtonTool122, ButtonTool123, ButtonTool124, _
            ButtonTool125, ButtonTool126, ButtonTool127, ButtonTool128, ButtonTool129, ButtonTool130, ButtonTool131, ButtonTool132, ButtonTool133, PopupMenuTool9, ButtonTool134, ButtonTool135, _
            ButtonTool136, ButtonTool137, ButtonTool138, ButtonTool139, ButtonTool140, ButtonTool141, ButtonTool142, ButtonTool143, ButtonTool144, ButtonTool145, ButtonTool146, ButtonTool147, _
            ButtonTool148, ButtonTool149, ButtonTool150, ButtonTool151, ButtonTool152, ButtonTool153, ButtonTool154, ButtonTool155, ButtonTool156, ButtonTool157, ButtonTool158, ButtonTool159, _
            ButtonTool160, ButtonTool161, PopupMenuTool10, ButtonTool162, ButtonTool163, ButtonTool164, ButtonTool165, ButtonTool166, ButtonTool167, ButtonTool168, ButtonTool169, ButtonTool170, _
            ButtonTool171, ButtonTool172, ButtonTool173, ButtonTool174, ButtonTool175, ButtonTool176, ButtonTool177, ButtonTool178, ButtonTool179, ButtonTool180, ButtonTool181, ButtonTool182, _
            ButtonTool183, ButtonTool184, ButtonTool185, ButtonTool186, ButtonTool187, ButtonTool188, ButtonTool189, ButtonTool190, ButtonTool191, ButtonTool192, ButtonTool193, ButtonTool194, _
            ButtonTool195, ButtonTool196, ButtonTool197, ButtonTool198, ButtonTool199, ButtonTool200, ButtonTool201, ButtonTool202, ButtonTool203, ButtonTool204, ButtonTool205, ButtonTool206, _
            ButtonTool207, ButtonTool208})
        PopupMenuTool1.Tools.AddTool("mnuFichierEleve")
        PopupMenuTool1.Tools.AddTool("mnuFichierEleveListe")
        PopupMenuTool1.Tools.AddTool("mnuFichierStagiaire")
        PopupMenuTool1.Tools.AddTool("mnuFichierStagiaireListe")
        PopupMenuTool1.Tools.AddTool("mnuFichierCommensaux")
        PopupMenuTool1.Tools.AddTool("mnuFichierCommensauxListe")
        PopupMenuTool1.Tools.AddTool("mnuFichierDivision")
        PopupMenuTool1.Tools.AddTool("mnuFichierGroupe")
        PopupMenuTool1.Tools.AddTool("mnuFichierJET")
        PopupMenuTool1.Tools.AddTool("mnuHistoResto").InstanceProps.IsFirstInGroup = True
        PopupMenuTool1.Tools.AddTool("mnuHistoCafet")
        PopupMenuTool1.Tools.AddTool("mnuHistoRetard")
        PopupMenuTool1.Tools.AddTool("mnuHistoAcces")
        PopupMenuTool1.Tools.AddTool("mnuFichierDoublon").InstanceProps.IsFirstInGroup = True
        PopupMenuTool1.Tools.AddTool("mnuFichierFicheSupprime")
        PopupMenuTool1.Tools.AddTool("mnuFichierFicheCache")
        PopupMenuTool1.Tools.AddTool("mnuFichierFicheBloque")
        PopupMenuTool1.Tools.AddTool("mnuFichierPanier")
        PopupMenuTool1.Tools.AddTool("mnuFichierListeModif")
        PopupMenuTool1.Tools.AddTool("mnuFichierRecapPlageHoraire")
        PopupMenuTool1.Tools.AddTool("mnuFichierStat")
        PopupMenuTool1.Tools.AddTool("mnuFichierMajoration").InstanceProps.IsFirstInGroup = True
        PopupMenuTool1.Tools.AddTool("mnuFichierMessage")
        PopupMenuTool1.Tools.AddTool("mnuFichierOpposition")
        PopupMenuTool1.Tools.AddTool("mnuFichierCarteRemplace")
        PopupMenuTool1.Tools.AddTool("mnuFichierQuota")
        PopupMenuTool1.Tools.AddTool("mnuFichierImport").InstanceProps.IsFirstInGroup = True
        PopupMenuTool1.Tools.AddTool("mnuFichierExport")
        PopupMenuTool1.Tools.AddTool("mnuFichierSauvegarder")
        PopupMenuTool1.Tools.AddTool("mnuFichierChangeUser").InstanceProps.IsFirstInGroup = True
        PopupMenuTool1.Tools.AddTool("mnuFichierRelancer")
        PopupMenuTool1.Tools.AddTool("mnuFichierVerrouiller")
        PopupMenuTool1.Tools.AddTool("mnuFichierQuitter")
        PopupMenuTool2.Tools.AddTool("mnuEditHote")
        PopupMenuTool2.Tools.AddTool("mnuEditEcran")
        PopupMenuTool2.Tools.AddTool("mnuEditIndividuel")
        PopupMenuTool2.Tools.AddTool("mnuEditAvis").InstanceProps.IsFirstInGroup = True
        PopupMenuTool2.Tools.AddTool("mnuEditBE")
        PopupMenuTool2.Tools.AddTool("mnuEditFQE")
        PopupMenuTool2.Tools.AddTool("mnuEditBalance")
        PopupMenuTool2.Tools.AddTool("mnuEditListeRIB")
        PopupMenuTool2.Tools.AddTool("mnuEditJournal")
        PopupMenuTool2.Tools.AddTool("mnuEditConsommation")
        PopupMenuTool2.Tools.AddTool("mnuEditRepas").InstanceProps.IsFirstInGroup = True
        PopupMenuTool2.Tools.AddTool("mnuEditCafet")
        PopupMenuTool2.Tools.AddTool("mnuEditReserv")
        PopupMenuTool2.Tools.AddTool("mnuEditAide")
        PopupMenuTool2.Tools.AddTool("mnuEditRetard")
        PopupMenuTool2.Tools.AddTool("mnuEditAcces")
        PopupMenuTool2.Tools.AddTool("mnuEditGestClef")
        PopupMenuTool2.Tools.AddTool("mnuEditPhotocop")
        PopupMenuTool2.Tools.AddTool("mnuEditBail")
        PopupMenuTool2.Tools.AddTool("mnuEditSondage")
        PopupMenuTool2.Tools.AddTool("mnuEditArticleAVendre")
        PopupMenuTool2.Tools.AddTool("mnuEditJet")
        PopupMenuTool2.Tools.AddTool("mnuEditCantineGeree")
        PopupMenuTool2.Tools.AddTool("mnuEditCollectiviteValraZo")
        PopupMenuTool2.Tools.AddTool("mnuEditEtiquette").InstanceProps.IsFirstInGroup = True
        PopupMenuTool2.Tools.AddTool("mnuEditPhoto")
        PopupMenuTool2.Tools.AddTool("mnuEditReImprimer").InstanceProps.IsFirstInGroup = True
        PopupMenuTool3.Tools.AddTool("mnuAffichRefresh")
        PopupMenuTool3.Tools.AddTool("mnuAffichAtteindre")
        PopupMenuTool3.Tools.AddTool("mnuAffichRechercher")
        PopupMenuTool3.Tools.AddTool("mnuAffichRaccourcis").InstanceProps.IsFirstInGroup = True
        PopupMenuTool4.Tools.AddTool("mnuAffichAtteindreFirst")
        PopupMenuTool4.Tools.AddTool("mnuAffichAtteindrePrevious")
        PopupMenuTool4.Tools.AddTool("mnuAffichAtteindreNext")
        PopupMenuTool4.Tools.AddTool("mnuAffichAtteindreLast")
        PopupMenuTool5.Tools.AddTool("mnuComptaEncaissSimple")
        PopupMenuTool5.Tools.AddTool("mnuComptaEncaissGroupe")
        PopupMenuTool5.Tools.AddTool("mnuComptaValiderChqKiosk")
        PopupMenuTool5.Tools.AddTool("mnuComptaPaiementInternet")
        PopupMenuTool5.Tools.AddTool("mnuComptaTransfert").InstanceProps.IsFirstInGroup = True
        PopupMenuTool5.Tools.AddTool("mnuComptaFacture")
        PopupMenuTool5.Tools.AddTool("mnuComptaFactureCharlemagne")
        PopupMenuTool5.Tools.AddTool("mnuComptaRembours")
        PopupMenuTool5.Tools.AddTool("mnuComptaPrelevement")
        PopupMenuTool5.Tools.AddTool("mnuComptaCorrectif")
        PopupMenuTool5.Tools.AddTool("mnuComptaSituation").InstanceProps.IsFirstInGroup = True
        PopupMenuTool5.Tools.AddTool("mnuComptaCloture")
        PopupMenuTool6.Tools.AddTool("mnuOutilExterne")
        PopupMenuTool6.Tools.AddTool("mnuOutilCalc")
        PopupMenuTool6.Tools.AddTool("mnuOutilNotepad")
        PopupMenuTool6.Tools.AddTool("mnuOutilCalandar")
        PopupMenuTool6.Tools.AddTool("mnuOutilPlannifTache").InstanceProps.IsFirstInGroup = True
        PopupMenuTool6.Tools.AddTool("mnuOutilNote")
        PopupMenuTool6.Tools.AddTool("mnuOutilSendMessage")
        PopupMenuTool6.Tools.AddTool("mnuOutilRefreshDataCentrale")
        PopupMenuTool6.Tools.AddTool("mnuOutilOption").InstanceProps.IsFirstInGroup = True
        PopupMenuTool6.Tools.AddTool("mnuOutilMaintenance")
        PopupMenuTool6.Tools.AddTool("mnuOutilRecap")
        PopupMenuTool7.Tools.AddTool("mnuSpecialTransfertRepas")
        PopupMenuTool7.Tools.AddTool("mnuSpecialDeplacerRepas")
        PopupMenuTool7.Tools.AddTool("mnuSpecialDebitManuelMultiple")
        PopupMenuTool7.Tools.AddTool("mnuSpecialDeplacerReserv")
        PopupMenuTool7.Tools.AddTool("mnuSpecialDebitReservNonConso")
        PopupMenuTool7.Tools.AddTool("mnuSpecialPrepaRepas").InstanceProps.IsFirstInGroup = True
        PopupMenuTool7.Tools.AddTool("mnuSpecialRecepRepas")
        PopupMenuTool7.Tools.AddTool("mnuSpecialRecepRepasPointage")
        PopupMenuTool7.Tools.AddTool("mnuSpecialGenererPasse").InstanceProps.IsFirstInGroup = True
        PopupMenuTool7.Tools.AddTool("mnuSpecialTransfertMenuKiosk")
        PopupMenuTool7.Tools.AddTool("mnuSpecialAbsentMoliere").InstanceProps.IsFirstInGroup = True
        PopupMenuTool7.Tools.AddTool("mnuSpecialLecteurPortable")
        PopupMenuTool7.Tools.AddTool("mnuSpecialCheque")
        PopupMenuTool7.Tools.AddTool("mnuSpecialPDA")
        PopupMenuTool7.Tools.AddTool("mnuSpecialCharlemagne")
        PopupMenuTool7.Tools.AddTool("mnuSpecialOmtLvs")
        PopupMenuTool7.Tools.AddTool("mnuSpecialAttribCarte").InstanceProps.IsFirstInGroup = True
        PopupMenuTool7.Tools.AddTool("mnuSpecialRazCarte")
        PopupMenuTool7.Tools.AddTool("mnuSpecialAttribAide")
        PopupMenuTool7.Tools.AddTool("mnuSpecialBiometrieEnroler")
        PopupMenuTool7.Tools.AddTool("mnuSpecialBiometrieSvgNouvellesMains")
        PopupMenuTool7.Tools.AddTool("mnuSpecialAttribPhoto")
        PopupMenuTool7.Tools.AddTool("mnuSpecialRazPhoto")
        PopupMenuTool7.Tools.AddTool("mnuSpecialTransfertDivision")
        PopupMenuTool7.Tools.AddTool("mnuSpecialImportSiecle").InstanceProps.IsFirstInGroup = True
        PopupMenuTool7.Tools.AddTool("mnuSpecialMAJ")
        PopupMenuTool7.Tools.AddTool("mnuSpecialChangementEtablissement")
        PopupMenuTool7.Tools.AddTool("mnuSpecialSuppressionHote")
        PopupMenuTool7.Tools.AddTool("mnuRentreeScolaireProcedure").InstanceProps.IsFirstInGroup = True
        PopupMenuTool7.Tools.AddTool("mnuSpecialRetourVacances")
        PopupMenuTool7.Tools.AddTool("mnuSpecialBientotVacances")
        PopupMenuTool8.Tools.AddTool("mnuModuleSelf")
        PopupMenuTool8.Tools.AddTool("mnuModuleKiosk")
        PopupMenuTool8.Tools.AddTool("mnuModuleReserv")
        PopupMenuTool8.Tools.AddTool("mnuModuleCafet")
        PopupMenuTool8.Tools.AddTool("mnuModuleAide")
        PopupMenuTool8.Tools.AddTool("mnuModuleRetard")
        PopupMenuTool8.Tools.AddTool("mnuModuleAcces")
        PopupMenuTool8.Tools.AddTool("mnuModuleGestClef")
        PopupMenuTool8.Tools.AddTool("mnuModulePhotocop")
        PopupMenuTool8.Tools.AddTool("mnuModuleBail")
        PopupMenuTool8.Tools.AddTool("mnuModuleSondage")
        PopupMenuTool8.Tools.AddTool("mnuModuleArticleAVendre")
        PopupMenuTool9.Tools.AddTool("mnuConfigQualite")
        PopupMenuTool9.Tools.AddTool("mnuConfigPlageHoraire")
        PopupMenuTool9.Tools.AddTool("mnuConfigOppositionRaison")
        PopupMenuTool9.Tools.AddTool("mnuConfigSelf").InstanceProps.IsFirstInGroup = True
        PopupMenuTool9.Tools.AddTool("mnuConfigReserv")
        PopupMenuTool9.Tools.AddTool("mnuConfigCafet")
        PopupMenuTool9.Tools.AddTool("mnuConfigAide")
        PopupMenuTool9.Tools.AddTool("mnuConfigRetard")
        PopupMenuTool9.Tools.AddTool("mnuConfigAcces")
        PopupMenuTool9.Tools.AddTool("mnuConfigGestClef")
        PopupMenuTool9.Tools.AddTool("mnuConfigPhotocop")
        PopupMenuTool9.Tools.AddTool("mnuConfigBail")
        PopupMenuTool9.Tools.AddTool("mnuConfigKiosk")
        PopupMenuTool9.Tools.AddTool("mnuConfigSondage")
        PopupMenuTool9.Tools.AddTool("mnuConfigArticleAVendre")
        PopupMenuTool9.Tools.AddTool("mnuConfigJET")
        PopupMenuTool9.Tools.AddTool("mnuConfigCantineGeree")
        PopupMenuTool9.Tools.AddTool("mnuConfigCollectiviteValraZo")
        PopupMenuTool9.Tools.AddTool("mnuConfigCollectiviteAlsace")
        PopupMenuTool9.Tools.AddTool("mnuConfigTarif").InstanceProps.IsFirstInGroup = True
        PopupMenuTool9.Tools.AddTool("mnuConfigMajoration")
        PopupMenuTool9.Tools.AddTool("mnuConfigBanque")
        PopupMenuTool9.Tools.AddTool("mnuConfigCompte")
        PopupMenuTool9.Tools.AddTool("mnuConfigEspaceNum").InstanceProps.IsFirstInGroup = True
        PopupMenuTool9.Tools.AddTool("mnuConfigEtab")
        PopupMenuTool9.Tools.AddTool("mnuConfigVacances")
        PopupMenuTool9.Tools.AddTool("mnuConfigGlobal")
        PopupMenuTool9.Tools.AddTool("mnuConfigAdmin")
        PopupMenuTool10.Tools.AddTool("mnuHelpPriseEnMainRapide")
        PopupMenuTool10.Tools.AddTool("mnuHelpAfficherLorbeVo")
        PopupMenuTool10.Tools.AddTool("mnuHelpAfficherCafet")
        PopupMenuTool10.Tools.AddTool("mnuHelpAfficherKiosk")
        PopupMenuTool10.Tools.AddTool("mnuHelpAfficherPDAHP")
        PopupMenuTool10.Tools.AddTool("mnuHelpAfficherPDAPidion")
        PopupMenuTool10.Tools.AddTool("mnuHelpVideoPresentation")
        PopupMenuTool10.Tools.AddTool("mnuHelpSynchroHeure").InstanceProps.IsFirstInGroup = True
        PopupMenuTool10.Tools.AddTool("mnuHelpRaccourcis")
        PopupMenuTool10.Tools.AddTool("mnuHelpVerifConfig")
        PopupMenuTool10.Tools.AddTool("mnuHelpAssistant")
        PopupMenuTool10.Tools.AddTool("mnuHelpFAQ")
        PopupMenuTool10.Tools.AddTool("mnuHelpAssistance").InstanceProps.IsFirstInGroup = True
        PopupMenuTool10.Tools.AddTool("mnuHelpTeleMaintenance")
        PopupMenuTool10.Tools.AddTool("mnuHelpAccesEspaceClient")
        PopupMenuTool10.Tools.AddTool("mnuHelpTSAssistance")
        PopupMenuTool10.Tools.AddTool("mnuHelpSendMail")
        PopupMenuTool10.Tools.AddTool("mnuHelpEvenementSoft").InstanceProps.IsFirstInGroup = True
        PopupMenuTool10.Tools.AddTool("mnuHelpEvenementSynchro")
        PopupMenuTool10.Tools.AddTool("mnuHelpWebTS").InstanceProps.IsFirstInGroup = True
        PopupMenuTool10.Tools.AddTool("mnuHelpActualite")
        PopupMenuTool10.Tools.AddTool("mnuHelpIPWan")
        PopupMenuTool10.Tools.AddTool("mnuHelpWebShare")
        PopupMenuTool10.Tools.AddTool("mnuHelpFTP")
        PopupMenuTool10.Tools.AddTool("mnuHelpHistoVersion").InstanceProps.IsFirstInGroup = True
        PopupMenuTool10.Tools.AddTool("mnuHelpMajNET")
        PopupMenuTool10.Tools.AddTool("mnuHelpMajTeamBox")
        PopupMenuTool10.Tools.AddTool("mnuHelpCreatePatch")
        PopupMenuTool10.Tools.AddTool("mnuHelpAbout").InstanceProps.IsFirstInGroup = True
        '
        '_frmMain_Toolbars_Dock_Area_Left
        '
        Me._frmMain_Toolbars_Dock_Area_Left.Dock = System.Windows.Forms.DockStyle.Left
        Me._frmMain_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmMain_Toolbars_Dock_Area_Left.Name = "_frmMain_Toolbars_Dock_Area_Left"
        Me._frmMain_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 678)
        Me._frmMain_Toolbars_Dock_Area_Left.ToolbarsManager = Me.MenuTS
        '
        '_frmMain_Toolbars_Dock_Area_Right
        '
        Me._frmMain_Toolbars_Dock_Area_Right.Dock = System.Windows.Forms.DockStyle.Right
        Me._frmMain_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmMain_Toolbars_Dock_Area_Right.Name = "_frmMain_Toolbars_Dock_Area_Right"
        Me._frmMain_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 678)
        Me._frmMain_Toolbars_Dock_Area_Right.ToolbarsManager = Me.MenuTS
        '
        '_frmMain_Toolbars_Dock_Area_Top
        '
        Me._frmMain_Toolbars_Dock_Area_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me._frmMain_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmMain_Toolbars_Dock_Area_Top.Name = "_frmMain_Toolbars_Dock_Area_Top"
        Me._frmMain_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1024, 17)
        Me._frmMain_Toolbars_Dock_Area_Top.ToolbarsManager = Me.MenuTS
        '
        '_frmMain_Toolbars_Dock_Area_Bottom
        '
        Me._frmMain_Toolbars_Dock_Area_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me._frmMain_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmMain_Toolbars_Dock_Area_Bottom.Name = "_frmMain_Toolbars_Dock_Area_Bottom"
        Me._frmMain_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1024, 0)
        Me._frmMain_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.MenuTS
        '
        'frmMain
        '
        Me.ClientSize = New System.Drawing.Size(1024, 712)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmMain_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.StatusBar)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(800, 600)
        Me.Name = "frmMain"
        Me.Text = "LorbeVo OPTIMUM"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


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
