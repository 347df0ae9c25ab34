Imports System.ComponentModel
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors

Partial Public Class frmUser
    Inherits FormTS

    'REMARQUE : la procédure suivante est requise par Windows Form Designer
    'Elle peut être modifiée à l'aide de Windows Form Designer.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance145 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem412 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem460 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem312 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem201 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem222 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem468 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem127 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem380 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem408 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem403 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem474 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem287 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem331 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem204 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem181 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem128 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem297 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem92 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance128 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem455 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem40 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem138 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem376 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem94 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem25 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Configuration qualités, plages horaires, Etblissement, Vacances, Configuration g" & _
                "lobale.", Infragistics.Win.ToolTipImage.Default, "Configuration du logiciel", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance136 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ValueListItem231 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem347 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem91 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Me.tabPageGeneral = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.optExportationDonnees = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreExportationDonnees = New Infragistics.Win.Misc.UltraLabel()
        Me.optGestionCarteRemplace = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreGestionCarteRemplace = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType2General = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType1General = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType0General = New Infragistics.Win.Misc.UltraLabel()
        Me.optAdministrationUtilisateurs = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optImportationDonnees = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optOperationsDebutAnneeScolaire = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optAdministrationBaseDonnees = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optOutilsMaintenance = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optConfigurationLogiciel = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optGestionOppositions = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreGestionOppositions = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAdministrationUtilisateurs = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreImportationDonnees = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreOperationsDebutAnneeScolaire = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAdministrationBaseDonnees = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreOutilsMaintenance = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreConfigurationLogiciel = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageFiches = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cboEtablissementAfficherDemarrage = New VELRELIA.ControlsLook.TS_ComboEtab()
        Me.grdEtablissementAutoriseAffichage = New VELRELIA.ControlsLook.TS_SelectGrid()
        Me.lblTitreAccesType2Fiches = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType1Fiches = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType0Fiches = New Infragistics.Win.Misc.UltraLabel()
        Me.optFichesDivisions = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optFichesCommensaux = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optFichesEleves = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreFichesDivisions = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreFichesCommensaux = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreFichesEleves = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreEtablissementAfficherDemarrage = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreEtablissementsAutorisesAffichage = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageCarteJetable = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.optCarteJetableEncaissement = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreCarteJetableEncaissement = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType2CarteJetable = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType1CarteJetable = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType0CarteJetable = New Infragistics.Win.Misc.UltraLabel()
        Me.optCarteJetableBrulage = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optCarteJetableActivation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optCarteJetableConsommationManuelle = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optCarteJetableEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optCarteJetableVisualisation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreCarteJetableBrulage = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreCarteJetableActivation = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreCarteJetableConsommationManuelle = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreCarteJetableEdition = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreCarteJetable = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageSelf = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblTitreAccesType2Self2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType2Self = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType1Self2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType1Self = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType0Self2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType0Self = New Infragistics.Win.Misc.UltraLabel()
        Me.optSelfPlageHoraire = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optSelfConfiguration = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optSelfExecution = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optSelfVisualisation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optSelfEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optSelfHistorique = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.optSelf = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreSelfConfiguration = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreSelfExploitation = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreSelfEncaissement = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreSelfEdition = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreSelfHistorique = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreSelf = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageAide = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblTitreAccesType2Aides = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType1Aides = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType0Aides = New Infragistics.Win.Misc.UltraLabel()
        Me.optAideConfiguration = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optAideEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optAideHistorique = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optAideVisualisation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreAideConfiguration = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAideEdition = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAideHistorique = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAideVisualisation = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageReservation = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblTitreAccesType2Reservation = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType1Reservation = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType0Reservation = New Infragistics.Win.Misc.UltraLabel()
        Me.optReservationConfiguration = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optReservationEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optReservationHistorique = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optReservationVisualisation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreReservationConfiguration = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreReservationEdition = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreReservationHistorique = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreReservationVisualisation = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageCafeteria = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblTitreAccesType2Cafeteria = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType1Cafeteria = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType0Cafeteria = New Infragistics.Win.Misc.UltraLabel()
        Me.optCafeteriaPlageHoraire = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optCafeteriaConfiguration = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optCafeteriaEncaissement = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optCafeteriaEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optCafeteriaHistorique = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.optCafeteriaVisualisation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreCafeteriaConfiguration = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreCafeteriaEncaissement = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreCafeteriaEdition = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreCafeteriaHistorique = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreCafeteria = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageRetard = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblTitreAccesType2Retard = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType1Retard = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType0Retard = New Infragistics.Win.Misc.UltraLabel()
        Me.optRetardConfiguration = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optRetardEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optRetardHistorique = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optRetardVisualisation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreRetardConfiguration = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreRetardEdition = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreRetardHistorique = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreRetard = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageAcces = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblTitreAccesType2Acces = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType1Acces = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType0Acces = New Infragistics.Win.Misc.UltraLabel()
        Me.optAccesConfiguration = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optAccesTelecommande = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optAccesEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optAccesHistorique = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optAccesVisualisation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreAccesConfiguration = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesTelecommande = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesEdition = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesHistorique = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAcces = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPagePhotocopie = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblTitreAccesType2Photocopie = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType1Photocopie = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType0Photocopie = New Infragistics.Win.Misc.UltraLabel()
        Me.optPhotocopieConfiguration = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optPhotocopieEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optPhotocopieHistorique = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optPhotocopieVisualisation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitrePhotocopieConfiguration = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitrePhotocopieEdition = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitrePhotocopieHistorique = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitrePhotocopie = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageGestClef = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblTitreAccesType2GestClef = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType1GestClef = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType0GestClef = New Infragistics.Win.Misc.UltraLabel()
        Me.optGestClefConfiguration = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optGestClefHistorique = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optGestClefEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optGestClefVisualisation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreGestClefConfiguration = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGestClefHistorique = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGestClefEdition = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreGestClefVisualisation = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageComptabilite = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.optPaiementSepare = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optReaffectation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitrePaiementSepare = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreReaffectation = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType2Comptabilite = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType1Comptabilite = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType0Comptabilite = New Infragistics.Win.Misc.UltraLabel()
        Me.optFacturation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optTransfert = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optRemboursement = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optPrelevement = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optEncaissement = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optComptabiliteConfiguration = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optComptabiliteEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optComptabiliteVisualisation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreFacturation = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreTransfert = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreRemboursement = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitrePrelevement = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreEncaissement = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreComptabiliteConfiguration = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreComptabiliteEdition = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreComptabilite = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageELRETRA = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblTitreAccesType2Elretra = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType1Elretra = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType0Elretra = New Infragistics.Win.Misc.UltraLabel()
        Me.optELRETRAContentieux = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optELRETRAMaintenance = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optELRETRAModificationMultiple = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optELRETRAModificationFiche = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optELRETRAConfiguration = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optELRETRAValidationEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optELRETRAEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optELRETRAVisualisation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreELRETRAContentieux = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreELRETRAMaintenance = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreELRETRAModificationMultiple = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreELRETRAModificationFiche = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreELRETRAConfiguration = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreELRETRAValidationEdition = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreELRETRAEdition = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreELRETRA = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageSondage = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblTitreAccesType2Sondage = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType1Sondage = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType0Sondage = New Infragistics.Win.Misc.UltraLabel()
        Me.optSondageConfiguration = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optSondageEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optSondageHistorique = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optSondageVisualisation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreSondageConfiguration = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreSondageEdition = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreSondageHistorique = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreSondage = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageArticleAVendre = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblTitreAccesType2ArticleAVendre = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType1ArticleAVendre = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreAccesType0ArticleAVendre = New Infragistics.Win.Misc.UltraLabel()
        Me.optArticleAVendreConfiguration = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optArticleAVendreEdition = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optArticleAVendreHistorique = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optArticleAVendreVisualisation = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblTitreArticleAVendreConfiguration = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreArticleAVendreEdition = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreArticleAVendreHistorique = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitreArticleAVendre = New Infragistics.Win.Misc.UltraLabel()
        Me.tabPageUtilisateur = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTitreUtilisateur = New System.Windows.Forms.Label()
        Me.grdUser = New VELRELIA.ControlsLook.TS_Grid()
        Me.BoutonsUser = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.tabPageGroupe = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabDroits = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.BoutonsGroupeUser = New VELRELIA.ControlsLook.TS_BoutonsEditDetail()
        Me.grdGroupeUser = New VELRELIA.ControlsLook.TS_Grid()
        Me.lblTitreGroupe = New System.Windows.Forms.Label()
        Me.tabUser = New VELRELIA.ControlsLook.TS_TabControl(Me.components)
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.ToolTip = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.pnlForm.SuspendLayout()
        Me.tabPageGeneral.SuspendLayout()
        CType(Me.optExportationDonnees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optGestionCarteRemplace, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAdministrationUtilisateurs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optImportationDonnees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optOperationsDebutAnneeScolaire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAdministrationBaseDonnees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optOutilsMaintenance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optConfigurationLogiciel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optGestionOppositions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageFiches.SuspendLayout()
        CType(Me.optFichesDivisions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optFichesCommensaux, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optFichesEleves, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageCarteJetable.SuspendLayout()
        CType(Me.optCarteJetableEncaissement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCarteJetableBrulage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCarteJetableActivation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCarteJetableConsommationManuelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCarteJetableEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCarteJetableVisualisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageSelf.SuspendLayout()
        CType(Me.optSelfPlageHoraire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSelfConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSelfExecution, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSelfVisualisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSelfEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSelfHistorique, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSelf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageAide.SuspendLayout()
        CType(Me.optAideConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAideEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAideHistorique, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAideVisualisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageReservation.SuspendLayout()
        CType(Me.optReservationConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optReservationEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optReservationHistorique, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optReservationVisualisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageCafeteria.SuspendLayout()
        CType(Me.optCafeteriaPlageHoraire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCafeteriaConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCafeteriaEncaissement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCafeteriaEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCafeteriaHistorique, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCafeteriaVisualisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageRetard.SuspendLayout()
        CType(Me.optRetardConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optRetardEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optRetardHistorique, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optRetardVisualisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageAcces.SuspendLayout()
        CType(Me.optAccesConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAccesTelecommande, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAccesEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAccesHistorique, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAccesVisualisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPagePhotocopie.SuspendLayout()
        CType(Me.optPhotocopieConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPhotocopieEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPhotocopieHistorique, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPhotocopieVisualisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageGestClef.SuspendLayout()
        CType(Me.optGestClefConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optGestClefHistorique, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optGestClefEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optGestClefVisualisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageComptabilite.SuspendLayout()
        CType(Me.optPaiementSepare, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optReaffectation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optFacturation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optTransfert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optRemboursement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPrelevement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optEncaissement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optComptabiliteConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optComptabiliteEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optComptabiliteVisualisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageELRETRA.SuspendLayout()
        CType(Me.optELRETRAContentieux, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optELRETRAMaintenance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optELRETRAModificationMultiple, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optELRETRAModificationFiche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optELRETRAConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optELRETRAValidationEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optELRETRAEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optELRETRAVisualisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageSondage.SuspendLayout()
        CType(Me.optSondageConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSondageEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSondageHistorique, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSondageVisualisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageArticleAVendre.SuspendLayout()
        CType(Me.optArticleAVendreConfiguration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optArticleAVendreEdition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optArticleAVendreHistorique, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optArticleAVendreVisualisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageUtilisateur.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        Me.tabPageGroupe.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.tabDroits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDroits.SuspendLayout()
        CType(Me.tabUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabUser.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlForm
        '
        Me.pnlForm.Controls.Add(Me.tabUser)
        Me.pnlForm.Size = New System.Drawing.Size(992, 571)
        Me.pnlForm.Controls.SetChildIndex(Me.tabUser, 0)
        '
        'tabPageGeneral
        '
        Me.tabPageGeneral.Controls.Add(Me.optExportationDonnees)
        Me.tabPageGeneral.Controls.Add(Me.lblTitreExportationDonnees)
        Me.tabPageGeneral.Controls.Add(Me.optGestionCarteRemplace)
        Me.tabPageGeneral.Controls.Add(Me.lblTitreGestionCarteRemplace)
        Me.tabPageGeneral.Controls.Add(Me.lblTitreAccesType2General)
        Me.tabPageGeneral.Controls.Add(Me.lblTitreAccesType1General)
        Me.tabPageGeneral.Controls.Add(Me.lblTitreAccesType0General)
        Me.tabPageGeneral.Controls.Add(Me.optAdministrationUtilisateurs)
        Me.tabPageGeneral.Controls.Add(Me.optImportationDonnees)
        Me.tabPageGeneral.Controls.Add(Me.optOperationsDebutAnneeScolaire)
        Me.tabPageGeneral.Controls.Add(Me.optAdministrationBaseDonnees)
        Me.tabPageGeneral.Controls.Add(Me.optOutilsMaintenance)
        Me.tabPageGeneral.Controls.Add(Me.optConfigurationLogiciel)
        Me.tabPageGeneral.Controls.Add(Me.optGestionOppositions)
        Me.tabPageGeneral.Controls.Add(Me.lblTitreGestionOppositions)
        Me.tabPageGeneral.Controls.Add(Me.lblTitreAdministrationUtilisateurs)
        Me.tabPageGeneral.Controls.Add(Me.lblTitreImportationDonnees)
        Me.tabPageGeneral.Controls.Add(Me.lblTitreOperationsDebutAnneeScolaire)
        Me.tabPageGeneral.Controls.Add(Me.lblTitreAdministrationBaseDonnees)
        Me.tabPageGeneral.Controls.Add(Me.lblTitreOutilsMaintenance)
        Me.tabPageGeneral.Controls.Add(Me.lblTitreConfigurationLogiciel)
        Me.tabPageGeneral.Location = New System.Drawing.Point(2, 41)
        Me.tabPageGeneral.Name = "tabPageGeneral"
        Me.tabPageGeneral.Size = New System.Drawing.Size(803, 272)
        '
        'optExportationDonnees
        '
        Appearance145.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance145.ForeColor = System.Drawing.Color.Transparent
        Appearance145.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optExportationDonnees.Appearance = Appearance145
        Me.optExportationDonnees.BackColor = System.Drawing.Color.Transparent
        Me.optExportationDonnees.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optExportationDonnees.CheckedIndex = 0
        ValueListItem412.DataValue = "0"
        ValueListItem412.DisplayText = ""
        ValueListItem460.DataValue = "1"
        ValueListItem460.DisplayText = ""
        ValueListItem312.DataValue = "2"
        ValueListItem312.DisplayText = ""
        Me.optExportationDonnees.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem412, ValueListItem460, ValueListItem312})
        Me.optExportationDonnees.ItemSpacingHorizontal = 71
        Me.optExportationDonnees.ItemSpacingVertical = 5
        Me.optExportationDonnees.Location = New System.Drawing.Point(280, 224)
        Me.optExportationDonnees.Name = "optExportationDonnees"
        Me.optExportationDonnees.Size = New System.Drawing.Size(233, 18)
        Me.optExportationDonnees.TabIndex = 11
        Me.optExportationDonnees.Text = "0"
        Me.optExportationDonnees.TextIndentation = 2
        Me.optExportationDonnees.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblTitreExportationDonnees
        '
        Appearance29.ForeColor = System.Drawing.Color.Black
        Appearance29.TextHAlignAsString = "Left"
        Appearance29.TextVAlignAsString = "Middle"
        Me.lblTitreExportationDonnees.Appearance = Appearance29
        Me.lblTitreExportationDonnees.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreExportationDonnees.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreExportationDonnees.Location = New System.Drawing.Point(8, 224)
        Me.lblTitreExportationDonnees.Name = "lblTitreExportationDonnees"
        Me.lblTitreExportationDonnees.Size = New System.Drawing.Size(235, 18)
        Me.lblTitreExportationDonnees.TabIndex = 10
        Me.lblTitreExportationDonnees.Text = "Exportation des données"
        '
        'optGestionCarteRemplace
        '
        Appearance56.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance56.ForeColor = System.Drawing.Color.Transparent
        Appearance56.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optGestionCarteRemplace.Appearance = Appearance56
        Me.optGestionCarteRemplace.BackColor = System.Drawing.Color.Transparent
        Me.optGestionCarteRemplace.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optGestionCarteRemplace.CheckedIndex = 0
        ValueListItem201.DataValue = "0"
        ValueListItem201.DisplayText = ""
        ValueListItem222.DataValue = "1"
        ValueListItem222.DisplayText = ""
        ValueListItem468.DataValue = "2"
        ValueListItem468.DisplayText = ""
        Me.optGestionCarteRemplace.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem201, ValueListItem222, ValueListItem468})
        Me.optGestionCarteRemplace.ItemSpacingHorizontal = 71
        Me.optGestionCarteRemplace.ItemSpacingVertical = 5
        Me.optGestionCarteRemplace.Location = New System.Drawing.Point(280, 200)
        Me.optGestionCarteRemplace.Name = "optGestionCarteRemplace"
        Me.optGestionCarteRemplace.Size = New System.Drawing.Size(233, 18)
        Me.optGestionCarteRemplace.TabIndex = 9
        Me.optGestionCarteRemplace.Text = "0"
        Me.optGestionCarteRemplace.TextIndentation = 2
        Me.optGestionCarteRemplace.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'lblTitreGestionCarteRemplace
        '
        Appearance70.ForeColor = System.Drawing.Color.Black
        Appearance70.TextHAlignAsString = "Left"
        Appearance70.TextVAlignAsString = "Middle"
        Me.lblTitreGestionCarteRemplace.Appearance = Appearance70
        Me.lblTitreGestionCarteRemplace.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreGestionCarteRemplace.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreGestionCarteRemplace.Location = New System.Drawing.Point(8, 200)
        Me.lblTitreGestionCarteRemplace.Name = "lblTitreGestionCarteRemplace"
        Me.lblTitreGestionCarteRemplace.Size = New System.Drawing.Size(235, 18)
        Me.lblTitreGestionCarteRemplace.TabIndex = 8
        Me.lblTitreGestionCarteRemplace.Text = "Gestion des cartes de remplacement"
        '
        'lblTitreAccesType2General
        '
        Appearance27.ForeColor = System.Drawing.Color.Black
        Appearance27.TextHAlignAsString = "Left"
        Appearance27.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType2General.Appearance = Appearance27
        Me.lblTitreAccesType2General.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType2General.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType2General.Location = New System.Drawing.Point(450, 8)
        Me.lblTitreAccesType2General.Name = "lblTitreAccesType2General"
        Me.lblTitreAccesType2General.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType2General.TabIndex = 0
        Me.lblTitreAccesType2General.Text = "Acces Total"
        '
        'lblTitreAccesType1General
        '
        Appearance5.ForeColor = System.Drawing.Color.Black
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType1General.Appearance = Appearance5
        Me.lblTitreAccesType1General.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType1General.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType1General.Location = New System.Drawing.Point(344, 8)
        Me.lblTitreAccesType1General.Name = "lblTitreAccesType1General"
        Me.lblTitreAccesType1General.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType1General.TabIndex = 0
        Me.lblTitreAccesType1General.Text = "Lecture Seule"
        '
        'lblTitreAccesType0General
        '
        Appearance24.ForeColor = System.Drawing.Color.Black
        Appearance24.TextHAlignAsString = "Left"
        Appearance24.TextVAlignAsString = "Middle"
        Me.lblTitreAccesType0General.Appearance = Appearance24
        Me.lblTitreAccesType0General.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTitreAccesType0General.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitreAccesType0General.Location = New System.Drawing.Point(248, 8)
        Me.lblTitreAccesType0General.Name = "lblTitreAccesType0General"
        Me.lblTitreAccesType0General.Size = New System.Drawing.Size(88, 18)
        Me.lblTitreAccesType0General.TabIndex = 0
        Me.lblTitreAccesType0General.Text = "Aucun Acces"
        '
        'optAdministrationUtilisateurs
        '
        Appearance78.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance78.ForeColor = System.Drawing.Color.Transparent
        Appearance78.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optAdministrationUtilisateurs.Appearance = Appearance78
        Me.optAdministrationUtilisateurs.BackColor = System.Drawing.Color.Transparent
        Me.optAdministrationUtilisateurs.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optAdministrationUtilisateurs.CheckedIndex = 0
        ValueListItem127.DataValue = "0"
        ValueListItem127.DisplayText = ""
        ValueListItem380.DataValue = "1"
        ValueListItem380.DisplayText = ""
        ValueListItem408.DataValue = "2"
        ValueListItem408.DisplayText = ""
        Me.optAdministrationUtilisateurs.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem127, ValueListItem380, ValueListItem408})
        Me.optAdministrationUtilisateurs.ItemSpacingHorizontal = 71
        Me.optAdministrationUtilisateurs.ItemSpacingVertical = 5
        Me.optAdministrationUtilisateurs.Location = New System.Drawing.Point(280, 152)
        Me.optAdministrationUtilisateurs.Name = "optAdministrationUtilisateurs"
        Me.optAdministrationUtilisateurs.Size = New System.Drawing.Size(233, 18)
        Me.optAdministrationUtilisateurs.TabIndex = 6
        Me.optAdministrationUtilisateurs.Text = "0"
        Me.optAdministrationUtilisateurs.TextIndentation = 2
        Me.optAdministrationUtilisateurs.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optImportationDonnees
        '
        Appearance3.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance3.ForeColor = System.Drawing.Color.Transparent
        Appearance3.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optImportationDonnees.Appearance = Appearance3
        Me.optImportationDonnees.BackColor = System.Drawing.Color.Transparent
        Me.optImportationDonnees.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optImportationDonnees.CheckedIndex = 0
        ValueListItem403.DataValue = "0"
        ValueListItem403.DisplayText = ""
        ValueListItem474.DataValue = "1"
        ValueListItem474.DisplayText = ""
        ValueListItem287.DataValue = "2"
        ValueListItem287.DisplayText = ""
        Me.optImportationDonnees.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem403, ValueListItem474, ValueListItem287})
        Me.optImportationDonnees.ItemSpacingHorizontal = 71
        Me.optImportationDonnees.ItemSpacingVertical = 5
        Me.optImportationDonnees.Location = New System.Drawing.Point(280, 128)
        Me.optImportationDonnees.Name = "optImportationDonnees"
        Me.optImportationDonnees.Size = New System.Drawing.Size(233, 18)
        Me.optImportationDonnees.TabIndex = 5
        Me.optImportationDonnees.Text = "0"
        Me.optImportationDonnees.TextIndentation = 2
        Me.optImportationDonnees.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optOperationsDebutAnneeScolaire
        '
        Appearance102.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance102.ForeColor = System.Drawing.Color.Transparent
        Appearance102.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optOperationsDebutAnneeScolaire.Appearance = Appearance102
        Me.optOperationsDebutAnneeScolaire.BackColor = System.Drawing.Color.Transparent
        Me.optOperationsDebutAnneeScolaire.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optOperationsDebutAnneeScolaire.CheckedIndex = 0
        ValueListItem331.DataValue = "0"
        ValueListItem331.DisplayText = ""
        ValueListItem204.DataValue = "1"
        ValueListItem204.DisplayText = ""
        ValueListItem181.DataValue = "2"
        ValueListItem181.DisplayText = ""
        Me.optOperationsDebutAnneeScolaire.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem331, ValueListItem204, ValueListItem181})
        Me.optOperationsDebutAnneeScolaire.ItemSpacingHorizontal = 71
        Me.optOperationsDebutAnneeScolaire.ItemSpacingVertical = 5
        Me.optOperationsDebutAnneeScolaire.Location = New System.Drawing.Point(280, 104)
        Me.optOperationsDebutAnneeScolaire.Name = "optOperationsDebutAnneeScolaire"
        Me.optOperationsDebutAnneeScolaire.Size = New System.Drawing.Size(233, 18)
        Me.optOperationsDebutAnneeScolaire.TabIndex = 4
        Me.optOperationsDebutAnneeScolaire.Text = "0"
        Me.optOperationsDebutAnneeScolaire.TextIndentation = 2
        Me.optOperationsDebutAnneeScolaire.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optAdministrationBaseDonnees
        '
        Appearance28.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance28.ForeColor = System.Drawing.Color.Transparent
        Appearance28.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optAdministrationBaseDonnees.Appearance = Appearance28
        Me.optAdministrationBaseDonnees.BackColor = System.Drawing.Color.Transparent
        Me.optAdministrationBaseDonnees.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optAdministrationBaseDonnees.CheckedIndex = 0
        ValueListItem128.DataValue = "0"
        ValueListItem128.DisplayText = ""
        ValueListItem297.DataValue = "1"
        ValueListItem297.DisplayText = ""
        ValueListItem92.DataValue = "2"
        ValueListItem92.DisplayText = ""
        Me.optAdministrationBaseDonnees.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem128, ValueListItem297, ValueListItem92})
        Me.optAdministrationBaseDonnees.ItemSpacingHorizontal = 71
        Me.optAdministrationBaseDonnees.ItemSpacingVertical = 5
        Me.optAdministrationBaseDonnees.Location = New System.Drawing.Point(280, 80)
        Me.optAdministrationBaseDonnees.Name = "optAdministrationBaseDonnees"
        Me.optAdministrationBaseDonnees.Size = New System.Drawing.Size(233, 18)
        Me.optAdministrationBaseDonnees.TabIndex = 3
        Me.optAdministrationBaseDonnees.Text = "0"
        Me.optAdministrationBaseDonnees.TextIndentation = 2
        Me.optAdministrationBaseDonnees.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optOutilsMaintenance
        '
        Appearance128.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance128.ForeColor = System.Drawing.Color.Transparent
        Appearance128.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optOutilsMaintenance.Appearance = Appearance128
        Me.optOutilsMaintenance.BackColor = System.Drawing.Color.Transparent
        Me.optOutilsMaintenance.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optOutilsMaintenance.CheckedIndex = 0
        ValueListItem455.DataValue = "0"
        ValueListItem455.DisplayText = ""
        ValueListItem40.DataValue = "1"
        ValueListItem40.DisplayText = ""
        ValueListItem138.DataValue = "2"
        ValueListItem138.DisplayText = ""
        Me.optOutilsMaintenance.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem455, ValueListItem40, ValueListItem138})
        Me.optOutilsMaintenance.ItemSpacingHorizontal = 71
        Me.optOutilsMaintenance.ItemSpacingVertical = 5
        Me.optOutilsMaintenance.Location = New System.Drawing.Point(280, 56)
        Me.optOutilsMaintenance.Name = "optOutilsMaintenance"
        Me.optOutilsMaintenance.Size = New System.Drawing.Size(233, 18)
        Me.optOutilsMaintenance.TabIndex = 2
        Me.optOutilsMaintenance.Text = "0"
        Me.optOutilsMaintenance.TextIndentation = 2
        Me.optOutilsMaintenance.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optConfigurationLogiciel
        '
        Appearance4.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance4.ForeColor = System.Drawing.Color.Transparent
        Appearance4.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optConfigurationLogiciel.Appearance = Appearance4
        Me.optConfigurationLogiciel.BackColor = System.Drawing.Color.Transparent
        Me.optConfigurationLogiciel.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        ValueListItem376.DataValue = "0"
        ValueListItem376.DisplayText = ""
        ValueListItem94.DataValue = "1"
        ValueListItem94.DisplayText = ""
        ValueListItem25.DataValue = "2"
        ValueListItem25.DisplayText = ""
        Me.optConfigurationLogiciel.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem376, ValueListItem94, ValueListItem25})
        Me.optConfigurationLogiciel.ItemSpacingHorizontal = 71
        Me.optConfigurationLogiciel.ItemSpacingVertical = 5
        Me.optConfigurationLogiciel.Location = New System.Drawing.Point(280, 32)
        Me.optConfigurationLogiciel.Name = "optConfigurationLogiciel"
        Me.optConfigurationLogiciel.Size = New System.Drawing.Size(233, 18)
        Me.optConfigurationLogiciel.TabIndex = 1
        Me.optConfigurationLogiciel.TextIndentation = 2
        UltraToolTipInfo2.ToolTipText = "Configuration qualités, plages horaires, Etblissement, Vacances, Configuration g" & _
            "lobale."
        UltraToolTipInfo2.ToolTipTitle = "Configuration du logiciel"
        Me.ToolTip.SetUltraToolTip(Me.optConfigurationLogiciel, UltraToolTipInfo2)
        Me.optConfigurationLogiciel.UseFlatMode = Infragistics.Win.DefaultableBoolean.[True]
        '
        'optGestionOppositions
        '
        Appearance136.BackColorDisabled = System.Drawing.Color.Transparent
        Appearance136.ForeColor = System.Drawing.Color.Transparent
        Appearance136.ForeColorDisabled = System.Drawing.Color.Transparent
        Me.optGestionOppositions.Appearance = Appearance136
        Me.optGestionOppositions.BackColor = System.Drawing.Color.Transparent
        Me.optGestionOppositions.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optGestionOppositions.CheckedIndex = 0
        ValueListItem231.DataValue = "0"
        ValueListItem231.DisplayText = ""
        ValueListItem347.DataValue = "1"
        ValueListItem347.DisplayText = ""
        ValueListItem91.DataValue = "2"
        ValueListItem91.DisplayText = ""
        Me.optGestionOppositions.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem231, ValueListItem347, ValueListItem91})
        Me.optGestionOppositions.ItemSpacingHorizontal = 71
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
        InitializeComponentPart8()

    End Sub

End Class
