' Declares part of a Windows Forms user control: designer plumbing, private state fields for the
' host record being edited, resource managers for localized text, and a ModeSaisieChanged event.
' The constructor builds the designer controls, and Dispose releases the designer's component
' container before the base cleanup runs.
#Region " Imports "
Imports VELRELIA.Global
Imports VELRELIA.Environnement
Imports VELRELIA.DateTime
Imports VELRELIA.ControlsLook
Imports VELRELIA.Database
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports VELRELIA.TeamBoxClientWS
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TS_HoteAcces
    Inherits System.Windows.Forms.UserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only an explicit Dispose call (disposing True) releases the designer container; a
        ' finalizer call skips it, but the base Dispose always runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkAntiTimeBack As ControlsLook.TS_CheckPropager

    Private _Carte_Pass As Boolean = False

#Region " Champs privés "

    ''' <summary>
    ''' Starts at -1 rather than the Integer default of 0, unlike the other numeric fields.
    ''' </summary>
    Private _Hote_Id As Integer = -1
    Private _Hote_Elenom As String
    Private _Hote_Elepre As String
    Private _Hote_EleCom As VELRELIA.Global.TypeHote
    Private _Etab_Id As Integer
    Private _Hote_Regime As Integer
    Private _Hote_Mode As VELRELIA.Global.Mode
    Private _Hote_Fiche_Bloque As Boolean
    Private _DivisionSortante As Boolean

    Private _ErrorProviderHote As ErrorProvider

#Region " Resources "

    ''' <summary>
    ''' Each manager reads a named resource set from the assembly holding
    ''' VELRELIA.Ressources.Ressources, and is created once per control instance.
    ''' </summary>
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSAcces", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSAcces", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmErreur As New System.Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmGeneral As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TS", GetType(VELRELIA.Ressources.Ressources).Assembly)

#End Region

#End Region

    Private iRowSpace As Integer
    Private HoteProfil_Id As Integer
    Private ListTarif As New ValueList

    Public Event ModeSaisieChanged As ModeSaisieChangedEventHandler

    ''' <summary>
    ''' InitializeComponent must run first so that designer controls such as chkAntiTimeBack exist
    ''' before any other code uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
