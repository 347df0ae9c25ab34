' Declares the controls and state of a balance form: general balance grids for day and cumulative
' figures, an action balance grid with a period choice and column options, debit and credit totals
' for movements and balances, and print controls. The constructor calls InitializeComponent first,
' and the control fields hold Nothing until that call creates them. Integer totals are kept
' separately for the day view and the cumulative view. Boolean flags record which kinds of
' movement are present. Dispose releases the designer's component container and then hands over to
' the base form.
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl

Imports VELRELIA.Data
Imports VELRELIA.Data.Enumerations

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmBalance
    Inherits VELRELIA.Forms.FormTS

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses on these fields receive the controls' events.
    ''' Assigning a new control to one of these fields moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TS_ComboEtab1 As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents TS_SelectPrinter1 As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents TS_BoutonPrint1 As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents TS_Periode1 As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents TS_BoutonAppliquer1 As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TS_Grid1 As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents grpTotalMouvement As System.Windows.Forms.GroupBox
    Friend WithEvents grpTotalSolde As System.Windows.Forms.GroupBox
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents tabBalance As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents tabPageBalanceGenerale As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tsPeriodeBalance As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents lblTitreBalanceGenerale As System.Windows.Forms.Label
    Friend WithEvents UltraTabSharedControlsPage3 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabBalanceGenerale As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents tabPageBalanceJour As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabPageBalanceCumule As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdBalanceJour As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdBalanceCumul As VELRELIA.ControlsLook.TS_Grid
    ''' <summary>
    ''' Four editor and label pairs show the totals, with debit and credit kept apart for movements
    ''' and for balances. This matches the four day total fields and the four cumulative total
    ''' fields declared below.
    ''' </summary>
    Friend WithEvents txtTotalSoldeDebit As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreTotalSoldeDebit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotalSoldeCredit As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreTotalSoldeCredit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotalMouvementDebit As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreTotalMouvementDebit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotalMouvementCredit As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreTotalMouvementCredit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpImprimer As System.Windows.Forms.GroupBox
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents SelectPrinter As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdEditerRTFVisa As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents spnNumBfm As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents lblTitreNumBe As System.Windows.Forms.Label
    Friend WithEvents tabPageBalanceAction As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdBalanceConso As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdBalanceAction As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cboBalanceActionPeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents chkBalanceActionELRETRA As System.Windows.Forms.CheckBox
    Friend WithEvents chkBalanceActionMasquerColonneInutile As System.Windows.Forms.CheckBox
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpEdition As System.Windows.Forms.GroupBox
    Friend WithEvents TS_Periode2 As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents TS_BoutonAppliquer2 As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents optEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet

#Region "Declaration des variables"


    'Déclaration des resource manager
    Dim rmActe As New System.Resources.ResourceManager("VELRELIA.Ressources.Acte", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' All the resource managers read from the assembly that holds
    ''' VELRELIA.Ressources.Ressources. A base name that does not match an embedded resource
    ''' only fails when a string is first looked up, not here.
    ''' </summary>
    Dim rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' GetString uses the current UI culture when no culture is passed, so the language of labels
    ''' and messages follows the thread's culture.
    ''' </summary>
    Dim rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmTypeHote As New System.Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(VELRELIA.Ressources.Ressources).Assembly)


    'Déclaration de la form d'édition

    'TotalJour
    Private TotalMouvementDebitJour As Integer = 0
    ''' <summary>
    ''' Integer holds whole numbers up to 2,147,483,647. With Visual Basic's default overflow
    ''' checking, a sum past that limit raises OverflowException instead of wrapping around.
    ''' </summary>
    Private TotalMouvementCreditJour As Integer = 0
    Private TotalSoldeDebitJour As Integer = 0
    Private TotalSoldeCreditJour As Integer = 0

    'TotalCumul
    Private TotalMouvementDebitCumul As Integer = 0
    Private TotalMouvementCreditCumul As Integer = 0
    Private TotalSoldeDebitCumul As Integer = 0
    Private TotalSoldeCreditCumul As Integer = 0

    ''' <summary>
    ''' Starts False for each new form instance, so no anomaly counts as detected until code sets
    ''' it.
    ''' </summary>
    Private bAnomalieDetectee As Boolean = False

    'Flag d'indication
    Private bHasConsoSelf As Boolean = False    'consommation self
    ''' <summary>
    ''' Each flag starts False, so a consumption or payment category is treated as absent until code
    ''' sets its flag.
    ''' </summary>
    Private bHasConsoCafet As Boolean = False
    Private bHasConsoPhotocopie As Boolean = False
    Private bHasConsoArticleAVendre As Boolean = False
    Private bHasConsoAcces As Boolean = False
    Private bHasMajoration As Boolean = False
    Private bHasEncaiss As Boolean = False
    Private bHasPrelev As Boolean = False
    Private bHasRmb As Boolean = False
    Private bHasVir As Boolean = False
    Private bHasReaffect As Boolean = False
    Private bHasMouvElretra As Boolean = False
    Private bHasPaiSep As Boolean = False
    Private bHasEcart As Boolean = False
#End Region

    ''' <summary>
    ''' InitializeComponent must run before any control field is used. Code added after this call
    ''' can rely on the controls existing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only for an explicit Dispose call, not during finalization, so the
        ' managed components are released only on that path. components stays Nothing when the
        ' designer added no component that needs a container, which is why it is checked.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both the dispose path and the finalization path, so the base form
        ' always releases its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
