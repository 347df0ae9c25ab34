' Declares one part of a Windows form that inherits from FormTS, made up of the controls the form
' uses and the shared objects the rest of the class relies on. The controls cover an Alsace tariff
' and configuration area, with grids and edit-button bars, and a ValraZo export tab with
' establishment combos, sort and filter pairs, directory text boxes and action buttons. The
' resource managers are ready before the constructor calls InitializeComponent. Dispose releases
' the components container before handing off to the base form.
Imports VELRELIA.Passe.bllPasseMere
Imports VELRELIA.Affichage
Imports VELRELIA.Ressources
Imports VELRELIA.RegionConsoClientWS
Imports System.Reflection
Imports VELRELIA.TSConversion
Imports Infragistics.Win


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCollectivite
    Inherits VELRELIA.Forms.FormTS

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents, so any handler with a matching Handles clause attaches
    ''' when the field is assigned and detaches from the old instance if it is reassigned. Until
    ''' assignment each field is Nothing.
    ''' </summary>
    Friend WithEvents BoutonsConfigAlsace As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreConfigAlsace As System.Windows.Forms.Label
    Friend WithEvents tabPageTarifsAlsace As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdTelechargerTarifsAlsace As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTitreTarifsAlsace As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    ''' <summary>
    ''' Both Alsace grids use the project's TS_Grid, each paired with its own TS_BoutonsEditDetail
    ''' button bar declared nearby.
    ''' </summary>
    Friend WithEvents grdTarifsAlsace As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdConfigAlsace As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsTarifsAlsace As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdEnvoyerConsos As Infragistics.Win.Misc.UltraButton
    Friend WithEvents dtDateFinExport As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTitreDateAction As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlBoutonsInformationsValraZo As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents grpConfigRepertoireIfgRenmemex As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtConfigValraZoRepRepasPris As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreConfigValraZoRepRepasPris As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtConfigValraZoRepDossiers As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreConfigValraZoRepDossiers As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageExportValraZo As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreTraitementValraZo As System.Windows.Forms.Label
    Friend WithEvents cmdExporterValraZo As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cboTraitementEtabValraZo As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdAppliquerAnneeSuivanteValraZo As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblLastSynchroOkExportValraZo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' Each TS_ComboTri is paired with a TS_Filtrer of the same suffix, one pair for pupils without
    ''' a file and one for files entered for the following year.
    ''' </summary>
    Friend WithEvents triValraZoElevesSansDossier As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterValraZoElevesSansDossier As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents triValraZoDossiersSaisis_AnneeProchaine As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterValraZoDossiersSaisis_AnneeProchaine As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents cboEditionEtabValraZo As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents chkConfig1Septembre As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblDerniereDateSynchro As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdRazDossiersValraZo As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pctEditionAccolade As System.Windows.Forms.PictureBox
    Friend WithEvents chkEditionValraZo_RepasPris_Explication As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    ''' <summary>
    ''' The resource managers read from the assembly that holds VELRELIA.Ressources.Ressources, each
    ''' with its own base name. Strings are looked up per culture only when requested, so a wrong
    ''' base name shows up only at the first lookup. As field initializers, they run before the
    ''' constructor body, so they can already be used while InitializeComponent runs.
    ''' </summary>
    Private rmMessage As System.Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCollectivite", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As System.Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCollectivite", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmTypeHote As System.Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmErreur As System.Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMode As System.Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Holds the stop-processing window for the form. It stays Nothing until something assigns it.
    ''' </summary>
    Private fStopTraitement As VELRELIA.Forms.frmStopTraitement

    ''' <summary>
    ''' InitializeComponent must run before any control field is read, because the WithEvents fields
    ''' stay Nothing until then.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form écrase la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container exists only if something was added to it, and it is disposed
        ' only on an explicit Dispose, not during finalization.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called in both cases so the base form always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub
End Class
