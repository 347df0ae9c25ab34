' Windows form that holds a transmission trace view and the state for a serial link to PIC cards,
' set up once through Init from every constructor. Depending on configuration and the calling
' application, Init opens either a direct RS232 reader port or the PIC port (with
' autoconfiguration or a card list from configuration), then opens the printer and customer
' display ports for that application. CFtoString turns function codes into command letters. The
' parameter getters look up a card's application in CartesPIC and read the matching configuration
' key.
#Region " Imports "

Imports System.Threading
Imports System.ComponentModel
Imports System.Security.Permissions
Imports VELRELIA.[Global]
Imports VELRELIA.Ressources

#End Region
Partial Public Class frmTransPIC
    Inherits System.Windows.Forms.Form

#Region " Contrôles "
    Friend WithEvents chkPause As System.Windows.Forms.CheckBox
    Friend WithEvents txtTrans As System.Windows.Forms.RichTextBox
    Friend WithEvents txtPic As System.Windows.Forms.ListBox
    Friend WithEvents cmdInterrogerTout As System.Windows.Forms.Button
    Friend WithEvents cmdRazTrace As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdRazTrame As System.Windows.Forms.Button
    Friend WithEvents txtEditerMemoire As System.Windows.Forms.Button
    Friend WithEvents txtTrace As System.Windows.Forms.ListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PictureBox12 As System.Windows.Forms.PictureBox
    Friend WithEvents optAfficheHexa As System.Windows.Forms.RadioButton
    Friend WithEvents optAfficheDecimal As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optAfficheAscii As System.Windows.Forms.RadioButton
    Friend WithEvents chkEmission As System.Windows.Forms.CheckBox
    Friend WithEvents chkReception As System.Windows.Forms.CheckBox
#End Region

#Region "Business Class : Noyau"

#Region " Membres "

    ''' <summary>
    ''' Read by the printer initializers, which leave the printer closed when no port is set and
    ''' this card is active. It is also the loop variable in NbLecteurs, so counting overwrites it
    ''' with the last card visited.
    ''' </summary>
    Public PIC As CartePIC = Nothing

    ' déclaration du gestionnaire de ressources
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Materiel", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Serial link to the PIC cards; PortCom writes its port and Init sets its timeout last.
    ''' </summary>
    Private ComPIC As New Rs232()

    ' pour la gestion de l'asynchronisme de l'imprimante
    Private g_ImpressionEnCours As Boolean = False
    Private Printers As New Hashtable
    Private WithEvents tmrEtatPrinter As New System.Windows.Forms.Timer

    ''' <summary>
    ''' Default wait; Init lowers it to 6000 when a PIC port number above zero is given.
    ''' </summary>
    Private _DureeAttenteFF As Int32 = 10000

    ' Associé à la propriété CartesPIC, qui est une hashtable.
    Private _CartesPIC As New Hashtable

    Private _TestMateriel As Boolean = False

    ''' <summary>
    ''' Only stored and returned by RSDepilConnected here.
    ''' </summary>
    Private _RSDepilConnected As Boolean = False
#End Region

#Region " Interface externe "

#Region " Events "

    'événement public
    Public Event Trans As TransHandler

    Public Event EtatDAP As EtatDAPHandler

    Public Event EtatPrinter As EtatPrinterHandler

    Public Event EtatDepileur As EtatDepileurHandler

#End Region

#End Region

#End Region

#Region " Membres "

#Region " Globales du devoiement "
    ' pour empecher de retransmettre une commande alors qu'une réponse est attendue
    Private _Occupe As Boolean

    ' ces 2 membres vont servir à contrôler si ce qui est transmit est cohérent avec ce qui est reçu
    ' ex:   on demande un état et on n'a que 2 octest en retour au lieu de 6
    '       on envoi un ACK et on n'a pas ACK en retour
    Private _DataEmis As String
    Private _DataRecu As String

#End Region

#Region " Gestion d'erreur "
    Private _ErrOccured As Boolean  ' permet de savoir si la dernière trame reçu était en erreure ou pas
    Private _PasDeReponse As Boolean
    Private _TracerErreur As Boolean
