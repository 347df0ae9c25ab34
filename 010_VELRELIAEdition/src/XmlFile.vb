''' <summary>
''' Fichiers des choix d'édition d'un écran, nommés d'après le code de son édition (la FQE ici).
''' </summary>
Public Enum XmlFile
    TS_Compta = Global.VELRELIA.Edition.TS_Compta.FQE
    ELRETRA = Global.VELRELIA.Edition.ELRETRA.FQE
End Enum
