' Connects the application to a remote school web service over HTTPS. It pulls absences, late
' arrivals, timetable slots, reasons, students and staff as XML read into DataSets, and posts late
' arrivals and absences back as XML lists. Every Get method goes through Demande_GET and the
' Envoyer senders post through Envoi_POST; both add the credential and application-code headers,
' apply the shared proxy, and turn failures into an HttpStatusCode plus a text left in _Message.
' The constructor loads connection settings and the automatic-generation schedule from the
' database and ConfigTS, and SauverConfig writes them back. RecupererOppositions turns one day's
' absences that fall inside a configured time band into oppositions and records a synchronisation
' event, which IsSynchroOppositionRequise later reads to decide whether another run is due.
Imports System.Xml
Imports System.Net
Imports System.Text
Imports System.IO
Imports System.Windows.Forms
Imports VELRELIA.[Global]
Imports VELRELIA.[Global].Variables
Imports VELRELIA.[Global].Evenement
Imports VELRELIA.Conversion.Convert

''' <summary>
''' Each instance holds its own copy of the settings, plus the last outcome text in _Message.
''' Callers read Message after each call to show or log what happened.
''' </summary>
Public Class OmtLvs


#Region "Déclarations"

    ''' <summary>
    ''' Selects which fixed user-facing text GetMessage returns after a connection test.
    ''' </summary>
    Public Enum TypeMessage
        ConnexionOk
        ConnexionKo
    End Enum

    Private _Login As String = "" ' Login de connexion 
    Private _Pwd As String = "" ' Mot de passe de connexion 
    ''' <summary>
    ''' Kept with a trailing slash whenever it is non-empty and set through URL or ChargerConfig, so
    ''' request paths can be appended directly.
    ''' </summary>
    Private _URL As String = "" ' https://etabxxx.la-vie-scolaire.fr/vsn.main/ws/ 
    ''' <summary>
    ''' Sent as the X-WSOH-CODE header on every request. It has no setter and ChargerConfig never
    ''' reads it back; it is only saved.
    ''' </summary>
    Private _CodeApplication As String = "LORBEVO" ' Code Application (différent pour chaque client) 
    Public Property Login() As String
        Get
            Return _Login
        End Get
        Set(ByVal value As String)
            _Login = value
        End Set
    End Property
    Public Property Pwd() As String
        Get
            Return _Pwd
        End Get
        Set(ByVal value As String)
            _Pwd = value
        End Set
    End Property
    Public Property URL() As String
        Get
            Return _URL
        End Get
        Set(ByVal value As String)
            _URL = value
            ' The slash lets Demande_GET and Envoi_POST concatenate the page name straight after
            ' the base address. An empty value stays empty, so IsSaisieValide still rejects it.
            If _URL.Length > 0 AndAlso Not _URL.EndsWith("/") Then _URL = _URL & "/"
        End Set
    End Property
    ''' <summary>
    ''' Reverses CompleterUrl: it cuts the fixed domain suffix, then everything up to and including
    ''' the scheme, so a URL built from 'abc' yields 'abc'. If the suffix is absent, IndexOf gives
    ''' -1, the first Substring throws, and the full stored URL is returned unchanged.
    ''' </summary>
    Public ReadOnly Property URLEtab() As String
        Get
            Dim retEtab As String = _URL
            Try
                retEtab = retEtab.Substring(0, retEtab.IndexOf(".la-vie-scolaire.fr/vsn.main/ws/"))
                retEtab = retEtab.Substring(retEtab.IndexOf("https://") + "https://".Length)
            Catch
            End Try
            Return retEtab ' etabxxx 
        End Get
    End Property
    Public ReadOnly Property CodeApplication() As String
        Get
            Return _CodeApplication
        End Get
    End Property

    ' Paramétrage automatique 
    Private _AutoGenererAbs As Boolean = False ' Coche ABS 
    ''' <summary>
    ''' Time of day, as H:MM or HH:MM, from which a successful synchronisation on the current day
    ''' counts as done; IsSynchroOppositionRequise parses it.
    ''' </summary>
    Private _AutoHeure As String = "10:30" ' HHHH:MM 
    ''' <summary>
    ''' These two values are the lower and upper bounds of the band an absence must overlap to be
    ''' kept by RecupererOppositions. They are compared as text, so they must be zero-padded HH:MM.
    ''' </summary>
    Private _AutoHeureDebutTranche As String = "10:30" ' HHHH:MM 
    Private _AutoHeureFinTranche As String = "13:00" ' HHHH:MM 
    Public Property AutoGenererAbs() As Boolean
        Get
            Return _AutoGenererAbs
        End Get
        Set(ByVal value As Boolean)
            _AutoGenererAbs = value
        End Set
    End Property
    Public Property AutoHeure() As String
        Get
            Return _AutoHeure
        End Get
        Set(ByVal value As String)
            _AutoHeure = value
        End Set
    End Property
    Public Property AutoHeureDebutTranche() As String
        Get
            Return _AutoHeureDebutTranche
        End Get
        Set(ByVal value As String)
            _AutoHeureDebutTranche = value
        End Set
    End Property
    Public Property AutoHeureFinTranche() As String
        Get
            Return _AutoHeureFinTranche
        End Get
        Set(ByVal value As String)
            _AutoHeureFinTranche = value
        End Set
    End Property

    ' Affichage des messages 
    Private _ShowMessageOmtLvs As Boolean
    ''' <summary>
    ''' Controls whether LogOmtLvs also shows a message box; the log file is written either way.
    ''' </summary>
    Public Property ShowMessage() As String
        Get
            Return _ShowMessageOmtLvs
        End Get
        Set(ByVal value As String)
            _ShowMessageOmtLvs = value
        End Set
    End Property

    ' Message 
    Private _Message As String
    ''' <summary>
    ''' Holds the text of the last outcome: the HTTP status description after a successful request,
    ''' or an error or summary text after failures and imports. Each call overwrites it.
    ''' </summary>
    Public ReadOnly Property Message() As String
        Get
            Return _Message
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Loads connection and schedule settings straight away, so a new instance is ready to use. A
    ''' database read error is logged and leaves the field defaults in place.
    ''' </summary>
    Public Sub New(ByVal AfficheMessage As Boolean)
        _ShowMessageOmtLvs = AfficheMessage
        ChargerConfig()
    End Sub

    ''' <param name="sEtab">Ex : etabxxx</param>
    Public Shared Function CompleterUrl(ByVal sEtab As String) As String
        Return "https://" & sEtab & ".la-vie-scolaire.fr/vsn.main/ws/"
    End Function

    ''' <summary>
    ''' Tests the connection only on a client workstation with complete settings, by requesting the
    ''' timetable slots; a status of 200, 201 or 204 counts as success. On failure it pings a public
    ''' host for up to 5 seconds to tell a general internet outage from a service error. Message is
    ''' set to the success or failure text in every case.
    ''' </summary>
    Public Function IsConnexionOK() As Boolean
        Dim retOk As Boolean = False
        Dim Detail As String = ""
        Dim isPoste As Boolean = False
        ' Acces par Proxy uniquement depuis un poste cliente 
        Try
            ' IsPcClient may throw. Its error text becomes the detail and the station is treated
            ' as not a client, so no request is sent.
            isPoste = Environnement.Environnement.IsPcClient([Global].Variables.Proxy)
        Catch exp As Exception
            Detail = exp.Message
            isPoste = False
        End Try
        ' IsSaisieValide fills Detail with the first missing setting. If it fails, or isPoste is
        ' false, retOk stays False and the failure branch below runs without any request.
        If isPoste AndAlso IsSaisieValide(Detail) Then
            Try
                Dim dsHoraires As DataSet = Nothing
                Select Case Demande_GET("horaires", "", dsHoraires)
                    Case HttpStatusCode.OK, HttpStatusCode.Created, HttpStatusCode.NoContent
                        retOk = True
                    Case Else
                        retOk = False
                End Select
            Catch ex As Exception
                retOk = False
            End Try
            ' Only reached after a request was attempted, so a settings problem keeps
            ' IsSaisieValide's detail instead of this generic text.
            If Not retOk Then
                Detail = "Erreur de connexion aux services internet OMT - La vie scolaire"
                Try
                    If Not My.Computer.Network.Ping("www.google.fr", 5000) Then
                        Detail = "Votre connexion internet ne semble pas opérationnelle"
                    End If
                Catch ex As Exception
                    Detail = "Votre connexion internet ne semble pas opérationnelle"
                End Try
            End If
        End If
        If retOk Then
            _Message = GetMessage(TypeMessage.ConnexionOk)
        Else
            _Message = GetMessage(TypeMessage.ConnexionKo)
            ' The message box appears only when ShowMessage is set. Demande_GET may already have
            ' logged and shown its own error for the same failure.
            LogOmtLvs(_Message & vbCrLf & "(Détail : " & Detail & ")", True, MessageBoxIcon.Hand)
        End If
        Return retOk
    End Function

    ''' <summary>
    ''' Returns True when automatic generation is on and no successful synchronisation has been
    ''' recorded today at or after _AutoHeure. With _AutoHeure '10:30', a last success today at
    ''' 10:45 gives False, while one at 09:50 or one yesterday gives True. With generation off it
    ''' returns False, and any parse or lookup error is logged and also yields False.
    ''' </summary>
    Public Function IsSynchroOppositionRequise() As Boolean
        Dim retIsSynchroRequise As Boolean
        Dim DateHeureLimiteSynchro As Date
        Dim nLimiteSynchroHeure As Integer
        Dim nLimiteSynchroMin As Integer
        Try
            If _AutoGenererAbs Then
                ' The hour and minute text is converted implicitly to Integer. A value without ':'
                ' or with non-digits throws and lands in the Catch.
                nLimiteSynchroHeure = _AutoHeure.Substring(0, _AutoHeure.IndexOf(":"))
                nLimiteSynchroMin = _AutoHeure.Substring(_AutoHeure.IndexOf(":") + 1)
                DateHeureLimiteSynchro = GetLastEventSynchroReussie(Acte.SynchroOmtLVS)
                ' The comparison with Nothing tests against the default Date value, so a default
                ' result counts as no synchronisation and makes the function return True.
                Return If(DateHeureLimiteSynchro <> Nothing AndAlso DateHeureLimiteSynchro.Date >= Now.Date _
                           AndAlso (DateHeureLimiteSynchro.Hour > nLimiteSynchroHeure OrElse (DateHeureLimiteSynchro.Hour = nLimiteSynchroHeure AndAlso DateHeureLimiteSynchro.Minute >= nLimiteSynchroMin)), False, True)
            Else
                Return False
            End If
        Catch ex As Exception
            _Message = "Erreur dans IsSynchroOppositionRequise"
            LogOmtLvs(_Message & vbCrLf & "(Détail : " & ex.Message & ")", True, MessageBoxIcon.Hand)
            Return False
        End Try
    End Function

