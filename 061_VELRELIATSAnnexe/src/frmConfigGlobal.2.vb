Imports VELRELIA.Data
Imports VELRELIA.Data.Donnee
Imports VELRELIA.Global
Imports VELRELIA.Forms
Imports VELRELIA.Database
Imports VELRELIA.GestDroit
Imports VELRELIA.Forms.IGForms
Imports VELRELIA.Forms.IGForms.EnumTailleForms
Imports VELRELIA.Conversion
Imports VELRELIA.TSAnnexe.Global
Imports VELRELIA.Affichage
Imports VELRELIA.DateTimeCtrl
Imports VELRELIA.Forms.IGForms.Fonctionnement
Imports VELRELIA.Affichage.ConfigurationTailleAffichage

Partial Public Class frmConfigGlobal
    Inherits PopupTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.

    Private TEAMBOX As String = "TeamBox"

#Region "Déclarations de variables"

    ''' <summary>
    ''' Base name must match the embedded resource name in the Ressources assembly; a mismatch
    ''' fails only at the first lookup, not here.
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSAnnexe", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As New Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSAnnexe", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Starts True, so the licence entry counts as valid until set otherwise.
    ''' </summary>
    Private bSaisieLicenceValide As Boolean = True

    Private MemoCheckBox As New Dictionary(Of String, Boolean)

    Private _VerifConfig As Boolean = False

    Private _bModifCheckBoxMessagerieEnCours As Boolean = False

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose. components stays
        ' Nothing if the designer created none.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths so PopupTS can release its own resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
