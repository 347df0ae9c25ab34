' Declares the designer half of a Windows Forms form built on FormTS. It holds Infragistics grids,
' tab controls, labels, buttons, combos and numeric editors alongside custom TS controls. Dispose
' releases the designer's component container before handing off to the base cleanup. Resource
' managers and private fields hold localized text lookups and per-instance state such as value
' lists and hashtables. The constructor's only work is calling InitializeComponent.
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Data
Imports VELRELIA.Forms
Imports System.Resources
Imports Infragistics.Win
Imports VELRELIA.ControlsLook

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPlageHoraire
    Inherits FormTS

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit Dispose call, when disposing is True, and
        ' never during a finalizer pass. The Nothing check covers a form whose designer created no
        ' components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call sits outside the If, so FormTS cleanup runs on both explicit and finalizer
        ' disposal, and always after the components are gone.
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each WithEvents field stays Nothing until it is assigned. Any Handles clause tied to these
    ''' controls takes effect only once an instance is set, and reassigning a field moves those
    ''' handlers to the new instance.
    ''' </summary>
    Friend WithEvents lblTitreGrilleSelfVen As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleSelfJeu As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleSelfMer As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleSelfMar As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreGrilleSelfLun As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblHeure11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlGrilleSelf As System.Windows.Forms.Panel
    Friend WithEvents tabSemaineSelfOnglet As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabSemaineSelf As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents GrilleSemaineSelf As ControlsLook.TS_Grille
    Friend WithEvents tabUsageSelfOnglet As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabUsageSelf As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents grdGrilleSelf As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdTouteSemaineSelf As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdJoursOuvres As ControlsLook.TS_Bouton
    Friend WithEvents cmdEditionImprimerGrilleSelf As ControlsLook.TS_BoutonPrint
    Friend WithEvents cboImprimanteGrilleSelf As ControlsLook.TS_SelectPrinter
    Friend WithEvents grpEdition As System.Windows.Forms.GroupBox
    Friend WithEvents optImpressionGrilleSelf As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents tabPageRecapPlageHoraire As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BoutonsRecapPlageHoraire As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents chkInclureSupprime As System.Windows.Forms.CheckBox
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents cmdAjoutPanier As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cboPlageHoraire As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grdHote As ControlsLook.TS_SelectGrid
    Friend WithEvents lblTitreHisto As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpInfoRecapPlageHoraire As System.Windows.Forms.GroupBox
    Friend WithEvents imgInfoRecapPlageHoraire As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblInfoRecapPlageHoraire As System.Windows.Forms.Label
    Friend WithEvents chkAfficherUniquementAttributionsIndividuelles As System.Windows.Forms.CheckBox
    Friend WithEvents cmdVisualiserGrilleSelf As ControlsLook.TS_Bouton
    Friend WithEvents grpInfoRegime As System.Windows.Forms.GroupBox
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblInfoRegime As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uddTarif As Infragistics.Win.UltraWinGrid.UltraDropDown
    Friend WithEvents grpSemaine As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents updConfig_Semaine_Actuel As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents updConfig_Nb_Semaine As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblTitreConfig_Nb_Semaine As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreConfig_Semaine_Actuel As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ToolTip1 As ToolTip

#Region "Declarations des variables & ressources"

    ''' <summary>
    ''' Each manager looks up a named resource set inside the assembly that contains the Ressources
    ''' type. As field initializers they are built per form instance before the constructor body
    ''' runs, so they can already be used during InitializeComponent.
    ''' </summary>
    Private rmMessage As New ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As New ResourceManager("VELRELIA.Ressources.Libelle_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmUsage As New ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmAppli As New ResourceManager("VELRELIA.Ressources.Appli", GetType(VELRELIA.Ressources.Ressources).Assembly)

#Region "Déclarations des variables"

    Private iRowSpace As Integer
    ''' <summary>
    ''' This ValueList is created empty together with the form, so it can be filled without a null
    ''' check.
    ''' </summary>
    Private ListTypeHote As New ValueList
    Private ctrlGrilleSelf As Control
    Private ctrlGrilleCafet As Control
    ''' <summary>
    ''' Starts at 0 until the form assigns another value.
    ''' </summary>
    Private DroitRestoId As Long = 0

    ''' <summary>
    ''' Unlike the ValueLists, both hashtables start as Nothing and must be assigned before any
    ''' lookup or insertion.
    ''' </summary>
    Private listGrilleSelf As Hashtable
    Private listGrilleCafet As Hashtable

    ''' <summary>
    ''' Also created empty with the form, like ListTypeHote.
    ''' </summary>
    Private ListMode As New ValueList

#End Region

#Region "Declarations des propriétés"

    ''' <summary>
    ''' Defaults to False until set.
    ''' </summary>
    Private _OuvertureDepuisImport As Boolean = False

#End Region

#End Region

    ''' <summary>
    ''' Parameterless constructor that builds the controls through InitializeComponent and adds no
    ''' other setup.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