#Region "GET"


    ''' <summary>
    ''' All filters are optional: 0 and Nothing leave a filter out. PreparerParamPage builds the
    ''' query string.
    ''' </summary>
    Public Function GetAbsences(ByRef dsResponse As DataSet, Optional ByVal id_eleve As Integer = 0, Optional ByVal date_debut As Date = Nothing, _
                                Optional ByVal date_fin As Date = Nothing, Optional ByVal bQueMatin As Boolean = False) As HttpStatusCode
        Dim sParamPage As String = PreparerParamPage(id_eleve, date_debut, date_fin, bQueMatin)
        Return Demande_GET("absences", sParamPage, dsResponse)
    End Function

    ''' <summary>
    ''' Only one day is sent: passing Nothing as the end date makes PreparerParamPage emit a single
    ''' date parameter.
    ''' </summary>
    Public Function GetAbsencesDemiPension(ByRef dsResponse As DataSet, Optional ByVal id_eleve As Integer = 0, Optional ByVal dateAbs As Date = Nothing) As HttpStatusCode
        Dim sParamPage As String = PreparerParamPage(id_eleve, dateAbs, Nothing, False)
        Return Demande_GET("absencesDemiPension", sParamPage, dsResponse)
    End Function

    Public Function GetAbsencesInternat(ByRef dsResponse As DataSet, Optional ByVal id_eleve As Integer = 0, Optional ByVal dateAbs As Date = Nothing) As HttpStatusCode
        Dim sParamPage As String = PreparerParamPage(id_eleve, dateAbs, Nothing, False)
        Return Demande_GET("absencesInternat", sParamPage, dsResponse)
    End Function

    Public Function GetDepartsAnticipes(ByRef dsResponse As DataSet, Optional ByVal id_eleve As Integer = 0, Optional ByVal date_debut As Date = Nothing, _
                                        Optional ByVal date_fin As Date = Nothing, Optional ByVal bQueMatin As Boolean = False) As HttpStatusCode
        Dim sParamPage As String = PreparerParamPage(id_eleve, date_debut, date_fin, bQueMatin)
        Return Demande_GET("departsAnticipes", sParamPage, dsResponse)
    End Function

    ''' <summary>
    ''' An id of 0 requests the whole list; any other id is appended as a path segment, so 12 gives
    ''' eleves/12.
    ''' </summary>
    Public Function GetEleves(ByRef dsResponse As DataSet, Optional ByVal id As Integer = 0) As HttpStatusCode
        Return Demande_GET("eleves", IIf(id = 0, "", "/" & id), dsResponse)
    End Function

    ''' <summary>
    ''' EnvoyerRetards and GetInfosRetard read this response through its table named horaire, using
    ''' the heure_debut and heure_fin columns.
    ''' </summary>
    Public Function GetHoraires(ByRef dsResponse As DataSet, Optional ByVal dateHoraire As Date = Nothing) As HttpStatusCode
        Dim sParamPage As String = PreparerParamPage(0, dateHoraire, Nothing, False)
        Return Demande_GET("horaires", "", dsResponse)
    End Function

    ''' <summary>
    ''' Same id rule as GetEleves: 0 lists every reason, otherwise the path is motifs/&lt;id&gt;.
    ''' </summary>
    Public Function GetMotifs(ByRef dsResponse As DataSet, Optional ByVal id As Integer = 0) As HttpStatusCode
        Return Demande_GET("motifs", IIf(id = 0, "", "/" & id), dsResponse)
    End Function

    Public Function GetProfesseurs(ByRef dsResponse As DataSet, Optional ByVal id As Integer = 0) As HttpStatusCode
        Return Demande_GET("professeurs", IIf(id = 0, "", "/" & id), dsResponse)
    End Function

    Public Function GetRetards(ByRef dsResponse As DataSet, Optional ByVal id_eleve As Integer = 0, Optional ByVal date_debut As Date = Nothing, _
                               Optional ByVal date_fin As Date = Nothing, Optional ByVal bQueMatin As Boolean = False) As HttpStatusCode
        Dim sParamPage As String = PreparerParamPage(id_eleve, date_debut, date_fin, bQueMatin)
        Return Demande_GET("retards", sParamPage, dsResponse)
    End Function

    Public Function GetStructures(ByRef dsResponse As DataSet) As HttpStatusCode
        Return Demande_GET("structures", "", dsResponse)
    End Function


#End Region

#Region "POST"

    ''' <summary>
    ''' Posts each late-arrival row as a retard element. Each element carries the student
    ''' identifier, the day, the start of the timetable slot containing the arrival time, the
    ''' minutes late and the reason id. Slots and reasons are fetched first; if either is missing,
    ''' or a row's time falls in no slot, an exception stops the batch before anything is posted.
    ''' Errors return InternalServerError with a Message naming the row in progress.
    ''' </summary>
    Public Function EnvoyerRetards(ByVal dsRetards As DataSet, ByRef dsResponse As DataSet) As HttpStatusCode
        Dim bStop As Boolean = False
        Dim drRetards As DataRow = Nothing
        Dim retCode As HttpStatusCode
        Try
            ' Test si horaires valable 
            Dim dsHoraires As DataSet = Nothing
            ' Both the OK status and a non-empty horaire table are required, since GetInfosRetard
            ' needs at least one slot to match.
            If GetHoraires(dsHoraires) <> HttpStatusCode.OK OrElse dsHoraires Is Nothing OrElse dsHoraires.Tables("horaire").Rows.Count = 0 Then
                Throw New Exception("Erreur de récupération des horaires")
            End If
            ' Test si motifs valable 
            Dim dsMotifs As DataSet = Nothing
            If GetMotifs(dsMotifs) <> HttpStatusCode.OK OrElse dsMotifs Is Nothing OrElse dsMotifs.Tables(0).Rows.Count = 0 Then
                Throw New Exception("Erreur de récupération des motifs")
            End If
            ' Initialisation 
            Dim docXml As XmlDocument = Nothing
            Dim root As XmlElement = Nothing
            InitialiserDocumentXml(docXml, root)
            ' Alimentation 
            Dim sHeureDebut As String = ""
            Dim sDuree As String = ""
            Dim IdMotif As Integer = -1
            ' drRetards is the method-level variable, so the Catch can report which row was being
            ' processed.
            For Each drRetards In dsRetards.Tables(0).Rows
                Dim xElem As XmlElement = docXml.CreateElement("retard")
                ' A time outside every slot fails the whole batch rather than skipping the row.
                If Not GetInfosRetard(dsHoraires, drRetards("Retard_Date_Heure"), sHeureDebut, sDuree) Then
                    Throw New Exception("Erreur dans GetInfosRetard")
                End If
                ' A reason label with no match gives -1, which is sent as is in id_motif.
                IdMotif = GetIdMotif(dsMotifs, SiDbNull(drRetards("RetardMotif_Lib"), RetourDbNull.AucuneModif))
                ' Création du noeud XML  
                xElem.SetAttribute("id_eleve", drRetards("HoteInfos_Identifiant"))
                xElem.SetAttribute("date", CDate(drRetards("Retard_Date_Heure")).ToString("dd/MM/yyyy"))
                xElem.SetAttribute("heure_debut", sHeureDebut)
                xElem.SetAttribute("duree", sDuree)
                xElem.SetAttribute("id_motif", IdMotif)
                ' Ajout dans le noeud root 
                root.AppendChild(xElem)
            Next
            ' Cleared after the loop so that a failure while posting is not reported against the
            ' last row.
            drRetards = Nothing
            ' Envoi du XML 
            retCode = Envoi_POST("retards", docXml, dsResponse)
        Catch ex As Exception
            _Message = "DEBUG (EnvoyerRetards)"
            Try
                ' Reading the name columns can itself fail; the inner Try keeps that from hiding
                ' the original error text.
                If drRetards IsNot Nothing Then
                    _Message &= " : " & SiDbNull(drRetards("Hote_Elenom"), RetourDbNull.AucuneModif)
                    _Message &= " " & SiDbNull(drRetards("Hote_Elepre"), RetourDbNull.AucuneModif)
                    _Message &= " (Identifiant = " & SiDbNull(drRetards("HoteInfos_Identifiant"), RetourDbNull.AucuneModif) & ")"
                End If
            Catch
            End Try
            _Message &= " : " & ex.Message
            retCode = HttpStatusCode.InternalServerError
        End Try
        Return retCode
    End Function

    ''' <summary>
    ''' Follows the same pattern as EnvoyerRetards, without the timetable check. It writes one
    ''' absenceDemiPension element per row with the student identifier, day and reason id, and posts
    ''' the list to absencesDemiPension.
    ''' </summary>
    Public Function EnvoyerAbsencesDemiPension(ByVal dsAbsDP As DataSet, ByRef dsResponse As DataSet) As HttpStatusCode
        Dim bStop As Boolean = False
        Dim drAbsDP As DataRow = Nothing
        Dim retCode As HttpStatusCode
        Try
            ' Test si motifs valable 
            Dim dsMotifs As DataSet = Nothing
            If GetMotifs(dsMotifs) <> HttpStatusCode.OK OrElse dsMotifs Is Nothing OrElse dsMotifs.Tables(0).Rows.Count = 0 Then
                Throw New Exception("Erreur de récupération des motifs")
            End If
            ' Initialisation 
            Dim docXml As XmlDocument = Nothing
            Dim root As XmlElement = Nothing
            InitialiserDocumentXml(docXml, root)
            ' Alimentation 
            Dim IdMotif As Integer = -1
            For Each drAbsDP In dsAbsDP.Tables(0).Rows
                Dim xElem As XmlElement = docXml.CreateElement("absenceDemiPension")
                IdMotif = GetIdMotif(dsMotifs, SiDbNull(drAbsDP("AbsDPMotif_Lib"), RetourDbNull.AucuneModif))
                ' Création du noeud XML  
                xElem.SetAttribute("id_eleve", drAbsDP("HoteInfos_Identifiant"))
                xElem.SetAttribute("date", CDate(drAbsDP("AbsDP_Jour")).ToString("dd/MM/yyyy"))
                xElem.SetAttribute("id_motif", IdMotif)
                ' Ajout dans le noeud root 
                root.AppendChild(xElem)
            Next
            drAbsDP = Nothing
            ' Envoi du XML 
            retCode = Envoi_POST("absencesDemiPension", docXml, dsResponse)
        Catch ex As Exception
            _Message = "DEBUG (EnvoyerAbsencesDemiPension)"
            Try
                If drAbsDP IsNot Nothing Then
                    _Message &= " : " & SiDbNull(drAbsDP("Hote_Elenom"), RetourDbNull.AucuneModif)
                    _Message &= " " & SiDbNull(drAbsDP("Hote_Elepre"), RetourDbNull.AucuneModif)
                    _Message &= " (Identifiant = " & SiDbNull(drAbsDP("HoteInfos_Identifiant"), RetourDbNull.AucuneModif) & ")"
                End If
            Catch
            End Try
            _Message &= " : " & ex.Message
            retCode = HttpStatusCode.InternalServerError
        End Try
        Return retCode
    End Function

    ''' <summary>
    ''' Builds one absence element per row with student, day, reason id and fixed start and end
    ''' times, then posts the list to absences. Every failure simply returns InternalServerError.
    ''' Message is not rewritten here, so it holds whatever GetMotifs or Envoi_POST left.
    ''' </summary>
    Public Function EnvoyerAbsences(ByVal dsAbsences As DataSet, ByRef dsResponse As DataSet) As HttpStatusCode
        Dim bOk As Boolean = False
        Try
            ' Test si motifs valable 
            Dim dsMotifs As DataSet = Nothing
            If GetMotifs(dsMotifs) <> HttpStatusCode.OK OrElse dsMotifs Is Nothing OrElse dsMotifs.Tables(0).Rows.Count = 0 Then
                Return HttpStatusCode.InternalServerError
            End If
            ' Initialisation 
            Dim docXml As XmlDocument = Nothing
            Dim root As XmlElement = Nothing
            InitialiserDocumentXml(docXml, root)
            ' Alimentation 
            Dim IdMotif As Integer = -1
            For Each dr As DataRow In dsAbsences.Tables(0).Rows
                Dim xElem As XmlElement = docXml.CreateElement("absence")
                IdMotif = GetIdMotif(dsMotifs, dr.Item("AbsenceMotif_Lib"))
                ' Création du noeud XML  
                xElem.SetAttribute("id_eleve", dr.Item("HoteInfos_Identifiant"))
                xElem.SetAttribute("date", CDate(dr.Item("Absence_Jour")).ToString("dd/MM/yyyy"))
                xElem.SetAttribute("heure_debut", "10h20")
                xElem.SetAttribute("heure_fin", "11h30")
                xElem.SetAttribute("id_motif", IdMotif)
                ' Ajout dans le noeud root 
                root.AppendChild(xElem)
            Next
            ' Envoi du XML 
            Return Envoi_POST("absences", docXml, dsResponse)
        Catch ex As Exception
            Return HttpStatusCode.InternalServerError
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Fetches the given day's absences, keeps one per student among those overlapping the
    ''' configured band, and hands them to ImportOppositions. It returns the number inserted, or -1
    ''' on error. Whatever happens, the outcome is logged and recorded as an Acte.SynchroOmtLVS
    ''' event stamped with the current time, which IsSynchroOppositionRequise reads later.
    ''' </summary>
    Public Function RecupererOppositions(ByVal dtJour As Date, ByRef dsResponse As DataSet) As Integer
        Dim nNbTotOppo As Integer = 0
        Dim dr As DataRow = Nothing
        Try
            Dim dsAbsences As DataSet = Nothing
            ' Only an OK status with a DataSet is accepted; otherwise the exception path sets the
            ' result to -1.
            If Me.GetAbsences(dsAbsences, , dtJour.Date, dtJour.Date, False) <> HttpStatusCode.OK OrElse dsAbsences Is Nothing Then
                Throw New Exception("Erreur de récupération des absences")
            End If
            ' Suppression absences en doublon et absences hors tranche 
            Dim sEleveCourant As String = ""
            Dim sElevePrec As String = ""
            Dim i As Integer
            Dim bNouveau As Boolean
            ' Walking backwards lets RemoveAt drop the current row without shifting rows still to
            ' be visited.
            For i = dsAbsences.Tables(0).Rows.Count - 1 To 0 Step -1
                dr = dsAbsences.Tables(0).Rows(i)
                bNouveau = False
                ' Rows are keyed by identifier, surname and first name. A row whose key equals the
                ' last kept row's key is dropped as a duplicate. A key matching an earlier kept
                ' row that is no longer the last one is examined again.
                sEleveCourant = dr("id_eleve").ToString & "-" & dr("nom_eleve").ToString & "-" & dr("prenom_eleve").ToString
                If sEleveCourant <> sElevePrec Then
                    Dim heure_debut As String = dr("heure_debut").ToString
                    Dim heure_fin As String = dr("heure_fin").ToString
                    ' Times like '8h05' become '08:05' so they compare as text against the HH:MM
                    ' band bounds.
                    heure_debut = heure_debut.Replace("h", ":")
                    heure_fin = heure_fin.Replace("h", ":")
                    If heure_debut.IndexOf(":") = 1 Then heure_debut = "0" & heure_debut
                    If heure_fin.IndexOf(":") = 1 Then heure_fin = "0" & heure_fin
                    ' This overlap test uses strict bounds. With the band 10:30–13:00, an absence
                    ' from 08:00 to 11:00 is kept, while one from 08:00 to 10:30 ends exactly at
                    ' the band start and is dropped.
                    bNouveau = (heure_fin > _AutoHeureDebutTranche AndAlso heure_debut < _AutoHeureFinTranche)
                End If
                If bNouveau Then
                    sElevePrec = sEleveCourant
                Else
                    dsAbsences.Tables(0).Rows.RemoveAt(i)
                End If
            Next
            ' Insertion des oppositions 
            Dim imp As [Global].ImportOppositions = New [Global].ImportOppositions(0)
            _Message = ""
            For Each dr In dsAbsences.Tables(0).Rows
                Dim strError As String = ""
                ' A row is reported only when the add fails and also gives a reason; a failure
                ' with an empty strError is not listed.
                If Not imp.AjouterOppositionDansTable(strError, dr("nom_eleve").ToString(), dr("prenom_eleve").ToString(), "", _
                                               dr("id_eleve").ToString(), "", Nothing, [Global].Acte.NonDefini, Nothing, _
                                               dr("libelle_motif").ToString(), [Global].Appli.LorbeVo, [Global].Usage.AccesZero) _
                       AndAlso strError.Length > 0 Then
                    ' The header is added once, just before the first rejected student.
                    If _Message.Length = 0 Then _Message = vbCrLf & vbCrLf & "Les élèves suivants n'ont pas été traités :" & vbCrLf
                    _Message &= SiDbNull(dr("nom_eleve"), RetourDbNull.AucuneModif)
                    _Message &= " " & SiDbNull(dr("prenom_eleve"), RetourDbNull.AucuneModif)
                    _Message &= " (Identifiant = " & SiDbNull(dr("id_eleve"), RetourDbNull.AucuneModif) & ") : "
                    _Message &= strError & vbCrLf
                End If
            Next
            Dim msgTmp As String = ""
            ' A negative result leaves msgTmp as InsererOppositions returned it, without the count
            ' summary.
            nNbTotOppo = imp.InsererOppositions(msgTmp, True)
            If nNbTotOppo >= 0 Then
                ' The denominator is the row count after filtering, so 12 remaining absences give
                ' 'N / 12'.
                msgTmp = "Nombre d'oppositions générées pour " & dtJour.ToString("ddd dd/MM/yyyy") & " : " & nNbTotOppo & " / " & dsAbsences.Tables(0).Rows.Count & _
                                IIf(msgTmp.Length > 0, vbCrLf, "") & msgTmp
            End If
            ' The summary comes first, followed by the rejected students collected above.
            _Message = msgTmp & _Message
        Catch ex As Exception
            _Message = "DEBUG (RecupererOppositions)"
            Try
                If dr IsNot Nothing Then
                    _Message &= " : " & SiDbNull(dr("nom_eleve"), RetourDbNull.AucuneModif)
                    _Message &= " " & SiDbNull(dr("prenom_eleve"), RetourDbNull.AucuneModif)
                    _Message &= " (Identifiant = " & SiDbNull(dr("id_eleve"), RetourDbNull.AucuneModif) & ")"
                End If
            Catch
            End Try
            _Message &= " : " & ex.Message
            ' -1 marks failure both for the caller and for the event recorded in Finally.
            nNbTotOppo = -1
        Finally
            ' Logged without a message box, whatever the outcome.
            LogOmtLvs("RecupererOppositions : " & _Message, False, MessageBoxIcon.Hand)
            ' Success is recorded for any non-negative count, including zero. A run at or after
            ' _AutoHeure therefore stops IsSynchroOppositionRequise from asking again today.
            SetEvenSynchro(Acte.SynchroOmtLVS, nNbTotOppo >= 0, _Message, Now)
            If nNbTotOppo >= 0 Then
                Try
                    ' Runs only after success, and its errors are ignored so they cannot change
                    ' the return value.
                    RemoveNote(-6)
                Catch
                End Try
            End If
        End Try
        Return nNbTotOppo
    End Function

