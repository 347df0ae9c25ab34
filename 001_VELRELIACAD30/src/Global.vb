''' <summary>
''' Decodes fixed-width text records carried in a byte frame into read-only values. Each class
''' passes the frame to EMVBase and then runs its own DecodeTrame, which reads consecutive fields
''' with GetValue, stores each one in a private field and appends a labelled line to Message. The
''' counter pos starts at 1 and is passed to every GetValue call, and nothing else moves it forward,
''' so the sequence and widths of the calls define the record layout; changing one width shifts
''' every field after it. CRInfosEnregistrement, CRInfosSolvabilite and CRInfosTelecollecte expose
''' their data through IInfos, with Telecollecte returning empty or zero values for the members its
''' record does not carry. CRInfosRemise and CRInfosTable decode short records.
''' </summary>
Public Class CRInfosEnregistrement
    Inherits EMVBase
    Implements IInfos

#Region "Variables"
    Private _AID As String = ""
    Private _CodeAlphaDevise As String = ""
    Private _CodeAlphaDeviseContreValeur As String = ""
    Private _CodeDevise As String = ""
    Private _CodeForcage As String = ""
    Private _CodeService As String = ""
    Private _Cryptogramme As String = ""
    ''' <summary>
    ''' Built from two or three 2-character parts, each new part placed in front of the earlier
    ''' ones, so the last part read comes first in the string.
    ''' </summary>
    Private _DateFinValiditeCarte As String = ""
    ''' <summary>
    ''' Stays "" when the frame has no date; otherwise it holds six 2-character parts in the form
    ''' day/month/year hour:minute:second.
    ''' </summary>
    Private _DateHeure As String = ""
    Private _EnseigneAccepteur As String = ""
    Private _EnteteTicket As String = ""
    Private _Label As String = ""
    ''' <summary>
    ''' Filled from an 8-character field through Conversion.Convert.ToInt. Unlike the amounts below
    ''' it, it is not part of IInfos.
    ''' </summary>
    Private _MntEstime As Integer
    Private _MntTransaction As Integer
    Private _MntTransactionContreValeur As Integer
    Private _ModeLectureNumPorteur As String = ""
    Private _NumAutorisationTransaction As String = ""
    ''' <summary>
    ''' Holds the card number with every character except the last four replaced by '*'. It stays ""
    ''' when fewer than four characters remain after '?' is removed.
    ''' </summary>
    Private _NumComptePrimairePorteur As String = ""
    ''' <summary>
    ''' Holds the result of CrypteDecrypte.EncryptedData applied to the unmasked number. It is set
    ''' only when the masked value is set.
    ''' </summary>
    Private _NumComptePrimairePorteurCrypte As String = ""
    Private _NumContrat As String = ""
    Private _NumLogique As String = ""
    Private _NumRemise As String = ""
    Private _NumSIRET As String = ""
    Private _NumTransaction As String = ""
    Private _PartieFractDevise As String = ""
    Private _PartieFractDeviseContreValeur As String = ""
    Private _PiedTicket As String = ""
    Private _Tasa As String = ""
    Private _TypeActiviteCommerciale As String = ""
    Private _TypePaiement As String = ""
    Private _TypeSite As String = ""
    Private _TypeTransaction As String = ""
#End Region

