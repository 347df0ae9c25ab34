' Fills the list with one Item, code "fr" labelled Français, the only language it offers.
Imports VELRELIA.Ressources
Imports VELRELIA.DataClass
Imports VELRELIA.Message
Imports System.Resources


Public Class ListLangue
    Inherits ArrayList

    Public Sub New()
        Dim Item As Item

        Item = New Item
        Item.Code = "fr"
        Item.Libelle = "Français"
        Me.Add(Item)
    End Sub

End Class
