''' <summary>
''' Coin ou bord de l'écran où le popup apparaît.
''' </summary>
Public Enum PopupTrayPosition
    TopLeft
    TopCenter
    TopRight
    MiddleLeft
    MiddleCenter
    MiddleRight
    BottomLeft
    BottomCenter
    BottomRight
End Enum

''' <summary>
''' Apparition du popup : Direct (d'un coup), Progressif (en fondu). NoClik et Message servent aux
''' popups d'attente que l'appelant ferme lui-même : ils s'affichent d'un coup.
''' </summary>
Public Enum PopupTrayDisplayMode
    Direct
    Progressif
    NoClik
    Message
End Enum
