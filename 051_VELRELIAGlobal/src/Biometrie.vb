Imports Infragistics.Win.UltraWinGrid

Imports DataClass.Data
Imports VELRELIA.Environnement.Environnement
Imports VELRELIA.Conversion.Convert
Imports Variables

''' <summary>
''' Wraps the hand-reader tool and the BIO_ tables. ErrorMessage is only ever assigned on failure
''' paths and is never cleared, so it is meaningful only right after a False or Nothing result.
''' </summary>
Public Class Biometrie

#Region "Propriétés privées"

    Private _ErrorMessage As String = ""
    ''' <summary> Port COM auquel est connecté le lecteur de biométrie </summary>
    Private _PortCom As Integer = 1
    ''' <summary> Valeur du QVA lors du dernier traitement d'images (valeur entre 0 et 255) </summary>
    Private _PicTransparent As Integer = 0

#End Region

#Region "Propriétés publiques (accesseurs)"

    ''' <summary> Message d'erreur </summary>
    Public ReadOnly Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
    End Property

    ''' <summary> Port COM auquel est connecté le lecteur de biométrie </summary>
    Public Property PortCom() As Integer
        Set(ByVal Value As Integer)
            _PortCom = Value
        End Set
        Get
            Return _PortCom
        End Get
    End Property

    ''' <summary> Valeur du QVA lors du dernier traitement d'images (valeur entre 0 et 255) </summary>
    Public Property PicTransparent() As Integer
        Set(ByVal Value As Integer)
            _PicTransparent = Value
        End Set
        Get
            Return _PicTransparent
        End Get
    End Property

#End Region



#Region "Constructeur"

    Public Sub New(ByVal iPortCom As Integer)
        ' Initialise le port COM
        _PortCom = iPortCom
    End Sub

#End Region

#Region " Méthode Biometrie_Bdd_PreparerFichierTousLesGabarits "
    ''' <summary>
    ''' Cette méthode retourne le chemin du fichier XML contenant tous les gabarits
    ''' </summary>
    Public Function Biometrie_Bdd_PreparerFichierTousLesGabarits(ByVal bRestauOrigine As Boolean, ByRef iNbMains As Integer) As String
        ' Returns Nothing on error with ErrorMessage set, "" when no template qualifies, otherwise
        ' the path. iNbMains is written only in the last case.
        Try
            ' On détermine le nom du fichier XML qui va contenir tous les gabarits
            Dim sFichierXml As String
            ' Initialisation de la requête
            Dim sSql As String = ""
            ' Pour préparer l'import par XML des mains dans la base de données, il faut créer un DataSet
            ' et le remplir avec les informations à stocker
            Dim dsMainsXml As New DataSet

            ' Selection des mains à transférer
            sSql = "  SELECT Gabarit_Num AS Main_Id, "

            ' With bRestauOrigine, the first version saved for each hand is sent instead of the
            ' current one.
            If bRestauOrigine Then
                sSql = sSql & "        Gabarit_Valeurs_Origine AS Main_Detail, "
            Else
                sSql = sSql & "        Gabarit_Valeurs AS Main_Detail, "

            End If

            sSql = sSql & "        Gabarit_SeuilRejet AS Main_Rejet, "
            sSql = sSql & "        Gabarit_Droits AS Main_Authorite, "
            sSql = sSql & "        Gabarit_TimeZone AS Main_TimeZone "
            sSql = sSql & " FROM BIO_Gabarit "
            sSql = sSql & "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Carte = BIO_Gabarit.Gabarit_Num "
            sSql = sSql & "   LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
            ' Hosts without a division are kept, and hosts whose division is marked outgoing are
            ' left out. A template whose number matches no host card never appears.
            sSql = sSql & " WHERE (TSF_Hote.Division_Id IS Null OR TSF_Division.Division_Sortante = False) "

            ' Lancement de la requête
            If Not BDD.ExecuteSelect(sSql, "TSBiometrie", dsMainsXml) Then
                _ErrorMessage = BDD.ErrorMessage
                Return Nothing
            Else
                ' On teste si la recherche a retourné un quelconque résultat
                If dsMainsXml.Tables("TSBiometrie").Rows.Count = 0 Then ' Pas de lignes trouvées
                    Return ""
                End If
            End If

            ' Construction du nom de fichier XML qui va contenir tous les gabarits
            sFichierXml = System.IO.Path.Combine(System.IO.Path.GetTempPath, "Gabarits_tous_les_presents.xml")

            ' On supprime le fichier XML s'il existe déjà
            If System.IO.File.Exists(sFichierXml) Then System.IO.File.Delete(sFichierXml)

            ' Export des données par XML
            dsMainsXml.WriteXml(sFichierXml)
            iNbMains = dsMainsXml.Tables("TSBiometrie").Rows.Count

            Return sFichierXml

        Catch ex As Exception
            _ErrorMessage = ex.Message
            Return Nothing
        End Try
    End Function
#End Region


