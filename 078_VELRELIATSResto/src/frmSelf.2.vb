' Declares part of the frmSelf form, which builds its designer components when constructed,
' disposes them with the form, and holds resource managers for its text plus a Boolean flag that
' starts False.
Imports System.Resources

Partial Public Class frmSelf
	Inherits Forms.FormTS

       ''' <summary>
       ''' Each manager reads a named resource set from the assembly that holds
       ''' Ressources.Ressources, and resolves strings for the current UI culture when they are
       ''' looked up.
       ''' </summary>
       Dim rmMessage As New ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(Ressources.Ressources).Assembly)
       Dim rmLibelle As New ResourceManager("VELRELIA.Ressources.Libelle_TSResto", GetType(Ressources.Ressources).Assembly)
       Dim rmErreur As New ResourceManager("VELRELIA.Ressources.Rapport", GetType(Ressources.Ressources).Assembly)

       Dim rmTypeHote As New ResourceManager("VELRELIA.Ressources.TypeHote", GetType(Ressources.Ressources).Assembly)
       Dim rmTypeHotes As New ResourceManager("VELRELIA.Ressources.TypeHotes", GetType(Ressources.Ressources).Assembly)
       Dim rmMode As New ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)
       Dim rmUsage As New ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)
       Dim rmUsageAb As New ResourceManager("VELRELIA.Ressources.UsageAbreviation", GetType(Ressources.Ressources).Assembly)
       Dim rmAnomalie As ResourceManager = New ResourceManager("VELRELIA.Ressources.Anomalie", GetType(Ressources.Ressources).Assembly)

	Private _Actualise As Boolean = False

       'Requise par le Concepteur Windows Form

       Public Sub New()
           InitializeComponent()
       End Sub

       'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
       <System.Diagnostics.DebuggerNonUserCode()> _
       Protected Overrides Sub Dispose(ByVal disposing As Boolean)
           ' Components are released only on an explicit Dispose, not from the finalizer, and only
           ' if the designer created a container.
           If disposing AndAlso components IsNot Nothing Then
               components.Dispose()
           End If
           ' The base form is disposed in either case.
           MyBase.Dispose(disposing)
       End Sub
End Class
