' Declares the controls and form-level fields of the frmUser form, which inherits
' VELRELIA.Forms.FormTS. The controls are grouped by tab page, and each page pairs UltraOptionSet
' editors with UltraLabel captions. Each of the six UltraTabPageControl pages also carries three
' lblTitreAccesType labels, numbered 0, 1 and 2. Two DataSet fields, dsUsersInGroupe and
' dsDroitGroupe, are shared by every member of the partial class, and iRowSpace holds an integer
' spacing value. Every control field is declared WithEvents, so handlers attached with Handles
' clauses follow whichever instance the field holds.
Imports System.Environment
Imports System.Data.SqlClient
Imports System.Drawing.Printing.PrinterSettings
Imports VELRELIA.Global
Imports VELRELIA.Database
Imports VELRELIA.Forms
Imports VELRELIA.DataClass
Imports VELRELIA.GestUsers.Queries
Imports VELRELIA.Affichage
Imports VELRELIA.Ressources
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.Win32


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmUser
    Inherits VELRELIA.Forms.FormTS

#Region " Windows Form Designer generated code "

    'Windows Form Designer required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The Self captions sit in one run of labels: one per function (Configuration, Exploitation,
    ''' Encaissement, Edition and Historique) plus the group title lblTitreSelf. The Self option
    ''' sets that go with them are declared further down and are not grouped here.
    ''' </summary>
    Friend WithEvents lblTitreSelfConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreSelfExploitation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreSelfEncaissement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreSelfEdition As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreSelfHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreSelf As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' The Reservation page holds four option sets (Configuration, Edition, Historique and
    ''' Visualisation), each with its own caption. Every page below follows the same pattern, so
    ''' renaming a function means changing both the opt field and its lblTitre field.
    ''' </summary>
    Friend WithEvents tabPageReservation As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    ''' <summary>
    ''' The AccesType2, AccesType1 and AccesType0 labels repeat on every page with the page name as
    ''' suffix. Keep the 0/1/2 numbering consistent across pages if the header labels are changed.
    ''' </summary>
    Friend WithEvents lblTitreAccesType2Reservation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType1Reservation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType0Reservation As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' Declaring these fields WithEvents means assigning a new UltraOptionSet instance detaches the
    ''' handlers from the old one. Handles-clause handlers are then attached to the new one, so
    ''' replacing a control at run time keeps its event wiring.
    ''' </summary>
    Friend WithEvents optReservationConfiguration As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optReservationEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optReservationHistorique As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optReservationVisualisation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreReservationConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreReservationEdition As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreReservationHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreReservationVisualisation As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' The Cafeteria page adds an Encaissement option set next to Configuration, Edition and
    ''' Historique. Its caption lblTitreCafeteria is declared last in this group, after the
    ''' per-function labels.
    ''' </summary>
    Friend WithEvents tabPageCafeteria As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreAccesType2Cafeteria As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType1Cafeteria As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType0Cafeteria As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optCafeteriaConfiguration As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optCafeteriaEncaissement As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optCafeteriaEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optCafeteriaHistorique As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreCafeteriaConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreCafeteriaEncaissement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreCafeteriaEdition As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreCafeteriaHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreCafeteria As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' The Retard page has three option sets and three function captions, one fewer than the
    ''' Reservation page.
    ''' </summary>
    Friend WithEvents tabPageRetard As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreAccesType2Retard As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType1Retard As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType0Retard As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optRetardConfiguration As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optRetardEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optRetardHistorique As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreRetardConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreRetardEdition As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreRetardHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreRetard As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' The Acces page is the only one with a Telecommande option set and caption, alongside
    ''' Configuration, Edition and Historique.
    ''' </summary>
    Friend WithEvents tabPageAcces As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreAccesType2Acces As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType1Acces As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType0Acces As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optAccesConfiguration As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optAccesTelecommande As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optAccesEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optAccesHistorique As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreAccesConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesTelecommande As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesEdition As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesHistorique As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' The remaining single settings each come as an option set followed by its caption:
    ''' Reaffectation, GestionCarteRemplace, PaiementSepare and ExportationDonnees. Keep each option
    ''' set and its caption together when moving them between pages.
    ''' </summary>
    Friend WithEvents lblTitreELRETRA As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optReaffectation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreReaffectation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optGestionCarteRemplace As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreGestionCarteRemplace As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optPaiementSepare As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitrePaiementSepare As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optExportationDonnees As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreExportationDonnees As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' optSelfPlageHoraire and optCafeteriaPlageHoraire are each followed by a generically named
    ''' label (UltraLabel1 and UltraLabel2). The pairing comes only from declaration order, so check
    ''' the designer layout before reusing either label.
    ''' </summary>
    Friend WithEvents optSelfPlageHoraire As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optCafeteriaPlageHoraire As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' The Sondage page declares four option sets, including Visualisation, but only three function
    ''' captions, so optSondageVisualisation has no lblTitre field of its own here.
    ''' </summary>
    Friend WithEvents tabPageSondage As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreAccesType2Sondage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType1Sondage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType0Sondage As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optSondageConfiguration As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optSondageEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optSondageHistorique As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optSondageVisualisation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreSondageConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreSondageEdition As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreSondageHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreSondage As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' The ArticleAVendre page uses the same four-option-set layout as Sondage, again with three
    ''' function captions and the page title lblTitreArticleAVendre.
    ''' </summary>
    Friend WithEvents tabPageArticleAVendre As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreAccesType2ArticleAVendre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType1ArticleAVendre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreAccesType0ArticleAVendre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optArticleAVendreConfiguration As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optArticleAVendreEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optArticleAVendreHistorique As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optArticleAVendreVisualisation As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblTitreArticleAVendreConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreArticleAVendreEdition As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreArticleAVendreHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreArticleAVendre As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' The CarteJetable Encaissement pair is declared caption first, then option set, the reverse
    ''' of the order used by the other single settings above.
    ''' </summary>
    Friend WithEvents lblTitreCarteJetableEncaissement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optCarteJetableEncaissement As Infragistics.Win.UltraWinEditors.UltraOptionSet
#End Region

#Region "Déclaration des variables"

    ' Ressources : Messages et libellés

    Private iRowSpace As Integer

    ''' <summary>
    ''' As a form-level reference field, this DataSet is Nothing until some member assigns it. Any
    ''' code that reads it, or reads dsDroitGroupe below, must expect Nothing before the first load.
    ''' </summary>
    Private dsUsersInGroupe As DataSet
    Private dsDroitGroupe As DataSet

#End Region


End Class
