' Declares the controls and shared state for a tabbed form derived from FormTS, with tab pages for
' configuration, printing, assignment, refund, DiskTG and history, each holding its own grids,
' combos and buttons. Every control field is declared WithEvents, so event handlers elsewhere in
' the partial class can bind with Handles clauses. Three resource managers, a DiskTG reference and
' three value lists are created along with the form. The constructor builds the controls, and
' Dispose releases the component container before handing off to the base form.
Imports VELRELIA.Ressources
Imports VELRELIA.TSCompta
Imports VELRELIA.Graphisme
Imports VELRELIA.Config
Imports VELRELIA.Edition
Imports VELRELIA.Validation
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.DataClass
Imports VELRELIA.Forms


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmBail
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Holds designer components that are not controls. It can stay Nothing, which is why Dispose
    ''' checks it before releasing it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared Friend WithEvents so that code in the same assembly can reach the control and
    ''' handlers can attach to its events through Handles clauses.
    ''' </summary>
    Friend WithEvents tabBail As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageConfig As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BoutonsBail As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdBail As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreConfig As System.Windows.Forms.Label
    Friend WithEvents tabPageEdition As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpEditionPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriodeEdition As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grpEdition As System.Windows.Forms.GroupBox
    Friend WithEvents grpImprimante As System.Windows.Forms.GroupBox
    Friend WithEvents cboEditionImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdEditionImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents lblTitreEdition As System.Windows.Forms.Label
    Friend WithEvents tabPageAffectation As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreAffectation As System.Windows.Forms.Label
    Friend WithEvents BoutonsAffectation As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdAffectation As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdAnnulerCaution As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdCaution As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tabPageRemboursement As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cboMoyPaiement As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblTitreMoyPaiement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents grdHote As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents txtTotalRemboursement As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreTotalRemboursement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdExecuter As VELRELIA.ControlsLook.TS_BoutonExecuter
    Friend WithEvents lblTitreRemboursement As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageDiskTG As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdValiderDiskTG As System.Windows.Forms.Button
    Friend WithEvents pnlDiskTGDateComp As System.Windows.Forms.Panel
    Friend WithEvents lblDiskTGDateComp As System.Windows.Forms.Label
    Friend WithEvents lblTitreDiskTGDateComp As System.Windows.Forms.Label
    Friend WithEvents cmdRegenererDiskTG As System.Windows.Forms.Button
    Friend WithEvents cboEtabDiskTG As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreDiskTG As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdDiskTG As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsSupprimerDiskTG As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cboEtabHisto As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents cmdAppliquerHistorique As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grdCompteHisto As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents grdModePaiement As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents grpCritere As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grdHoteHisto As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsSupprimerRemb As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents txtDetail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreDetail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDetailAttente As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreDetailAttente As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboBailAffecte As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdArticle As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsArticle As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel

    ''' <summary>
    ''' The ResourceManager only records the base name and the assembly that contains the Ressources
    ''' type. Resources are looked up on each GetString call, so a wrong base name fails at first
    ''' lookup rather than when the form is built.
    ''' </summary>
    Private rmMessage As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSBail", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSBail", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmActe As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Acte", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Starts as Nothing, so any code that uses it must assign it or test it first.
    ''' </summary>
    Private _diskTG As VELRELIA.TSCompta.DiskTG = Nothing
    ''' <summary>
    ''' These value lists are created empty with each form instance and hold no items until they are
    ''' filled.
    ''' </summary>
    Private ListPorte As New Infragistics.Win.ValueList
    Private ListBail As New Infragistics.Win.ValueList
    Private ListTva As New Infragistics.Win.ValueList

    ''' <summary>
    ''' In VB, field initializers run after the implicit base constructor call and before this body.
    ''' The resource managers and value lists therefore already exist when InitializeComponent
    ''' creates the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The debugger steps over this method and does not treat it as user code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so Dispose is never called on a Nothing container. Components
        ' are released only on an explicit dispose, not from finalization, where disposing is
        ' False.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed whichever way disposing is set, so its own cleanup always
        ' runs.
        MyBase.Dispose(disposing)
    End Sub

End Class