#End Region

#Region " Informations Port COM "

    Private _LiaisonOk As Boolean
    Private _PortCom As Int32       ' utilisé par au dessus

#End Region

    Private _LastAdresseRecu As Int32 ' utilisé pour l'auroconfig
    Private _LastErrorAutoConf As String

    Private _PortOpen As Boolean

    Private _ListePicHS As String       ' MODIFICATION 1.6.1.6

    ''' <summary>
    ''' Assigned near the end of Init, after the printer and display initializers, which use it only
    ''' in log text.
    ''' </summary>
    Private _AppliConteneur As [Global].Appli ' permet de savoir qui nous appel

    ' class pour gérer le dépileur
    Private WithEvents Depil As Depileur.RSDepil

    ''' <summary>
    ''' Zero means not counted yet; NbLecteurs fills it on first read.
    ''' </summary>
    Private _NbLecteurs As Int32

#End Region

#Region " Constructeurs "

    ''' <summary>
    ''' Port 0 means no autoconfiguration in Init: unless a direct RS232 reader is configured, the
    ''' card list comes from configuration.
    ''' </summary>
    Public Sub New()
        Me.New(0)
    End Sub

    Public Sub New(ByVal NumPort As Int32)
        InitializeComponent()
        Init(NumPort, Nothing, False)
    End Sub

    Public Sub New(ByVal Application As [Global].Appli)
        InitializeComponent()
        Init(0, Application, False)
    End Sub

    Public Sub New(ByVal NumPort As Int32, ByVal Application As [Global].Appli)
        InitializeComponent()
        Init(NumPort, Application, False)
    End Sub

    ''' <summary>
    ''' Only this overload lets the caller skip autoconfiguration when a PIC port is given; the
    ''' others pass False.
    ''' </summary>
    Public Sub New(ByVal NumPort As Int32, ByVal Application As [Global].Appli, ByVal bIgnorerAutoConf As Boolean)
        InitializeComponent()
        Init(NumPort, Application, bIgnorerAutoConf)
    End Sub

#End Region

#Region " Proprietes "

#Region " Membres du devoiement "
    Private ReadOnly Property Occupe() As Boolean
        Get
            Return _Occupe
        End Get
    End Property
    Private Property DataEmis() As String
        Get
            Return _DataEmis
        End Get
        Set(ByVal Value As String)
            _DataEmis = Value
        End Set
    End Property
    Private Property DataRecu() As String
        Get
            Return _DataRecu
        End Get
        Set(ByVal Value As String)
            _DataRecu = Value
        End Set
    End Property
#End Region

#Region " Gestion d'erreur "
    Public ReadOnly Property ErrOccured() As Boolean
        Get
            Return _ErrOccured
        End Get
    End Property

    Public ReadOnly Property PasDeReponse() As Boolean
        Get
            Return _PasDeReponse
        End Get
    End Property

    Public ReadOnly Property TracerErreur() As Boolean
        Get
            Return _TracerErreur
        End Get
    End Property
#End Region

#Region " Informations Port COM "
    Public Property LiaisonOk() As Boolean
        Get
            Return _LiaisonOk
        End Get
        Set(ByVal Value As Boolean)
            _LiaisonOk = Value
        End Set
    End Property

    Public Property DureeAttenteFF() As Int32
        Get
            Return _DureeAttenteFF
        End Get
        Set(ByVal Value As Int32)
            _DureeAttenteFF = Value
        End Set
    End Property

    Public ReadOnly Property LastAdresseRecu() As Int32
        Get
            Return _LastAdresseRecu
        End Get
    End Property

    Public ReadOnly Property LastErrorAutoConf() As String
        Get
            Return _LastErrorAutoConf
        End Get
    End Property

    ''' <summary>
    ''' Setting the port also updates ComPIC.Port, so the next open uses the new number.
    ''' </summary>
    Public Property PortCom() As Int32
        Get
            Return _PortCom
        End Get
        Set(ByVal Value As Int32)
            _PortCom = Value
            ComPIC.Port = _PortCom
        End Set
    End Property

    Public ReadOnly Property PortOpen() As Boolean
        Get
            Return _PortOpen
        End Get
    End Property

