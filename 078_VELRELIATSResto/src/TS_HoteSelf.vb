' Declares the fields of a Windows Forms user control: its child controls, backing values for the
' host it shows, per-instance resource lookups, working state and three public events. The
' constructor calls the base constructor, then InitializeComponent, so every Friend control field
' is set before the control is used. Dispose releases the components container only when called
' with disposing True, and always passes the call to the base class. The backing fields and
' working objects are private to each instance, so several copies of the control never share
' state.
Imports System.Windows.Forms
Imports VELRELIA.ControlsLook.TS_Grid
Imports VELRELIA.ControlsLook.TS_LienInfo
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.Ressources
Imports VELRELIA.Affichage
Imports VELRELIA.Graphisme
Imports VELRELIA.Environnement
Imports VELRELIA.Classe.Connexion
Imports VELRELIA.DataClass
Imports VELRELIA.Classe.ParamClass
Imports VELRELIA.DataClass.CollationTransactionClass
Imports VELRELIA.RechercheClass


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class TS_HoteSelf
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Instance field initializers, such as the resource managers and the New objects below, run
    ''' after MyBase.New and before InitializeComponent, so they already exist when the controls are
    ''' built.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
    End Sub

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' With disposing False, managed objects are left alone and only the base class cleanup
        ' runs.
        If disposing Then
            ' The container can be Nothing when no designer component needed one, so it is checked
            ' before Dispose is called on it.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both branches so the base UserControl always releases its window handle and
        ' child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Requis par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers bind through Handles clauses; assigning a new instance to one of
    ''' these fields moves those handlers from the old object to the new one.
    ''' </summary>
    Friend WithEvents chkForfaitModuleJeudi As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents chkForfaitModuleMercredi As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents chkForfaitModuleMardi As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents chkForfaitModuleLundi As VELRELIA.ControlsLook.TS_CheckPropager
    Friend WithEvents BoutonsSelfConfiguration As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreSelfConfiguration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tabPageSelfHistorique As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dtSelfHisto As VELRELIA.ControlsLook.TS_Periode
    ''' <summary>
    ''' Each of the three TS_Grid fields is a separate instance, so settings or data bound to one do
    ''' not affect the others.
    ''' </summary>
    Friend WithEvents grdSelfHistorique As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents lblTitreSelfHistorique As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents BoutonsSelfHistorique As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents tabPageSelfAides As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents grdHoteAide As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents BoutonsHoteAide As VELRELIA.ControlsLook.TS_BoutonsEditDetail
    Friend WithEvents lblTitreSelfAides As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreSelf As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgTitreSelf As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents lblTitreForfaitModule As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgTitreAide As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents tabSharedPageAccesSelf As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents grdSelfDroitResto As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdAccesPermis As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTitrePlageHoraire As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' An UltraOptionSet holds one selected item at a time, so this field carries a single choice
    ''' rather than a set of flags.
    ''' </summary>
    Friend WithEvents optTypeSelfAnnuel As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents cmdPrintAvisFamille As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblSemaine As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboSemaine As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkPassageRefuse As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkPassageValide As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cmdInfosFoyer As Infragistics.Win.Misc.UltraButton
    Friend WithEvents grpRepas As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cmdVisualiserRecap As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdRecalculPassage As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdPrintDecisionAide As Infragistics.Win.Misc.UltraButton
#End Region

#Region "************************************************************** VARIABLES **********************************************************"

#Region "****** variables support *******"
    ''' <summary>
    ''' These backing values start at their type defaults: False for Boolean, 0 for Integer, and the
    ''' first member for the enum types, until the owner assigns them.
    ''' </summary>
    Dim _Carte_Pass As Boolean = False
    Dim _Etab_Id As Integer                     'variable support avec id_etab lié au formulaire DossierHote
    Dim _Hote_EleCom As VELRELIA.Global.TypeHote    'variable support avec statut de l'hôte lié au formulaire DossierHote
    Dim _Hote_Id As Integer                     'variable support avec id_hote lié au formulaire DossierHote
    Dim _Hote_Regime As Integer                 'variable support avec id_regime lié au formulaire DossierHote
    Dim _Hote_Mode As VELRELIA.Global.Mode          'variable support avec mode de saisie lié au formulaire DossierHote

    ' Ajout flag bloquage fiche hote
    Dim _Hote_Fiche_Bloque As Boolean

    ''' <summary>
    ''' Left uninitialised, so it reads False until it is set.
    ''' </summary>
    Dim _DivisionSortante As Boolean
    ''' <summary>
    ''' Both dates are declared in one statement and hold Date.MinValue until assigned, so a period
    ''' check made before assignment compares against that minimum.
    ''' </summary>
    Dim _DateDebutAnneeSco, _DateFinAnneeSco As Date
#End Region

    'Déclaration des variables messages
    Dim rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Every manager reads a different resource base name from the assembly that defines
    ''' VELRELIA.Ressources.Ressources, and each control instance creates its own set.
    ''' </summary>
    Dim rmMessageTSReserv As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSReserv", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmErreur As New System.Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmUsageAbr As New System.Resources.ResourceManager("VELRELIA.Ressources.UsageAbreviation", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmUsage As New System.Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmGeneral As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TS", GetType(VELRELIA.Ressources.Ressources).Assembly)

    'Déclaration des variables locales
    Dim ListAnomalieSelf As New Infragistics.Win.ValueList
    ''' <summary>
    ''' Starts at 0 and is not tied to any field in the backing-variable region above.
    ''' </summary>
    Dim HoteProfil_Id As Integer

    Dim clsTarif As New VELRELIA.TSCompta.HoteTarif
    Dim clsDroitResto As New HoteResto
    ''' <summary>
    ''' The table starts empty for each instance and accepts keys and values of any type, so callers
    ''' must cast what they read back.
    ''' </summary>
    Dim htOldValue As New Hashtable
    Dim _HoteSelects As String
    ''' <summary>
    ''' Set explicitly to False at creation, so the control starts with no edit in progress.
    ''' </summary>
    Dim _bModifDroit_EnCours As Boolean = False
#End Region

#Region "************************************************************** EVENTS **********************************************************"

    ''' <summary>
    ''' These events can be raised only from inside this class; outside code can only attach or
    ''' detach handlers.
    ''' </summary>
    Public Event ModeSaisieChanged As ModeSaisieChangedEventHandler
    Public Event ConfigSelfChanged As ConfigSelfChangedEventHandler
    Public Event ConfigAideChanged As ConfigAideChangedEventHandler

#End Region

End Class