#Region "Accesseurs"
    Public ReadOnly Property AID() As String Implements IInfos.AID
        Get
            Return _AID
        End Get
    End Property
    Public ReadOnly Property CodeAlphaDevise() As String Implements IInfos.CodeAlphaDevise
        Get
            Return _CodeAlphaDevise
        End Get
    End Property
    Public ReadOnly Property CodeAlphaDeviseContreValeur() As String Implements IInfos.CodeAlphaDeviseContreValeur
        Get
            Return _CodeAlphaDeviseContreValeur
        End Get
    End Property
    Public ReadOnly Property CodeDevise() As String Implements IInfos.CodeDevise
        Get
            Return _CodeDevise
        End Get
    End Property
    Public ReadOnly Property CodeForcage() As String Implements IInfos.CodeForcage
        Get
            Return _CodeForcage
        End Get
    End Property
    Public ReadOnly Property CodeService() As String Implements IInfos.CodeService
        Get
            Return _CodeService
        End Get
    End Property
    Public ReadOnly Property Cryptogramme() As String Implements IInfos.Cryptogramme
        Get
            Return _Cryptogramme
        End Get
    End Property
    Public ReadOnly Property DateFinValiditeCarte() As String Implements IInfos.DateFinValiditeCarte
        Get
            Return _DateFinValiditeCarte
        End Get
    End Property
    Public ReadOnly Property DateHeure() As String Implements IInfos.DateHeure
        Get
            Return _DateHeure
        End Get
    End Property
    Public ReadOnly Property EnseigneAccepteur() As String Implements IInfos.EnseigneAccepteur
        Get
            Return _EnseigneAccepteur
        End Get
    End Property
    Public ReadOnly Property EnteteTicket() As String Implements IInfos.EnteteTicket
        Get
            Return _EnteteTicket
        End Get
    End Property
    Public ReadOnly Property Label() As String Implements IInfos.Label
        Get
            Return _Label
        End Get
    End Property
    ''' <summary>
    ''' Not declared by IInfos, so callers can only reach it through a CRInfosEnregistrement
    ''' reference.
    ''' </summary>
    Public ReadOnly Property MntEstime() As Integer
        Get
            Return _MntEstime
        End Get
    End Property
    Public ReadOnly Property MntTransaction() As Integer Implements IInfos.MntTransaction
        Get
            Return _MntTransaction
        End Get
    End Property
    Public ReadOnly Property MntTransactionContreValeur() As Integer Implements IInfos.MntTransactionContreValeur
        Get
            Return _MntTransactionContreValeur
        End Get
    End Property
    Public ReadOnly Property ModeLectureNumPorteur() As String Implements IInfos.ModeLectureNumPorteur
        Get
            Return _ModeLectureNumPorteur
        End Get
    End Property
    Public ReadOnly Property NumAutorisationTransaction() As String Implements IInfos.NumAutorisationTransaction
        Get
            Return _NumAutorisationTransaction
        End Get
    End Property
    Public ReadOnly Property NumComptePrimairePorteur() As String Implements IInfos.NumComptePrimairePorteur
        Get
            Return _NumComptePrimairePorteur
        End Get
    End Property
    ''' <summary>
    ''' Not declared by IInfos. It returns "" whenever the card field held fewer than four
    ''' characters after '?' was removed.
    ''' </summary>
    Public ReadOnly Property NumComptePrimairePorteurCrypte() As String
        Get
            Return _NumComptePrimairePorteurCrypte
        End Get
    End Property
    Public ReadOnly Property NumContrat() As String Implements IInfos.NumContrat
        Get
            Return _NumContrat
        End Get
    End Property
    Public ReadOnly Property NumLogique() As String Implements IInfos.NumLogique
        Get
            Return _NumLogique
        End Get
    End Property
    Public ReadOnly Property NumRemise() As String Implements IInfos.NumRemise
        Get
            Return _NumRemise
        End Get
    End Property
    Public ReadOnly Property NumSIRET() As String Implements IInfos.NumSIRET
        Get
            Return _NumSIRET
        End Get
    End Property
    Public ReadOnly Property NumTransaction() As String Implements IInfos.NumTransaction
        Get
            Return _NumTransaction
        End Get
    End Property
    Public ReadOnly Property PartieFractDevise() As String Implements IInfos.PartieFractDevise
        Get
            Return _PartieFractDevise
        End Get
    End Property
    Public ReadOnly Property PartieFractDeviseContreValeur() As String Implements IInfos.PartieFractDeviseContreValeur
        Get
            Return _PartieFractDeviseContreValeur
        End Get
    End Property
    Public ReadOnly Property PiedTicket() As String Implements IInfos.PiedTicket
        Get
            Return _PiedTicket
        End Get
    End Property
    Public ReadOnly Property Tasa() As String Implements IInfos.Tasa
        Get
            Return _Tasa
        End Get
    End Property
    Public ReadOnly Property TypeActiviteCommerciale() As String Implements IInfos.TypeActiviteCommerciale
        Get
            Return _TypeActiviteCommerciale
        End Get
    End Property
    Public ReadOnly Property TypePaiement() As String Implements IInfos.TypePaiement
        Get
            Return _TypePaiement
        End Get
    End Property
    Public ReadOnly Property TypeSite() As String Implements IInfos.TypeSite
        Get
            Return _TypeSite
        End Get
    End Property
    Public ReadOnly Property TypeTransaction() As String Implements IInfos.TypeTransaction
        Get
            Return _TypeTransaction
        End Get
    End Property
#End Region

