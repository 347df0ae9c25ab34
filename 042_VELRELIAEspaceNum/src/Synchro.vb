' Synchronises local host, account, payment and reservation data with a remote web service: it
' pulls new account requests and payments into the local database, and pushes host histories,
' establishment data and reservations back. The constructor builds the establishment configuration
' and the service client. Callers check IsConnexionOK and IsSynchroAutorisee, then call Start,
' which either shows a progress dialog that runs StartSynchroThread on its own thread or runs it
' directly. The private steps share the client, cfgEtab, cfgHote, the ErreurSynchro flag, the
' RapportFinal counters and one ProgressEventArgs instance, and they send long lists in batches of
' LENGHT_DATA_TRANSFERT items.
Partial Public Class Synchro
    Implements IDisposable

    ''' <summary>
    ''' Resource managers for the named resource sets, both looked up in the assembly that holds the
    ''' Ressources type.
    ''' </summary>
    Private rmMode As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmActe As Resources.ResourceManager = New Resources.ResourceManager("VELRELIA.Ressources.Acte", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Service proxy created once in the constructor, used by every remote call in the class and
    ''' released in Dispose.
    ''' </summary>
    Private client As ServiceClient.PaiementService
    Private cfgEtab As ConfigEtab
    Private cfgHote As ConfigHote

    ''' <summary>
    ''' Set to True by any step whose local insert or remote call fails; AfficheRapportFinal reads
    ''' it to add a hint about the log file to the on-screen summary.
    ''' </summary>
    Private ErreurSynchro As Boolean

    ''' <summary>
    ''' Batch size for every chunked upload (reservations, host histories and payment
    ''' acknowledgements), so no single call carries more than 100 items.
    ''' </summary>
    Private Const LENGHT_DATA_TRANSFERT As Integer = 100

    ''' <summary>
    ''' Single progress argument object, reset and refilled by each step before OnProgress raises
    ''' the Progress event.
    ''' </summary>
    Private progressArgs As New IO.ProgressEventArgs
    ''' <summary>
    ''' Only created by AfficheAvancement when messages are shown, so every use is guarded by
    ''' Log.ShowMessageSynchroOnLine.
    ''' </summary>
    Private fAvancement As VELRELIA.Forms.frmAvancement = Nothing

    ''' <summary>
    ''' Counters of items received versus items processed per category; any category where the two
    ''' differ is flagged as an error in the final summary.
    ''' </summary>
    Private Structure Rapport
        Dim NbCreationCompteTraite As Integer
        Dim NbCreationCompteTotal As Integer
        Dim NbPaiementTraite As Integer
        Dim NbPaiementTotal As Integer
        Dim NbMiseAJourTraite As Integer
        Dim NbMiseAJourTotal As Integer
    End Structure

    ''' <summary>
    ''' Keys for the user-facing texts returned by GetMessage(TypeMessage).
    ''' </summary>
    Public Enum TypeMessage
        ConnexionOk = 0
        ConnexionKo = 1
        LoginMdpKo = 2
        SynchroNonAutorise = 3
        AucuneMiseAJour = 4
        VersionTropVieille = 5
        EtabNonValide = 6
    End Enum

    Private RapportFinal As New Rapport

    ''' <summary>
    ''' Passed to ConfigEtab by the constructor; the parameterless constructor supplies -1.
    ''' </summary>
    Private _Etab_Id As Integer = -1
    Private _Hote_Id As Integer = 0
    Private _Message As String
    Private _ToutSynchroniser As Boolean = False


    ''' <summary>
    ''' Chains to the full constructor with etabId -1 and messages off.
    ''' </summary>
    Public Sub New()
        Me.New(-1)
    End Sub

    Public Sub New(ByVal etabId As Integer)
        Me.New(etabId, False)
    End Sub

    ''' <summary>
    ''' Writes the shared Log.ShowMessageSynchroOnLine flag, which then decides whether Start shows
    ''' a dialog and whether reports go to the screen or the log.
    ''' </summary>
    Public Sub New(ByVal etabId As Integer, ByVal AfficheMessage As Boolean)

        Log.ShowMessageSynchroOnLine = AfficheMessage

        cfgEtab = New ConfigEtab(etabId)
        _Etab_Id = etabId

        ' Contournement BUG du Framework 2.0 (voir http://support.microsoft.com/kb/915599)
        System.Net.ServicePointManager.Expect100Continue = False

        ' The timeout and the optional global proxy are applied here, once, so every later call on
        ' this client uses them.
        client = New ServiceClient.PaiementService()
        client.Timeout = 1140000

        If [Global].Variables.Proxy IsNot Nothing Then
            client.Proxy = [Global].Variables.Proxy
        End If

    End Sub

    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal value As Integer)
            _Etab_Id = value
        End Set
    End Property

    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal value As Integer)
            _Hote_Id = value
        End Set
    End Property

    Public ReadOnly Property Message() As String
        Get
            Return _Message
        End Get
    End Property

    Public Property ShowMessage() As String
        Get
            Return Log.ShowMessageSynchroOnLine
        End Get
        Set(ByVal value As String)
            Log.ShowMessageSynchroOnLine = value
        End Set
    End Property

    Public Property ToutSynchroniser() As Boolean
        Get
            Return _ToutSynchroniser
        End Get
        Set(ByVal value As Boolean)
            _ToutSynchroniser = value
        End Set
    End Property

    ''' <summary>
    ''' Checks the connection using the credentials stored in the establishment configuration.
    ''' </summary>
    Public Function IsConnexionOK() As Boolean

        Return IsConnexionOK(cfgEtab.LoginService, cfgEtab.PwdService)

    End Function

    ''' <summary>
    ''' Resultat starts False and only the Login call can change it, so a blank or whitespace-only
    ''' login or password skips the call and ends in the ConnexionKo message. After a successful
    ''' login, the connection is still rejected when the server's minimum version is more recent
    ''' than the running application version. The outcome text is left in Message.
    ''' </summary>
    Public Function IsConnexionOK(ByVal Login As String, ByVal Pwd As String) As Boolean

        Dim Resultat As Boolean = False
        Dim VersionMini As String

        If Not Login.Trim = "" AndAlso Not Pwd.Trim = "" Then
            ' Test si l'établissement est connecté à internet
            client.Login(Login, Pwd, Resultat, False)
        End If

        If Resultat Then
            _Message = GetMessage(TypeMessage.ConnexionOk)

            ' Test si la version est compatible pour la synchronisation
            VersionMini = client.GetMinOptimumVersionRequired()
            ' A Nothing version from the server means no minimum is enforced.
            If VersionMini IsNot Nothing AndAlso VELRELIA.Conversion.Convert.IsVersion1PlusRecente(VersionMini, My.Application.Info.Version.ToString()) Then
                Resultat = False
                _Message = GetMessage(TypeMessage.VersionTropVieille)
                Log.LogSynchroOnLine(_Message, True, MessageBoxIcon.Stop)
            End If
        Else
            _Message = GetMessage(TypeMessage.ConnexionKo)
            Log.LogSynchroOnLine(_Message, True, MessageBoxIcon.Stop)
        End If

        Return Resultat

    End Function

    ''' <summary>
    ''' Checks authorisation using the credentials stored in the establishment configuration.
    ''' </summary>
    Public Function IsSynchroAutorisee() As Boolean

        Return IsSynchroAutorisee(cfgEtab.LoginService, cfgEtab.PwdService)

    End Function

    ''' <summary>
    ''' Only on a client PC does this ask the server which PC name is registered for these
    ''' credentials and compare it, case-insensitively, with this machine's DNS host name. A
    ''' mismatch or a missing name throws instead of returning False. On a non-client PC no branch
    ''' returns, so the function yields the Boolean default, False.
    ''' </summary>
    Public Function IsSynchroAutorisee(ByVal Login As String, ByVal Pwd As String) As Boolean

        If Environnement.Environnement.IsPcClient([Global].Variables.Proxy) Then
            Dim nomPcServeur As String = client.ObtenirNomPcServeur(Login, Pwd)
            ' In VB, comparing a String with Nothing treats Nothing as an empty string, so an
            ' empty name from the server also takes the login-error path.
            If nomPcServeur <> Nothing Then
                Dim nomPcClient As String = ""

                Try
                    nomPcClient = Net.Dns.GetHostEntry(Net.Dns.GetHostName()).HostName
                Catch ex As Exception
                    Throw New Exception("(IsSynchroAutorisee) GetHostEntry : " & ex.Message)
                End Try

                If nomPcClient.ToUpper() = nomPcServeur.ToUpper() Then
                    Return True
                Else
                    Throw New Exception(GetMessage(TypeMessage.SynchroNonAutorise))
                End If
            Else
                Throw New Exception(GetMessage(TypeMessage.LoginMdpKo))
            End If
        End If

    End Function

    ''' <summary>
    ''' With messages on, the dialog built by AfficheAvancement runs StartSynchroThread on a
    ''' separate thread and blocks here until it closes; otherwise the synchronisation runs on the
    ''' caller's thread.
    ''' </summary>
    Public Sub Start()

        Log.LogSynchroOnLine("Start synchro.", False, MessageBoxIcon.Stop)

        If Log.ShowMessageSynchroOnLine Then
            AfficheAvancement()
        Else
            StartSynchroThread(Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Asks the server to delete the given host ids, logging any server-side failure. It returns
    ''' True whenever the request was sent, whatever the server answered, and returns False (the
    ''' Boolean value of Nothing) on a non-client PC without calling the server.
    ''' </summary>
    Public Function SupprimerHotes(ByVal lstHoteId() As Integer) As Boolean

        If Environnement.Environnement.IsPcClient([Global].Variables.Proxy) Then
            Dim Result As ServiceClient.RESULTAT = client.SupprimerHote(cfgEtab.LoginService, cfgEtab.PwdService, lstHoteId)
            If Not Result.Resultat Then
                Log.LogSynchroOnLine(GetResult(Result), True, MessageBoxIcon.Stop)
            End If

            Return True
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Same flow as SupprimerHotes, but the server deactivates the hosts instead of deleting them.
    ''' </summary>
    Public Function DesactiverHotes(ByVal lstHoteId() As Integer) As Boolean

        If Environnement.Environnement.IsPcClient([Global].Variables.Proxy) Then
            Dim Result As ServiceClient.RESULTAT = client.DesactiveHote(cfgEtab.LoginService, cfgEtab.PwdService, lstHoteId)
            If Not Result.Resultat Then
                Log.LogSynchroOnLine(GetResult(Result), True, MessageBoxIcon.Stop)
            End If

            Return True
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Fetches the ids of every host the server holds a last-update date for, then deletes all of
    ''' them through SupprimerHotes. It does nothing on a non-client PC.
    ''' </summary>
    Public Sub ViderBase()

        Dim lst As New List(Of Int32)

        If Environnement.Environnement.IsPcClient([Global].Variables.Proxy) Then
            Dim lstHotes() As ServiceClient.ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime = client.ObtenirDatesDernieresMiseAJour(cfgEtab.LoginService, cfgEtab.PwdService)

            For Each Hote As ServiceClient.ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime In lstHotes
                lst.Add(Hote.Key)
            Next

            Me.SupprimerHotes(lst.ToArray)
        End If

    End Sub

    Public Function GetURL() As String

        Return client.Url

    End Function

    ''' <summary>
    ''' Builds one summary line per category whose counters are not both zero, in the form
    ''' processed/total. The label is plural when the processed count is above zero, and a mismatch
    ''' adds an error marker. Example: 3 processed out of 5 account creations gives "3/5 créations
    ''' de comptes traités  =&gt; ERREUR de traitement". The text goes to the progress dialog when
    ''' messages are shown; otherwise it is logged and stored in Message.
    ''' </summary>
    Private Sub AfficheRapportFinal()

        Dim txt As String
        Dim LibCreationCompteTotal, LibCreationCompteTraite, LibPaiementTotal, LibPaiementTraite, LibMiseAJourTotal, LibMiseAJourTraite As String

        txt = "Synchronisation terminée" & vbCrLf

        If RapportFinal.NbCreationCompteTotal + RapportFinal.NbCreationCompteTraite <> 0 Then
            If RapportFinal.NbCreationCompteTraite > 0 Then
                LibCreationCompteTraite = "créations de comptes traités"
            Else
                LibCreationCompteTraite = "création de compte traité"
            End If

            txt &= String.Format("{3}{0}/{1} {2}", RapportFinal.NbCreationCompteTraite, RapportFinal.NbCreationCompteTotal, LibCreationCompteTraite, Space(5))

            If RapportFinal.NbCreationCompteTotal <> RapportFinal.NbCreationCompteTraite Then
                txt &= "  => ERREUR de traitement"
            End If

            txt &= vbCrLf
        End If

        If RapportFinal.NbPaiementTotal + RapportFinal.NbPaiementTotal <> 0 Then
            If RapportFinal.NbPaiementTraite > 0 Then
                LibPaiementTraite = "paiements insérés dans LorbeVo"
            Else
                LibPaiementTraite = "paiement inséré dans LorbeVo"
            End If

            txt &= String.Format("{3}{0}/{1} {2}", RapportFinal.NbPaiementTraite, RapportFinal.NbPaiementTotal, LibPaiementTraite, Space(5))

            If RapportFinal.NbPaiementTotal <> RapportFinal.NbPaiementTraite Then
                txt &= "  => ERREUR de traitement"
            End If

            txt &= vbCrLf
        End If

        If RapportFinal.NbMiseAJourTotal + RapportFinal.NbMiseAJourTraite <> 0 Then
            If RapportFinal.NbMiseAJourTraite > 0 Then
                LibMiseAJourTraite = "mises à jour effectuées"
            Else
                LibMiseAJourTraite = "mise à jour effectuée"
            End If

            txt &= String.Format("{3}{0}/{1} {2}", RapportFinal.NbMiseAJourTraite, RapportFinal.NbMiseAJourTotal, LibMiseAJourTraite, Space(5))

            If RapportFinal.NbMiseAJourTotal <> RapportFinal.NbMiseAJourTraite Then
                txt &= "  => ERREUR de traitement"
            End If

            txt &= vbCrLf
        End If

        If Log.ShowMessageSynchroOnLine Then
            If ErreurSynchro Then
                txt &= vbCrLf & "Consultez le fichier de logs 'C:\VELRELIA\LogSynchroOnLine.txt' pour plus de renseignements."
            End If
            fAvancement.AfficherMessageFin(txt)
        Else
            Log.LogSynchroOnLine(txt, True, MessageBoxIcon.Stop)
            _Message = txt
        End If

    End Sub

    ''' <summary>
    ''' Declares the dialog's steps in the order the synchronisation validates them. The payment and
    ''' reservation steps are added only when those web features are enabled in the establishment
    ''' configuration, so the number of steps depends on that configuration. ShowDialog blocks until
    ''' the dialog closes, and any exception while building or showing it is logged rather than
    ''' rethrown.
    ''' </summary>
    Private Sub AfficheAvancement()

        If Log.ShowMessageSynchroOnLine Then

            Try
                fAvancement = New Forms.frmAvancement
                fAvancement.Text = "Synchronisation de l'espace numérique"
                fAvancement.Titre = "Synchro. internet"
                fAvancement.TextDescription = "Synchronisation des données locales avec l'espace numérique distant." & vbCrLf
                fAvancement.AjouterEtape("Connexion au site et vérification des droits")
                fAvancement.AjouterEtape("<-- Récupération des nouvelles demandes de créations de comptes")
                fAvancement.AjouterEtape("Intégration des demandes de créations de comptes")

                ' La configuration du site web se trouve maintenant dans la config. Etablissement
                If cfgEtab.ConfigWebPaiementEnabled Then
                    fAvancement.AjouterEtape("<-- Récupération des paiements réalisés sur le site")
                    fAvancement.AjouterEtape("Intégration des paiements dans LorbeVo")
                End If

                fAvancement.AjouterEtape("<-- Récupération des données hôtes")
                fAvancement.AjouterEtape("Construction des historiques hôtes")

                ' La configuration du site web se trouve maintenant dans la config. Etablissement
                If cfgEtab.ConfigWebReservationEnabled Then
                    fAvancement.AjouterEtape("<-- Récupération des réservation réalisés sur le site")
                    fAvancement.AjouterEtape("Intégration des réservation dans LorbeVo")
                    fAvancement.AjouterEtape("--> Mise à jour des réservations sur le site")
                    fAvancement.AjouterEtape("--> Mise à jour du nombre total de repas réservés")
                End If

                fAvancement.AjouterEtape("--> Mise à jour des informations hôtes sur le site")
                fAvancement.AjouterEtape("--> Traitement des hôtes supprimés")
                fAvancement.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.synchro.png")
                ' The dialog owns and starts this thread, so the synchronisation work runs off the
                ' UI thread while the dialog stays responsive.
                fAvancement.ThreadAvancement = New System.Threading.Thread(AddressOf StartSynchroThread)
                fAvancement.Focus()
                fAvancement.AutoriserAnnulation = True
                fAvancement.ShowInTaskbar = True
                fAvancement.AfficherProgress(False)
                fAvancement.AfficherFenetre()
                fAvancement.ShowDialog()
            Catch ex As Exception
                Log.LogSynchroOnLine(ex.Message, True, MessageBoxIcon.Stop)
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Private event raised through OnProgress; each step fills progressArgs before raising it.
    ''' </summary>
    Private Event Progress(ByVal sender As Object, ByVal e As IO.ProgressEventArgs)

    ' Fonctions privées
    Private Function GetMessage(ByVal typeMsg As TypeMessage) As String

        Dim txt As String

        Select Case typeMsg
            Case TypeMessage.ConnexionOk
                Return "Connexion réussie"
            Case TypeMessage.EtabNonValide
                Return "Configuration établissement non valide (Identifiant/Mot de passe non configuré)"
            Case TypeMessage.ConnexionKo
                txt = "Connexion impossible au serveur." & vbCrLf
                txt &= "  - Vérifiez votre login / mot de passe" & vbCrLf
                txt &= "  - Vérifiez la connexion internet" & vbCrLf
                txt &= "  - Vérifiez la configuration du proxy"
                Return txt
            Case TypeMessage.SynchroNonAutorise
                Return "Vous n'êtes pas autorisé à synchroniser les données depuis Internet."
            Case TypeMessage.LoginMdpKo
                txt = "Login ou mot de passe incorrect."
                Return txt
            Case TypeMessage.AucuneMiseAJour
                Return "Aucune mise à jour à effectuer"
            Case TypeMessage.VersionTropVieille
                txt = "Connexion impossible au serveur." & vbCrLf
                txt &= "Vous devez mettre à jour votre version de LorbeVo." & vbCrLf
                txt &= "Pour cela, veuillez contacter le service technique," & vbCrLf
                txt &= "disponible au 01.23.45.67.89."
                Return txt

            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Joins every server message followed by a line break, then appends the names of the hosts in
    ''' error, separated by commas, in parentheses. Example: one message "X" and hosts A B and C D
    ''' give "X" plus a line break, then " (A B, C D)".
    ''' </summary>
    Private Function GetResult(ByVal result As ServiceClient.RESULTAT) As String

        Dim txt As String = ""
        Dim txt2 As String = ""
        For Each message As String In result.Messages
            txt &= message & vbCrLf
        Next
        For Each hote As ServiceClient.HOTE In result.HotesAvecErreurs
            If txt2 <> "" Then txt2 &= ", "
            txt2 &= hote.HoteNom & " " & hote.HotePrenom
        Next
        ' A non-zero Length converts to True here, so the parenthesised list is appended only when
        ' at least one host was named.
        If txt2.Length Then txt &= " (" & txt2 & ")"

        Return txt

    End Function

    ''' <summary>
    ''' Concatenates the messages with no separator between them.
    ''' </summary>
    Private Function GetMessage(ByVal lstMsg() As String) As String
        Dim txt As String = ""

        For Each Message As String In lstMsg
            txt &= Message
        Next

        Return txt
    End Function

    ''' <summary>
    ''' Prepares the reservations, writes them to a timestamped zipped XML file in the application's
    ''' Temp folder, and then sends them in batches of 100. Each batch is sent with the full list of
    ''' self-service terminals. A failed batch is logged and flags ErreurSynchro, but the remaining
    ''' batches are still sent.
    ''' </summary>
    Private Sub MettreAJourReservation(ByVal lstReservationsEspaceNumerique() As ServiceClient.HOTE_RESERVATION_SEMAINE)

        Log.LogSynchroOnLine("Intégration des réservations provenant de l'espace numérique en cours...", False, MessageBoxIcon.Stop)

        Dim utilsReserv As ReservUtils = New ReservUtils(lstReservationsEspaceNumerique)

        ' En préparant les données, on ajoute pour chaque réservation la liste de toutes les bornes Self
        Dim lstReservations() As ServiceClient.HOTE_RESERVATION_SEMAINE = utilsReserv.PrepareReservData.ToArray()
        ' Rest counts reservations not yet sent and i is the start index of the next batch.
        Dim NbOccurences As Integer = lstReservations.Length
        Dim Rest As Integer = NbOccurences
        Dim i As Integer = 0

        Log.LogSynchroOnLine("Envoi des réservations sur l'espace numérique", False, MessageBoxIcon.Stop)
        Dim lst() As ServiceClient.HOTE_RESERVATION_SEMAINE

        ' Config des chemins
        Dim repTemp As String = [Global].Variables.AppDir & "\Temp\"
        Dim fichierXmlSansExt As String = repTemp & "espacenum_reserv_all"
        Dim fichierXml As String = fichierXmlSansExt & ".xml"
        Dim fichierXmlZip As String

        ' The previous export is removed so the serializer writes a fresh file.
        If System.IO.File.Exists(fichierXml) Then System.IO.File.Delete(fichierXml)

        ' Sérialise la collection dans un simple XML sans balises de namespace
        Dim objStreamWriter As New System.IO.StreamWriter(fichierXml)
        Dim objXmlSerializer As New System.Xml.Serialization.XmlSerializer(lstReservations.GetType())
        Dim objXmlTextWriter As New NoNamespaceXmlWriter(objStreamWriter)
        objXmlSerializer.Serialize(objXmlTextWriter, lstReservations)
        ' Closing the writer flushes the XML to disk before the file is zipped.
        objStreamWriter.Close()

        ' Créer l'archive
        Dim objZip As New IO.ZIP
        fichierXmlZip = fichierXmlSansExt & "_" & Date.Now.ToString("yyyyMMddHHmmss") & ".zip"
        objZip.ZipFile(fichierXml, fichierXmlZip)

        Do
            ' Full batches take 100 items and the last partial one takes Length Mod 100. Example
            ' with 250: batches of 100 from 0, 100 from 100 and 50 from 200, after which Rest is
            ' 50 and the loop exits. With an empty list, one call is still made with an empty
            ' array.
            NbOccurences = IIf(Rest >= LENGHT_DATA_TRANSFERT, LENGHT_DATA_TRANSFERT, lstReservations.Length Mod LENGHT_DATA_TRANSFERT)
            ReDim lst(NbOccurences - 1)
            Array.Copy(lstReservations, i, lst, 0, NbOccurences)
            Dim result As ServiceClient.RESULTAT = client.MettreAJourReservations(cfgEtab.LoginService, cfgEtab.PwdService, lst, utilsReserv.ListeBornesSelfEspaceNum.ToArray())
            If Not result.Resultat Then
                Log.LogSynchroOnLine(GetResult(result), True, MessageBoxIcon.Stop)
                ErreurSynchro = True
            End If
            If Rest <= LENGHT_DATA_TRANSFERT Then Exit Do
            Rest -= LENGHT_DATA_TRANSFERT
            i += LENGHT_DATA_TRANSFERT
        Loop
        Log.LogSynchroOnLine("Fin d'envoi des réservations sur l'espace numérique", False, MessageBoxIcon.Stop)

    End Sub

    ' Converts any object to byte array.
    Private Function ObjectToByteArray(ByRef obj As Object) As Byte()

        If obj Is Nothing Then Return Nothing

        Dim bf As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim ms As New System.IO.MemoryStream
        bf.Serialize(ms, obj)
        Return ms.ToArray()

    End Function

    ''' <summary>
    ''' Builds the host histories to upload (all of them when ToutSynchroniser is set), groups them
    ''' by establishment, and sends each group in batches of 100 with that establishment's own
    ''' credentials. When no histories exist, only each establishment's own data is sent. Every key
    ''' in the grouped histories must also exist in cfgEtab.DataEtab, or the dictionary lookup
    ''' throws.
    ''' </summary>
    Private Sub MettreAJourDateDernieresMiseAJour(ByVal lstHotes() As ServiceClient.ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I)

        If Log.ShowMessageSynchroOnLine Then fAvancement.AfficherProgress(True)
        Dim lstHotesHistorique() As ServiceClient.HOTE_HISTORIQUE = cfgHote.GetHoteHisto(lstHotes, Me.ToutSynchroniser)
        If Log.ShowMessageSynchroOnLine Then fAvancement.ValiderEtape(True, True)

        ' The total counts every history, while the processed count only grows by the size of each
        ' batch the server accepted.
        Me.RapportFinal.NbMiseAJourTotal = lstHotesHistorique.Length

        Dim DataEtab As Dictionary(Of Integer, ServiceClient.ETABLISSEMENT) = cfgEtab.DataEtab
        Dim HotesHistoList As Dictionary(Of Integer, List(Of ServiceClient.HOTE_HISTORIQUE)) = cfgHote.SplitHoteHistoList(lstHotesHistorique)

        If HotesHistoList.Keys.Count = 0 Then
            ' Mise à jour établissement seulement
            For Each EtabId As Integer In DataEtab.Keys
                Me.MettreAJourEtablissement(EtabId, DataEtab(EtabId))
            Next
        Else
            ' Mise à jour établissement avec historiques associés
            For Each EtabId As Integer In HotesHistoList.Keys
                Dim Etab As ServiceClient.ETABLISSEMENT = DataEtab(EtabId)
                Dim lstHotesHisto() As ServiceClient.HOTE_HISTORIQUE = HotesHistoList(EtabId).ToArray()

                If lstHotesHisto.Length > 0 Then

                    Dim NbOccurences As Integer = lstHotesHisto.Length
                    Dim Rest As Integer = NbOccurences
                    Dim cpt As Integer = 0

                    '
                    ' SOUCIS 56 : Synchronisation, affinage fonction du nombre d’hôtes à récupérer et à envoyer au serveur.
                    ' Ajout des éléments de progression dans la fenêtre d'envoi des données
                    '
                    Dim iTotal As Integer = CInt(Math.Ceiling(NbOccurences / LENGHT_DATA_TRANSFERT))
                    Dim iTraites As Integer = 0

                    '
                    ' Progression totale
                    '
                    With Me.progressArgs
                        .Cancel = False
                        .ProgressValue = 0
                    End With
                    OnProgress(Me, Me.progressArgs)

                    Do
                        NbOccurences = IIf(Rest >= LENGHT_DATA_TRANSFERT, LENGHT_DATA_TRANSFERT, lstHotesHisto.Length Mod LENGHT_DATA_TRANSFERT)
                        Dim lst(NbOccurences - 1) As ServiceClient.HOTE_HISTORIQUE

                        '
                        ' Progression totale
                        '
                        iTraites += 1
                        With Me.progressArgs
                            ' After the first of 3 batches this is 1 / 3 * 100, about 33; the last
                            ' batch reaches 100.
                            .ProgressValue = iTraites / iTotal * 100
                            .CurrentFile = String.Format("Envoi des données sur le site pour l'établissement {0} : {1}/{2}", Etab.EtabNom, iTraites, iTotal)
                        End With
                        OnProgress(Me, Me.progressArgs)

                        Array.Copy(lstHotesHisto, cpt, lst, 0, NbOccurences)
                        Dim result As ServiceClient.RESULTAT = client.MettreAJourDonnees(cfgEtab.GetLoginService(EtabId), cfgEtab.GetPwdService(EtabId), Etab, lst)
                        If result.Resultat Then
                            ' Log
                            For Each HoteHisto As ServiceClient.HOTE_HISTORIQUE In lst
                                Dim txtLog As String = HoteHisto.hote.HoteNom & " " & HoteHisto.hote.HotePrenom
                                txtLog &= "; " & HoteHisto.hote.HoteMode
                                txtLog &= "; Hote_Id " & HoteHisto.hote.HoteIdOrig
                                ' The amounts are stored in hundredths and logged with two
                                ' decimals, so 1234 is logged as 12.34.
                                If HoteHisto.hote.HoteSoldeCourant.HasValue Then txtLog &= "; soldeSelf " & (HoteHisto.hote.HoteSoldeCourant.Value / 100).ToString("0.00")
                                If HoteHisto.hote.HoteTotaleCreance.HasValue Then txtLog &= "; soldeCreance " & (HoteHisto.hote.HoteTotaleCreance.Value / 100).ToString("0.00")
                                Log.LogSynchroOnLine(txtLog, False, MessageBoxIcon.Stop)
                            Next

                            Me.RapportFinal.NbMiseAJourTraite += NbOccurences
                        Else
                            Log.LogSynchroOnLine(GetResult(result), True, MessageBoxIcon.Stop)
                            ErreurSynchro = True
                        End If

                        ' Met à jour les logins hôtes qui ont pu changer lors de l'enregistrement web des hôtes
                        cfgHote.UpdateHoteLogin(lstHotesHisto, result.HotesAvecErreurs)

                        If Rest <= LENGHT_DATA_TRANSFERT Then Exit Do
                        Rest -= LENGHT_DATA_TRANSFERT
                        cpt += LENGHT_DATA_TRANSFERT
                    Loop
                Else
                    ' Mise à jour établissement seulement
                    Me.MettreAJourEtablissement(EtabId, Etab)
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Inserts each payment locally. Payments inserted now and payments already present are both
    ''' acknowledged to the server with the current time as their integration date. Any other
    ''' outcome flags ErreurSynchro and is not acknowledged, so it is not confirmed to the server.
    ''' Acknowledgements are sent in batches of 100, and NbPaiementTraite counts only
    ''' acknowledgements in batches the server accepted.
    ''' </summary>
    Private Sub MettreAJourDateIntegrationPaiements(ByVal lstPaiements() As ServiceClient.PAIEMENT)

        Dim result As ConfigHote.EtatEncaissement
        Dim lst As New List(Of ServiceClient.ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime)
        Dim PaiElt As ServiceClient.ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime
        Dim NbOccurences, Rest, cpt, i As Integer
        Dim lst2() As ServiceClient.ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime

        Me.RapportFinal.NbPaiementTotal = lstPaiements.Length

        For Each paiement As ServiceClient.PAIEMENT In lstPaiements
            result = cfgHote.InsererEncaiss(paiement)
            If result = ConfigHote.EtatEncaissement.Valide OrElse result = ConfigHote.EtatEncaissement.DejaInsere Then
                PaiElt = New ServiceClient.ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime()
                PaiElt.Key = paiement.PaiementId
                PaiElt.Value = Date.Now
                lst.Add(PaiElt)
            Else
                ErreurSynchro = True
            End If
        Next

        If lst.Count > 0 Then

            NbOccurences = lst.Count
            Rest = NbOccurences
            cpt = 0
            i = 0

            Do
                NbOccurences = IIf(Rest >= LENGHT_DATA_TRANSFERT, LENGHT_DATA_TRANSFERT, lst.Count Mod LENGHT_DATA_TRANSFERT)

                ReDim lst2(NbOccurences - 1)
                ' The list is copied to an array on each pass, and then the current batch is
                ' sliced from that copy.
                Array.Copy(lst.ToArray(), cpt, lst2, 0, NbOccurences)
                Dim Resultat As ServiceClient.RESULTAT = client.MettreAJourDatesIntegrationPaiements2(cfgEtab.LoginService, cfgEtab.PwdService, lst2)
                If Not Resultat.Resultat Then
                    Log.LogSynchroOnLine(GetResult(Resultat), True, MessageBoxIcon.Stop)
                    ErreurSynchro = True
                Else
                    Me.RapportFinal.NbPaiementTraite += NbOccurences
                End If

                If Rest <= LENGHT_DATA_TRANSFERT Then Exit Do

                Rest -= LENGHT_DATA_TRANSFERT
                cpt += LENGHT_DATA_TRANSFERT
            Loop

        End If

    End Sub

    ''' <summary>
    ''' Queues for deactivation every server host that the local check (second argument False) does
    ''' not find. For any host with pending email changes, it applies those changes to the local
    ''' database. An exception from one host's email update is logged and the loop moves on to the
    ''' next host. All deactivations go out in a single call at the end.
    ''' </summary>
    Private Sub MettreAJourHotes(ByVal lstHotes() As ServiceClient.ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I)

        Dim lst As New List(Of Integer)
        Dim HoteIdOrig As Integer

        For Each Hote As ServiceClient.ArrayOfKeyValueOfintHOTE_DATEMAJEtgblx3IKeyValueOfintHOTE_DATEMAJEtgblx3I In lstHotes
            If cfgHote.HoteExists(Hote.Key, False) = False Then
                Log.LogSynchroOnLine("Desactive HoteId=" & Hote.Key, False, MessageBoxIcon.Stop)
                lst.Add(Hote.Key)
            End If

            Try
                If Hote.Value.OrigEmailNewEmail IsNot Nothing AndAlso Hote.Value.OrigEmailNewEmail.Length > 0 Then
                    HoteIdOrig = Hote.Key

                    ' La mise à jour des emails dans la base de l'espace numérique se fait maintenant depuis le serveur
                    Me.MettreAJourNouveauxEmails(Hote.Key, Hote.Value)
                End If
            Catch ex As Exception
                Log.LogSynchroOnLine("MettreAJourNouveauxEmails HoteId=" & Hote.Key & " " & ex.Message, False, MessageBoxIcon.Stop)
            End Try
        Next

        If lst.Count > 0 Then
            Me.DesactiverHotes(lst.ToArray())
        End If

    End Sub

    ''' <summary>
    ''' Each entry must have the form "old,new"; an entry that does not split into exactly two parts
    ''' is ignored. For the given host, the query rewrites only those of the three email columns
    ''' that equal the old address and leaves the others unchanged. The WHERE clause limits the
    ''' update to the host's information row when at least one column holds the old address. A
    ''' failed update is logged, and the remaining entries are still processed.
    ''' </summary>
    Private Sub MettreAJourNouveauxEmails(ByVal HoteIdOrig As Integer, ByVal HoteInfos As ServiceClient.HOTE_DATEMAJ)

        Dim infos() As String
        Dim OldEmail As String = ""
        Dim NewEmail As String = ""

        For Each EmailInfos As String In HoteInfos.OrigEmailNewEmail
            infos = EmailInfos.Split(",")
            If infos IsNot Nothing AndAlso infos.Length = 2 Then

                OldEmail = infos(0)
                NewEmail = infos(1)

                Dim req As String

                req = "UPDATE TSF_HoteInfos"
                req &= " SET hoteinfos_mail1 = "
                req &= " CASE hoteinfos_mail1 "
                req &= "     WHEN " & VELRELIA.Conversion.Convert.ToTxtBDD(OldEmail) & " THEN " & VELRELIA.Conversion.Convert.ToTxtBDD(NewEmail)
                req &= "     ELSE hoteinfos_mail1"
                req &= " END,"

                req &= " hoteinfos_mail2 = "
                req &= " CASE hoteinfos_mail2"
                req &= "     WHEN " & VELRELIA.Conversion.Convert.ToTxtBDD(OldEmail) & " THEN " & VELRELIA.Conversion.Convert.ToTxtBDD(NewEmail)
                req &= "     ELSE hoteinfos_mail2"
                req &= " END,"

                req &= " hoteinfos_mail2_bis = "
                req &= " CASE hoteinfos_mail2_bis"
                req &= "     WHEN " & VELRELIA.Conversion.Convert.ToTxtBDD(OldEmail) & " THEN " & VELRELIA.Conversion.Convert.ToTxtBDD(NewEmail)
                req &= "     ELSE hoteinfos_mail2_bis"
                req &= " END"

                ' UPDATE with a FROM join to TSF_Hote, so the row is reached through the host's
                ' HoteInfos_Id.
                req &= " FROM TSF_Hote"
                req &= " WHERE TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id"
                req &= " AND TSF_Hote.Hote_Id = " & HoteIdOrig
                req &= " AND (TSF_HoteInfos.hoteinfos_mail1 = " & VELRELIA.Conversion.Convert.ToTxtBDD(OldEmail)
                req &= "      OR TSF_HoteInfos.hoteinfos_mail2 = " & VELRELIA.Conversion.Convert.ToTxtBDD(OldEmail)
                req &= "      OR TSF_HoteInfos.hoteinfos_mail2_bis = " & VELRELIA.Conversion.Convert.ToTxtBDD(OldEmail)
                req &= " )"

                If Not [Global].Variables.BDD.ExecuteUpdate(req) Then
                    Log.LogSynchroOnLine([Global].Variables.BDD.ErrorMessage, False, MessageBoxIcon.Stop)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sends only the establishment record, using that establishment's own credentials, and logs
    ''' success or the server errors.
    ''' </summary>
    Private Sub MettreAJourEtablissement(ByVal EtabId As Integer, ByVal Etab As ServiceClient.ETABLISSEMENT)

        Dim result As ServiceClient.RESULTAT = client.MettreAJourDonneesEtablissement(cfgEtab.GetLoginService(EtabId), cfgEtab.GetPwdService(EtabId), Etab)
        If result.Resultat Then
            Dim txtLog As String = "Transfert des données de l'établissement '" & Etab.EtabNom & "' - OK"
            Log.LogSynchroOnLine(txtLog, False, MessageBoxIcon.Stop)
        Else
            Log.LogSynchroOnLine(GetResult(result), True, MessageBoxIcon.Stop)
            ErreurSynchro = True
        End If

    End Sub

    ''' <summary>
    ''' Unlike MettreAJourHotes, this calls HoteExists with True; hosts not found under that check
    ''' are deleted on the server rather than deactivated.
    ''' </summary>
    Private Sub SupprHote(ByVal lstHotes() As ServiceClient.ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime)

        Dim lst As New List(Of Integer)

        For Each Hote As ServiceClient.ArrayOfKeyValueOfintdateTimeKeyValueOfintdateTime In lstHotes
            If cfgHote.HoteExists(Hote.Key, True) = False Then
                lst.Add(Hote.Key)
            End If
        Next

        If lst.Count > 0 Then
            Me.SupprimerHotes(lst.ToArray())
        End If

    End Sub

    ''' <summary>
    ''' Asks the server to remove the account-creation requests that were handled locally. It
    ''' returns False on a server failure and, with no branch returning on a non-client PC, also
    ''' yields False there.
    ''' </summary>
    Private Function SupprimerCreationsCompte(ByVal lstCreationCompteId() As Integer) As Boolean

        If Environnement.Environnement.IsPcClient([Global].Variables.Proxy) Then
            Dim result As ServiceClient.RESULTAT = client.SupprimerCreationCompte(cfgEtab.LoginService, cfgEtab.PwdService, lstCreationCompteId)
            If Not result.Resultat Then
                Log.LogSynchroOnLine(GetResult(result), True, MessageBoxIcon.Stop)
                Return False
            Else
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Inserts each account request locally while reporting progress per request, then asks the
    ''' server to delete the successful ones. NbCreationCompteTraite is set only when that deletion
    ''' succeeds, so a failed deletion leaves it at zero and the report shows an error for the whole
    ''' batch.
    ''' </summary>
    Private Sub TraiterCreationCompte(ByVal lstCreations() As ServiceClient.CREATIONCOMPTE)
        Dim lst As New List(Of Integer)
        Dim cpt As Integer = 0

        With Me.progressArgs
            .Cancel = False
            .ProgressValue = 0
        End With
        OnProgress(Me, Me.progressArgs)

        Me.RapportFinal.NbCreationCompteTotal = lstCreations.Length
        For Each creation As ServiceClient.CREATIONCOMPTE In lstCreations
            cpt += 1
            With Me.progressArgs
                ' Example: the 2nd of 4 requests gives 2 / 4 * 100 = 50.
                .ProgressValue = cpt / lstCreations.Length * 100
                .CurrentFile = String.Format("Création de compte pour : {0} {1}", creation.HoteNom, creation.HotePrenom)
            End With

            OnProgress(Me, Me.progressArgs)

            If cfgHote.InsererCreationCompte(creation) Then
                lst.Add(creation.CreationCompte_Id)
            Else
                ErreurSynchro = True
            End If
        Next

        If lst.Count > 0 Then
            If Me.SupprimerCreationsCompte(lst.ToArray()) = False Then
                ErreurSynchro = True
            Else
                RapportFinal.NbCreationCompteTraite = lst.Count
            End If
        End If
    End Sub

#Region " IDisposable Support "
    ''' <summary>
    ''' Guards against disposing the client twice.
    ''' </summary>
    Private disposedValue As Boolean = False        ' Pour détecter les appels redondants

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The client is disposed only on an explicit Dispose call; after that, disposedValue makes
        ' any later call a no-op.
        If Not Me.disposedValue Then
            If disposing Then
                client.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' Ce code a été ajouté par Visual Basic pour permettre l'implémentation correcte de IDisposable.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ne modifiez pas ce code. Placez le code de nettoyage dans Dispose(ByVal disposing As Boolean).
        Dispose(True)
        ' Disposal has already run, so any finalizer has nothing left to do.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Overridable hook that raises the private Progress event with the shared arguments.
    ''' </summary>
    Protected Overridable Sub OnProgress(ByVal sender As Object, ByVal e As IO.ProgressEventArgs)
        RaiseEvent Progress(sender, e)
    End Sub

End Class
