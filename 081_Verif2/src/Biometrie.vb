' Drives a biometric hand reader over a serial port. It opens the port, switches the reader into a
' direct exchange mode, then sends command frames and waits for matching replies in order to read,
' rename, delete, back up and restore hand records. Reader commands go through
' DialogueLecteurBiometrie, which builds a frame with PreparerTrameDirecte, re-encodes it with
' TranformerTrameDirectePourPIC, sends it up to three times and validates the reply in
' GetResponse; only the mode-switch sequences are written raw. Most hand operations place their
' commands between ActiverModeTransparent and DesactiverModeTransparent, and bulk transfers also
' pass through the idle and resume commands. Hand records travel as 16-byte slots grouped into
' 4096-byte blocks, and .DAT files and the DataTable kept in dsBiom use that same slot layout.
' Failures are mostly reported through the InfosMessage event and a Boolean result rather than
' thrown.
Imports System.IO
Imports VELRELIA.DateTime.DateTime
Imports VELRELIA.Conversion

''' <summary>
''' Classe de gestion du lecteur biométrique
''' </summary>
Public Class Biometrie


    'Association des structures commandes / réponses avec la valeur de 
    'la commande ou de la réponse
    '********************************************************
    'Structure des commandes du lecteur biométriques
    '********************************************************
    Enum FonctionLecteurBIO
        ''' <summary>
        ''' Each command value is the character code of a single character. PreparerTrameDirecte
        ''' writes it into byte 4 of the frame and uses it to pick the payload length. Case matters,
        ''' so "E" and "e", and "M" and "m", are different commands.
        ''' </summary>
        _plus_envoi_setup_etendu = Asc("+")
        _virgule_demande_setup_etendu = Asc(",")
        _1_resume = Asc("1")
        _7_envoi_main = Asc("7")
        _8_demande_main = Asc("8")
        _inferieur_demande_calibrage = Asc("<")
        _egal_envoi_setup = Asc("=")
        _interro_del_main = Asc("?")
        _deuxpoints_calibrer = Asc(":")
        _ptvirgule_status_chksum = Asc(";")
        _superieur_efface_db = Asc(">")
        _b_bip = Asc("b")
        _D_demande_status_crc = Asc("D")
        _E_mode_idle = Asc("E")
        _e_mode_idle_special = Asc("e")
        _F_envoi_numero_bloc = Asc("F")
        _G_envoi_data_bloc = Asc("G")
        _H_demande_data_bloc = Asc("H")
        _I_enroll_user = Asc("I")
        _K_demande_template = Asc("K")
        _M_demande_datalog = Asc("M")
        _m_demande_last_datalog = Asc("m")
        _N_demande_setup = Asc("N")
        _P_envoi_message = Asc("P")
        _s_demande_readerinfo = Asc("s")
    End Enum
    '********************************************************


    '********************************************************
    'Structure des réponses du lecteur biométrique
    '********************************************************
    Enum ReponseLecteurBIO
        ''' <summary>
        ''' Reply codes are character codes that GetResponse compares with byte 2 of a received
        ''' frame after masking off bit 7. "7" and "8" appear here with meanings distinct from the
        ''' same characters in FonctionLecteurBIO.
        ''' </summary>
        _0_envoi_status = Asc("0")
        _2_envoi_user_record = Asc("2")
        _3_envoi_calibrage = Asc("3")
        _6_envoi_data_bank = Asc("6")
        _7_envoi_template = Asc("7")
        _8_envoi_data_log = Asc("8")
        _9_envoi_setup = Asc("9")
        _A_envoi_setup_etendu = Asc("A")
        _S_envoi_readerinfo = Asc("S")
    End Enum
    '********************************************************

    'Attributs privés
    Private PortBiom As VELRELIA.Port.RS232 = Nothing
    Private Const iNbFF As Integer = 2
    ''' <summary>
    ''' Status of the most recent GetResponse call: 0 success, 1 CRC mismatch, 2 checksum mismatch,
    ''' 3 timeout, 4 wrong reply type, -1 exception. GetMessageErreur turns it into text after a
    ''' failure, so it only ever describes the last attempt.
    ''' </summary>
    Private _iErrorBiom As Integer
    ''' <summary>
    ''' Holds the hand table loaded by SelectListeMainsDAT. RestaurerParBloc reads Tables(0), and an
    ''' empty table list is how it detects that nothing was loaded.
    ''' </summary>
    Private dsBiom As New DataSet
    ''' <summary>
    ''' Per-slot decode failure flag and running count used while SauvegarderParBloc decodes a
    ''' backup; both are reset before decoding starts.
    ''' </summary>
    Private bIdMalLu As Boolean = False
    Private iNbIdMalLu As Integer = 0

    'Ajout des gestionnaires d'événements
    Public Delegate Sub ProgressHandler(ByVal sender As Object, ByVal e As ProgressEventArgs)
    ''' <summary>
    ''' Progress carries a percentage and an optional caption. InfosMessage carries error and status
    ''' texts, which most methods raise instead of throwing.
    ''' </summary>
    Public Delegate Sub InfosHandler(ByVal sender As Object, ByVal e As InfosEventArgs)
    Public Event Progress As ProgressHandler
    Public Event InfosMessage As InfosHandler

    'Lancement des événements
    Protected Overridable Sub OnProgress(ByVal e As ProgressEventArgs)
        ' RaiseEvent calls handlers synchronously on the calling thread, so handlers run between
        ' serial exchanges and a slow handler lengthens the whole operation.
        RaiseEvent Progress(Me, e)
    End Sub
    Protected Overridable Sub OnInfos(ByVal e As InfosEventArgs)
        RaiseEvent InfosMessage(Me, e)
    End Sub

    ''' <summary>
    ''' Auto-implemented properties; the class reads their backing fields _AdrBiom and _PortCOMBiom
    ''' directly. PortCOMBiom is appended to "COM" to form the port name, e.g. 3 gives "COM3", and
    ''' AdrBiom is the address given to ActiverModeTransparent.
    ''' </summary>
    Public Property AdrBiom() As Integer
    Public Property PortCOMBiom() As Integer

#Region "Methodes Publics"

    ''' <summary>
    ''' Ouvrir le port COM servant à la gestion du biometrie
    ''' </summary>
    ''' <returns>vrai si réussi</returns>
    Public Function OpenPortBiom() As Boolean
        ' Returns True only when the port opens and the reader answers the checksum status
        ' command. Any failure becomes an InfosMessage and a False result, and the Finally block
        ' always sends Progress 100.
        Dim bRet As Boolean = False
        Try
            ' Progress starts at 0 with a caption; the later steps send only percentages.
            OnProgress(New ProgressEventArgs(0, "Ouverture du port COM" & _PortCOMBiom.ToString & " en cours..."))
            PortBiom = New VELRELIA.Port.RS232(256, 30)
            PortBiom.NumPort = "COM" & _PortCOMBiom.ToString
            If Not PortBiom.OuvrirPort() Then Throw New Exception("Impossible d'ouvrir le port " & PortBiom.NumPort)
            OnProgress(New ProgressEventArgs(10))
            ' The input buffer is emptied and half a second allowed before the mode switch so that
            ' earlier input is not searched as a reply.
            PortBiom.ViderBuffer()
            Threading.Thread.Sleep(500)
            OnProgress(New ProgressEventArgs(30))
            ' AdrBiom is used only for the mode switch; the command frames themselves are built
            ' with address 0 by DialogueLecteurBiometrie.
            ActiverModeTransparent(_AdrBiom)
            Threading.Thread.Sleep(500)
            OnProgress(New ProgressEventArgs(60))
            Dim bCheckSum As Boolean = False
            ' The checksum status command is the first real exchange and acts as the presence test
            ' for the reader at this address.
            bCheckSum = ActiverModeChecksum()
            Threading.Thread.Sleep(500)
            OnProgress(New ProgressEventArgs(90))
            ' Direct mode is left before the result is checked, so the reader is released even
            ' when the test failed.
            DesactiverModeTransparent()
            ' The text lists likely causes for the operator and reaches them through InfosMessage
            ' in the Catch below.
            If Not bCheckSum Then Throw New Exception("Impossible d'activer le mode CheckSum à l'adresse " & _AdrBiom.ToString & vbCrLf & "Causes probables :" & vbCrLf & " - lecteur hors tension" & vbCrLf & " - si lecteur branché en 422, vérifiez que le matériel connecté à ce PC a bien un 'INTERFACE RVU'" & vbCrLf & " - adresse interne du lecteur pas sur 0")
            bRet = True
        Catch ex As Exception
            OnInfos(New InfosEventArgs(ex.Message))
        Finally
            OnProgress(New ProgressEventArgs(100))
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Overload for normal use: closes with progress reporting and without sending the
    ''' exit-direct-mode sequence.
    ''' </summary>
    Public Function ClosePortBiom() As Boolean
        Return ClosePortBiom(False)
    End Function
    ''' <summary>
    ''' Fermer le port COM servant à la gestion du biometrie
    ''' </summary>
    ''' <returns>vrai si réussi</returns>
    Public Function ClosePortBiom(ByVal Direct As Boolean) As Boolean
        ' Returns True once the port is closed or was never open. If closing throws, the error
        ' goes to InfosMessage and the function ends without a Return, which yields the Boolean
        ' default False and leaves PortBiom set.
        Try
            If Not PortBiom Is Nothing Then
                If PortBiom.EtatPort Then
                    ' Direct is the path for aborted backups or restores: the exit sequence is
                    ' sent first so the reader does not stay in direct mode, and no progress
                    ' events are raised.
                    If Direct Then
                        'Cas des erreurs de sauvegarde ou de restauration
                        DesactiverModeTransparent()
                        PortBiom.FermerPort()
                    Else
                        OnProgress(New ProgressEventArgs(0, "Fermeture du port COM" & _PortCOMBiom & " en cours..."))
                        PortBiom.FermerPort()
                        OnProgress(New ProgressEventArgs(100))
                    End If
                End If
                ' Clearing the reference makes the next OpenPortBiom build a new port object.
                ' DesactiverModeTransparent and every exchange dereference PortBiom, so no reader
                ' command can run after this until the port is reopened.
                PortBiom = Nothing
            End If
            Return True
        Catch ex As Exception
            OnInfos(New InfosEventArgs(ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Charger un fichier dans le lecteur de biometrie
    ''' </summary>
    ''' <param name="FileName">chemin complet du fichier</param>
    Public Sub LoadFileToBiom(ByVal FileName As String)
        'Chargement du fichier dans le dataset
        SelectListeMainsDAT(FileName)
        'Transfert des données dans le lecteur
        RestaurerParBloc()
    End Sub

    ''' <summary>
    ''' Supprimer une main de la base de données du lecteur de biometrie
    ''' </summary>
    ''' <param name="NumHand">n° de la main</param>
    Public Sub DeleteOneHand(ByVal NumHand As Integer)
        ' Exceptions from the deletion are swallowed by the empty Catch. The caller learns of a
        ' failure only through the InfosMessage raised inside DialogueLecteurBiometrie, and
        ' Progress reaches 100 on every path.
        Try
            OnProgress(New ProgressEventArgs(10, "Suppression de la main " & NumHand.ToString))
            ActiverModeTransparent(_AdrBiom) 'Activer le mode de communication directe avec le lecteur biométrique

            OnProgress(New ProgressEventArgs(50))
            ' SupprimerMain splits the number into five two-digit groups, e.g. 1234567 goes out as
            ' 0, 1, 23, 45, 67.
            SupprimerMain(NumHand)

            OnProgress(New ProgressEventArgs(90))
            ' Direct mode is left only when the steps above did not throw; an exception jumps past
            ' this call to the Finally.
            DesactiverModeTransparent() 'Desactiver le mode de communication directe avec le lecteur biométrique
        Catch
        Finally
            OnProgress(New ProgressEventArgs(100))
        End Try
    End Sub
    ''' <summary>
    ''' Supprimer toutes les mains de la base de données du lecteur de biometrie
    ''' </summary>
    Public Sub DeleteAllHand()
        ' Nothing here is wrapped in Try, so a port exception propagates to the caller. Failed
        ' steps are only reported through InfosMessage, and the sequence carries on to the next
        ' step.
        OnProgress(New ProgressEventArgs(10, "Suppression de toutes les mains..."))
        ActiverModeTransparent(_AdrBiom) 'Activer le mode de communication directe avec le lecteur biométrique
        ' The 2 is the display duration byte that AfficherMessage places in its payload.
        If Not AfficherMessage("Reinitialisation de la memoire", 2) Then OnInfos(New InfosEventArgs("Erreur lors de l'affichage du message de début de RAZ des mains sur l'afficheur du lecteur"))
        OnProgress(New ProgressEventArgs(50))
        ' ClearHPDatabase waits up to 8 seconds per attempt for the status reply, longer than most
        ' commands, before it counts as a failure.
        If Not ClearHPDatabase() Then OnInfos(New InfosEventArgs("ClearHPDatabase"))
        If Not AfficherMessage("Reinitialisationterminee", 2) Then OnInfos(New InfosEventArgs("Erreur lors de l'affichage du message de fin de RAZ des mains sur l'afficheur du lecteur"))
        OnProgress(New ProgressEventArgs(90))
        DesactiverModeTransparent() 'Desactiver le mode de communication directe avec le lecteur biométrique
        OnProgress(New ProgressEventArgs(100))
    End Sub

    ''' <summary>
    ''' Lire une main présente dans le lecteur de biometrie
    ''' </summary>
    ''' <returns>le numéro de la main lue ou 0</returns>
    Public Function ReadHand() As Integer
        ' Asks the reader for the record of hand number 0 and returns a number taken from its
        ' detail text. When the read fails or no record is found, the function ends without a
        ' Return and yields 0.
        Dim ResDetail() As String = Nothing
        Dim Detail As String = ""
        Dim Seuil, Authority As Integer
        Dim bMainTrouvee As Boolean = False
        Dim bOK As Boolean
        bMainTrouvee = False

        ActiverModeTransparent(_AdrBiom) 'Activer le mode de communication directe avec le lecteur biométrique

        ' LireMain(0, ...) sends five zero groups as the hand identifier.
        bOK = LireMain(0, Detail, Seuil, Authority, bMainTrouvee)

        DesactiverModeTransparent() 'Desactiver le mode de communication directe avec le lecteur biométrique

        If bOK Then
            If bMainTrouvee Then
                ResDetail = Detail.Split(CChar(","))
                ' The value returned is the first character of the detail text converted to
                ' Integer, e.g. detail "42,7,..." gives 4.
                Return CInt(Detail.Chars(0).ToString)
            End If
        End If
    End Function

    ''' <summary>
    ''' Renommer un main présente dans le lecteur de biometrie
    ''' </summary>
    ''' <param name="OldHand">Ancienne main</param>
    ''' <param name="NewHand">Nouveau n° de main</param>
    Public Sub RenameHand(ByVal OldHand As Integer, ByVal NewHand As Integer)
        ' Renaming is a read, a delete, then a write under the new number, all inside one
        ' direct-mode session.
        Dim bOK As Boolean = False
        Dim Detail As String = ""
        Dim Seuil, Authority As Integer
        Dim bMainTrouvee As Boolean = False
        Seuil = 0
        Authority = 0
        bMainTrouvee = False

        OnProgress(New ProgressEventArgs(10, "Lecture..."))
        ActiverModeTransparent(_AdrBiom)

        ' Detail receives the nine comma-separated detail values in the same format that
        ' TransfererMain expects.
        bOK = LireMain(OldHand, Detail, Seuil, Authority, bMainTrouvee)

        Threading.Thread.Sleep(200)

        If bOK Then
            If Not bMainTrouvee Then
                OnProgress(New ProgressEventArgs(10, "Lecture..."))
                OnInfos(New InfosEventArgs("La main " & OldHand & " n'est pas dans le lecteur"))
            Else
                OnProgress(New ProgressEventArgs(30, "Suppression de la main " & OldHand))
                ' The old record is deleted before the new one is written, so if the transfer
                ' fails the hand is present under neither number.
                If SupprimerMain(OldHand) Then
                    OnProgress(New ProgressEventArgs(60, "Transfert de la main " & OldHand & " vers " & NewHand))
                    ' The new record is written with 0 for threshold, authority and time zone; the
                    ' Seuil and Authority read above are not passed on.
                    bOK = TransfererMain(NewHand, Detail, 0, 0, 0)
                    If Not bOK Then OnInfos(New InfosEventArgs("ERREUR sur renommage d'une main."))
                End If
            End If
        Else
            OnInfos(New InfosEventArgs("Erreur lors de la lecture de la main " & OldHand.ToString))
        End If
        OnProgress(New ProgressEventArgs(100))
        ' Direct mode is left on every path here, including a failed read.
        DesactiverModeTransparent() 'Desactiver le mode de communication directe avec le lecteur biométrique

    End Sub

#End Region 'Methodes Publics

#Region "Methodes Privés"
    ''' <summary>
    ''' Demande en cours le nombre de main dans le lecteur de biometrie
    ''' (en mode direct au port COM)
    ''' </summary>
    ''' <returns>le nombre de main ou -1 si erreur</returns>
    Private Function GetNbMainsLecteur() As Integer
        ' Reads the reader info record and returns the stored hand count, or -1 if the exchange
        ' fails or the reply is shorter than expected.
        Dim i As Integer
        Dim bReaderInfo(101) As Byte
        Dim bResponse() As Byte = Nothing
        Dim Mess As String = ""
        Try
            bResponse = Nothing
            If Not DemandeReaderInfo(bResponse) Then Throw New Exception("")
            ' The length field of this reply fits in one byte, so four bytes precede the 102 info
            ' bytes and info byte i sits at bResponse(4 + i).
            For i = 0 To 101
                bReaderInfo(i) = bResponse(4 + i)
            Next
            ' The count is little-endian in info bytes 48 and 49, e.g. 44 and 1 give 44 + 256 =
            ' 300 hands.
            Return bReaderInfo(48) + bReaderInfo(49) * 256
        Catch ex As Exception
            Mess = ex.Message
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Builds the schema shared by every hand table: B_SELECT marks rows to restore or save,
    ''' Main_Id is the decimal hand number, Main_Detail nine comma-separated byte values, Main_Rejet
    ''' the threshold as a multiple of 10, Main_Authorite a value from 0 to 7 and Main_TimeZone one
    ''' byte.
    ''' </summary>
    Private Function InitDataTable() As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("B_SELECT", GetType(Boolean))
        dt.Columns.Add("Main_Id", GetType(Integer))
        dt.Columns.Add("Main_Detail", GetType(String))
        dt.Columns.Add("Main_Rejet", GetType(Integer))
        dt.Columns.Add("Main_Authorite", GetType(Integer))
        dt.Columns.Add("Main_TimeZone", GetType(Integer))

        Return dt


    End Function
    ''' <summary>
    ''' Effectuer une restauration par bloc du lecteur de biométrie à partir des données
    ''' se trouvant dans le dataset
    ''' </summary>
    Private Function RestaurerParBloc() As Boolean
        ' Without a loaded table the method reports it and leaves through Exit Function, returning
        ' the Boolean default False without touching the reader.
        If dsBiom.Tables.Count = 0 Then
            OnInfos(New InfosEventArgs("Aucune données n'a été chargées"))
            Exit Function
        End If
        Dim bOK As Boolean = False
        Dim b() As Byte = Nothing
        ' One block is 256 slots of 16 bytes. Every slot is rewritten on each pass, either with a
        ' record or with 255s, so nothing from the previous block carries into the next.
        Dim bData(4095) As Byte 'Buffer contenant les données du bloc à envoyer
        Dim Message() As Byte = Nothing
        Dim dtMains As DataTable = dsBiom.Tables(0)
        OnProgress(New ProgressEventArgs(5, "Ré-initialisation..."))
        ' Direct mode is entered before the Try so that the Finally below can resume the reader
        ' and leave direct mode on every path.
        ActiverModeTransparent(_AdrBiom) 'Activer le mode de communication directe avec le lecteur biométrique
        Try
            ' The 10 is the display duration byte. The text is two 16-character halves, the 32
            ' characters that AfficherMessage sends.
            If Not AfficherMessage("ReinitialisationPatientez ...   ", 10) Then Throw New Exception("Erreur lors de l'affichage du message de réinitialisation sur l'afficheur du lecteur")
            OnProgress(New ProgressEventArgs(30, "RAZ des toutes les mains..."))
            ' The reader's whole hand database is erased before writing, so the restore replaces
            ' the reader's contents rather than merging with them.
            If Not ClearHPDatabase() Then Throw New Exception("")
            OnProgress(New ProgressEventArgs(50, "Chargement en cours..."))
            ' Block writes are sent after the special idle command, and ResumeMode in the Finally
            ' ends that state whether or not the transfer succeeds.
            If Not PassageModeIdleNecessitantResume() Then Throw New Exception("")
            If Not AfficherMessage("Maj. des mains  Patientez ...   ", 0) Then Throw New Exception("Erreur lors de l'affichage du message de mise à jour des mains sur l'afficheur du lecteur")
            Dim nbmainmax As Integer

            Dim BloctoSend As Integer 'bloc à envoyer
            Dim iAdrMain As Integer
            Dim iNumMain As Integer
            Dim drMain As DataRow
            Dim n, iBase As Integer
            Dim NumU5, NumU4, NumU3, NumU2, NumU1 As Integer
            Dim sTmp() As String
            Dim iAut As Integer
            Dim index As Integer
            ' Number of blocks, rounded up: 300 rows give 300 / 256 + 0.9999 = 2.17, floored to 2;
            ' 256 rows give 1.9999, floored to 1; an empty table gives 0 and no block is sent.
            nbmainmax = CInt(Math.Floor(dtMains.Rows.Count / 256 + 0.9999))

            iNumMain = 0
            For BloctoSend = 0 To nbmainmax - 1
                ' The block number is announced before each 4096-byte data block, low byte first.
                If Not PreparationEnvoiBloc(BloctoSend) Then Throw New Exception("")
                For iAdrMain = 0 To 255
                    ' Slots past the table's total row count are filled with 255; the backup path
                    ' skips slots whose id bytes are all 255 and stops at a block ending in 255s.
                    If BloctoSend * 256 + iAdrMain >= dtMains.Rows.Count Then
                        'remplir avec des FF
                        For index = 0 To 15
                            bData(iAdrMain * 16 + index) = 255
                        Next
                    Else
                        drMain = dtMains.Rows(iNumMain)
                        iNumMain = iNumMain + 1
                        ' Rows whose B_SELECT is False are skipped; iNumMain walks the rows
                        ' independently of the slot index.
                        Do While Not CBool(drMain("B_SELECT"))
                            drMain = dtMains.Rows(iNumMain)
                            iNumMain = iNumMain + 1
                        Loop
                        ' The decimal hand number is split into five two-digit groups from the
                        ' right, e.g. 1234567 gives NumU5 = 67, NumU4 = 45, NumU3 = 23, NumU2 = 1,
                        ' NumU1 = 0. Subtracting the remainder first makes each division by 100
                        ' exact, so CInt never has to round.
                        iBase = CInt(drMain("Main_Id"))
                        NumU5 = iBase Mod 100
                        iBase = CInt((iBase - NumU5) / 100)
                        NumU4 = iBase Mod 100
                        iBase = CInt((iBase - NumU4) / 100)
                        NumU3 = iBase Mod 100
                        iBase = CInt((iBase - NumU3) / 100)
                        NumU2 = iBase Mod 100
                        iBase = CInt((iBase - NumU2) / 100)
                        NumU1 = iBase Mod 100

                        ' Each group is passed as decimal text through Convert.Base16To10 and
                        ' stored as one byte in slot bytes 0 to 4; the read side applies
                        ' Convert.Base10To16 to these bytes.
                        bData(iAdrMain * 16 + 0) = CByte(Convert.Base16To10(CStr(NumU1)))
                        bData(iAdrMain * 16 + 1) = CByte(Convert.Base16To10(CStr(NumU2)))
                        bData(iAdrMain * 16 + 2) = CByte(Convert.Base16To10(CStr(NumU3)))
                        bData(iAdrMain * 16 + 3) = CByte(Convert.Base16To10(CStr(NumU4)))
                        bData(iAdrMain * 16 + 4) = CByte(Convert.Base16To10(CStr(NumU5)))
                        ' Slot bytes 5 to 13 come from the first nine values of Main_Detail, each
                        ' of which must fit in a byte.
                        sTmp = CStr(drMain("Main_Detail").ToString.Trim).Split(CChar(","))
                        For n = 0 To 8
                            bData(iAdrMain * 16 + 5 + n) = CInt(sTmp(n))
                        Next

                        ' Byte 14 packs the threshold divided by 10 into the upper five bits and
                        ' the authority into the lower three, e.g. threshold 50 and authority 2
                        ' give (5 << 3) + 2 = 42.
                        iAut = 0
                        iAut += (drMain("Main_Rejet") / 10) << 3
                        iAut += drMain("Main_Authorite")
                        bData(iAdrMain * 16 + 14) = CByte(iAut)
                        ' Byte 15 is the time zone value.
                        bData(iAdrMain * 16 + 15) = drMain("Main_TimeZone")
                    End If
                Next
                ' Progress reports 60 for every block; it does not advance with the block number.
                OnProgress(New ProgressEventArgs(60))
                ' EnvoyerBloc allows 10 seconds per attempt for the status reply to a 4096-byte
                ' block.
                If Not EnvoyerBloc(bData) Then Throw New Exception("")
            Next
            bOK = True
        Catch ex As Exception
            OnInfos(New InfosEventArgs("Erreur lors de la restitution des mains sur le lecteur de biométrie"))
            bOK = False
        Finally
            ' The Finally resumes the reader and leaves direct mode whether the transfer completed
            ' or failed part way; the closing message is shown only on success.
            OnProgress(New ProgressEventArgs(80))
            Threading.Thread.Sleep(500)
            If Not ResumeMode() Then OnInfos(New InfosEventArgs("Erreur lors de la sortie du mode Biométrie à la fin de la restauration du lecteur"))
            OnProgress(New ProgressEventArgs(90))
            If bOK Then
                If Not AfficherMessage("Maj. des mains  terminee", 4) Then OnInfos(New InfosEventArgs("Erreur lors de l'affichage du message de fin de mise à jour des mains sur l'afficheur du lecteur"))
            End If
            DesactiverModeTransparent() 'Desactiver le mode de communication directe avec le lecteur biométrique
            OnProgress(New ProgressEventArgs(100))
        End Try
        Return bOK
    End Function

    ''' <summary>
    ''' Sauvegarder les données se trouvant dans la lecteur dans un fichier ou un dataTable
    ''' </summary>
    ''' <param name="sFichier">nom du fichier à sauvegarder</param>
    ''' <param name="dtMains">dataTable à remplir</param>
    Public Function SauvegarderParBloc(Optional ByVal sFichier As String = "", Optional ByRef dtMains As DataTable = Nothing) As Boolean
        ' Reads the reader's database block by block into one growing byte array, then decodes its
        ' 16-byte slots into a hand table. The table is written to sFichier when a name is given
        ' and copied into dtMains when the caller passes an existing table; a Nothing dtMains
        ' receives nothing. Unlike the other hand operations, this method does not leave direct
        ' mode at the end.
        Dim bOK As Boolean = False
        Dim bResponse() As Byte = Nothing
        Dim bDataBank() As Byte = Nothing
        Try
            OnProgress(New ProgressEventArgs(50, "Init. en cours ..."))
            ActiverModeTransparent(_AdrBiom) 'Activer le mode de communication directe avec le lecteur biométrique
            OnProgress(New ProgressEventArgs(100, "Init. en cours ..."))
            ' The idle command is sent before reading blocks; ResumeMode in the Finally ends it.
            If Not PassageModeIdleNecessitantResume() Then Throw New Exception("")
            Dim iBloc As Integer = 0
            OnProgress(New ProgressEventArgs(0, "Récupération du nombre de mains dans le lecteur"))
            ' Block count uses the same rounding up as the restore, from the hand count in the
            ' reader info. If that request fails, -1 gives Floor(-0.0039 + 0.9999) = 0 and no
            ' block is read.
            Dim NbMainMax As Integer = CInt(Math.Floor(GetNbMainsLecteur() / 256 + 0.9999))
            If Not AfficherMessage("Svg. des mains  Patientez ...   ", 0) Then Throw New Exception("Erreur lors de l'affichage du message de sauvegarde sur l'afficheur du lecteur")
            For iBloc = 0 To NbMainMax - 1
                Dim s As String = String.Format("Sauvegarde en cours sur adr {0} ... ", _AdrBiom.ToString)
                s &= String.Format(" Bloc {0} sur {1}", iBloc + 1, NbMainMax)
                ' The percentage is the same share for every block, e.g. 3 blocks give 33 each
                ' time, not a running total.
                OnProgress(New ProgressEventArgs(CInt(100 / NbMainMax), s))
                ' DemandeBloc waits up to 16 seconds per attempt for a 4096-byte reply.
                If Not DemandeBloc(iBloc, bResponse) Then Throw New Exception("")
                Dim iMem As Integer = 0
                ' The bank grows by 4096 bytes per block through ReDim Preserve, and iMem is the
                ' offset where this block's bytes start.
                If bDataBank Is Nothing Then
                    iMem = 0
                    ReDim bDataBank(4096 - 1)
                Else
                    iMem = bDataBank.Length
                    ReDim Preserve bDataBank(bDataBank.Length + 4096 - 1)
                End If
                For i As Integer = 0 To 4095
                    ' The reply carries a two-byte length field, so five bytes precede the data
                    ' and block byte i is at bResponse(5 + i).
                    bDataBank(iMem + i) = bResponse(5 + i)
                Next i
                'Si on a atteint la fin de la base de données
                'Vérifier s'il reste des blocs non lus
                If bDataBank(bDataBank.Length - 9) = Byte.MaxValue AndAlso _
                   bDataBank(bDataBank.Length - 8) = Byte.MaxValue AndAlso _
                   bDataBank(bDataBank.Length - 7) = Byte.MaxValue AndAlso _
                   bDataBank(bDataBank.Length - 6) = Byte.MaxValue AndAlso _
                   bDataBank(bDataBank.Length - 5) = Byte.MaxValue AndAlso _
                   bDataBank(bDataBank.Length - 4) = Byte.MaxValue AndAlso _
                   bDataBank(bDataBank.Length - 3) = Byte.MaxValue AndAlso _
                   bDataBank(bDataBank.Length - 2) = Byte.MaxValue AndAlso _
                   bDataBank(bDataBank.Length - 1) = Byte.MaxValue Then
                    ' Reading stops early when the last nine bytes of the block just appended,
                    ' bytes 7 to 15 of its final slot, are all 255, as the restore writes for
                    ' unused slots.
                    Exit For
                End If
            Next iBloc
            bOK = True
        Catch ex As Exception
            ' The error text combines the exception message, when it is not empty, with the
            ' description of the last exchange's error code.
            Dim sMess As String = String.Format("Erreur lors de la sauvegarde des mains sur le lecteur de biométrie d'adresse {0}", _AdrBiom) & vbCrLf
            sMess &= IIf(ex.Message.Length > 0, ex.Message & vbCrLf, "") & GetMessageErreur()
            OnInfos(New InfosEventArgs(sMess))
            bOK = False
        Finally
            Threading.Thread.Sleep(500)
            ' Inside the Finally, a failed resume or closing message throws out of the method, so
            ' the blocks read are then not decoded or saved.
            If Not ResumeMode() Then Throw New Exception("Erreur lors de la sortie du mode Biométrie à la fin de la sauvegarde du lecteur")
            If bOK Then
                If Not AfficherMessage("Svg. realisee   avec succes", 8) Then Throw New Exception("Erreur lors de l'affichage du message de fin de sauvegarde sur l'afficheur du lecteur")
            End If
            ' Decoding runs on whatever was read, even after a failure part way, so a partial
            ' backup can still be written.
            If Not bDataBank Is Nothing Then
                If bDataBank.Length > 0 Then
                    ' The table comes from InitDataTable so it matches what RestaurerParBloc and
                    ' SaveToDat read.
                    Dim dt As DataTable = InitDataTable()

                    Dim iNbMainMax As Integer = 0
                    Dim iIndex As Integer = 0
                    ' Counts slots whose first byte is not 255; only that many slots from the
                    ' front of the bank are decoded below, so used slots are taken to be packed at
                    ' the start.
                    For iIndex = 0 To CInt(bDataBank.Length / 16 - 1)
                        If bDataBank(iIndex * 16) <> 255 Then iNbMainMax += 1
                    Next iIndex

                    Dim iNumU5 As Integer = 0
                    Dim iNumU4 As Integer = 0
                    Dim iNumU3 As Integer = 0
                    Dim iNumU2 As Integer = 0
                    Dim iNumU1 As Integer = 0

                    Dim dr As DataRow
                    Dim bDetail As Byte
                    Dim iTimeZone As Integer = 0
                    Dim iPourcentage As Decimal = 0

                    Dim sMess As String = String.Format("Sauvegarde par bloc des mains du lecteur de biométrie d'adresse {0} ...", _AdrBiom)
                    OnProgress(New ProgressEventArgs(sMess))

                    bIdMalLu = False
                    iNbIdMalLu = 0

                    For iIndex = 0 To iNbMainMax - 1
                        iNumU1 = bDataBank(16 * iIndex + 0)
                        iNumU2 = bDataBank(16 * iIndex + 1)
                        iNumU3 = bDataBank(16 * iIndex + 2)
                        iNumU4 = bDataBank(16 * iIndex + 3)
                        iNumU5 = bDataBank(16 * iIndex + 4)
                        bIdMalLu = False
                        'Si main est différent de FF FF FF FF FF
                        If iNumU1 <> 255 OrElse _
                           iNumU2 <> 255 OrElse _
                           iNumU3 <> 255 OrElse _
                           iNumU4 <> 255 OrElse _
                           iNumU5 <> 255 Then
                            Try
                                ' Each id byte goes back through Convert.Base10To16; if any
                                ' conversion throws, the slot is counted as badly read and left
                                ' out of the table.
                                iNumU1 = CInt(Convert.Base10To16(CStr(iNumU1)))
                                iNumU2 = CInt(Convert.Base10To16(CStr(iNumU2)))
                                iNumU3 = CInt(Convert.Base10To16(CStr(iNumU3)))
                                iNumU4 = CInt(Convert.Base10To16(CStr(iNumU4)))
                                iNumU5 = CInt(Convert.Base10To16(CStr(iNumU5)))
                            Catch ex As Exception
                                bIdMalLu = True
                                iNbIdMalLu += 1
                            End Try
                            If Not bIdMalLu Then
                                dr = dt.NewRow
                                dr("B_SELECT") = True
                                ' The five groups are recombined as base-100 digits, e.g. 0, 1,
                                ' 23, 45, 67 give 1234567.
                                dr("Main_Id") = ((((iNumU1 * 100) + iNumU2) * 100 + iNumU3) * 100 + iNumU4) * 100 + iNumU5
                                ' Main_Detail is rebuilt as nine comma-separated decimal values
                                ' from bytes 5 to 13, the format RestaurerParBloc and SaveToDat
                                ' split again.
                                dr("Main_Detail") = bDataBank(16 * iIndex + 5).ToString.Trim
                                dr("Main_Detail") &= "," & bDataBank(16 * iIndex + 6).ToString.Trim
                                dr("Main_Detail") &= "," & bDataBank(16 * iIndex + 7).ToString.Trim
                                dr("Main_Detail") &= "," & bDataBank(16 * iIndex + 8).ToString.Trim
                                dr("Main_Detail") &= "," & bDataBank(16 * iIndex + 9).ToString.Trim
                                dr("Main_Detail") &= "," & bDataBank(16 * iIndex + 10).ToString.Trim
                                dr("Main_Detail") &= "," & bDataBank(16 * iIndex + 11).ToString.Trim
                                dr("Main_Detail") &= "," & bDataBank(16 * iIndex + 12).ToString.Trim
                                dr("Main_Detail") &= "," & bDataBank(16 * iIndex + 13).ToString.Trim

                                bDetail = bDataBank(16 * iIndex + 14)
                                ' The upper five bits times 10 give the threshold, except 31 (any
                                ' byte of 248 or more), which maps to 0; the lower three bits are
                                ' the authority, e.g. 42 gives 50 and 2.
                                dr("Main_Rejet") = IIf(bDetail >> 3 = 31, 0, (bDetail >> 3) * 10)
                                dr("Main_Authorite") = bDetail And 7
                                iTimeZone = bDataBank(16 * iIndex + 15)
                                dr("Main_TimeZone") = iTimeZone
                                dt.Rows.Add(dr)
                            End If
                        End If
                        ' Progress advances by 100 / iNbMainMax per slot, e.g. 4 slots give 25,
                        ' 50, 75 and 100.
                        iPourcentage += 100 / iNbMainMax
                        OnProgress(New ProgressEventArgs(Decimal.ToInt32(iPourcentage)))
                    Next iIndex
                    ' The file is written only when a name was given; otherwise the backup stays
                    ' in memory.
                    If sFichier.Length > 0 Then SaveToDat(sFichier, dt)
                    ' dt.Copy gives the caller a separate table, and because the parameter is
                    ' ByRef the caller's variable is replaced by it.
                    If Not dtMains Is Nothing Then dtMains = dt.Copy
                    OnProgress(New ProgressEventArgs(100))
                End If
            End If
        End Try

        Return bOK
    End Function

    ''' <summary>
    ''' Sauvegarder le dataTable dans un fichier
    ''' </summary>
    ''' <param name="sNomFichier">nom du fichier</param>
    ''' <param name="dt">table des mains</param>
    Private Sub SaveToDat(ByVal sNomFichier As String, ByVal dt As DataTable)
        ' Writes each selected row as a 16-byte slot in the same layout as a reader block, packed
        ' from the start of the file.
        Dim dr As DataRow
        ' The buffer is sized for every row, selected or not; slots not used by selected rows stay
        ' zero-filled at the end of the file.
        Dim bData(16 * dt.Rows.Count - 1) As Byte
        Dim iBloc As Integer = 0
        ' iBloc counts only written rows, so selected rows are stored without gaps between them.
        For i = 0 To dt.Rows.Count - 1
            dr = dt.Rows(i)
            If CBool(dr("B_SELECT")) Then
                Dim iNumMain As Integer = CInt(dr("Main_Id"))
                Dim iNumU5 As Integer = iNumMain Mod 100
                iNumMain = CInt((iNumMain - iNumU5) / 100)
                Dim iNumU4 As Integer = iNumMain Mod 100
                iNumMain = CInt((iNumMain - iNumU4) / 100)
                Dim iNumU3 As Integer = iNumMain Mod 100
                iNumMain = CInt((iNumMain - iNumU3) / 100)
                Dim iNumU2 As Integer = iNumMain Mod 100
                iNumMain = CInt((iNumMain - iNumU2) / 100)
                Dim iNumU1 As Integer = iNumMain Mod 100
                ' Same two-digit group encoding as RestaurerParBloc, most significant group first.
                bData(iBloc * 16 + 0) = CByte(Convert.Base16To10(CStr(iNumU1)))
                bData(iBloc * 16 + 1) = CByte(Convert.Base16To10(CStr(iNumU2)))
                bData(iBloc * 16 + 2) = CByte(Convert.Base16To10(CStr(iNumU3)))
                bData(iBloc * 16 + 3) = CByte(Convert.Base16To10(CStr(iNumU4)))
                bData(iBloc * 16 + 4) = CByte(Convert.Base16To10(CStr(iNumU5)))
                Dim sDetail() As String = dr("Main_Detail").ToString.Trim.Split(CChar(","c))
                For iIndex As Integer = 0 To 8
                    bData(iBloc * 16 + 5 + iIndex) = CInt(sDetail(iIndex))
                Next iIndex

                Dim iAut As Integer = 0
                ' Same byte 14 packing as the restore: threshold / 10 in the upper five bits,
                ' authority in the lower three.
                iAut += (dr("Main_Rejet") / 10) << 3
                iAut += dr("Main_Authorite")
                bData(iBloc * 16 + 14) = CByte(iAut)
                bData(iBloc * 16 + 15) = dr("Main_TimeZone")
                iBloc += 1
            End If
        Next i
        'Créer le répertoire s'il n'existe pas
        Try
            ' Failures while creating the directory are ignored here; WriteAllBytes then raises
            ' any remaining path error to the caller.
            Dim sDir As String = Path.GetDirectoryName(sNomFichier)
            If Not Directory.Exists(sDir) Then
                Directory.CreateDirectory(sDir)
            End If
        Catch ex As Exception

        End Try
        ' WriteAllBytes creates the file or overwrites an existing one.
        File.WriteAllBytes(sNomFichier, bData)

    End Sub
    ''' <summary>
    ''' Charger une liste de main (.DAT) dans le dataset du lecteur
    ''' </summary>
    ''' <param name="sFichierMains">nom du fichier à charger</param>
    ''' <returns>vrai si réussi</returns>
    Private Function SelectListeMainsDAT(ByVal sFichierMains As String) As Boolean
        ' Reads a .DAT file as consecutive 16-byte slots and rebuilds dsBiom with one table of the
        ' decoded hands. Slots whose five id bytes are all 255 are skipped, and slots whose id
        ' bytes fail conversion are counted and reported at the end.
        Dim bOK As Boolean = False
        Dim bDataBank() As Byte = File.ReadAllBytes(sFichierMains)
        Dim iNbMainDataBank As Integer = CInt(bDataBank.Length / 16)
        Dim dt As DataTable = InitDataTable()

        Dim iNumU5, iNumU4, iNumU3, iNumU2, iNumU1 As Integer
        iNumU1 = 0
        iNumU2 = 0
        iNumU3 = 0
        iNumU4 = 0
        iNumU5 = 0

        Dim iTmz As Integer
        Dim bErreur As Boolean = False
        ' This local counter hides the class field of the same name, so loading a file leaves the
        ' field unchanged.
        Dim iNbIdMalLu As Integer = 0

        bErreur = False
        iNbIdMalLu = 0

        Dim dr As DataRow
        Dim i As Integer
        Dim bDetail As Byte

        ' Tables are cleared before parsing and the new table is added only after every slot is
        ' read, so a failure leaves dsBiom empty and RestaurerParBloc then reports that nothing
        ' was loaded.
        dsBiom.Tables.Clear()
        Try
            For i = 0 To iNbMainDataBank - 1
                iNumU1 = bDataBank(16 * i + 0)
                iNumU2 = bDataBank(16 * i + 1)
                iNumU3 = bDataBank(16 * i + 2)
                iNumU4 = bDataBank(16 * i + 3)
                iNumU5 = bDataBank(16 * i + 4)
                'Si main différent de FF FF FF FF FF
                If iNumU1 <> 255 OrElse _
                   iNumU2 <> 255 OrElse _
                   iNumU3 <> 255 OrElse _
                   iNumU4 <> 255 OrElse _
                   iNumU5 <> 255 Then
                    bErreur = False
                    Try
                        ' Conversion starts again from the raw bytes, the same way
                        ' SauvegarderParBloc decodes a backup.
                        iNumU1 = CInt(Convert.Base10To16(CStr(bDataBank(16 * i + 0))))
                        iNumU2 = CInt(Convert.Base10To16(CStr(bDataBank(16 * i + 1))))
                        iNumU3 = CInt(Convert.Base10To16(CStr(bDataBank(16 * i + 2))))
                        iNumU4 = CInt(Convert.Base10To16(CStr(bDataBank(16 * i + 3))))
                        iNumU5 = CInt(Convert.Base10To16(CStr(bDataBank(16 * i + 4))))
                    Catch ex As Exception
                        bErreur = True
                        iNbIdMalLu += 1
                    End Try
                    If Not bErreur Then
                        dr = dt.NewRow
                        dr("B_SELECT") = True
                        dr("Main_Id") = ((((iNumU1 * 100) + iNumU2) * 100 + iNumU3) * 100 + iNumU4) * 100 + iNumU5
                        dr("Main_Detail") = bDataBank(16 * i + 5).ToString.Trim
                        dr("Main_Detail") &= "," & bDataBank(16 * i + 6).ToString.Trim
                        dr("Main_Detail") &= "," & bDataBank(16 * i + 7).ToString.Trim
                        dr("Main_Detail") &= "," & bDataBank(16 * i + 8).ToString.Trim
                        dr("Main_Detail") &= "," & bDataBank(16 * i + 9).ToString.Trim
                        dr("Main_Detail") &= "," & bDataBank(16 * i + 10).ToString.Trim
                        dr("Main_Detail") &= "," & bDataBank(16 * i + 11).ToString.Trim
                        dr("Main_Detail") &= "," & bDataBank(16 * i + 12).ToString.Trim
                        dr("Main_Detail") &= "," & bDataBank(16 * i + 13).ToString.Trim

                        bDetail = bDataBank(16 * i + 14)
                        ' Same unpacking as the backup: upper five bits times 10 with 31 meaning
                        ' 0, lower three bits as the authority.
                        dr("Main_Rejet") = IIf(bDetail >> 3 = 31, 0, (bDetail >> 3) * 10)
                        dr("Main_Authorite") = bDetail And 7
                        iTmz = bDataBank(16 * i + 15)
                        dr("Main_TimeZone") = iTmz
                        dt.Rows.Add(dr)
                    End If
                End If
            Next i
            If Not dt Is Nothing Then dsBiom.Tables.Add(dt)
            bOK = True
        Catch ex As Exception
            OnInfos(New InfosEventArgs("Erreur lors du traitement du fichier '" & sFichierMains & "'"))
            bOK = False
        End Try

        ' The bad-slot count is reported whether or not parsing succeeded; a count of 0 reports
        ' nothing.
        Select Case iNbIdMalLu
            Case 0
            Case 1
                OnInfos(New InfosEventArgs("1 main mal lue"))
            Case Else 'Plusieurs
                OnInfos(New InfosEventArgs(iNbIdMalLu & " mains ont été mal lues"))
        End Select
        Return bOK

    End Function

    ''' <summary>
    ''' Activer le mode de communication ascii sur le lecteur de biometrie
    ''' </summary>
    ''' <param name="adr">Adresse du lecteur de biométie</param>
    Private Sub ActiverModeTransparent(ByVal adr As Integer)
        ' Address 0 skips the switch entirely, so with AdrBiom at 0 commands are sent without
        ' entering direct mode.
        If adr = 0 Then Exit Sub
        Try
            ' The exit sequence is sent first so the switch starts from the same state even if a
            ' previous session was not closed.
            DesactiverModeTransparent()
            ' The ASCII request with command "O" must succeed before the fixed byte sequences are
            ' sent; any failure jumps to the Catch, which sends the exit sequence again.
            If GetTransBiometrie(adr, "O", "", False) <> "0" Then Throw New Exception("")
            Threading.Thread.Sleep(300)
            Dim bCheckSum() As Byte = {11, 14, 17, 19, 20}
            ' Two fixed byte sequences follow, each with a 300 ms pause, so the whole switch takes
            ' well over two seconds counting the exit sequence's own wait.
            PortBiom.Envoyer(0, bCheckSum)
            Threading.Thread.Sleep(300)

            Dim bExitAuto() As Byte = {16}
            PortBiom.Envoyer(0, bExitAuto)
            Threading.Thread.Sleep(300)
        Catch ex As Exception
            DesactiverModeTransparent()
        End Try

    End Sub

    ''' <summary>
    ''' Désactiver le mode de communication ascii sur le lecteur de biometrie
    ''' </summary>
    Private Sub DesactiverModeTransparent()
        ' Sends a fixed four-byte sequence to leave direct mode, then waits 1.5 seconds. PortBiom
        ' must be set, or the call throws.
        Dim bCloseApplication() As Byte = {90, 90, 3, 3}
        PortBiom.Envoyer(0, bCloseApplication)
        Threading.Thread.Sleep(1500)
    End Sub

    ''' <summary>
    ''' Emettre des infos en mode ascii
    ''' </summary>
    ''' <param name="adr">Adresse du lecteur de biométie</param>
    ''' <param name="CF">commande ou réponse</param>
    ''' <param name="msg">message additionnel</param>
    ''' <param name="trace">tracer ou non la commande dans le TextBox </param>
    ''' <returns>retour de la fonction codé</returns>
    Private Function GetTransBiometrie(ByVal adr As Integer, ByVal CF As String, ByVal msg As String, ByVal trace As Boolean) As String
        ' Sends an ASCII frame of STX, the address as Convert.ToHex text, the command, the message
        ' and ETX, then waits up to 5 seconds for any incoming byte and answers it with ACK
        ' (character 6). Returns "-9" if sending fails and "-1" on other exceptions; otherwise "0"
        ' whether or not anything arrived, and the reply's content is not read.
        Dim sHex, sFinal As String
        Dim sResponse As String
        Dim sResult As String = ""
        Try
            sHex = Convert.ToHex(adr)
            Try
                sFinal = Chr(2) & sHex & CF & msg & Chr(3)
                ' The buffer is emptied before sending so that BufferIN.Length > 0 below reflects
                ' only bytes that arrived after this request.
                PortBiom.ViderBuffer()
                PortBiom.Envoyer(sFinal)
                Threading.Thread.Sleep(30)
            Catch ex As Exception
                Return "-9"
            End Try
            Dim oChrono As New Chrono
            oChrono.DureeEnSeconde = 5
            oChrono.StartChrono()
            sResponse = ""
            ' Polls every 50 ms; the ACK is sent once and the loop ends at the first byte
            ' received.
            While Not oChrono.IfTimeOut
                If PortBiom.BufferIN.Length > 0 Then
                    PortBiom.Envoyer(Chr(6))
                    Threading.Thread.Sleep(30)
                    Exit While
                End If
                Threading.Thread.Sleep(50)
            End While

            Return "0"
        Catch ex As Exception
            Return "-1"
        End Try
    End Function

    ''' <summary>
    ''' Activer le mode CheckSum sur le lecteur de biometrie
    ''' </summary>
    ''' <returns>vrai si réussi</returns>
    Public Function ActiverModeChecksum() As Boolean
        ' Sends ";" without payload and expects a status reply within 3 seconds per attempt;
        ' OpenPortBiom uses it to confirm that the reader answers.
        Dim bOK As Boolean = False
        Dim bResponse() As Byte = Nothing
        Try
            If Not DialogueLecteurBiometrie(FonctionLecteurBIO._ptvirgule_status_chksum, Nothing, ReponseLecteurBIO._0_envoi_status, 3, bResponse) Then Throw New Exception("")
            bOK = True
        Catch ex As Exception
            bOK = False
        End Try
        Return bOK
    End Function


    ''' <summary>
    ''' Afficher un message sur le lecteur de biometrie
    ''' </summary>
    ''' <param name="sMessage">message à afficher</param>
    ''' <param name="iNbDemiSeconde">durée de vie du message</param>
    ''' <returns>vrai si réussi</returns>
    Public Function AfficherMessage(ByVal sMessage As String, ByVal iNbDemiSeconde As Integer) As Boolean
        ' Builds the 37-byte payload of the "P" command: byte 0 is 255, byte 1 the duration, bytes
        ' 2 to 4 zero, and bytes 5 to 36 the first 32 characters of the text padded with spaces
        ' (32). Longer texts are cut at 32 characters.
        Dim bData(36) As Byte
        Dim bReponse() As Byte = Nothing
        Dim i As Integer

        Try
            bData(0) = 255
            ' CByte throws for values outside 0 to 255, which the Catch turns into False.
            bData(1) = CByte(iNbDemiSeconde)
            bData(2) = 0
            bData(3) = 0
            bData(4) = 0
            For i = 0 To 31
                If i < sMessage.Length Then
                    ' Each character code must fit in a byte; a larger code raises an overflow on
                    ' the implicit conversion, which the Catch turns into False.
                    bData(5 + i) = AscW(sMessage.Chars(i))
                Else
                    bData(5 + i) = 32
                End If
            Next i
            ' The status reply is awaited for 5 seconds per attempt.
            If Not DialogueLecteurBiometrie(FonctionLecteurBIO._P_envoi_message, bData, ReponseLecteurBIO._0_envoi_status, 5, bReponse) Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Suppression d'une main dans la base de données du lecteur
    ''' </summary>
    ''' <param name="iNumMain">n° de la main</param>
    ''' <returns>vrai si réussi</returns>
    Private Function SupprimerMain(ByVal iNumMain As Integer) As Boolean
        ' Encodes the hand number into five id bytes the same way as the restore and sends "?",
        ' returning whether a status reply came back within 5 seconds per attempt. Exceptions are
        ' reported through InfosMessage and give False.
        Dim bData(4) As Byte
        Dim bResponse() As Byte = Nothing
        Dim bOK As Boolean = False
        Try
            Dim NumU5, NumU4, NumU3, NumU2, NumU1 As Integer
            ' Two decimal digits per byte, most significant group in bData(0), e.g. 1234567 gives
            ' 0, 1, 23, 45, 67.
            NumU5 = iNumMain Mod 100
            iNumMain = CInt((iNumMain - NumU5) / 100)
            NumU4 = iNumMain Mod 100
            iNumMain = CInt((iNumMain - NumU4) / 100)
            NumU3 = iNumMain Mod 100
            iNumMain = CInt((iNumMain - NumU3) / 100)
            NumU2 = iNumMain Mod 100
            iNumMain = CInt((iNumMain - NumU2) / 100)
            NumU1 = iNumMain Mod 100
            bData(0) = CByte(Convert.Base16To10(CStr(NumU1)))
            bData(1) = CByte(Convert.Base16To10(CStr(NumU2)))
            bData(2) = CByte(Convert.Base16To10(CStr(NumU3)))
            bData(3) = CByte(Convert.Base16To10(CStr(NumU4)))
            bData(4) = CByte(Convert.Base16To10(CStr(NumU5)))
            bOK = DialogueLecteurBiometrie(FonctionLecteurBIO._interro_del_main, bData, ReponseLecteurBIO._0_envoi_status, 5, bResponse)
        Catch ex As Exception
            OnInfos(New InfosEventArgs(ex.Message))
        End Try
        Return bOK

    End Function
    ''' <summary>
    ''' Transférer une main dans le lecteur de biometrie
    ''' </summary>
    ''' <param name="iNumMain">n° de la main</param>
    ''' <param name="sDetail">détail de la main</param>
    ''' <param name="iSeuilRejet">seuil de rejet</param>
    ''' <param name="iAuthorite">authorité de la main</param>
    ''' <param name="iTimeZone">time zone</param>
    ''' <returns>vrai si réussi</returns>
    Private Function TransfererMain(ByVal iNumMain As Integer, ByVal sDetail As String, ByVal iSeuilRejet As Integer, ByVal iAuthorite As Integer, ByVal iTimeZone As Integer) As Boolean

        ' Writes one 16-byte hand record with "7" after deleting any record with the same number,
        ' so the write replaces rather than duplicates; if the deletion fails nothing is sent.
        Dim bData(15) As Byte
        Dim bResponse() As Byte = Nothing
        Try
            If Not SupprimerMain(iNumMain) Then Return False
            Dim NumU5, NumU4, NumU3, NumU2, NumU1 As Integer
            NumU5 = iNumMain Mod 100
            iNumMain = CInt((iNumMain - NumU5) / 100)
            NumU4 = iNumMain Mod 100
            iNumMain = CInt((iNumMain - NumU4) / 100)
            NumU3 = iNumMain Mod 100
            iNumMain = CInt((iNumMain - NumU3) / 100)
            NumU2 = iNumMain Mod 100
            iNumMain = CInt((iNumMain - NumU2) / 100)
            NumU1 = iNumMain Mod 100
            bData(0) = CByte(Convert.Base16To10(CStr(NumU1)))
            bData(1) = CByte(Convert.Base16To10(CStr(NumU2)))
            bData(2) = CByte(Convert.Base16To10(CStr(NumU3)))
            bData(3) = CByte(Convert.Base16To10(CStr(NumU4)))
            bData(4) = CByte(Convert.Base16To10(CStr(NumU5)))
            Dim sTemp() As String
            ' sDetail must hold at least nine comma-separated values, each from 0 to 255, or the
            ' conversion throws and the function returns False.
            sTemp = sDetail.Trim.Split(CChar(","))
            For n = 0 To 8
                bData(5 + n) = CInt(sTemp(n))
            Next
            Dim Rejet As Integer
            Rejet = 0
            ' The threshold divided by 10 is rounded by CLng before shifting, e.g. threshold 50
            ' and authority 3 give (5 << 3) + 3 = 43; the sum must fit in one byte for CByte
            ' below.
            Rejet += CLng(iSeuilRejet / 10) << 3
            Rejet += iAuthorite
            bData(14) = CByte(Rejet)
            bData(15) = CByte(iTimeZone)

            If Not DialogueLecteurBiometrie(FonctionLecteurBIO._7_envoi_main, bData, ReponseLecteurBIO._0_envoi_status, 5, bResponse) Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Supprimer la base de données du lecteur de biometrie
    ''' </summary>
    ''' <returns>vrai si réussi</returns>
    Private Function ClearHPDatabase() As Boolean
        ' Sends ">" without payload, allowing 8 seconds per attempt for the status reply.
        Dim bResponse() As Byte = Nothing
        Try
            If Not DialogueLecteurBiometrie(FonctionLecteurBIO._superieur_efface_db, Nothing, ReponseLecteurBIO._0_envoi_status, 8, bResponse) Then Throw New Exception("")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Permet de passer en mode Idle pour effectuer des switches périodiques séquentiels
    ''' </summary>
    ''' <returns>vrai si réussi</returns>
    Private Function PassageModeIdleNecessitantResume() As Boolean
        ' Sends "e" without payload with a one-second reply timeout per attempt; both bulk
        ' transfers send it before moving blocks and end it with ResumeMode.
        Dim bResponse() As Byte = Nothing
        Try
            If Not DialogueLecteurBiometrie(FonctionLecteurBIO._e_mode_idle_special, Nothing, ReponseLecteurBIO._0_envoi_status, 1, bResponse) Then Throw New Exception("")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Préparation de l'envoi du bloc de main dans le lecteur
    ''' </summary>
    ''' <param name="iNumBloc">n° du bloc à envoyer</param>
    ''' <returns>vrai si réussi</returns>
    Private Function PreparationEnvoiBloc(ByVal iNumBloc As Integer) As Boolean
        ' Announces which block the next "G" command carries, as a little-endian 16-bit number,
        ' e.g. block 300 is sent as 44 then 1.
        Dim bData(1) As Byte
        Dim bResponse() As Byte = Nothing
        Try
            bData(0) = CByte(iNumBloc And &HFF)
            bData(1) = CByte(iNumBloc >> 8 And &HFF)
            If Not DialogueLecteurBiometrie(FonctionLecteurBIO._F_envoi_numero_bloc, bData, ReponseLecteurBIO._0_envoi_status, 5, bResponse) Then Throw New Exception("")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Envoyer un bloc de données vers le lecteur
    ''' </summary>
    ''' <param name="oData">données du bloc</param>
    ''' <returns>vrai si réussi</returns>
    Private Function EnvoyerBloc(ByVal oData() As Byte) As Boolean
        ' Sends a 4096-byte block with "G"; PreparerTrameDirecte copies exactly 4096 bytes, so
        ' oData must be at least that long.
        Dim bResponse() As Byte = Nothing
        Try
            If Not DialogueLecteurBiometrie(FonctionLecteurBIO._G_envoi_data_bloc, oData, ReponseLecteurBIO._0_envoi_status, 10, bResponse) Then Throw New Exception("")
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Envoyer la demande d'un bloc de données du lecteur (bloc de 4096 octets)
    ''' </summary>
    ''' <param name="iNumBloc">n° du bloc à demander</param>
    ''' <returns>vrai si réussi</returns>
    Private Function DemandeBloc(ByVal iNumBloc As Integer, ByRef oReponse() As Byte) As Boolean
        ' Requests block iNumBloc with "H" and returns the whole reply frame through oReponse,
        ' with data from index 5; oReponse is Nothing when the request fails before a reply.
        Dim bData(1) As Byte
        oReponse = Nothing

        Try
            bData(0) = CByte(iNumBloc And &HFF)
            bData(1) = CByte(iNumBloc >> 8 And &HFF)
            If Not DialogueLecteurBiometrie(FonctionLecteurBIO._H_demande_data_bloc, bData, ReponseLecteurBIO._6_envoi_data_bank, 16, oReponse) Then Throw New Exception("")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reprendre le fonctionnement du cycle classique du lecteur de biometrie
    ''' </summary>
    ''' <returns>vrai si réussi</returns>
    Private Function ResumeMode() As Boolean
        ' Sends "1" to end the idle state entered by PassageModeIdleNecessitantResume, with a
        ' one-second timeout per attempt.
        Dim bResponse() As Byte = Nothing

        Try
            If Not DialogueLecteurBiometrie(FonctionLecteurBIO._1_resume, Nothing, ReponseLecteurBIO._0_envoi_status, 1, bResponse) Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' demander la lecture d'une main dans le lecteur de biometrie
    ''' </summary>
    ''' <param name="iNumMain">numéro de la main</param>
    ''' <param name="sDetail">détail de la main</param>
    ''' <param name="iRejet">Seuil de rejet</param>
    ''' <param name="iAuthority">authorité de la main</param>
    ''' <param name="bMainTrouvee">vrai si la main est présente dans le lecteur</param>
    ''' <returns>vrai si réussi</returns>
    Private Function LireMain(ByVal iNumMain As Integer, ByRef sDetail As String, ByRef iRejet As Integer, ByRef iAuthority As Integer, ByRef bMainTrouvee As Boolean) As Boolean

        ' Requests the record of iNumMain with "8" and decodes the 16-byte user record reply. The
        ' ByRef outputs are set only when a record is found, and False is returned only when the
        ' exchange itself fails or throws.
        Dim bData() As Byte = Nothing 'trame envoyée au lecteur
        Dim bResponse() As Byte = Nothing 'trame reçue par le lecteur
        Try
            ' Same five-byte id encoding as SupprimerMain.
            ReDim bData(4)
            Dim NumU5, NumU4, NumU3, NumU2, NumU1 As Integer
            NumU5 = iNumMain Mod 100
            iNumMain = CInt((iNumMain - NumU5) / 100)
            NumU4 = iNumMain Mod 100
            iNumMain = CInt((iNumMain - NumU4) / 100)
            NumU3 = iNumMain Mod 100
            iNumMain = CInt((iNumMain - NumU3) / 100)
            NumU2 = iNumMain Mod 100
            iNumMain = CInt((iNumMain - NumU2) / 100)
            NumU1 = iNumMain Mod 100
            bData(0) = CByte(Convert.Base16To10(CStr(NumU1)))
            bData(1) = CByte(Convert.Base16To10(CStr(NumU2)))
            bData(2) = CByte(Convert.Base16To10(CStr(NumU3)))
            bData(3) = CByte(Convert.Base16To10(CStr(NumU4)))
            bData(4) = CByte(Convert.Base16To10(CStr(NumU5)))
            If Not DialogueLecteurBiometrie(FonctionLecteurBIO._8_demande_main, bData, ReponseLecteurBIO._2_envoi_user_record, 5, bResponse) Then Return False
            ' A reply whose five id bytes, frame bytes 4 to 8, are all zero means no record exists
            ' for that number.
            If bResponse(4) = 0 AndAlso bResponse(5) = 0 AndAlso bResponse(6) = 0 AndAlso bResponse(7) = 0 AndAlso bResponse(8) = 0 Then
                bMainTrouvee = False
            Else
                bMainTrouvee = True
                Dim i As Integer
                sDetail = ""
                ' Frame bytes 9 to 17 become the nine comma-separated detail values, e.g.
                ' "12,0,255,...".
                For i = 0 To 8
                    If sDetail.Length > 0 Then
                        sDetail &= ","
                    End If
                    sDetail &= CStr(bResponse(9 + i))
                Next i
                Dim Rejet As Integer
                ' Frame byte 18 is the packed threshold and authority byte; the time zone in byte
                ' 19 is not returned.
                Rejet = CInt(bResponse(18))
                iRejet = IIf(Rejet >> 3 = 31, 0, (Rejet >> 3) * 10)
                iAuthority = Rejet And 7
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Demander l'info reader du lecteur biométrique
    ''' </summary>
    ''' <param name="oReponse">trame retournée par le lecteur</param>
    ''' <returns>vrai si réussi</returns>
    Private Function DemandeReaderInfo(ByRef oReponse() As Byte) As Boolean

        ' Sends "s" and returns the 102-byte reader info reply frame, from which GetNbMainsLecteur
        ' reads the hand count.
        oReponse = Nothing

        Try
            If Not DialogueLecteurBiometrie(FonctionLecteurBIO._s_demande_readerinfo, Nothing, ReponseLecteurBIO._S_envoi_readerinfo, 5, oReponse) Then Throw New Exception("")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region 'Methodes Privés

#Region "Fonctions de formatage des données"
    ''' <summary>
    ''' Lookup table used by XMODEMcrc to process one byte per step.
    ''' </summary>
    Private table(255) As UInteger
    ''' <summary>
    ''' Folds one byte into the running CRC: the high byte of crc XORed with byt selects a table
    ''' entry, which is XORed with crc shifted left by eight. The shift is on a UInteger, so bits
    ''' above 16 remain and callers mask the result.
    ''' </summary>
    Private Function XMODEMcrc(ByVal byt As Byte, ByVal crc As UInteger) As UInteger
        crc = (crc << 8) Xor table(CInt((byt Xor (crc >> 8)) And &HFFUI))
        Return crc
    End Function
    ''' <summary>
    ''' Runs XMODEMcrc over length bytes from startIndex, starting from 0. It is reached only when
    ''' bCRC is True, and both the frame builder and the reply parser set bCRC to False, so the
    ''' checksum is used instead.
    ''' </summary>
    Private Function crc_buf(ByVal buf() As Byte, ByVal startIndex As UInteger, ByVal length As UInteger) As UInteger
        Dim localcrc As UInteger = 0
        Dim i As Integer
        For i = CInt(startIndex) To CInt(startIndex + length - 1)
            localcrc = XMODEMcrc(buf(i), localcrc)
        Next
        Return localcrc
    End Function

    ''' <summary>
    ''' Construction d'une trame dirrecte à envoyer au Pic
    ''' </summary>
    ''' <param name="iAdresse">Adresse du lecteur biometrique 8 bits > [0;255]</param>
    ''' <param name="eDemande">fonction à exécuter</param>
    ''' <param name="oData">Données à envoyer</param>
    ''' <returns>tableau de byte contenant la trame directe</returns>
    Private Function PreparerTrameDirecte(ByVal iAdresse As Integer, ByVal eDemande As FonctionLecteurBIO, ByVal oData() As Byte) As Byte()
        ' Builds the frame for one command: two 255 bytes, a 10, the address, the command code, a
        ' length field, the payload, a checksum and two closing 255 bytes. The payload size comes
        ' from the table below, not from oData, so each caller must pass at least that many bytes.
        Dim iTailleDonnee As Integer = 1
        Dim bCRC As Boolean = False

        'Affectation de la taille des données à envoyer
        Select Case eDemande
            ' Payload sizes per command; a command listed with 0 can be sent with oData Nothing,
            ' as ResumeMode and ClearHPDatabase do.
            Case FonctionLecteurBIO._plus_envoi_setup_etendu
                iTailleDonnee = 128
            Case FonctionLecteurBIO._virgule_demande_setup_etendu
                iTailleDonnee = 0
            Case FonctionLecteurBIO._1_resume
                iTailleDonnee = 0
            Case FonctionLecteurBIO._7_envoi_main
                iTailleDonnee = 16
            Case FonctionLecteurBIO._8_demande_main
                iTailleDonnee = 5
            Case FonctionLecteurBIO._inferieur_demande_calibrage
                iTailleDonnee = 0
            Case FonctionLecteurBIO._egal_envoi_setup
                iTailleDonnee = 128
            Case FonctionLecteurBIO._interro_del_main
                iTailleDonnee = 5
            Case FonctionLecteurBIO._deuxpoints_calibrer
                iTailleDonnee = 0
            Case FonctionLecteurBIO._ptvirgule_status_chksum
                iTailleDonnee = 0
            Case FonctionLecteurBIO._superieur_efface_db
                iTailleDonnee = 0
            Case FonctionLecteurBIO._b_bip
                iTailleDonnee = 2
            Case FonctionLecteurBIO._D_demande_status_crc
                iTailleDonnee = 0
            Case FonctionLecteurBIO._E_mode_idle
                iTailleDonnee = 0
            Case FonctionLecteurBIO._e_mode_idle_special
                iTailleDonnee = 0
            Case FonctionLecteurBIO._F_envoi_numero_bloc
                iTailleDonnee = 2
            Case FonctionLecteurBIO._G_envoi_data_bloc
                ' 4096 is one block of 256 slots of 16 bytes.
                iTailleDonnee = 4096
            Case FonctionLecteurBIO._H_demande_data_bloc
                iTailleDonnee = 2
            Case FonctionLecteurBIO._I_enroll_user
                iTailleDonnee = 2
            Case FonctionLecteurBIO._K_demande_template
                iTailleDonnee = 0
            Case FonctionLecteurBIO._M_demande_datalog
                iTailleDonnee = 0
            Case FonctionLecteurBIO._m_demande_last_datalog
                iTailleDonnee = 0
            Case FonctionLecteurBIO._N_demande_setup
                iTailleDonnee = 0
            Case FonctionLecteurBIO._P_envoi_message
                ' 37 matches the buffer AfficherMessage builds.
                iTailleDonnee = 37
            Case FonctionLecteurBIO._s_demande_readerinfo
                iTailleDonnee = 0
        End Select
        '------------------

        Dim iTailleTrameDirecteASend As Integer = 5 + IIf(iTailleDonnee > 255, 2, 1) + iTailleDonnee + IIf(bCRC, 2, 1) + 2
        ' Frame size is 5 fixed bytes (two 255s, the 10, address, command) plus the length field
        ' (2 bytes above 255, else 1), the payload, one checksum byte and two trailing bytes, e.g.
        ' 9 bytes for a command without payload and 5 + 2 + 4096 + 1 + 2 = 4106 for a data block.
        Dim bTrameDirecteASend(iTailleTrameDirecteASend - 1) As Byte

        'Remplissage de 00 à 1
        Dim i As Integer
        For i = 0 To 1
            bTrameDirecteASend(i) = 255
        Next i
        'Remplissage de l'entête de trame directe
        bTrameDirecteASend(2) = 10
        bTrameDirecteASend(3) = CByte(iAdresse)
        ' Payloads over 255 bytes set bit 7 of the command byte and use a two-byte little-endian
        ' length, e.g. "G" (71) becomes 199 with length bytes 0 and 16 for 4096; the data then
        ' starts at index 7 instead of 6.
        If iTailleDonnee > 255 Then
            bTrameDirecteASend(4) = eDemande Or 128
        Else
            bTrameDirecteASend(4) = CByte(eDemande)
        End If
        Dim iIndex As Integer = 6
        If iTailleDonnee > 255 Then
            bTrameDirecteASend(5) = iTailleDonnee And &HFF
            bTrameDirecteASend(6) = iTailleDonnee >> 8
            iIndex += 1
        Else
            bTrameDirecteASend(5) = CByte(iTailleDonnee)
        End If
        Dim j As Integer
        ' Copies exactly iTailleDonnee bytes from oData.
        For j = 0 To iTailleDonnee - 1
            bTrameDirecteASend(iIndex + j) = oData(j)
        Next j

        'Remplissage du CRC ou du Checksum
        If bCRC Then
            Dim CRCce As UInteger = crc_buf(bTrameDirecteASend, 3, CUInt(2 + IIf(iTailleDonnee > 255, 2, 1) + iTailleDonnee))
            bTrameDirecteASend(iTailleTrameDirecteASend - 4) = CByte(CRCce And &HFFUI)
            bTrameDirecteASend(iTailleTrameDirecteASend - 3) = CByte(CRCce >> 8 And &HFFUI)
        Else
            ' The checksum is the two's complement of the byte sum from the address through the
            ' last payload byte, so those bytes plus the checksum add up to a multiple of 256;
            ' e.g. address 0, command ";" (59) and length 0 sum to 59 and give 197.
            Dim Res As Integer = 0
            For i = 3 To iTailleTrameDirecteASend - 4
                Res += bTrameDirecteASend(i)
            Next i
            Res = (&H0 - CByte(Res And &HFF)) And &HFF
            bTrameDirecteASend(iTailleTrameDirecteASend - 3) = CByte(Res)
        End If
        ' The last two bytes are 255.
        For i = 0 To 1
            bTrameDirecteASend(iTailleTrameDirecteASend - (1 + i)) = 255
        Next i
        Return bTrameDirecteASend

    End Function

#End Region

#Region "Fonction de Dialogue avec le Lecteur"
    ''' <summary>
    ''' Récupérer la trame réponse du PIC 
    ''' </summary>
    ''' <param name="eReponse">fonction de réponse attendue</param>
    ''' <param name="oResponse">trame réponse reçue</param>
    ''' <param name="iDelaiAttenteReponse">délai en secondes avant erreur</param>
    ''' <returns>vrai si la trame réponse attendue a été reçue</returns>
    Private Function GetResponse(ByVal eReponse As ReponseLecteurBIO, ByVal iDelaiAttenteReponse As Integer, ByRef oResponse() As Byte) As Boolean

        ' Polls the port's input until a complete reply of the expected size is present, checks
        ' its type and checksum, and copies it into oResponse. Every outcome sets _iErrorBiom so
        ' the caller can describe a failure.
        Try
            Dim iTailleDonnee As Integer = 1

            'Déclaration des Variables
            Dim oTrameDirecteReponse() As Byte = Nothing
            Dim oDemandedata As Chrono
            Dim iIndex As Integer
            '----------------------------

            oDemandedata = New Chrono
            oDemandedata.DureeEnSeconde = iDelaiAttenteReponse

            'Affectation de la taille de la réponse attendue
            Select Case eReponse
                ' The payload size decides how many bytes must be buffered before the reply is
                ' checked, so it has to match what the reader sends for that reply type.
                Case ReponseLecteurBIO._0_envoi_status
                    iTailleDonnee = 3
                Case ReponseLecteurBIO._2_envoi_user_record
                    iTailleDonnee = 16
                Case ReponseLecteurBIO._3_envoi_calibrage
                    iTailleDonnee = 6
                Case ReponseLecteurBIO._6_envoi_data_bank
                    ' A data bank reply carries one full 4096-byte block, so its length field
                    ' takes two bytes.
                    iTailleDonnee = 4096
                Case ReponseLecteurBIO._7_envoi_template
                    iTailleDonnee = 11
                Case ReponseLecteurBIO._8_envoi_data_log
                    iTailleDonnee = 18
                Case ReponseLecteurBIO._9_envoi_setup
                    iTailleDonnee = 128
                Case ReponseLecteurBIO._A_envoi_setup_etendu
                    iTailleDonnee = 128
                Case ReponseLecteurBIO._S_envoi_readerinfo
                    ' 102 matches the bReaderInfo array that GetNbMainsLecteur fills.
                    iTailleDonnee = 102
            End Select
            '----------------------------

            oDemandedata.StartChrono()

            Dim sDonneeRecues As String = ""
            Dim bCRC As Boolean = False
            Dim iDebutTrameFINReponse As Integer
            While Not oDemandedata.IfTimeOut
                'Rechercher le début de la réponse
                iDebutTrameFINReponse = PortBiom.BufferIN.IndexOf(Chr(&HA))
                'Si le début de la réponse est trouvé
                If iDebutTrameFINReponse >= 0 Then
                    ' A reply is the start byte 10, two header bytes, the length field, the
                    ' payload and the checksum, e.g. a status reply needs 1 + 1 + 1 + 1 + 3 + 1 =
                    ' 8 bytes from the start byte. Until that many are buffered the loop keeps
                    ' waiting. The first 10 in the buffer is taken as the start.
                    If PortBiom.BufferIN.Length >= (iDebutTrameFINReponse + 1 + 1 + 1 + IIf(iTailleDonnee > 255, 2, 1) + iTailleDonnee + IIf(bCRC, 2, 1)) Then
                        'Si on trouve la bonne fonction de retour
                        If (AscW(PortBiom.BufferIN(iDebutTrameFINReponse + 2)) And &H7F) = eReponse Then
                            'on dimentionne la trame directe réponse de la bonne taille
                            ReDim oTrameDirecteReponse(3 + IIf(iTailleDonnee > 255, 2, 1) + iTailleDonnee + IIf(bCRC, 2, 1) - 1)
                            ' Bytes are copied from oBufferIN at the position found in the text
                            ' BufferIN, so the code relies on both buffers holding the same bytes
                            ' at the same indices.
                            For iIndex = 0 To oTrameDirecteReponse.Length - 1
                                'Copie de l'entête de la réponse
                                oTrameDirecteReponse(iIndex) = PortBiom.oBufferIN(iDebutTrameFINReponse + iIndex)
                            Next iIndex

                            'Calcul du Checksum ou du CRC pour tester la validit, de la trame directe reçuee
                            If bCRC Then
                                'Calcul du CRC
                                If (crc_buf(oTrameDirecteReponse, 1, CUInt(oTrameDirecteReponse.Length - 3)) And &HFFFF) = CInt(oTrameDirecteReponse(oTrameDirecteReponse.Length - 1) * 256 + oTrameDirecteReponse(oTrameDirecteReponse.Length - 2)) Then
                                Else
                                    _iErrorBiom = 1
                                    Return False
                                End If
                            Else
                                'Calcul du Checksum
                                Dim Res As Integer = 0
                                ' The checksum covers every byte after the start byte except the
                                ' last, and must equal the two's complement of their sum, the rule
                                ' PreparerTrameDirecte uses for outgoing frames.
                                For i = 1 To oTrameDirecteReponse.Length - 2
                                    Res += oTrameDirecteReponse(i)
                                Next i
                                Res = ((&H0 - CByte(Res And &HFF)) And &HFF)
                                If Res = oTrameDirecteReponse(oTrameDirecteReponse.Length - 1) Then
                                Else
                                    _iErrorBiom = 2
                                    Return False
                                End If
                            End If
                            '--------------------------

                            ReDim oResponse(oTrameDirecteReponse.Length - 1)
                            ' oResponse receives the whole frame, header included, which is why
                            ' callers read payload bytes from index 4 or 5.
                            oTrameDirecteReponse.CopyTo(oResponse, 0)

                            _iErrorBiom = 0
                            Return True
                        Else
                            ' A complete frame of another reply type at the first start byte ends
                            ' the wait at once with code 4; later frames in the buffer are not
                            ' examined.
                            _iErrorBiom = 4
                            Return False
                        End If
                    End If
                End If
                ' Between polls the thread sleeps for the port's inter-packet delay, so the
                ' timeout is checked at that pace.
                Threading.Thread.Sleep(PortBiom.DelaiEntre2PaquetsEnEvoi)
            End While
            'Délai dépassé sans que la bonne réponse soit arrivée
            _iErrorBiom = 3
        Catch ex As Exception
            _iErrorBiom = -1
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Dialoguer avec le Lecteur biometrique par le biais du PIC
    ''' </summary>
    ''' <param name="eDemande">fonction à exécuter</param>
    ''' <param name="oData">Données à envoyer</param>
    ''' <param name="eReponse">fonction de réponse attendue</param>
    ''' <param name="iDelaiAttenteReponse">délai en secondes avant erreur</param>
    ''' <param name="oResponse">trame retournée par le pic</param>
    ''' <returns>vrai si réussi</returns>
    Private Function DialogueLecteurBiometrie(ByVal eDemande As FonctionLecteurBIO, ByVal oData() As Byte, ByVal eReponse As ReponseLecteurBIO, ByVal iDelaiAttenteReponse As Integer, ByRef oResponse() As Byte) As Boolean
        ' Sends one command and waits for one reply, trying up to three times; the frame is built
        ' once with address 0 and reused for every attempt. In the worst case the call lasts about
        ' three reply timeouts plus the port delays and 300 ms per failure, e.g. over 30 seconds
        ' for a block send with a 10-second timeout.
        Dim oTrameDirecte() As Byte = PreparerTrameDirecte(0, eDemande, oData)
        oTrameDirecte = TranformerTrameDirectePourPIC(oTrameDirecte)

        Dim bOK As Boolean = False
        Dim iCpt As Integer = 0
        While Not bOK AndAlso iCpt < 3
            iCpt += 1
            'Vidage du buffer
            PortBiom.ViderBuffer()
            ' The buffer was just emptied so that only replies to this attempt are searched; each
            ' attempt waits the port's inter-packet delay before and after sending.
            Threading.Thread.Sleep(PortBiom.DelaiEntre2PaquetsEnEvoi)

            'Envoi de la trame vers le lecteur
            PortBiom.Envoyer(0, oTrameDirecte)
            Threading.Thread.Sleep(PortBiom.DelaiEntre2PaquetsEnEvoi)

            bOK = GetResponse(eReponse, iDelaiAttenteReponse, oResponse)
            ' A failed attempt waits 300 ms before the buffer is emptied and the frame is sent
            ' again.
            If Not bOK Then Threading.Thread.Sleep(300)
            'Vidage du buffer
            PortBiom.ViderBuffer()
        End While

        ' Only the error code of the final attempt is described in the message.
        If Not bOK Then
            Dim sMess As String = ("Erreur lors de la communication avec le lecteur" & vbCrLf)
            sMess &= GetMessageErreur()
            OnInfos(New InfosEventArgs(sMess))
        End If
        Return bOK

    End Function
#End Region

    ''' <summary>
    ''' Turns _iErrorBiom into a suffix starting with a line break, or an empty text when the last
    ''' exchange succeeded; callers append it to their own message.
    ''' </summary>
    Private Function GetMessageErreur() As String
        Dim sMess As String = ""
        Select Case _iErrorBiom
            Case -1
                sMess = vbCrLf & "(Code d'erreur : -1 - levée d'exception inconnue)"
            Case 0
                sMess = ""
            Case 1
                sMess = vbCrLf & "(Code d'erreur : 1 - Erreur de CRC)"
            Case 2
                sMess = vbCrLf & "(Code d'erreur : 2 - Erreur de Checksum)"
            Case 3
                sMess = vbCrLf & "(Code d'erreur : 3 - Délai d'attente de la réponse dépassé)"
            Case 4
                sMess = vbCrLf & "(Code d'erreur : 4 - Trame reçue pas de type Biométrie)"
            Case Else
                sMess = vbCrLf & "(Code d'erreur : " & _iErrorBiom & " - Erreur inconnue)"
        End Select
        Return sMess
    End Function

    ''' <summary>
    ''' Convertir une trame directe brute en churn pour envoi PIC.
    ''' </summary>
    ''' <param name="oTrameDirecte">tableau de byte contenant la trame directe</param>
    ''' <returns>tableau de byte contenant la trame churnée</returns>
    Private Function TranformerTrameDirectePourPIC(ByVal oTrameDirecte() As Byte) As Byte()
        ' Re-encodes a frame for sending: a leading byte 16, then the character codes of each
        ' byte's two-character Convert.ToHex text, so n bytes become 1 + 2n, e.g. 19 for a 9-byte
        ' frame and 8213 for a 4106-byte block frame. With iNbrByteIniCHURN at 0 the padding loops
        ' add nothing.
        Dim iNbrByteIniCHURN As Integer = 0
        Dim bTrameCHURNe(iNbrByteIniCHURN + 1 + oTrameDirecte.Length * 2 + iNbrByteIniCHURN - 1) As Byte

        Dim i As Integer
        For i = 0 To iNbrByteIniCHURN - 1
            bTrameCHURNe(i) = 255
        Next i

        bTrameCHURNe(iNbrByteIniCHURN) = &H10

        Dim j As Integer
        For j = 0 To oTrameDirecte.Length - 1
            Dim sByteHex As String = Convert.ToHex(oTrameDirecte(j))
            ' If any byte's hex text is not exactly two characters, the function returns Nothing
            ' instead of a frame.
            If sByteHex.Length <> 2 Then Return Nothing
            bTrameCHURNe(iNbrByteIniCHURN + 1 + j * 2) = CByte(AscW(sByteHex(0)))
            bTrameCHURNe(iNbrByteIniCHURN + 1 + j * 2 + 1) = CByte(AscW(sByteHex(1)))
        Next j

        For i = 0 To iNbrByteIniCHURN - 1
            bTrameCHURNe(bTrameCHURNe.Length - (1 + i)) = 255
        Next i

        Return bTrameCHURNe

    End Function

End Class