#Region "Constructeur"
    ''' <summary>
    ''' The base constructor receives the frame first, and DecodeTrame runs after it. GetValue takes
    ''' no frame argument, so it reads from what EMVBase holds. Every property is read-only, so the
    ''' values decoded here do not change later.
    ''' </summary>
    Public Sub New(ByVal trame As Byte())
        MyBase.New(trame)
        DecodeTrame(trame)
    End Sub
#End Region

#Region "Méthodes protégées"
    ''' <summary>
    ''' Fields are read strictly in sequence. With the date present and a three-part expiry date,
    ''' the widths sum to 347: header 50, date 12, sign 60, nine fields totalling 62 up to the card
    ''' number's 19, then the rest. That sum is the value the frame-length test checks.
    ''' </summary>
    Protected Overrides Sub DecodeTrame(ByVal trame As Byte())
        ' Starts at 1, not 0, so the first field is read from position 1. Every later position
        ' follows from the widths consumed before it.
        Dim pos As Integer = 1

        Dim tmp As String = ""

        ' Resets Message instead of appending to it, so any text in Message from before this point
        ' is replaced by this record's dump.
        Message = "" & vbCrLf
        Message &= "--> INFOS ENREGISTREMENT : " & vbCrLf

        Message &= "--> Entete : "
        ' The 50-character ticket header is always present and always read first.
        _EnteteTicket = GetValue(50, pos).Trim
        Message &= _EnteteTicket & vbCrLf

        ' The first two characters after the header show whether a date block is present. A blank
        ' value means the record has no date.
        tmp = GetValue(2, pos).Trim

        If (tmp <> "") Then
            ' After the first part, the remaining five parts are not trimmed, so any spaces inside
            ' them stay in the stored string.
            _DateHeure = tmp  ' Jour
            _DateHeure += "/" + GetValue(2, pos) ' Mois
            _DateHeure += "/" + GetValue(2, pos) ' Annee
            _DateHeure += " " + GetValue(2, pos)
            _DateHeure += ":" + GetValue(2, pos)
            _DateHeure += ":" + GetValue(2, pos)
        Else
            ' Moves the read back over the two blank characters, so they become the start of the
            ' next field. Example: after the header pos is 51; reading the day moves it to 53;
            ' rewinding returns it to 51, so the 60-character sign field covers positions 51 to
            ' 110. With a date present, the sign would start at 63.
            pos -= 2
        End If

        Message &= "--> DateHeure : " & _DateHeure & vbCrLf

        ' Trimmed, so trailing padding in the fixed 60-character slot does not appear in the
        ' value.
        _EnseigneAccepteur = GetValue(60, pos).Trim
        Message &= "--> Enseigne accepteur : " & _EnseigneAccepteur & vbCrLf

        _TypeTransaction = GetValue(2, pos).Trim
        Message &= "--> Type de transaction : " & _TypeTransaction & vbCrLf

        _NumContrat = GetValue(7, pos).Trim
        Message &= "--> N° contrat ou identifiant accepteur : " & _NumContrat & vbCrLf

        _NumSIRET = GetValue(14, pos).Trim
        Message &= "--> N° SIRET : " & _NumSIRET & vbCrLf

        _TypeActiviteCommerciale = GetValue(4, pos).Trim
        Message &= "--> Type d'activité commerciale : " & _TypeActiviteCommerciale & vbCrLf

        _TypePaiement = GetValue(2, pos).Trim
        Message &= "--> Type de paiement : " & _TypePaiement & vbCrLf

        _TypeSite = GetValue(8, pos).Trim
        Message &= "--> Type de site : " & _TypeSite & vbCrLf

        ' Always consumes 19 characters whatever the card number's real length is, so the
        ' following fields keep fixed offsets.
        tmp = GetValue(19, pos)
        ' Removes every '?' padding character before the length test and the masking, so only the
        ' remaining characters are counted.
        tmp = tmp.Replace("?", "")

        ' Shorter values are skipped, which leaves both card-number fields at "". Substring would
        ' fail on a negative start.
        If tmp.Length >= 4 Then
            ' Example: 19 characters with three '?' leave 16 characters. StrDup(12, "*") is
            ' followed by the last 4 characters, giving 12 stars and 4 visible characters.
            _NumComptePrimairePorteur = StrDup(tmp.Length - 4, "*") + (tmp.Substring(tmp.Length - 4))
            ' Encrypts the full unmasked value, not the masked one. This class is the only one
            ' here that keeps such a copy.
            _NumComptePrimairePorteurCrypte = Conversion.Convert.CrypteDecrypte.EncryptedData(tmp)
        End If

        Message &= "--> N° de compte primaire d'un porteur : " & _NumComptePrimairePorteur & vbCrLf

        _Tasa = GetValue(4, pos).Trim
        Message &= "--> Type d'applicatif du système d'acceptation (TASA) : " & _Tasa & vbCrLf

        ' The first 2 characters are read alone; the next read is then placed in front with a '/',
        ' producing the second part/first part.
        _DateFinValiditeCarte = GetValue(2, pos)    ' mois
        _DateFinValiditeCarte = GetValue(2, pos) & "/" & _DateFinValiditeCarte   ' annee

        ' Only a frame whose length minus one is exactly 347 carries a third 2-character part,
        ' which is then put in front. Any other length leaves a two-part value and reads two fewer
        ' characters, which shifts every later field.
        If trame.Length - 1 = 347 Then
            _DateFinValiditeCarte = GetValue(2, pos) & "/" & _DateFinValiditeCarte    ' jour
        End If

        Message &= "--> Date fin de validité : " & _DateFinValiditeCarte & vbCrLf

        _CodeService = GetValue(3, pos).Trim
        Message &= "--> Code service : " & _CodeService & vbCrLf

        _Cryptogramme = GetValue(16, pos).Trim
        Message &= "--> Cryptogramme : " & _Cryptogramme & vbCrLf

        _CodeDevise = GetValue(3, pos).Trim
        Message &= "--> Code devise : " & _CodeDevise & vbCrLf

        _NumLogique = GetValue(3, pos).Trim
        Message &= "--> N° logique du système d'exploitation : " & _NumLogique & vbCrLf

        _NumTransaction = GetValue(6, pos).Trim
        Message &= "--> N° de transation généré par le système d'acceptation : " & _NumTransaction & vbCrLf

        _NumRemise = GetValue(6, pos).Trim
        Message &= "--> N° de remise : " & _NumRemise & vbCrLf

        _ModeLectureNumPorteur = GetValue(1, pos).Trim
        Message &= "--> Mode de lecture du numéro porteur : " & _ModeLectureNumPorteur & vbCrLf

        _NumAutorisationTransaction = GetValue(6, pos).Trim
        Message &= "--> N° d'autorisation d'une transaction : " & _NumAutorisationTransaction & vbCrLf

        _CodeForcage = GetValue(1, pos).Trim
        Message &= "--> Code forçage : " & _CodeForcage & vbCrLf

        ' The 8-character amount is passed to ToInt untrimmed, so any conversion of padding is
        ' left to that method.
        _MntTransaction = Conversion.Convert.ToInt(GetValue(8, pos))
        Message &= "--> Montant de la transaction : " & CStr(_MntTransaction) & vbCrLf

        _CodeAlphaDevise = GetValue(3, pos).Trim
        Message &= "--> Code alphabétique de la devise : " & _CodeAlphaDevise & vbCrLf

        ' A single character, stored as text and not used to scale MntTransaction in this class.
        _PartieFractDevise = GetValue(1, pos).Trim
        Message &= "--> Partie fractionnaire de la devise : " & _PartieFractDevise & vbCrLf

        _MntTransactionContreValeur = Conversion.Convert.ToInt(GetValue(8, pos))
        Message &= "--> Montant de la transaction en contre valeur : " & CStr(_MntTransactionContreValeur) & vbCrLf

        _CodeAlphaDeviseContreValeur = GetValue(3, pos).Trim
        Message &= "--> Code alphabétique de la devise en contre valeur : " & _CodeAlphaDeviseContreValeur & vbCrLf

        _PartieFractDeviseContreValeur = GetValue(1, pos).Trim
        Message &= "--> Partie fractionnaire de la devise en contre valeur : " & _PartieFractDeviseContreValeur & vbCrLf

        ' Read after the counter-value group and before the footer. Removing it would shift the
        ' footer, AID and label by 8 characters.
        _MntEstime = Conversion.Convert.ToInt(GetValue(8, pos))
        Message &= "--> Montant estimé : " & CStr(_MntEstime) & vbCrLf

        ' The footer uses the same 50-character width as the header.
        _PiedTicket = GetValue(50, pos).Trim
        Message &= "--> Pied ticket : " & _PiedTicket & vbCrLf

        _AID = GetValue(16, pos).Trim
        Message &= "--> AID : " & _AID & vbCrLf

        ' The last field read. With the three-part expiry date, its final character is at position
        ' 347.
        _Label = GetValue(16, pos).Trim
        Message &= "--> Label : " & _Label & vbCrLf
    End Sub
