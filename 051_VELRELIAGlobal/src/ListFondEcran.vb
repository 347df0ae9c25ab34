' Fills the list with Item entries for picking a background, with labels read from the Libelle_TS
' resources: code 0 for none, then codes 1 to 10.
Imports VELRELIA.Config
Imports VELRELIA.Ressources
Imports VELRELIA.DataClass
Imports VELRELIA.Message
Imports System.Resources


Public Class ListFondEcran
    Inherits ArrayList

    Public Sub New()
        Dim m_resourceManager As System.Resources.ResourceManager = New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TS", GetType(VELRELIA.Ressources.Ressources).Assembly)
        Dim Item As Item

        Item = New Item
        Item.Code = 0
        Item.Libelle = m_resourceManager.GetObject("frmOptions.aucun")
        Me.Add(Item)
        For i As Integer = 1 To 10
            Item = New Item
            Item.Code = i
            ' For i = 4, the label becomes the resource prefix text, a space, then 4.
            Item.Libelle = m_resourceManager.GetObject("frmOptions.fondecran") & " " & i
            Me.Add(Item)
        Next
    End Sub

End Class