#Region " Méthode Biometrie_Sauvegarder "
    ''' <summary>
    ''' Saves one reader's templates into a time-stamped XML file in sBioSvgRepertoire, then records
    ''' them in the database. sLecteurATraiter must hold an integer PIC address; CInt throws
    ''' otherwise, and that exception is not caught here.
    ''' </summary>
    Public Function Biometrie_Sauvegarder(ByVal sLecteurATraiter As String, _
                                          ByVal iNumBorne As Integer, _
                                          ByVal sBioSvgRepertoire As String) As Boolean
        ' On vérifie si la sauvegarde des gabarits a été demandée
        ' Si c'est le cas, on vérifie s'il a été correctement sauvegardé (c.-à-d.
        ' s'il y a un fichier XML correct).
        Dim sNomFichier As String = Now.ToString("yyyy-MM-dd HH") & "h" & Now.ToString("mm") & "m" & Now.ToString("ss") & "s svg_lecteur " & sLecteurATraiter.Trim & ".xml"

        If Not Exec_SauvegarderBiometrie(CInt(sLecteurATraiter.Trim), System.IO.Path.Combine(sBioSvgRepertoire, sNomFichier)) Then
            _ErrorMessage = "Erreur lors de la sauvegarde des mains sur" & vbCrLf & "le lecteur d'adresse PIC n°" & sLecteurATraiter.Trim
            Return False
        End If

        ' If the tool exits with 0 but writes no file, the method still returns True without
        ' touching the database.
        If System.IO.File.Exists(System.IO.Path.Combine(sBioSvgRepertoire, sNomFichier)) Then
            ' Lecture du fichier XML contenant les gabarits
            Dim dsXml As New DataSet
            dsXml.ReadXml(System.IO.Path.Combine(sBioSvgRepertoire, sNomFichier))

            ' The time is read from the database rather than the local clock, so it compares with
            ' the now() values this class writes into Gabarit_Date_Heure_Svg.
            Dim datSvg As Date = Data.GetDateHeureDePostgre()
            Dim iLecteur_Id As Integer = -1
            ' With iNumBorne <= 0 no reader row is used. Unknown templates are inserted with
            ' Lecteur_LastSvg Null, existing ones are not refreshed, and no save date is recorded.
            If iNumBorne > 0 Then
                Dim sIp As String = VELRELIA.Environnement.Environnement.GetIpAdresse
                iLecteur_Id = Biometrie_Bdd_GetLecteurId(sIp, CInt(sLecteurATraiter), iNumBorne)
                If iLecteur_Id = -1 Then
                    Return False
                End If
            End If

            ' Ajout en base des gabarits inconnus
            If Not Biometrie_Bdd_AjouterGabaritsInconnus(iLecteur_Id, dsXml, datSvg) Then
                Return False
            End If

            If iNumBorne > 0 Then
                ' Actualisation des gabarits
                If Not Biometrie_Bdd_ActualiserGabarits(iLecteur_Id, iNumBorne, dsXml, datSvg) Then
                    Return False
                End If

                ' Mise à jour de la date de sauvegarde pour le lecteur
                Dim sSql As String = "UPDATE BIO_Lecteur SET "
                ' The reader's save date is written last. A failure above leaves the previous
                ' date, so the next save looks again at the same journal window.
                sSql = sSql & " Lecteur_Date_Heure_Svg = " & ToDateBDD(datSvg)
                sSql = sSql & " WHERE Lecteur_Id = " & iLecteur_Id
                If Not BDD.ExecuteUpdate(sSql) Then
                    _ErrorMessage = BDD.ErrorMessage
                    Return False
                End If
            End If
        End If

        Return True
    End Function
#End Region
    '| Méthode Biometrie_Propager                                                    |
    '| ------------------------------------------------------------------------------|
    '| Cette méthode propage les gabarits   vers un lecteur de biométrique           |
    '| cf privé Biometrie_Bdd_PreparerFichierGabaritsATransferer.              |
    ' vers une table TSF_Hote sur un lecteur biométrique
    '
    ' Algo incrémental : On ne propage sur le lecteur que les gabarits : dont la date de svg en base est postérieure à la date de propag sur ce lecteur
    '
    Public Function Biometrie_Propager(ByVal sLecteurATraiter As String, _
                                       ByVal iNumBorne As Integer, _
                                       ByVal bQueCellesSansLecteurLastSvg As Boolean) As Boolean
        ' cette date d'execution sera conservée dans la BDD, dans BIO_Lecteur.Lecteur_Date_Heure_Restau
        Dim dateExec As Date = Data.GetDateHeureDePostgre()

        ' dateExec was read before the template file is built. A template saved while the transfer
        ' runs therefore gets a later save date than the recorded restore date and is sent again
        ' on the next call.
        Dim iLecteur_Id As Integer
        Dim sIp As String = VELRELIA.Environnement.Environnement.GetIpAdresse

        iLecteur_Id = Biometrie_Bdd_GetLecteurId(sIp, CInt(sLecteurATraiter), iNumBorne)

        If iLecteur_Id = -1 Then
            Return False
        End If

        ' Nothing means an error. "" means there is nothing to send, yet the restore date is still
        ' advanced below.
        Dim sFichierXmlATransferer As String = _
            Biometrie_Bdd_PreparerFichierGabaritsATransferer(iLecteur_Id, bQueCellesSansLecteurLastSvg)

        If sFichierXmlATransferer Is Nothing Then
            Return False
        End If

        ' On teste si le fichier des mains à transférer a été correctement créé, puis on propage les mains
        If sFichierXmlATransferer.Length > 0 Then
            If System.IO.File.Exists(sFichierXmlATransferer) Then
                If Not Exec_PropagerMainsBiometrie(CInt(sLecteurATraiter.Trim), sFichierXmlATransferer) Then
                    _ErrorMessage = "Erreur lors de la propagation des mains à" & vbCrLf & "mettre à jour sur le lecteur PIC n°" & sLecteurATraiter.Trim & "."
                    Return False
                End If
            End If
        End If

        Dim sSql As String = "UPDATE BIO_Lecteur SET "
        sSql = sSql & " Lecteur_Date_Heure_Restau = " & ToDateBDD(dateExec)
        sSql = sSql & " WHERE Lecteur_Id = " & iLecteur_Id
        If Not BDD.ExecuteUpdate(sSql) Then
            _ErrorMessage = BDD.ErrorMessage
            Return False
        End If

        Return True
    End Function

#Region " Méthode Biometrie_EnrollerMain"
    ''' <summary>
    ''' With iNumBorne &lt;= 0 the template is stored with Lecteur_LastSvg Null.
    ''' </summary>
    Public Function Biometrie_EnrollerMain(ByVal sLecteurATraiter As String, _
                                          ByVal iNumBorne As Integer, _
                                          ByVal iMain As Integer) As Boolean
        Dim iLecteur_Id As Integer = -1
        If iNumBorne > 0 Then
            Dim sIp As String = VELRELIA.Environnement.Environnement.GetIpAdresse
            iLecteur_Id = Biometrie_Bdd_GetLecteurId(sIp, CInt(sLecteurATraiter), iNumBorne)
            If iLecteur_Id = -1 Then
                Return False
            End If
        End If

        ' Any file left by an earlier enrollment is deleted first so it cannot be read as the
        ' result of this one. A failed delete is ignored.
        Dim sNomFichier As String = System.IO.Path.Combine(System.IO.Path.GetTempPath, "LastEnroll_" & sLecteurATraiter.Trim & ".xml")
        Try
            If System.IO.File.Exists(sNomFichier) Then
                System.IO.File.Delete(sNomFichier)
            End If
        Catch ex As Exception

        End Try

        If Not Exec_EnrollerMainBiometrie(CInt(sLecteurATraiter.Trim), iMain) Then
            _ErrorMessage = "Erreur lors de l'enrôlement de la main n°" & iMain & vbCrLf & "sur le lecteur PIC n°" & sLecteurATraiter.Trim & "."
            Return False
        End If

        ' No file after a successful run ends in False.
        If System.IO.File.Exists(sNomFichier) Then
            ' Lecture du fichier XML contenant les gabarits
            Dim dsXml As New DataSet
            dsXml.ReadXml(sNomFichier)

            Dim datSvg As Date = Data.GetDateHeureDePostgre()

            ' Ajout en base des gabarits inconnus
            Dim dsGabarits As New DataSet
            If Not BDD.ExecuteSelect("SELECT Gabarit_Num FROM BIO_Gabarit", "Gabarits", dsGabarits) Then
                _ErrorMessage = BDD.ErrorMessage
                Return False
            End If
            Try
                ' The file is removed before the database is written, so a later failure cannot be
                ' retried from it.
                System.IO.File.Delete(sNomFichier)
            Catch ex As Exception

            End Try

            Dim drsExistantes() As DataRow = Nothing
            ' Succeeds only when the file holds exactly one hand whose number is iMain. Any other
            ' content returns False even though the tool reported success.
            If dsXml.Tables(0).Rows.Count = 1 AndAlso dsXml.Tables(0).Rows(0)("Main_Id") = iMain Then
                With dsXml.Tables(0).Rows(0)
                    drsExistantes = dsGabarits.Tables("Gabarits").Select("Gabarit_Num = " & .Item("Main_Id"))
                    If drsExistantes.Length = 0 Then
                        If Not Biometrie_Bdd_InsertGabarit(CInt(.Item("Main_Id")), CStr(.Item("Main_Detail")), CInt(.Item("Main_Rejet")), CInt(.Item("Main_Authorite")), CInt(.Item("Main_TimeZone")), datSvg, iLecteur_Id) Then
                            Return False
                        End If
                    Else
                        If Not Biometrie_Bdd_UpdateGabarit(CInt(.Item("Main_Id")), CStr(.Item("Main_Detail")), CInt(.Item("Main_Rejet")), CInt(.Item("Main_Authorite")), CInt(.Item("Main_TimeZone")), datSvg, iLecteur_Id) Then
                            Return False
                        End If
                    End If
                End With
                Return True
            End If
        End If
        Return False
    End Function
