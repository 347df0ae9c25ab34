' Declares a Windows Form derived from FormTS, holding resource lookups for label, message and act
' texts and releasing its designer component container on disposal.
Imports VELRELIA.Ressources
Imports VELRELIA.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRemboursement
    Inherits VELRELIA.Forms.FormTS

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdImprimerBrouillard As Infragistics.Win.Misc.UltraButton

    ''' <summary>
    ''' Each manager reads a named resource table from the assembly that contains
    ''' VELRELIA.Ressources.Ressources.
    ''' </summary>
    Dim rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Dim rmActe As New System.Resources.ResourceManager("VELRELIA.Ressources.Acte", GetType(VELRELIA.Ressources.Ressources).Assembly)

    Dim _diskTG As DiskTG

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit Dispose call and only if it was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
