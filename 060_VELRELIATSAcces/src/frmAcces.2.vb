Imports VELRELIA.Data
Imports VELRELIA.Forms
Imports VELRELIA.Ressources
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports System.Windows.Forms

Partial Public Class frmAcces : Inherits FormTS

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form

#Region " Attributs "


    ''' <summary>
    ''' Each base name must match a resource embedded in the Ressources assembly, or lookups fail at
    ''' run time.
    ''' </summary>
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSAcces", GetType(Ressources.Ressources).Assembly) 'Resource manager gérant les msgebox
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSAcces", GetType(Ressources.Ressources).Assembly) 'Resource manager gérant les libellés du formulaire
    Private rmErreur As New System.Resources.ResourceManager("VELRELIA.Ressources.Rapport", GetType(Ressources.Ressources).Assembly) 'Resource manager gérant les libellés des messages d'erreurs

    Private iRowSpace As Integer = 0 'Repére l'index de la ligne

    Private ListTarifHote As New ValueList
    Private ListTarifGroupe As New ValueList

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée
    'en utilisant le Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose, not from the finalizer,
        ' where they may already be collected.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form releases its own resources whatever disposing is, so this call must run on
        ' both paths.
        MyBase.Dispose(disposing)
    End Sub

End Class
