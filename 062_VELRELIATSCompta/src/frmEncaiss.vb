' Holds the encaissement form's designer-generated wiring: the constructor, disposal of the
' component container, the WithEvents control fields, and the private state fields. Construction
' runs the base form constructor first and then InitializeComponent. Disposal releases the
' components container before handing off to the base form.
Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class frmEncaiss
    Inherits VELRELIA.Forms.FormTS

    Public Sub New()
        ' In VB the explicit MyBase.New call must be the first statement; the field initializers
        ' of this class then run, so the resource managers and flags exist before
        ' InitializeComponent is called.
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is released only when disposing is True; on a False call it is left alone,
        ' but MyBase.Dispose still runs in both cases.
        If disposing Then
            ' components is only non-Nothing once something assigns it, so this guard prevents a
            ' NullReferenceException when the container was never created.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed last, after this class has released its own container.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' WithEvents lets methods of this class subscribe to these controls' events through Handles
    ''' clauses, and assigning a new control to a field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTexteInfo As System.Windows.Forms.Label
    Friend WithEvents chkCJ As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents triHistoEncaiss As ControlsLook.TS_ComboTri
    Friend WithEvents cmdEditerRTFRecu As ControlsLook.TS_BoutonEditer
    Friend WithEvents cmdGestionImpaye As ControlsLook.TS_Bouton
    Friend WithEvents tabPageImpaye As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cboEtabImpaye As ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreImpaye As System.Windows.Forms.Label
    Friend WithEvents grpImpayeOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkImpayeAfficherNonAcquittes As System.Windows.Forms.CheckBox
    Friend WithEvents chkImpayeAfficherAcquittes As System.Windows.Forms.CheckBox
    Friend WithEvents grdImpaye As ControlsLook.TS_Grid
    Friend WithEvents cmdImpayePurger As ControlsLook.TS_Bouton
    Friend WithEvents cmdImpayeRepresenter As ControlsLook.TS_Bouton
    Friend WithEvents cmdImpayeAcquitter As ControlsLook.TS_Bouton
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdOk As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpProvenance As Infragistics.Win.Misc.UltraExpandableGroupBox
    Friend WithEvents UltraExpandableGroupBoxPanel3 As Infragistics.Win.Misc.UltraExpandableGroupBoxPanel
    Friend WithEvents grdProvenance As ControlsLook.TS_SelectGrid
#End Region 

    '----- Propriétés locales ---------------------------------------------------------------------------------------
    Private _Hote_Id As Integer
    Private _Etab_Id As Integer
    Private _CptAffect_Application As VELRELIA.[Global].CompteAffecte
    ''' <summary>
    ''' Starts at Aucun, so any code reading it before an assignment sees that value rather than a
    ''' real encaissement type.
    ''' </summary>
    Private _TypeEncaissement As VELRELIA.[Global].Journal.TypeEncaiss = VELRELIA.[Global].Journal.TypeEncaiss.Aucun
    ''' <summary>
    ''' Each ResourceManager looks up its base name in the assembly that holds
    ''' VELRELIA.Ressources.Ressources, not in this one. A misspelt base name is not detected here.
    ''' It only surfaces as a MissingManifestResourceException at the first string lookup.
    ''' </summary>
    Private rmLibelle As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMessage As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmTypeHote As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmUsage As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmActe As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Acte", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Both flags start False for every new form instance, since field initializers run on each
    ''' construction.
    ''' </summary>
    Private IdentiteHoteInit As Boolean = False
    Private ctrlEncaissementInit As Boolean = False

End Class
