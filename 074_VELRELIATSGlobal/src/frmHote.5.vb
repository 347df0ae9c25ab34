' Provides the host form's public accessors, its load-time setup and the shortcut buttons in
' pnlBoutons. On load, saved settings restore the collapsible groups and pick which configuration
' tabs to show. Each shortcut button opens a popup of tools, and picking a tool copies that tool's
' tag, caption and small image onto the button. BeforeToolDropDown records which button opened the
' popup, and toolBar_ToolClick reads that record, so the drop-down must come before the click. A
' saved lock setting blocks the drop-down, and the lock and unlock images switch it.
#Region "Imports"

Imports Infragistics.Win.UltraWinToolbars

Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.ControlsLook

Imports VELRELIA.TSEspaceNum
Imports VELRELIA.TSAcces
Imports VELRELIA.TSResto
Imports VELRELIA.TSReserv
Imports VELRELIA.TSSondage
Imports VELRELIA.TSBail
Imports VELRELIA.TSArticleAVendre
Imports VELRELIA.TSPhotocop
Imports VELRELIA.TSCompta
Imports VELRELIA.TSClef
Imports VELRELIA.TSRetard
#End Region

Partial Public Class frmHote
    Inherits FormTS

#Region "Declaration des variables"

    ''' <summary>
    ''' Resource sets for messages, labels and error reports, all read from the assembly that holds
    ''' the Ressources type.
    ''' </summary>
    Private rmMessage As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmErreur As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly)

    Private Convert As New Convert
    Private DateTime As New VELRELIA.DateTime.DateTime

    '#####################################################################
    'Variables HOTE
    '#####################################################################

    Private WithEvents ctrlHoteSelf As TS_HoteSelf
    Private WithEvents ctrlHoteReserv As TS_HoteReserv
    Private WithEvents ctrlHoteCafet As TS_HoteCafet
    Private WithEvents ctrlHoteAcces As TS_HoteAcces
    Private WithEvents ctrlHoteRetard As TS_HoteRetard
    Private WithEvents ctrlHotePhotocop As TS_HotePhotocop
    Private WithEvents ctrlHoteClef As TS_HoteClef
    Private WithEvents ctrlHoteArticleAVendre As TS_HoteArticleAVendre
    Private WithEvents ctrlHoteSondage As TS_HoteSondage
    Private WithEvents ctrlHoteCarteOubliee As TS_HoteCarteOubliee
    Private WithEvents ctrlHoteSituationCompte As TS_HoteSituationCompte
    Private WithEvents ctrlHoteExtraitCompte As TS_HoteExtraitCompte
    Private WithEvents ctrlHoteDocument As TS_HoteDocument
    Private WithEvents ctrlHoteBail As TS_HoteBail

    'Gestion Interface

    'Tableau des valeurs HOTE
    Private ListLecteurOpposition As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
    Private ListLecteurQuota As Infragistics.Win.ValueList = New Infragistics.Win.ValueList
    Private ListOppositionRaison As Infragistics.Win.ValueList = New Infragistics.Win.ValueList

    Private ListFrequence As Infragistics.Win.ValueList = New Infragistics.Win.ValueList

    Private htOldValue As Hashtable = New Hashtable

#End Region

#Region "Accesseurs"
    Public ReadOnly Property Etab_Id() As Integer
        Get
            ' Returns 0 when the establishment filter has no selection. Otherwise the selected
            ' value is converted implicitly to Integer.
            Return IIf((cboFiltreEtab.Value Is Nothing), 0, cboFiltreEtab.Value)
        End Get
    End Property

    Public Property Hote_EleCom() As VELRELIA.Global.TypeHote
        Get
            Return _Hote_EleCom
        End Get
        Set(ByVal Value As VELRELIA.Global.TypeHote)
            ' The identity control gets every new host type at once, so it never shows a stale
            ' one.
            _Hote_EleCom = Value
            ctrlHoteIdentite.Hote_EleCom = _Hote_EleCom
        End Set
    End Property
    Public ReadOnly Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
    End Property
