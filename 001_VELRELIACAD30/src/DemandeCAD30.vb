' Builds the outgoing frame for one request to the CAD30 terminal. The constructor records the
' request kind, then EncodeDemande picks the function code, data length, payload bytes, a
' reception buffer size and a reception timeout for that kind. GetBufferToSend later wraps the
' payload with start, address, length and end markers and an XOR check byte. Encoding happens
' once, in the constructor, so changing Demande afterwards leaves the stored payload and codes as
' they were.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Text

Public Class DemandeCAD30

#Region "Enumérations"
    ''' <summary>
    ''' Every value has its own case in EncodeDemande. EtatTelecollecte, EtatTeleparametrage,
    ''' Consultation, Telecollecte and ExploitationMode all share function code J and differ only by
    ''' their data.
    ''' </summary>
    Public Enum NumDemande
        EtatCAD30
        EtatTelecollecte
        Consultation
        Solvabilite
        Enregistrement
        ChangementDateHeure
        Abandon
        RebootCAD30
        Telecollecte
        EtatTeleparametrage
        ExploitationMode
    End Enum

#End Region

#Region "Membres"
    ' Carte de test
    Private _CarteTest As Boolean = False
    ' Demande
    Private _Demande As NumDemande
    ' Buffer de reception
    Private _Buffer As System.Collections.Generic.List(Of Byte)
    ' Longueur de la données
    Private _LngData As Integer
    ' LRC
    Private _LRC As Integer
    ' Code fonction
    Private _CodeFonction As Byte
    ' Tampon buffer reception
    Private _TamponBufferReception As Integer
    ' Time out a l'attente du retour d'une demande
    Private _TimeOutReception As Integer = 1500

#End Region

#Region "Constructeurs"
    ''' <summary>
    ''' How data is read depends on the request: an amount through CInt for Solvabilite and
    ''' Enregistrement, a date for ChangementDateHeure and a flag for ExploitationMode. Other
    ''' requests ignore it. CarteTest only changes the first Solvabilite byte.
    ''' </summary>
    Public Sub New(ByVal dme As NumDemande, ByVal data As Object, Optional ByVal CarteTest As Boolean = False)
        _Demande = dme
        _CarteTest = CarteTest
        _Buffer = New System.Collections.Generic.List(Of Byte)
        EncodeDemande(data)
    End Sub

    ''' <summary>
    ''' This overload passes no data, so ChangementDateHeure built through it sends the current
    ''' time.
    ''' </summary>
    Public Sub New(ByVal dme As NumDemande)
        Me.New(dme, Nothing, False)
    End Sub
#End Region

#Region "Propriétés"
    ''' <summary>
    ''' Setting this does not run EncodeDemande again, so the codes and buffer stay those of the
    ''' request given to the constructor.
    ''' </summary>
    Public Property Demande() As NumDemande
        Get
            Return _Demande
        End Get
        Set(ByVal value As NumDemande)
            _Demande = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the payload only, without framing. GetBufferToSend copies and checks the first LngData
    ''' bytes of it.
    ''' </summary>
    Public ReadOnly Property Buffer() As System.Collections.Generic.List(Of Byte)
        Get
            Return _Buffer
        End Get
    End Property

    Public ReadOnly Property LngData() As Integer
        Get
            Return _LngData
        End Get
    End Property

    ''' <summary>
    ''' Holds the check byte of the last GetBufferToSend call, and 0 before any call.
    ''' </summary>
    Public ReadOnly Property LRC() As Integer
        Get
            Return _LRC
        End Get
    End Property

    Public ReadOnly Property CodeFonction() As Byte
        Get
            Return _CodeFonction
        End Get
    End Property

    Public ReadOnly Property TamponBufferReception() As Integer
        Get
            Return _TamponBufferReception
        End Get
    End Property

    ''' <summary>
    ''' Defaults to 1500 and is raised to 100000 for Solvabilite and Enregistrement.
    ''' </summary>
    Public ReadOnly Property TimeOutReception() As Integer
        Get
            Return _TimeOutReception
        End Get
    End Property

#End Region

