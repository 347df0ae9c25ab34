' Declares a Windows form derived from FormTS: its resource managers, its constructor, its
' disposal logic and the fields for its designer-created controls. Construction runs the FormTS
' constructor, then the field initializers, then InitializeComponent, which builds the controls.
' The controls include a period selector, several TS_Filtrer filters, RTF edit buttons, a printer
' selector with a print button, an option set, numeric editors, check boxes and two grids.
' Disposal releases the components container before handing off to the base form.
Imports System.resources
Imports Infragistics.Win
Imports VELRELIA.Forms
Imports VELRELIA.ControlsActif
Imports VELRELIA.ControlsLook
Imports VELRELIA.Data
Imports VELRELIA.TSCompta.CConstante
Imports VELRELIA.Data.Database
Imports VELRELIA.Library
Imports VELRELIA.Ressources
Imports VELRELIA.Ressources.ConstanteRessources
Imports System.Drawing.Printing


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmAvis
    Inherits FormTS

#Region "Déclarations des variables"
    ''' <summary>
    ''' Each manager loads a named resource set from the assembly that holds
    ''' VELRELIA.Ressources.Ressources. In Visual Basic these initializers run right after the base
    ''' constructor, so the managers already exist when InitializeComponent runs.
    ''' </summary>
    Private rmLibelle As ResourceManager = New ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' The messages come from the Message_TSResto resource set, not from a TSCompta-named one like
    ''' the labels above.
    ''' </summary>
    Private rmMessage As ResourceManager = New ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMode As ResourceManager = New ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmUsage As ResourceManager = New ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmUsageAbrev As ResourceManager = New ResourceManager("VELRELIA.Ressources.UsageAbreviation", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmActe As ResourceManager = New ResourceManager("VELRELIA.Ressources.Acte", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmActeAbrev As ResourceManager = New ResourceManager("VELRELIA.Ressources.ActeAbreviation", GetType(VELRELIA.Ressources.Ressources).Assembly)
#End Region

#Region "Constructeurs"

    Public Sub New()

        ' The FormTS setup must finish before this form's fields and controls are created on top
        ' of it.
        Call MyBase.New()

        'cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

#End Region

#Region "Nettoyage des ressources"
    'la classe redéfinit dispose en vue de nettoyer la liste des composants.

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' When disposing is False the call comes from finalization, so other managed objects
            ' are left alone.
            If disposing Then
                ' The container can be Nothing if the designer created no components that need it.
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses, and Friend
    ''' exposes the controls to the rest of the assembly.
    ''' </summary>
    Friend WithEvents grpPeriode As System.Windows.Forms.GroupBox
    Friend WithEvents tsPeriode As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents cmdEditerRTFAvisSituation As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents filterAvisSituation As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents cboImprimante As VELRELIA.ControlsLook.TS_SelectPrinter
    Friend WithEvents cmdImprimer As VELRELIA.ControlsLook.TS_BoutonPrint
    Friend WithEvents optEdition As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents grpAvisEdition As System.Windows.Forms.GroupBox
    Friend WithEvents cmdEditerRTFAvisAbsence As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents lblTitreNbOubliCarte1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents updNbOubliCarte As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents cmdEditerRTFAvisOubliCarte As VELRELIA.ControlsLook.TS_BoutonEditer
    Friend WithEvents filterAvisOubliCarte As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents filterAvisAbsentsRepas As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents lblTitre As System.Windows.Forms.Label
    Friend WithEvents grpRepasEdition As System.Windows.Forms.GroupBox
    Friend WithEvents EditionUsage As VELRELIA.ControlsLook.TS_ChkUsage
    Friend WithEvents grdAvis As VELRELIA.ControlsLook.TS_Grid
    Friend WithEvents cmdAppliquer As VELRELIA.ControlsLook.TS_BoutonAppliquer
    Friend WithEvents grpImprimer As System.Windows.Forms.GroupBox
    Friend WithEvents grpOptionOubliCarte As System.Windows.Forms.GroupBox
    Friend WithEvents grpOptionAbsentRepas As System.Windows.Forms.GroupBox
    Friend WithEvents chkAbsRepasExclureForfaitModuleJourArgent As System.Windows.Forms.CheckBox
    Friend WithEvents chkAbsRepasInclureOpp As System.Windows.Forms.CheckBox
    Friend WithEvents grpOptionSituation As System.Windows.Forms.GroupBox
    Friend WithEvents grdCompteSituation As VELRELIA.ControlsLook.TS_SelectGrid
    Friend WithEvents pnlSelection As System.Windows.Forms.Panel
    Friend WithEvents chkAbsRepasExclurePltStdCafeteria As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' This is an Infragistics numeric editor, like updNbOubliCarte, so the value is entered as a
    ''' number rather than as free text.
    ''' </summary>
    Friend WithEvents cptJourAbsenceNonConsecutif As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblTitreAbsenceJourNonConsecutif2 As Infragistics.Win.Misc.UltraLabel
    ''' <summary>
    ''' This container is owned by the form and is released in Dispose when disposing is True.
    ''' </summary>
    Private components As System.ComponentModel.IContainer


#End Region
End Class
