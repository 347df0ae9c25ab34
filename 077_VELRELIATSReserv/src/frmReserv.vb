#Region "Imports"

Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.DataClass
Imports VELRELIA.Ressources
Imports VELRELIA.ControlsLook
Imports VELRELIA.ControlsActif
Imports VELRELIA.Database
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Edition.crReservations
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports System.Windows.Forms.Cursors
Imports System.ComponentModel
Imports System.Security.AccessControl
Imports Infragistics.Shared
Imports VELRELIA.DateTime
#End Region

Partial Public Class frmReserv
    Inherits FormTS

#Region "Déclaration des variables"

    ''' <summary>
    ''' All these ResourceManager instances read from the assembly that holds
    ''' VELRELIA.Ressources.Ressources. A base name that matches no embedded resource does not fail
    ''' here. It throws MissingManifestResourceException at the first lookup.
    ''' </summary>
    Private rmMessage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_TSReserv", GetType(VELRELIA.Ressources.Ressources).Assembly)    'Resource manager çontenant les messages de l'application Topsurveillant
    Private rmLibelle As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSReserv", GetType(VELRELIA.Ressources.Ressources).Assembly)   'Resource manager contenant les libellés de l'application Topsurveillant
    Private rmTypeHote As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(VELRELIA.Ressources.Ressources).Assembly)         'Resource manager contenant les libellés des unités de l'application Topsurveillant
    Private rmTypeHotes As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.TypeHotes", GetType(VELRELIA.Ressources.Ressources).Assembly)        'Resource manager contenant les libellés des entités de l'application Topsurveillant
    Private rmMode As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)                  'Resoucre manager contenant les libellés des modes de l'application Topsurveillant
    Private rmUsage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmAppli As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Appli", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' This field reads the Rapport resource set, so keys looked up through it must exist there.
    ''' </summary>
    Private rmErreur As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmAnomalie As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Anomalie", GetType(VELRELIA.Ressources.Ressources).Assembly)            'Resource manager contenant les messages de l'application Topsurveillant
    ''' <summary>
    ''' This public field is not initialised here, so it is Nothing until something assigns it.
    ''' </summary>
    Public DMM As frmReserv.DebitManuelMultiple


    ''' <summary>
    ''' These constants fix the application and usage identity of this screen. Friend lets other
    ''' types in the assembly read them.
    ''' </summary>
    Friend Const APPLI As VELRELIA.Global.Appli = VELRELIA.Global.Appli.TSReserv
    Friend Const USAGE As VELRELIA.Global.Usage = VELRELIA.Global.Usage.tsTS_RESERV

    ''' <summary>
    ''' The value lists start empty. Entries must be added before a grid column uses one as its
    ''' value list, or that column offers no choices.
    ''' </summary>
    Private ListTypeHote As ValueList = New ValueList     'Liste de la type CUM (H pour Hebergement et R pour Restauration) 
    Private ListBorneReserv As ValueList = New ValueList     'Liste représentant la BorneReserv 
    Private ListRepasUse As ValueList = New ValueList     'Liste représentant les différents types de repas ("NAN","PDJ"...)

    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' Declared with Dim at class level, so it is Private. It starts at 0.
    ''' </summary>
    Dim iRowSpace As Int32 = 0
#End Region


    ''' <summary>
    ''' This stays Nothing until a quick-entry form is created and assigned.
    ''' </summary>
    Private fSaisieRapide As frmSaisieRapide

    ''' <summary>
    ''' Only components added to this container are released by Dispose.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Field initializers run before this body, so the resource managers and value lists already
    ''' exist when InitializeComponent runs. Every WithEvents control field is Nothing until
    ''' InitializeComponent has assigned it.
    ''' </summary>
    Public Sub New()

        'Cet appel est requis par le concepteur Windows Form.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' On the finalizer path disposing is False, so the container is skipped and only the base
    ''' class cleans up.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If

        End If
        ' The base call runs on both paths so the form releases its own handle and controls.
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Assigning a WithEvents field detaches the Handles methods from the old control and attaches
    ''' them to the new one. Replacing a control at run time therefore moves its handlers with it.
    ''' </summary>
    Friend WithEvents lnkConfigEtab As System.Windows.Forms.LinkLabel
    Friend WithEvents BoutonsHistoSupprimer As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents cmdReservationMultiple As VELRELIA.ControlsLook.TS_BoutonSelection
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents chkConfig_Save_Tentative As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblTitreNbDispense As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblNbDispense As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboEtabEnCours As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreEnCours As System.Windows.Forms.Label
    Friend WithEvents grdReservationEnCours As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents tabPageEnCours As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grpEdition As System.Windows.Forms.GroupBox
    Friend WithEvents tabSharedReserv As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents lblTitreEdition As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreRepasEdition As Infragistics.Win.Misc.UltraLabel
End Class
