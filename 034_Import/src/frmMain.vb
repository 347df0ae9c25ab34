' Declares the designer-maintained half of the main wizard form, a partial class deriving from
' frmWizard. It holds the form's control fields, thirteen step configuration objects, some
' selection and state fields, and the disposal logic for designer components. The constructor
' hands control creation to InitializeComponent. The Dispose override releases the designer
' container before letting the base wizard clean up.
Imports System.Data.SqlClient
Imports VELRELIA.Environnement
Imports VELRELIA.Dataclass
Imports VELRELIA.Conversion
Imports VELRELIA.Forms
Imports VELRELIA.Interfaces
Imports VELRELIA.Config
Imports VELRELIA.Divers
Imports VELRELIA.Ressources3
Imports VELRELIA.Passe
Imports VELRELIA.Interop
Imports VELRELIA.Affichage_Etat

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits VELRELIA.Forms.frmWizard

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True. The components field can be
        ' Nothing when no designer component needed a container, so it is checked before use.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This call is reached whether or not disposing is True, so the base form releases its own
        ' resources on both paths, after this form's container.
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that Handles clauses can attach event handlers. Each field stays
    ''' Nothing until InitializeComponent assigns it, so none of them can be used before the
    ''' constructor has run that call.
    ''' </summary>
    Friend WithEvents pnlAideELRETRA As System.Windows.Forms.Panel
    Friend WithEvents UltraLabel26 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboImportAideELRETRA As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboImportAideELRETRAPeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents UltraLabel27 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkOppositionTrancheCompete As System.Windows.Forms.CheckBox
    Friend WithEvents UltraLabel30 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel29 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel28 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtOppositionHeureDebut As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents txtOppositionHeureFin As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents chkOppositionQueOppositionsDuJour As System.Windows.Forms.CheckBox
    Friend WithEvents pnlRevenuELRETRA As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboImportRevenuELRETRAPeriode As VELRELIA.ControlsLook.TS_ComboPeriode
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtOmtLvsCodeApplication As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtOmtLvsUrlEtab As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtOmtLvsPwd As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtOmtLvsLogin As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmdOmtLvsTesterConnexion As System.Windows.Forms.Button
    Friend WithEvents grpOmtLvsConfigWebService As System.Windows.Forms.GroupBox
    Friend WithEvents grdAssociationGroupe As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents lblGroupe As System.Windows.Forms.Label
    Friend WithEvents pnlRecupCarte2 As System.Windows.Forms.Panel
    Friend WithEvents chkRecupCarte2Raz As System.Windows.Forms.CheckBox
    Friend WithEvents lblRecupCarte2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkRecupCarte2InverserBitPoidsFortPoidsFaible As System.Windows.Forms.CheckBox
    Friend WithEvents chkRecupCarte2ImporterMajuscules As System.Windows.Forms.CheckBox

#Region "Définition des étapes"
    ''' <summary>
    ''' Each step object is created by its field initializer, which runs before the constructor
    ''' body, so Step0 through Step12 already exist when InitializeComponent executes.
    ''' </summary>
    Private Step0 As New ConfigEtape
    Private Step1 As New ConfigEtape
    Private Step2 As New ConfigEtape
    Private Step3 As New ConfigEtape
    Private Step4 As New ConfigEtape
    Private Step5 As New ConfigEtape
    Private Step6 As New ConfigEtape
    Private Step7 As New ConfigEtape
    Private Step8 As New ConfigEtape
    Private Step9 As New ConfigEtape
    Private Step10 As New ConfigEtape
    Private Step11 As New ConfigEtape
    Private Step12 As New ConfigEtape
#End Region

    ''' <summary>
    ''' Both selection counters start at zero for every new form instance, while bFiltre starts
    ''' False and bSauve starts True.
    ''' </summary>
    Private iSelectionTotal As Integer = 0
    Private iSelection As Integer = 0
    Private bFiltre As Boolean = False
    Private bSauve As Boolean = True
    Private Const NB_LINE As Integer = 10
    ''' <summary>
    ''' The font is created once per form instance, Arial at 10 points in regular style, and is
    ''' reused by whatever code reads DrawingFont.
    ''' </summary>
    Private DrawingFont As New Font("Arial", 10, FontStyle.Regular)

    ''' <summary>
    ''' InitializeComponent creates the designer's controls and assigns the WithEvents fields. Any
    ''' setup added here belongs after that call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
