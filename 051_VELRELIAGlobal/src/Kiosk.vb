' Kiosk support code that finds model-specific images and videos, records coin and card payments
' in KSK_Transaction, and manages replacement tickets in TSF_CarteRemplace. Both public save
' methods pass their values to one private insert routine. That routine opens the connection,
' starts a transaction, reserves an id with NextId, looks up the guest label and Jet_Cj, inserts
' the row, then commits and closes, and it rolls back on any failure. The two update methods later
' amend the newest row written from this machine's IP within a short time window, so they only
' work after such an insert. The nested TicketRemplace reserves a ticket number when it is built,
' then writes the TSF_CarteRemplace row and any surcharge while it builds the print data.
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Environnement.Environnement

''' <summary>
''' Holds only Shared members plus a nested enum and class, so it keeps no state between calls;
''' database errors are reported to the user through a message box, not by exceptions.
''' </summary>
Public Class Kiosk

#Region "Fonctions - Procedures Publiques"

    ''' <summary>
    ''' Renvoi l'image à utiliser pour l'affichage de la borne KSK
    ''' </summary>
    ''' <param name="FileName">image à utiliser (sans suffixe _modele)</param>
    ''' <returns>L'image, ou Nothing si le fichier n'existe pas</returns>
    Public Shared Function GetImageKiosk(ByVal FileName As String) As Image
        ' Any exception, such as a file that is not a valid image, makes the method return Nothing
        ' instead of propagating; the returned Image belongs to the caller, and Image.FromFile
        ' keeps the file locked until it is disposed.
        Try
            ' True selects the image branch of the shared path builder, which puts the configured
            ' model prefix in front of FileName.
            Dim sPathImageKiosk As String = GetPathImageVideo(True, FileName)
            ' An empty path means the configuration is not loaded or the prefixed file does not
            ' exist.
            If sPathImageKiosk = String.Empty Then
                Return Nothing
            End If

            Return Image.FromFile(sPathImageKiosk)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Renvoi le chemin complet de la vidéo à utiliser pour l'affichage de la borne KSK
    ''' </summary>
    ''' <param name="FileName">Vidéo à utiliser (sans suffixe _model)</param>
    ''' <returns>Le chemin, ou String Empty si le fichier n'existe pas</returns>
    Public Shared Function GetPathVideoKiosk(ByVal FileName As String) As String
        ' Builds the same prefixed path as for images; the file's existence is checked but the
        ' file is not opened.
        Return GetPathImageVideo(False, FileName)
    End Function

    ''' <summary>
    ''' Sauvegarde d'une transaction en table KSK_Transaction (monnayeur)
    ''' </summary>
    ''' <param name="_Borne"></param>
    ''' <param name="_DateHeure"></param>
    ''' <param name="_TransactionOk"></param>
    ''' <param name="_Montant"></param>
    ''' <param name="_MontantARendre"></param>
    ''' <param name="_Hote_Id"></param>
    ''' <param name="_Jet_Id"></param>
    ''' <param name="_TypeTransaction"></param>
    ''' <param name="_Detail"></param>
    ''' <param name="_MonnayeurMontantInsere"></param>
    ''' <param name="_MonnayeurMontantRendu"></param>
    ''' <returns>Identifiant de la transaction ; 0 ou -1 = Erreur</returns>
    Public Shared Function SauverTransactionMonnayeur(ByVal _Borne As Integer, _
                                                      ByVal _DateHeure As Date, _
                                                      ByVal _TransactionOk As Boolean, _
                                                      ByVal _Montant As Integer, _
                                                      ByVal _MontantARendre As Integer, _
                                                      ByVal _Hote_Id As Integer, _
                                                      ByVal _Jet_Id As Integer, _
                                                      ByVal _TypeTransaction As Journal.TypeEncaiss, _
                                                      ByVal _Detail As String, _
                                                      ByVal _MonnayeurMontantInsere As Integer, _
                                                      ByVal _MonnayeurMontantRendu As Integer) As Integer
        ' The payment method is fixed to Monnayeur; the three -1 card values have no effect,
        ' because the coin branch of SauverTransaction writes Null for the card columns whatever
        ' they are.
        Return SauverTransaction(_Borne, _DateHeure, _TransactionOk, _Montant, _MontantARendre, _Hote_Id, _Jet_Id, _
                                 MoyenPaiement.Monnayeur, _
                                 _TypeTransaction, _
                                 _Detail, _
                                 -1, -1, -1, _
                                 _MonnayeurMontantInsere, _
                                 _MonnayeurMontantRendu)
    End Function

    ''' <summary>
    ''' Sauvegarde d'une transaction en table KSK_Transaction (carte bancaire)
    ''' </summary>
    ''' <param name="_Borne"></param>
    ''' <param name="_DateHeure"></param>
    ''' <param name="_TransactionOk"></param>
    ''' <param name="_Montant"></param>
    ''' <param name="_MontantARendre"></param>
    ''' <param name="_Hote_Id"></param>
    ''' <param name="_Jet_Id"></param>
    ''' <param name="_TypeTransaction"></param>
    ''' <param name="_Detail"></param>
    ''' <param name="_CBNumTransaction"></param>
    ''' <param name="_CBNumRemise"></param>
    ''' <param name="_CBNumAutorisation"></param>
    ''' <returns>Identifiant de la transaction ; 0 ou -1 = Erreur</returns>
    Public Shared Function SauverTransactionCB(ByVal _Borne As Integer, _
                                               ByVal _DateHeure As Date, _
                                               ByVal _TransactionOk As Boolean, _
                                               ByVal _Montant As Integer, _
                                               ByVal _MontantARendre As Integer, _
                                               ByVal _Hote_Id As Integer, _
                                               ByVal _Jet_Id As Integer, _
                                               ByVal _TypeTransaction As Journal.TypeEncaiss, _
                                               ByVal _Detail As String, _
                                               Optional ByVal _CBNumTransaction As Integer = -1, _
                                               Optional ByVal _CBNumRemise As Integer = -1, _
                                               Optional ByVal _CBNumAutorisation As Integer = -1) As Integer

        ' The payment method is fixed to CB and the two -1 coin amounts have no effect. In the
        ' card branch a card number becomes Null only when it is exactly -1 (the optional
        ' default), so an explicit 0 is stored as 0.
        Return SauverTransaction(_Borne, _DateHeure, _TransactionOk, _Montant, _MontantARendre, _Hote_Id, _Jet_Id, _
                                 MoyenPaiement.CB, _
                                 _TypeTransaction, _
                                 _Detail, _
                                 _CBNumTransaction, _CBNumRemise, _CBNumAutorisation, _
                                 -1, -1)
    End Function

    ''' <summary>
    ''' MAJ d'une transaction en table KSK_Transaction (monnayeur). La transaction à mettre à jour est la plus récente de la borne, entre il y a 30 minutes et dans 5 minutes
    ''' </summary>
    ''' <param name="_sTransactionOk">"true", "false" ou "PAS TOUCHER" (pas de mise à jour du champ)</param>
    ''' <param name="_Montant">-1 = "PAS TOUCHER"</param>
    ''' <param name="_MontantARendre">-1 = "PAS TOUCHER"</param>
    ''' <param name="_Hote_Id">-1 = "PAS TOUCHER"</param>
    ''' <param name="_Jet_Id">-1 = "PAS TOUCHER"</param>
    ''' <param name="_Detail">String Empty ou "PAS TOUCHER"</param>
    ''' <param name="_MonnayeurMontantInsere">-1 = "PAS TOUCHER"</param>
    ''' <param name="_MonnayeurMontantRendu">-1 = "PAS TOUCHER"</param>
    ''' <returns>true = Ok ; false = Erreur</returns>
    Public Shared Function MajTransaction(Optional ByVal _sTransactionOk As String = "PAS TOUCHER", _
                                          Optional ByVal _Montant As Integer = -1, _
                                          Optional ByVal _MontantARendre As Integer = -1, _
                                          Optional ByVal _Hote_Id As Integer = -1, _
                                          Optional ByVal _Jet_Id As Integer = -1, _
                                          Optional ByVal _Detail As String = "PAS TOUCHER", _
                                          Optional ByVal _MonnayeurMontantInsere As Integer = -1, _
                                          Optional ByVal _MonnayeurMontantRendu As Integer = -1) As Boolean

        ' Récup nom du client associé, à updater
        Dim _Jet_Cj As Integer = 0
        ' Defaults are used when the ids are not positive: an empty label and a Jet_Cj of 0.
        Dim _Hote_NomPrenom As String = ""
        Dim sSql As String
        Dim ds As New DataSet

        ' The label is built in SQL as last name, space, first name, plus " (Carte n)" when
        ' Hote_Carte is positive; for example, card 1234 gives "NOM PRENOM (Carte 1234)".
        If _Hote_Id > 0 Then
            sSql = "  SELECT Hote_Elenom || ' ' || Hote_Elepre || (CASE Hote_Carte > 0 WHEN True THEN ' (Carte ' || Hote_Carte || ')' ELSE '' END) AS Hote_NomPrenom "
            sSql += " FROM TSF_Hote "
            sSql += " WHERE Hote_Id = " & _Hote_Id
            ' If the query fails, the error is shown and a placeholder text is stored in place of
            ' the name, and the update still goes ahead; if no row is found, the label stays
            ' empty.
            If Not BDD.ExecuteSelect(sSql, "Hote_NomPrenom", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                _Hote_NomPrenom = "ERREUR DE RECHERCHE DU NOM"
            ElseIf ds.Tables("Hote_NomPrenom").Rows.Count > 0 Then
                _Hote_NomPrenom = ds.Tables("Hote_NomPrenom").Rows(0)("Hote_NomPrenom")
            End If
        End If

        ' Jet_Cj is looked up only for a positive id; if no row is found it stays 0 and is still
        ' written.
        If _Jet_Id > 0 Then
            sSql = "  SELECT Jet_Cj "
            sSql += " FROM TSF_Jet "
            sSql += " WHERE Jet_Id = " & _Jet_Id
            If Not BDD.ExecuteSelect(sSql, "Jet_Cj", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                _Jet_Cj = "-1"
            ElseIf ds.Tables("Jet_Cj").Rows.Count > 0 Then
                _Jet_Cj = ds.Tables("Jet_Cj").Rows(0)("Jet_Cj")
            End If
        End If

        ' sUpdate collects "column = value," fragments. Integers are skipped when they equal -1
        ' and strings when they equal "PAS TOUCHER"; Hote and Jet are skipped for any id not above
        ' 0, so 0 also leaves them untouched.
        Dim sUpdate As String = ""
        If _Hote_Id > 0 Then
            sUpdate &= "                     Hote_NomPrenom                 = " & ToTxtBDD(_Hote_NomPrenom) & ","
        End If
        If _Jet_Id > 0 Then
            sUpdate &= "                      Jet_Cj                         = " & _Jet_Cj & ","
        End If
        If _Montant <> -1 Then
            sUpdate &= "                   Transaction_Montant            = " & _Montant & ","
        End If
        If _sTransactionOk <> "PAS TOUCHER" Then
            ' The comparison yields a Boolean that is concatenated as "True" or "False", so "TRUE"
            ' gives True and any other text, such as "yes", gives False.
            sUpdate &= " Transaction_Ok                 = " & (_sTransactionOk.ToLower = "true") & ","
        End If
        If _MontantARendre <> -1 Then
            sUpdate &= "            Transaction_MontantARendre     = " & _MontantARendre & ","
        End If
        If _Detail <> "PAS TOUCHER" Then
            ' Detail is cut to its first 100 characters before quoting; a 150-character text keeps
            ' characters 0 to 99, and an empty string clears the column to an empty value.
            sUpdate &= "         Transaction_Detail             = " & ToTxtBDD(_Detail.Substring(0, Math.Min(100, _Detail.Length))) & ","
        End If
        If _MonnayeurMontantInsere <> -1 Then
            ' -1 leaves the column alone, but 0 or any other negative clears it to Null: -5 gives
            ' Null, 0 gives Null, 250 gives 250.
            sUpdate &= "    Transaction_MonnayeurMntInsere = " & IIf(_MonnayeurMontantInsere <= 0, "Null", _MonnayeurMontantInsere) & ","
        End If
        If _MonnayeurMontantRendu <> -1 Then
            sUpdate &= "     Transaction_MonnayeurMntRendu  = " & IIf(_MonnayeurMontantRendu <= 0, "Null", _MonnayeurMontantRendu) & ","
        End If
        ' If no field was chosen, no query is sent and the call counts as a success.
        If sUpdate.Length = 0 Then
            ' Rien à mettre à jour
            Return True
        End If

        ' Removes the comma left by the last fragment.
        sUpdate = sUpdate.Substring(0, sUpdate.Length - 1)
        sSql = "  UPDATE KSK_Transaction "
        sSql &= " SET "
        sSql &= sUpdate
        ' The target is the highest Transaction_Id with this machine's IP and a timestamp in the
        ' window; if no row matches, the subquery yields Null and no row is changed.
        sSql &= " WHERE Transaction_Id = (SELECT MAX(Transaction_Id) "
        sSql &= "                         FROM KSK_Transaction "
        sSql &= "                         WHERE Transaction_IP_Kiosk = " & ToTxtBDD(GetIpAdresse)
        ' The window runs from 30 minutes before now to 5 minutes after: at 10:00 it covers 09:30
        ' to 10:05.
        sSql &= "                           AND Transaction_Date_Heure BETWEEN " & ToDateBDD(Now.AddMinutes(-30))
        sSql &= "                           AND " & ToDateBDD(Now.AddMinutes(+5))
        sSql &= "                        ) "
        ' A failed update is shown to the user and reported as False.
        If Not BDD.ExecuteUpdate(sSql) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' MAJ d'une transaction en table KSK_Transaction (carte bancaire). La transaction à mettre à jour est la plus récente de la borne, entre il y a 30 minutes et dans 5 minutes
    ''' </summary>
    ''' <param name="_sTransactionOk">"true", "false" ou "PAS TOUCHER" (pas de mise à jour du champ)</param>
    ''' <param name="_Montant">-1 = "PAS TOUCHER"</param>
    ''' <param name="_MontantARendre">-1 = "PAS TOUCHER"</param>
    ''' <param name="_Hote_Id">-1 = "PAS TOUCHER"</param>
    ''' <param name="_Jet_Id">-1 = "PAS TOUCHER"</param>
    ''' <param name="_Detail">String Empty ou "PAS TOUCHER"</param>
    ''' <param name="_CBNumTransaction">-1 = "PAS TOUCHER"</param>
    ''' <param name="_CBNumRemise">-1 = "PAS TOUCHER"</param>
    ''' <param name="_CBNumAutorisation">-1 = "PAS TOUCHER"</param>
    ''' <returns>true = Ok ; false = Erreur</returns>
    Public Shared Function MajTransactionCB(Optional ByVal _sTransactionOk As String = "PAS TOUCHER", _
                                            Optional ByVal _Montant As Integer = -1, _
                                            Optional ByVal _MontantARendre As Integer = -1, _
                                            Optional ByVal _Hote_Id As Integer = -1, _
                                            Optional ByVal _Jet_Id As Integer = -1, _
                                            Optional ByVal _Detail As String = "PAS TOUCHER", _
                                            Optional ByVal _CBNumTransaction As Integer = -1, _
                                            Optional ByVal _CBNumRemise As Integer = -1, _
                                            Optional ByVal _CBNumAutorisation As Integer = -1) As Boolean

        ' Récup nom du client associé, à updater
        Dim _Jet_Cj As Integer = 0
        Dim _Hote_NomPrenom As String = ""
        Dim sSql As String
        Dim ds As New DataSet

        ' Same guest label lookup and failure placeholder as in MajTransaction.
        If _Hote_Id > 0 Then
            sSql = "  SELECT Hote_Elenom || ' ' || Hote_Elepre || (CASE Hote_Carte > 0 WHEN True THEN ' (Carte ' || Hote_Carte || ')' ELSE '' END) AS Hote_NomPrenom "
            sSql += " FROM TSF_Hote "
            sSql += " WHERE Hote_Id = " & _Hote_Id
            If Not BDD.ExecuteSelect(sSql, "Hote_NomPrenom", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                _Hote_NomPrenom = "ERREUR DE RECHERCHE DU NOM"
            ElseIf ds.Tables("Hote_NomPrenom").Rows.Count > 0 Then
                _Hote_NomPrenom = ds.Tables("Hote_NomPrenom").Rows(0)("Hote_NomPrenom")
            End If
        End If

        ' Same Jet_Cj lookup as in MajTransaction.
        If _Jet_Id > 0 Then
            sSql = "  SELECT Jet_Cj "
            sSql += " FROM TSF_Jet "
            sSql += " WHERE Jet_Id = " & _Jet_Id
            If Not BDD.ExecuteSelect(sSql, "Jet_Cj", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                _Jet_Cj = "-1"
            ElseIf ds.Tables("Jet_Cj").Rows.Count > 0 Then
                _Jet_Cj = ds.Tables("Jet_Cj").Rows(0)("Jet_Cj")
            End If
        End If

        ' Fragments follow the same skip rules as in MajTransaction; here the card numbers take
        ' the place of the coin amounts.
        Dim sUpdate As String = ""
        If _Hote_Id > 0 Then
            sUpdate &= "                     Hote_NomPrenom                 = " & ToTxtBDD(_Hote_NomPrenom) & ","
        End If
        If _Jet_Id > 0 Then
            sUpdate &= "                      Jet_Cj                         = " & _Jet_Cj & ","
        End If
        If _Montant <> -1 Then
            sUpdate &= "                   Transaction_Montant            = " & _Montant & ","
        End If
        If _sTransactionOk <> "PAS TOUCHER" Then
            sUpdate &= " Transaction_Ok                 = " & (_sTransactionOk.ToLower = "true") & ","
        End If
        If _MontantARendre <> -1 Then
            sUpdate &= "            Transaction_MontantARendre     = " & _MontantARendre & ","
        End If
        If _Detail <> "PAS TOUCHER" Then
            sUpdate &= "         Transaction_Detail             = " & ToTxtBDD(_Detail.Substring(0, Math.Min(100, _Detail.Length))) & ","
        End If
        ' -1 leaves a card number alone and any other value of 0 or below clears it to Null. This
        ' differs from the insert, where only -1 becomes Null.
        If _CBNumTransaction <> -1 Then
            sUpdate &= "          Transaction_CBNumTransaction   = " & IIf(_CBNumTransaction <= 0, "Null", _CBNumTransaction) & ","
        End If
        If _CBNumRemise <> -1 Then
            sUpdate &= "               Transaction_CBNumRemise        = " & IIf(_CBNumRemise <= 0, "Null", _CBNumRemise) & ","
        End If
        If _CBNumAutorisation <> -1 Then
            sUpdate &= "         Transaction_CBNumAutorisation  = " & IIf(_CBNumAutorisation <= 0, "Null", _CBNumAutorisation) & ","
        End If
        If sUpdate.Length = 0 Then
            ' Rien à mettre à jour
            Return True
        End If

        sUpdate = sUpdate.Substring(0, sUpdate.Length - 1)
        sSql = "  UPDATE KSK_Transaction "
        sSql &= " SET "
        sSql &= sUpdate
        ' Same target row rule as MajTransaction: the newest row for this IP between 30 minutes
        ' ago and 5 minutes ahead.
        sSql &= " WHERE Transaction_Id = (SELECT MAX(Transaction_Id) "
        sSql &= "                         FROM KSK_Transaction"
        sSql &= "                         WHERE Transaction_IP_Kiosk = " & ToTxtBDD(GetIpAdresse)
        sSql &= "                           AND Transaction_Date_Heure BETWEEN " & ToDateBDD(Now.AddMinutes(-30))
        sSql &= "                           AND " & ToDateBDD(Now.AddMinutes(+5))
        sSql &= "                         ) "
        If Not BDD.ExecuteUpdate(sSql) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function

#End Region

#Region "Fonctions - Procedures Privées"
    ''' <summary>
    ''' Renvoi le chemin (complet) vers l'image ou la vidéo de la borne KSK
    ''' </summary>
    ''' <param name="bImage">True pour une image, Sinon une vidéo</param>
    ''' <param name="FileName">Image/Vidéo avec son extension. Ex: "NomDuFichier.wmv"</param>
    ''' <returns>Le chemin complet de l'image/vidéo ou String Empty si le fichier n'existe pas</returns>
    Private Shared Function GetPathImageVideo(ByVal bImage As Boolean, ByVal FileName As String) As String
        Try
            Dim sPathKiosk As String
            Dim sModele As String

            ' Without a loaded configuration no path is built, so callers get an empty string, or
            ' Nothing for images.
            If ConfigEVROTEC Is Nothing Then
                Return String.Empty
            End If

            ' The model prefix comes from the sKSKModel setting, with "rouge" passed as the
            ' default.
            sModele = ConfigEVROTEC.Value("sKSKModel", "rouge")
            ' ajout "2" au modèle si CB ET CAD30_V2
            If ConfigEVROTEC.Value("bKSKCarteBancaire", False) AndAlso ConfigEVROTEC.Value("sKSKCBModel", "CAD30_V2") = "CAD30_V2" Then
                sModele &= "2"
            End If
            sModele &= "_"

            If bImage Then
                sPathKiosk = AppDir & "\Ressources\Kiosk\" & sModele & FileName
            Else
                sPathKiosk = AppDir & "\Ressources\Kiosk\" & sModele & FileName
            End If

            ' Only an existing file is returned; a missing file, or an exception such as invalid
            ' path characters, gives an empty string.
            If System.IO.File.Exists(sPathKiosk) Then
                Return sPathKiosk
            End If

            Return String.Empty
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Stored as an integer in Transaction_MoyPaiement: 0 for coins, 1 for card.
    ''' </summary>
    Public Enum MoyenPaiement
        Monnayeur = 0
        CB = 1
    End Enum

    ''' <summary>
    ''' Inserts one KSK_Transaction row in its own database transaction and returns the new id. It
    ''' returns 0 when opening or beginning fails, before any transaction exists, and -1 when the id
    ''' reservation, insert, commit or close fails after the transaction has begun.
    ''' </summary>
    Private Shared Function SauverTransaction(ByVal _Borne As Integer, _
                                              ByVal _DateHeure As Date, _
                                              ByVal _TransactionOk As Boolean, _
                                              ByVal _Montant As Integer, _
                                              ByVal _MontantARendre As Integer, _
                                              ByVal _Hote_Id As Integer, _
                                              ByVal _Jet_Id As Integer, _
                                              ByVal _MoyenPaiement As MoyenPaiement, _
                                              ByVal _TypeTransaction As Journal.TypeEncaiss, _
                                              ByVal _Detail As String, _
                                              ByVal _CBNumTransaction As Integer, _
                                              ByVal _CBNumRemise As Integer, _
                                              ByVal _CBNumAutorisation As Integer, _
                                              ByVal _MonnayeurMontantInsere As Integer, _
                                              ByVal _MonnayeurMontantRendu As Integer) As Integer

        ' *************
        ' Transaction
        ' *************
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End If

        ' Récup nom du client associé
        Dim _Jet_Cj As Integer = 0
        Dim _Hote_NomPrenom As String = ""
        Dim sSql As String
        Dim ds As New DataSet

        Dim _Transaction_ID As Integer = 0

        ' Récup Next identifiant
        ds = New DataSet
        ' The id is reserved before the insert so that it can be returned; if this call fails, the
        ' empty Then branch skips straight to the rollback and the method returns -1.
        If Not BDD.ExecuteStoredProcedure("SELECT NextId('KSK_Transaction')", ds, False) Then
        Else
            ' The reserved id is the first cell of the first row that NextId returns.
            _Transaction_ID = ds.Tables(0).Rows(0).Item(0)
            ds = New DataSet

            ' Same guest label format and failure placeholder as in the update methods, but run
            ' inside the open transaction.
            If _Hote_Id > 0 Then
                sSql = "  SELECT Hote_Elenom || ' ' || Hote_Elepre || (CASE Hote_Carte > 0 WHEN True THEN ' (Carte ' || Hote_Carte || ')' ELSE '' END) AS Hote_NomPrenom "
                sSql += " FROM TSF_Hote "
                sSql += " WHERE Hote_Id = " & _Hote_Id
                If Not BDD.ExecuteSelect(sSql, "Hote_NomPrenom", ds, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _Hote_NomPrenom = "ERREUR DE RECHERCHE DU NOM"
                ElseIf ds.Tables("Hote_NomPrenom").Rows.Count > 0 Then
                    _Hote_NomPrenom = ds.Tables("Hote_NomPrenom").Rows(0)("Hote_NomPrenom")
                End If
            End If

            If _Jet_Id > 0 Then
                sSql = "  SELECT Jet_Cj "
                sSql += " FROM TSF_Jet "
                sSql += " WHERE Jet_Id = " & _Jet_Id
                If Not BDD.ExecuteSelect(sSql, "Jet_Cj", ds, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _Jet_Cj = "-1"
                ElseIf ds.Tables("Jet_Cj").Rows.Count > 0 Then
                    _Jet_Cj = ds.Tables("Jet_Cj").Rows(0)("Jet_Cj")
                End If
            End If

            sSql = "INSERT INTO KSK_Transaction "
            sSql &= "(Transaction_Id, Hote_NomPrenom, Jet_Cj, Transaction_Borne, Transaction_IP_Kiosk, Transaction_Date_Heure, Transaction_MoyPaiement, Transaction_Type, Transaction_Montant, Transaction_Ok, Transaction_MontantARendre, Transaction_Detail, Transaction_CBNumTransaction, Transaction_CBNumRemise, Transaction_CBNumAutorisation, Transaction_MonnayeurMntInsere, Transaction_MonnayeurMntRendu) "
            sSql &= "VALUES ("
            sSql &= _Transaction_ID & ", "
            ' A guest id of 0 or below stores Null; a positive id with no matching guest stores an
            ' empty string.
            sSql &= IIf(_Hote_Id <= 0, "Null", ToTxtBDD(_Hote_NomPrenom)) & ", "
            sSql &= IIf(_Jet_Id <= 0, "Null", _Jet_Cj) & ", "
            ' A kiosk number of 0 or below is stored as Null.
            sSql &= IIf(_Borne <= 0, "Null", _Borne) & ", "
            ' This machine's IP is stored here; MajTransaction and MajTransactionCB later find the
            ' row by this same value.
            sSql &= ToTxtBDD(GetIpAdresse) & ", "
            sSql &= ToDateBDD(_DateHeure.ToString) & ", "
            sSql &= CType(_MoyenPaiement, Integer) & ", "
            sSql &= CType(_TypeTransaction, Integer) & ", "
            ' The amount is always written, including 0, while an amount to return of 0 or below
            ' becomes Null.
            sSql &= _Montant & ", "
            ' The Boolean is concatenated into the SQL as the text "True" or "False".
            sSql &= _TransactionOk & ", "
            sSql &= IIf(_MontantARendre <= 0, "Null", _MontantARendre) & ","
            ' _Detail must not be Nothing, because Substring is called on it; only its first 100
            ' characters are kept.
            sSql &= ToTxtBDD(_Detail.Substring(0, Math.Min(100, _Detail.Length))) & ", "
            ' Card rows: a card number is Null only when it is -1, and both coin columns are Null.
            ' Coin rows: all card columns are Null, and each coin amount is Null when it is 0 or
            ' below.
            If _MoyenPaiement = MoyenPaiement.CB Then
                sSql &= IIf(_CBNumTransaction = -1, "Null", _CBNumTransaction) & ", "
                sSql &= IIf(_CBNumRemise = -1, "Null", _CBNumRemise) & ", "
                sSql &= IIf(_CBNumAutorisation = -1, "Null", _CBNumAutorisation) & ", "
                sSql &= "Null, "
                sSql &= "Null) "
            Else
                sSql &= "Null, "
                sSql &= "Null, "
                sSql &= "Null, "
                sSql &= IIf(_MonnayeurMontantInsere <= 0, "Null", _MonnayeurMontantInsere) & ", "
                sSql &= IIf(_MonnayeurMontantRendu <= 0, "Null", _MonnayeurMontantRendu) & ") "
            End If
            ' Insert, commit and close run in that order; the first failure shows its message and
            ' falls through to the rollback, and the id is returned only after all three succeed.
            If Not BDD.ExecuteInsert(sSql, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Not BDD.CommitTransaction(False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ElseIf Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Return _Transaction_ID
            End If
        End If

        ' Every failure after the transaction has begun ends here and returns -1, whether or not
        ' the rollback and the close succeed; the close is attempted only after a successful
        ' rollback.
        If Not BDD.RollbackTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        ElseIf Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        Else
            Return -1
        End If

    End Function
#End Region

#Region "Sous classes"

    ''' <summary>
    ''' Represents one replacement ticket for a guest. The ticket number is reserved when the object
    ''' is built, and a non-empty ErrorMessage signals a problem.
    ''' </summary>
    Public Class TicketRemplace
        Private _ErrorMessage As String = ""
        Private _NumTicket As Integer = 0
        Private _HoteId As Integer = 0
        ''' <summary>
        ''' Filled by the instance IsTicketExists through a ByRef argument; GetDataToPrint reuses it
        ''' when reuseTicket is set.
        ''' </summary>
        Private _NumTicketExist As Integer = 0

        ''' <summary>
        ''' Gère un ticket de remplacement
        ''' </summary>
        ''' <param name="hoteId">Vérification si ticket possible ou non</param>
        Public Sub New(ByVal hoteId As Integer)
            ' A result of 0 means no number is available; the object is still built, so callers
            ' must check ErrorMessage before they print.
            _NumTicket = CarteJetable.GetNextNumTJ2()
            _HoteId = hoteId

            If _NumTicket = 0 Then
                _ErrorMessage = "Ticket de remplacement non disponible"
            End If
        End Sub

        ''' <summary>
        ''' Declared without a return type, so it returns a boxed True or False; it targets this
        ''' guest's rows with a card number and Emploi 1 inside the bounds computed below.
        ''' </summary>
        Public Shared Function DeleteTicketRemplace(ByVal hoteId As Integer)
            Dim ds As New DataSet
            Dim sSql As String

            sSql = "  DELETE FROM TSF_CarteRemplace "
            sSql &= " WHERE Hote_Id = " & hoteId
            sSql &= "   AND CarteRemplace_Carte IS NOT NULL "
            sSql &= "   AND CarteRemplace_Emploi = " & 1
            ' Subtracting the current hour count moves to the same minutes past midnight: at 14:35
            ' the start bound is 00:35 today and the end bound is 00:35 tomorrow, because minutes
            ' and seconds are not reset.
            sSql &= "   AND CarteRemplace_DateDebut >= " & ToDateBDD((Now.AddHours(0 - Now.Hour)).ToString)
            sSql &= "   AND CarteRemplace_DateFin <= " & ToDateBDD((Now.AddHours(24 - Now.Hour)).ToString)

            If Not BDD.ExecuteSelect(sSql, "CarteRemplace", ds) Then
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' Donne les données du ticket à imprimer et créer la carte si besoin
        ''' </summary>
        ''' <param name="carteCodee"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetDataToPrint(ByVal carteCodee As String, ByVal enumChampsTicket As Type, Optional ByVal mntMajoration As Integer = 0, Optional ByVal reuseTicket As Boolean = False) As Hashtable
            ' Keys are resolved by name from the caller's enum type, which must define
            ' Etablissement, Titre, Nom, Prenom, Division, Regime, Carte1, Carte2, Tarif and
            ' Monnaie; a missing name makes Enum.Parse throw, and the method then returns Nothing.
            Dim ht As New Hashtable
            Try
                ' An existing number is reused only when asked for and when one was found;
                ' otherwise a new TSF_CarteRemplace row is written with the number reserved at
                ' construction, on every call.
                If reuseTicket AndAlso _NumTicketExist > 0 Then
                    _NumTicket = _NumTicketExist
                Else
                    CreateCarteRemplace(_NumTicket)
                End If

                Dim oHote As New Hote(_HoteId)
                ' The establishment name is taken from the cached configuration list using the
                ' guest's Etab_Id.
                ht.Add([Enum].Parse(enumChampsTicket, "Etablissement"), Variables.ListEtabConfig(oHote.Etab_Id).Etab_Nom)

                Dim sTitre As String = "Remplace la carte " & vbCrLf & oHote.Hote_Carte & vbCrLf
                ' The date uses the current culture's abbreviated day name, two-digit day and
                ' abbreviated month.
                sTitre &= "pour le " & Today.ToString("ddd dd MMM")
                ht.Add([Enum].Parse(enumChampsTicket, "Titre"), sTitre)

                ht.Add([Enum].Parse(enumChampsTicket, "Nom"), oHote.Hote_Elenom)
                ht.Add([Enum].Parse(enumChampsTicket, "Prenom"), oHote.Hote_Elepre)
                ht.Add([Enum].Parse(enumChampsTicket, "Division"), oHote.Division_Divcod)

                Dim message As String = oHote.Regime_Lib & vbLf
                message &= "Attention: Ce ticket remplace votre carte" & vbLf
                message &= "habituelle pour aujourd'hui. En cas" & vbLf
                message &= "de perte, veuillez le signaler" & vbLf
                message &= "immédiatement à l'intendance."

                ' A positive surcharge adds a line to the message and also records the charge at
                ' once, so each such call writes a new surcharge.
                If mntMajoration > 0 Then
                    message &= vbCrLf & "Une majoration de " & AmountToDecimal(mntMajoration) & " " & GetCurrencySymbol()
                    message &= " a été prélevée."

                    InsertMajoration(mntMajoration, oHote)
                End If
                ht.Add([Enum].Parse(enumChampsTicket, "Regime"), message)

                ht.Add([Enum].Parse(enumChampsTicket, "Carte1"), carteCodee)
                ' The printed second number is the ticket number minus 65525; for example, 65530
                ' prints as "5".
                ht.Add([Enum].Parse(enumChampsTicket, "Carte2"), (_NumTicket - 65525).ToString)
                ht.Add([Enum].Parse(enumChampsTicket, "Tarif"), "")
                ht.Add([Enum].Parse(enumChampsTicket, "Monnaie"), GetCurrencySymbol())

                Return ht
            Catch ex As Exception
                Me._ErrorMessage = ex.Message
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Test s'il eest déjà imrpimé
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function IsTicketExists() As Boolean
            ' Passes the field ByRef, so a ticket that is found stores its number in
            ' _NumTicketExist for a later reuse.
            Return IsTicketExists(Me._HoteId, Me._NumTicketExist)
        End Function
        Public Shared Function IsTicketExists(ByVal hoteId As Integer) As Boolean
            ' Passes a literal 0, so the number that is found is discarded and only the Boolean is
            ' used.
            Return IsTicketExists(hoteId, 0)
        End Function

        ''' <summary>
        ''' Unlike DeleteTicketRemplace, this query also requires CarteRemplace_UtiliseAppli to be
        ''' Null. A query failure returns False, just like "no ticket", and only the first row
        ''' returned is read.
        ''' </summary>
        Public Shared Function IsTicketExists(ByVal hoteId As Integer, ByRef numTicketExist As Integer, Optional ByRef dateDistrib As Date = #12:00:00 AM#) As Boolean
            Dim ds As New DataSet
            Dim sSql As String

            sSql = "  SELECT CarteRemplace_Carte, CarteRemplace_DateDistrib FROM TSF_CarteRemplace "
            sSql &= " WHERE Hote_Id = " & hoteId
            sSql &= "   AND CarteRemplace_Carte IS NOT NULL "
            sSql &= "   AND CarteRemplace_UtiliseAppli IS NULL"
            sSql &= "   AND CarteRemplace_Emploi = " & 1
            sSql &= "   AND CarteRemplace_DateDebut >= " & ToDateBDD((Now.AddHours(0 - Now.Hour)).ToString)
            sSql &= "   AND CarteRemplace_DateFin <= " & ToDateBDD((Now.AddHours(24 - Now.Hour)).ToString)

            If Not BDD.ExecuteSelect(sSql, "CarteRemplace", ds) Then
                Return False
            End If

            ' True only when a row exists and its card number is not Null.
            If ds.Tables(0).Rows.Count > 0 AndAlso Not IsDBNull(ds.Tables(0).Rows(0).Item(0)) Then
                numTicketExist = ds.Tables(0).Rows(0).Item(0)
                dateDistrib = SiDbNull(ds.Tables(0).Rows(0).Item(1), RetourDbNull.IsNothing)
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Replaces the guest's undistributed ticket: it deletes unused rows with card numbers
        ''' under 65525 on any date, then inserts the new one. It throws with the database message
        ''' on failure and otherwise returns True.
        ''' </summary>
        Private Function CreateCarteRemplace(ByVal numCarte As Integer) As Boolean
            Dim sSql As String

            ' Suppression si déjà existant (jamais distribuées)
            sSql = "  DELETE FROM TSF_CarteRemplace "
            sSql &= " WHERE Hote_Id = " & _HoteId
            sSql &= "   AND CarteRemplace_Carte IS NOT NULL "
            sSql &= "   AND CarteRemplace_Carte < " & 65525
            sSql &= "   AND CarteRemplace_UtiliseAppli IS NULL"
            If Not BDD.ExecuteDelete(sSql) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            ' The id comes from NextId inside the INSERT. DateDistrib is the current time, both
            ' validity dates are Today, Emploi is 1, and Imprimee is set to true.
            sSql = " INSERT INTO TSF_CarteRemplace ("
            sSql &= " CarteRemplace_Id, Hote_Id, CarteRemplace_Carte, CarteRemplace_DateDistrib, "
            sSql &= " CarteRemplace_DateDebut, CarteRemplace_DateFin, CarteRemplace_Emploi, CarteRemplace_Imprimee"
            sSql &= " ) VALUES ( "
            sSql &= "NextId('TSF_CarteRemplace'), "
            sSql &= _HoteId & ", "
            sSql &= numCarte.ToString & " ,"
            sSql &= ToDateBDD(Now) & ","
            sSql &= ToDateBDD(Today) & ","
            sSql &= ToDateBDD(Today) & ","
            sSql &= 1 & ","
            sSql &= Boolean.TrueString
            sSql &= ")"
            If Not BDD.ExecuteInsert(sSql) Then
                Throw New Exception(BDD.ErrorMessage)
            End If

            Return True
        End Function

        ''' <summary>
        ''' Insert la majoration et adresse la categorie et composante par defaut
        ''' </summary>
        ''' <param name="mntMajoration"></param>
        ''' <param name="oHote"></param>
        ''' <remarks></remarks>
        Private Sub InsertMajoration(ByVal mntMajoration As Integer, ByVal oHote As Hote)
            ' Guarded again here, so a call with 0 or a negative amount writes nothing.
            If mntMajoration > 0 Then
                ' Both default accounts are resolved from the guest's establishment and account
                ' assignment before the transaction is opened.
                Dim _ComptePrestationId As Integer = Data.GetDefaultCompte(oHote.Etab_Id, _
                                                                      Data.GetCompteAffect(Appli.Self, oHote.Hote_Elecom), _
                                                                      CShort(4) '_Table = Compte.PRESTATION
                                                                      )
                Dim _CompteComptaId As Integer = Data.GetDefaultCompte(oHote.Etab_Id, _
                                                                  Data.GetCompteAffect(Appli.Self, oHote.Hote_Elecom), _
                                                                  CShort(7) '_Table = Compte.COMPTABILITE
                                                                  )

                ' Uses its own open, begin, commit and close sequence; each failure throws with
                ' the database message, which GetDataToPrint catches.
                If Not BDD.Open() Then
                    Throw New Exception(BDD.ErrorMessage)
                End If

                If Not BDD.BeginTransaction(False) Then
                    Throw New Exception(BDD.ErrorMessage)
                End If

                ' The recorded amount is this meal price for the guest, not mntMajoration, which
                ' serves only in the guard and the printed text.
                Dim _PrixRepas As Integer = Resto.GetPrixRepas(oHote.Hote_Id, Appli.Self, Usage.Dejeuner, 1)
                Resto.SaveMajoration(oHote.Hote_Id, _PrixRepas, Usage.Dejeuner, Now, _ComptePrestationId, _CompteComptaId, EncodeToBit(14), "Majoration carte distribuée au Kiosk", False, Utils.GetNumSerie().ToString, Nothing)

                If Not BDD.CommitTransaction(False) Then
                    Throw New Exception(BDD.ErrorMessage)
                End If

                If Not BDD.Close() Then
                    Throw New Exception(BDD.ErrorMessage)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Empty unless the constructor found no number or GetDataToPrint caught an exception; it
        ''' is never cleared after a later success.
        ''' </summary>
        Public ReadOnly Property ErrorMessage() As String
            Get
                Return _ErrorMessage
            End Get
        End Property

        Public ReadOnly Property NumTicket() As Integer
            Get
                Return _NumTicket
            End Get
        End Property

        Public ReadOnly Property HoteId() As Integer
            Get
                Return _HoteId
            End Get
        End Property

        ''' <summary>
        ''' Stays 0 until the instance IsTicketExists finds an existing ticket.
        ''' </summary>
        Public ReadOnly Property NumTicketExist() As Integer
            Get
                Return _NumTicketExist
            End Get
        End Property

    End Class

#End Region

End Class
