''' <summary>
''' Classe repère de l'assembly qui porte les ressources de la suite : les jeux de textes
''' VELRELIA.Ressources.&lt;Nom&gt; (lus par un ResourceManager) et les images
''' VELRELIA.Ressources.&lt;fichier&gt; (lues par Graphisme.Image.GetFromRessource).
''' </summary>
Public Class Ressources
End Class
