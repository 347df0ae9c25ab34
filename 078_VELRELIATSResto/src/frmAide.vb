' Declares a Windows Forms window derived from FormTS. It holds fields for tab pages, grids,
' filters, sort boxes, buttons, labels and pictures, plus four resource managers for localized
' text. Construction runs InitializeComponent, which is where the designer pattern creates these
' controls, so every WithEvents field is Nothing until that call returns. Teardown goes through
' the Dispose override, which frees the shared components container and then hands off to the base
' form. The resource managers are field initializers, so they exist before the constructor body
' runs and any handler on the form can use them.
Option Strict On
Option Explicit On
Imports VELRELIA.Forms
Imports VELRELIA.Ressources
Imports VELRELIA.Ressources.Ressources
Imports VELRELIA.Passe
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsLook.Enumerations
Imports VELRELIA.ControlsActif
Imports VELRELIA.Conversion
Imports VELRELIA.Validation
Imports VELRELIA.Affichage
Imports VELRELIA.Envir
Imports VELRELIA.Envir.Utilisation
Imports VELRELIA.Graphisme
Imports VELRELIA.Graphisme.Couleur
Imports VELRELIA.Database
Imports VELRELIA.Database.Database
Imports VELRELIA.Database.AccesDonnees
Imports VELRELIA.DataClass
Imports VELRELIA.Config
Imports VELRELIA.TSResto.Utilisation
Imports VELRELIA.Edition
Imports VELRELIA.Edition.Papier
Imports System.Data.SqlClient
Imports VELRELIA.Forms.Enumerations
Imports VELRELIA.ControlsLook.Outils
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAide
    Inherits VELRELIA.Forms.FormTS

#Region " Code généré par le Concepteur Windows Form "

    ''' <summary>
    ''' The implicit FormTS constructor call runs first, then the field initializers (including the
    ''' resource managers), then InitializeComponent. Any code that reads a control field must
    ''' therefore come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' When disposing is True, which is the explicit Dispose path, the managed container is
    ''' released. On the finalizer path only the base cleanup runs, because other managed objects
    ''' may already have been finalized.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' The container stays Nothing when no component was ever placed in it, so this check
            ' prevents a NullReferenceException during teardown.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so that FormTS and Form still release their window handle and child
        ' controls, whatever happened to the container.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Holds the non-visual components created with the form. The form owns it and disposes it,
    ''' along with everything it contains, in Dispose.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets Handles clauses bind event handlers to them. Assigning a
    ''' new instance to one of these fields detaches the handlers from the old control and attaches
    ''' them to the new one.
    ''' </summary>
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents dtPeriodeEdition As ControlsLook.TS_Periode
    Friend WithEvents grpRepas As System.Windows.Forms.GroupBox
    Friend WithEvents EditionUsage As ControlsLook.TS_ChkUsage
    Friend WithEvents lblTitreConfig As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsAide As ControlsLook.TS_BoutonsEditDetail
#End Region

#Region "Déclaration"

    ''' <summary>
    ''' These fields are Friend, so any code in the same assembly can reach the form's grids,
    ''' filters and buttons directly, not only the form itself.
    ''' </summary>
    Friend WithEvents grdAide As ControlsLook.TS_Grid
    Friend WithEvents grdSource As ControlsLook.TS_Grid
    Friend WithEvents BoutonsSource As ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents tabAide As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents lblTitreHisto As System.Windows.Forms.Label
    Friend WithEvents cmdImprimer As ControlsLook.TS_BoutonPrint
    Friend WithEvents optEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents grpEdition As System.Windows.Forms.GroupBox
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents cboImprimante As TS_SelectPrinter
    Friend WithEvents grdSourceEdition As ControlsLook.TS_SelectGrid
    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageEdition As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents triDetail As ControlsLook.TS_ComboTri
    Friend WithEvents filterDetail As ControlsActif.TS_Filtrer
    Friend WithEvents filterRecap As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents filterParticipationFamille As ControlsActif.TS_Filtrer
    Friend WithEvents triParticipationFamille As ControlsLook.TS_ComboTri
    Friend WithEvents grpInfo As System.Windows.Forms.GroupBox
    Friend WithEvents imgInfo As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTexteInfo1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents filterAvisFamille As ControlsActif.TS_Filtrer
    Friend WithEvents cmdEditerRTFAvisFamille As ControlsLook.TS_BoutonEditer
    Friend WithEvents BoutonsBareme As ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdBareme As ControlsLook.TS_Grid
    Friend WithEvents tabPageRaz As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpSimulationRaz As System.Windows.Forms.GroupBox
    Friend WithEvents lblNbAidesRaz As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdSimulationRaz As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTitreNbAidesRaz As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdExecuterRaz As ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpPersonneRaz As System.Windows.Forms.GroupBox
    Friend WithEvents filtreRaz As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents lblTitreRaz As System.Windows.Forms.Label
    Friend WithEvents grpInfoRaz As System.Windows.Forms.GroupBox
    Friend WithEvents imgInfoRaz As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblNbHotesRaz As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpAideRaz As System.Windows.Forms.GroupBox
    Friend WithEvents imgEtape1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents grdSourceAideRaz As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents imgEtape4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents tabPageAttribution As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpInfoAttribution As System.Windows.Forms.GroupBox
    Friend WithEvents imgInfoAttribution As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents grdSourceAideBaremeAttribution As ControlsLook.TS_Grid
    Friend WithEvents lblTitreAttribution As System.Windows.Forms.Label
    Friend WithEvents imgEtape4Attribution As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape3Attribution As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape2Attribution As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape1Attribution As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents grpAideAttribution As System.Windows.Forms.GroupBox
    Friend WithEvents grpSimulationAttribution As System.Windows.Forms.GroupBox
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblNbHotesAttribution As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblNbAidesAttribution As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdSimulationAttribution As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTitreNbAidesAttribution As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdExecuterAttribution As ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpPersonneAttribution As System.Windows.Forms.GroupBox
    Friend WithEvents filtreAttribution As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents chkRazUniquementAideBareme As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents pnlHoteBareme As System.Windows.Forms.Panel
    Friend WithEvents filterHoteBareme As ControlsActif.TS_Filtrer
    Friend WithEvents triHoteBareme As ControlsLook.TS_ComboTri
    Friend WithEvents filterDecisionAide As ControlsActif.TS_Filtrer
    Friend WithEvents cmdEditerRTFDecisionAide As ControlsLook.TS_BoutonEditer

    ''' <summary>
    ''' ResourceManager looks up the base name in the assembly that defines the Ressources type and
    ''' picks the resource set for the current UI culture, falling back to the neutral one. A
    ''' missing resource set fails only when a string is first requested, and GetString returns
    ''' Nothing for an unknown key.
    ''' </summary>
    Private rmMessage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Uses the same assembly as rmMessage but a different base name, so labels and messages live
    ''' in separate resource sets and each key must be read through its matching manager.
    ''' </summary>
    Private rmLibelle As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMode As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' rmMode and rmUsage follow the same pattern. Each manager is created per form instance rather
    ''' than shared, so opening this form several times builds separate managers.
    ''' </summary>
    Private rmUsage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)

#End Region

End Class