#End Region

    Public Sub New()

        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    Private Sub frmHote_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Each group stays collapsed unless the setting was saved as True.
        xgrpControlBarre.Expanded = VELRELIA.Global.Variables.ConfigTS.Value("bControlBarre", False)
        xgrpSoldeRepas.Expanded = VELRELIA.Global.Variables.ConfigTS.Value("bSoldeRepasExpanded", False)

        dtEvenFiche.InitPeriode(ControlsLook.TS_Periode.InitDate.PeriodeEnCours)

        ' The handlers are attached only after Expanded has been restored, so restoring the saved
        ' state does not raise them.
        AddHandler xgrpControlBarre.ExpandedStateChanged, AddressOf xgrpControlBarre_ExpandedStateChanged
        AddHandler xgrpSoldeRepas.ExpandedStateChanged, AddressOf xgrpSoldeRepas_ExpandedStateChanged

        tabConfiguration.Tabs("Quota").Visible = ListParametre("UseQuota").Parametre_Valeur
        tabConfiguration.Tabs("Majoration").Visible = ListParametre("UseMajoration").Parametre_Valeur
        tabConfiguration.Tabs("Planning").Visible = ListParametre("UsePlanning").Parametre_Valeur

        ' The digital-space tab shows only when the selected establishment has a non-empty login
        ' and password and allows payment, reservation or both. An empty login, an empty password,
        ' or neither permission hides it.
        tabConfiguration.Tabs("EspaceNum").Visible = Not (ListEtabConfig(cboEtab.Value).EtabEspaceNum_Login = "" _
                                                OrElse ListEtabConfig(cboEtab.Value).EtabEspaceNum_Pwd = "" _
                                                OrElse Not (ListEtabConfig(cboEtab.Value).EtabEspaceNum_AutorisePaiement OrElse ListEtabConfig(cboEtab.Value).EtabEspaceNum_AuroriseReserv))

        ' Runs after the tabs are set up, then IntBtn prepares the buttons.
        ctrlHoteIdentite.InitOnLoad()
        IntBtn()
    End Sub

#Region "Gestion des boutons de raccourcis"

    Private Sub toolBar_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs)

        ' The popup's Tag holds the drop-down button that opened it. The With block changes that
        ' button, not the popup.
        With CType(sender, Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).Tools("popup").Tag
            ' The button keeps the chosen tool's Tag and shows its caption and image, so it now
            ' stands for that tool.
            .Tag = CType(sender, Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).Tools(e.Tool.Key).Tag
            .Text = e.Tool.CaptionResolved
            .Appearance.Image = e.Tool.SharedProps.AppearancesSmall.Appearance.Image
        End With

    End Sub

    Private Sub toolBar_BeforeToolDropDown(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.BeforeToolDropdownEventArgs)

        ' If the setting was never saved, the default is True, so the buttons start locked and the
        ' drop-down is cancelled.
        If VELRELIA.Global.Variables.ConfigTS.Value("bVerrouillerBoutonHote", True) = True Then
            e.Cancel = True
        Else
            ' Records which button opened the popup, so toolBar_ToolClick knows which button to
            ' update.
            CType(sender, Infragistics.Win.UltraWinToolbars.UltraToolbarsManager).Tools("popup").Tag = e.SourceControl
        End If

    End Sub

    Private Sub imgReinitBouton_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgReinitBouton.DoubleClick

        If MessageBox.Show("Initialiser les boutons de raccourcis aux valeurs par défaut ?", "Boutons de raccourcis", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            ' Only UltraDropDownButton controls are reset. Other controls in the panel are
            ' skipped.
            For Each ctrl As Control In pnlBoutons.Controls
                If TypeOf (ctrl) Is Infragistics.Win.Misc.UltraDropDownButton Then
                    With CType(CType(ctrl, Infragistics.Win.Misc.UltraDropDownButton).PopupItem, Infragistics.Win.UltraWinToolbars.PopupMenuTool)
                        ' Stores the button in the popup's Tag, as BeforeToolDropDown does, so the
                        ' simulated click updates this button.
                        .Tag = ctrl
                        ' Simulates choosing the tool whose key equals the button's name. For
                        ' example, a button named "X" takes the caption, image and tag of tool
                        ' "X".
                        toolBar_ToolClick(.Owner, New Infragistics.Win.UltraWinToolbars.ToolClickEventArgs(.Owner.Tools(ctrl.Name), Nothing))
                    End With
                End If
            Next

        End If

    End Sub

    Private Sub imgVerrouillerBouton_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgVerrouillerBouton.DoubleClick

        ' Saves the lock so later drop-downs are cancelled. The lock image is hidden and the
        ' unlock image is shown so the next double-click unlocks.
        VELRELIA.Global.Variables.ConfigTS.SetValue("bVerrouillerBoutonHote", True)
        imgVerrouillerBouton.Visible = False
        imgDeverrouillerBouton.Visible = True

    End Sub

    Private Sub imgDeverrouillerBouton_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles imgDeverrouillerBouton.DoubleClick

        ' Clearing the saved lock lets the popups open again. The images swap back so the next
        ' double-click locks.
        VELRELIA.Global.Variables.ConfigTS.SetValue("bVerrouillerBoutonHote", False)
        imgVerrouillerBouton.Visible = True
        imgDeverrouillerBouton.Visible = False

    End Sub

#End Region

End Class
