' Downloads, uploads and deletes files, and creates, lists and deletes directories on an FTP
' server, reporting transfer progress to a progress bar or through an event. Each public method
' swaps the sentinel login and password for the Passe.Secret values, connects to the URL's host on
' port 21, and on any failure retries once with the address from GetFichierDistantAlternatif,
' which adds or removes the login as the first path segment. Downloads and uploads run in
' monThread_DoWork on a BackgroundWorker while the calling thread pumps messages with
' Application.DoEvents until the worker finishes. The worker writes its outcome into the shared
' _Result and _LastError fields, which the caller then returns or exposes. Progress from the FTP
' connection or from the HTTP download client goes through AfficherProgressBar, which moves the
' update onto the control's thread.
Imports System.IO
Imports EnterpriseDT.Net.Ftp
Imports VELRELIA.Conversion.Convert
Imports System.Threading
Imports System.ComponentModel

Public Class FTP_Progress

    ''' <summary>
    ''' Default value for the login and password parameters. Each public method compares the
    ''' argument with this text and replaces it with Passe.Secret.FTP_USER or FTP_PWD, so a caller
    ''' who passes this exact text explicitly also gets the stored values.
    ''' </summary>
    Const PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET = "prendre valeur dans VELRELIA.Passe.Secret"

    ''' <summary>
    ''' Created anew for each download or upload. CancellationPending is the cancel signal polled by
    ''' DoWork and by the HTTP wait loop. The field is Nothing when no transfer is running, which
    ''' AnnulerTelechargement checks.
    ''' </summary>
    Private WithEvents monThread As BackgroundWorker = Nothing

    ' Soit un controle Infragistics
    Private WithEvents oProgressBar_Infragistics As Infragistics.Win.UltraWinProgressBar.UltraProgressBar = Nothing
    ' Soit un controlleur ProgressBar
    Private WithEvents oProgressBar_Framework As ProgressBar = Nothing

    ''' <summary>
    ''' Shared by every operation and replaced by InitialiserFtpConnection before each
    ''' alternative-address attempt. Because the field is WithEvents, assigning a new connection
    ''' moves the BytesTransferred handler to it.
    ''' </summary>
    Private WithEvents _FtpConnection As FTPConnection = Nothing
    ''' <summary>
    ''' Used only for the HTTP download attempt. It is WithEvents so its DownloadProgressChanged
    ''' feeds the same progress display as FTP transfers.
    ''' </summary>
    Private WithEvents _ClientHTTP As Net.WebClient = Nothing

    ''' <summary>
    ''' Outcome shared between the worker thread and the caller. Every operation resets it to Erreur
    ''' first, so any path that ends in an exception reports Erreur.
    ''' </summary>
    Private _Result As RETOUR_FTP = RETOUR_FTP.Erreur
    ''' <summary>
    ''' When _EndProgress is above zero, AfficherProgressBar maps 0–100 % onto the range from
    ''' _StartProgress to _EndProgress instead of showing bytes.
    ''' </summary>
    Private _StartProgress As Integer = 0
    Private _EndProgress As Integer = 0
    ''' <summary>
    ''' Total byte count used to compute the FTP percentage; -1 until known. Uploads read it from
    ''' the local file and downloads ask the server for it in DoWork.
    ''' </summary>
    Private _FileSize As Long = -1
    ''' <summary>
    ''' Failures set this but successes never clear it, so it can still hold the message from an
    ''' earlier call.
    ''' </summary>
    Private _LastError As String = ""

    ''' <summary>
    ''' Meaningful after a call returns Erreur, or after RecupererContenuRepertoire returns Nothing.
    ''' </summary>
    Public ReadOnly Property GetDerniereErreur() As String
        Get
            Return _LastError
        End Get
    End Property

    ''' <summary>
    ''' Several names share a value: ANNULE, STOP and Echec_Cancel all equal Cancel (1), KO and
    ''' Echec_Autres equal Erreur (2), and FichierInexistent equals fichier_inconnu (3). Comparing
    ''' against any alias therefore matches. This class only ever assigns OK, Cancel or Erreur.
    ''' </summary>
    Public Enum RETOUR_FTP
        OK = 0
        Cancel = 1
        Erreur = 2
        fichier_inconnu = 3
        ' Noms employés par TSResto (autre version de l'énumération)
        ANNULE = Cancel
        FichierInexistent = fichier_inconnu
        ERREUR_EXTENSION = 4
        ' Noms employés par 072 TS (frmOptions, test FTP)
        [STOP] = Cancel
        KO = Erreur
        ERREUR_PARAMETRES = 5
        DeconnectionServeur = 6
        ' Noms employés par 064 TSSynchroAutomatique
        Echec_Cancel = Cancel
        Echec_Autres = Erreur
    End Enum

    Private Enum SENS_ECHANGE
        Download = 0
        Upload = 1
    End Enum

    ''' <summary>
    ''' Bundles everything the worker needs into the single argument of RunWorkerAsync, because
    ''' DoWork only receives e.Argument.
    ''' </summary>
    Private Structure FileToExchange
        Dim sFichierDistant As String
        Dim sFichierLocal As String
        Dim sFTP_Login As String
        Dim sFTP_Pwd As String
        Dim iSens As SENS_ECHANGE
    End Structure

    ''' <summary>
    ''' Same signature as AfficherProgressBar, so that method can pass itself to Control.Invoke and
    ''' run again on the control's thread.
    ''' </summary>
    Delegate Sub AfficherProgressBarSafe(ByVal percent As Integer, ByVal BytesReceived As Long, ByVal TotalBytesToReceive As Long)

    ''' <summary>
    ''' Raised instead of drawing when no progress bar was given. It is raised from the transfer's
    ''' progress callbacks, which may run on a background thread, so handlers that touch controls
    ''' must marshal to the UI thread themselves.
    ''' </summary>
    Public Event ProgressBarChanged(ByVal Percent As Integer, ByVal BytesReceived As Long, ByVal TotalBytesToReceive As Long)

    ''' <summary>
    ''' Can take effect while TelechargerFichier or EnvoyerFichier is pumping messages, for example
    ''' from a button click. The call raises the cancel flag, then aborts any running FTP transfer.
    ''' The aborted transfer throws inside DoWork, and DoWork's final CancellationPending check
    ''' turns the result into Cancel and deletes a partial download. Errors from CancelTransfer are
    ''' ignored.
    ''' </summary>
    Public Sub [AnnulerTelechargement]()
        If Not (monThread) Is Nothing Then
            monThread.CancelAsync()
            Try
                If _FtpConnection.IsTransferring Then
                    _FtpConnection.CancelTransfer()
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Creating the connection here lets every method test _FtpConnection.IsConnected without a
    ''' null check.
    ''' </summary>
    Public Sub New()
        InitialiserFtpConnection()
    End Sub

    ''' <summary>
    ''' Checks the URL and credentials by listing the directory with a throwaway instance. Nothing
    ''' means both addresses failed, or the server returned no listing; in that case the instance's
    ''' last error is copied into sError.
    ''' </summary>
    Public Shared Function IsConnexionFtpOk(ByVal sUrl As String, ByVal sLogin As String, ByVal sPwd As String, ByRef sError As String) As Boolean
        Dim oFTP As New FTP_Progress

        If oFTP.RecupererContenuRepertoire(sUrl, sLogin, sPwd) Is Nothing Then
            sError = oFTP.GetDerniereErreur
            Return False
        Else
            Return True
        End If

    End Function


    ''' <summary>
    ''' Blocks the caller until the download ends but keeps the UI responsive through the DoEvents
    ''' loop. startProgress and endProgress are stored in Integer fields and select the sub-range
    ''' mode of AfficherProgressBar.
    ''' </summary>
    Public Function TelechargerFichier(ByVal sFichierLocal As String, ByVal sFichierDistant As String, Optional ByVal sFtpLogin As String = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET, Optional ByVal sFtpPwd As String = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET, Optional ByVal _progressBar As Object = Nothing, Optional ByVal startProgress As Long = 0, Optional ByVal endProgress As Long = 0) As RETOUR_FTP

        If sFtpLogin = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET Then
            sFtpLogin = Passe.Secret.FTP_USER
        End If

        If sFtpPwd = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET Then
            sFtpPwd = Passe.Secret.FTP_PWD
        End If

        _Result = RETOUR_FTP.Erreur
        Try
            ' Any argument that is not a framework ProgressBar, Nothing included, is assigned to
            ' the UltraProgressBar field.
            If TypeOf _progressBar Is ProgressBar Then
                oProgressBar_Framework = _progressBar
            Else
                oProgressBar_Infragistics = _progressBar
            End If
            _StartProgress = startProgress
            _EndProgress = endProgress
            ' The worker sets the real size from the server once it has confirmed the file exists.
            _FileSize = -1

            Dim oFileToExchange As New FileToExchange
            oFileToExchange.sFichierDistant = sFichierDistant
            oFileToExchange.sFichierLocal = sFichierLocal
            oFileToExchange.sFTP_Login = sFtpLogin
            oFileToExchange.sFTP_Pwd = sFtpPwd
            oFileToExchange.iSens = SENS_ECHANGE.Download

            ' WorkerSupportsCancellation must be True, otherwise the CancelAsync call in
            ' AnnulerTelechargement throws InvalidOperationException.
            monThread = New BackgroundWorker
            monThread.WorkerSupportsCancellation = True
            monThread.RunWorkerAsync(oFileToExchange)

            ' Pumping messages here lets the cancel button run, and lets the Invoke calls the
            ' worker makes from AfficherProgressBar complete. A UI thread blocked without pumping
            ' would leave those Invoke calls waiting for it.
            Do
                Application.DoEvents()
            Loop While monThread.IsBusy
            monThread.Dispose()
            monThread = Nothing

        Catch ex As Exception
            _LastError = ex.Message
            Try
                If Not (monThread) Is Nothing Then
                    monThread.Dispose()
                    monThread = Nothing
                End If
            Catch exine As Exception
            End Try
        End Try

        ' Holds whatever DoWork wrote, or the Erreur set at the start if setup threw before the
        ' worker ran.
        Return _Result

    End Function


    ''' <summary>
    ''' Same flow as TelechargerFichier, except that the total size comes from the local file before
    ''' the worker starts.
    ''' </summary>
    Public Function EnvoyerFichier(ByVal sFichierLocal As String, ByVal sFichierDistant As String, Optional ByVal sFtpLogin As String = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET, Optional ByVal sFtpPwd As String = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET, Optional ByVal _progressBar As Object = Nothing, Optional ByVal startProgress As Long = 0, Optional ByVal endProgress As Long = 0) As RETOUR_FTP

        If sFtpLogin = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET Then
            sFtpLogin = Passe.Secret.FTP_USER
        End If

        If sFtpPwd = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET Then
            sFtpPwd = Passe.Secret.FTP_PWD
        End If

        _Result = RETOUR_FTP.Erreur
        Try
            If TypeOf _progressBar Is ProgressBar Then
                oProgressBar_Framework = _progressBar
            Else
                oProgressBar_Infragistics = _progressBar
            End If
            _StartProgress = startProgress
            _EndProgress = endProgress
            ' Throws if the local file is missing. The catch below stores the message and the
            ' method returns Erreur without contacting the server.
            _FileSize = (New FileInfo(sFichierLocal)).Length

            Dim oFileToExchange As New FileToExchange
            oFileToExchange.sFichierDistant = sFichierDistant
            oFileToExchange.sFichierLocal = sFichierLocal
            oFileToExchange.sFTP_Login = sFtpLogin
            oFileToExchange.sFTP_Pwd = sFtpPwd
            oFileToExchange.iSens = SENS_ECHANGE.Upload

            monThread = New BackgroundWorker
            monThread.WorkerSupportsCancellation = True
            monThread.RunWorkerAsync(oFileToExchange)

            ' Unlike the download loop, this test runs before the first DoEvents, so it skips
            ' pumping if the worker has already finished.
            While monThread.IsBusy
                Application.DoEvents()
            End While
            monThread.Dispose()
            monThread = Nothing


        Catch ex As Exception
            _LastError = ex.Message
            Try
                If Not (monThread) Is Nothing Then
                    monThread.Dispose()
                    monThread = Nothing
                End If
            Catch exinne As Exception
            End Try
        End Try

        Return _Result

    End Function

    ''' <summary>
    ''' sRepertoireDistant is a directory URL and sFichierDistant a name inside it. With
    ''' bVerifierExistence False, a missing directory or file is reported as OK without deleting
    ''' anything.
    ''' </summary>
    Public Function SupprimerFichier(ByVal sRepertoireDistant As String, ByVal sFichierDistant As String, Optional ByVal sFtpLogin As String = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET, Optional ByVal sFtpPwd As String = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET, Optional ByVal bVerifierExistence As Boolean = True) As RETOUR_FTP
        If sFtpLogin = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET Then
            sFtpLogin = Passe.Secret.FTP_USER
        End If

        If sFtpPwd = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET Then
            sFtpPwd = Passe.Secret.FTP_PWD
        End If

        _Result = RETOUR_FTP.Erreur

        ' A chaque executino on teste une adresse "alternative" donnant accès au fichier distant.
        '   Le premier passage on utilise l'adresse entrée, ensuite l'adresse alternative
        ' (avec ou sans le login dans le chemin)
        Dim bUtiliserAlternatif As Boolean = False
        Do
            Try
                Dim oUri As New System.Uri(sRepertoireDistant.Replace("http://", "ftp://"))
                If _FtpConnection.IsConnected Then
                    _FtpConnection.Close()
                End If

                ' Second pass only: it rebuilds the URL with the login segment toggled and uses a
                ' fresh connection, so nothing from the failed attempt is reused.
                If bUtiliserAlternatif = True Then
                    oUri = New Uri(GetFichierDistantAlternatif(sRepertoireDistant, oUri.Host, sFtpLogin))
                    InitialiserFtpConnection()
                End If

                _FtpConnection.ServerAddress = oUri.Host
                ' The port is always 21; any port written in the URL is ignored.
                _FtpConnection.ServerPort = 21
                _FtpConnection.UserName = sFtpLogin
                _FtpConnection.Password = sFtpPwd
                _FtpConnection.Connect()

                If _FtpConnection.DirectoryExists(oUri.LocalPath) = False Then
                    If bVerifierExistence = True Then
                        Throw New Exception("Le répertoire distant n'existe pas." & vbCr & vbLf & oUri.LocalPath)
                    End If
                Else
                    Dim sCheminFichier As String = oUri.LocalPath
                    ' For example, LocalPath "/data" and file "x.txt" give "/data/x.txt"; a
                    ' LocalPath that already ends with "/" is not given a second slash.
                    If sCheminFichier.EndsWith("/") = False Then
                        sCheminFichier &= "/"
                    End If


                    sCheminFichier &= sFichierDistant
                    If _FtpConnection.Exists(sCheminFichier) = False Then
                        If bVerifierExistence = True Then
                            Throw New Exception("Le fichier distant n'existe pas." & vbCr & vbLf & sCheminFichier)
                        End If
                    Else
                        If _FtpConnection.DeleteFile(sCheminFichier) = False Then
                            Throw New Exception("Erreur de suppression du fichier distant." & vbCr & vbLf & sCheminFichier)
                        End If
                    End If
                End If


                _FtpConnection.Close()
                _Result = RETOUR_FTP.OK

            Catch ex As Exception
                Try
                    If _FtpConnection.IsConnected Then
                        _FtpConnection.Close()
                    End If
                Catch exinne As Exception

                End Try

                ' The first failure only sets the flag, and the loop repeats because _Result is
                ' still Erreur. A second failure records its message and leaves with Erreur, so
                ' there are at most two attempts.
                If bUtiliserAlternatif = False Then
                    ' Oon test l'adresse "alternative" donnant accès au fichier distant.
                    bUtiliserAlternatif = True
                Else
                    _LastError = ex.Message
                    Exit Do
                End If
            End Try

        Loop Until Not _Result = RETOUR_FTP.Erreur
        Return _Result
    End Function


    ''' <summary>
    ''' Creates every missing directory along the URL's path, with the same two-attempt retry as
    ''' SupprimerFichier.
    ''' </summary>
    Public Function CreerRepertoire(ByVal sRepertoireDistant As String, Optional ByVal sFtpLogin As String = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET, Optional ByVal sFtpPwd As String = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET) As RETOUR_FTP
        If sFtpLogin = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET Then
            sFtpLogin = Passe.Secret.FTP_USER
        End If

        If sFtpPwd = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET Then
            sFtpPwd = Passe.Secret.FTP_PWD
        End If

        _Result = RETOUR_FTP.Erreur

        ' A chaque executino on teste une adresse "alternative" donnant accès au fichier distant.
        '   Le premier passage on utilise l'adresse entrée, ensuite l'adresse alternative
        ' (avec ou sans le login dans le chemin)
        Dim bUtiliserAlternatif As Boolean = False
        Do
            Try
                Dim oUri As New System.Uri(sRepertoireDistant.Replace("http://", "ftp://"))
                If _FtpConnection.IsConnected Then
                    _FtpConnection.Close()
                End If

                If bUtiliserAlternatif = True Then
                    oUri = New Uri(GetFichierDistantAlternatif(sRepertoireDistant, oUri.Host, sFtpLogin))
                    InitialiserFtpConnection()
                End If

                _FtpConnection.ServerAddress = oUri.Host
                _FtpConnection.ServerPort = 21
                _FtpConnection.UserName = sFtpLogin
                _FtpConnection.Password = sFtpPwd
                _FtpConnection.Connect()

                If CreerArborescenceFTPSiNecessaire(oUri.LocalPath) = False Then
                    Throw New Exception("Erreur lors de la création de l'arborescence distante.")
                End If

                _FtpConnection.Close()
                _Result = RETOUR_FTP.OK

            Catch ex As Exception
                Try
                    If _FtpConnection.IsConnected Then
                        _FtpConnection.Close()
                    End If
                Catch exinne As Exception

                End Try

                If bUtiliserAlternatif = False Then
                    ' Oon test l'adresse "alternative" donnant accès au fichier distant.
                    bUtiliserAlternatif = True
                Else
                    _LastError = ex.Message
                    Exit Do
                End If
            End Try

        Loop Until Not _Result = RETOUR_FTP.Erreur
        Return _Result
    End Function


    ' Retourne un DataSet : Une table ayant pour champs
    ' Nom, IsRepertoire, Taille, Date
    Public Function RecupererContenuRepertoire(ByVal sRepertoireDistant As String, Optional ByVal sFtpLogin As String = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET, Optional ByVal sFtpPwd As String = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET) As System.Data.DataSet
        If sFtpLogin = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET Then
            sFtpLogin = Passe.Secret.FTP_USER
        End If

        If sFtpPwd = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET Then
            sFtpPwd = Passe.Secret.FTP_PWD
        End If

        ' Created outside the loop, but the table is added only on the success path, which exits
        ' right after. A retry therefore never adds "Contenu" twice.
        Dim odataset As New DataSet
        Dim bUtiliserAlternatif As Boolean = False

        ' A chaque executino on teste une adresse "alternative" donnant accès au fichier distant.
        '   Le premier passage on utilise l'adresse entrée, ensuite l'adresse alternative
        ' (avec ou sans le login dans le chemin)
        Do
            Try
                Dim oUri As New System.Uri(sRepertoireDistant.Replace("http://", "ftp://"))
                If _FtpConnection.IsConnected Then
                    _FtpConnection.Close()
                End If

                If bUtiliserAlternatif = True Then
                    oUri = New Uri(GetFichierDistantAlternatif(sRepertoireDistant, oUri.Host, sFtpLogin))
                    InitialiserFtpConnection()
                End If

                _FtpConnection.ServerAddress = oUri.Host
                _FtpConnection.ServerPort = 21
                _FtpConnection.UserName = sFtpLogin
                _FtpConnection.Password = sFtpPwd
                _FtpConnection.Connect()

                If _FtpConnection.DirectoryExists(oUri.LocalPath) = False Then
                    Throw New Exception("Le répertoire distant n'existe pas." & vbCr & vbLf & oUri.LocalPath)
                End If

                ' The listing is already in memory, so the connection can be closed before the
                ' table is built.
                Dim InfosRepertouire As FTPFile() = _FtpConnection.GetFileInfos(oUri.LocalPath)
                _FtpConnection.Close()

                If InfosRepertouire Is Nothing Then
                    Return Nothing
                Else
                    odataset.Tables.Add("Contenu")

                    With odataset.Tables("Contenu").Columns
                        .Add("Date", GetType(System.DateTime))
                        .Add("IsRepertoire", GetType(Boolean))
                        .Add("Taille", GetType(Long))
                        .Add("Nom", GetType(String))
                    End With

                    Dim odatarow As DataRow
                    For Each oFtpfile As FTPFile In InfosRepertouire
                        odatarow = odataset.Tables("Contenu").NewRow
                        odatarow("Date") = oFtpfile.LastModified
                        odatarow("IsRepertoire") = oFtpfile.Dir
                        odatarow("Taille") = oFtpfile.Size
                        odatarow("Nom") = oFtpfile.Name
                        odataset.Tables("Contenu").Rows.Add(odatarow)
                    Next
                End If
                ' Success leaves here. The loop condition only repeats after the first failure has
                ' set the flag, and the second failure returns from the catch.
                Exit Do

            Catch ex As Exception
                Try
                    If _FtpConnection.IsConnected Then
                        _FtpConnection.Close()
                    End If
                Catch exinne As Exception

                End Try

                If bUtiliserAlternatif = False Then
                    ' Oon test l'adresse "alternative" donnant accès au fichier distant.
                    bUtiliserAlternatif = True
                Else
                    _LastError = ex.Message
                    Return Nothing
                End If
            End Try

        Loop Until bUtiliserAlternatif = False

        Return odataset
    End Function


    ''' <summary>
    ''' With bVerifierExistence False, a missing directory counts as success. Otherwise the
    ''' directory is deleted with the same two-attempt retry as the other methods.
    ''' </summary>
    Public Function SupprimerRepertoire(ByVal sRepertoireDistant As String, Optional ByVal sFtpLogin As String = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET, Optional ByVal sFtpPwd As String = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET, Optional ByVal bVerifierExistence As Boolean = True) As RETOUR_FTP
        If sFtpLogin = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET Then
            sFtpLogin = Passe.Secret.FTP_USER
        End If

        If sFtpPwd = PRENDRE_VALEUR_DANS_VELRELIA_PASSE_SECRET Then
            sFtpPwd = Passe.Secret.FTP_PWD
        End If

        _Result = RETOUR_FTP.Erreur

        ' A chaque executino on teste une adresse "alternative" donnant accès au fichier distant.
        '   Le premier passage on utilise l'adresse entrée, ensuite l'adresse alternative
        ' (avec ou sans le login dans le chemin)
        Dim bUtiliserAlternatif As Boolean = False
        Do
            Try
                Dim oUri As New System.Uri(sRepertoireDistant.Replace("http://", "ftp://"))
                If _FtpConnection.IsConnected Then
                    _FtpConnection.Close()
                End If

                If bUtiliserAlternatif = True Then
                    oUri = New Uri(GetFichierDistantAlternatif(sRepertoireDistant, oUri.Host, sFtpLogin))
                    InitialiserFtpConnection()
                End If

                _FtpConnection.ServerAddress = oUri.Host
                _FtpConnection.ServerPort = 21
                _FtpConnection.UserName = sFtpLogin
                _FtpConnection.Password = sFtpPwd
                _FtpConnection.Connect()

                If _FtpConnection.DirectoryExists(oUri.LocalPath) = False Then
                    If bVerifierExistence = True Then
                        Throw New Exception("Le répertoire distant n'existe pas." & vbCr & vbLf & oUri.LocalPath)
                    End If
                Else
                    _FtpConnection.DeleteDirectory(oUri.LocalPath)
                End If

                _FtpConnection.Close()
                _Result = RETOUR_FTP.OK

            Catch ex As Exception
                Try
                    If _FtpConnection.IsConnected Then
                        _FtpConnection.Close()
                    End If
                Catch exinne As Exception

                End Try

                If bUtiliserAlternatif = False Then
                    ' Oon test l'adresse "alternative" donnant accès au fichier distant.
                    bUtiliserAlternatif = True
                Else
                    _LastError = ex.Message
                    Exit Do
                End If
            End Try

        Loop Until Not _Result = RETOUR_FTP.Erreur
        Return _Result
    End Function

    ''' <summary>
    ''' Runs on the worker thread and communicates only through _Result, _LastError and _FileSize,
    ''' which the caller reads after IsBusy turns False. A download tries FTP twice and then HTTP.
    ''' An upload tries FTP twice.
    ''' </summary>
    Private Sub monThread_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles monThread.DoWork
        Dim oFileToExchange As FileToExchange
        _Result = RETOUR_FTP.Erreur

        oFileToExchange = DirectCast(e.Argument, FileToExchange)

        Dim sFichierDistant As String = oFileToExchange.sFichierDistant
        Dim sFichierLocal As String = oFileToExchange.sFichierLocal

        ' On lance une première fois à partir de l'adresse donnée, puis à partir de
        ' l'adresse alternative
        Dim bUtiliserAlternatif As Boolean = False
        If oFileToExchange.iSens = SENS_ECHANGE.Download Then
            Do
                Try

                    Dim oUri As New System.Uri(sFichierDistant.Replace("http://", "ftp://"))
                    If _FtpConnection.IsConnected Then
                        _FtpConnection.Close()
                    End If

                    If bUtiliserAlternatif = True Then
                        oUri = New Uri(GetFichierDistantAlternatif(sFichierDistant, oUri.Host, oFileToExchange.sFTP_Login))
                        InitialiserFtpConnection()
                    End If

                    _FtpConnection.ServerAddress = oUri.Host
                    _FtpConnection.ServerPort = 21
                    _FtpConnection.UserName = oFileToExchange.sFTP_Login
                    _FtpConnection.Password = oFileToExchange.sFTP_Pwd
                    _FtpConnection.Connect()

                    If monThread.CancellationPending = False Then
                        ' A missing remote file ends the download at once with Erreur. It does not
                        ' try the alternative address or HTTP, because Exit Do bypasses the catch.
                        If _FtpConnection.Exists(oUri.LocalPath) = True Then
                            ' BytesTransferred needs this total: for example, 512000 of 2048000
                            ' bytes gives 25 %.
                            _FileSize = _FtpConnection.GetSize(oUri.LocalPath)

                            ' For "C:\a\b.txt" this gives "C:\a". The folder is created so
                            ' DownloadFile can write into it.
                            Dim sDirLocal As String = System.IO.Path.GetDirectoryName(sFichierLocal)
                            If System.IO.Directory.Exists(sDirLocal) = False Then
                                System.IO.Directory.CreateDirectory(sDirLocal)
                            End If

                            _FtpConnection.DownloadFile(sFichierLocal, oUri.LocalPath)
                        Else
                            _FtpConnection.Close()
                            _LastError = "Le fichier distant n'existe pas." & vbCr & vbLf & sFichierDistant
                            _Result = RETOUR_FTP.Erreur
                            Exit Do
                        End If
                    End If

                    _FtpConnection.Close()
                    _Result = RETOUR_FTP.OK
                Catch ex As Exception
                    Try
                        If _FtpConnection.IsConnected Then
                            _FtpConnection.Close()
                        End If
                    Catch exinne As Exception

                    End Try

                    If bUtiliserAlternatif = False Then
                        ' Oon test l'adresse "alternative" donnant accès au fichier distant.
                        bUtiliserAlternatif = True
                    Else
                        ' After both FTP attempts fail, and unless cancelled, the same address is
                        ' fetched over HTTP, using the proxy from VELRELIA.Global.Variables when
                        ' one is set.
                        If monThread.CancellationPending = False Then
                            Try
                                Dim oUri As New System.Uri(sFichierDistant.Replace("ftp://", "http://"))
                                _ClientHTTP = New System.Net.WebClient
                                If Not VELRELIA.[Global].Variables.Proxy Is Nothing Then
                                    _ClientHTTP.Proxy = VELRELIA.[Global].Variables.Proxy
                                End If
                                _ClientHTTP.DownloadFileAsync(oUri, sFichierLocal)
                                ' Waits on the worker thread until the asynchronous HTTP download
                                ' ends. This loop is where a cancel request reaches the HTTP
                                ' transfer.
                                Do
                                    If monThread.CancellationPending = True Then
                                        _ClientHTTP.CancelAsync()
                                    End If
                                Loop While _ClientHTTP.IsBusy
                                _Result = RETOUR_FTP.OK

                            Catch exhttp As Exception
                                _LastError = exhttp.Message
                            End Try
                        End If
                        ' Leaves after the HTTP attempt whatever its outcome, so a download makes
                        ' at most three attempts.
                        Exit Do
                    End If
                End Try
            Loop Until Not _Result = RETOUR_FTP.Erreur
        Else
            ' Le cas du Upload : moins de problèmes

            Do
                Try
                    Dim oUri As New System.Uri(sFichierDistant.Replace("http://", "ftp://"))
                    If _FtpConnection.IsConnected Then
                        _FtpConnection.Close()
                    End If

                    If bUtiliserAlternatif = True Then
                        oUri = New Uri(GetFichierDistantAlternatif(sFichierDistant, oUri.Host, oFileToExchange.sFTP_Login))
                        InitialiserFtpConnection()
                    End If

                    _FtpConnection.ServerAddress = oUri.Host
                    _FtpConnection.ServerPort = 21
                    _FtpConnection.UserName = oFileToExchange.sFTP_Login
                    _FtpConnection.Password = oFileToExchange.sFTP_Pwd
                    _FtpConnection.Connect()

                    If monThread.CancellationPending = False Then
                        ' Takes the directory part of the remote path, for example "/a/b/f.txt"
                        ' gives "/a/b". A file at the root gives "", for which
                        ' CreerArborescenceFTPSiNecessaire creates nothing and returns True.
                        Dim sRepertoire As String = oUri.LocalPath.Substring(0, oUri.LocalPath.LastIndexOf("/"c))
                        If CreerArborescenceFTPSiNecessaire(sRepertoire) = False Then
                            Throw New Exception("Erreur lors de la création de l'arborescence distante.")
                        End If
                    End If

                    ' Checked again because a cancel may arrive while directories are being
                    ' created.
                    If monThread.CancellationPending = False Then
                        _FtpConnection.UploadFile(sFichierLocal, oUri.LocalPath)
                    End If
                    _FtpConnection.Close()
                    _Result = RETOUR_FTP.OK
                Catch ex As Exception

                    Try
                        If _FtpConnection.IsConnected Then
                            _FtpConnection.Close()
                        End If
                    Catch exinne As Exception

                    End Try

                    If bUtiliserAlternatif = False Then
                        ' Oon test l'adresse "alternative" donnant accès au fichier distant.
                        bUtiliserAlternatif = True
                    Else
                        _LastError = ex.Message
                        Exit Do
                    End If
                End Try
            Loop Until Not _Result = RETOUR_FTP.Erreur
        End If


        ' This final check overrides whatever the loops set. For a download the local file is
        ' removed, and File.Delete does nothing if the file was never created. An upload leaves
        ' any remote file in place.
        If monThread.CancellationPending Then
            _Result = RETOUR_FTP.Cancel
            If oFileToExchange.iSens = SENS_ECHANGE.Download Then
                File.Delete(sFichierLocal)
            End If
        End If

    End Sub


    '*****************************************************************************
    '**** Procédures RELATIVES Infragistics
    '*****************************************************************************

    Private Sub _ClientHTTP_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles _ClientHTTP.DownloadProgressChanged
        ' HTTP progress already carries its own percentage and total, so it is passed straight
        ' through.
        AfficherProgressBar(e.ProgressPercentage, e.BytesReceived, e.TotalBytesToReceive)
    End Sub

    ''' <summary>
    ''' The percentage is ByteCount divided by _FileSize. With a size of 0 the division gives
    ''' Infinity or NaN, CInt throws, and the swallowed exception leaves Percent at 0.
    ''' </summary>
    Private Sub _FtpConnection_BytesTransferred(ByVal sender As Object, ByVal e As EnterpriseDT.Net.Ftp.BytesTransferredEventArgs) Handles _FtpConnection.BytesTransferred
        Dim Percent As Integer = 0

        Try
            Percent = CInt(e.ByteCount * 100.0R / _FileSize)
        Catch ex As Exception

        End Try

        AfficherProgressBar(Percent, e.ByteCount, _FileSize)
    End Sub

    ''' <summary>
    ''' Called at construction and before each alternative attempt. Windows-1252 is the encoding
    ''' used to send commands, including path names with accented characters.
    ''' </summary>
    Private Sub InitialiserFtpConnection()
        _FtpConnection = New FTPConnection
        _FtpConnection.Timeout = 20000
        _FtpConnection.CommandEncoding = System.Text.Encoding.GetEncoding("Windows-1252")
    End Sub

    Private Function GetFichierDistantAlternatif(ByVal sFichierDistant As String, ByVal sHost As String, ByVal sUsername As String) As String
        GetFichierDistantAlternatif = sFichierDistant.Replace("http://", "ftp://")
        If GetFichierDistantAlternatif.StartsWith("ftp://" & sHost & "/" & sUsername) Then
            GetFichierDistantAlternatif = "ftp://" & sHost & GetFichierDistantAlternatif.Substring((("ftp://" & sHost & "/" & sUsername).Length))
        Else
            GetFichierDistantAlternatif = "ftp://" & sHost & "/" & sUsername & GetFichierDistantAlternatif.Substring((("ftp://" & sHost).Length))
        End If

    End Function

    ''' <summary>
    ''' A framework ProgressBar takes priority over the UltraProgressBar. With neither set, the
    ''' event is raised instead. The control is held as Object, so Value, Maximum, Text and Invoke
    ''' are resolved by name at run time and work for both control types.
    ''' </summary>
    Private Sub AfficherProgressBar(ByVal Percent As Integer, ByVal BytesReceived As Long, ByVal TotalBytesToReceive As Long)
        Dim oProgressBar As Object = Nothing

        If Not oProgressBar_Framework Is Nothing Then
            oProgressBar = oProgressBar_Framework
        ElseIf Not oProgressBar_Infragistics Is Nothing Then
            oProgressBar = oProgressBar_Infragistics
        End If

        If oProgressBar Is Nothing Then
            RaiseEvent ProgressBarChanged(Percent, BytesReceived, TotalBytesToReceive)
        Else
            If oProgressBar.InvokeRequired = True Then
                ' Appel de la procédure dans le Thread de la ProgressBar
                Dim d As New AfficherProgressBarSafe(AddressOf AfficherProgressBar)
                ' Re-enters this method on the control's thread, where InvokeRequired is False and
                ' the direct branch runs.
                oProgressBar.Invoke(d, Percent, BytesReceived, TotalBytesToReceive)
            Else
                ' Appel direct
                If _EndProgress > 0 Then
                    oProgressBar.Value = _StartProgress + Math.Floor(((_EndProgress - _StartProgress) * Percent / 100))
                Else
                    If TotalBytesToReceive > 0 Then
                        ' Scales the bar to bytes. If assigning the Long total or count fails, for
                        ' example a size beyond Integer range, the catch falls back to a 0–100
                        ' scale.
                        Try
                            oProgressBar.Maximum = TotalBytesToReceive
                            oProgressBar.Value = BytesReceived
                            oProgressBar.Text = Percent & " % (" & Num1024ToText(BytesReceived, "o") & " sur " & Num1024ToText(TotalBytesToReceive, "o") & ")"
                        Catch ex As Exception
                            oProgressBar.Maximum = 100
                            oProgressBar.Value = Percent
                            oProgressBar.Text = Percent & " %"
                        End Try
                    Else
                        ' The total is unknown or empty, for example -1 from HTTP without a length
                        ' or 0 for an empty upload, so the bar shows the percentage alone.
                        oProgressBar.Maximum = 100
                        oProgressBar.Value = Percent
                        oProgressBar.Text = Percent & " %"
                    End If
                End If
                ' Forces an immediate repaint, since the UI thread may not process paint messages
                ' until its next DoEvents.
                oProgressBar.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Expects an absolute path and an open connection. "/a/b" splits into "", "a", "b", so "/a"
    ''' and then "/a/b" are checked and created if missing. Empty segments from "//" are skipped,
    ''' and "/" or "" creates nothing. Any exception is stored in _LastError and gives False, which
    ''' callers turn into an exception that triggers their retry.
    ''' </summary>
    Private Function CreerArborescenceFTPSiNecessaire(ByVal sRepertoireDistant As String) As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim oFichierDistant As String() = sRepertoireDistant.Split("/"c)
            If Not oFichierDistant.Length <= 1 Then
                Dim sRepertoire As String = ""
                Dim sRepCour As String
                If Not oFichierDistant(1).Length <= 0 Then
                    sRepertoire = "/"
                    For i As Integer = 1 To oFichierDistant.Length - 1
                        sRepCour = oFichierDistant(i)
                        If Not sRepCour.Length <= 0 Then
                            If Not sRepertoire.EndsWith("/") Then
                                sRepertoire &= "/"
                            End If
                            If _FtpConnection.DirectoryExists(sRepertoire & sRepCour) = False Then
                                _FtpConnection.CreateDirectory(sRepertoire & sRepCour)
                            End If
                            sRepertoire &= sRepCour
                        End If
                    Next
                End If
            End If
            bReturn = True

        Catch ex As Exception
            _LastError = ex.Message
        End Try

        Return bReturn
    End Function


End Class