#End Region

End Class

''' <summary>
''' Decodes a record of seven untrimmed fields whose widths total 40 characters: two 6-character
''' numbers, a count, a currency code, a 12-character total, a fraction digit and a second count.
''' </summary>
Public Class CRInfosRemise
    Inherits EMVBase

#Region "Variables"
    ''' <summary>
    ''' These fields have no initializer, but the constructor always runs DecodeTrame, which assigns
    ''' each of them.
    ''' </summary>
    Private _CodeAlphaDevise As String
    Private _MntTotalTransactionDebit As Integer
    Private _NbTransactionDebit As Integer
    Private _NbTransactionNonAboutie As Integer
    Private _NumRemise As String
    Private _NumSeqAcquereur As String
    Private _PartieFractDevise As String
#End Region

#Region "Accesseurs"

    Public ReadOnly Property CodeAlphaDevise() As String
        Get
            Return _CodeAlphaDevise
        End Get
    End Property
    Public ReadOnly Property MntTotalTransactionDebit() As Integer
        Get
            Return _MntTotalTransactionDebit
        End Get
    End Property
    Public ReadOnly Property NbTransactionDebit() As Integer
        Get
            Return _NbTransactionDebit
        End Get
    End Property
    Public ReadOnly Property NbTransactionNonAboutie() As Integer
        Get
            Return _NbTransactionNonAboutie
        End Get
    End Property
    Public ReadOnly Property NumRemise() As String
        Get
            Return _NumRemise
        End Get
    End Property
    Public ReadOnly Property NumSeqAcquereur() As String
        Get
            Return _NumSeqAcquereur
        End Get
    End Property
    Public ReadOnly Property PartieFractDevise() As String
        Get
            Return _PartieFractDevise
        End Get
    End Property
#End Region

#Region "Constructeur"
    ''' <summary>
    ''' Same two-step construction as the other classes: the base first, then decoding of the
    ''' fields.
    ''' </summary>
    Public Sub New(ByVal trame As Byte())
        MyBase.New(trame)
        DecodeTrame(trame)
    End Sub
#End Region

#Region "Méthodes protégées"

    ''' <summary>
    ''' Appends to Message instead of resetting it, so the lines follow whatever text Message
    ''' already holds. The "----&gt;" prefix sets these lines one level deeper than a ticket dump.
    ''' </summary>
    Protected Overrides Sub DecodeTrame(ByVal trame As Byte())
        Dim pos As Integer = 1

        ' Not trimmed, so any padding inside the 6-character slot stays in the value.
        _NumSeqAcquereur = GetValue(6, pos)
        Message &= "----> N° séquence acquéreur : " & _NumSeqAcquereur & vbCrLf

        _NumRemise = GetValue(6, pos)
        Message &= "----> N° de remise : " & _NumRemise & vbCrLf

        ' The 6-character count is converted to Integer. The string fields beside it are kept as
        ' read.
        _NbTransactionDebit = Conversion.Convert.ToInt(GetValue(6, pos))
        Message &= "----> Nombre de transaction débit : " & CStr(_NbTransactionDebit) & vbCrLf

        _CodeAlphaDevise = GetValue(3, pos)
        Message &= "----> Code alphabétique de la devise : " & _CodeAlphaDevise & vbCrLf

        ' The total uses a 12-character slot, wider than the 8-character amounts in the ticket
        ' records, before ToInt converts it.
        _MntTotalTransactionDebit = Conversion.Convert.ToInt(GetValue(12, pos))
        Message &= "----> Montant total des transactions débit : " & CStr(_MntTotalTransactionDebit) & vbCrLf

        _PartieFractDevise = GetValue(1, pos)
        Message &= "----> Partie fractionnaire de la devise : " & _PartieFractDevise & vbCrLf

        ' The last field read. It ends at position 40 when reading starts at 1.
        _NbTransactionNonAboutie = Conversion.Convert.ToInt(GetValue(6, pos))
        Message &= "----> Nombre de transaction non aboutie : " & CStr(_NbTransactionNonAboutie) & vbCrLf

        ' Ends the block with an empty line, so appended dumps of several records stay visually
        ' separated.
        Message &= vbCrLf

    End Sub
#End Region

End Class

