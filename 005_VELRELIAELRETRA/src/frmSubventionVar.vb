Option Strict Off
Option Explicit On

Imports VELRELIA.Config
Imports System.Data.SqlClient
Imports VELRELIA.Data
Imports VELRELIA.Environnement
Imports VELRELIA.Affichage
Imports VELRELIA.SqlServer
Imports VELRELIA.Forms
Imports VELRELIA.Message
Imports VELRELIA.Edition
Imports VELRELIA.ConversionDate
Imports VELRELIA.GLOBAL
Imports VELRELIA.Compta

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSubventionVar
    Inherits VELRELIA.Forms.FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents filterForfaitsPartiels As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents triForfaitsPartiels As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents dtTotalRepasReelsPrisParQualiteTranche As VELRELIA.ControlsLook.TS_Periode
    Friend WithEvents triDossiersSaisis As VELRELIA.ControlsLook.TS_ComboTri
    Friend WithEvents filterDossiersSaisis As VELRELIA.ControlsActif.TS_Filtrer

    ''' <summary>
    ''' The base name must match the embedded resource in the assembly that holds
    ''' Ressources.Ressources. The constructor does not check this. A wrong name or a missing
    ''' resource only fails with MissingManifestResourceException when a message is first looked up.
    ''' </summary>
    Private rmMessage As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(Ressources.Ressources).Assembly)

#Region "Variable"

    ' Pour savoir si une attribution d'aide existe deja pour cette période / année scolaire ...
    Dim AttribSubventionVar_EnCours As Boolean = False

    ' Pour savoir si on a fait une attribution d'aide ...
    Dim AttribSubventionVar_RealiseeAvecSucces As Boolean = False

#End Region

    ''' <summary>
    ''' The controls above are only created and wired up by InitializeComponent. Until it returns,
    ''' every one of them is Nothing, so any code that uses them has to come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False, the call comes from the finalizer, and other managed objects
        ' must not be touched. The container is only disposed on an explicit Dispose. The check
        ' for Nothing is needed because components stays Nothing when no designer component
        ' required a container.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs on both paths, even when components is Nothing. Without it, the
        ' form's window handle and child controls would not be released.
        MyBase.Dispose(disposing)
    End Sub
End Class
