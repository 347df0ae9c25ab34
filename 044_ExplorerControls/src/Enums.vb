''' <summary>
''' Enumerations used across the explorer controls: view modes, combo style, item state and column
''' kinds, plus a Friend-only dialog kind; explicit integer values fix each member's number.
''' </summary>
Public Enum ExpListView As Integer
    LargeIcon = 0
    Details = 1
    SmallIcon = 2
    List = 3
    Tile = 4
    Thumbnail = 5
End Enum

#Region "ExpTree"
Public Enum ExpComboStyle
    CurrentFolder
    AllFolders
End Enum
#End Region

Public Enum ExpListItemState
    Normal
    Cut
End Enum

Public Enum ExpListColumnType As Integer
    None = 0
    Name = 1
    Size = 2
    Type = 3
    Modified = 4
    Created = 5
    Path = 6
    CustomText = 7
    CustomDate = 8
    CustomNumeric = 9
End Enum

Friend Enum DialogType As Integer
    Open = 0
    Save = 1
End Enum
