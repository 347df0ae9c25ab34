Option Strict Off
Imports System.Threading
Imports System.Windows.Forms
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Config
Imports VELRELIA.Ressources
Imports VELRELIA.Database
Imports VELRELIA.DataClass
Imports VELRELIA.ControlsActif
Imports VELRELIA.Affichage

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmPhoto
    Inherits VELRELIA.Forms.FormTS

#Region " DECLARATIONS "

#Region " VARIABLES "

    ''' <summary>
    ''' The base name must match the embedded resource name, namespace included. A wrong name does
    ''' not fail here; the first string lookup throws MissingManifestResourceException. The assembly
    ''' is the one holding VELRELIA.Ressources.Ressources, not this form's.
    ''' </summary>
    Private rmMessage As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Same assembly and rule as rmMessage; each manager is created once per form instance when the
    ''' form is built.
    ''' </summary>
    Private rmLibelle As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmTypeHote As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMode As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)

    Private Chemin_PhotoOld As String    'Pour charger l'image en mémoire tampon

    Private Hote_IdOld As Integer          'sauvegarde de l'identifiant de l'hote de la photo OLD (Récupération des données à l'initialisation de la page)
    Private IndexOld As Integer
    ''' <summary>
    ''' Starts as String.Empty rather than Nothing, so appending to it or testing its length needs
    ''' no null check.
    ''' </summary>
    Private List_HoteId As String = String.Empty  'Liste des Hôtes ID à exporter pour la construction du trombinoscope

    'Dossier source et destination des photos pour la configuration de l'attribution automatique
    Private sDossierSource As String
    ''' <summary>
    ''' Like sDossierSource, this stays Nothing until a folder is assigned, so code reading either
    ''' one must allow for that before building a path.
    ''' </summary>
    Private sDossierDest As String

    'CONSTANTES
    Private Const IMAGE_QUALITY As Integer = 80
    ''' <summary>
    ''' Height over width is 118/100 = 1.18, so the target is taller than wide; changing only one of
    ''' the two alters that shape.
    ''' </summary>
    Private Const IMAGE_HEIGHT As Integer = 118
    Private Const IMAGE_WIDTH As Integer = 100

    'Fermeture du formulaire
    Private _CloseForm As Boolean = False
    'Liste de threads
    Private _ListThreads As List(Of Thread)

#End Region

#End Region

    ''' <summary>
    ''' InitializeComponent creates every control field below, so code that touches a control must
    ''' come after this call or it will find Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Description : Supprime les resources utilisées

    'Dispose overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, never from the finalizer,
        ' where they may already be collected; components stays Nothing when the designer
        ' registered none.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call must always run, even when disposing is False, so the form releases its
        ' own window and resources after the components above.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents UltraPictureBox9 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents chkAttribAutoEffacer As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cboAttribAutoChamp As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents lblAttribAutoExemple As System.Windows.Forms.Label
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents lstPhoto As System.Windows.Forms.ListView
    Friend WithEvents imgListPhoto As System.Windows.Forms.ImageList
    Friend WithEvents treeView As System.Windows.Forms.TreeView
    Friend WithEvents imgListHote As System.Windows.Forms.ImageList
    Friend WithEvents splitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdRaz As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents UltraPictureBox11 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraPictureBox12 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents grpPersonneRaz As System.Windows.Forms.GroupBox
    Friend WithEvents filtreRaz As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents imgInfo As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents lblTexteAstuce1 As System.Windows.Forms.Label
    Friend WithEvents optAttribAutoChamp As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents txtAttribAutoChampLibre As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkAttribAutoParcourirSousRepertoires As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraPictureBox10 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents prgBarrePhoto As System.Windows.Forms.ProgressBar
    Friend WithEvents infoAttribAutoChampLibre As Infragistics.Win.UltraWinEditors.UltraPictureBox

End Class