#End Region

#Region "Méthode Biometrie_Restaurer"

    ''' <summary>
    ''' Sends the whole given file to the reader, then records the restore date. Nothing returns
    ''' False; "" sends nothing but still records the date. The reader row is looked up or created,
    ''' and UseBiometrie set, before the Nothing check.
    ''' </summary>
    Public Function Biometrie_Restaurer(ByVal sLecteurATraiter As String, _
                                        ByVal iNumBorne As Integer, _
                                        ByVal sFichierTousLesGabarits As String) As Boolean

        ' cette date d'execution sera conservée dans la BDD, dans BIO_Lecteur.Lecteur_Date_Heure_Restau
        Dim dateExec As Date = Data.GetDateHeureDePostgre()

        Dim iLecteur_Id As Integer
        Dim sIp As String = VELRELIA.Environnement.Environnement.GetIpAdresse

        iLecteur_Id = Biometrie_Bdd_GetLecteurId(sIp, CInt(sLecteurATraiter), iNumBorne)


        If iLecteur_Id = -1 Then
            Return False
        End If

        If sFichierTousLesGabarits Is Nothing Then
            Return False
        End If

        ' On teste si le fichier des mains à restaurer a été correctement créé, puis on restaure les mains
        If sFichierTousLesGabarits.Length > 0 Then
            If System.IO.File.Exists(sFichierTousLesGabarits) Then
                If Not Exec_RestaurerMainsBiometrie(CInt(sLecteurATraiter.Trim), sFichierTousLesGabarits) Then
                    _ErrorMessage = "Erreur lors de la restauration des mains " & vbCrLf & "sur le lecteur PIC n°" & sLecteurATraiter.Trim & "."
                    Return False
                End If
            End If
        End If

        Dim sSql As String = "UPDATE BIO_Lecteur SET "
        sSql = sSql & " Lecteur_Date_Heure_Restau = " & ToDateBDD(dateExec)
        sSql = sSql & " WHERE Lecteur_Id = " & iLecteur_Id
        If Not BDD.ExecuteUpdate(sSql) Then
            _ErrorMessage = BDD.ErrorMessage
            Return False
        End If

        Return True

    End Function

#End Region

#Region "Méthode Exec_CalibrerBiometrie"
    ''' <summary>
    ''' Runs the tool with -cal on the reader at address iPIC through the current PortCom.
    ''' </summary>
    Public Function Exec_CalibrerBiometrie(ByVal iPIC As Integer) As Boolean
        Dim bRes As Boolean = False

        Try
            Dim startDate As Date
            Dim monProcessus As Process
            Dim sApplicationName As String

            sApplicationName = AppDir & "\BIN\TSBiometrie.exe"

            ' Création du processus pour le lancement manuel
            monProcessus = System.Diagnostics.Process.Start(sApplicationName, " -com " & _PortCom & " -pic " & iPIC & " -cal")

            ' Attente de la fin de l'exécution de l'application designée en ligne de commande et qui est déjà en cours d'exécution
            startDate = Now
            ' Polls for up to 120000 ms (2 minutes) while pumping Windows messages so the form
            ' stays responsive; UI handlers can run during the wait. On timeout the process is
            ' killed and the result is False.
            Do While (Now - startDate).TotalMilliseconds < 120000
                Application.DoEvents()
                If monProcessus.HasExited Then
                    Exit Do
                End If
            Loop
            If Not monProcessus.HasExited Then
                monProcessus.Kill()
                bRes = False
            Else
                ' Success means the tool exited with code 0. Any exception, including a missing
                ' executable, leaves False.
                bRes = monProcessus.ExitCode = 0
            End If

        Catch ex As Exception

        End Try
        ' The 2-second pause runs on every path, success or failure.
        System.Threading.Thread.Sleep(2000)
        Return bRes

    End Function
#End Region