''' <summary>
''' Decodes a ticket record shaped like CRInfosEnregistrement but with a shorter layout. It lacks
''' the activity, payment and site types, TASA, cryptogram, authorisation, forcing code and
''' estimated amount, and adds a 2-character check result.
''' </summary>
Public Class CRInfosSolvabilite
    Inherits EMVBase
    Implements IInfos

#Region "Variables"
    Private _AID As String = ""
    Private _CodeAlphaDevise As String = ""
    Private _CodeAlphaDeviseContreValeur As String = ""
    ''' <summary>
    ''' Unlike its neighbours it has no "" initializer, but DecodeTrame always assigns it before any
    ''' caller can read it.
    ''' </summary>
    Private _CodeDevise As String
    Private _CodeForcage As String = ""
    Private _CodeService As String = ""
    Private _Cryptogramme As String = ""
    Private _DateFinValiditeCarte As String = ""
    Private _DateHeure As String = ""
    Private _EnseigneAccepteur As String = ""
    Private _EnteteTicket As String = ""
    Private _Label As String = ""
    Private _MntTransaction As Integer
    Private _MntTransactionContreValeur As Integer
    Private _ModeLectureNumPorteur As String = ""
    Private _NumAutorisationTransaction As String = ""
    Private _NumComptePrimairePorteur As String = ""
    Private _NumContrat As String = ""
    Private _NumLogique As String = ""
    Private _NumRemise As String = ""
    Private _NumSIRET As String = ""
    Private _NumTransaction As String = ""
    Private _PartieFractDevise As String = ""
    Private _PartieFractDeviseContreValeur As String = ""
    Private _PiedTicket As String = ""
    Private _ResultatSystemAcceptation As String = ""
    Private _Tasa As String = ""
    Private _TypeActiviteCommerciale As String = ""
    Private _TypePaiement As String = ""
    Private _TypeSite As String = ""
    Private _TypeTransaction As String = ""
#End Region

#Region "Accesseurs"
    Public ReadOnly Property AID() As String Implements IInfos.AID
        Get
            Return _AID
        End Get
    End Property
    Public ReadOnly Property CodeAlphaDevise() As String Implements IInfos.CodeAlphaDevise
        Get
            Return _CodeAlphaDevise
        End Get
    End Property
    Public ReadOnly Property CodeAlphaDeviseContreValeur() As String Implements IInfos.CodeAlphaDeviseContreValeur
        Get
            Return _CodeAlphaDeviseContreValeur
        End Get
    End Property
    Public ReadOnly Property CodeDevise() As String Implements IInfos.CodeDevise
        Get
            Return _CodeDevise
        End Get
    End Property
    Public ReadOnly Property CodeForcage() As String Implements IInfos.CodeForcage
        Get
            Return _CodeForcage
        End Get
    End Property
    Public ReadOnly Property CodeService() As String Implements IInfos.CodeService
        Get
            Return _CodeService
        End Get
    End Property
    Public ReadOnly Property Cryptogramme() As String Implements IInfos.Cryptogramme
        Get
            Return _Cryptogramme
        End Get
    End Property
    Public ReadOnly Property DateFinValiditeCarte() As String Implements IInfos.DateFinValiditeCarte
        Get
            Return _DateFinValiditeCarte
        End Get
    End Property
    Public ReadOnly Property DateHeure() As String Implements IInfos.DateHeure
        Get
            Return _DateHeure
        End Get
    End Property
    Public ReadOnly Property EnseigneAccepteur() As String Implements IInfos.EnseigneAccepteur
        Get
            Return _EnseigneAccepteur
        End Get
    End Property
    Public ReadOnly Property EnteteTicket() As String Implements IInfos.EnteteTicket
        Get
            Return _EnteteTicket
        End Get
    End Property
    Public ReadOnly Property Label() As String Implements IInfos.Label
        Get
            Return _Label
        End Get
    End Property
    Public ReadOnly Property MntTransaction() As Integer Implements IInfos.MntTransaction
        Get
            Return _MntTransaction
        End Get
    End Property
    Public ReadOnly Property MntTransactionContreValeur() As Integer Implements IInfos.MntTransactionContreValeur
        Get
            Return _MntTransactionContreValeur
        End Get
    End Property
    Public ReadOnly Property ModeLectureNumPorteur() As String Implements IInfos.ModeLectureNumPorteur
        Get
            Return _ModeLectureNumPorteur
        End Get
    End Property
    Public ReadOnly Property NumAutorisationTransaction() As String Implements IInfos.NumAutorisationTransaction
        Get
            Return _NumAutorisationTransaction
        End Get
    End Property
    Public ReadOnly Property NumComptePrimairePorteur() As String Implements IInfos.NumComptePrimairePorteur
        Get
            Return _NumComptePrimairePorteur
        End Get
    End Property
    Public ReadOnly Property NumContrat() As String Implements IInfos.NumContrat
        Get
            Return _NumContrat
        End Get
    End Property
    Public ReadOnly Property NumLogique() As String Implements IInfos.NumLogique
        Get
            Return _NumLogique
        End Get
    End Property
    Public ReadOnly Property NumRemise() As String Implements IInfos.NumRemise
        Get
            Return _NumRemise
        End Get
    End Property
    Public ReadOnly Property NumSIRET() As String Implements IInfos.NumSIRET
        Get
            Return _NumSIRET
        End Get
    End Property
    Public ReadOnly Property NumTransaction() As String Implements IInfos.NumTransaction
        Get
            Return _NumTransaction
        End Get
    End Property
    Public ReadOnly Property PartieFractDevise() As String Implements IInfos.PartieFractDevise
        Get
            Return _PartieFractDevise
        End Get
    End Property
    Public ReadOnly Property PartieFractDeviseContreValeur() As String Implements IInfos.PartieFractDeviseContreValeur
        Get
            Return _PartieFractDeviseContreValeur
        End Get
    End Property
    Public ReadOnly Property PiedTicket() As String Implements IInfos.PiedTicket
        Get
            Return _PiedTicket
        End Get
    End Property
    ''' <summary>
    ''' Not declared by IInfos, so it is reachable only through a CRInfosSolvabilite reference.
    ''' </summary>
    Public ReadOnly Property ResultatSystemAcceptation() As String
        Get
            Return _ResultatSystemAcceptation
        End Get
    End Property
    Public ReadOnly Property Tasa() As String Implements IInfos.Tasa
        Get
            Return _Tasa
        End Get
    End Property
    Public ReadOnly Property TypeActiviteCommerciale() As String Implements IInfos.TypeActiviteCommerciale
        Get
            Return _TypeActiviteCommerciale
        End Get
    End Property
    Public ReadOnly Property TypePaiement() As String Implements IInfos.TypePaiement
        Get
            Return _TypePaiement
        End Get
    End Property
    Public ReadOnly Property TypeSite() As String Implements IInfos.TypeSite
        Get
            Return _TypeSite
        End Get
    End Property
    Public ReadOnly Property TypeTransaction() As String Implements IInfos.TypeTransaction
        Get
            Return _TypeTransaction
        End Get
    End Property
