' Holds the declarations and setup for an account form built on FormTS. It declares tab pages
' numbered 4, 5 and 7, a linked-account tab and a visibility tab, each with its own grid, edit
' buttons and title label, plus print, import and establishment controls. Two resource managers
' supply message and label text from the resource assembly. The constructor builds the controls,
' and Dispose releases the component container before the base form.
#Region "Options"
Option Strict Off
Option Explicit On
#End Region

#Region "Imports"
Imports VELRELIA.Data
Imports VELRELIA.Forms
Imports VELRELIA.Database.Enumerations
Imports VELRELIA.ControlsLook.Enumerations
Imports VELRELIA.Database
Imports VELRELIA.Validation
Imports VELRELIA.DateTime
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Edition
Imports VELRELIA.ControlsLook
Imports VELRELIA.Passe
Imports VELRELIA.Environnement
Imports VELRELIA.Dataclass
#End Region

Partial Public Class frmCompte
    Inherits VELRELIA.Forms.FormTS

#Region "Declaration des controles"
    ''' <summary>
    ''' Container for designer-created components; Dispose releases it together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents tabSharedCompte As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageCompte4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BoutonsCompte4 As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdCompte4 As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreCompte4 As System.Windows.Forms.Label
    Friend WithEvents tabPageCompte5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdCompte5 As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreCompte5 As System.Windows.Forms.Label
    Friend WithEvents BoutonsCompte7 As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdCompte7 As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreCompte7 As System.Windows.Forms.Label
    Friend WithEvents BoutonsCompte5 As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents tabPageCptAffect As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblTitreCptAffect As System.Windows.Forms.Label
    Friend WithEvents BoutonsCptAffect As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdCptAffect As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents tabPageCompte7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents tabCompte As VELRELIA.ControlsLook.TS_TabControl
    Friend WithEvents cmdImprimerClasse4 As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cmdImprimerClasse5 As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cmdImprimerClasse7 As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents cmdImporter As VELRELIA.ControlsLook.TS_BoutonImporter
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tabPageVisibilite As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents BoutonsVisibilite As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents grdVisibilite As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreVisibilite As System.Windows.Forms.Label
    Friend WithEvents cmdImprimerLiaisonCompte As VELRELIA.ControlsLook.TS_BoutonPrint
#End Region

#Region "Declaration des variables"

#Region "Declaration Ressources"
#If DEBUG Then
    ''' <summary>
    ''' In DEBUG builds the resource base name is the Config.rep_Ressources prefix plus the file
    ''' name, so the prefix must match the resource namespace or every lookup fails at run time.
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager(Config.rep_Ressources & "Message_TSCompta", GetType(Ressources.Ressources).Assembly)
    Private rmLibelle As New Resources.ResourceManager(Config.rep_Ressources & "Libelle_TSCompta", GetType(Ressources.Ressources).Assembly)
#Else
    ''' <summary>
    ''' Release builds use a fixed base name, and both branches read from the assembly that holds
    ''' the Ressources type.
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
#End If
#End Region

    ''' <summary>
    ''' Both value lists are created empty when the form is built; entries must be added before a
    ''' grid column bound to them shows any text.
    ''' </summary>
    Private ListCompte4 As New Infragistics.Win.ValueList
    Private ListCompte7 As New Infragistics.Win.ValueList

    ''' <summary>
    ''' Unlike the value lists, these hashtables are not created here and stay Nothing until
    ''' assigned, so any read before then throws.
    ''' </summary>
    Private lstAffect4, lstAffect7 As Hashtable
#End Region

#Region "Constructeur"
    ''' <summary>
    ''' MyBase.New must run first so the base form exists before InitializeComponent creates the
    ''' child controls and attaches them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The components container is released only when disposing is True; during finalization
    ''' (False), managed objects may already be gone, so only the base cleanup runs, and it always
    ''' runs last.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

End Class
