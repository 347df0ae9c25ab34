' Declares the state and controls of a form that works on one host, one account and a transfer
' type. It has a tab for a simple transfer and a tab for a history grid bounded by a period
' selector. Hote_Id and TypeTransfert are plain fields that a caller sets, while Compte_Id reads
' and writes the account combo directly. The constructor builds the controls through
' InitializeComponent, so account access is only meaningful after construction.
Option Strict Off

Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.DataClass
Imports VELRELIA.DataClass.DCTransfSolde
Imports VELRELIA.ControlsLook
Imports VELRELIA.Conversion
Imports VELRELIA.ControlsActif
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Validation.UtilsValidation

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTransfertSolde
    Inherits VELRELIA.Forms.FormTS

#Region "Variables privées"

    ''' <summary>
    ''' Stays at -1 until a caller assigns Hote_Id.
    ''' </summary>
    Private _Hote_Id As Integer = -1
    ''' <summary>
    ''' Starts as None until a caller assigns TypeTransfert.
    ''' </summary>
    Private _TypeTransfert As Journal.TypeTransf = Journal.TypeTransf.None

    ''' <summary>
    ''' Both managers look up strings by name in resource sets held by the assembly that defines
    ''' Ressources.Ressources, so the requested names must match the resources embedded there.
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(Ressources.Ressources).Assembly)
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(Ressources.Ressources).Assembly)

    ''' <summary>
    ''' The three lists start empty when the form is created.
    ''' </summary>
    Private ListCompte As New ValueList
    Private ListCompteDebit As New ValueList
    Private ListCompteCredit As New ValueList


#End Region

#Region "Propriétés"
    Public Property Hote_Id() As Integer
        Get
            ' Assigning to the property name sets the value the getter returns.
            Hote_Id = Me._Hote_Id
        End Get
        Set(ByVal Value As Integer)
            Me._Hote_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' No field backs this property; the value lives only in the combo, so it depends on the
    ''' combo's current selection.
    ''' </summary>
    Public Property Compte_Id() As Integer
        Get
            ' With Option Strict Off, CType turns an empty combo value (Nothing) into 0, while a
            ' value that cannot convert to Integer raises InvalidCastException.
            Compte_Id = CType(Me.cboCompte.Value, Integer)
        End Get
        Set(ByVal Value As Integer)
            Me.cboCompte.Value = Value
        End Set
    End Property

    Public Property TypeTransfert() As Journal.TypeTransf
        Get
            TypeTransfert = Me._TypeTransfert
        End Get
        Set(ByVal Value As Journal.TypeTransf)
            Me._TypeTransfert = Value
        End Set
    End Property

#End Region

#Region "Windows Form Designer generated code "

    Public Sub New()
        ' The base FormTS constructor runs before InitializeComponent creates the controls
        ' declared below, so none of them exist during the base constructor.
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only on an explicit dispose, not from a finalizer,
        ' while the base form is disposed in both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Dossier Windows Form
    'Elle peut être modifiée à l'aide du Dossier Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Friend WithEvents tabTransfert As VELRELIA.ControlsLook.TS_TabControl
    ''' <summary>
    ''' WithEvents lets methods of this class handle these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents tabPageSimple As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdTransfertHisto As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents lblTitreHisto As System.Windows.Forms.Label
    Friend WithEvents grpCompte As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboCompte As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreCompte As System.Windows.Forms.Label
    Friend WithEvents lblTitreSolde As System.Windows.Forms.Label
    Friend WithEvents lblSolde As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgEtape4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTotal As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grdBeneficiaires As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents IdentiteDonateur As VELRELIA.ControlsActif.TS_IdentiteHote
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents lblTitreTotal As System.Windows.Forms.Label
    Friend WithEvents BoutonsHote As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents BoutonsHisto As VELRELIA.ControlsLook.TS_BoutonsEditDetail
#End Region

End Class
