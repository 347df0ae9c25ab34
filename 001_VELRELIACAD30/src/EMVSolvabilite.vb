' Decodes the terminal's reply to a solvency check from a raw byte frame into read-only properties
' and a readable Message. The constructor hands the frame to EMVBase and then calls DecodeTrame.
' DecodeTrame first lets the base class decode the common part, then reads fixed-width fields one
' after another through GetValue, moving along the shared cursor iIndex. The order of those reads
' therefore defines the expected frame layout. For CBEMV or CBCL software, a length field selects
' between no ticket, a short accepted-limit block, or a long block handed to CRInfosSolvabilite.
Imports System.Text
Imports System.Resources
Imports System.Reflection

Imports VELRELIA.Conversion

Public Class EMVSolvabilite
    Inherits EMVBase

    ''' <summary>
    ''' The names mirror the single-character response codes "3" to "G" decoded in DecodeTrame.
    ''' Inconnu is member 0, so it is also the value left in place whenever no code is decoded.
    ''' </summary>
    Public Enum CREtatSolvabilite
        Inconnu
        PbInit
        PbAccesFichier
        PbMontantOuDevise
        CarteInvalide
        IncidentCarte
        Abandon
        PbAccesCentre
        CarteInterdite
        TransactionRefusee
        Pb_SAM_MONEO
        Pb_PME_MONEO
        AbandonAvantAppli
        NumeroDossierExistant
        MontantNonExact
    End Enum

    Public Enum CRTypeCarte
        CarteDePaiement
        CarteDeTest
        CarteMONEO
        CarteGENERIQUE
        ' Nom employé par Verif2 (081, autre version)
        Credit = CarteDePaiement
    End Enum

    Private _CartePresente As Boolean
    Private _CodeAlphaDevise As String
    ''' <summary>
    ''' Stays -1 only if decoding stops before the two-character diagnostic field is read.
    ''' </summary>
    Private _Diagnostic As Integer = -1
    Private _DiagnosticText As String = ""
    Private _EtatSolvabilite As CREtatSolvabilite
    Private _InfosSolvabilite As CRInfosSolvabilite
    Private _LibelleLogiciel As String
    Private _MontantMax As Integer
    Private _PartieFractDevise As String
    ''' <summary>
    ''' Becomes True only when the ticket length field is exactly 12.
    ''' </summary>
    Private _SolvabiliteAboutie As Boolean = False
    Private _TypeCarte As CRTypeCarte

    Public Sub New(ByVal trame() As Byte)
        MyBase.New(trame)
        DecodeTrame(trame)
    End Sub

    Public ReadOnly Property CartePresente() As Boolean
        Get
            Return _CartePresente
        End Get
    End Property

    Public ReadOnly Property CodeAlphaDevise() As String
        Get
            Return _CodeAlphaDevise
        End Get
    End Property

    Public ReadOnly Property Diagnostic() As Integer
        Get
            Return _Diagnostic
        End Get
    End Property

    Public ReadOnly Property DiagnosticText() As String
        Get
            Return _DiagnosticText
        End Get
    End Property

    Public ReadOnly Property EtatSolvabilite() As CREtatSolvabilite
        Get
            Return _EtatSolvabilite
        End Get
    End Property

    Public ReadOnly Property InfosSolvabilite() As CRInfosSolvabilite
        Get
            Return _InfosSolvabilite
        End Get
    End Property

    Public ReadOnly Property LibelleLogiciel() As String
        Get
            Return _LibelleLogiciel
        End Get
    End Property

    Public ReadOnly Property MontantMax() As Integer
        Get
            Return _MontantMax
        End Get
    End Property

    Public ReadOnly Property PartieFractDevise() As String
        Get
            Return _PartieFractDevise
        End Get
    End Property

    Public ReadOnly Property SolvabiliteAboutie() As Boolean
        Get
            Return _SolvabiliteAboutie
        End Get
    End Property

    Public ReadOnly Property TypeCarte() As CRTypeCarte
        Get
            Return _TypeCarte
        End Get
    End Property

    ''' <summary>
    ''' Every GetValue call uses the same iIndex, so each field must be read even when its value is
    ''' not used; otherwise every later field would be read from the wrong position.
    ''' </summary>
    Protected Overrides Sub DecodeTrame(ByVal trame() As Byte)
        ' The cursor starts at 1, skipping the byte at index 0.
        Dim iIndex As Integer = 1
        ' Diagnostic texts are looked up in the embedded resources, keyed by the diagnostic number
        ' written as a string.
        Dim DiagnosticRM As New ResourceManager("VELRELIA.CAD30.Diagnostic", [Assembly].GetExecutingAssembly)

        ' The base decode runs first so that Etat and Message are filled before this method reads
        ' Etat and appends to Message.
        MyBase.DecodeTrame(trame)

        ' The response code is always read to keep the cursor aligned, but it is only interpreted
        ' when the base state is NonDisponible. In any other state, or for code "1",
        ' _EtatSolvabilite keeps its default Inconnu.
        Dim CR As String = GetValue(1, iIndex)
        If Me.Etat = CREtat.NonDisponible Then
            Message &= "-> Compte rendu : "


            Select Case CR
                Case "1"
                    Message &= "-" & vbCrLf
                Case "3"
                    Message &= "Problème d'init." & vbCrLf
                    Me._EtatSolvabilite = CREtatSolvabilite.PbInit
                Case "4"
                    Message &= "Problème d'accès fichier" & vbCrLf
                    Me._EtatSolvabilite = CREtatSolvabilite.PbAccesFichier
                Case "5"
                    Message &= "Montant ou devise incorrect" & vbCrLf
                    Me._EtatSolvabilite = CREtatSolvabilite.PbMontantOuDevise
                Case "6"
                    Message &= "Carte invalide" & vbCrLf
                    Me._EtatSolvabilite = CREtatSolvabilite.CarteInvalide
                Case "7"
                    Message &= "Problème incident carte" & vbCrLf
                    Me._EtatSolvabilite = CREtatSolvabilite.IncidentCarte
                Case "8"
                    Message &= "Abandon" & vbCrLf
                    Me._EtatSolvabilite = CREtatSolvabilite.Abandon
                Case "9"
                    Message &= "Problème d'accès au centre" & vbCrLf
                    Me._EtatSolvabilite = CREtatSolvabilite.PbAccesCentre
                Case "A"
                    Message &= "Carte interdite" & vbCrLf
                    Me._EtatSolvabilite = CREtatSolvabilite.CarteInterdite
                Case "B"
                    Message &= "Transaction refusée" & vbCrLf
                    Me._EtatSolvabilite = CREtatSolvabilite.TransactionRefusee
                Case "C"
                    Message &= "Problème SAM MONEO" & vbCrLf
                    Me._EtatSolvabilite = CREtatSolvabilite.Pb_SAM_MONEO
                Case "D"
                    Message &= "Problème PME MONEO" & vbCrLf
                    Me._EtatSolvabilite = CREtatSolvabilite.Pb_PME_MONEO
                Case "E"
                    Message &= "Abandon avant appli" & vbCrLf
                    Me._EtatSolvabilite = CREtatSolvabilite.AbandonAvantAppli
                Case "F"
                    Message &= "Numéro de dossier déjà existant" & vbCrLf
                    Me._EtatSolvabilite = CREtatSolvabilite.NumeroDossierExistant
                Case "G"
                    Message &= "Montant non exact (CB Vending ou classe pas bonne)" & vbCrLf
                    Me._EtatSolvabilite = CREtatSolvabilite.MontantNonExact
                Case Else
                    Message &= "Problème inconnu (" & CR & ")" & vbCrLf
                    Me._EtatSolvabilite = CREtatSolvabilite.Inconnu
            End Select
        End If

        ' ResourceManager.GetString returns Nothing for a missing key, so an unknown diagnostic
        ' number leaves _DiagnosticText Nothing, and an empty text is appended to Message.
        _Diagnostic = Convert.ToInt(GetValue(2, iIndex))
        Message &= "-> Code diagnostic : " & _Diagnostic.ToString & vbCrLf
        _DiagnosticText = DiagnosticRM.GetString(_Diagnostic.ToString)
        Message &= "-> Texte diagnostic : " & _DiagnosticText & vbCrLf

        Message &= "-> Type de carte : "

        ' A type character other than "0" to "3" leaves _TypeCarte at its default,
        ' CarteDePaiement.
        Dim SType As String = GetValue(1, iIndex)
        Select Case SType
            Case "0"
                Message &= "Paiement" & vbCrLf
                _TypeCarte = CRTypeCarte.CarteDePaiement
            Case "1"
                Message &= "Test" & vbCrLf
                _TypeCarte = CRTypeCarte.CarteDeTest
            Case "2"
                Message &= "MONEO" & vbCrLf
                _TypeCarte = CRTypeCarte.CarteMONEO
            Case "3"
                Message &= "GENERIQUE" & vbCrLf
                _TypeCarte = CRTypeCarte.CarteGENERIQUE
        End Select

        ' Only the exact character "1" counts as card present.
        _CartePresente = (GetValue(1, iIndex) = "1")


        Message &= "-> Carte présente : " & IIf(Me._CartePresente, "OUI", "NON") & vbCrLf
        ' The paper flag is only reported in Message and not stored, but it must still be read so
        ' the cursor moves past it.
        Message &= "-> Plus de papier : " & IIf(GetValue(1, iIndex) = "1", "OUI", "NON") & vbCrLf
        _LibelleLogiciel = GetValue(6, iIndex)
        Message &= "-> Libellé logiciel : " & _LibelleLogiciel & vbCrLf

        ' The ticket section is decoded only for these two labels, compared after trimming and
        ' upper-casing. With any other label the frame is not read past the label.
        If _LibelleLogiciel.ToUpper.Trim = "CBEMV" OrElse _
        _LibelleLogiciel.ToUpper.Trim = "CBCL" Then

            ' A three-digit ticket length. Only 0, 12, 298 and 300 are handled; any other length
            ' adds nothing after "Ticket : ".
            Dim LngMsg As Integer = Convert.ToInt(GetValue(3, iIndex))
            Dim Ticket() As Byte

            Message &= vbCrLf
            Message &= "-> Longueur : " & LngMsg.ToString("000") & vbCrLf
            Message &= "-> Ticket : "

            Select Case LngMsg
                Case 0
                    Message &= "Solvabilité non aboutie" & vbCrLf
                ' 12 is the sum of the three fields read below: 8 for the maximum amount, 3 for
                ' the currency code and 1 for the fractional digits.
                Case 12
                    'Solvabilité OK
                    Me._SolvabiliteAboutie = True
                    Message &= "Solvabilité : OK" & vbCrLf
                    Me._MontantMax = Convert.ToInt(GetValue(8, iIndex))
                    Message &= "-> Montant MAX : " & _MontantMax & vbCrLf
                    Me._CodeAlphaDevise = GetValue(3, iIndex)
                    Message &= "-> Code alphabétique de la devise : " & _CodeAlphaDevise & vbCrLf
                    Me._PartieFractDevise = GetValue(1, iIndex)
                    Message &= "-> Partie fractionnaire de la devise : " & _PartieFractDevise & vbCrLf
                ' ReDim Ticket(LngMsg) makes LngMsg + 1 bytes. Byte 0 stays zero and the data is
                ' copied from index 1, so CRInfosSolvabilite receives the same 1-based layout. For
                ' example, a length of 300 gives 301 bytes, with data in 1..300.
                Case 298, 300
                    Message &= "Solvabilité non aboutie" & vbCrLf

                    'Analyse des trames de siguature (Signature Record) et de prix (Money Send)
                    ReDim Ticket(LngMsg)

                    Try
                        ' A frame shorter than announced is copied only up to its end, and the
                        ' remaining Ticket bytes stay zero. For example, a 250-byte frame with
                        ' iIndex 20 copies 230 bytes. If iIndex is past the end, the negative
                        ' count makes Array.Copy throw, and the Catch below handles it.
                        If iIndex + LngMsg > trame.Length Then
                            Array.Copy(trame, iIndex, Ticket, 1, trame.Length - iIndex)
                        Else
                            System.Array.Copy(trame, iIndex, Ticket, 1, LngMsg)
                        End If
                        _InfosSolvabilite = New CRInfosSolvabilite(Ticket)
                        Message &= _InfosSolvabilite.Message
                    Catch ex As Exception
                        Message &= "Longueur des données de solvabilité incorrecte (" & _
                        "trame=" & trame.Length & " data=" & Ticket.Length & " iIndex=" & iIndex & ") " & _
                        ex.Message & vbCrLf
                    End Try
            End Select
        End If

        Message &= vbCrLf
    End Sub
End Class