#Region "Méthode Exec_ModifierSeuilBiometrie"
    ''' <summary>
    ''' Same pattern with -seuil. iSeuil is passed exactly as given.
    ''' </summary>
    Public Function Exec_ModifierSeuilBiometrie(ByVal iPIC As Integer, ByVal iSeuil As Integer) As Boolean
        Dim bRes As Boolean = False

        Try
            Dim startDate As Date
            Dim monProcessus As Process
            Dim sApplicationName As String

            sApplicationName = AppDir & "\BIN\TSBiometrie.exe"

            ' Création du processus pour le lancement manuel
            monProcessus = System.Diagnostics.Process.Start(sApplicationName, " -com " & _PortCom & " -pic " & iPIC & " -seuil " & iSeuil)

            ' Attente de la fin de l'exécution de l'application designée en ligne de commande et qui est déjà en cours d'exécution
            startDate = Now
            Do While (Now - startDate).TotalMilliseconds < 120000
                Application.DoEvents()
                If monProcessus.HasExited Then
                    Exit Do
                End If
            Loop
            If Not monProcessus.HasExited Then
                monProcessus.Kill()
                bRes = False
            Else
                bRes = monProcessus.ExitCode = 0
            End If

        Catch ex As Exception

        End Try
        System.Threading.Thread.Sleep(2000)
        Return bRes

    End Function
#End Region

#Region "Méthode Exec_DebloquerBiometrie"

    ''' <summary>
    ''' Same pattern with -dblc.
    ''' </summary>
    Public Function Exec_DebloquerBiometrie(ByVal iPIC As Integer) As Boolean
        Dim bRes As Boolean = False

        Try
            Dim startDate As Date
            Dim monProcessus As Process
            Dim sApplicationName As String

            sApplicationName = AppDir & "\BIN\TSBiometrie.exe"

            ' Création du processus pour le lancement manuel
            monProcessus = System.Diagnostics.Process.Start(sApplicationName, " -com " & _PortCom & " -pic " & iPIC & " -dblc")

            ' Attente de la fin de l'exécution de l'application designée en ligne de commande et qui est déjà en cours d'exécution
            startDate = Now
            Do While (Now - startDate).TotalMilliseconds < 120000
                Application.DoEvents()
                If monProcessus.HasExited Then
                    Exit Do
                End If
            Loop
            If Not monProcessus.HasExited Then
                monProcessus.Kill()
                bRes = False
            Else
                bRes = monProcessus.ExitCode = 0
            End If

        Catch ex As Exception

        End Try
        System.Threading.Thread.Sleep(2000)
        Return bRes

    End Function
#End Region


#Region "Méthode MajNumeroCarte"
    ''' <summary>
    ''' When a host's card number changes, its template follows it. An unknown host, an old number
    ''' of 0, or an unchanged number leaves everything as is and returns True.
    ''' </summary>
    Public Shared Function MajNumeroCarte(ByVal Hote_Id As Integer, ByVal iNewNumCarte As Integer) As Boolean
        Dim dsDonnees As New DataSet

        Dim sSql As String = "  SELECT Hote_Carte "
        sSql = sSql & " FROM TSF_Hote "
        sSql = sSql & " WHERE Hote_Id = " & Hote_Id
        If Not BDD.ExecuteSelect(sSql, "Hote", dsDonnees) Then
            Return False
        End If

        If dsDonnees.Tables("Hote").Rows.Count > 0 Then
            Dim iOldNumCarte As Integer = CInt(dsDonnees.Tables("Hote").Rows(0).Item("Hote_Carte"))
            If iOldNumCarte <> 0 Then
                ' Removing the card deletes the host's template.
                If iNewNumCarte = 0 Then
                    sSql = "  DELETE FROM BIO_Gabarit "
                    sSql = sSql & " WHERE Gabarit_Num = " & iOldNumCarte
                    If Not BDD.ExecuteDelete(sSql) Then
                        Return False
                    End If

                Else
                    If iOldNumCarte <> iNewNumCarte Then
                        ' Any template already on the new number is deleted first, so after
                        ' renumbering only the host's template carries it.
                        sSql = "  DELETE FROM BIO_Gabarit "
                        sSql = sSql & " WHERE Gabarit_Num = " & iNewNumCarte
                        If Not BDD.ExecuteDelete(sSql) Then
                            Return False
                        End If


                        sSql = "  UPDATE BIO_Gabarit "
                        sSql = sSql & " SET "
                        sSql = sSql & "   Gabarit_Num = " & iNewNumCarte & ","
                        ' now() and a Null Lecteur_LastSvg make the renumbered template newer than
                        ' every reader's restore date, so the next propagation sends it to all
                        ' readers.
                        sSql = sSql & "   Gabarit_Date_Heure_Svg = now(),"
                        sSql = sSql & "   Lecteur_LastSvg = Null "
                        sSql = sSql & " WHERE Gabarit_Num = " & iOldNumCarte
                        If Not BDD.ExecuteUpdate(sSql) Then
                            Return False
                        End If
                    End If
                End If
            End If
        End If

        Return True

    End Function
#End Region

#Region "Méthode NettoyerMainsPlusAttribuees"
    Public Shared Function NettoyerMainsPlusAttribuees() As Boolean

        Dim sSql As String = "  DELETE FROM BIO_Gabarit "
        ' The Hote_Carte <> 0 filter also drops Null cards. A single Null in the NOT IN list would
        ' make the condition unknown for every row and delete nothing. Templates numbered 0 are
        ' always deleted, since 0 is excluded from the list.
        sSql = sSql & " WHERE Gabarit_Num NOT IN (SELECT Hote_Carte FROM TSF_Hote WHERE Hote_Carte <> 0)"
        If Not BDD.ExecuteDelete(sSql) Then
            Return False
        End If

        Return True

    End Function
#End Region

#Region "Méthode ModifierSeuilRejetIndividuel"
    Public Shared Function ModifierSeuilRejetIndividuel(ByVal iNumGabarit As Integer, ByVal iSeuilRejet As Integer) As Boolean
        Dim sSql As String = " UPDATE BIO_Gabarit "
        sSql = sSql & " SET "
        sSql = sSql & "   Gabarit_SeuilRejet = " & iSeuilRejet & ","
        ' Same rule as renumbering: the changed threshold reaches every reader at the next
        ' propagation.
        sSql = sSql & "   Gabarit_Date_Heure_Svg = now(),"
        sSql = sSql & "   Lecteur_LastSvg = Null "
        sSql = sSql & " WHERE Gabarit_Num = " & iNumGabarit
        If Not BDD.ExecuteUpdate(sSql) Then
            Return False
        End If

        Return True

    End Function
#End Region