#End Region

#Region "Constructeur"
    Public Sub New(ByVal trame As Byte())
        MyBase.New(trame)
        DecodeTrame(trame)
    End Sub
#End Region

#Region "Méthodes protégées"
    ''' <summary>
    ''' With the date present and the three-part expiry date, the widths sum to 300. This is the
    ''' value the frame-length test below compares against.
    ''' </summary>
    Protected Overrides Sub DecodeTrame(ByVal trame As Byte())
        Dim pos As Integer = 1

        Dim tmp As String = ""

        Message = "" & vbCrLf
        Message &= "--> INFOS SOLVABILITE : "

        Message &= "--> Entete : "
        _EnteteTicket = GetValue(50, pos).Trim
        Message &= _EnteteTicket & vbCrLf

        tmp = GetValue(2, pos).Trim

        If (tmp <> "") Then
            _DateHeure = tmp  ' Jour
            _DateHeure += "/" + GetValue(2, pos) ' Mois
            _DateHeure += "/" + GetValue(2, pos) ' Annee
            _DateHeure += " " + GetValue(2, pos)
            _DateHeure += ":" + GetValue(2, pos)
            _DateHeure += ":" + GetValue(2, pos)
        Else
            ' Same rewind as the other records: the two blank characters become the start of the
            ' 60-character sign field.
            pos -= 2
        End If

        Message &= "--> DateHeure : " & _DateHeure & vbCrLf

        _EnseigneAccepteur = GetValue(60, pos).Trim
        Message &= "--> Enseigne accepteur : " & _EnseigneAccepteur & vbCrLf

        _TypeTransaction = GetValue(2, pos).Trim
        Message &= "--> Type de transaction : " & _TypeTransaction & vbCrLf

        _NumContrat = GetValue(7, pos).Trim
        Message &= "--> N° contrat ou identifiant accepteur : " & _NumContrat & vbCrLf

        _NumSIRET = GetValue(14, pos).Trim
        Message &= "--> N° SIRET : " & _NumSIRET & vbCrLf

        ' The card number directly follows the SIRET here, because this layout has no activity,
        ' payment or site fields between them.
        tmp = GetValue(19, pos)
        tmp = tmp.Replace("?", "")

        If tmp.Length >= 4 Then
            ' Only the masked form is kept. No encrypted copy of the full number is stored for
            ' this record.
            _NumComptePrimairePorteur = StrDup(tmp.Length - 4, "*") + (tmp.Substring(tmp.Length - 4))
        End If
        Message &= "--> N° de compte primaire d'un porteur : " & _NumComptePrimairePorteur & vbCrLf

        _DateFinValiditeCarte = GetValue(2, pos)    ' mois
        _DateFinValiditeCarte = GetValue(2, pos) & "/" & _DateFinValiditeCarte   ' annee

        ' Uses 300, not 347, because this layout is shorter. A frame of any other length gets a
        ' two-part expiry date, and every later field moves back two characters.
        If trame.Length - 1 = 300 Then
            _DateFinValiditeCarte = GetValue(2, pos) & "/" & _DateFinValiditeCarte    ' jour
        End If

        Message &= "--> Date fin de validité : " & _DateFinValiditeCarte & vbCrLf

        ' Here the currency code comes before the service code, the reverse of the enregistrement
        ' layout. Swapping these two reads would exchange their values.
        _CodeDevise = GetValue(3, pos).Trim
        Message &= "--> Code devise : " & _CodeDevise & vbCrLf

        _CodeService = GetValue(3, pos).Trim
        Message &= "--> Code service : " & _CodeService & vbCrLf

        _NumLogique = GetValue(3, pos).Trim
        Message &= "--> N° logique du système d'exploitation : " & _NumLogique & vbCrLf

        _NumTransaction = GetValue(6, pos).Trim
        Message &= "--> N° de transation généré par le système d'acceptation : " & _NumTransaction & vbCrLf

        _NumRemise = GetValue(6, pos).Trim
        Message &= "--> N° de remise : " & _NumRemise & vbCrLf

        _ModeLectureNumPorteur = GetValue(1, pos).Trim
        Message &= "--> Mode de lecture du numéro porteur : " & _ModeLectureNumPorteur & vbCrLf

        ' The amount directly follows the reading mode, because this layout has no authorisation
        ' number or forcing code.
        _MntTransaction = Conversion.Convert.ToInt(GetValue(8, pos))
        Message &= "--> Montant de la transaction : " & CStr(_MntTransaction) & vbCrLf

        _CodeAlphaDevise = GetValue(3, pos).Trim
        Message &= "--> Code alphabétique de la devise : " & _CodeAlphaDevise & vbCrLf

        _PartieFractDevise = GetValue(1, pos).Trim
        Message &= "--> Partie fractionnaire de la devise : " & _PartieFractDevise & vbCrLf

        _MntTransactionContreValeur = Conversion.Convert.ToInt(GetValue(8, pos))
        Message &= "--> Montant de la transaction en contre valeur : " & CStr(_MntTransactionContreValeur) & vbCrLf

        _CodeAlphaDeviseContreValeur = GetValue(3, pos).Trim
        Message &= "--> Code alphabétique de la devise en contre valeur : " & _CodeAlphaDeviseContreValeur & vbCrLf

        _PartieFractDeviseContreValeur = GetValue(1, pos).Trim
        Message &= "--> Partie fractionnaire de la devise en contre valeur : " & _PartieFractDeviseContreValeur & vbCrLf

        ' The 2-character check result sits between the counter-value group and the footer. Its
        ' width sets where the footer starts.
        _ResultatSystemAcceptation = GetValue(2, pos).Trim
        Message &= "--> Résultat des vérifications du système d'exploitation : " & _ResultatSystemAcceptation & vbCrLf

        _PiedTicket = GetValue(50, pos).Trim
        Message &= "--> Pied ticket : " & _PiedTicket & vbCrLf

        _AID = GetValue(16, pos).Trim
        Message &= "--> AID : " & _AID & vbCrLf

        _Label = GetValue(16, pos).Trim
        ' The last field read. It ends at position 300 with the three-part expiry date.
        Message &= "--> Label : " & _Label & vbCrLf

    End Sub
