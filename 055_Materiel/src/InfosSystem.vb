''' <summary>
''' Decodes a received frame with function letter "S" into one of three kinds chosen by its
''' sub-letter. "C" carries a semicolon-separated record with a name, temperature and connection
''' flag; "E" carries an integer error code; "S" only marks the kind. A frame with any other
''' function letter leaves every field at its default, and parse failures are caught and logged.
''' </summary>
Public Class InfosSystem
    Inherits Commande
    Enum EnumSousFonction
        ERREURS_SYSTEM
        ETAT_SYSTEM
        CHIEN_GARDE
    End Enum
    Private _SousFonction As EnumSousFonction
    Private _NomMirozo As String = ""
    Private _BluetoothConnecte As Boolean = False
    Private _Temperature As String = ""
    Private _CodeErreur As Integer = 0
    Public ReadOnly Property SousFonction As EnumSousFonction
        Get
            Return _SousFonction
        End Get
    End Property
    Public ReadOnly Property NomMirozo As String
        Get
            Return _NomMirozo
        End Get
    End Property
    Public ReadOnly Property BluetoothConnecte As Boolean
        Get
            Return _BluetoothConnecte
        End Get
    End Property
    Public ReadOnly Property Temperature As String
        Get
            Return _Temperature
        End Get
    End Property
    Public ReadOnly Property CodeErreur As Integer
        Get
            Return _CodeErreur
        End Get
    End Property
    Protected Friend Sub New(c As Commande)
        Try
            If c.CfReceive = "S" Then
                c.Fonction = EnumFonction.INFOS_SYSTEM
                Select Case c.CsfReceive
                    Case "C"
                        ' Fields by position: 0 name, 2 temperature, 3 connection flag ("1" means
                        ' connected), and field 1 is not read. "ABC;x;23.5;1" gives name ABC,
                        ' temperature "23.5" and connected true.
                        Dim st As String() = c.GetMessage.Split(";")
                        _SousFonction = EnumSousFonction.CHIEN_GARDE
                        If st.Length > 0 Then
                            _NomMirozo = st(0)
                        End If
                        If st.Length > 2 Then
                            _Temperature = st(2)
                        End If
                        If st.Length > 3 Then
                            _BluetoothConnecte = st(3).Equals("1")
                        End If
                    Case "E"
                        _SousFonction = EnumSousFonction.ERREURS_SYSTEM
                        ' A non-numeric message throws and is caught below, leaving the code at 0
                        ' while the kind is already ERREURS_SYSTEM.
                        _CodeErreur = CInt(c.GetMessage)
                    Case "S"
                        _SousFonction = EnumSousFonction.ETAT_SYSTEM
                End Select
            End If
        Catch ex As Exception
            Console.WriteLine("InfosSystem " + ex.Message)
        End Try
    End Sub
End Class
