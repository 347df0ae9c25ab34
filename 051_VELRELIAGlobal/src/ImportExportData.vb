' Synchronises a local database (BDD) with a central server database (BDDServeur). ExportData
' pushes rows flagged as local in four families of tables (journals with their child rows,
' reservations, delays and access passages) to the server, then clears their local flag.
' ImportData runs a fixed series of server-side stored procedures that pull central data into the
' local base over an inter-server connection string. A date kept in ZZZ_Parametre under
' SynchroEnCoursDebut acts as a shared lock so that two exports do not run at once. Both
' directions first check that the server's VersionBDD parameter equals 54, and the shared
' ListAppli state decides which steps run.
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.IO.FileRW

Public Class ImportExportData

#Region "Export"
    ''' <summary>
    ''' Nouvelle procédure d'export des données 
    ''' </summary>
    Public Shared Function ExportData() As Boolean
        ' Set only when another export already holds the SynchroEnCoursDebut lock, so that the
        ' cleanup at the end leaves that other run's lock in place.
        Dim bSynchroEnCours As Boolean = False

        ' Cheap early exit that opens no connection and takes no lock. Errors inside
        ' HasLocalDataToExport also count as "has data", so a failing check still leads into the
        ' full export path, where the failure can show up.
        If HasLocalDataToExport() = False Then
            Return True
        End If

        ' Every branch below leaves the result False except the one where all four exports
        ' succeed. An export that is skipped because another run holds the lock also returns
        ' False.
        ExportData = False

        'Teste la version de la base local, puis connection BDD
        If VerifVersion() = False Then
            ExportData = False
        ElseIf Not BDDServeur.Open() Then
            ExportData = False
        ElseIf IsSynchroEnCours() Then
            bSynchroEnCours = True
        Else
            ' The lock is written only after the version check, the server connection and the lock
            ' check have all passed. It stores the current date, which IsSynchroEnCours later
            ' compares with a 30-minute window.
            SetSynchroEnCours(True)

            ' The exports run in this order on purpose. ExportDataJournal already sends the
            ' RSV_Passage rows linked to journals and clears their Passage_Local flag, so
            ' ExportDataReservation afterwards does not send them a second time. The ElseIf chain
            ' stops at the first export that fails, and the exports already committed stay
            ' committed.
            If Not BDD.Open() Then
                ExportData = False
            ElseIf Not ExportDataJournal() Then
                ExportData = False
            ElseIf Not ExportDataReservation() Then
                ExportData = False
            ElseIf Not ExportDataRetard() Then
                ExportData = False
            ElseIf Not ExportDataAcces() Then
                ExportData = False
            Else
                ExportData = True
            End If
        End If

        ' This also runs when the version check or the server connection failed before the lock
        ' was taken. In that case it writes an empty value over whatever lock was stored.
        If Not bSynchroEnCours Then SetSynchroEnCours(False)

        ' Both connections are closed whatever the outcome, as long as they report being open.
        If BDDServeur.IsOpen Then BDDServeur.Close()
        If BDD.IsOpen Then BDD.Close()
    End Function

    ''' <summary>
    ''' Writes the lock value: the current date formatted by ToDateBDD when Synchro is True, and an
    ''' empty SQL string '' when it is False. Every exception is swallowed, so a failed write gives
    ''' no signal to the caller.
    ''' </summary>
    Public Shared Sub SetSynchroEnCours(ByVal Synchro As Boolean)
        Try
            Dim SqlInitPassage As String = ""

            ' IIf evaluates both of its branches, so ToDateBDD(Date.Now) is computed even when the
            ' lock is being cleared. Only the selected text ends up in the statement.
            SqlInitPassage = " UPDATE ZZZ_Parametre "
            SqlInitPassage &= " SET Parametre_Valeur = " & IIf(Synchro, ToDateBDD(Date.Now), "''")
            SqlInitPassage &= " WHERE Parametre_Nom = 'SynchroEnCoursDebut';"

            ' When the server object has no connection string, the update is sent through the
            ' local BDD object instead, and BDDServeur is reassigned to it for later use as well.
            If BDDServeur.ConnectionString Is Nothing OrElse BDDServeur.ConnectionString = "" Then
                BDDServeur = BDD
            End If

            BDDServeur.ExecuteUpdate(SqlInitPassage)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the stored lock date parses as a date and is less than 30 minutes
    ''' old. An empty value, an expired date or a value that is not a date gives False. Any
    ''' exception also gives False, including a missing parameter row, because Rows(0) then throws.
    ''' </summary>
    Public Shared Function IsSynchroEnCours() As Boolean
        Dim SqlSelect As String
        Try
            SqlSelect = ""
            SqlSelect = " SELECT Parametre_Valeur, Parametre_Nom "
            SqlSelect &= " FROM ZZZ_Parametre"
            SqlSelect &= " WHERE Parametre_Nom = 'SynchroEnCoursDebut';"

            Dim DataSet As New DataSet
            Dim DateSynchro As Date = Nothing    'Unset
            BDDServeur.ExecuteSelect(SqlSelect, "synchro", DataSet)

            ' An empty value is the "unlocked" state written by SetSynchroEnCours(False).
            If DataSet.Tables(0).Rows(0)("Parametre_Valeur").ToString = "" Then
                IsSynchroEnCours = False
                Exit Function
            End If

            If IsDate(DataSet.Tables(0).Rows(0)("Parametre_Valeur")) Then
                DateSynchro = DataSet.Tables(0).Rows(0)("Parametre_Valeur")

                ' DateDiff counts minute boundaries between the two times. For a lock stamped 20
                ' minutes ago the result is 20, which is below 30, so the lock is held. At 45
                ' minutes the code falls through and treats the lock as stale.
                If DateDiff(DateInterval.Minute, DateSynchro, Date.Now) < 30 Then
                    IsSynchroEnCours = True
                    Exit Function
                End If
            End If


            ' Reached for a stale or unparseable lock. The statement passed to ExecuteUpdate ends
            ' with an UPDATE that resets the value to '', and the function then reports that no
            ' synchronisation is running.
            SqlSelect &= " UPDATE ZZZ_Parametre "
            SqlSelect &= " SET Parametre_Valeur = ''"
            SqlSelect &= " WHERE Parametre_Nom = 'SynchroEnCoursDebut';"

            BDDServeur.ExecuteUpdate(SqlSelect)
            IsSynchroEnCours = False

        Catch ex As Exception
            ' Any database or parsing error is treated as "not locked", so an export can still go
            ' ahead when the lock cannot be read.
            IsSynchroEnCours = False
        End Try
     
    End Function

    ''' <summary>
    ''' Teste si la version de la base local est identique à celle du serveur
    ''' </summary>
    ''' <returns>True si version identique</returns>
    Private Shared Function VerifVersion() As Boolean
        ' The check compares the VersionBDD row read from the server with the fixed constant 54;
        ' it does not read any version from the local base. It returns False if the query fails,
        ' if there is no row, or if the value differs.
        Dim requete As String
        Dim ds As DataSet

        ' Vérifie la version de la base
        requete = "SELECT * "
        requete &= "FROM ZZZ_Parametre "
        requete &= "WHERE Parametre_Nom = 'VersionBDD' "

        ds = New DataSet
        If Not BDDServeur.ExecuteSelect(requete, "Liste", ds) Then
            Return False
        End If

        If ds.Tables("Liste").Rows.Count > 0 Then
            ' SiDbNull with _nothing_ turns a database null into Nothing before CInt converts it.
            ' The result then cannot equal 54, so a null version is rejected like a wrong one.
            If CInt(SiDbNull(ds.Tables("Liste").Rows(0).Item("Parametre_Valeur"), RetourDbNull._nothing_)) <> 54 Then
                Return False
            End If
        Else
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Export des données de Journal
    ''' </summary>
    Private Shared Function ExportDataJournal()
        ' Sends every local journal row to the server, together with its resto, reservation and
        ' photocopy child rows. It works inside one transaction on each database, commits the
        ' server first and then the local base, and returns False at the first failing step.
        Dim sSqlSelect As String

        ' Lance la transaction
        If Not BDDServeur.BeginTransaction Then Return False
        If Not BDD.BeginTransaction Then Return False

        Dim dsJournal As DataSet
        Dim dr As DataRow

        ' Sélectionne les journals locaux
        dsJournal = New DataSet
        ' Ordering by Journal_Piece puts rows with the same piece number next to each other. The
        ' piece handling inside the loop relies on this, because it only compares each row with
        ' the piece of the previous one.
        sSqlSelect = "SELECT * "
        sSqlSelect &= "FROM TSC_Journal "
        sSqlSelect &= "WHERE Journal_Local "
        sSqlSelect &= "ORDER BY TSC_Journal.Journal_Piece "

        If Not BDD.ExecuteSelect(sSqlSelect, "TSC_Journal", dsJournal) Then
            Return False
        End If

        ' Remplie TSC_Journal
        Dim iJournalPieceU As Integer
        ' For each journal, the order matters. The server id is fetched first because every child
        ' insert needs it as its Journal_Id. The children are copied next. The local row is
        ' flagged as non-local only at the end.
        For Each dr In dsJournal.Tables("TSC_Journal").Rows
            Dim drResto As DataRow
            Dim drReservation As DataRow
            Dim drPhotocopie As DataRow
            Dim dsJournalId As New DataSet
            Dim dsJournalResto As DataSet
            Dim dsJournalReservation As DataSet
            Dim dsJournalPhotocopie As DataSet
            Dim dsPassage As DataSet
            Dim iPassageId As Integer
            Dim iJournalId As Integer
            ' Static keeps this text across loop iterations and across calls. It is reassigned
            ' only when the piece is null or when it differs from the last piece number seen, so a
            ' row that repeats the previous piece reuses the text left by the earlier row.
            Static sJournalPiece As String

            ' Récupère le nouvel id pour le journal
            If Not BDDServeur.ExecuteStoredProcedure("SELECT NextId('TSC_Journal')", dsJournalId, False) Then
                ' The id is fetched as a separate call, rather than written as NextId inside the
                ' INSERT, because the child rows below must reference the same value.
                Return False
            End If
            iJournalId = dsJournalId.Tables(0).Rows(0).Item(0)

            ' Gestion de l'id de la pièce
            If IsDBNull(dr("Journal_Piece")) Then
                ' The literal SQL keyword Null is written into the statement for a journal without
                ' a piece.
                sJournalPiece = "Null"
            Else
                ' iJournalPieceU starts at 0 on each call. For example, pieces 7, 7 and 9 produce
                ' a new NextValeur expression on the first 7 and on 9, while the second 7 reuses
                ' the first one's text.
                If iJournalPieceU <> dr("Journal_Piece") Then
                    iJournalPieceU = dr("Journal_Piece")
                    sJournalPiece = "NextValeur('Journal_Piece')"
                End If
            End If

            ' Values are concatenated straight into the SQL. SiDbNull with _0_ replaces database
            ' nulls with 0, ToTxtBDD formats text and ToDateBDD formats dates. Journal_Local is
            ' forced to False because, once on the server, the row is no longer a local pending
            ' row.
            sSqlSelect = "INSERT INTO TSC_Journal "
            sSqlSelect &= "(Journal_Id, Hote_Id, Journal_Piece, Journal_Num_Tarif, Journal_Lib_Tarif, Journal_Usage, Journal_Mnt_Credit, Journal_Taux_Tva, Journal_Solde_Avant, Journal_Mode, Journal_Anomalie, Journal_Acte, Journal_Detail, Journal_Mnt_Debit, Journal_Date_Heure, Journal_Date_Heure_Action, Compte_Id, Journal_Local, Journal_Num_Serie, Aide_Id, Jet_Id, Fqe_Id, Bfm_Id, Regime_Id, Journal_Passage_Ok, Journal_User) "
            sSqlSelect &= "VALUES ("
            sSqlSelect &= iJournalId & ", "
            sSqlSelect &= SiDbNull(dr("Hote_Id"), RetourDbNull._0_) & ", "
            sSqlSelect &= sJournalPiece & ", "
            sSqlSelect &= SiDbNull(dr("Journal_Num_Tarif"), RetourDbNull._0_) & ", "
            sSqlSelect &= ToTxtBDD(dr("Journal_Lib_Tarif")) & ", "
            sSqlSelect &= SiDbNull(dr("Journal_Usage"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Journal_Mnt_Credit"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Journal_Taux_Tva"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Journal_Solde_Avant"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Journal_Mode"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Journal_Anomalie"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Journal_Acte"), RetourDbNull._0_) & ", "
            sSqlSelect &= ToTxtBDD(dr("Journal_Detail")) & ", "
            sSqlSelect &= SiDbNull(dr("Journal_Mnt_Debit"), RetourDbNull._0_) & ", "
            sSqlSelect &= ToDateBDD(dr("Journal_Date_Heure")) & ", "
            sSqlSelect &= ToDateBDD(dr("Journal_Date_Heure_Action")) & ", "
            sSqlSelect &= SiDbNull(dr("Compte_Id"), RetourDbNull._0_) & ", "
            sSqlSelect &= "False, "
            sSqlSelect &= SiDbNull(dr("Journal_Num_Serie"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Aide_Id"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Jet_Id"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Fqe_Id"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Bfm_Id"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Regime_Id"), RetourDbNull._0_) & ", "
            ' A null Journal_Passage_Ok is replaced using the _4000000000_ option of SiDbNull
            ' rather than _0_, unlike the other numeric columns.
            sSqlSelect &= SiDbNull(dr("Journal_Passage_Ok"), RetourDbNull._4000000000_) & ", "
            sSqlSelect &= ToTxtBDD(dr("Journal_User")) & " "
            sSqlSelect &= ")"

            ' Insert dans le serveur distant
            If Not BDDServeur.ExecuteInsert(sSqlSelect, False) Then
                Return False
            End If

            ' Remplie TSC_JournalResto
            dsJournalResto = New DataSet
            ' The child rows are looked up by the journal's local Journal_Id, but they are
            ' inserted under the new server id iJournalId.
            sSqlSelect = "SELECT * "
            sSqlSelect &= "FROM TSC_JournalResto "
            sSqlSelect &= "WHERE Journal_Id = " & dr("Journal_Id") & " "
            If Not BDD.ExecuteSelect(sSqlSelect, "TSC_JournalResto", dsJournalResto) Then
                Return False
            End If
            ' Resto child rows get their own server id through NextId inside the INSERT, because
            ' nothing else refers to them.
            For Each drResto In dsJournalResto.Tables(0).Rows
                sSqlSelect = "INSERT INTO TSC_JournalResto "
                sSqlSelect &= "(JournalResto_Id, Journal_Id, JournalResto_Borne, JournalResto_Tag, JournalResto_Cft_Service, JournalResto_Cft_Ticket, JournalResto_Cft_Plateau, JournalResto_Lib_Tarif, JournalResto_Mnt_Tarif) "
                sSqlSelect &= "VALUES ("
                sSqlSelect &= "NextId('TSC_JournalResto'), "
                sSqlSelect &= iJournalId & ", "
                sSqlSelect &= SiDbNull(drResto("JournalResto_Borne"), RetourDbNull._0_) & ", "
                sSqlSelect &= ToTxtBDD(drResto("JournalResto_Tag")) & ", "
                sSqlSelect &= SiDbNull(drResto("JournalResto_Cft_Service"), RetourDbNull._0_) & ", "
                sSqlSelect &= SiDbNull(drResto("JournalResto_Cft_Ticket"), RetourDbNull._0_) & ", "
                ' A null plateau flag is written as False. Otherwise the stored value is
                ' concatenated as it is.
                sSqlSelect &= IIf(IsDBNull(drResto("JournalResto_Cft_Plateau")), False, drResto("JournalResto_Cft_Plateau")) & ", "
                sSqlSelect &= ToTxtBDD(SiDbNull(drResto("JournalResto_Lib_Tarif"))) & ", "
                sSqlSelect &= SiDbNull(drResto("JournalResto_Mnt_Tarif"), RetourDbNull._0_) & " "
                sSqlSelect &= ")"

                ' Insert dans le serveur distant
                If Not BDDServeur.ExecuteInsert(sSqlSelect, False) Then
                    Return False
                End If
            Next

            ' Remplie TSC_JournalReservation
            dsJournalReservation = New DataSet
            sSqlSelect = "SELECT * "
            sSqlSelect &= "FROM TSC_JournalReservation "
            sSqlSelect &= "WHERE Journal_Id = " & dr("Journal_Id") & " "
            If Not BDD.ExecuteSelect(sSqlSelect, "TSC_JournalReservation", dsJournalReservation) Then
                Return False
            End If
            ' Each reservation link points to a local RSV_Passage row. That passage is copied to
            ' the server under a new id, and the link is then re-inserted so that it points to
            ' that new id.
            For Each drReservation In dsJournalReservation.Tables(0).Rows
                Dim dsReservation As DataSet

                ' On récupère la réservation associée
                dsReservation = New DataSet
                ' Rows(0) is used below without a count check, so a link whose passage is missing
                ' locally throws an exception.
                sSqlSelect = "SELECT * "
                sSqlSelect &= "FROM RSV_Passage "
                sSqlSelect &= "WHERE Passage_Id = " & drReservation("Passage_Id") & " "
                If Not BDD.ExecuteSelect(sSqlSelect, "RSV_Passage", dsReservation) Then
                    Return False
                End If

                ' Récupère le nouvel id pour la réservation sur le serveur central
                dsPassage = New DataSet
                ' As with the journal id, the passage id is fetched in advance so that the link
                ' insert can reuse it.
                If Not BDDServeur.ExecuteStoredProcedure("SELECT NextId('RSV_Passage')", dsPassage, False) Then
                    Return False
                Else
                    iPassageId = dsPassage.Tables(0).Rows(0).Item(0)
                End If

                ' On insert la réservation dans le serveur
                sSqlSelect = "INSERT INTO RSV_Passage "
                sSqlSelect &= "(Passage_Id, Hote_Id, Passage_Usage, Passage_Reserv_Manuel, Passage_Reserv_Le, Passage_Reserv_Pour, Passage_Borne_Self, Passage_Borne_Reserv, Appli_Id, Passage_Local, Passage_Num_Serie, Passage_Ok, Passage_Anomalie) "
                sSqlSelect &= "VALUES ("
                sSqlSelect &= iPassageId & ", "
                sSqlSelect &= SiDbNull(dsReservation.Tables(0).Rows(0)("Hote_Id"), RetourDbNull._0_) & ", "
                sSqlSelect &= SiDbNull(dsReservation.Tables(0).Rows(0)("Passage_Usage"), RetourDbNull._0_) & ", "
                sSqlSelect &= SiDbNull(dsReservation.Tables(0).Rows(0)("Passage_Reserv_Manuel"), RetourDbNull._0_) & ", "
                sSqlSelect &= ToDateBDD(dsReservation.Tables(0).Rows(0)("Passage_Reserv_Le")) & ", "
                sSqlSelect &= ToDateBDD(dsReservation.Tables(0).Rows(0)("Passage_Reserv_Pour")) & ", "
                sSqlSelect &= SiDbNull(dsReservation.Tables(0).Rows(0)("Passage_Borne_Self"), RetourDbNull._0_) & ", "
                sSqlSelect &= SiDbNull(dsReservation.Tables(0).Rows(0)("Passage_Borne_Reserv"), RetourDbNull._0_) & ", "
                sSqlSelect &= SiDbNull(dsReservation.Tables(0).Rows(0)("Appli_Id"), RetourDbNull._0_) & ", "
                ' Passage_Local is sent as False, exactly as ExportDataReservation does for the
                ' passages it sends.
                sSqlSelect &= "False, "
                sSqlSelect &= SiDbNull(dsReservation.Tables(0).Rows(0)("Passage_Num_Serie"), RetourDbNull._0_) & ", "
                sSqlSelect &= SiDbNull(dsReservation.Tables(0).Rows(0)("Passage_Ok"), RetourDbNull._4000000000_) & ", "
                sSqlSelect &= SiDbNull(dsReservation.Tables(0).Rows(0)("Passage_Anomalie"), RetourDbNull._0_) & " "
                sSqlSelect &= ")"
                If Not BDDServeur.ExecuteInsert(sSqlSelect, False) Then
                    Return False
                End If

                ' Clearing the local flag here is what stops ExportDataReservation, which runs
                ' later, from sending this passage again.
                sSqlSelect = "UPDATE RSV_Passage "
                sSqlSelect &= "SET "
                sSqlSelect &= "Passage_Local = False "
                sSqlSelect &= "WHERE Passage_Id = " & drReservation("Passage_Id") & " "

                If Not BDD.ExecuteUpdate(sSqlSelect) Then Return False

                ' Puis l'insert dans la table des réservations avec le nouvelle id
                sSqlSelect = "INSERT INTO TSC_JournalReservation "
                ' The Passage_Id written here is the new server id, not the local one read from
                ' drReservation.
                sSqlSelect &= "(JournalReservation_Id, Journal_Id, JournalReservation_Borne, JournalReservation_Tag, JournalReservation_Rsv_Penalite, Passage_Id) "
                sSqlSelect &= "VALUES ("
                sSqlSelect &= "NextId('TSC_JournalReservation'), "
                sSqlSelect &= iJournalId & ", "
                sSqlSelect &= SiDbNull(drReservation("JournalReservation_Borne"), RetourDbNull._0_) & ", "
                sSqlSelect &= ToTxtBDD(drReservation("JournalReservation_Tag")) & ", "
                sSqlSelect &= SiDbNull(drReservation("JournalReservation_Rsv_Penalite"), RetourDbNull._0_) & ", "
                sSqlSelect &= iPassageId & " "
                sSqlSelect &= ")"

                ' Insert dans le serveur distant
                If Not BDDServeur.ExecuteInsert(sSqlSelect, False) Then
                    Return False
                End If
            Next

            ' Remplie TSC_JournalPhotocopie
            dsJournalPhotocopie = New DataSet
            ' Photocopy rows keep only their quantity. They receive a new server id and the new
            ' journal id.
            sSqlSelect = "SELECT * "
            sSqlSelect &= "FROM TSC_JournalPhotocopie "
            sSqlSelect &= "WHERE Journal_Id = " & dr("Journal_Id") & " "
            If Not BDD.ExecuteSelect(sSqlSelect, "TSC_JournalPhotocopie", dsJournalPhotocopie) Then
                Return False
            End If
            For Each drPhotocopie In dsJournalPhotocopie.Tables(0).Rows
                sSqlSelect = "INSERT INTO TSC_JournalPhotocopie "
                sSqlSelect &= "(JournalPhotocopie_Id, Journal_Id, JournalPhotocopie_Qte) "
                sSqlSelect &= "VALUES ("
                sSqlSelect &= "NextId('TSC_JournalPhotocopie'), "
                sSqlSelect &= iJournalId & ", "
                sSqlSelect &= SiDbNull(drPhotocopie("JournalPhotocopie_Qte"), RetourDbNull._0_) & " "
                sSqlSelect &= ")"

                ' Insert dans le serveur distant
                If Not BDDServeur.ExecuteInsert(sSqlSelect, False) Then
                    Return False
                End If
            Next

            ' Mise à jour de la local
            sSqlSelect = "UPDATE TSC_Journal "
            ' The local row is flagged only after all of its child rows have been sent. If any
            ' earlier step fails, the function returns before this point and the row stays local.
            sSqlSelect &= "SET "
            sSqlSelect &= "Journal_Local = False "
            sSqlSelect &= "WHERE Journal_Id = " & dr("Journal_Id") & " "
            If Not BDD.ExecuteUpdate(sSqlSelect) Then Return False

        Next

        ' On valide les deux transactions avant de sortir
        If Not BDDServeur.CommitTransaction Then Return False
        ' The server commit happens first. If the local commit then fails, the server already
        ' holds the rows while the local rows are still flagged as local.
        If Not BDD.CommitTransaction Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Export des données de réservation
    ''' </summary>
    Private Shared Function ExportDataReservation()
        ' Copies each local RSV_Passage row to the server under an inline NextId and then clears
        ' its local flag. If the reservation application is not activated in ListAppli, it returns
        ' True without touching either database.
        Dim sSqlSelect As String

        ' Si l'appli de réservation n'est pas activée
        If Not ListAppli(Appli.Reservation).IsActivate Then
            Return True
        End If

        ' Lance la transaction
        If Not BDDServeur.BeginTransaction Then Return False
        ' If the server transaction has started but this local one fails, the function returns
        ' False without ending the server transaction.
        If Not BDD.BeginTransaction Then Return False

        Dim dsPassage As DataSet
        Dim dr As DataRow

        ' Sélectionne les passages dans la table des réservations qui ne sont pas traités
        dsPassage = New DataSet
        ' The local flag column is used directly as the boolean condition. Only passages that were
        ' not already sent through ExportDataJournal still carry it.
        sSqlSelect = "SELECT * "
        sSqlSelect &= "FROM RSV_Passage "
        sSqlSelect &= "WHERE Passage_Local "

        If Not BDD.ExecuteSelect(sSqlSelect, "RSV_Passage", dsPassage) Then
            Return False
        End If

        ' Remplie RSV_Passage
        For Each dr In dsPassage.Tables("RSV_Passage").Rows
            sSqlSelect = "INSERT INTO RSV_Passage "
            sSqlSelect &= "(Passage_Id, Hote_Id, Passage_Usage, Passage_Reserv_Manuel, Passage_Reserv_Le, Passage_Reserv_Pour, Passage_Borne_Self, Passage_Borne_Reserv, Appli_Id, Passage_Local, Passage_Num_Serie, Passage_Ok, Passage_Anomalie) "
            sSqlSelect &= "VALUES ("
            ' Here the server id is generated inside the INSERT, because no other row needs to
            ' reference it.
            sSqlSelect &= "NextId('RSV_Passage'), "
            sSqlSelect &= SiDbNull(dr("Hote_Id"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Passage_Usage"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Passage_Reserv_Manuel"), RetourDbNull._0_) & ", "
            sSqlSelect &= ToDateBDD(dr("Passage_Reserv_Le")) & ", "
            sSqlSelect &= ToDateBDD(dr("Passage_Reserv_Pour")) & ", "
            sSqlSelect &= SiDbNull(dr("Passage_Borne_Self"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Passage_Borne_Reserv"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Appli_Id"), RetourDbNull._0_) & ", "
            sSqlSelect &= "False, "
            sSqlSelect &= SiDbNull(dr("Passage_Num_Serie"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Passage_Ok"), RetourDbNull._4000000000_) & ", "
            sSqlSelect &= SiDbNull(dr("Passage_Anomalie"), RetourDbNull._0_) & " "
            sSqlSelect &= ")"

            ' Insert dans le serveur distant
            If Not BDDServeur.ExecuteInsert(sSqlSelect, False) Then
                Return False
            End If

            ' Mise à jour de la table locale
            sSqlSelect = "UPDATE RSV_Passage "
            sSqlSelect &= "SET "
            sSqlSelect &= "Passage_Local = False "
            ' The local row is matched by its local Passage_Id, which differs from the id the
            ' server has just generated.
            sSqlSelect &= "WHERE Passage_Id = " & dr("Passage_Id") & " "
            If Not BDD.ExecuteUpdate(sSqlSelect) Then Return False
        Next

        ' On valide les deux transactions avant de sortir
        If Not BDDServeur.CommitTransaction Then Return False
        If Not BDD.CommitTransaction Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Export des données de retard
    ''' </summary>
    Private Shared Function ExportDataRetard()
        ' Copies local RTD_Retard rows to the server and clears their local flag, using the same
        ' two-transaction pattern. It is skipped with True when the delay application is inactive.
        Dim sSqlSelect As String

        ' Si l'appli de Retards n'est pas activée
        If Not ListAppli(Appli.Retard).IsActivate Then
            Return True
        End If

        ' Lance la transaction
        If Not BDDServeur.BeginTransaction Then Return False
        If Not BDD.BeginTransaction Then Return False

        Dim dsRetard As DataSet
        Dim dr As DataRow

        ' Sélectionne les retards qui ne sont pas traités
        dsRetard = New DataSet
        ' Rows are selected on the Retard_Local flag, which the update at the end of each
        ' iteration clears.
        sSqlSelect = "SELECT * "
        sSqlSelect &= "FROM RTD_Retard "
        sSqlSelect &= "WHERE Retard_Local "

        If Not BDD.ExecuteSelect(sSqlSelect, "RTD_Retard", dsRetard) Then
            Return False
        End If

        ' Remplie RTD_Retard
        For Each dr In dsRetard.Tables("RTD_Retard").Rows
            sSqlSelect = "INSERT INTO RTD_Retard "
            sSqlSelect &= "(Retard_Id, Hote_Id, Retard_Manuel, Retard_Sms, Retard_Date_Heure, Retard_Acquitte, Retard_Lettre, RetardMotif_Code, RetardMotif_Lib, Retard_Local, Retard_Num_Serie) "
            sSqlSelect &= "VALUES ("
            sSqlSelect &= "NextId('RTD_Retard'), "
            sSqlSelect &= SiDbNull(dr("Hote_Id"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Retard_Manuel"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Retard_Sms"), RetourDbNull._0_) & ", "
            ' For the three date columns and the two motif columns, a database null is written as
            ' the SQL keyword Null instead of going through ToDateBDD or ToTxtBDD.
            If IsDBNull(dr("Retard_Date_Heure")) Then
                sSqlSelect &= " Null, "
            Else
                sSqlSelect &= ToDateBDD(dr("Retard_Date_Heure")) & ", "
            End If
            If IsDBNull(dr("Retard_Acquitte")) Then
                sSqlSelect &= " Null, "
            Else
                sSqlSelect &= ToDateBDD(dr("Retard_Acquitte")) & ", "
            End If
            If IsDBNull(dr("Retard_Lettre")) Then
                sSqlSelect &= " Null, "
            Else
                sSqlSelect &= ToDateBDD(dr("Retard_Lettre")) & ", "
            End If
            If IsDBNull(dr("RetardMotif_Code")) Then
                sSqlSelect &= " Null, "
            Else
                sSqlSelect &= ToTxtBDD(dr("RetardMotif_Code")) & ", "
            End If
            If IsDBNull(dr("RetardMotif_Lib")) Then
                sSqlSelect &= " Null, "
            Else
                sSqlSelect &= ToTxtBDD(dr("RetardMotif_Lib")) & ", "
            End If
            ' Retard_Local is sent as False so that the server copy is not treated as pending.
            sSqlSelect &= "False, "
            sSqlSelect &= SiDbNull(dr("Retard_Num_Serie"), RetourDbNull._0_) & " "
            sSqlSelect &= ")"

            ' Insert dans le serveur distant
            If Not BDDServeur.ExecuteInsert(sSqlSelect, False) Then
                Return False
            End If

            ' Mise à jour de la table locale
            sSqlSelect = "UPDATE RTD_Retard "
            sSqlSelect &= "SET "
            sSqlSelect &= "Retard_Local = False "
            sSqlSelect &= "WHERE Retard_Id = " & dr("Retard_Id") & " "
            ' A failed local update returns False at once, and nothing further in this method
            ' touches the open transactions.
            If Not BDD.ExecuteUpdate(sSqlSelect) Then Return False
        Next

        ' On valide les deux transactions avant de sortir
        If Not BDDServeur.CommitTransaction Then Return False
        If Not BDD.CommitTransaction Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Export des données d'accès
    ''' </summary>
    Private Shared Function ExportDataAcces()
        ' Copies local ACC_Passage rows to the server and clears their flag. It is skipped with
        ' True when the access application is inactive.
        Dim sSqlSelect As String

        ' Si l'appli d'accès n'est pas activée
        If Not ListAppli(Appli.Acces).IsActivate Then
            Return True
        End If

        ' Lance la transaction
        If Not BDDServeur.BeginTransaction Then Return False
        If Not BDD.BeginTransaction Then Return False

        Dim dsPassage As DataSet
        Dim dr As DataRow

        ' Sélectionne les passages dans la table des acces qui ne sont pas traités
        dsPassage = New DataSet
        ' ACC_Passage is a separate table from RSV_Passage even though the column names match, so
        ' the two exports never touch each other's rows.
        sSqlSelect = "SELECT * "
        sSqlSelect &= "FROM ACC_Passage "
        sSqlSelect &= "WHERE Passage_Local "

        If Not BDD.ExecuteSelect(sSqlSelect, "ACC_Passage", dsPassage) Then
            Return False
        End If

        ' Remplie ACC_Passage
        For Each dr In dsPassage.Tables("ACC_Passage").Rows
            sSqlSelect = "INSERT INTO ACC_Passage "
            sSqlSelect &= "(Passage_Id, Hote_Id, Lecteur_Id, Passage_Remote, Passage_Refus, Passage_Date_Heure, Passage_Local, Passage_Num_Serie) "
            sSqlSelect &= "VALUES ("
            sSqlSelect &= "NextId('ACC_Passage'), "
            sSqlSelect &= SiDbNull(dr("Hote_Id"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Lecteur_Id"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Passage_Remote"), RetourDbNull._0_) & ", "
            sSqlSelect &= SiDbNull(dr("Passage_Refus"), RetourDbNull._0_) & ", "
            sSqlSelect &= ToDateBDD(dr("Passage_Date_Heure")) & ", "
            ' The order of the values follows the column list above: Lecteur_Id, Passage_Remote
            ' and Passage_Refus come before the date, then the local flag, then the serial number.
            sSqlSelect &= "False, "
            sSqlSelect &= SiDbNull(dr("Passage_Num_Serie"), RetourDbNull._0_) & " "
            sSqlSelect &= ")"

            ' Insert dans le serveur distant
            If Not BDDServeur.ExecuteInsert(sSqlSelect, False) Then
                Return False
            End If

            ' Mise à jour de la table locale
            sSqlSelect = "UPDATE ACC_Passage "
            sSqlSelect &= "SET "
            sSqlSelect &= "Passage_Local = False "
            sSqlSelect &= "WHERE Passage_Id = " & dr("Passage_Id") & " "

            ' The row is cleared locally only after its server insert has succeeded.
            If Not BDD.ExecuteUpdate(sSqlSelect) Then Return False
        Next

        ' On valide les deux transactions avant de sortir
        If Not BDDServeur.CommitTransaction Then Return False
        ' Once this commit returns, all four exports are done, and ExportData releases the lock
        ' and closes the connections.
        If Not BDD.CommitTransaction Then Return False

        Return True
    End Function
#End Region

#Region "Import"
    ''' <summary>
    ''' Refreshes two fields of the in-memory ListAppli entries from the server's TSF_Appli table.
    ''' It returns False only when the query fails.
    ''' </summary>
    Private Shared Function UpdateApplisLocale() As Boolean
        Dim dsListAppli As DataSet
        Dim drAppli As DataRow

        dsListAppli = New DataSet
        If Not BDDServeur.ExecuteSelect("SELECT * FROM TSF_Appli", "Appli", dsListAppli) Then
            Return False
        End If

        ' Rows whose Appli_Id is not a valid ListAppli key, or whose values fail to convert, throw
        ' inside the Try and are skipped one by one.
        If dsListAppli.Tables(0).Rows.Count > 0 Then
            For Each drAppli In dsListAppli.Tables(0).Rows
                Try
                    ' Appli_Azip uses the _null_ option of SiDbNull, while Appli_Nb_Bornes_Used
                    ' uses _nothing_.
                    ListAppli(drAppli("Appli_Id")).Appli_Azip = SiDbNull(drAppli("Appli_Azip"), RetourDbNull._null_)
                    ListAppli(drAppli("Appli_Id")).Appli_Nb_Bornes_Used = SiDbNull(drAppli("Appli_Nb_Bornes_Used"), RetourDbNull._nothing_)
                Catch
                End Try
            Next
        End If

        Return True
    End Function

    ''' <summary>
    ''' Import des données depuis le serveur central
    ''' </summary>
    ''' <returns>True si OK</returns>
    Public Shared Function ImportData(ByVal sAppliPicUsed As String) As Boolean
        ' Computed from the original sAppliPicUsed, before an empty list is replaced with "0"
        ' further down.
        Dim bIsAideUtilePourAppliPicUsed As Boolean

        ' Each failing step below logs to LogCentrale.txt and exits with this False. The local
        ' transaction is then left open and the trigger is left disabled.
        ImportData = False

        ' Mise à jour de la table Compte_Appli en local
        If Not UpdateApplisLocale() Then
            ' This runs before the version check and before the local base is opened, so it relies
            ' on the server connection only.
            AddToLogFile(AppDir + "\LogCentrale.txt", ("Erreur UpdateApplisLocale"))
            ImportData = False
            Exit Function
        End If

        'Teste la version de la base local
        If VerifVersion() = False Then
            ' A failed version check returns without writing anything to the log file.
            Return False
        End If

        ' The connection string built next is wrapped in single quotes, so that it can be passed
        ' as a single SQL string argument to the import procedures, which run on the local server
        ' and connect to the central one.
        Dim sNewDBName As String = GetDBName()

        ' Connection string (appel inter serveur postgres)
        Dim sInterConnectionString As String = "'hostaddr=" & ConfigEVROTEC.Value("sIpReseau") & " port=" & ConfigEVROTEC.Value("iPortIpReseau") & " dbname=" & sNewDBName & " user=postgres password=YOUR_PASSWORD'"

        ' Ouvre la base
        If Not BDD.Open() Then
            ' Everything from DeleteTablesDistantes to UpdateServeurId runs inside this single
            ' local transaction.
            Return False
        End If

        ' Lance la transaction
        If Not BDD.BeginTransaction Then Return False

        ' Desactive le trigger pour ne pas mettre à jour le solde
        EnableTrigger("maj_solde_trigger", False)

        ' Clears the local copies of the server-owned tables before ImportTables1 to ImportTables3
        ' refill them.
        If Not BDD.ExecuteStoredProcedure("DeleteTablesDistantes") Then
            AddToLogFile(AppDir + "\LogCentrale.txt", ("DeleteTablesDistantes : " & BDD.ErrorMessage))
            ImportData = False
            Exit Function
        Else
            AddToLogFile(AppDir + "\LogCentrale.txt", ("DeleteTablesDistantes OK"))
        End If

        ' The academic year text is computed from the current date and drives both the
        ' ImportTables1 argument and the accounting date range below.
        Dim AnneeScolaire As String = GetAnneeScolaire(Now)
        ' Dans un premier temps le minimum pour faire rouler le boîtier. 
        If Not BDD.ExecuteStoredProcedure("ImportTables1(" & sInterConnectionString & ", " & ToTxtBDD(AnneeScolaire) & ")") Then
            AddToLogFile(AppDir + "\LogCentrale.txt", ("ImportTables1 : " & BDD.ErrorMessage))
            ImportData = False
            Exit Function
        Else
            AddToLogFile(AppDir + "\LogCentrale.txt", ("ImportTables1 OK"))
        End If

        ' On importe tout le monde
        If Not BDD.ExecuteStoredProcedure("ImportTables2(" & sInterConnectionString & ")") Then
            AddToLogFile(AppDir + "\LogCentrale.txt", ("ImportTables2 : " & BDD.ErrorMessage))
            ImportData = False
            Exit Function
        Else
            AddToLogFile(AppDir + "\LogCentrale.txt", ("ImportTables2 OK"))
        End If

        ' 3ème phase : On importe que ce qui est utile
        Dim iYear As Integer = AnneeScolaire.Substring(0, AnneeScolaire.IndexOf("/"))
        ' The year is the text before "/". A value of the form "Y/Y+1" gives iYear = Y and an
        ' accounting range from 1 September of Y to 31 August of Y+1. Text without "/" makes
        ' Substring throw, because IndexOf returns -1.
        Dim dtMinDateCompta As Date = New Date(iYear, 9, 1)
        Dim dtMaxDateCompta As Date = New Date(iYear + 1, 8, 31)
        ' Turns the comma-separated application ids into a list of the distinct account-assignment
        ' lists for those applications.
        Dim sListCompteAffectPicUsed As String = GetListCompteAffectPicUsed(sAppliPicUsed)
        bIsAideUtilePourAppliPicUsed = IsAideUtilePourAppliPicUsed(sAppliPicUsed)


        ' "0" stands in for an empty list, so that the procedures' id filters match no rows
        ' instead of getting an empty argument.
        If sAppliPicUsed.Length = 0 Then sAppliPicUsed = "0"        ' Utiliser pour ne sélectionner aucun éléments
        If sListCompteAffectPicUsed.Length = 0 Then sListCompteAffectPicUsed = "0"        ' Utilisé pour ne sélectionner aucun éléments

        ' The date arguments pass through ToShortDateString and then ToDateBDD, so they carry no
        ' time of day.
        If Not BDD.ExecuteStoredProcedure("ImportTables3(" & sInterConnectionString & ", " & ToDateBDD(Now.ToShortDateString) & ", " & ToDateBDD(dtMinDateCompta.ToShortDateString) & ", " & ToDateBDD(dtMaxDateCompta.ToShortDateString) & "," & ToTxtBDD(sAppliPicUsed) & ", " & ToTxtBDD(sListCompteAffectPicUsed) & ", " & ToTxtBDD(bIsAideUtilePourAppliPicUsed) & ")") Then
            AddToLogFile(AppDir + "\LogCentrale.txt", ("ImportTables3 : " & BDD.ErrorMessage))
            ImportData = False
            Exit Function
        Else
            AddToLogFile(AppDir + "\LogCentrale.txt", ("ImportTables3 OK"))
        End If

        ' Si appli de réservation, de retard ou (PEAGE sans comptage incluse) ont bien été téléchargées dans leur version S1, S2, S3, enfin pour les utilités réels de l'application
        ' S1 : On ajoute les cursus scolaires pour la régularisation
        ' S2 : On ajoute les administratifs comme pour les retard sur Zen NT3 distant uniquement
        ' S3 : On ajoute la complétude des compte appartenant à des groupes de PIC utilisés par des applis utiles que sont la réservations, retards ou PEAGE sans comptage incluse

        If (Not ListAppli(Appli.Acces).IsActivate()) AndAlso (ListAppli(Appli.Reservation).IsActivate OrElse ListAppli(Appli.Retard).IsActivate OrElse CBool(ListParametre("UseAccesPeage").Parametre_Valeur) OrElse bIsAideUtilePourAppliPicUsed) Then
            ' Runs only when access control is off and at least one of these holds: reservation is
            ' active, delay is active, UseAccesPeage is true, or Aide is among the used
            ' applications.
            If Not BDD.ExecuteStoredProcedure("ImportTables4(" & sInterConnectionString & ", " & ToDateBDD(Now.ToShortDateString) & ", " & ToTxtBDD(sAppliPicUsed) & ", " & ToTxtBDD(sListCompteAffectPicUsed) & ", " & ToTxtBDD(bIsAideUtilePourAppliPicUsed) & ")") Then
                AddToLogFile(AppDir + "\LogCentrale.txt", ("ImportTables4 : " & BDD.ErrorMessage))
                ImportData = False
                Exit Function
            Else
                AddToLogFile(AppDir + "\LogCentrale.txt", ("ImportTables4 OK"))
            End If
        End If

        ' S4 Activer de nouveau le trigger maj_solde_trigger
        EnableTrigger("maj_solde_trigger", True)

        ' S5 Vérifié les Solde maintenant que le trigger est de nouveau actif   
        If Not ListAppli(Appli.Acces).IsActivate() Then
            ' The trigger is active again at this point, so the balances touched by ImportTables5
            ' are recalculated. Unlike the step above, UseAccesPeage alone does not trigger this
            ' step.
            If ListAppli(Appli.Reservation).IsActivate OrElse ListAppli(Appli.Retard).IsActivate OrElse bIsAideUtilePourAppliPicUsed Then
                ' The arguments are the same as for ImportTables4: connection string, today's
                ' date, application list, account list and the Aide flag.
                If Not BDD.ExecuteStoredProcedure("ImportTables5(" & sInterConnectionString & ", " & ToDateBDD(Now.ToShortDateString) & ", " & ToTxtBDD(sAppliPicUsed) & ", " & ToTxtBDD(sListCompteAffectPicUsed) & ", " & ToTxtBDD(bIsAideUtilePourAppliPicUsed) & ")") Then
                    AddToLogFile(AppDir + "\LogCentrale.txt", ("ImportTables5 : " & BDD.ErrorMessage))
                    ImportData = False
                    Exit Function
                Else
                    AddToLogFile(AppDir + "\LogCentrale.txt", ("ImportTables5 OK"))
                End If
            End If
        End If

        ' S6 : Uniquement si Appli Carnet de Vaccination (Module KNP Médicale utilisée). On met à jour la table Medic_Vaccinations avec les vaccinations déjà saisies
        ' De prises sur d'autres boîtiers du même groupe
        If ListAppli(Appli.KNPMedicale).IsActivate OrElse ListAppli(Appli.KNPPediatrique).IsActivate Then
            ' Runs when either of the two KNP applications is active, independently of the access
            ' and reservation conditions above.
            If Not BDD.ExecuteStoredProcedure("ImportTables6(" & sInterConnectionString & ", " & ToDateBDD(Now.ToShortDateString) & ", " & ToTxtBDD(sAppliPicUsed) & ", " & ToTxtBDD(sListCompteAffectPicUsed) & ", " & ToTxtBDD(bIsAideUtilePourAppliPicUsed) & ")") Then
                AddToLogFile(AppDir + "\LogCentrale.txt", ("ImportTables6 : " & BDD.ErrorMessage))
                ImportData = False
                Exit Function
            Else
                AddToLogFile(AppDir + "\LogCentrale.txt", ("ImportTables6 OK"))
            End If
        End If

        ' Vérification si l'ID du serveur est toujours le même, sinon maj sur le distant
        ' (cas où le boitier aurait été changer dans utilitaire remplacement)
        If Not BDD.ExecuteStoredProcedure("UpdateServeurId()") Then
            ' This failure is only logged. Unlike the earlier steps, the import goes on and can
            ' still commit.
            AddToLogFile(AppDir + "\LogCentrale.txt", ("UpdateServeurId " & BDD.ErrorMessage))
        End If

        ' On valide
        If Not BDD.CommitTransaction Then
            ' Nothing written since DeleteTablesDistantes is kept unless this commit succeeds.
            ImportData = False
            Exit Function
        End If
        ' Closing is part of success, so a failed close makes the whole import report False even
        ' though the commit went through.
        If Not BDD.Close() Then
            ImportData = False
            Exit Function
        End If

        ImportData = True
    End Function

#End Region

#Region "Util"
#Region "Récupération de la liste des compte affectés PIC"
    ''' <summary>
    ''' Returns the distinct assignment lists of the given applications, joined by commas. For input
    ''' "3,5" where both applications yield "12,14", the first adds "*12,14*", the second is found
    ''' and skipped, and the result is "12,14".
    ''' </summary>
    Public Shared Function GetListCompteAffectPicUsed(ByVal sAppliPicUsed As String) As String
        ' The stars mark whole-list boundaries during deduplication, so a list is never mistaken
        ' for part of a longer one. Duplicates are only detected between identical whole lists:
        ' lists "12" and "12,14" together give "12,12,14".
        Dim sListCompteAffectPicUsed As String = ""
        Dim sListCompteAffectPicUsedUniq As String = ""
        ' An empty input still splits into one empty element, which is why the test below checks
        ' the first element's text.
        Dim arrayAppli() As String = sAppliPicUsed.Split(",")
        If arrayAppli.Length > 0 AndAlso arrayAppli(0).Trim.Length > 0 Then
            For Each sApp As String In arrayAppli
                ' Each entry must parse as an integer. A non-numeric entry makes CInt throw, and
                ' the exception propagates to the caller.
                sListCompteAffectPicUsed = GetListCompteAffect(CType(CInt(sApp.Trim), Appli))
                If Not sListCompteAffectPicUsedUniq.Contains("*" & sListCompteAffectPicUsed & "*") Then
                    If sListCompteAffectPicUsedUniq.Length > 0 Then sListCompteAffectPicUsedUniq &= ","
                    sListCompteAffectPicUsedUniq &= "*" & sListCompteAffectPicUsed & "*"
                End If
            Next
            ' The markers are removed once all applications are processed. An empty input returns
            ' "".
            sListCompteAffectPicUsedUniq = sListCompteAffectPicUsedUniq.Replace("*", "")
        End If
        Return sListCompteAffectPicUsedUniq
    End Function
#End Region

    ''' <summary>
    ''' Probes the four local tables for at least one row still flagged as local. A failing query or
    ''' any exception counts as "has data", so that ExportData goes on rather than silently
    ''' skipping.
    ''' </summary>
    Private Shared Function HasLocalDataToExport() As Boolean
        Try
            Dim ds As New DataSet

            ' Sélectionne les journals locaux
            If Not BDD.ExecuteSelect("SELECT * FROM TSC_Journal WHERE Journal_Local LIMIT 1", "LocalJournal", ds) Then
                ' LIMIT 1 keeps each probe to a single row, since only the presence of a row
                ' matters.
                Return True
            ElseIf ds.Tables("LocalJournal").Rows.Count > 0 Then
                Return True
            End If

            ' Sélectionne les réservations locaux
            If Not BDD.ExecuteSelect("SELECT * FROM RSV_Passage WHERE Passage_Local LIMIT 1", "LocalReservation", ds) Then
                ' The same DataSet is reused with a new table name for each probe, so the result
                ' is read from the table just filled.
                Return True
            ElseIf ds.Tables("LocalReservation").Rows.Count > 0 Then
                Return True
            End If

            ' Sélectionne les retards locaux
            If Not BDD.ExecuteSelect("SELECT * FROM RTD_Retard WHERE Retard_Local LIMIT 1", "LocalRetard", ds) Then
                ' The probes return at the first table that has pending rows, following the order
                ' in which ExportData exports them.
                Return True
            ElseIf ds.Tables("LocalRetard").Rows.Count > 0 Then
                Return True
            End If

            ' Sélectionne les accès locaux
            If Not BDD.ExecuteSelect("SELECT * FROM ACC_Passage WHERE Passage_Local LIMIT 1", "LocalAcces", ds) Then
                Return True
            ElseIf ds.Tables("LocalAcces").Rows.Count > 0 Then
                Return True
            End If
        Catch ex As Exception
            ' Treating an exception as "has data" sends the run on to the lock and version checks
            ' instead of hiding the error.
            Return True
        End Try

        ' Reached only when all four probes succeeded and each returned no rows.
        Return False
    End Function

#Region "Gérer si parmis la liste des appli PIC Used on trouve l'aide"
    ''' <summary>
    ''' Returns True when any comma-separated entry equals the value of Appli.Aide. An empty string
    ''' returns False.
    ''' </summary>
    Public Shared Function IsAideUtilePourAppliPicUsed(ByVal sAppliPicUsed As String) As Boolean
        Dim arrayAppli() As String = sAppliPicUsed.Split(CType(",", Char))
        If arrayAppli.Length > 0 AndAlso arrayAppli(0).Trim.Length > 0 Then
            For Each sApp As String In arrayAppli
                ' Each raw entry is compared with the enum value as it stands, and the first match
                ' ends the search.
                If sApp = Appli.Aide Then Return True
            Next
        End If
        Return False
    End Function
#End Region

#End Region

End Class
