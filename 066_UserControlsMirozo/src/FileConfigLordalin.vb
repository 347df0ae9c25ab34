' Saves and loads one Lordalin reader object's protocol, buzzer and list of badge types. The
' constructor creates the reader with an empty badge list. ReadConfig fills the reader from the
' file and SaveConfig writes it back; each accepts either a folder or a full file name.
Imports System.Text
''' <summary>
''' One file per serial port, in the temp folder with no ip subfolder. Port 2 gives
''' "Lordalin_COM2.ini".
''' </summary>
Public Class FileConfigLordalin
    Inherits FileConfigBase
    Public Const FILE_LORDALIN As String = "Lordalin_COM{0}.ini"

    Private _lecteurLordalin As Materiel.LecteurLordalin

    Public Sub New(ByVal numCom As Integer)
        MyBase.new(String.Format(FILE_LORDALIN, numCom), "")

        _lecteurLordalin = New Materiel.LecteurLordalin(Materiel.LecteurLordalin.EnumSousFonction.AccesControl, numCom)

        Me._lecteurLordalin.ListConfigsBadge = New List(Of Materiel.ConfigBadge)
    End Sub

    Public Property LecteurLordalin() As Materiel.LecteurLordalin
        Get
            Return Me._lecteurLordalin
        End Get
        Set(ByVal value As Materiel.LecteurLordalin)
            Me._lecteurLordalin = value
        End Set
    End Property

    Public Function ReadConfig(Optional ByVal dirOrFileName As String = "") As Boolean
        ' A path that exists as a folder gets the port's file name appended. Any other non-empty
        ' text is used as the full file name, and an empty value keeps the current path.
        If System.IO.Directory.Exists(dirOrFileName) Then
            If dirOrFileName <> "" Then
                Me.FileConfig = dirOrFileName & IIf(dirOrFileName.EndsWith("\"), "", "\") & String.Format(Me.FILE_LORDALIN, Me._lecteurLordalin.NumCOM)
            End If
        ElseIf dirOrFileName <> "" Then
            Me.FileConfig = dirOrFileName
        End If

        Dim lines As String() = MyBase.ReadConfig()
        If lines.Length = 0 Then
            Return False
        End If

        Dim config As String()
        Dim poids As Integer = 0
        Dim numLine As Integer = 0

        For i As Integer = 0 To lines.Length - 1
            If i > 10 Then Exit For

            config = lines(i).Split("=")
            If config.Length = 2 Then
                Select Case config(0).ToUpper()
                    Case "PROTOCOLE"
                        Me._lecteurLordalin.Protocole = System.Enum.Parse(GetType(Materiel.LecteurLordalin.TypeProtocole), config(1))
                        ' Bit i of poids marks that line i held a recognised key.
                        poids += 2 ^ i

                    Case "BUZZER"
                        Me._lecteurLordalin.Buzzer = System.Enum.Parse(GetType(Materiel.LecteurLordalin.EnumBuzzer), config(1))
                        poids += 2 ^ i

                    Case Else
                        If config(0).StartsWith("TYPE_BADGE") Then
                            ' This prefix test is case-sensitive, unlike the upper-cased cases.
                            ' Badges are appended to the existing list without clearing it, so
                            ' each read adds to that list.
                            Me._lecteurLordalin.ListConfigsBadge.Add(New Materiel.ConfigBadge(System.Enum.Parse(GetType(Materiel.ConfigBadge.TypeBadge), config(1)), False))
                            poids += 2 ^ i
                        End If
                End Select
            End If
            numLine += 1
        Next

        Return (poids And (2 ^ 0 + 2 ^ 1)) = 3
    End Function

    Public Sub SaveConfig(Optional ByVal dirOrFileName As String = "")
        Dim strBuf As New StringBuilder()

        strBuf.AppendLine("PROTOCOLE=" & Me._lecteurLordalin.Protocole.ToString())
        strBuf.AppendLine("BUZZER=" & Me._lecteurLordalin.Buzzer.ToString())

        Dim conf As Materiel.ConfigBadge
        For i As Integer = 0 To Me._lecteurLordalin.ListConfigsBadge.Count - 1
            conf = Me._lecteurLordalin.ListConfigsBadge(i)
            ' Badges are numbered from 0 as TYPE_BADGE0, TYPE_BADGE1 and so on; reading only
            ' checks the prefix.
            strBuf.AppendLine("TYPE_BADGE" & i & "=" & conf.BadgeType.ToString())
        Next

        If System.IO.Directory.Exists(dirOrFileName) Then
            If dirOrFileName <> "" Then
                Me.FileConfig = dirOrFileName & IIf(dirOrFileName.EndsWith("\"), "", "\") & String.Format(Me.FILE_LORDALIN, Me._lecteurLordalin.NumCOM)
            End If
        ElseIf dirOrFileName <> "" Then
            Me.FileConfig = dirOrFileName
        End If

        MyBase.SaveConfig(strBuf.ToString())
    End Sub

End Class