#Region "Méthode privée Biometrie_Bdd_GetLecteurId"

    ''' <summary>
    ''' Returns the reader row for this IP, PIC and borne, creating it when missing. It returns -1
    ''' on any failure with ErrorMessage set. Every call also sets the UseBiometrie parameter to
    ''' True.
    ''' </summary>
    Private Function Biometrie_Bdd_GetLecteurId(ByVal sIp As String, ByVal iPic As Integer, ByVal iBorne As Integer) As Integer
        Dim iLecteur_Id As Integer = -1
        Dim sSql As String

        Try

            ' Initialisation du dataset
            Dim dsLecteur As New DataSet
            'Mise à jour de UseBiometrie dans ZZZ_Parametre
            sSql = "  UPDATE ZZZ_Parametre SET "
            sSql = sSql & "   Parametre_Valeur = 'True' "
            sSql = sSql & " WHERE Parametre_Nom = 'UseBiometrie' "
            ' Lancement de la requête
            If Not BDD.ExecuteUpdate(sSql) Then
                _ErrorMessage = BDD.ErrorMessage
                Return -1
            End If

            sSql = "  SELECT Lecteur_Id "
            sSql = sSql & " FROM BIO_Lecteur "
            sSql = sSql & " WHERE Lecteur_Ip = " & ToTxtBDD(sIp)
            sSql = sSql & "   AND Lecteur_Pic = " & iPic
            sSql = sSql & "   AND Lecteur_Borne = " & iBorne
            ' Lancement de la requête
            If Not BDD.ExecuteSelect(sSql, "Lecteur", dsLecteur) Then
                _ErrorMessage = BDD.ErrorMessage
                Return -1
            End If

            If dsLecteur.Tables("Lecteur").Rows.Count > 0 Then
                ' Lecteur trouvé en base de données      
                iLecteur_Id = CInt(dsLecteur.Tables("Lecteur").Rows(0).Item("Lecteur_Id"))
            Else
                ' Lecteur inconnu
                Dim dsTemp As New DataSet
                ' The id is taken from NextId before the insert, so the value returned is the one
                ' written.
                If Not BDD.ExecuteStoredProcedure("SELECT NextId('BIO_Lecteur')", dsTemp) Then
                    _ErrorMessage = BDD.ErrorMessage
                    Return -1
                End If

                ' Récupération du nouvel identifiant
                iLecteur_Id = CInt(dsTemp.Tables(0).Rows(0).Item(0))

                ' Création du nouveau lecteur
                sSql = " INSERT INTO BIO_Lecteur "
                sSql = sSql & " (Lecteur_Id, Lecteur_Ip, Lecteur_Pic, Lecteur_Borne, Lecteur_Lib, Lecteur_Date_Heure_Svg, Lecteur_Date_Heure_Restau) "
                sSql = sSql & " VALUES ( "
                sSql = sSql & iLecteur_Id & ","
                sSql = sSql & ToTxtBDD(sIp) & ","
                sSql = sSql & iPic & ","
                sSql = sSql & iBorne & ","
                sSql = sSql & " 'Lecteur de biométrie',"
                ' Both dates start Null. The first propagation therefore sends every template, and
                ' the first save scans the journal from the fallback timestamp.
                sSql = sSql & "Null,"
                sSql = sSql & "Null)"
                If Not BDD.ExecuteInsert(sSql) Then
                    _ErrorMessage = BDD.ErrorMessage
                    Return -1
                End If

            End If

            Return iLecteur_Id

        Catch ex As Exception
            _ErrorMessage = ex.Message
        End Try

        Return -1

    End Function

#End Region

#Region "Méthode privée Biometrie_Bdd_AjouterGabaritsInconnus"

    ''' <summary>
    ''' Inserts the templates from the reader file that the database lacks; known ones are left
    ''' unchanged here. The file must have produced at least one table, because Tables(0) throws
    ''' otherwise.
    ''' </summary>
    Private Function Biometrie_Bdd_AjouterGabaritsInconnus(ByVal iLecteurId As Integer, ByVal dsMainsXml As DataSet, ByVal dateSvg As Date) As Boolean

        ' Récupération des gabarits connus
        Dim dsGabarits As New DataSet
        ' Known numbers are loaded once and matched in memory for each file row.
        If Not BDD.ExecuteSelect("SELECT Gabarit_Num FROM BIO_Gabarit", "Gabarits", dsGabarits) Then
            _ErrorMessage = BDD.ErrorMessage
            Return False
        End If

        Dim drsExistantes() As DataRow = Nothing
        Dim sSql As String
        With dsMainsXml.Tables(0)
            For Each row As DataRow In .Rows
                drsExistantes = dsGabarits.Tables("Gabarits").Select("Gabarit_Num = " & row.Item("Main_Id"))
                If drsExistantes.Length = 0 Then
                    If Not Biometrie_Bdd_InsertGabarit(CInt(row.Item("Main_Id")), CStr(row.Item("Main_Detail")), CInt(row.Item("Main_Rejet")), CInt(row.Item("Main_Authorite")), CInt(row.Item("Main_TimeZone")), dateSvg, iLecteurId) Then
                        Return False
                    End If
                End If
            Next
        End With

        'Les gabarits dont la date de sauvegarde est antérieure au 2002-01-01
        'prennent la date de sauvegarde courante
        sSql = " UPDATE BIO_Gabarit "
        sSql = sSql & " SET "
        sSql = sSql & "   Gabarit_Date_Heure_Svg = " & ToDateBDD(dateSvg)
        ' This applies to the whole table, not only to this file's rows. Such rows then count as
        ' newer than every reader's restore date.
        sSql = sSql & " WHERE Gabarit_Date_Heure_Svg < '2002-01-01' "
        If Not BDD.ExecuteUpdate(sSql) Then
            _ErrorMessage = BDD.ErrorMessage
            Return False
        End If

        Return True
    End Function

#End Region