#Region "Configuration"

    ''' <summary>
    ''' Replaces the single configuration row. Everything is deleted, then one row is inserted with
    ''' the login, password, short establishment name and application code. A failed delete or
    ''' insert throws with the database error, and a failed insert after the delete leaves the table
    ''' empty. The schedule settings go to ConfigTS, which is then saved.
    ''' </summary>
    Public Sub SauverConfig()
        ' Connexion 
        If Not BDD.ExecuteDelete("DELETE FROM ZZZ_ConfigOmtLvs") Then Throw New Exception(BDD.ErrorMessage)
        Dim sRequete As String = " INSERT INTO ZZZ_ConfigOmtLvs ("
        sRequete &= "ConfigOmtLvs_Login, "
        sRequete &= "ConfigOmtLvs_Pwd, "
        sRequete &= "ConfigOmtLvs_Url, "
        sRequete &= "ConfigOmtLvs_CodeApplication "
        sRequete &= ") "
        sRequete &= "VALUES ("
        sRequete &= ToTxtBDD(_Login) & ", "
        sRequete &= ToTxtBDD(_Pwd) & ", "
        ' Only the short name from URLEtab is stored; ChargerConfig rebuilds the full address with
        ' CompleterUrl.
        sRequete &= ToTxtBDD(URLEtab) & ", "
        sRequete &= ToTxtBDD(_CodeApplication) & ") "
        If Not BDD.ExecuteInsert(sRequete) Then Throw New Exception(BDD.ErrorMessage)

        ' Auto génération abs 
        ConfigTS.Value("OmtLvsAutoGenererAbs") = _AutoGenererAbs
        ConfigTS.Value("OmtLvsAutoHeure") = _AutoHeure
        ConfigTS.Value("OmtLvsAutoHeureDebutTranche") = _AutoHeureDebutTranche
        ConfigTS.Value("OmtLvsAutoHeureFinTranche") = _AutoHeureFinTranche
        ConfigTS.Save()
    End Sub

    ''' <summary>
    ''' Reads the first configuration row, if any, then the schedule settings from ConfigTS, passing
    ''' the same defaults as the field initialisers. With no row, the connection fields become empty
    ''' strings, which IsSaisieValide then rejects. On a database error it logs, shows the error
    ''' when allowed, and returns before ConfigTS is read.
    ''' </summary>
    Private Sub ChargerConfig()
        ' Connexion 
        Dim ds As New DataSet
        If Not BDD.ExecuteSelect("SELECT * FROM ZZZ_ConfigOmtLvs", "ConfigOmtLvs", ds) Then
            _Message = "Erreur dans ChargerConfig"
            LogOmtLvs(_Message & vbCrLf & "(Détail : " & BDD.ErrorMessage & ")", True, MessageBoxIcon.Hand)
            Exit Sub
        End If
        If ds.Tables(0).Rows.Count > 0 Then ' Un seul enregistrement possible 
            _Login = ds.Tables(0).Rows(0)("ConfigOmtLvs_Login")
            _Pwd = ds.Tables(0).Rows(0)("ConfigOmtLvs_Pwd")
            _URL = ds.Tables(0).Rows(0)("ConfigOmtLvs_Url")
            ' The field is set directly rather than through URL; CompleterUrl already supplies the
            ' trailing slash.
            If _URL IsNot Nothing AndAlso _URL.Length > 0 Then _URL = CompleterUrl(_URL)
        Else
            _Login = ""
            _Pwd = ""
            _URL = ""
        End If

        ' Auto génération abs 
        _AutoGenererAbs = ConfigTS.Value("OmtLvsAutoGenererAbs", False)
        _AutoHeure = ConfigTS.Value("OmtLvsAutoHeure", "10:30")
        _AutoHeureDebutTranche = ConfigTS.Value("OmtLvsAutoHeureDebutTranche", "10:30")
        _AutoHeureFinTranche = ConfigTS.Value("OmtLvsAutoHeureFinTranche", "13:00")
    End Sub

