' Holds the fields and lifecycle plumbing of a FormTS-derived form: three resource managers for
' its message, label and mode strings, and the tab pages, grids, filters, period pickers, printer
' controls and buttons that the constructor's InitializeComponent call creates. Disposal releases
' the components container before handing off to the base form.
Imports VELRELIA.Global.GlobalTools
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports Infragistics.Win.UltraWinTabControl
Imports VELRELIA.ControlsActif.TS_Filtrer

Partial Public Class frmRetard
    Inherits VELRELIA.Forms.FormTS
    ''' <summary>
    ''' Field initializers run on each new instance before the constructor body; each manager only
    ''' binds to a base name in the assembly of the Ressources type, so a missing resource set
    ''' surfaces when a string is first requested, not here.
    ''' </summary>
    Private rmMessage As System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSRetard", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSRetard", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMode As System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)
#Region " Code généré par le Concepteur Windows Form "

    ''' <summary>
    ''' WithEvents lets Handles clauses hook these controls; assigning a new control to the field
    ''' moves those handlers onto it.
    ''' </summary>
    Friend WithEvents tabPageMotif As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreMotif As System.Windows.Forms.Label
    Friend WithEvents BoutonsRetardMotif As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdRetardMotif As VELRELIA.ControlsLook.TS_Grid

    ''' <summary>
    ''' MyBase.New runs FormTS construction first; the WithEvents controls stay Nothing until
    ''' InitializeComponent returns, so any setup touching them belongs after that call.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Ce choix est requis par le Concepteur Windows Form.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only on an explicit Dispose call; components is Nothing unless
        ' something assigns it, so the check avoids a NullReferenceException.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Base disposal comes last so the form and its child controls are torn down after the
        ' container.
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdAppliquerConfig As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpEdition As System.Windows.Forms.GroupBox
    Friend WithEvents triRetard As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents optEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents filterRetard As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grpImprimante As System.Windows.Forms.GroupBox
    Friend WithEvents cboEditionImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdEditionImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents grpEditionPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriodeEdition As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents cboAcquitte As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblAcquitte As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdHistoAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpPeriodeHisto As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriodeHisto As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grpSelectHisto As System.Windows.Forms.GroupBox
    Friend WithEvents filterHistorique As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents lblTitreEdition As System.Windows.Forms.Label
    Friend WithEvents lblTitreHisto As System.Windows.Forms.Label
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageHisto As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageGrille As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpTypeHisto As System.Windows.Forms.GroupBox
    Friend WithEvents optTypeHisto As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Private iRowSpace As Integer = 0
#End Region

End Class
