Imports System.IO
Imports System.Reflection
Imports Xunit
Imports VELRELIA.DriverPIC
Imports VELRELIA.Global

Public Class DriverPICTests

    Private Const STX As Char = ChrW(2)
    Private Const ETX As Char = ChrW(3)

    ' Le bus PIC au bout du port : Mono n'ouvre pas de pseudo-terminal comme port série (il y
    ' exige les signaux DTR/RTS), d'où cette carte simulée à la place du port du driver. Elle garde
    ' les trames reçues et répond à chacune ce que le test lui fait dire, octet par octet.
    Private Class BusPICSimule
        Inherits VELRELIA.Port.RS232

        Public ReadOnly Trames As New List(Of String)
        Private ReadOnly _Repondre As Func(Of String, String)
        Private _Trame As String = ""
        Private ReadOnly _Reponse As New Queue(Of Byte)
        Private _Lu As Byte() = New Byte() {}

        Public Sub New(ByVal Repondre As Func(Of String, String))
            _Repondre = Repondre
        End Sub

        Public Overrides Sub Write(ByVal Data() As Byte)
            For Each b As Byte In Data
                If b = 2 Then _Trame = ""
                _Trame &= ChrW(b)
                If b = 3 AndAlso _Trame.StartsWith(STX) Then
                    Trames.Add(_Trame)
                    For Each c As Char In _Repondre(_Trame)
                        _Reponse.Enqueue(CByte(AscW(c)))
                    Next
                    _Trame = ""
                End If
            Next
        End Sub

        Public Overrides Function Read(ByVal NbOctets As Integer) As Integer
            If _Reponse.Count = 0 Then _Lu = New Byte() {} : Return -1
            _Lu = New Byte() {_Reponse.Dequeue()}
            Return 1
        End Function

        Public Overrides ReadOnly Property InputStream() As Byte()
            Get
                Return _Lu
            End Get
        End Property
    End Class

    ' La configuration EVROTEC d'un self : un lecteur à l'adresse 10, borne 1, et une imprimante
    ' ticket CBM750 derrière ce lecteur.
    Private Shared Function ConfigSelf() As VELRELIA.Config.XMLConfig
        Dim cfg As New VELRELIA.Config.XMLConfig(Path.Combine(Path.GetTempPath(), "EVROTEC" & Guid.NewGuid.ToString("N") & ".cfg"))
        cfg.SetValue("GridPic_NbCarte", 1)
        cfg.SetValue("GridPic0_AdressePic", 10)
        cfg.SetValue("GridPic0_Type", 0)
        cfg.SetValue("GridPic0_Application", CInt(Appli.Self))
        cfg.SetValue("GridPic0_Active", 1)
        cfg.SetValue("GridPic0_Borne", 1)
        cfg.SetValue("iSelfImpModel", 1)
        cfg.SetValue("bSelfTicketElvArg", True)
        Return cfg
    End Function

    Private Shared Sub AvecConfig(ByVal cfg As VELRELIA.Config.XMLConfig, ByVal Test As Action)
        Dim ConfigEVROTEC As VELRELIA.Config.XMLConfig = Variables.ConfigEVROTEC
        Dim Memoire As VELRELIA.IO.FileRW = Variables.Memoire
        Variables.ConfigEVROTEC = cfg
        Variables.Memoire = New VELRELIA.IO.FileRW(Path.Combine(Path.GetTempPath(), "memoire" & Guid.NewGuid.ToString("N") & ".txt"))
        Try
            Test()
        Finally
            Variables.ConfigEVROTEC = ConfigEVROTEC
            Variables.Memoire = Memoire
        End Try
    End Sub

    Private Shared Sub Brancher(ByVal Trans As frmTransPIC, ByVal Bus As BusPICSimule)
        GetType(frmTransPIC).GetField("ComPIC", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Trans, Bus)
    End Sub

    ' Self : à chaque tour, GetCarte interroge le lecteur (STX, adresse en hexa, "Y", ETX) ; le
    ' lecteur rend la carte lue dans sa trame, et le driver en donne le numéro et lève Trans.
    <Fact>
    Public Sub LectureCarteSurLeBusPIC()
        AvecConfig(ConfigSelf(), Sub()
                                     Dim Trans As New frmTransPIC(Appli.Self)
                                     Dim Bus As New BusPICSimule(Function(t) If(t = STX & "0AY" & ETX, STX & "0AY12345678" & ETX, ""))
                                     Brancher(Trans, Bus)
                                     Dim Recu As TransEventArgs = Nothing
                                     AddHandler Trans.Trans, Sub(s, e) Recu = e

                                     Assert.Equal("12345678;", Trans.GetCarte())

                                     Assert.Equal({STX & "0AY" & ETX}, Bus.Trames.ToArray())
                                     Assert.True(Trans.LiaisonOk)
                                     Assert.Equal(10, Trans.LastAdresseRecu)
                                     Assert.Equal(10, Recu.PIC.Adresse)
                                     Assert.Equal("12345678;", Recu.Trame)
                                 End Sub)
    End Sub

    ' Ticket du self : mis en page par l'imprimante de la configuration (CBM750 : style, couleur,
    ' ligne, CR LF ; coupe totale en fin) et envoyé au lecteur qui la porte, précédé de "U".
    <Fact>
    Public Sub TicketSelfMisEnPageParLImprimante()
        AvecConfig(ConfigSelf(), Sub()
                                     Dim Trans As New frmTransPIC(Appli.Self)
                                     Dim Bus As New BusPICSimule(Function(t) "")
                                     Brancher(Trans, Bus)
                                     Dim Champs As New Hashtable From {
                                         {frmTransPIC.ChampsUtilsTicket.EleCom, 0},
                                         {frmTransPIC.ChampsUtilsTicket.Mode, Mode.Argent},
                                         {frmTransPIC.ChampsUtilsTicket.Nom, "DUPONT"},
                                         {frmTransPIC.ChampsUtilsTicket.Prenom, "Jean"},
                                         {frmTransPIC.ChampsUtilsTicket.Etablissement, "Lycée Test"},
                                         {frmTransPIC.ChampsUtilsTicket.Usage, "Déjeuner"},
                                         {frmTransPIC.ChampsUtilsTicket.BornePassage, 1},
                                         {frmTransPIC.ChampsUtilsTicket.SoldeArgent, "10,00"},
                                         {frmTransPIC.ChampsUtilsTicket.NewSoldeArgent, "6,50"}}

                                     Trans.ImprimerTicketSelf(10, Champs)

                                     Dim Ticket As String = Assert.Single(Bus.Trames)
                                     Assert.StartsWith(STX & "0AU", Ticket)
                                     Assert.Contains(ChrW(15) & "Lycee Test" & vbCrLf, Ticket)
                                     Assert.Contains(ChrW(15) & ChrW(19) & "DUPONT Jean" & vbCrLf, Ticket)
                                     Assert.Contains(ChrW(15) & "Nouveau Solde : 6,50     " & vbCrLf, Ticket)
                                     Assert.EndsWith(StrDup(5, vbLf) & ChrW(27) & "P" & ChrW(0) & ETX, Ticket)
                                 End Sub)
    End Sub

    ' Sans l'appareil (ici aucun port COM57) : l'ouverture échoue, l'autoconfiguration et les
    ' commandes rendent leurs codes d'erreur au lieu d'attendre une réponse.
    <Fact>
    Public Sub PortAbsentPrendLeCheminDErreur()
        AvecConfig(ConfigSelf(), Sub()
                                     Dim Chrono As Stopwatch = Stopwatch.StartNew()
                                     Dim Trans As New frmTransPIC(57, Appli.Centrale)

                                     Assert.False(Trans.PortOpen)
                                     Assert.Equal("-9", Trans.LastErrorAutoConf)
                                     Assert.Empty(Trans.CartesPIC)
                                     Assert.False(Trans.RazCommunication())
                                     Assert.Equal("-9", Trans.Interroger(10))
                                     Assert.True(Chrono.ElapsedMilliseconds < 5000, Chrono.ElapsedMilliseconds & " ms")
                                 End Sub)
    End Sub

End Class
