Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Database
Imports VELRELIA.Affichage
Imports VELRELIA.Graphisme.FctLibresGR
Imports VELRELIA.Graphisme.Couleurs
Imports VELRELIA.GestionTexte
Imports VELRELIA.Conversion
Imports VELRELIA.Audio
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports VELRELIA.GestionFichiers.Fichiers
Imports VELRELIA.GestionFichiers.FichiersInfo
Imports System.Security.Cryptography


Partial Class frmUser
    Inherits FormTS


    Friend WithEvents lblTitreAcces As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents tabPagePhotocopie As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreAccesType2Photocopie As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType1Photocopie As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType0Photocopie As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optPhotocopieConfiguration As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optPhotocopieEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optPhotocopieHistorique As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitrePhotocopieConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitrePhotocopieEdition As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitrePhotocopieHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitrePhotocopie As Infragistics.Win.Misc.UltraLabel

    '--- Gestion des Clefs


    Friend WithEvents tabPageGestClef As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreAccesType2GestClef As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType1GestClef As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType0GestClef As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optGestClefConfiguration As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optGestClefHistorique As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optGestClefEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreGestClefConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGestClefHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGestClefEdition As Infragistics.Win.Misc.UltraLabel

    '-- Facturation-remboursement Comptabilite

    Friend WithEvents tabPageComptabilite As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreAccesType2Comptabilite As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType1Comptabilite As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType0Comptabilite As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optFacturation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optTransfert As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optRemboursement As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optPrelevement As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optEncaissement As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optComptabiliteConfiguration As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optComptabiliteEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optComptabiliteVisualisation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreFacturation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreTransfert As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreRemboursement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitrePrelevement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreEncaissement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreComptabiliteConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreComptabiliteEdition As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreComptabilite As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents tabPageFiches As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreAccesType2Fiches As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType1Fiches As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType0Fiches As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optFichesDivisions As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optFichesCommensaux As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optFichesEleves As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreFichesDivisions As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreFichesCommensaux As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreFichesEleves As Infragistics.Win.Misc.UltraLabel

    Friend WithEvents lblTitreEtablissementAfficherDemarrage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreEtablissementsAutorisesAffichage As Infragistics.Win.Misc.UltraLabel


End Class
