' Declares the designer-managed half of the frmBE encashment-slip form, a form derived from
' VELRELIA.Forms.FormTS. It holds the form's control fields, three resource managers for localized
' strings, and two working fields. The constructor builds the controls, and the Dispose override
' releases the component container before handing disposal to the base form. With Option Strict
' Off, late binding and implicit narrowing conversions compile without error in this file.
Option Strict Off
Option Explicit On

Imports Infragistics.Win.UltraWinGrid
Imports System.Resources
Imports VELRELIA.Formatages

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmBE
    Inherits VELRELIA.Forms.FormTS

    '***********************************************************************
    '*
    '* Titre: Formulaire Bordereau d'Encaissement (BE)
    '*
    '* Nom: frmBE
    '*
    '* Ecran(s): frmBE.frm
    '*
    '***********************************************************************
    '
    '***********************************************************************
    '* Declarations des variables
    '***********************************************************************
    '
    Private _ELRETRA As Boolean = False

    ''' <summary>
    ''' Each ResourceManager looks up strings by base name in the assembly that defines
    ''' VELRELIA.Ressources.Ressources. They are created once per form instance, as field
    ''' initializers, so they already exist before InitializeComponent runs in the constructor.
    ''' </summary>
    Dim rmMessage As System.Resources.ResourceManager = New ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmTypeHote As System.Resources.ResourceManager = New ResourceManager("VELRELIA.Ressources.TypeHote", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmLibelle As System.Resources.ResourceManager = New ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' dsEdition and sEtabRib_Num_Tresor have no initializer, so they hold Nothing until some code
    ''' assigns them. Code that reads them must allow for that.
    ''' </summary>
    Dim dsEdition As DataSet
    Dim sEtabRib_Num_Tresor As String
    '
    '

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets Handles clauses bind event handlers to them.
    ''' Assigning a new control to one of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents grpEleCom As System.Windows.Forms.GroupBox
    Friend WithEvents selEleCom As VELRELIA.ControlsLook.TS_SelectChkOpt
    Friend WithEvents triEncaiss As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents lblTitreTri As System.Windows.Forms.Label
    Friend WithEvents lblDateAncienEncaiss As System.Windows.Forms.Label
    Friend WithEvents lblTitreDateAncienEncaiss As System.Windows.Forms.LinkLabel
    Friend WithEvents BoutonsHistorique As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreNumBe As System.Windows.Forms.Label
    Friend WithEvents cmdImprimer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents cmdDuplicata As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpImprimer As System.Windows.Forms.GroupBox
    Friend WithEvents tabBE As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents tabPageEdition As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreEdition As System.Windows.Forms.Label
    Friend WithEvents grpPeriodeEdition As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriodeEdition As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grdEncaiss As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpSelectionEdition As System.Windows.Forms.GroupBox
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreCompte4 As System.Windows.Forms.Label
    Friend WithEvents cboCompte As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dtDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTitreDate As System.Windows.Forms.Label
    Friend WithEvents lblTitreTitre As System.Windows.Forms.Label
    Friend WithEvents txtTitre As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreHistorique As System.Windows.Forms.Label
    Friend WithEvents grdBE As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdEncaissHisto As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdModePaiement As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents SelectPrinter As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents spnNumBe As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents cmdEditerRTFVisa As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents chkCJ As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cmdEditionDefinitive As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents chkRegrouperElecom As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager

    ''' <summary>
    ''' InitializeComponent must run first, because it creates and lays out every control declared
    ''' above. Before it runs, those fields are Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call (disposing True). The null
        ' check covers a form whose designer code never created the container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose is called on both paths, so FormTS and the underlying Form still
        ' release their window resources even when disposing is False.
        MyBase.Dispose(disposing)
    End Sub

End Class
