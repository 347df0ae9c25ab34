' Declares a designer-generated options popup form holding an initialization flag, input and path
' validators, and a resource manager for messages.
Imports VELRELIA.Global.Ressources

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOptions
    Inherits VELRELIA.Forms.PopupTS

    'Requise par le Concepteur Windows Forms
    Private components As System.ComponentModel.IContainer

    Private _InitTS As Boolean = False
    Private ValideSaisie As New VELRELIA.Validation.Validate
    Private ValideChemin As New VELRELIA.IO.File

    ''' <summary>
    ''' Looks up the Message_TS resource set in the assembly that defines the Ressources type, not
    ''' in this form's own assembly.
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TS", GetType(VELRELIA.Ressources.Ressources).Assembly)

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Child components are released only on an explicit Dispose call, not from the finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
