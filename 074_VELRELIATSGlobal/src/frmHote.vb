' Declares the controls and private state of the frmHote form, a partial class that derives from
' FormTS and is marked as designer-generated. Other partial parts of the same class can supply its
' behaviour. The WithEvents fields let handler methods in the class bind to control events with
' Handles clauses. The private fields in the region below hold state that those methods share.
' Every field starts as Nothing, or as its type's default value, until it is assigned.
Imports VELRELIA.Conversion, VELRELIA.Config, VELRELIA.Database
Imports VELRELIA.Compta, VELRELIA.Edition, VELRELIA.EspaceNum
Imports System.IO, System.Text
Imports VELRELIA.Global, VELRELIA.Environnement
Imports VELRELIA.Forms, VELRELIA.TSAnnexe

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmHote
    Inherits VELRELIA.Forms.FormTS

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is declared WithEvents, so assigning a new instance to it detaches the
    ''' Handles bindings from the old instance and attaches them to the new one. Replacing a control
    ''' at run time therefore keeps its handlers. Friend access lets other code in the same assembly
    ''' reach these controls directly.
    ''' </summary>
    Friend WithEvents grdLieuComp As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents TS_NavBar1 As VELRELIA.ControlsActif.TS_NavBar
    Friend WithEvents lblDerniereFiche As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents calLookPlanningPresence As Infragistics.Win.UltraWinSchedule.UltraCalendarLook
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents cboTri As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents ToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents UltraPictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents grpFiche As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cboFiltreEtab As VELRELIA.ControlsLook.TS_ComboEtab
    ''' <summary>
    ''' pnlHote is typed from the Iocomp instrumentation library rather than from Windows Forms or
    ''' Infragistics, so its members and events follow that library's API.
    ''' </summary>
    Friend WithEvents pnlHote As Iocomp.Instrumentation.Professional.Panel
    Friend WithEvents cboEtab As VELRELIA.ControlsLook.TS_ComboEtab
    Friend WithEvents lblTitreDivisionId As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtNaissance As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTitreNaissance As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optEleSexe As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents cboDivision As VELRELIA.ControlsLook.TS_ComboDivision
    Friend WithEvents txtElePre As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtEleNom As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cboRegime As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboMode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreEleNom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreElePre As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreRegimeId As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreMode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreCarte As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreCreation As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLastModif As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTitreLastModif As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCreation As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' ErrorProvider and HelpProvider are extender components. They attach validation messages or
    ''' help to other controls and show nothing on their own.
    ''' </summary>
    Friend WithEvents ErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmdLister As Infragistics.Win.Misc.UltraButton
    Friend WithEvents dtCarteExpiration As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents txtCarte As VELRELIA.ControlsActif.TS_TextBoxNav
    Friend WithEvents cmdAnnulerHote As System.Windows.Forms.Button
    Friend WithEvents cmdValiderHote As System.Windows.Forms.Button
    Friend WithEvents NavBarHote As VELRELIA.ControlsActif.TS_NavBar
    Friend WithEvents pnlBoutons As System.Windows.Forms.Panel
    Friend WithEvents imgGarcon As System.Windows.Forms.PictureBox
    Friend WithEvents imgFille As System.Windows.Forms.PictureBox
    Friend WithEvents ContextMenuPendule As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuPenduleSynchroniser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPenduleCacher As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents imgPanier As System.Windows.Forms.PictureBox
    Friend WithEvents lnkAjouterPanier As System.Windows.Forms.LinkLabel
    Friend WithEvents lblAlertBloque As System.Windows.Forms.Label
    Friend WithEvents lblAlertPerime As System.Windows.Forms.Label
    Friend WithEvents imgAlertOpposition As System.Windows.Forms.PictureBox
    Friend WithEvents imgAlertBloque As System.Windows.Forms.PictureBox
    Friend WithEvents imgAlertPerime As System.Windows.Forms.PictureBox
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents cmdEvenement As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents cmdRechercher As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents cmdHistoSelf As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents cmdModifierHote As Infragistics.Win.Misc.UltraDropDownButton
    Friend WithEvents imgEspaceNumMailEnvoye As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel29 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpAccesWeb As System.Windows.Forms.GroupBox
    Friend WithEvents UltraLabel27 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents imgEspaceNumAutorise As System.Windows.Forms.PictureBox
    Friend WithEvents lblAlertOpposition As System.Windows.Forms.Label
    Friend WithEvents lblAlertPrelev As System.Windows.Forms.Label
    Friend WithEvents imgAlertPrelev As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents ctrlHoteEmail As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    ''' <summary>
    ''' TS_HoteMail is written without a namespace, so it resolves through the Imports at the top of
    ''' the file. Removing or changing one of those imports can leave this type unresolved.
    ''' </summary>
    Friend WithEvents ctrlHoteMail As TS_HoteMail
    Friend WithEvents lblTranche As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lnkTranche As System.Windows.Forms.LinkLabel
    Friend WithEvents tabPageCarteOubliee As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cmdCarteOubliee As Infragistics.Win.Misc.UltraDropDownButton

#Region "Declaration des variables"
    ''' <summary>
    ''' The full VELRELIA.Global qualification keeps this type name from clashing with same-named
    ''' types in the other imported namespaces.
    ''' </summary>
    Private _Hote_EleCom As VELRELIA.Global.TypeHote
    Private _Hote_Id As Integer

    ''' <summary>
    ''' These Integer ids default to 0 until they are assigned. Code that reads them before a record
    ''' is loaded sees 0, not Nothing.
    ''' </summary>
    Private HoteInfos_Id As Integer
    Private HoteMemo_Id As Integer
    Private HoteProfil_Id As Integer

    ''' <summary>
    ''' Holds the form's current edit mode, using the ModeEdit type from the ControlsLook library.
    ''' </summary>
    Private HoteModeEdit As VELRELIA.ControlsLook.ModeEdit

    Private sAnneeSco As String
    ''' <summary>
    ''' These Date fields default to DateTime.MinValue until they are assigned. Any comparison made
    ''' before they are set treats both the start and the end of the range as that minimum.
    ''' </summary>
    Private DateDebutAnneeSco As Date
    Private DateFinAnneeSco As Date

    Private sHoteSelect As String
    ''' <summary>
    ''' This is a non-generic Hashtable, so its keys and values are typed Object and readers must
    ''' cast them. The field stays Nothing until a Hashtable is created for it.
    ''' </summary>
    Private TarifsAppliques As Hashtable

#End Region

    ''' <summary>
    ''' The type is qualified through frmHote so it names the class nested in this form. The
    ''' namespace VELRELIA.EspaceNum, imported above, shares that final name, and the qualification
    ''' keeps the two apart. The field stays Nothing until assigned.
    ''' </summary>
    Private configEspaceNum As frmHote.EspaceNum

End Class
