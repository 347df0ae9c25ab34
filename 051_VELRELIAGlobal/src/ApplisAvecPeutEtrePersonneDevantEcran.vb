''' <summary>
''' Values are implicit: an unset variable reads as Centrale (0).
''' </summary>
Public Enum ApplisAvecPeutEtrePersonneDevantEcran
    Centrale
    Kiosk 'inter etab
    Self 'inter etab
    Vision
End Enum
