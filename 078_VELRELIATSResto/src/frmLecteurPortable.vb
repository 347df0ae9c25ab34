' Declares the controls and setup of a popup window, derived from PopupTS, for working with a
' portable reader. Its controls include combos for reader, establishment, usage, application and
' terminal, several grids and option sets, four step images, a date editor, a masked time field
' and a progress bar. The constructor builds two resource managers first and then calls
' InitializeComponent, so both managers already exist when the designer layout runs. Dispose frees
' the component container only on an explicit dispose, then always passes the call to the base
' class.
Imports System
Imports System.IO.File
Imports System.Environment

Imports System.ComponentModel
Imports UnClient

Imports VELRELIA.Environnement
Imports VELRELIA.Edition
Imports VELRELIA.Passe
Imports VELRELIA.DateTime
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.Validation
Imports VELRELIA.Data
Imports VELRELIA.TSAcces
Imports VELRELIA.TSAnnexe
Imports VELRELIA.TSReserv
Imports VELRELIA.TSCompta
Imports VELRELIA.Affichage
Imports VELRELIA.Forms

Imports VELRELIA.Ressources
Imports VELRELIA.LecteurRFID
Imports VELRELIA.LecteurPortable
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.PDA
Imports VELRELIA.ClientWinSock
Imports VELRELIA.Graphisme
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.Database

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmLecteurPortable
    Inherits PopupTS

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared WithEvents, so handlers written with a Handles clause attach
    ''' automatically when the field is assigned. Friend scope lets other code in the same assembly
    ''' reach the controls.
    ''' </summary>
    Friend WithEvents cmdFermer As ControlsLook.TS_BoutonFermer
    Friend WithEvents lblPortCom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents spnCom As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblTitreBorne As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cboLecteur As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cboEtab As ControlsLook.TS_ComboEtab
    Friend WithEvents cboUsage As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitreUsage As System.Windows.Forms.Label
    Friend WithEvents grdHote As ControlsLook.TS_SelectGrid
    Friend WithEvents dtDateAction As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTitreDateAction As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents grpConvive As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdTelecharger As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdDelete As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblTitreCodageEtab As System.Windows.Forms.Label
    Friend WithEvents optImportData As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents txtFichier As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents pnlLecteur As System.Windows.Forms.Panel
    Friend WithEvents grdRecap As ControlsLook.TS_Grid
    Friend WithEvents optInfoImport As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlDateUsage As System.Windows.Forms.Panel
    Friend WithEvents cmdAjouter As ControlsLook.TS_Bouton
    Friend WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents imgEtape2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape3 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgEtape4 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents imgLst As System.Windows.Forms.ImageList
    Friend WithEvents lblCodage As System.Windows.Forms.Label
    Friend WithEvents grdBornes As ControlsLook.TS_Grid
    Friend WithEvents cboAppli As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboAccesLecteur As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dtHeure As Infragistics.Win.UltraWinMaskedEdit.UltraMaskedEdit
    Friend WithEvents lblA As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents progressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents cboBorne As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents optPDA As Infragistics.Win.UltraWinEditors.UltraOptionSet

    ''' <summary>
    ''' One resource manager for labels and one for messages. The constructor sets both from the
    ''' Libelle_TSResto and Message_TSResto resource bases in the assembly that contains
    ''' Ressources.Ressources.
    ''' </summary>
    Private rmLibelle As Resources.ResourceManager
    Private rmMessage As Resources.ResourceManager
    ''' <summary>
    ''' The field initializer runs before the constructor body, so an InfoLecteur instance exists
    ''' from the start and stays non-Nothing unless it is reassigned.
    ''' </summary>
    Private confLecteur As New InfoLecteur
    ''' <summary>
    ''' Starts as False, the Boolean default, until some code sets it.
    ''' </summary>
    Private _CodageEtabDifferent As Boolean

    ''' <summary>
    ''' Order matters here: the resource managers are assigned before InitializeComponent, so
    ''' anything that reads them during control setup finds them already created rather than
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        'Cet appel est obligatoire pour le concepteur.

        'ressources
        rmLibelle = New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSResto", GetType(Ressources.Ressources).Assembly)
        rmMessage = New Resources.ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(Ressources.Ressources).Assembly)

        InitializeComponent()

    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, the call comes from finalization, so managed components are
        ' left alone. The Nothing test covers a form where the container was never created.
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        ' The base PopupTS dispose runs in every case, whether or not the components container
        ' existed.
        MyBase.Dispose(disposing)
    End Sub

End Class
