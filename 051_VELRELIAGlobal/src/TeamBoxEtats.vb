''' <summary>
''' Numbers the TeamBox states explicitly from 1 to 20, so reordering members leaves their values
''' unchanged; several tasks have a paired AucuneAnomalie member.
''' </summary>
Public Enum TeamboxEtat
    CheckUpdateTeamBox = 1
    ExecuterMaintenance = 2
    EnvoiInfo = 3
    MajDate = 4
    BackupOnline = 5
    RetrieveLastPatch = 6
    RecupererCleOpenVpn = 7
    RecupererInstallLorbeVoDerniereVersion = 8
    ExecuterCommandTeamBox = 9
    ImportSOL = 10
    ImportSOL_AucuneAnomalie = 11
    Synchro_PaiementEnLigne_AucuneAnomalie = 12
    Synchro_ValraZo_AucuneAnomalie = 13
    Synchro_TalsavoAdoria_AucuneAnomalie = 14
    Synchro_Pronote_AucuneAnomalie = 15
    DNS_AucuneAnomalie = 16
    SSHPortTrouve = 17
    TeamBoxInit = 18
    ImportCSN = 19
    ImportCSN_AucuneAnomalie = 20
End Enum
''' <summary>
''' Aucune = 0 is what an uninitialised TypeUpdate holds, while TeamboxEtat has no zero member.
''' </summary>
Public Enum TypeUpdate
    Aucune = 0
    PatchTeamBox = 1
    PatchInternet = 2
    NewVersionTeamBox = 3
End Enum