#End Region

End Class

''' <summary>
''' Decodes a record holding only a 2-character table number and a 4-character version, both kept
''' untrimmed.
''' </summary>
Public Class CRInfosTable
    Inherits EMVBase

#Region "Variables"
    Private _NumTable As String
    Private _VersionTable As String
#End Region

#Region "Accesseurs"
    Public ReadOnly Property NumTable() As String
        Get
            Return _NumTable
        End Get
    End Property
    Public ReadOnly Property VersionTable() As String
        Get
            Return _VersionTable
        End Get
    End Property
#End Region

#Region "Constructeur"
    Public Sub New(ByVal trame As Byte())
        MyBase.New(trame)
        DecodeTrame(trame)
    End Sub
#End Region

#Region "Méthodes protégées"
    ''' <summary>
    ''' Appends to Message with a leading line break and does not reset it, so this record's lines
    ''' follow any existing text.
    ''' </summary>
    Protected Overrides Sub DecodeTrame(ByVal trame As Byte())
        Dim pos As Integer = 1

        ' Numéro de table
        _NumTable = GetValue(2, pos)
        Message &= vbCrLf & "---> N° table : " & _NumTable & vbCrLf

        ' Numéro de version
        _VersionTable = GetValue(4, pos)
        Message &= "---> Version table: " & _VersionTable & vbCrLf

    End Sub
#End Region

End Class

