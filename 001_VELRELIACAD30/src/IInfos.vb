''' <summary>
''' Declares a read-only contract through which callers read one set of values without being able to
''' change them. Every member is a ReadOnly property, so an implementing class decides how and when
''' the values are filled. Dates, codes and identifiers are all exposed as text, so their formatting
''' is up to the implementer. Only the two amount members, MntTransaction and
''' MntTransactionContreValeur, are typed as Integer, and they sit in a separate group with the
''' counter-value members.
''' </summary>
Public Interface IInfos
    ReadOnly Property Label() As String
    ReadOnly Property AID() As String
    ReadOnly Property CodeAlphaDevise() As String
    ReadOnly Property CodeDevise() As String
    ReadOnly Property CodeForcage() As String
    ReadOnly Property CodeService() As String
    ReadOnly Property Cryptogramme() As String
    ReadOnly Property DateFinValiditeCarte() As String
    ReadOnly Property DateHeure() As String
    ReadOnly Property EnseigneAccepteur() As String
    ReadOnly Property EnteteTicket() As String
    ReadOnly Property ModeLectureNumPorteur() As String
    ReadOnly Property NumAutorisationTransaction() As String
    ReadOnly Property NumComptePrimairePorteur() As String
    ReadOnly Property NumContrat() As String
    ReadOnly Property NumLogique() As String
    ReadOnly Property NumRemise() As String
    ReadOnly Property NumSIRET() As String
    ReadOnly Property NumTransaction() As String
    ReadOnly Property PartieFractDevise() As String
    ReadOnly Property PiedTicket() As String
    ReadOnly Property Tasa() As String
    ReadOnly Property TypeActiviteCommerciale() As String
    ReadOnly Property TypePaiement() As String
    ReadOnly Property TypeSite() As String
    ReadOnly Property TypeTransaction() As String

    ReadOnly Property CodeAlphaDeviseContreValeur() As String
    ReadOnly Property MntTransaction() As Integer
    ReadOnly Property MntTransactionContreValeur() As Integer
    ReadOnly Property PartieFractDeviseContreValeur() As String

End Interface