#End Region

    Public ReadOnly Property ListePicHS() As String
        Get
            Return _ListePicHS
        End Get
    End Property

    Public ReadOnly Property CartesPIC() As Hashtable
        Get
            Return _CartesPIC
        End Get
    End Property

    ''' <summary>
    ''' Counts reader cards in CartesPIC once and caches the result. If no reader is found, the
    ''' count stays 0 and is redone on every read. Cards added after the first count above zero are
    ''' not counted.
    ''' </summary>
    Public ReadOnly Property NbLecteurs() As Int32
        Get
            If _NbLecteurs = 0 Then
                ' The loop variable is the public PIC field, not a local, so PIC holds the last
                ' card of the table after this loop.
                For Each PIC In CartesPIC.Values()
                    If PIC.Type = CartePIC.TypePIC.Lecteur Then
                        _NbLecteurs += 1
                    End If
                Next
            End If
            Return _NbLecteurs
        End Get
    End Property

    Public Property AppliConteneur() As [Global].Appli
        Get
            Return _AppliConteneur
        End Get
        Set(ByVal Value As [Global].Appli)
            _AppliConteneur = Value
        End Set
    End Property

    Public Property TestMateriel() As Boolean
        Get
            Return _TestMateriel
        End Get
        Set(ByVal Value As Boolean)
            _TestMateriel = Value
        End Set
    End Property

    Public Property RSDepilConnected() As Boolean
        Get
            Return _RSDepilConnected
        End Get
        Set(ByVal Value As Boolean)
            _RSDepilConnected = Value
        End Set
    End Property
#End Region

#Region "Methodes"

#Region " Globales "

    ' méthode appelée à la construction du formulaire
    Private Sub Init(ByVal NumPort As Int32, ByVal Application As [Global].Appli, ByVal bIgnorerAutoConf As Boolean)
        ' Each flag counts only for its own application. For example, bSelfLecteurRS232 set while
        ' running as Cafeteria falls to the PIC branch below.
        If (ConfigEVROTEC.Value("bSelfLecteurRS232", False) AndAlso Application = [Global].Appli.Self) OrElse _
        (ConfigEVROTEC.Value("bCFTLecteurRS232", False) AndAlso Application = [Global].Appli.Cafeteria) OrElse _
        (ConfigEVROTEC.Value("bKSKLecteurRS232", False) AndAlso Application = [Global].Appli.Kiosk) Then
            ' With port 0 nothing is opened in direct reader mode, and no card list is loaded
            ' either.
            If NumPort > 0 Then
                ComRS232 = New VELRELIA.Port.RS232
                ComRS232.NumPort = "COM" & NumPort
                ' A failed open only shows a message; construction goes on and ComRS232 keeps the
                ' unopened object.
                If Not ComRS232.OuvrirPort() Then
                    MessageBox.Show("Le port " & ComRS232.NumPort & " n'existe pas ou est occupé.", "Liaison direct RS232", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Else
            If NumPort > 0 Then
                ' Goes through the property so ComPIC gets the port before the reset and
                ' autoconfiguration use it.
                PortCom = NumPort
                _DureeAttenteFF = 6000  ' MODIFICATION 1.6.0.4
                ' Must run before GetCarteAutoConf, so autoconfiguration does not first wait out
                ' the reception timer when the link is silent.
                RazCommunication()      ' modif sinon on attend la Dur de timer de réception dès que la connexion ne répond pas
                If Not bIgnorerAutoConf Then GetCarteAutoConf() ' MODIFICATION 1.6.0.2
            Else
                ' A port number of 0 means no autoconfig. The card list is taken from the EVROTEC
                ' configuration instead.
                GetListeCarteEVROTEC()
            End If
        End If
        ' MODIFICATION 2.2.2 gestion des ports COM d'imp et d'afficheurs

        If Application = [Global].Appli.Cafeteria Then
            ' Cafeteria is the only application that also gets a customer display port; an
            ' application matching none of these branches opens no printer here.
            InitComImprimanteCafet()
            InitComAfficheurClient()

        ElseIf Application = [Global].Appli.Kiosk Then
            InitComImprimanteKiosk()

        ElseIf Application = [Global].Appli.Self Then
            InitComImprimanteSelf()
        End If
        _AppliConteneur = Application

        ' MODIFICATION 2.2.3 gestion des spécificités de l'imprimante ttp 245
        If Not ComImprimante Is Nothing Then
            ' AndAlso binds tighter than OrElse, so this reads as (Kiosk with iKSKImpModel 5 or 6)
            ' or (Self with iSelfImpModel 5 or 6). Cafeteria never gets this state object.
            If _AppliConteneur = [Global].Appli.Kiosk AndAlso (ConfigEVROTEC.Value("iKSKImpModel", 0) = 5 OrElse ConfigEVROTEC.Value("iKSKImpModel", 0) = 6) OrElse _
            _AppliConteneur = [Global].Appli.Self AndAlso (ConfigEVROTEC.Value("iSelfImpModel", 0) = 5 OrElse ConfigEVROTEC.Value("iSelfImpModel", 0) = 6) Then
                ' Built only when a printer port object exists, so EtatTG2460 keeps its previous
                ' value otherwise.
                EtatTG2460 = New EtatPrinterEventArgs(ComImprimante)

            End If
        End If

        ' permet de vérifier la présence de tous les appareils avant le démarrage de l'appli
        GetPrinters()

        ' affction du délais d'attente des reponses sur le CardReader
        ComPIC.Timeout = g_cTimeOut
    End Sub

    ' pour convertir le multiplex en string
    Private Function CFtoString(ByVal CodeFonction As CF) As String
        ' Several codes share a letter: Declencher, RAZ_Afficheur, Totaliser and Depiler all give
        ' "S", and Afficher and RAZ_Depileur give "X". The letter alone does not tell them apart.
        ' The RC3 relay codes are the only two-character results ("P+" and "P-"), and an unmapped
        ' code gives an empty string.
        Select Case CodeFonction
            Case CF.Interroger
                Return "Y"
            Case CF.Afficher
                Return "X"
            Case CF.Autoconfig
                Return "Z"
            Case CF.Buzzer_Off
                Return "V"
            Case CF.Buzzer_On
                Return "W"
            Case CF.Declencher
                Return "S"
            Case CF.Synchro_Heure
                Return "Q"
            Case CF.RAZ_Afficheur
                Return "S"
            Case CF.Relais_Repos
                Return "R"
            Case CF.Relais_Travail
                Return "T"
            Case CF.Totaliser           ' Gestion des nouvelles imprimantes
                Return "S"              ' MODIFICATION 1.6.1.2
            Case CF.RelaisRC3_Travail   ' MODIFICATION 1.6.0.3
                Return "P+"             ' MODIFICATION 1.6.0.3
            Case CF.RelaisRC3_Repos     ' MODIFICATION 1.6.0.3
                Return "P-"             ' MODIFICATION 1.6.0.3
            Case CF.Depiler
                Return "S"
            Case CF.RAZ_Depileur
                Return "X"
            Case CF.Lecteurs_OnOff
                Return "L"
            Case CF.RAZ_Buffer
                Return "C"
            Case CF.Parametres
                Return "M"                  ' Ajout fonction 4D
            Case Else
                Return ""
        End Select
    End Function
#Region " Récupération des parametres "
    Private Function GetDureeAffichage(ByVal adr As Int32) As String
        ' Address 0 gets an empty string before the table is read; any other address must be a key
        ' of CartesPIC, or Item returns Nothing and the Application access fails.
        If adr = 0 Then Return ""
        Dim parametre As String = ""
        ' The card's own application picks the key, not the application that built the form. A
        ' Self card always reads iSelfAffDuree, even inside a Cafeteria form.
        Select Case CInt(CartesPIC.Item(adr).Application)
            Case [Global].Appli.Self
                parametre = "iSelfAffDuree"
            Case [Global].Appli.Reservation
                parametre = "iRSVAffDuree"
            Case [Global].Appli.Acces
                parametre = "iACCAffDuree"
            Case [Global].Appli.Cafeteria
                parametre = "iCFTAffDuree"
            Case [Global].Appli.Consultation
                parametre = "iCLTAffDuree"
            Case [Global].Appli.Photocopie
                parametre = "iCPYAffDuree"
            Case [Global].Appli.Retard
                parametre = "iRTDAffDuree"
        End Select
        ' The numeric default 1 is converted to the String return type.
        Return ConfigEVROTEC.Value(parametre, 1)
    End Function

    Private Function GetBrillance(ByVal adr As Int32) As String
        ' Same address rule as GetDureeAffichage: 0 returns an empty string, other addresses must
        ' be present in CartesPIC.
        If adr = 0 Then Return ""
        Dim parametre As String = ""
        Select Case CInt(CartesPIC.Item(adr).Application)
            Case [Global].Appli.Self
                parametre = "iSelfAffBrillance"
            Case [Global].Appli.Reservation
                parametre = "iRSVAffBrillance"
            Case [Global].Appli.Acces
                parametre = "iACCAffBrillance"
            Case [Global].Appli.Cafeteria
                parametre = "iCFTAffBrillance"
            Case [Global].Appli.Consultation
                parametre = "iCLTAffBrillance"
            Case [Global].Appli.Photocopie
                parametre = "iCPYAffBrillance"
            Case [Global].Appli.Retard
                parametre = "iRTDAffBrillance"
        End Select
        ' Unlike the duration, the default here is the three-character string "001".
        Return ConfigEVROTEC.Value(parametre, "001")
    End Function

    Private Function GetDureeOuverture(ByVal adr As Int32) As Int32
        'RSV Demande Apli 2796 "GetDureeOuverture" retourne 2
        If adr = 0 Then Return 2
        Dim parametre As String = ""
        ' Only three applications are mapped here; the others leave the key unset.
        Select Case CInt(CartesPIC.Item(adr).Application)
            Case [Global].Appli.Self
                parametre = "iSelfDureeOuverture"
            Case [Global].Appli.Cafeteria
                parametre = "iSelfDureeOuverture"
            Case [Global].Appli.Acces
                parametre = "iACCDureeOuverture"
        End Select
        Return ConfigEVROTEC.Value(parametre, 2)
    End Function

    Private Function GetDureeBIP(ByVal adr As Int32) As Int32
        ' Address 0 gives a duration of 0, while a mapped card with no configured value gets 500.
        If adr = 0 Then Return 0
        Dim parametre As String = ""
        Select Case CInt(CartesPIC.Item(adr).Application)
            Case [Global].Appli.Self
                parametre = "iSelfBuzDuree"
            Case [Global].Appli.Reservation
                parametre = "iRSVBuzDuree"
            Case [Global].Appli.Acces
                parametre = "iACCBuzDuree"
            Case [Global].Appli.Cafeteria
                parametre = "iCFTBuzDuree"
            Case [Global].Appli.Consultation
                parametre = "iCLTBuzDuree"
            Case [Global].Appli.Photocopie
                parametre = "iCPYBuzDuree"
            Case [Global].Appli.Retard
                parametre = "iRTDBuzDuree"
        End Select
        Return ConfigEVROTEC.Value(parametre, 500)
    End Function


    ''' <summary>
    ''' Each indicator maps to a fixed five-character code; any other value gives an empty string.
    ''' </summary>
    Private Function GetCodeVoyant(ByVal indicator As Voyant) As String
        Select Case indicator
            Case Voyant.Rouge
                Return "01011"
            Case Voyant.Vert
                Return "01101"
            Case Voyant.Aucun
                Return "01001"
            Case Else
                Return ""
        End Select
    End Function