#Region "Fonctions"
    ''' <summary>
    ''' Each case sets LngData to exactly the number of bytes it adds to _Buffer. GetBufferToSend
    ''' relies on this when it copies and checksums that many bytes.
    ''' </summary>
    Private Sub EncodeDemande(ByVal data As Object)
        Select Case _Demande
            Case NumDemande.EtatCAD30
                ' Requests without a payload use length 0, so their frame carries the length field
                ' 000.
                _TamponBufferReception = 3
                _CodeFonction = &H41 ' A
                _LngData = 0

            ' J requests carry a two-digit ASCII sub-code: 02 Consultation, 03 EtatTelecollecte,
            ' 04 Telecollecte, 05 EtatTeleparametrage.
            Case NumDemande.EtatTelecollecte
                _TamponBufferReception = 100
                _CodeFonction = &H4A ' J
                _LngData = 2
                _Buffer.Add(&H30) ' 0
                _Buffer.Add(&H33) ' 3

            Case NumDemande.EtatTeleparametrage
                _TamponBufferReception = 100
                _CodeFonction = &H4A ' J
                _LngData = 2
                _Buffer.Add(&H30) ' 0
                _Buffer.Add(&H35) ' 5

            Case NumDemande.Solvabilite
                ' The amount is left-padded to eight digits, so 1250 gives 00001250. The payload
                ' is a flag byte, the eight amount digits and seven fixed bytes, 16 in all.
                Dim Montant As Integer = CInt(data)
                Dim Solvab As String = Montant.ToString("00000000")
                _TamponBufferReception = 10
                _CodeFonction = &H4B ' K
                _LngData = 16
                ' A test card sends the character 1, otherwise 0.
                _Buffer.Add(Asc(IIf(_CarteTest, "1", "0"))) ' Flag transaction courante
                _Buffer.AddRange(UTF8Encoding.ASCII.GetBytes(Solvab)) ' Montant transaction courante
                _Buffer.Add(&H33) ' Type statistique 1
                _Buffer.Add(&H30) ' 0
                _Buffer.Add(&H39) ' 9
                _Buffer.Add(&H37) ' 7
                _Buffer.Add(&H38) ' 8
                _Buffer.Add(&H32) ' 2
                _Buffer.Add(&H44) ' D
                _TimeOutReception = 100000

            Case NumDemande.Enregistrement
                ' Eight amount digits plus three fixed digits make up the 11 bytes.
                Dim Montant As Integer = CInt(data)
                Dim MontantS As String = Montant.ToString("00000000")
                _TamponBufferReception = 10
                _CodeFonction = &H4C ' L
                _LngData = 11
                _Buffer.AddRange(UTF8Encoding.ASCII.GetBytes(MontantS)) ' Montant transaction courante
                _Buffer.Add(&H39) ' 9
                _Buffer.Add(&H37) ' 7
                _Buffer.Add(&H38) ' 8
                _TimeOutReception = 100000

            Case NumDemande.Consultation
                _TamponBufferReception = 100
                _CodeFonction = &H4A ' J
                _LngData = 2
                _Buffer.Add(&H30) ' 0
                _Buffer.Add(&H32) ' 2

            Case NumDemande.Telecollecte
                _TamponBufferReception = 100
                _CodeFonction = &H4A ' J
                _LngData = 2
                _Buffer.Add(&H30) ' 0
                _Buffer.Add(&H34) ' 4

            Case NumDemande.ChangementDateHeure

                ' The date goes out as twelve ASCII digits: day, month, two-digit year, hour,
                ' minute and second, each zero-padded to two places. For example, day 5 becomes 0
                ' then 5.
                Dim DtHeure As Date
                If data Is Nothing Then
                    DtHeure = Date.Now
                Else
                    DtHeure = CDate(data)
                End If

                _TamponBufferReception = 10
                _CodeFonction = &H53 ' S
                _LngData = 12
                ' jj
                _Buffer.Add(Asc(DtHeure.Day.ToString("00").Substring(0, 1)))
                _Buffer.Add(Asc(DtHeure.Day.ToString("00").Substring(1, 1)))
                ' mm
                _Buffer.Add(Asc(DtHeure.Month.ToString("00").Substring(0, 1)))
                _Buffer.Add(Asc(DtHeure.Month.ToString("00").Substring(1, 1)))
                ' aa
                _Buffer.Add(Asc(DtHeure.Year.ToString().Substring(DtHeure.Year.ToString().Length - 2, 1)))
                _Buffer.Add(Asc(DtHeure.Year.ToString().Substring(DtHeure.Year.ToString().Length - 1, 1)))
                ' hh
                _Buffer.Add(Asc(DtHeure.Hour.ToString("00").Substring(0, 1)))
                _Buffer.Add(Asc(DtHeure.Hour.ToString("00").Substring(1, 1)))
                ' mi
                _Buffer.Add(Asc(DtHeure.Minute.ToString("00").Substring(0, 1)))
                _Buffer.Add(Asc(DtHeure.Minute.ToString("00").Substring(1, 1)))
                ' ss
                _Buffer.Add(Asc(DtHeure.Second.ToString("00").Substring(0, 1)))
                _Buffer.Add(Asc(DtHeure.Second.ToString("00").Substring(1, 1)))

            Case NumDemande.Abandon
                _TamponBufferReception = 3
                _CodeFonction = &H4E ' N
                _LngData = 0

            Case NumDemande.RebootCAD30
                _TamponBufferReception = 3
                _CodeFonction = &H55 ' U
                _LngData = 0

            ' The 37 bytes are 10 (2), FFFF (4), 20 spaces, 001 (3), CB02 (4), 001 (3) and one
            ' flag byte. All are ASCII characters, so UTF-8 gives one byte each.
            Case NumDemande.ExploitationMode
                _TamponBufferReception = 100
                _CodeFonction = &H4A ' J
                _LngData = 37
                _Buffer.AddRange(UTF8Encoding.UTF8.GetBytes("10"))
                _Buffer.AddRange(UTF8Encoding.UTF8.GetBytes("FFFF"))
                _Buffer.AddRange(UTF8Encoding.UTF8.GetBytes(Space(20)))
                _Buffer.AddRange(UTF8Encoding.UTF8.GetBytes("001"))
                _Buffer.AddRange(UTF8Encoding.UTF8.GetBytes("CB02"))
                _Buffer.AddRange(UTF8Encoding.UTF8.GetBytes("001"))
                ' data goes through CBool: True sends 1 and False sends 0.
                _Buffer.Add(Asc(IIf(CBool(data), "1", "0"))) ' Flag transaction courante
        End Select
    End Sub

    ''' <summary>
    ''' The frame is STX 02, address A, function code, three ASCII length digits, payload, DLE 10,
    ''' ETX 03, then the LRC. For EtatCAD30 this gives 02 41 41 30 30 30 10 03 23.
    ''' </summary>
    Public Function GetBufferToSend() As Byte()
        Dim BTS(2) As Byte
        Dim LRC As Byte
        Dim ListeBTS As New System.Collections.Generic.List(Of Byte)
        ' Length
        BTS(0) = Asc(_LngData.ToString("000").Substring(0, 1))
        BTS(1) = Asc(_LngData.ToString("000").Substring(1, 1))
        BTS(2) = Asc(_LngData.ToString("000").Substring(2, 1))
        ' Calcul du LRC
        LRC = &H0
        LRC = LRC Xor &H41 ' A = Adresse : index maitre external
        LRC = LRC Xor _CodeFonction ' Code fonction
        LRC = LRC Xor BTS(0) ' Length
        LRC = LRC Xor BTS(1) ' Length
        LRC = LRC Xor BTS(2) ' Length
        ' Only the first LngData payload bytes enter the check, the same bytes that are copied
        ' into the frame below.
        If _LngData > 0 Then For n = 0 To _LngData - 1 : LRC = LRC Xor _Buffer(n) : Next ' Data
        LRC = LRC Xor &H10 ' DLE
        LRC = LRC Xor &H3  ' ETX
        ' Assemblage
        ListeBTS.Add(2)     ' STX
        ListeBTS.Add(&H41)  ' A = Adresse : index maitre external
        ListeBTS.Add(_CodeFonction)
        ListeBTS.AddRange(BTS)
        ListeBTS.AddRange(_Buffer.GetRange(0, _LngData))
        ListeBTS.Add(&H10)   ' DLE
        ListeBTS.Add(&H3)    ' ETX
        ListeBTS.Add(LRC)    ' LRC
        _LRC = LRC
        Return ListeBTS.ToArray()
    End Function

#End Region
End Class
