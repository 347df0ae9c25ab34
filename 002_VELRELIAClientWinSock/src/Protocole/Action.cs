namespace VELRELIA.Protocole
{
    /// <summary>
    /// Les ordres qu'un programme envoie au service LorbeVo d'un PC. La réponse du service
    /// reprend l'action demandée quand elle a réussi, None quand elle a échoué (le message porte
    /// alors l'erreur). Le numéro part dans la trame : ne pas renuméroter.
    /// </summary>
    public enum Action
    {
        None = 0,
        ShowMessage = 1,
        TransfertFile = 2,
        ToSendFile = 3,
        SyncroFile = 4,
        SyncroDir = 5,
        DeleteFile = 6,
        Date_change_prix = 7,
        TraitementAsynchrone = 8,
        ListDir = 9,
        ListFile = 10,
        VersionTS = 11,
        NumUpdateTS = 12,
        GetDirVELRELIA = 13,
        StopAppliTS = 14,
        RestartServeurBDD = 15,
        CommandeCarteIp = 16,
        NotifyPassageMySodexo = 17,
        SupprimerHistoriquePassage = 18,
        SupprimerHistoriqueEncaissement = 19,
        ModifierHistoriquePassage = 20,
        StartSynchroEspaceNum = 21,
        SynchroPronote = 22,
        // Ordre au programme Centrale (Global.Centrale, port 12001)
        OrdrePourLeCentrale = 23
    }

    /// <summary>
    /// Les programmes que StopAppliTS fait arrêter sur le PC distant.
    /// </summary>
    public enum AppliTS
    {
        // Tous les programmes LorbeVo du PC (postes de caisse compris)
        AllCaisse = 0
    }
}
