''' <summary>
''' Builds device requests to read or set the date and time, and decodes the reply. The
''' parameterless constructor prepares a get request (function H, sub-function G), and GetBytes then
''' sends G with no data because the sub-function stays at its zero value, GET_DATE_HEURE. The
''' DateTime constructor prepares a set request, for which GetBytes sends S followed by 14 digits in
''' HHmmssddMMyyyy order, encoded with the system default encoding. The Commande-based constructor
''' tags the command as DATE_HEURE. An h/g reply whose trimmed message has 14 or more characters is
''' parsed positionally: characters 6-7 become the day, 8-9 the month, everything from 10 the year,
''' and 0-5 the time, with colons inserted so 135527 becomes 13:55:27. DateTime.Parse reads the
''' day/month order from the current culture. Shorter messages give DateTime.Now. Long non-h/g
''' replies leave the default DateTime.
''' </summary>
Public Class DateHeure
    Inherits Commande

    Public Enum EnumSousFonction As Integer
        GET_DATE_HEURE
        SET_DATE_HEURE
    End Enum

    Private _SousFonction As EnumSousFonction

    Private _DateHeure As DateTime


    Public ReadOnly Property DateHeure() As DateTime
        Get
            Return _DateHeure
        End Get
    End Property

    Sub New()
        MyBase.New("H"c, "G"c)
    End Sub
    Sub New(ByVal dt As DateTime)
        MyBase.New("H"c, "S"c)
        Me._SousFonction = EnumSousFonction.SET_DATE_HEURE
        Me._DateHeure = dt
    End Sub

    Protected Friend Sub New(ByVal c As Commande)

        c.Fonction = Commande.EnumFonction.DATE_HEURE

        If c.GetMessage.Trim.Length >= 14 Then ''hhmmss ddmmyy

            ' Exemple de trame reçue : hG000000010810
            If c.CfReceive = "h" AndAlso c.CsfReceive = "g" Then
                Dim Datage As String = c.GetMessage.Trim()
                _DateHeure = DateTime.Parse(Datage.Substring(6, 2) & "/" & _
                                             Datage.Substring(8, 2) & "/" & _
                                             Datage.Substring(10) & " " & _
                                             Datage.Substring(0, 6).Insert(2, ":").Insert(5, ":") _
                                             )
            End If

        Else

            _DateHeure = DateTime.Now
        End If
    End Sub

    Public Overrides Function GetBytes() As Byte()
        Dim datas As String = ""
        Dim sf As Char = "0"c

        Select Case _SousFonction
            Case EnumSousFonction.SET_DATE_HEURE
                sf = "S"c
                datas = _DateHeure.ToString("HHmmssddMMyyyy")
            Case EnumSousFonction.GET_DATE_HEURE
                sf = "G"c
        End Select

        Return GetDatas("H"c, sf, System.Text.Encoding.Default.GetBytes(datas))
    End Function

End Class
