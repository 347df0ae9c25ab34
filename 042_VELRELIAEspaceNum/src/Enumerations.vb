''' <summary>
''' Utilisateurs fixes de TSF_User : 1 est l'administrateur (celui de la base livrée), au nom
''' duquel les réservations venues de l'espace numérique sont écrites.
''' </summary>
Friend Enum User
    Administration = 1
End Enum

''' <summary>
''' Position du bit de TSF_ExploitSelf.ExploitSelf_Autorisations (IsBitTrue) qui dispense d'un
''' contrôle, comme 051 Reserv les lit : 18 les oppositions, 19 le repas prévu au menu.
''' </summary>
Friend Enum AutorisationsExploitSelf
    AutoriseMAJOpposition = 18
    AutoriseMAJMenuNonPrevu = 19
End Enum