#End Region

#Region " Initialisation de la com imprimante "
    ' MODIFICATION 2.2.2
    Private Sub InitComImprimanteCafet()
        ' Read before the Try; the value 0, -1 or a positive port number chooses the branch below.
        Dim ImpPortCom As Int32 = ConfigEVROTEC.Value("iCFTImpPortCom", 0)

        ' ComImprimante is left unchanged when no branch applies, for example port 0 with no
        ' active PIC, or -1 with the display disabled.
        Try
            '-- on c'est assuré que l'imprimante est activé
            If ConfigEVROTEC.Value("iCFTImpModel", 0) = 0 _
            OrElse (ImpPortCom = 0 AndAlso PIC IsNot Nothing _
            AndAlso PIC.Etat = CartePIC.EtatPIC.Actif) Then ComImprimante = Nothing : Return

            '-- dans le cas ou il n'y a pas d'imprimante cafet mais qu'il y a un afficheur
            If ImpPortCom = -1 AndAlso ConfigEVROTEC.Value("bCFTActiverAfficheur", True) Then
                '-- Mode ajouré.
                ComImprimante = New Rs232()
                ' In this -1 case the printer object is opened on the customer display port,
                ' default 0, and the method returns without opening a printer port.
                ComImprimante.Port = ConfigEVROTEC.Value("iCFTAffClientPortCom", 0)
                ' Open can throw; the Catch then sets ComImprimante to Nothing and logs instead of
                ' failing construction.
                ComImprimante.Open()
                Return
            End If

            '-- sinon on initialise la connexion a l'imprimante
            If ImpPortCom > 0 Then
                ComImprimante = New Rs232()
                ComImprimante.Port = ImpPortCom
                ComImprimante.Open()
            End If
        Catch ex As Exception
            ' Clearing the object means the TG2460 check and later printer code see no printer.
            ComImprimante = Nothing
            [Global].Variables.Memoire.AddToLogFile("[" & _AppliConteneur.ToString & "] InitComImprimanteCafet " & ex.Message)
        End Try
    End Sub

    ' MODIFICATION 2.2.2
    Private Sub InitComAfficheurClient()
        Try
            ' Does nothing unless the display is enabled; the overload gets port 1 when no port is
            ' configured.
            If Not ConfigEVROTEC.Value("bCFTActiverAfficheur", False) Then Exit Sub
            InitComAfficheurClient(ConfigEVROTEC.Value("iCFTAffClientPortCom", 1))
        Catch ex As Exception
            ' Any failure in the overload leaves no display object, and the message goes to the
            ' log file.
            ComAfficheurClient = Nothing
            [Global].Variables.Memoire.AddToLogFile("[" & _AppliConteneur.ToString & "] InitComAfficheurClient " & ex.Message)
        End Try
    End Sub

    ' MODIFICATION 2.2.2
    Private Sub InitComImprimanteKiosk()
        ' Same rules as the Cafeteria version, but with no display fallback: -1 or 0 without an
        ' active PIC leaves ComImprimante unchanged.
        Dim ImpPortCom As Int32 = ConfigEVROTEC.Value("iKSKImpPortCom", 0)
        Try
            '-- on c'est assuré que l'imprimante est activé
            If ConfigEVROTEC.Value("iKSKImpModel", 0) = 0 _
            OrElse (ImpPortCom = 0 AndAlso PIC IsNot Nothing _
            AndAlso PIC.Etat = CartePIC.EtatPIC.Actif) Then ComImprimante = Nothing : Return

            '-- sinon on initialise la connexion a l'imprimante
            If ImpPortCom > 0 Then
                ComImprimante = New Rs232()
                ComImprimante.Port = ImpPortCom
                ComImprimante.Open()
            End If
        Catch ex As Exception
            ' Kiosk is the only initializer that also writes the error to the console before
            ' logging it.
            Console.WriteLine(ex.Message)
            ComImprimante = Nothing
            [Global].Variables.Memoire.AddToLogFile("[" & _AppliConteneur.ToString & "] InitComImprimanteKiosk " & ex.Message)
        End Try
    End Sub

#End Region

#End Region

#End Region

End Class
