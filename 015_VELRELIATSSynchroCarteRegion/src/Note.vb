''' <summary>
''' Numéros fixes (négatifs) des notes d'alerte de TSF_Note qu'une synchronisation pose en cas
''' d'échec et retire après un import réussi. Les autres programmes prennent -1 (TS), -4
''' (Charlemagne), -6 (OMT) et -8 (synchronisation automatique).
''' </summary>
Class Note
    Public Enum Type
        maj_carteregion = -9
    End Enum
End Class