''' <summary>
''' Decodes a collection-summary ticket holding header, date, merchant identifiers, a reply text and
''' footer. It implements IInfos by returning constants for the transaction-level members it has no
''' data for.
''' </summary>
Public Class CRInfosTelecollecte
    Inherits EMVBase
    Implements IInfos

#Region "Variables"
    Private _LibelleReponse As String
    ''' <summary>
    ''' Public as a field and also exposed through InfosRemises, so the same list can be replaced
    ''' either way.
    ''' </summary>
    Public _InfosRemises As List(Of CRInfosRemise)
    Private _DateHeure As String = ""
    Private _EnteteTicket As String
    Private _NumContrat As String
    Private _NumLogique As String
    Private _NumSIRET As String
    Private _PiedTicket As String
    Private _TypeActiviteCommerciale As String
    Private _TypePaiement As String
    Private _TypeSite As String
#End Region

#Region "Accesseurs"
    Public ReadOnly Property LibelleReponse() As String
        Get
            Return _LibelleReponse
        End Get
    End Property
    ''' <summary>
    ''' Settable, unlike every other property here. DecodeTrame never assigns it, so it stays
    ''' Nothing until a caller sets it.
    ''' </summary>
    Public Property InfosRemises() As List(Of CRInfosRemise)
        Get
            Return _InfosRemises
        End Get
        Set(ByVal value As List(Of CRInfosRemise))
            _InfosRemises = value
        End Set
    End Property
    Public ReadOnly Property DateHeure() As String Implements IInfos.DateHeure
        Get
            Return _DateHeure
        End Get
    End Property
    Public ReadOnly Property EnteteTicket() As String Implements IInfos.EnteteTicket
        Get
            Return _EnteteTicket
        End Get
    End Property
    Public ReadOnly Property NumContrat() As String Implements IInfos.NumContrat
        Get
            Return _NumContrat
        End Get
    End Property
    Public ReadOnly Property NumLogique() As String Implements IInfos.NumLogique
        Get
            Return _NumLogique
        End Get
    End Property
    Public ReadOnly Property NumSIRET() As String Implements IInfos.NumSIRET
        Get
            Return _NumSIRET
        End Get
    End Property
    Public ReadOnly Property PiedTicket() As String Implements IInfos.PiedTicket
        Get
            Return _PiedTicket
        End Get
    End Property
    Public ReadOnly Property TypeActiviteCommerciale() As String Implements IInfos.TypeActiviteCommerciale
        Get
            Return _TypeActiviteCommerciale
        End Get
    End Property
    Public ReadOnly Property TypePaiement() As String Implements IInfos.TypePaiement
        Get
            Return _TypePaiement
        End Get
    End Property
    Public ReadOnly Property TypeSite() As String Implements IInfos.TypeSite
        Get
            Return _TypeSite
        End Get
    End Property
#End Region

#Region "Constructeur"
    Public Sub New(ByVal trame As Byte())
        MyBase.New(trame)
        DecodeTrame(trame)
    End Sub
#End Region

#Region "Méthodes protégées"
    ''' <summary>
    ''' Fields are stored untrimmed, so padding stays in the values, unlike the other ticket
    ''' records. With the date present, the widths sum to 182.
    ''' </summary>
    Protected Overrides Sub DecodeTrame(ByVal trame As Byte())
        Dim pos As Integer = 1

        Message = "" & vbCrLf
        Message &= "--> INFOS TELECOLLECTE " & vbCrLf

        Message &= "--> Entete : "
        ' Not trimmed, unlike the header in the other ticket records, so trailing spaces of the
        ' 50-character slot remain.
        _EnteteTicket = GetValue(50, pos)
        Message &= _EnteteTicket & vbCrLf

        Dim tmp As String = GetValue(2, pos).Trim

        If (tmp <> "") Then
            _DateHeure = tmp  ' Jour
            _DateHeure += "/" + GetValue(2, pos) ' Mois
            _DateHeure += "/" + GetValue(2, pos) ' Annee
            _DateHeure += " " + GetValue(2, pos)
            _DateHeure += ":" + GetValue(2, pos).ToString
            _DateHeure += ":" + GetValue(2, pos)
        Else
            ' Rewinds over the blank characters, so the contract number starts where the date
            ' would have started.
            pos -= 2
        End If

        Message &= "--> DateHeure : " & _DateHeure & " " & vbCrLf

        ' No sign field here: the contract number directly follows the date.
        _NumContrat = GetValue(7, pos)
        Message &= "--> Num Contrat : " & _NumContrat & vbCrLf

        _NumSIRET = GetValue(14, pos)
        Message &= "--> N° SIRET : " & _NumSIRET & vbCrLf

        _TypeActiviteCommerciale = GetValue(4, pos)
        Message &= "--> Type d'activité : " & _TypeActiviteCommerciale & vbCrLf

        _TypePaiement = GetValue(2, pos)
        Message &= "--> Type de paiement : " & _TypePaiement & vbCrLf

        _TypeSite = GetValue(8, pos)
        Message &= "--> Type de site : " & _TypeSite & vbCrLf

        ' The 3-character logical number is read before the reply text, not after the transaction
        ' fields as in the other records.
        _NumLogique = GetValue(3, pos)
        Message &= "--> N° logique : " & _NumLogique & vbCrLf

        ' The reply text uses a 32-character slot of its own. Any change to that width moves the
        ' footer.
        _LibelleReponse = GetValue(32, pos)
        Message &= "--> Libellé de réponse : " & _LibelleReponse & vbCrLf

        ' The last field read. With the date present, it ends at position 182.
        _PiedTicket = GetValue(50, pos)
        Message &= "--> Pied : " & _PiedTicket & vbCrLf

    End Sub
#End Region

#Region "Prop Non implémentées"
    ''' <summary>
    ''' The members below exist only to satisfy IInfos: each returns the constant "" or 0, whatever
    ''' the frame contains.
    ''' </summary>
    Public ReadOnly Property AID() As String Implements IInfos.AID
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property CodeAlphaDevise() As String Implements IInfos.CodeAlphaDevise
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property CodeAlphaDeviseContreValeur() As String Implements IInfos.CodeAlphaDeviseContreValeur
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property CodeDevise() As String Implements IInfos.CodeDevise
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property CodeForcage() As String Implements IInfos.CodeForcage
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property CodeService() As String Implements IInfos.CodeService
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property Cryptogramme() As String Implements IInfos.Cryptogramme
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property DateFinValiditeCarte() As String Implements IInfos.DateFinValiditeCarte
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property EnseigneAccepteur() As String Implements IInfos.EnseigneAccepteur
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property Label() As String Implements IInfos.Label
        Get
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 for every record, so a caller going through IInfos cannot tell a zero amount from
    ''' an absent one.
    ''' </summary>
    Public ReadOnly Property MntTransaction() As Integer Implements IInfos.MntTransaction
        Get
            Return 0
        End Get
    End Property
    Public ReadOnly Property MntTransactionContreValeur() As Integer Implements IInfos.MntTransactionContreValeur
        Get
            Return 0
        End Get
    End Property
    Public ReadOnly Property ModeLectureNumPorteur() As String Implements IInfos.ModeLectureNumPorteur
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property NumAutorisationTransaction() As String Implements IInfos.NumAutorisationTransaction
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property NumComptePrimairePorteur() As String Implements IInfos.NumComptePrimairePorteur
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property NumRemise() As String Implements IInfos.NumRemise
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property NumTransaction() As String Implements IInfos.NumTransaction
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property PartieFractDevise() As String Implements IInfos.PartieFractDevise
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property PartieFractDeviseContreValeur() As String Implements IInfos.PartieFractDeviseContreValeur
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property Tasa() As String Implements IInfos.Tasa
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property TypeTransaction() As String Implements IInfos.TypeTransaction
        Get
            Return ""
        End Get
    End Property
#End Region

End Class