#End Region

#Region "Fonctions privées"

    ''' <summary>
    ''' ConnexionOk gives a one-line text and ConnexionKo a multi-line list of things to check; any
    ''' other value gives an empty string.
    ''' </summary>
    Private Function GetMessage(ByVal typeMsg As TypeMessage) As String
        Dim sMessage As String = ""
        Select Case typeMsg
            Case TypeMessage.ConnexionOk
                Return "Connexion réussie"
            Case TypeMessage.ConnexionKo
                sMessage = "Connexion impossible aux services internet OMT - La vie scolaire." & vbCrLf
                sMessage &= "  - Vérifiez la connexion internet" & vbCrLf
                sMessage &= "  - Vérifiez les infos de connexion (utilisateur, mot de passe, URL)" & vbCrLf
                sMessage &= "  - Vérifiez la configuration du proxy"
                Return sMessage
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Ajoute le message au journal LogOmtLvs.txt du dossier de l'application et, si bAfficher et
    ''' ShowMessage, l'affiche avec l'icône donnée.
    ''' </summary>
    Private Sub LogOmtLvs(ByVal sMessage As String, ByVal bAfficher As Boolean, ByVal icone As MessageBoxIcon)
        VELRELIA.IO.FileRW.AddToLogFile(AppDir & "\LogOmtLvs.txt", sMessage)
        If bAfficher AndAlso _ShowMessageOmtLvs Then
            MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OK, icone)
        End If
    End Sub

    ''' <summary>
    ''' Checks the login, then the password, then an https base address, stopping at the first gap
    ''' and returning its text through sMsgDetail. An http address is rejected just like an empty
    ''' one.
    ''' </summary>
    Private Function IsSaisieValide(ByRef sMsgDetail As String) As Boolean
        If _Login.Length = 0 Then
            sMsgDetail = "Veuillez indiquer le nom d'utilisateur de connexion aux services internet OMT - La Vie Scolaire"
            Return False
        End If
        If _Pwd.Length = 0 Then
            sMsgDetail = "Veuillez indiquer le mot de passe de connexion aux services internet OMT - La Vie Scolaire"
            Return False
        End If
        If _URL.Length = 0 OrElse Not _URL.StartsWith("https://") Then
            sMsgDetail = "Veuillez indiquer l'URL d'accès de l'établissement au portail OMT - La Vie Scolaire"
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Sends an authenticated GET to the base address plus page and query. On 200 it reads the XML
    ''' body into a new DataSet; any other success code returns with dsResponse left as Nothing. The
    ''' Authorization header carries the login and password joined by ':', and the shared proxy is
    ''' used when one is set. Error statuses reach the Catch, because GetResponse throws a
    ''' WebException for them, and are mapped back from the message text.
    ''' </summary>
    Private Function Demande_GET(ByVal sPage As String, ByVal sParamPage As String, ByRef dsResponse As DataSet) As HttpStatusCode
        Dim rGET As HttpWebRequest = Nothing
        Dim resGET As HttpWebResponse = Nothing
        Dim streamLecture As StreamReader = Nothing
        Dim retCode As HttpStatusCode = HttpStatusCode.InternalServerError
        ' Reset first so a caller never sees a DataSet from an earlier call when this one fails.
        dsResponse = Nothing
        Try
            rGET = CType(HttpWebRequest.Create(_URL & sPage & sParamPage), HttpWebRequest)
            rGET.Method = "GET"
            rGET.Headers.Add("Authorization", _Login & ":" & _Pwd)
            rGET.Headers.Add("X-WSOH-CODE", _CodeApplication)
            If Variables.Proxy IsNot Nothing Then rGET.Proxy = Variables.Proxy
            resGET = CType(rGET.GetResponse(), HttpWebResponse)
            retCode = resGET.StatusCode
            ' Message is overwritten even on success.
            _Message = resGET.StatusDescription
            If retCode = HttpStatusCode.OK Then
                ' The body is decoded with the charset announced by the response.
                streamLecture = New StreamReader(resGET.GetResponseStream(), Encoding.GetEncoding(resGET.CharacterSet))
                dsResponse = New DataSet
                dsResponse.ReadXml(streamLecture)
            End If
        Catch ex As Exception
            retCode = TrouverCodeRetourDepuisException(ex.Message)
            dsResponse = Nothing
            _Message = "Erreur d'envoi de la commande " & sPage & _
                        IIf(sParamPage.Length > 0, " (Param:" & sParamPage & ")", "")
            ' Logged, and shown when ShowMessage is set, so callers need not report this failure
            ' again.
            LogOmtLvs(_Message & vbCrLf & "(Détail : " & ex.Message & ")", True, MessageBoxIcon.Hand)
        Finally
            ' Closing the reader and the response releases the connection for later requests.
            If streamLecture IsNot Nothing Then streamLecture.Close()
            If resGET IsNot Nothing Then resGET.Close()
            streamLecture = Nothing
            resGET = Nothing
            rGET = Nothing
        End Try
        Return retCode
    End Function

    ''' <summary>
    ''' Uses the same headers, proxy and error handling as Demande_GET, but sends the document as a
    ''' UTF-8 text/xml body. A response DataSet is read on both 200 and 201.
    ''' </summary>
    Private Function Envoi_POST(ByVal sPage As String, ByVal xmlDoc As XmlDocument, ByRef dsResponse As DataSet) As HttpStatusCode
        Dim rPOST As HttpWebRequest = Nothing
        Dim resPOST As HttpWebResponse = Nothing
        Dim streamWrite As Stream = Nothing
        Dim streamLecture As StreamReader = Nothing
        Dim retCode As HttpStatusCode = HttpStatusCode.InternalServerError
        dsResponse = Nothing
        Try
            rPOST = CType(HttpWebRequest.Create(_URL & sPage), HttpWebRequest)
            rPOST.Method = "POST"
            rPOST.Headers.Add("Authorization", _Login & ":" & _Pwd)
            rPOST.Headers.Add("X-WSOH-CODE", _CodeApplication)
            If Variables.Proxy IsNot Nothing Then rPOST.Proxy = Variables.Proxy
            ' InnerXml includes the declaration created by InitialiserDocumentXml, whose utf-8
            ' matches the encoding used for the bytes.
            Dim xmlBuffer As String = xmlDoc.InnerXml
            Dim byteArray() As Byte = Encoding.UTF8.GetBytes(xmlBuffer)
            ' ContentLength must be set before GetRequestStream is called; HttpWebRequest rejects
            ' changes once writing has started.
            rPOST.ContentLength = byteArray.Length
            rPOST.ContentType = "text/xml"
            streamWrite = rPOST.GetRequestStream()
            streamWrite.Write(byteArray, 0, byteArray.Length)
            ' Closing the request stream completes the body before GetResponse is awaited.
            streamWrite.Close()
            resPOST = CType(rPOST.GetResponse(), HttpWebResponse)
            retCode = resPOST.StatusCode
            _Message = resPOST.StatusDescription
            If retCode = HttpStatusCode.OK OrElse retCode = HttpStatusCode.Created Then
                streamLecture = New StreamReader(resPOST.GetResponseStream(), Encoding.GetEncoding(resPOST.CharacterSet))
                dsResponse = New DataSet
                dsResponse.ReadXml(streamLecture)
            End If
        Catch ex As Exception
            retCode = TrouverCodeRetourDepuisException(ex.Message)
            dsResponse = Nothing
            _Message = "Erreur d'envoi de la commande " & sPage
            LogOmtLvs(_Message & vbCrLf & "(Détail : " & ex.Message & ")", True, MessageBoxIcon.Hand)
        Finally
            If streamWrite IsNot Nothing Then streamWrite.Close()
            If streamLecture IsNot Nothing Then streamLecture.Close()
            If resPOST IsNot Nothing Then resPOST.Close()
            streamWrite = Nothing
            streamLecture = Nothing
            resPOST = Nothing
            rPOST = Nothing
        End Try
        Return retCode
    End Function

    ''' <summary>
    ''' Looks up a reason id by exact label in the motif table, using DataTable.Select with the
    ''' label quoted by ToTxtBDD. No match, a missing table or any error gives -1, and with several
    ''' matches the first row wins.
    ''' </summary>
    Private Function GetIdMotif(ByVal dsMotifs As DataSet, ByVal motifLib As String) As Integer
        Try
            Dim dr() As DataRow = dsMotifs.Tables("motif").Select("libelle = " & ToTxtBDD(motifLib))
            If dr Is Nothing OrElse dr.Length = 0 Then
                Return -1
            Else
                Return dr(0).Item("id")
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Finds the first timetable slot whose heure_debut to heure_fin range contains the arrival
    ''' time written as 'HHhmm', then returns that slot's start and the minutes elapsed. For an
    ''' arrival at 08:17 in a slot from 08h00 to 08h55, '08h17' is in range and the delay is 497 −
    ''' 480 = 17, giving '17'; a 5-minute delay becomes '05'. Comparison is textual, so slot times
    ''' must be zero-padded. No matching slot or a malformed time returns False.
    ''' </summary>
    Private Function GetInfosRetard(ByVal dsHoraires As DataSet, ByVal retardDateHeure As Date, ByRef sHeureDebut As String, ByRef sDuree As String) As Boolean
        Try
            Dim sHeure As String = retardDateHeure.ToString("HH") & "h" & retardDateHeure.ToString("mm")
            For Each drH As DataRow In dsHoraires.Tables("horaire").Rows
                If sHeure >= drH.Item("heure_debut") AndAlso sHeure <= drH.Item("heure_fin") Then
                    sHeureDebut = drH.Item("heure_debut")
                    ' Substring(3, 2) skips the separator at index 2 to read the minutes.
                    Dim nMinutesDepuisDebutCours As Integer = CInt(sHeure.Substring(0, 2)) * 60 + CInt(sHeure.Substring(3, 2)) _
                        - (CInt(sHeureDebut.Substring(0, 2)) * 60 + CInt(sHeureDebut.Substring(3, 2)))
                    sDuree = nMinutesDepuisDebutCours.ToString("00")
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Must run before any elements are built: the senders create children from doc and append them
    ''' under the list root returned here.
    ''' </summary>
    Private Sub InitialiserDocumentXml(ByRef doc As XmlDocument, ByRef root As XmlElement)
        doc = New XmlDocument()
        Dim xmlDeclare As XmlDeclaration = doc.CreateXmlDeclaration("1.0", "utf-8", Nothing)
        doc.AppendChild(xmlDeclare)
        root = doc.CreateElement("list")
        doc.AppendChild(root)
    End Sub

    ''' <summary>
    ''' Builds the query string, starting with '?' and joining later parameters with '&amp;'; 0 and
    ''' Nothing leave a parameter out. A start date alone, or equal start and end dates, gives
    ''' date=, while different dates give date_debut and date_fin. For id 42, a single day and
    ''' bQueMatin, the result is '?id_eleve=42&amp;date=&lt;dd/MM/yyyy&gt;&amp;matin=true'.
    ''' </summary>
    Private Function PreparerParamPage(Optional ByVal id_eleve As Integer = 0, Optional ByVal date_debut As Date = Nothing, Optional ByVal date_fin As Date = Nothing, Optional ByVal bQueMatin As Boolean = False) As String
        Dim sParamPage As String = ""
        If id_eleve <> 0 Then
            sParamPage &= IIf(sParamPage.Length = 0, "?", "&")
            sParamPage &= "id_eleve=" & id_eleve
        End If
        ' Comparing to Nothing tests against the default Date, so an unset start date also causes
        ' any end date to be ignored.
        If date_debut <> Nothing Then
            sParamPage &= IIf(sParamPage.Length = 0, "?", "&")
            If date_fin = Nothing OrElse date_debut = date_fin Then
                sParamPage &= "date=" & date_debut.ToString("dd/MM/yyyy")
            Else
                sParamPage &= "date_debut=" & date_debut.ToString("dd/MM/yyyy")
                sParamPage &= "&date_fin=" & date_fin.ToString("dd/MM/yyyy")
            End If
        End If
        If bQueMatin Then
            sParamPage &= IIf(sParamPage.Length = 0, "?", "&")
            sParamPage &= "matin=true"
        End If
        Return sParamPage
    End Function

    ''' <summary>
    ''' Recovers the status from the text of a WebException, which matches only when the framework
    ''' reports errors in this French wording. A 500, any unlisted code, a timeout or a
    ''' name-resolution failure all give InternalServerError.
    ''' </summary>
    Private Function TrouverCodeRetourDepuisException(ByVal ExMessage As String) As System.Net.HttpStatusCode
        If ExMessage.StartsWith("Le serveur distant a retourné une erreur : (400)") Then
            Return HttpStatusCode.BadRequest
        ElseIf ExMessage.StartsWith("Le serveur distant a retourné une erreur : (401)") Then
            Return HttpStatusCode.Unauthorized
        ElseIf ExMessage.StartsWith("Le serveur distant a retourné une erreur : (403)") Then
            Return HttpStatusCode.Forbidden
        ElseIf ExMessage.StartsWith("Le serveur distant a retourné une erreur : (404)") Then
            Return HttpStatusCode.NotFound
        ElseIf ExMessage.StartsWith("Le serveur distant a retourné une erreur : (405)") Then
            Return HttpStatusCode.MethodNotAllowed
        ElseIf ExMessage.StartsWith("Le serveur distant a retourné une erreur : (409)") Then
            Return HttpStatusCode.Conflict
        ElseIf ExMessage.StartsWith("Le serveur distant a retourné une erreur : (500)") Then
            Return HttpStatusCode.InternalServerError
        Else
            Return HttpStatusCode.InternalServerError
        End If
    End Function

    ''' <summary>
    ''' Posts a document with the same headers and proxy as Envoi_POST, and returns the response
    ''' parsed as an XmlDocument on 200 or 201, otherwise Nothing. Errors are rethrown as a plain
    ''' Exception that carries only the original message.
    ''' </summary>
    Private Function PostXMLTransaction(ByVal sPage As String, ByVal v_objXMLDoc As XmlDocument) As XmlDocument

        Dim m_objXmlDoc As XmlDocument = Nothing
        Dim v_objWebRespone As HttpWebResponse = Nothing
        Dim v_objWebStream, v_objPost As Stream
        v_objWebStream = Nothing
        v_objPost = Nothing

        ' The request is created before the Try, so an unusable base address throws straight to
        ' the caller.
        Dim v_objWebRequest As HttpWebRequest = CType(HttpWebRequest.Create(_URL & sPage), HttpWebRequest)
        Try
            ' write request string

            Dim xml_stream As String = v_objXMLDoc.InnerXml
            System.IO.File.WriteAllText("C:\Users\utilisateur\Desktop\post_envoi_par_PostXMLTransaction_" & sPage & ".xml", xml_stream)

            Dim v_objByteWrite() As Byte = System.Text.Encoding.UTF8.GetBytes(v_objXMLDoc.InnerXml)
            ' create web request
            v_objWebRequest.Method = "POST"
            v_objWebRequest.Headers.Add("Authorization", Login & ":" & Pwd)
            v_objWebRequest.Headers.Add("X-WSOH-CODE", _CodeApplication)
            v_objWebRequest.ContentLength = v_objByteWrite.Length
            v_objWebRequest.ContentType = "text/xml"
            If Variables.Proxy IsNot Nothing Then v_objWebRequest.Proxy = Variables.Proxy
            ' write the xmlDocument byte array to the web request object 
            v_objWebStream = v_objWebRequest.GetRequestStream()
            v_objWebStream.Write(v_objByteWrite, 0, v_objByteWrite.Length)
            v_objWebStream.Close()

            v_objWebRespone = CType(v_objWebRequest.GetResponse(), HttpWebResponse)

            ' Début 
            If v_objWebRespone.StatusCode = HttpStatusCode.OK OrElse v_objWebRespone.StatusCode = HttpStatusCode.Created Then
                ' put response string into stream
                v_objPost = v_objWebRespone.GetResponseStream()
                ' The reader wraps the response stream; the stream itself is closed again in
                ' Finally.
                Dim v_objXmlTextWriter As New Xml.XmlTextReader(v_objPost)
                Dim v_objMyXmlDCD As XmlDocument = New XmlDocument
                v_objMyXmlDCD.Load(v_objXmlTextWriter)
                m_objXmlDoc = v_objMyXmlDCD
                v_objXmlTextWriter.Close()
            End If

            v_objWebRespone.Close()

            ' Fin 
        Catch exWeb As WebException
            Throw New Exception(exWeb.Message)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            If v_objWebStream IsNot Nothing Then v_objWebStream.Close()
            If v_objPost IsNot Nothing Then v_objPost.Close()
            If v_objWebRespone IsNot Nothing Then v_objWebRespone.Close()

            v_objWebStream = Nothing
            v_objPost = Nothing
            v_objWebRespone = Nothing
            v_objWebRequest = Nothing
        End Try

        Return m_objXmlDoc

    End Function

#End Region


End Class
