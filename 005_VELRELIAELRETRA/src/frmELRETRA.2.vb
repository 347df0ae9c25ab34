' Declares per-instance state for the frmELRETRA form: resource managers that look up localized
' text in the shared resources assembly, flags and counters that start at False or zero, plus
' construction and disposal. The constructor must run InitializeComponent before the form is used.
' Dispose releases the designer's component container before handing off to the FormTS base.
Imports VELRELIA
Imports VELRELIA.Conversion
Imports VELRELIA.Config.ApplicationCourante
Imports VELRELIA.Log
Imports VELRELIA.Environnement
Imports VELRELIA.Affichage
Imports VELRELIA.Database
Imports VELRELIA.TSMaintenance
Imports VELRELIA.TSListOrder
Imports VELRELIA.Ressources


Imports System.ComponentModel

Imports Infragistics.Win
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinStatusBar

Partial Public Class frmELRETRA
    Inherits VELRELIA.Forms.FormTS

    'Requise par le Concepteur Windows Form

    'translation
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_ELRETRA", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Each manager is created once per form instance and resolves its base name in the assembly
    ''' that contains Ressources.Ressources, so all five read from one assembly.
    ''' </summary>
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(Ressources.Ressources).Assembly)
    Private rmErreur As New Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(Ressources.Ressources).Assembly)
    Private rmMode As New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)
    Private rmTypeHote As New Resources.ResourceManager("VELRELIA.Ressources.TypeHote", GetType(Ressources.Ressources).Assembly)

    Private bImpressionBrouillard As Boolean = False
    Private bConstatDemandee As Boolean = False
    Private ConstatEnAttenteValidation As Boolean = False ' pour savoir si on vient d'effectuer un deboucle à partir de la barre d'outils
    Private idEditionTexte As Integer = 0
    Private dProgress As Decimal = 0
    Private iNbBoucles As Integer = 0
    Private Compte_Hebergement As Integer = 0
    Private Compte_Creance As Integer = 0
    Private Compte_CreancePassee As Integer = 0
    Private Compte_Contentieux As Integer = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer added no components, so the check avoids a
        ' null call, and it is disposed only when disposing is True.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