#Region "Méthode privée Biometrie_Bdd_ActualiserGabarits"

    ''' <summary>
    ''' On met à jour les gabarits dont le dernier passage par la borne iBorne, avec le lecteur non identifié ou non-iLecteurId, est postérieur à la dernière sauvegarde
    ''' </summary>
    ''' <param name="iLecteurId">Identifiant du lecteur en base de données BIO_Lecteur.Lecteur_Id</param>
    ''' <param name="iNumBorne">Identifiant de la borne en base de données TPA_Borne.Borne_Id</param>
    Private Function Biometrie_Bdd_ActualiserGabarits(ByVal iLecteurId As Integer, ByVal iNumBorne As Integer, ByVal dsMainsXml As DataSet, ByVal dateSvg As Date) As Boolean
        ' Overwrites database templates with the reader's values only where this borne saw the
        ' host's latest clean passage since the last save of both the reader and the template.
        Dim sSql As String = ""
        Dim dsDonnees As New DataSet

        Dim iCodeAnoRejetEmpCarte As Integer = &H1000
        Dim iCodeAnoRejetBiometrie As Integer = &H2000

        sSql = "  SELECT JournalResto_Borne, Gabarit_Num, Journal_Date_Heure_Action "
        sSql = sSql & " FROM TSC_Journal "
        sSql = sSql & "	INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        sSql = sSql & "	INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sSql = sSql & "   INNER JOIN BIO_Gabarit ON BIO_Gabarit.Gabarit_Num = TSF_Hote.Hote_Carte "
        sSql = sSql & " WHERE Hote_Carte IS NOT NULL "
        sSql = sSql & "   AND Hote_Carte > 0 "
        sSql = sSql & "   AND JournalResto_Borne IS NOT NULL "
        ' On ne sélectionne que les lignes de gabarit qui ont été modifiées depuis les derniers passages de cette borne
        ' afin d'éviter de modifier les valeurs d'un gabarit déjà actualisé par une borne mais pas encore sauvegardé dans la BdD
        sSql = sSql & "   AND Journal_Date_Heure_Action > Gabarit_Date_Heure_Svg "
        ' Keeps only each host's latest qualifying passage, and the outer row tells at which borne
        ' it happened. For example, a host passes borne 2 at 12:05 and borne 3 at 12:10, both
        ' after the template's last save. Only the borne 3 row is kept, so only a save from borne
        ' 3 overwrites that template.
        sSql = sSql & "   AND (TSC_Journal.Hote_Id, Journal_Date_Heure_Action) IN "
        sSql = sSql & "    ( "
        sSql = sSql & "     SELECT TSC_Journal.Hote_Id, MAX(Journal_Date_Heure_Action) AS DernierPassage "
        sSql = sSql & "     FROM TSC_Journal "
        sSql = sSql & "	    INNER JOIN TSC_JournalResto ON TSC_Journal.Journal_Id = TSC_JournalResto.Journal_Id "
        sSql = sSql & "	    INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sSql = sSql & "       INNER JOIN BIO_Gabarit ON BIO_Gabarit.Gabarit_Num = TSF_Hote.Hote_Carte "
        sSql = sSql & "     WHERE TSC_Journal.Journal_Passage_Ok "
        sSql = sSql & "	    AND TSC_Journal.Journal_Acte = " & Journal_Acte.Acte_Restauration_Ok
        ' A passage flagged with either anomaly bit is ignored, and a Null anomaly field counts as
        ' no anomaly. The two masks are tested separately, so a value carrying only one of the
        ' bits still excludes the passage.
        sSql = sSql & "       AND ((Journal_Anomalie & " & iCodeAnoRejetEmpCarte.ToString() & ") = 0 OR Journal_Anomalie IS NULL) "
        sSql = sSql & "       AND ((Journal_Anomalie & " & iCodeAnoRejetBiometrie.ToString() & ") = 0 OR Journal_Anomalie IS NULL) "
        ' Passages count only from this reader's last save onward. A reader with no row or a Null
        ' save date falls back to the fixed floor timestamp, so its whole journal is considered.
        sSql = sSql & "       AND TSC_Journal.Journal_Date_Heure_Action >= COALESCE((SELECT Lecteur_Date_Heure_Svg FROM BIO_Lecteur WHERE Lecteur_Id = " & iLecteurId & "), '2000-01-01 00:00:00'::timestamp) "
        sSql = sSql & "       AND TSC_Journal.Journal_Date_Heure_Action > BIO_Gabarit.Gabarit_Date_Heure_Svg "
        sSql = sSql & "     GROUP BY TSC_Journal.Hote_Id "
        sSql = sSql & "    ) "

        ' Lancement de la requête
        If Not BDD.ExecuteSelect(sSql, "DerniersPassages", dsDonnees) Then
            _ErrorMessage = BDD.ErrorMessage
            Return False
        End If

        Dim drsExistantes() As DataRow = Nothing

        ' On teste si la recherche a retourné un quelconque résultat
        drsExistantes = dsDonnees.Tables("DerniersPassages").Select("JournalResto_Borne = " & iNumBorne)
        If drsExistantes.Length > 0 Then
            With dsMainsXml.Tables(0)
                For Each row As DataRow In .Rows
                    Try
                        ' Only templates present both in the reader file and among the kept
                        ' passages are overwritten. Templates missing from the file keep their
                        ' database values.
                        drsExistantes = dsDonnees.Tables("DerniersPassages").Select("JournalResto_Borne = " & iNumBorne & " AND Gabarit_Num = " & row.Item("Main_Id"))
                        If drsExistantes.Length > 0 Then
                            If Not Biometrie_Bdd_UpdateGabarit(CInt(row.Item("Main_Id")), CStr(row.Item("Main_Detail")), CInt(row.Item("Main_Rejet")), CInt(row.Item("Main_Authorite")), CInt(row.Item("Main_TimeZone")), dateSvg, iLecteurId) Then
                                Return False
                            End If
                        End If
                    Catch ex As Exception
                        _ErrorMessage = "Erreur dans 'Biometrie_Bdd_ActualiserGabarits'." & vbCrLf & ex.Message
                        Return False
                    End Try
                Next
            End With
        End If

        Return True

    End Function

#End Region

#Region "Méthode privée Biometrie_Bdd_PreparerFichierGabaritsATransferer"
    ''' <summary>
    ''' Cette méthode privée retourne le chemin du fichier XML contenant les gabarits à propager vers un lecteur précis de biométrie
    ''' </summary>
    ''' <returns>Chemin du fichier XML des gabarits; "" si pas de gabarits à envoyer; null si erreur</returns>
    Private Function Biometrie_Bdd_PreparerFichierGabaritsATransferer(ByVal iLecteurId As Integer, ByVal bQueCellesSansLecteurLastSvg As Boolean) As String
        ' Returns Nothing on error with ErrorMessage set, "" when no template qualifies, otherwise
        ' the path. The file name depends only on the reader id, so each call replaces that
        ' reader's previous file.
        Try
            ' On détermine le nom du fichier XML qui va contenir les mains à envoyer
            Dim sFichierXml As String
            ' Initialisation de la requête
            Dim sSql As String = ""

            ' Pour préparer l'import par XML des mains dans la base de données du lecteur, il faut créer un DataSet
            ' et le remplir avec les informations à stocker
            Dim dsMainsSupplementaires As New DataSet()

            ' Selection des mains à transférer

            sSql = "  SELECT Gabarit_Num AS Main_Id, "
            sSql = sSql & "        Gabarit_Valeurs AS Main_Detail, "
            sSql = sSql & "        Gabarit_SeuilRejet AS Main_Rejet, "
            sSql = sSql & "        Gabarit_Droits AS Main_Authorite, "
            sSql = sSql & "        Gabarit_TimeZone AS Main_TimeZone "
            sSql = sSql & " FROM BIO_Gabarit "
            sSql = sSql & "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Carte = BIO_Gabarit.Gabarit_Num "
            sSql = sSql & "   LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
            ' Incremental rule: only templates saved after this reader's last restore or
            ' propagation are sent. A Null restore date falls back to the lowest timestamp, so a
            ' new reader gets every template.
            sSql = sSql & " WHERE Gabarit_Date_Heure_Svg > COALESCE((SELECT Lecteur_Date_Heure_Restau FROM BIO_Lecteur WHERE Lecteur_Id = " & iLecteurId & "), '0001-01-01 00:00:00'::timestamp) "
            ' With the flag set, templates last saved from any reader are left out. Without it,
            ' only those last saved from this same reader are left out, since it already holds
            ' them.
            If bQueCellesSansLecteurLastSvg Then
                sSql = sSql & "   AND Lecteur_LastSvg IS NULL "

            Else
                sSql = sSql & "   AND (Lecteur_LastSvg IS NULL OR Lecteur_LastSvg <> " & iLecteurId & ") "

            End If
            sSql = sSql & "   AND (TSF_Hote.Division_Id IS Null OR TSF_Division.Division_Sortante = False) "

            ' Lancement de la requête
            If Not BDD.ExecuteSelect(sSql, "TSBiometrie", dsMainsSupplementaires) Then
                _ErrorMessage = BDD.ErrorMessage
                Return Nothing
            Else
                ' On teste si la recherche a retourné un quelconque résultat
                If dsMainsSupplementaires.Tables("TSBiometrie").Rows.Count = 0 Then ' Pas de lignes trouvées
                    Return ""
                End If
            End If

            ' Construction du nom de fichier XML qui va contenir les mains à envoyer
            sFichierXml = System.IO.Path.Combine(System.IO.Path.GetTempPath, "Gabarits_pour_lectID" & iLecteurId & ".xml")

            ' On supprime le fichier XML s'il existe déjà
            If System.IO.File.Exists(sFichierXml) Then System.IO.File.Delete(sFichierXml)

            ' Export des données par XML
            dsMainsSupplementaires.WriteXml(sFichierXml)

            Return sFichierXml


        Catch ex As Exception
            _ErrorMessage = ex.Message
            Return Nothing
        End Try
    End Function

#End Region

    Private Function Biometrie_Bdd_InsertGabarit(ByVal iNum As Integer, ByVal sValeurs As String, ByVal iSeuilRejet As Integer, _
                                            ByVal iDroits As Integer, ByVal iTimeZone As Integer, ByVal dateSvg As Date, ByVal iLecteurId As Integer) As Boolean
        Dim sSql As String

        ' Le gabarit vient juste d'être sauvegardé
        sSql = " INSERT INTO BIO_Gabarit "
        ' Gabarit_Valeurs_Origine receives the same values at insert, and UpdateGabarit never
        ' writes it. It therefore keeps the first saved version of the hand, which bRestauOrigine
        ' sends back.
        sSql = sSql & " (Gabarit_Num, Gabarit_Valeurs, Gabarit_Valeurs_Origine, Gabarit_SeuilRejet, Gabarit_Droits, Gabarit_TimeZone, Gabarit_Date_Heure_Svg, Lecteur_LastSvg) "
        sSql = sSql & " VALUES ( "
        sSql = sSql & iNum & ","
        sSql = sSql & ToTxtBDD(sValeurs) & ","
        sSql = sSql & ToTxtBDD(sValeurs) & ","
        sSql = sSql & iSeuilRejet & ","
        sSql = sSql & iDroits & ","
        sSql = sSql & iTimeZone & ","
        sSql = sSql & ToDateBDD(CStr(dateSvg)) & ","
        ' -1 means no reader row and is stored as Null.
        sSql &= IIf(iLecteurId = -1, "Null", iLecteurId) & ")"
        If Not BDD.ExecuteInsert(sSql) Then
            _ErrorMessage = BDD.ErrorMessage
            Return False
        End If

        Return True
    End Function

    Private Function Biometrie_Bdd_UpdateGabarit(ByVal iNum As Integer, ByVal sValeurs As String, ByVal iSeuilRejet As Integer, _
                                            ByVal iDroits As Integer, ByVal iTimeZone As Integer, ByVal dateSvg As Date, ByVal iLecteurId As Integer) As Boolean
        Dim sSql As String

        sSql = "  UPDATE BIO_Gabarit "
        sSql = sSql & " SET "
        sSql = sSql & "   Gabarit_Valeurs = " & ToTxtBDD(sValeurs) & ","
        sSql = sSql & "   Gabarit_SeuilRejet = " & iSeuilRejet & ","
        sSql = sSql & "   Gabarit_Droits = " & iDroits & ","
        sSql = sSql & "   Gabarit_TimeZone = " & iTimeZone & ","
        sSql = sSql & "   Gabarit_Date_Heure_Svg = " & ToDateBDD(CStr(dateSvg)) & ","
        ' Only the current values change here; the origin values stay as first inserted.
        sSql = sSql & "   Lecteur_LastSvg = " & IIf(iLecteurId = -1, "Null", iLecteurId)
        sSql = sSql & " WHERE Gabarit_Num = " & iNum
        If Not BDD.ExecuteUpdate(sSql) Then
            _ErrorMessage = BDD.ErrorMessage
            Return False
        End If

        Return True
    End Function
#Region "Méthode privée Biometrie_CalculerScore"
    ''' <summary>
    ''' Similarity score, where lower means closer. Returns 3000 when either set is flagged
    ''' unusable. Otherwise both strings need at least 9 comma-separated byte values.
    ''' </summary>
    Private Function Biometrie_CalculerScore(ByVal sValeurs1 As String, ByVal sValeurs2 As String) As Integer
        ' Vérifie la validité des valeurs en entrée
        If Not IsValeursValides(sValeurs1) OrElse Not IsValeursValides(sValeurs2) Then
            Return 3000
        End If

        ' Calcul de la ressemblance
        Dim TabValeurs1() As String = sValeurs1.Split(","c)
        Dim TabValeurs2() As String = sValeurs2.Split(","c)
        Dim Score1 As Integer
        Dim Valeur1, Valeur2 As Byte

        Score1 = 0
        For i As Integer = 0 To 8
            Valeur1 = CByte(TabValeurs1(i))
            Valeur2 = CByte(TabValeurs2(i))

            ' The test looks only at the first set's value, but both values get the same shift.
            If Valeur1 < 32 OrElse Valeur1 > 224 Then
                ' On est sur que le QVA n'est pas valide pour une comparaison
                Valeur1 = CByte(Valeur1 + 64)
                Valeur2 = CByte(Valeur2 + 64)
            End If

            Dim score2 As Integer = CInt(Valeur2) - Valeur1

            If i = 8 Then
                ' Le facteur 2 est appliqué sur le 8 eme paramètre
                score2 = score2 << 1
            End If

            ' A single difference beyond 50 ends the comparison with a fixed score.
            If Math.Abs(score2) <= 50 Then
                Score1 = Score1 + score2 * score2
            Else
                Return Math.Floor(2222.2222222222222# * 1)
            End If
        Next

        ' This is the mean of squared differences, rounded down. Example: if every difference is
        ' 3, the sum is 8 × 9 + 6 × 6 = 108, and 108 / 9 = 12.
        Return Math.Floor(Score1 * 1.0 / 9)
    End Function

#End Region

#Region "Fonction privée Exec_SauvegarderBiometrie"
    Private Function Exec_SauvegarderBiometrie(ByVal iPIC As Integer, ByVal sCheminSauvegarde As String) As Boolean
        Dim bRes As Boolean = False

        Try
            Dim startDate As Date
            Dim monProcessus As Process
            Dim sApplicationName As String

            ' The file path is wrapped in quotes below, so a folder with spaces stays one
            ' argument.
            sApplicationName = AppDir & "\BIN\TSBiometrie.exe"

            ' Création du processus pour le lancement manuel
            monProcessus = System.Diagnostics.Process.Start(sApplicationName, " -com " & _PortCom & " -pic " & iPIC & " -svg " & Chr(34) & sCheminSauvegarde & Chr(34))

            ' Attente de la fin de l'exécution de l'application designée en ligne de commande et qui est déjà en cours d'exécution
            startDate = Now
            Do While (Now - startDate).TotalMilliseconds < 120000
                Application.DoEvents()
                If monProcessus.HasExited Then
                    Exit Do
                End If
            Loop
            If Not monProcessus.HasExited Then
                monProcessus.Kill()
                bRes = False
            Else
                bRes = monProcessus.ExitCode = 0
            End If

        Catch ex As Exception

        End Try
        System.Threading.Thread.Sleep(2000)
        Return bRes

    End Function
#End Region


#Region "Fonction privée Exec_PropagerMainsBiometrie"
    Private Function Exec_PropagerMainsBiometrie(ByVal iPIC As Integer, _
        ByVal sFichierMains As String) As Boolean
        Dim bRes As Boolean = False

        Try
            Dim startDate As Date
            Dim monProcessus As Process
            Dim sApplicationName As String

            sApplicationName = AppDir & "\BIN\TSBiometrie.exe"

            ' Création du processus pour le lancement manuel
            monProcessus = System.Diagnostics.Process.Start(sApplicationName, " -com " & _PortCom & " -pic " & iPIC & " -restauMpm " & Chr(34) & sFichierMains & Chr(34))

            ' Attente de la fin de l'exécution de l'application designée en ligne de commande et qui est déjà en cours d'exécution
            startDate = Now
            ' Propagation may run up to 1200000 ms (20 minutes) before the tool is killed.
            Do While (Now - startDate).TotalMilliseconds < 1200000
                Application.DoEvents()
                If monProcessus.HasExited Then
                    Exit Do
                End If
            Loop
            If Not monProcessus.HasExited Then
                ' Au-delà du temps, on bloque cette méthode
                monProcessus.Kill()
                bRes = False
            Else
                bRes = monProcessus.ExitCode = 0
            End If

        Catch ex As Exception

        End Try
        System.Threading.Thread.Sleep(2000)
        Return bRes

    End Function
#End Region

#Region "Fonction privée Exec_RestaurerMainsBiometrie"
    Private Function Exec_RestaurerMainsBiometrie(ByVal iPIC As Integer, _
        ByVal sFichierMains As String) As Boolean
        Dim bRes As Boolean = False

        Try
            Dim startDate As Date
            Dim monProcessus As Process
            Dim sApplicationName As String

            sApplicationName = AppDir & "\BIN\TSBiometrie.exe"

            ' Création du processus pour le lancement manuel
            monProcessus = System.Diagnostics.Process.Start(sApplicationName, " -com " & _PortCom & " -pic " & iPIC & " -restauBloc " & Chr(34) & sFichierMains & Chr(34))

            ' Attente de la fin de l'exécution de l'application designée en ligne de commande et qui est déjà en cours d'exécution
            startDate = Now
            ' A full restore may run up to 600000 ms (10 minutes) before the tool is killed.
            Do While (Now - startDate).TotalMilliseconds < 600000
                Application.DoEvents()
                If monProcessus.HasExited Then
                    Exit Do
                End If
            Loop
            If Not monProcessus.HasExited Then
                ' Au-delà du temps, on bloque cette méthode
                monProcessus.Kill()
                bRes = False
            Else
                bRes = monProcessus.ExitCode = 0
            End If

        Catch ex As Exception

        End Try
        System.Threading.Thread.Sleep(2000)
        Return bRes

    End Function
#End Region

#Region "Fonction privée Exec_EnrollerMainBiometrie"
    Private Function Exec_EnrollerMainBiometrie(ByVal iPIC As Integer, ByVal iMain As Integer) As Boolean
        Dim bRes As Boolean = False

        Try
            Dim startDate As Date
            Dim monProcessus As Process
            Dim sApplicationName As String

            sApplicationName = AppDir & "\BIN\TSBiometrie.exe"

            ' Création du processus pour le lancement manuel
            monProcessus = System.Diagnostics.Process.Start(sApplicationName, " -com " & _PortCom & " -pic " & iPIC & " -enroll " & iMain)

            ' Attente de la fin de l'exécution de l'application designée en ligne de commande et qui est déjà en cours d'exécution
            startDate = Now
            Do While (Now - startDate).TotalMilliseconds < 120000
                Application.DoEvents()
                If monProcessus.HasExited Then
                    Exit Do
                End If
            Loop
            ' Both branches return directly, so unlike the other Exec_ methods there is no
            ' 2-second pause after enrollment.
            If Not monProcessus.HasExited Then
                monProcessus.Kill()
                Return False
            Else
                Return monProcessus.ExitCode = 0
            End If

        Catch ex As Exception

        End Try
        Return bRes

    End Function
#End Region

#Region "Fonction privée IsValeursValides"
    Private Function IsValeursValides(ByVal sValeurs As String) As Boolean
        Dim TabValeurs() As String = sValeurs.Split(","c)

        ' Needs at least two comma-separated fields; fewer throws. A second field of 255 with a
        ' first field of 250 or more marks the set unusable.
        If CDbl(TabValeurs(1)) = 255 AndAlso CDbl(TabValeurs(0)) >= 250 Then
            ' C'est un QVA qui indique que le code ne peut pas être utilisé pour comparer les 2 mains
            Return False
        Else
            Return True
        End If
    End Function
#End Region

End Class
