''' <summary>
''' Decodes the terminal's reply to a teleparametrage status request into read-only text fields and
''' a readable report in Message. The constructor hands the frame to the base class, then
''' DecodeTrame walks it with one cursor. Each GetValue call reads a fixed-width field and moves the
''' cursor past it, so the order and widths of the calls fix the frame layout. The base decoding is
''' not called, so Etat keeps its initial value and Message is only appended to here.
''' </summary>
Public Class CRInfosTeleparametrage
    Inherits EMVBase

#Region "Membres"
    Private _EnteteTicket As String = ""
    Private _DateHeure As String = ""
    Private _NumContrat As String = ""
    Private _NumSIRET As String = ""
    Private _TypeActiviteCommerciale As String = ""
    Private _TypePaiement As String = ""
    Private _TypeSite As String = ""
    Private _NumLogique As String = ""
    Private _LibelleReponse As String = ""
    Private _PiedTicket As String = ""
    Private _AppliInitialisee As String = ""
    Private _AppliActive As String = ""
    Private _Incident As String = ""
    Private _InterrompuTable As String = ""
    Private _CentreAtteint As String = ""
#End Region

#Region "Propriétés"
    Public ReadOnly Property EnteteTicket() As String
        Get
            Return _EnteteTicket
        End Get
    End Property

    Public ReadOnly Property DateHeure() As String
        Get
            Return _DateHeure
        End Get
    End Property

    Public ReadOnly Property NumContrat() As String
        Get
            Return _NumContrat
        End Get
    End Property

    Public ReadOnly Property NumSIRET() As String
        Get
            Return _NumSIRET
        End Get
    End Property

    Public ReadOnly Property TypeActiviteCommerciale() As String
        Get
            Return _TypeActiviteCommerciale
        End Get
    End Property

    Public ReadOnly Property TypePaiement() As String
        Get
            Return _TypePaiement
        End Get
    End Property

    Public ReadOnly Property TypeSite() As String
        Get
            Return _TypeSite
        End Get
    End Property

    Public ReadOnly Property NumLogique() As String
        Get
            Return _NumLogique
        End Get
    End Property

    Public ReadOnly Property LibelleReponse() As String
        Get
            Return _LibelleReponse
        End Get
    End Property

    Public ReadOnly Property PiedTicket() As String
        Get
            Return _PiedTicket
        End Get
    End Property

    Public ReadOnly Property AppliInitialisee() As String
        Get
            Return _AppliInitialisee
        End Get
    End Property

    Public ReadOnly Property AppliActive() As String
        Get
            Return _AppliActive
        End Get
    End Property

    Public ReadOnly Property Incident() As String
        Get
            Return _Incident
        End Get
    End Property

    Public ReadOnly Property InterrompuTable() As String
        Get
            Return _InterrompuTable
        End Get
    End Property

    Public ReadOnly Property CentreAtteint() As String
        Get
            Return _CentreAtteint
        End Get
    End Property
#End Region

    Public Sub New(ByVal trame As Byte())
        MyBase.New(trame)
        DecodeTrame(trame)
    End Sub

    Protected Overrides Sub DecodeTrame(ByVal trame() As Byte)
        ' Reading starts at index 1, so index 0 is skipped. With a date present the fields sit at:
        ' header 1-50, date 51-62, contract 63-69, SIRET 70-83, activity 84-87, payment 88-89,
        ' site 90-97, logical number 98-100, label 101-132, footer 133-182, then 183, 184,
        ' 185-188, 189-190 and 191-192.
        Dim Ptr As Integer = 1
        Dim valeur As String = ""

        Message &= "--> INFOS TELEPARAMETRAGE : " & vbNewLine
        Message &= "--> Entete : "

        _EnteteTicket = GetValue(50, Ptr).Trim
        Message &= _EnteteTicket & vbNewLine

        ' The date is six two-character pairs, and only the first pair is trimmed and tested. For
        ' example, the bytes 010203040506 build the text 01/02/03 04:05:06.
        valeur = GetValue(2, Ptr).Trim
        If valeur <> "" Then
            _DateHeure = valeur
            _DateHeure &= "/" & GetValue(2, Ptr)
            _DateHeure &= "/" & GetValue(2, Ptr)
            _DateHeure &= " " & GetValue(2, Ptr)
            _DateHeure &= ":" & GetValue(2, Ptr)
            _DateHeure &= ":" & GetValue(2, Ptr)
        Else
            ' A blank first pair means the frame carries no date. Stepping back two bytes makes
            ' the contract number start where the date would have, at 51 instead of 63, so every
            ' later field sits 12 bytes earlier.
            Ptr = Ptr - 2
        End If
        Message &= "--> DateHeure : " & _DateHeure & vbNewLine

        _NumContrat = GetValue(7, Ptr).Trim
        Message &= "--> N° contrat ou identifiant accepteur : " & _NumContrat & vbNewLine
        _NumSIRET = GetValue(14, Ptr).Trim
        Message &= "--> N° SIRET : " & _NumSIRET & vbNewLine
        _TypeActiviteCommerciale = GetValue(4, Ptr).Trim
        Message &= "--> Type d'activité commerciale : " & _TypeActiviteCommerciale & vbNewLine
        _TypePaiement = GetValue(2, Ptr).Trim
        Message &= "--> Type de paiement : " & _TypePaiement & vbNewLine
        _TypeSite = GetValue(8, Ptr).Trim
        Message &= "--> Type de site : " & _TypeSite & vbNewLine
        _NumLogique = GetValue(3, Ptr).Trim
        Message &= "--> N° logique du système d'exploitation : " & _NumLogique & vbNewLine
        _LibelleReponse = GetValue(32, Ptr).Trim
        Message &= "--> Libellé de réponse : " & _LibelleReponse & vbNewLine
        _PiedTicket = GetValue(50, Ptr).Trim
        Message &= "--> Pied ticket : " & _PiedTicket & vbNewLine
        _AppliInitialisee = GetValue(1, Ptr).Trim
        ' Only the exact character 1 prints OUI. Anything else, including a blank or missing byte,
        ' prints NON.
        Message &= "--> Application initialisée : " & IIf(_AppliInitialisee = "1", "OUI", "NON") & vbNewLine
        _AppliActive = GetValue(1, Ptr).Trim
        Message &= "--> Application activée : " & IIf(_AppliActive = "1", "OUI", "NON") & vbNewLine
        _Incident = GetValue(4, Ptr).Trim
        Message &= "--> Incident : " & _Incident & vbNewLine
        _InterrompuTable = GetValue(2, Ptr).Trim
        Message &= "--> Interrompu table N° : " & _InterrompuTable & vbNewLine
        _CentreAtteint = GetValue(2, Ptr).Trim
        ' An empty centre field is reported as OUI, and any non-empty value is printed in its
        ' place.
        Message &= "--> Centre atteint : " & IIf(_CentreAtteint = "", "OUI", _CentreAtteint) & vbNewLine
    End Sub

End Class
