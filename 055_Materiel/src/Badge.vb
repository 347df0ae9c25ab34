' Parses a badge read into port number, card type, CSN and raw identifier, then converts the
' identifier on demand. The constructor takes an already received Commande whose message is a
' semicolon-separated list: port, type letter, CSN and raw value. The type letter sets _TypeBadge
' and decides how the default Item property formats the raw value: the first eight characters or a
' custom decoding for VELRELIA, hexadecimal to decimal for "O", and the raw text otherwise. Parse
' and conversion errors are written to the console and leave defaults or an empty string rather
' than propagating.
Imports System.Globalization

''' <summary>
''' Commande Badge
''' </summary>
Public Class Badge : Inherits Commande

    Private _BadgeBrute As String = ""
    ''' <summary>
    ''' Retourne le badge tel que lu
    ''' </summary>
    Public ReadOnly Property BadgeBrute() As String
        Get
            Return _BadgeBrute
        End Get
    End Property

    Private _ComPort As Short = 1
    ''' <summary>
    ''' Retourne le n° du port Com d'origine du badge
    ''' </summary>
    Public ReadOnly Property ComPort() As Short
        Get
            Return _ComPort
        End Get
    End Property
    Private _CodeTypeBadge As Char
    Private _TypeBadge As ConfigBadge.TypeBadge = ConfigBadge.TypeBadge.VELRELIA
    Public ReadOnly Property TypeBadge() As ConfigBadge.TypeBadge
        Get
            Return _TypeBadge
        End Get
    End Property
    Private _Csn As String = ""
    Public ReadOnly Property Csn() As String
        Get
            Return _Csn
        End Get
    End Property
    ''' <summary>
    ''' Retourne le badge converti selon son format natif
    ''' </summary>
    Public ReadOnly Property BadgeDecodee(Optional ByVal codage As String = "") As String
        Get
            ' Same result as the default property; an empty codage gives the native format.
            Return Me(codage)
        End Get
    End Property

    Private hoteId As Integer = 0
    Private _ModeAutonome As Boolean = False
    Public ReadOnly Property ModeAutonome() As Boolean
        Get
            Return _ModeAutonome
        End Get
    End Property
    ''' <summary>
    ''' Retourne le badge converti dans un codage personnalisé
    ''' </summary>
    ''' <value>Codage personnalisé</value>
    Default Public ReadOnly Property Item(ByVal codage As String) As String
        Get
            Try
                ' A blank raw value yields "" whatever the card type.
                If (_BadgeBrute.Trim().Length = 0) Then
                    Return ""
                ElseIf _TypeBadge = ConfigBadge.TypeBadge.VELRELIA Then
                    If codage.Length = 0 Then
                        ' A raw value shorter than 8 characters makes Substring throw, and the
                        ' Catch below turns that into "".
                        Return _BadgeBrute.Substring(0, 8)
                    ElseIf codage.Length > 0 Then
                        Return VELRELIA.Passe.Codage.DecodeCarte(_BadgeBrute.Substring(0, 8), codage)
                    Else
                        Return ""
                    End If
                Else
                    Select Case _CodeTypeBadge
                        Case "O"c
                            If _BadgeBrute.Length >= 8 Then
                                ' The first 8 characters are read as hexadecimal, so "0000FFFF"
                                ' gives "65535"; non-hex text throws and ends in the Catch.
                                Dim n As Integer = Integer.Parse(_BadgeBrute.Substring(0, 8), NumberStyles.HexNumber)
                                Return n.ToString()
                            Else
                                Return ""
                            End If
                        Case Else
                            Return _BadgeBrute

                    End Select
                End If
            Catch ex As Exception
                Console.WriteLine("DecodeBadge: erreur")
                Return ""
            End Try
        End Get
    End Property

    Protected Friend Sub New(ByVal c As Commande)
        MyBase.New()
        ' Marks the received command as a badge before its message is read.
        c.Fonction = EnumFonction.BADGE

        Try
            If c.GetMessage.Length > 0 Then
                ' Only a "C" reply with sub-function P, A or C is parsed; any other reply leaves
                ' every field at its default.
                If c.CfReceive = "C" AndAlso (c.CsfReceive = "P" OrElse c.CsfReceive = "A" OrElse c.CsfReceive = "C") Then
                    Dim tab() As String = c.GetMessage.Split(";"c)
                    If tab.Length > 0 Then
                        ' A non-numeric port throws here, so the remaining fields are skipped and
                        ' keep their defaults.
                        _ComPort = CShort(tab(0))
                    End If
                    If tab.Length > 1 Then
                        _CodeTypeBadge = Convert.ToChar(tab(1))
                        ' Unlisted letters, including "I", fall back to VELRELIA.
                        Select Case _CodeTypeBadge
                            Case "O"c
                                _TypeBadge = ConfigBadge.TypeBadge.OCCITANIE
                            Case "L"c
                                _TypeBadge = ConfigBadge.TypeBadge.GRAND_EST
                            Case "R"c
                                _TypeBadge = ConfigBadge.TypeBadge.AURA
                            Case "A"c
                                _TypeBadge = ConfigBadge.TypeBadge.VELRELIA
                            Case "K"c
                                _TypeBadge = ConfigBadge.TypeBadge.KORRIGO
                            Case "?"c, "B"c
                                _TypeBadge = ConfigBadge.TypeBadge.INCONNU
                            Case Else
                                _TypeBadge = ConfigBadge.TypeBadge.VELRELIA
                        End Select
                    End If

                    If tab.Length > 2 Then
                        _Csn = tab(2)
                        ' Types "?" and "B" use the CSN as the raw value unless a fourth field
                        ' follows and replaces it.
                        If _CodeTypeBadge = "?" OrElse _CodeTypeBadge = "B" Then
                            _BadgeBrute = _Csn
                        End If
                    End If

                    If tab.Length > 3 Then
                        _BadgeBrute = tab(3).Replace(vbCr, "").Replace(vbLf, "")
                        ' For letters "I" and "A", a raw value of 8 or more characters is cut to
                        ' its first 8.
                        If _BadgeBrute.Length >= 8 AndAlso (_CodeTypeBadge = "I" OrElse _CodeTypeBadge = "A") Then
                            _BadgeBrute = _BadgeBrute.Substring(0, 8)
                            _TypeBadge = ConfigBadge.TypeBadge.VELRELIA
                        End If
                    End If
                    ' Sub-function "A" marks the read as made in autonomous mode.
                    _ModeAutonome = c.CsfReceive = "A"
                End If
            End If
        Catch ex As Exception
            Console.WriteLine("Badge " & ex.Message)
        End Try
    End Sub

    Private Sub DecodeBadge()
        Try
        Catch ex As Exception
            Console.WriteLine("DecodeBadge: pas d'hibernate sur le poste")
        End Try
    End Sub
End Class
