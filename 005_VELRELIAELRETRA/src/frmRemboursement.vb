' Declares the designer-side part of a partial form class: a filter group box, a history-print
' option set and a print button. It also creates three resource managers for the label, message
' and act resource sets, calls InitializeComponent when the form is constructed, and releases the
' component container when the form is disposed.
Imports Infragistics.Win.UltraWinGrid
Imports VELRELIA.Forms
Imports VELRELIA.Config
Imports System.ComponentModel
Imports VELRELIA.Message
Imports VELRELIA.Environnement
Imports VELRELIA.Ressources
Imports VELRELIA.ControlsLook
Imports VELRELIA.Affichage
Imports VELRELIA.Edition
Imports VELRELIA.Database
Imports VELRELIA.TSGlobal
Imports VELRELIA.ControlsActif
Imports VELRELIA.Annexe
Imports VELRELIA.Maintenance
Imports VELRELIA.TSCompta.BLLTSCompta
Imports VELRELIA.Etiquette
Imports VELRELIA.Graphisme
Imports VELRELIA.Conversion
Imports VELRELIA.DataClass
Imports VELRELIA.Validation

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRemboursement
    Inherits FormTS

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the rest of this partial class bind to these controls'
    ''' events.
    ''' </summary>
    Friend WithEvents grpFiltre As System.Windows.Forms.GroupBox
    Friend WithEvents filterHote As VELRELIA.ControlsActif.TS_Filtrer
    Friend WithEvents grpImprimerHisto As System.Windows.Forms.GroupBox
    Friend WithEvents optImprimerHisto As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents cmdImprimerBrouillard As Infragistics.Win.Misc.UltraButton

    'Libelle
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Each manager reads its named resource set from the assembly containing the Ressources type,
    ''' and loads it only when a string is first requested.
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(Ressources.Ressources).Assembly)
    Private rmActe As New Resources.ResourceManager("VELRELIA.Ressources.Acte", GetType(Ressources.Ressources).Assembly)
    Private _diskTG As VELRELIA.TSCompta.DiskTG

    ''' <summary>
    ''' The base constructor runs first, so FormTS is set up before InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is released only on an explicit Dispose, not when the object is
        ' finalized.
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base Dispose runs in both cases so the form releases its own handles.
        MyBase.Dispose(disposing)
    End Sub

End Class
