Imports System.Text

''' <summary>
''' Turnstile pass command: builds accept, refuse, reset or status requests and decodes the reply
''' with its pass count.
''' </summary>
Public Class DapTourniquet
Inherits Commande

    Public Enum EnumSousFonction As Integer
        ACCEPT
        REFU
        RESET
        ETAT_DAP
    End Enum

    Private _Cumul As Short = 0
    Private _SousFonction As EnumSousFonction

    Private _numCom As String = "1"


    Public ReadOnly Property Cumul() As Short
        Get
            Return _Cumul
        End Get
    End Property
    Public ReadOnly Property SousFonction() As EnumSousFonction
        Get
            Return _SousFonction
        End Get
    End Property

    Public ReadOnly Property NumCom() As String
        Get
            Return _numCom
        End Get
    End Property

    Sub New(ByVal sousFonction As EnumSousFonction)
        ' The Integer 3 becomes the string "3" and replaces the field's initial "1".
        Me.New(sousFonction, 3)
    End Sub
    Sub New(ByVal sousFonction As EnumSousFonction, ByVal numCom As String)
        Me.Fonction = Commande.EnumFonction.DAP_TOURNIQUET
        _SousFonction = sousFonction
        _numCom = numCom
    End Sub

    ''' <summary>
    ''' A decoded reply keeps NumCom at "1" because nothing here assigns it.
    ''' </summary>
    Protected Friend Sub New(ByVal c As Commande)
        c.Fonction = Commande.EnumFonction.DAP_TOURNIQUET

        Try
            If c.CfReceive = "d" Then

                If c.CsfReceive = "a" Then

                    _SousFonction = EnumSousFonction.ACCEPT
                    ' A non-numeric message throws here; the catch logs it and Cumul stays 0.
                    _Cumul = c.GetMessage

                ElseIf c.CsfReceive = "r" Then
                    _SousFonction = EnumSousFonction.RESET
                    _Cumul = 0

                ElseIf c.CsfReceive = "n" Then
                    _SousFonction = EnumSousFonction.REFU
                    _Cumul = 0
                End If


            ElseIf c.CfReceive = "D" Then
                If c.CsfReceive = "A" Then
                    _SousFonction = EnumSousFonction.ACCEPT

                    If Not c.GetMessage.Equals("") Then

                        ' Above 10, the count is the code of the first message byte, so "65" gives
                        ' 54, the code of '6'. A non-numeric message throws and leaves Cumul at 0.
                        If CInt(c.GetMessage) > 10 Then
                            'ascii
                            _Cumul = CShort(c.GetMessageBytes(0).ToString)

                        Else
                            'décimal
                            _Cumul = CShort(c.GetMessage)
                        End If
                    End If

                End If

            End If

        Catch ex As Exception

            System.Console.WriteLine("DapTourniquet " & ex.Message)
        End Try


    End Sub

    Public Overrides Function GetBytes() As Byte()
        Dim datas As String = ""
        ' Accept, refuse and reset carry NumCom in the system code page; the status request
        ' carries no data.
        Select Case _SousFonction
            Case EnumSousFonction.ACCEPT
                Return GetDatas("D"c, "A"c, Encoding.Default.GetBytes(_numCom))
            Case EnumSousFonction.REFU
                Return GetDatas("D"c, "N"c, Encoding.Default.GetBytes(_numCom))
            Case EnumSousFonction.ETAT_DAP
                Return GetDatas("D"c, "D"c)
            ' RESET and any other value send a reset.
            Case Else
                Return GetDatas("D"c, "R"c, Encoding.Default.GetBytes(_numCom))
        End Select
    End Function

End Class
