' Declares part of a Windows form derived from FormTS, holding resource managers for ELRETRA and
' TSResto messages and labels, period counters, and the designer's component container. The
' constructor builds the controls through InitializeComponent, and Dispose releases the
' container's components before the base form cleans up.
Imports VELRELIA.Data
Imports VELRELIA.Affichage
Imports VELRELIA.Graphisme
Imports VELRELIA.Ressources
Imports VELRELIA.TSCommun
Imports VELRELIA.Forms.Module
Imports Infragistics.Win.UltraWinEditors
Imports VELRELIA.TSCommun.Module
Imports VELRELIA.Elretra.frmImprimer
Imports VELRELIA.ELRETRA.ModImprimer
Imports Infragistics.Win.UltraWinGrid
Imports System.Runtime.InteropServices
Imports VELRELIA.Environnement.Module
Imports VELRELIA.TSCommun.Conversion

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSubvention
    Inherits VELRELIA.Forms.FormTS

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the partial class attach to this button.
    ''' </summary>
    Friend WithEvents cmdRappelPeriodePrecedenteBareme As Infragistics.Win.Misc.UltraButton

#Region "Ressources"
    ''' <summary>
    ''' Each manager resolves its named resource set from the assembly containing the Ressources
    ''' type.
    ''' </summary>
    Dim rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(Ressources.Ressources).Assembly)
    Dim rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(Ressources.Ressources).Assembly)
    Dim rmLibelle_TSResto As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSResto", GetType(Ressources.Ressources).Assembly)
    Dim rmMessage_TSResto As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(Ressources.Ressources).Assembly)
#End Region

    ''' <summary>
    ''' Starts at -1, unlike the zero default of the other period fields.
    ''' </summary>
    Private _PeriodeInitiale As Integer = -1
    Private bCellChangeEnCours As Boolean = False
    Private iPeriode As Integer = 0
    Private iPeriodePrecedent As Integer = 0
    Private iPeriodeTranche As Integer = 0
    Private iPeriodePrecedentTranche As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is Nothing when the designer tracked no components, so the check avoids
        ' disposing a null reference.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs whatever the value of disposing, so the base form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
