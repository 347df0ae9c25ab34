' Declares the controls of a Windows Forms window built on FormTS as WithEvents fields, so handler
' methods with Handles clauses attach to whatever control each field holds. It also sets up two
' resource managers for localized text. The constructor runs InitializeComponent, which creates
' and places those controls. Dispose releases the components container and then hands over to the
' base form's own disposal.
Imports VELRELIA.TSCompta.FicheEncaissement

Imports VELRELIA.Database
Imports VELRELIA.Validation
Imports VELRELIA.Conversion
Imports VELRELIA.Environnement

Imports VELRELIA.DataClass.Factures


Imports VELRELIA.Forms
Imports VELRELIA.EspaceNum

Imports System.Data.SqlClient
Imports VELRELIA.ControlsLook.UTGRID

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFQE
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Container for designer components that need disposal; it can stay Nothing, which is why
    ''' Dispose checks it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, putting a new control into one moves its Handles-clause
    ''' handlers to that control; Friend lets other code in the same assembly reach them.
    ''' </summary>
    Friend WithEvents cmdImprimer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblDateAncienEncaiss As System.Windows.Forms.Label
    Friend WithEvents lblTitreDateAncienEncaiss As System.Windows.Forms.LinkLabel
    Friend WithEvents BoutonsHistorique As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdEncaissHisto As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdDuplicata As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTitreHistorique As System.Windows.Forms.Label
    Friend WithEvents tabPageEdition As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtTitre As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreTitre As System.Windows.Forms.Label
    Friend WithEvents grdEncaiss As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grpPeriodeEdition As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriodeEdition As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grpImprimer As System.Windows.Forms.GroupBox
    Friend WithEvents dtDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblNumero As System.Windows.Forms.Label
    Friend WithEvents lblTitreDate As System.Windows.Forms.Label
    Friend WithEvents lblTitreEdition As System.Windows.Forms.Label
    Friend WithEvents grpSelectionEdition As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitreCompte4 As System.Windows.Forms.Label
    Friend WithEvents cboCompte As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents tabFQE As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents grdModePaiement As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents grdFQE As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents SelectPrinter As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdEditerRTFVisa As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents spnNumFqe As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents cmdEditionDefinitive As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents chkToutesPiecesMemeDejaValidees As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager

#Region "Declaration des composants privés"
    ''' <summary>
    ''' Loads messages from the named resource set in the assembly that contains the Ressources
    ''' type; each lookup picks strings by the current UI culture.
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Same lookup as above, for labels.
    ''' </summary>
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)

#End Region

#Region "Propriétés Privées"
#End Region

    ''' <summary>
    ''' InitializeComponent must run before anything reads the control fields; until then they are
    ''' all Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, the call comes from the finalizer, and managed components must
        ' be left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in every case, even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
