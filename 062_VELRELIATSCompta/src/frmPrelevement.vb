' Declares part of a form class deriving from FormTS, with its child controls, two resource
' managers for messages and labels, and its construction and disposal. The constructor fills the
' resource managers and the application setting before it calls InitializeComponent, so those
' fields already hold values while the controls are built. Dispose releases the components
' container before the base form's own disposal.
Imports VELRELIA.Data
Imports VELRELIA.Data.Prelevements
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Documents
Imports VELRELIA.PrintDocument
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Data.Reglements
Imports VELRELIA.Data.Tables
Imports VELRELIA.Business
Imports VELRELIA.Business.Documents
Imports VELRELIA.Business.Lcr
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.Ressources
Imports VELRELIA.Data.Enums
Imports VELRELIA.Business.Prelevement
Imports VELRELIA.Business.License

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmPrelevement
    Inherits FormTS

    ''' <summary>
    ''' Container for components created with the form; Dispose releases it only when it is not
    ''' Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents cmdComblerTout As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdRegenererDiskTG As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdValiderDiskTG As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents triPrelev As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterEditionMandatSepa As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents cmdCodesErreur As VELRELIA.ControlsLook.TS_Bouton
    Friend WithEvents cmdEditerRTFEditionAvisMigrationSepa As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents filterEditionAvisMigrationSepa As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grpSelectionHisto As System.Windows.Forms.GroupBox
    Friend WithEvents chkHistoAfficherRcur As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkHistoAfficherFrst As System.Windows.Forms.CheckBox

    Private rmMessage As System.Resources.ResourceManager
    Private rmLibelle As System.Resources.ResourceManager
    Private _diskTG As DiskTG
    Private _PrelevementAppli As PrelevAppli
    ''' <summary>
    ''' Declared with Dim at class level, so it is private like the fields above; it starts at 0.
    ''' </summary>
    Dim _Etab_Id_Avant_ValueChanged As Integer = 0

    Public Sub New()
        ' Both managers read from the assembly holding the Ressources type; a wrong base name
        ' surfaces only when a string is looked up, not here.
        rmMessage = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
        rmLibelle = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
        ' Set before InitializeComponent, so code run while the controls are built already sees
        ' the TS value.
        _PrelevementAppli = PrelevAppli.TS

        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso short-circuits, so a form without a components container skips the call, and
        ' managed components are released only when disposing is True.
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        ' Runs on every path, whether or not the components container was disposed.
        MyBase.Dispose(disposing)
    End Sub

End Class
