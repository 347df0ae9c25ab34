' Declares the controls and helper objects of an options popup form built on PopupTS, with the
' control fields created and laid out by InitializeComponent. The constructor must run
' InitializeComponent before any control field is used, because each WithEvents field stays
' Nothing until then. Helpers for input validation, path checking and localized messages are
' created along with the form, and Dispose releases the component container before handing off to
' the base class.
Imports VELRELIA.Configuration
Imports VELRELIA.Validation
Imports VELRELIA.IO
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook
Imports VELRELIA.Environnement
Imports System.ComponentModel
Imports System.Resources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOptions
    Inherits VELRELIA.Forms.PopupTS

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets methods with Handles clauses attach to them; assigning a
    ''' new control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents lblTitreRolmreImputation As System.Windows.Forms.Label
    Friend WithEvents txtRolmreImputation As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtRolmreCodeCollectivite As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRolmreCodeCollectivite As System.Windows.Forms.Label
    ''' <summary>
    ''' A masked editor, so entry here is constrained by its input mask rather than free text.
    ''' </summary>
    Friend WithEvents txtRolmreNatureRole As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents lblTitreRolmreNatureRole As System.Windows.Forms.Label
    Friend WithEvents lblTitreRolmreCodeRecette As System.Windows.Forms.Label
    Friend WithEvents chkRolmre As System.Windows.Forms.CheckBox
    Friend WithEvents txtRolmreCodeRecette As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtRolmreNumPremiereDette As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRolmreNumPremiereDette As System.Windows.Forms.Label
    Friend WithEvents txtRolmreNumRole As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRolmreNumRole As System.Windows.Forms.Label
    Friend WithEvents txtRolmreNumTitre As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreRolmreNumTitre As System.Windows.Forms.Label
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    ''' <summary>
    ''' The backup group holds a nested credentials group (user, domain, password) alongside the
    ''' path, scheduled-save and test controls.
    ''' </summary>
    Friend WithEvents grpSvgBDD As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents grpUserSvgBdd As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtSauvegardeUser As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtSauvegardeDomain As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtSauvegardePwd As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtCheminSauvegarde As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTitreCheminSauvegarde As System.Windows.Forms.Label
    Friend WithEvents txtSaveAutoLocalHeure As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents chkSaveAutoLocal As System.Windows.Forms.CheckBox
    Friend WithEvents cmdTesterSauvegardeUser As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkVisuLastEncaissEncaisser As System.Windows.Forms.CheckBox
    Friend WithEvents chkDesactiverTousLesFiltresElretra As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' The field initializer sets this to False, so any check of it during construction and loading
    ''' sees False.
    ''' </summary>
    Private _InitTS As Boolean = False  'Vaut TRUE . Initialisé à TRUE APRES le chargement de la Form
    Private ValideSaisie As New Validate
    Private ValideChemin As New VELRELIA.IO.File
    ''' <summary>
    ''' Strings are looked up under the base name Message_TS in the assembly that defines
    ''' Ressources.Ressources; a wrong base name only fails when a string is requested.
    ''' </summary>
    Private rmMessage As New ResourceManager("VELRELIA.Ressources.Message_TS", GetType(VELRELIA.Ressources.Ressources).Assembly)

    Public Sub New()
        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing unless the designer created it; when disposing is False, the call
        ' comes from finalization and managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose runs in both cases so PopupTS and Form release their own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
