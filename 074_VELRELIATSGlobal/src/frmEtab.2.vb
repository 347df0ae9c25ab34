' Declares the frmEtab form's state, loads its message and label resources from the Ressources
' assembly, builds its controls on construction and releases its component container on disposal.
Imports VELRELIA.Forms
Imports VELRELIA.Fonctions
Imports VELRELIA.Config
Imports VELRELIA.DataClass
Imports CtrlTSPhotocop.TSPhotocop
Imports CtrlTSCompta.TSCompta
Imports CtrlTSResto.TSResto
Imports System.Data.OleDb
Imports VELRELIA.Data

Partial Public Class frmEtab
    Inherits FormTS

    Dim rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSGlobal", GetType(Ressources.Ressources).Assembly)
    Dim rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' bModif, bAjout and the other Boolean flags all start False when a new form instance is
    ''' created.
    ''' </summary>
    Dim bModif As Boolean = False
    Dim bAjout As Boolean = False
    Dim sCodageCarte As String = ""
    Dim chkCodageMulti As Boolean = False
    Dim sCode2p5 As String = ""
    Dim bCodageMultiChanged As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only a disposing call releases the designer's components; a finalizer-path call skips
        ' managed objects and goes straight to the base Dispose.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
