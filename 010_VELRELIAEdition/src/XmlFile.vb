''' <summary>
''' Fichiers des choix d'édition d'un écran, nommés d'après le code de son édition (la FQE ici).
''' </summary>
Public Enum XmlFile
    TS_Compta = TS_Compta.FQE
    ELRETRA = ELRETRA.FQE
End Enum
