' Declares the fields and controls of the jet form, a FormTS subclass whose controls handle
' selling, consuming, burning, purging and printing jets, including a kiosk tab. The constructor
' builds the controls through InitializeComponent, and the fields created alongside the form keep
' state shared by its handlers. Three resource managers supply messages, labels and usage strings
' on demand. A timer, a tariff helper, the current operation and a refresh flag also live for the
' lifetime of each form instance.
Imports VELRELIA.Forms
Imports VELRELIA.TSCompta


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmJet
    Inherits FormTS
#Region "Déclarations"

#Region "Variables"
    'ID du Jet affiché dans l'historique
    Private _Jet_Id As Integer = 0
    ''' <summary>
    ''' Resources are looked up in the assembly that holds VELRELIA.Ressources.Ressources, not
    ''' in this one. Building the manager loads nothing. A wrong base name only shows up as a
    ''' MissingManifestResourceException at the first GetString, and a missing key returns
    ''' Nothing.
    ''' </summary>
    Private rmMessage As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSJet", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Like rmMessage, each form instance builds its own manager. Strings are read lazily, so a
    ''' wrong key only surfaces when it is looked up.
    ''' </summary>
    Private rmLibelle As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSJet", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Points at the same assembly as the two managers above and differs only in base name.
    ''' </summary>
    Private rmUsage As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Declared without New, so it stays Nothing until assigned. Any use must first check that it
    ''' is set.
    ''' </summary>
    Private fJetVente As frmJetVente
#End Region

#Region "Variables pour la notion de Tarif et de remises"
    ''' <summary>
    ''' Created with the form but idle until it is enabled or started. Being a Windows Forms timer,
    ''' its Tick handlers run on the UI thread and can touch controls directly.
    ''' </summary>
    Private WithEvents tmrCloseMsg As New System.Windows.Forms.Timer()
    ''' <summary>
    ''' Created eagerly with each form, so every form keeps its own tariff state.
    ''' </summary>
    Private clsTarif As New HoteTarif()
    'Actions à effectuer
    Private CurrentOperation As TypeOperation

    ''' <summary>
    ''' Integer field that starts at 0 until a tariff amount is stored.
    ''' </summary>
    Private _Tarif_Mnt As Integer
    ''' <summary>
    ''' Starts False, so nothing counts as refreshed until code sets it.
    ''' </summary>
    Private bActualise As Boolean = False
#End Region

#End Region

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent must run before anything touches a control field, since those fields
    ''' stay Nothing until then.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose. The Nothing check covers
        ' the case where the designer created no container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call comes last, so FormTS cleans up after this form's own components.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new control to one moves its Handles-clause
    ''' handlers to the new instance.
    ''' </summary>
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents txtBorne1 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblDefCarteAttribution3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBorne2 As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents txtSerieAttribution As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblDefCarteAttribution1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDefCarteAttribution2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optCarteAttribution As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitreBorne2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkEditionConso As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkEditionVendu As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkEditionRecycle As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblInfoPeriode As System.Windows.Forms.Label
    Friend WithEvents imgAccoladeRecycle As System.Windows.Forms.PictureBox
    Friend WithEvents cmdVente As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdAnnulerVente As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdConsommer As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdBruler As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdAnnulerConso As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdPurger As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents chkEditionNonVendu As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkEditionNonConso As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents pnlMsgAucunEnreg As System.Windows.Forms.Panel
    Friend WithEvents lblMsgAucunEnreg As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgInfo As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents cboTri As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    ''' <summary>
    ''' Grid of available jets, one of the two grids on the form.
    ''' </summary>
    Friend WithEvents grdJetDispo As VELRELIA.ControlsLook.TS_Grid
    ''' <summary>
    ''' Grid of kiosk jets, acted on by the kiosk sale, select-all and purge buttons.
    ''' </summary>
    Friend WithEvents grdJetKiosk As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmdKioskVente As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmdKioskSelectAll As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdKioskPurge As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents chkEditionIgnoreDate As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cmdImprimerRecuGroupe As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents Label16 As Label
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
#End Region

End Class
