''' <summary>
''' Decodes input and relay states from a received frame, while the parameterless constructor builds
''' the request with codes I/O. It also sets the source command's Fonction to ENTREE. For an i/o or
''' I/O reply longer than two characters, the first four characters are read as "1"-or-other flags
''' for input 1, input 2, relay A and relay B. A two-character i/o reply fills only the two inputs.
''' A two-character I/O reply names one input and its state: "21" sets ENTREE2 and makes input 2
''' active. Replies of one character or fewer leave every flag false.
''' </summary>
Public Class Entree
    Inherits Commande

    Public ReadOnly Property Entree1Active As Boolean = False
    Private _Entree2Active As Boolean = False
    Public ReadOnly Property Entree2Active
        Get
            Return _Entree2Active
        End Get
    End Property

    Public ReadOnly Property RelaiAActif As Boolean = False
    Private _RelaiBActif As Boolean = False
    Public ReadOnly Property RelaiBActif
        Get
            Return _RelaiBActif
        End Get
    End Property

    Enum EnumSousFonction
        ENTREE1
        ENTREE2
        ETAT_ENTREES_RELAIS
    End Enum

    Private _SousFonction As EnumSousFonction
    Public ReadOnly Property SousFonction() As EnumSousFonction
        Get
            Return _SousFonction
        End Get
    End Property

    Sub New()
        MyBase.New("I"c, "O"c)
    End Sub

    Protected Friend Sub New(ByVal c As Commande)
        c.Fonction = Commande.EnumFonction.ENTREE
        If (c.GetMessage.Length > 1) Then
            If c.CfReceive = "i" AndAlso c.CsfReceive = "o" Then
                If (c.GetMessage.Length > 2) Then
                    _SousFonction = EnumSousFonction.ETAT_ENTREES_RELAIS
                    _Entree1Active = c.GetMessage.Substring(0, 1).Equals("1")
                    _Entree2Active = c.GetMessage.Substring(1, 1).Equals("1")
                    _RelaiAActif = c.GetMessage.Substring(2, 1).Equals("1")
                    _RelaiBActif = c.GetMessage.Substring(3, 1).Equals("1")
                Else
                    _SousFonction = EnumSousFonction.ETAT_ENTREES_RELAIS
                    _Entree1Active = c.GetMessage.Substring(0, 1).Equals("1")
                    _Entree2Active = c.GetMessage.Substring(1, 1).Equals("1")
                End If
            ElseIf c.CfReceive = "I" AndAlso c.CsfReceive = "O" Then
                If (c.GetMessage.Length > 2) Then
                    _SousFonction = EnumSousFonction.ETAT_ENTREES_RELAIS
                    _Entree1Active = c.GetMessage.Substring(0, 1).Equals("1")
                    _Entree2Active = c.GetMessage.Substring(1, 1).Equals("1")
                    _RelaiAActif = c.GetMessage.Substring(2, 1).Equals("1")
                    _RelaiBActif = c.GetMessage.Substring(3, 1).Equals("1")
                Else
                    Select Case (c.GetMessage.Substring(0, 1))
                        Case "1"
                            _SousFonction = EnumSousFonction.ENTREE1
                            _Entree1Active = c.GetMessage.Substring(1, 1).Equals("1")
                        Case "2"
                            _SousFonction = EnumSousFonction.ENTREE2
                            _Entree2Active = c.GetMessage.Substring(1, 1).Equals("1")
                    End Select
                End If

            End If
        End If
    End Sub
End Class
