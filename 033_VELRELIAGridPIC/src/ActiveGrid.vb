''' <summary>
''' Valeur de la colonne Active de la grille des cartes PIC (0 ou 1, colorée par GestionCouleur)
''' </summary>
Public Enum ActiveGrid
    Non = 0
    Oui = 1
End Enum
