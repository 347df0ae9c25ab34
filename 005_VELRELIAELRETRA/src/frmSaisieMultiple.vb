' Partial form class that declares the controls of a two-tab screen, one tab for a history list
' and one for multiple entry, and the resource managers for messages and labels. The controls are
' held in WithEvents fields so that handlers elsewhere in the class can bind to them. The
' constructor builds the controls through InitializeComponent before anything else uses them.
' Dispose releases the component container and then hands off to FormTS.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSaisieMultiple
    Inherits VELRELIA.Forms.FormTS

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, any method in the class can attach to their events with
    ''' a Handles clause. Assigning a new control to one of these fields detaches the handlers from
    ''' the old control and attaches them to the new one. Friend access lets other code in the same
    ''' assembly reach the controls directly.
    ''' </summary>
    Friend WithEvents tabFondsSociaux As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents TS_TabControl1 As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage2 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabSaisieMultiple As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage3 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageMulti As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdHisto As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreHisto As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsHisto As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cboFiltrePeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents grdCreanceFiltree As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreMulti As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdHistoAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpPeriodeHisto As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriodeHisto As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grpSelectionHisto As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitreHistoPeriode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboHistoPeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents filterMulti As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents cmdUnselectAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grdCreanceSelectionnee As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdSelectAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdSelect As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdUnselect As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdMultiAide As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdMultiBourse As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdMultiReaffect As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdMultiEncaiss As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdMultiRO As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpMultiAction As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdCreanceFiltreeAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpCreanceSelectionnee As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpCreanceFiltree As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboHistoType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents grpMultiAjouter As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpMultiRetirer As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdMultiInfosFoyer As Infragistics.Win.Misc.UltraButton

    ' Resource Manager
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Like rmMessage, these look up base names in the assembly holding
    ''' VELRELIA.Ressources.Ressources. A wrong name only fails at the first lookup, with
    ''' MissingManifestResourceException.
    ''' </summary>
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Field initializers run after the implicit base constructor call and before the body of New.
    ''' That means every resource manager already exists when InitializeComponent runs.
    ''' </summary>
    Private rmMode As New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmELRETRASaisieMultiple As New System.Resources.ResourceManager("VELRELIA.Ressources.ELRETRASaisieMultiple", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Until InitializeComponent returns, every control field is Nothing. Any code placed before
    ''' this call that touches a control would throw NullReferenceException.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only when disposing is True, meaning a call from Dispose()
        ' rather than from the finalizer, where other managed objects must not be touched. The
        ' Nothing check avoids a NullReferenceException when no container was ever created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This call runs on both paths, so FormTS and Form always release their own resources,
        ' including child controls.
        MyBase.Dispose(disposing)
    End Sub

End Class
