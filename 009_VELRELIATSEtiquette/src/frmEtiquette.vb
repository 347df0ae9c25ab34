' Holds part of a Windows Forms form derived from FormTS: the constructor, disposal of its
' component container, the WithEvents fields for its controls, and its private working state. The
' constructor runs the FormTS constructor first and then InitializeComponent. Dispose releases the
' components container only on an explicit dispose, then always hands off to the base class. The
' private fields hold an integer id that starts at -1, a ParamEtiquette configuration, six
' ResourceManagers bound to named resource sets in the assembly of VELRELIA.Ressources.Ressources,
' an Impression object and a DataSet.
Imports System.Reflection

Imports VELRELIA.DataClass
Imports VELRELIA.Database
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports VELRELIA.Crystal
Imports VELRELIA.Environnement
Imports VELRELIA.Global
Imports VELRELIA.Graphisme
Imports VELRELIA.Forms
Imports VELRELIA.ControlsLook

Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports Infragistics.Win.Printing

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEtiquette
    Inherits VELRELIA.Forms.FormTS

#Region " Code généré par le Concepteur Windows Form "

    ''' <summary>
    ''' The base FormTS constructor runs before InitializeComponent, so whatever the base class sets
    ''' up already exists when the designer code builds and places the controls.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub

    'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, which is an explicit
        ' Dispose call; on the finalizer path they are skipped because they may already have been
        ' finalized.
        If disposing Then
            ' The Nothing check covers the case where the components container was never assigned.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Dispose is called on both paths so FormTS and Form can release their own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets any method with a Handles clause on these fields
    ''' attach automatically, and reattach if a field is given a new control.
    ''' </summary>
    Friend WithEvents imgApercu As System.Windows.Forms.PictureBox
    Friend WithEvents cmdDescendreChamp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cmdRemonterChamp As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkImpressionCarteRotation90 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents pnlSeparateurImpressionCarte1 As System.Windows.Forms.Panel
    Friend WithEvents pnlSeparateurEtiquette1 As System.Windows.Forms.Panel
    Friend WithEvents pnlSeparateurImpressionCarte2 As System.Windows.Forms.Panel
    Friend WithEvents pnlSeparateurEtiquette2 As System.Windows.Forms.Panel
    Friend WithEvents flecheImpressionCarte2 As Iocomp.Instrumentation.Professional.LedArrow
    Friend WithEvents flecheImpressionCarte1 As Iocomp.Instrumentation.Professional.LedArrow
    Friend WithEvents txtImpressionCarteHauteurCodeBarre As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtImpressionCarteLargeurCodeBarre As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pnlTaillePhoto As System.Windows.Forms.Panel
    Friend WithEvents txtHauteurPhoto As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtLargeurPhoto As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkConserverProportion As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblApercuPrenomResp As System.Windows.Forms.Label
    Friend WithEvents lblApercuNomResp As System.Windows.Forms.Label
    Friend WithEvents lblApercuDivision As System.Windows.Forms.Label
    Friend WithEvents txtListeSerieCarte As Infragistics.Win.UltraWinEditors.UltraTextEditor
#End Region

    ''' <summary>
    ''' Starts at -1 rather than the Integer default of 0.
    ''' </summary>
    Private _Hote_Id As Integer = -1
    Private cfgEtiquette As ParamEtiquette
    ''' <summary>
    ''' Each ResourceManager is created along with the form but loads its resource set only on the
    ''' first lookup, per culture. A missing base name therefore surfaces as
    ''' MissingManifestResourceException at that first GetString, not here.
    ''' </summary>
    Private rmChampsEtiquetteCarte As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.ChampsEtiquetteCarte", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmChampsEtiquetteAdresse As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.ChampsEtiquetteAdresse", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmChampsEtiquetteImpressionCarte As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.ChampsEtiquetteImpressionCarte", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMessage As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSEtiquette", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmTypeHote As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmMode As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Has no initializer, so it stays Nothing until assigned.
    ''' </summary>
    Private Imprime As Impression
    ''' <summary>
    ''' Starts as Nothing, so any read before it is filled must test for Nothing first.
    ''' </summary>
    Private dsHote As System.Data.DataSet = Nothing

End Class
