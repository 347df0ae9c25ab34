''' <summary>
''' Input and relay state. The default constructor builds the "IO" query; the other decodes a reply.
''' </summary>
Public Class Entree
    Inherits Commande

    Public Enum EnumSousFonction As Integer
        ENTREE1
        ENTREE2
        ETAT_ENTREES_RELAIS


    End Enum

    Private _Entree1Active As Boolean = False
    Private _Entree2Active As Boolean = False
    Private _RelaiAActif As Boolean = False
    Private _RelaiBActif As Boolean = False

    Private _SousFonction As EnumSousFonction


    Public ReadOnly Property Entree1Active() As Boolean
        Get
            Return _Entree1Active
        End Get
    End Property

    Public ReadOnly Property Entree2Active()
        Get
            Return _Entree2Active
        End Get
    End Property

    Public ReadOnly Property RelaiAActif() As Boolean
        Get
            Return _RelaiAActif
        End Get
    End Property

    Public ReadOnly Property RelaiBActif()
        Get
            Return _RelaiBActif
        End Get
    End Property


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

        ' A message of one character or less leaves every state False.
        If c.GetMessage.Length > 1 Then


            ' The lowercase reply reads states in order. Four characters give input 1, input 2,
            ' relay A and relay B; two give the inputs only. Only '1' means active.
            If c.CfReceive = "i" AndAlso c.CsfReceive = "o" Then
                ' Exemple de trame reçue : iO
                If c.GetMessage.Length > 2 Then
                    ' Exemple d'état entrées relais automatique (message de 4 caractères)
                    _SousFonction = EnumSousFonction.ETAT_ENTREES_RELAIS
                    _Entree1Active = c.GetMessage.Substring(0, 1).Equals("1")
                    _Entree2Active = c.GetMessage.Substring(1, 1).Equals("1")
                    _RelaiAActif = c.GetMessage.Substring(2, 1).Equals("1")
                    _RelaiBActif = c.GetMessage.Substring(3, 1).Equals("1")
                Else
                    ' Exemple d'état heure système matériel ou entrées relais automatique (message de 2 caractères)
                    _SousFonction = EnumSousFonction.ETAT_ENTREES_RELAIS
                    ' Relay states stay False in this form.
                    _Entree1Active = c.GetMessage.Substring(0, 1).Equals("1")
                    _Entree2Active = c.GetMessage.Substring(1, 1).Equals("1")
                End If

            ElseIf c.CfReceive = "I" AndAlso c.CsfReceive = "O" Then
                ' Exemple de trame reçue : IO
                If c.GetMessage.Length > 2 Then
                    ' Exemple d'état entrées relais automatique (message de 4 caractères)
                    _SousFonction = EnumSousFonction.ETAT_ENTREES_RELAIS
                    ' The four-character uppercase reply uses the same order as the lowercase one.
                    _Entree1Active = c.GetMessage.Substring(0, 1).Equals("1")
                    _Entree2Active = c.GetMessage.Substring(1, 1).Equals("1")
                    _RelaiAActif = c.GetMessage.Substring(2, 1).Equals("1")
                    _RelaiBActif = c.GetMessage.Substring(3, 1).Equals("1")
                Else
                    ' Exemple de changement d'état d'une entrée (message de 2 caractères)
                    Select Case c.GetMessage.Substring(0, 1)
                        ' The first character picks input 1 or 2 and the second gives its state.
                        ' Any other first character leaves SousFonction at its default ENTREE1
                        ' with no state set.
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
