' Declares the fields and lifetime of a Windows Forms user control holding Infragistics grids,
' combos, option sets and a tab control, plus labels and panels for totals. The constructor builds
' the control tree, and Dispose releases the designer's component container before the base
' control. Private fields keep per-instance state: identifiers, a mode, flags, a date range and
' four resource managers for localized text. Two public events let a containing form react when
' the control changes its input mode or configuration.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinTabControl
Imports VELRELIA.Data
Imports VELRELIA.TSCompta
Imports Infragistics.Win

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TS_HoteCafet
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Visual Basic runs this class's field initializers before this body, so the resource managers
    ''' and helper objects already exist when InitializeComponent builds and wires the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Other managed objects, such as the component container, may only be touched when
        ' disposing is True, meaning Dispose was called rather than a finalizer.
        If disposing Then
            ' The container stays Nothing when no component needed it, so this check avoids a
            ' NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whatever the flag, so the base UserControl still releases its handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

#End Region

#Region "Déclaration des variables"
    ''' <summary>
    ''' WithEvents lets methods attach through Handles clauses; assigning a new object to one of
    ''' these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents lnkPropagerPlageHoraire As VELRELIA.ControlsLook.TS_LinkPropager
    Friend WithEvents lnkPropagerProfil As VELRELIA.ControlsLook.TS_LinkPropager
    Friend WithEvents grpProfil As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdAccesPermis As Infragistics.Win.Misc.UltraButton
    Friend WithEvents imgTitreCafetConfiguration As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents grdRecap As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents grdCafetDroitResto As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreCafetConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitrePlageHoraire As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsCafetConfiguration As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grpTarif As System.Windows.Forms.GroupBox
    Friend WithEvents cboCafetTarif As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents grdCafetTarif As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents chkHoteProfilCafet2 As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents tabCafet As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage8 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageCafetConfiguration As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents chkHoteProfilCafet1 As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents tabPageCafetHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreCafeteria As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPictureBox4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents pnlTotalPassage As System.Windows.Forms.Panel
    Friend WithEvents lblTitreNbDiner As System.Windows.Forms.Label
    Friend WithEvents lblTitreNbGouter As System.Windows.Forms.Label
    Friend WithEvents lblTitreNbDejeuner As System.Windows.Forms.Label
    Friend WithEvents lblTitreNbCollation As System.Windows.Forms.Label
    Friend WithEvents lblNbDiner As System.Windows.Forms.Label
    Friend WithEvents lblNbGouter As System.Windows.Forms.Label
    Friend WithEvents lblNbDejeuner As System.Windows.Forms.Label
    Friend WithEvents lblNbCollation As System.Windows.Forms.Label
    Friend WithEvents lblNbPetitDej As System.Windows.Forms.Label
    Friend WithEvents lblTitreNbPetitDej As System.Windows.Forms.Label
    Friend WithEvents lblTitreTotalPassage As System.Windows.Forms.Label
    Friend WithEvents imgTitreCafetHistorique As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdPrintHistoCafet As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents dtCafetHisto As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents grdCafetHistorique As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreCafetHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsCafetHistorique As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreNbExtra As System.Windows.Forms.Label
    Friend WithEvents lblNbExtra As System.Windows.Forms.Label
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblSemaine As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboSemaine As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkHoteProfilCafet3 As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents optTypeCafetAnnuel As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents imgTitreCafetAnnuel As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents cmdPrintCafetAnnuel As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents grdCafetAnnuel As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreCafetAnnuel As Infragistics.Win.Misc.UltraLabel

    ''' <summary>
    ''' False is also the Boolean default; the other private fields below start at zero, Nothing or
    ''' False until set.
    ''' </summary>
    Private _Carte_Pass As Boolean = False
    Private _Etab_Id As Integer
    Private _Hote_EleCom As VELRELIA.Global.TypeHote
    Private _Hote_Id As Integer
    Private _Hote_Regime As Integer
    Private _Hote_Mode As VELRELIA.Global.Mode
    Private _Hote_Fiche_Bloque As Boolean
    Private _DivisionSortante As Boolean

    ''' <summary>
    ''' Both hold the minimum DateTime value until assigned.
    ''' </summary>
    Private _DateDebutAnneeSco As System.DateTime
    Private _DateFinAnneeSco As System.DateTime

    'Declaration Ressources
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Each manager reads strings under its base name from the assembly defining
    ''' VELRELIA.Ressources.Ressources, falling back to neutral resources when the current UI
    ''' culture has none.
    ''' </summary>
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmErreur As New System.Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmGeneral As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TS", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Starts empty; a ValueList maps stored values to display text for any grid column or combo it
    ''' is attached to.
    ''' </summary>
    Private ListAnomalieCafet As New Infragistics.Win.ValueList
    Private HoteProfil_Id As Integer
    ''' <summary>
    ''' Created with each control instance, so two controls never share these helper objects.
    ''' </summary>
    Private clsTarif As New VELRELIA.TSCompta.HoteTarif
    Private clsDroitResto As New HoteResto

    ''' <summary>
    ''' A Hashtable keeps one value per key: Add throws on a duplicate key, while assigning through
    ''' the indexer replaces the earlier value.
    ''' </summary>
    Private htOldValue As New Hashtable

    ''' <summary>
    ''' Starts as Nothing rather than an empty string, so string operations need a null check until
    ''' it is set.
    ''' </summary>
    Private _HoteSelects As String

    ''' <summary>
    ''' RaiseEvent on either event does nothing when no handler is attached.
    ''' </summary>
    Public Event ModeSaisieChanged As ModeSaisieChangedEventHandler
    Public Event ConfigCafetChanged As ConfigCafetChangedEventHandler

#End Region

End Class
