Partial Public Class frmUser
    Inherits VELRELIA.Forms.FormTS

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on explicit disposal, never from the finalizer
        ' path.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base form always cleans up.
        MyBase.Dispose(disposing)
    End Sub

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.

#End Region

#Region " Resources "

    ''' <summary>
    ''' Both managers read the assembly defining Ressources; a wrong base name fails at the first
    ''' lookup, not here.
    ''' </summary>
    Private rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSAnnexe", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSAnnexe", GetType(VELRELIA.Ressources.Ressources).Assembly)

#End Region

End Class
