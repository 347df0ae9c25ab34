' Reads and writes event rows in the database: per-host record events, payment service events,
' application events, synchronization events and notes. Each method builds its SQL by string
' concatenation and passes it to BDD's ExecuteSelect, ExecuteInsert, ExecuteUpdate or
' ExecuteDelete, with new row ids taken from the database function NextId. On a database failure,
' some methods throw an Exception carrying BDD.ErrorMessage and others return False. Rows written
' by SetEvenSynchro are read back by GetLastEventSynchroReussie, which returns the latest
' successful date. Details over 100 characters are cut before they are stored, except in
' SetEvenSynchro.
Imports Convert = VELRELIA.Conversion.Convert

Public Class Evenement
    ''' <summary>
    ''' Takes the MAX date over every successful row for the acte, whatever its sous-acte. When
    ''' nothing matches it returns New Date (Date.MinValue, 01/01/0001 00:00:00), so callers must
    ''' treat that value as "never synchronized".
    ''' </summary>
    Public Shared Function GetLastEventSynchroReussie(ByVal _Acte As Acte) As Date
        Dim ds As New DataSet
        Dim sSql As String
        sSql = "  SELECT MAX(EventSynchro_Date_Heure)"
        sSql &= " FROM TSF_EventSynchro "
        sSql &= " WHERE EventSynchro_Ok = True "
        sSql &= "   AND EventSynchro_Acte = " & _Acte
        ' A query failure throws rather than returning the default date, so it cannot be mistaken
        ' for "no successful synchronization".
        If Not BDD.ExecuteSelect(sSql, "LastEventSynchroReussie", ds) Then Throw New Exception(BDD.ErrorMessage)
        Dim retour As New Date
        ' An aggregate query returns one row even when no row matches, with a DBNull value. The
        ' IsDBNull test is what detects "nothing found"; the row count alone does not.
        If ds.Tables("LastEventSynchroReussie").Rows.Count > 0 AndAlso Not IsDBNull(ds.Tables("LastEventSynchroReussie").Rows(0).Item(0)) Then
            retour = CType(ds.Tables("LastEventSynchroReussie").Rows(0).Item(0), Date)
        End If
        Return retour
    End Function

    ''' <summary>
    ''' Dernière synchronisation réussie de l'acte pour un sous-acte donné.
    ''' </summary>
    Public Shared Function GetLastEventSynchroReussie(ByVal _Acte As Acte, ByVal _SousActe As SousActe) As Date
        ' Same as the one-argument version, but only rows whose EventSynchro_SousActe equals the
        ' given value count. Such rows are written by the five-argument SetEvenSynchro.
        Dim ds As New DataSet
        Dim sSql As String
        sSql = "  SELECT MAX(EventSynchro_Date_Heure)"
        sSql &= " FROM TSF_EventSynchro "
        sSql &= " WHERE EventSynchro_Ok = True "
        sSql &= "   AND EventSynchro_Acte = " & _Acte
        sSql &= "   AND EventSynchro_SousActe = " & _SousActe
        If Not BDD.ExecuteSelect(sSql, "LastEventSynchroReussie", ds) Then Throw New Exception(BDD.ErrorMessage)
        Dim retour As New Date
        If ds.Tables("LastEventSynchroReussie").Rows.Count > 0 AndAlso Not IsDBNull(ds.Tables("LastEventSynchroReussie").Rows(0).Item(0)) Then
            retour = CType(ds.Tables("LastEventSynchroReussie").Rows(0).Item(0), Date)
        End If
        Return retour
    End Function

    ''' <summary>
    ''' Reports a failed delete by returning False, not by throwing as the insert methods do.
    ''' </summary>
    Public Shared Function RemoveNote(ByVal _IdNote As Integer) As Boolean
        Dim sSql As String
        sSql = " DELETE FROM TSF_Note "
        sSql &= " WHERE Note_Id = " & _IdNote
        If Not BDD.ExecuteDelete(sSql) Then Return False
        Return True
    End Function

#Region "SetEvenFiche"

    ''' <summary>
    ''' Inserts one TSF_EventFiche row for each TSF_Hote row whose id appears in listHoteId. That
    ''' list is a comma-separated id list placed verbatim inside IN (...), and ids missing from
    ''' TSF_Hote get no row. CJ and period are always Null here.
    ''' </summary>
    Public Shared Function SetEvenFiche(ByVal listHoteId As String, ByVal _Acte As Acte, ByVal _Detail As String, ByVal detailAvecConversion As Boolean) As Boolean
        ' A detail longer than 100 characters keeps its first 95 plus "...". For example, 120
        ' characters become 98, while exactly 100 characters stay unchanged.
        If _Detail.Length > 100 Then _Detail = _Detail.Substring(0, 95) & "..."
        Dim sSQL As String
        sSQL = "INSERT INTO TSF_EventFiche "
        sSQL &= vbTab & "(EventFiche_Id, Hote_Id, EventFiche_User, EventFiche_Acte, EventFiche_Detail, EventFiche_Date_Heure, EventFiche_CJ, Periode_Id) "
        sSQL &= " SELECT NextId('TSF_EventFiche'),"
        sSQL &= " Hote_Id,"
        sSQL &= Convert.ToTxtBDD(User_Nom) & ", "
        sSQL &= _Acte & ", "
        ' Without conversion, _Detail is spliced in as a raw SQL expression, so the caller must
        ' pass text that is already valid SQL, such as a quoted literal.
        If detailAvecConversion Then
            sSQL &= Convert.ToTxtBDD(_Detail) & ", "
        Else
            sSQL &= _Detail & ", "
        End If
        sSQL &= Convert.ToDateBDD(Now) & ", "
        sSQL &= " Null,"
        sSQL &= " Null"
        sSQL &= " FROM TSF_Hote WHERE Hote_Id IN (" & listHoteId & ")"
        If Not BDD.ExecuteInsert(sSQL) Then Throw New Exception(BDD.ErrorMessage)
        Return True
    End Function

    Public Shared Function SetEvenFiche(ByVal _Hote_Id As Long, ByVal _Acte As Acte, ByVal _Detail As String) As Boolean
        ' -1 for both CJ and period makes the five-argument overload store Null in those columns.
        ' The Long id is narrowed to that overload's Integer parameter.
        Return SetEvenFiche(_Hote_Id, _Acte, _Detail, -1, -1)
    End Function

    Public Shared Function SetEvenFiche(ByVal _Hote_Id As Long, ByVal _Acte As Acte, ByVal _Detail As String, ByVal _NumCJ As Integer) As Boolean
        Return SetEvenFiche(_Hote_Id, _Acte, _Detail, _NumCJ, -1)
    End Function

    ''' <summary>
    ''' -1 is the sentinel for "no value" in _NumCJ and _Periode_Id. For example, _NumCJ = 3 and
    ''' _Periode_Id = -1 end the statement with "3,Null)".
    ''' </summary>
    Public Shared Function SetEvenFiche(ByVal _Hote_Id As Integer, ByVal _Acte As Acte, ByVal _Detail As String, ByVal _NumCJ As Integer, ByVal _Periode_Id As Integer) As Boolean
        If _Detail.Length > 100 Then _Detail = _Detail.Substring(0, 95) & "..."
        Dim sSQL As String
        sSQL = "INSERT INTO TSF_EventFiche "
        sSQL &= vbTab & "(EventFiche_Id, Hote_Id, EventFiche_User, EventFiche_Acte, EventFiche_Detail, EventFiche_Date_Heure, EventFiche_CJ, Periode_Id) "
        sSQL &= "VALUES ("
        sSQL &= " NextId('TSF_EventFiche'),"
        sSQL &= _Hote_Id & ", "
        sSQL &= Convert.ToTxtBDD(User_Nom) & ", "
        sSQL &= _Acte & ", "
        sSQL &= Convert.ToTxtBDD(_Detail) & ", "
        sSQL &= Convert.ToDateBDD(Now) & ", "
        sSQL &= IIf(_NumCJ = -1, "Null", _NumCJ) & ","
        sSQL &= IIf(_Periode_Id = -1, "Null", _Periode_Id) & ")"
        If Not BDD.ExecuteInsert(sSQL) Then Throw New Exception(BDD.ErrorMessage)
        Return True
    End Function

    Public Shared Function SetEvenFicheELRETRA(ByVal _Hote_Id As Long, ByVal _Detail As String, ByVal _Periode_Id As Integer) As Boolean
        ' Records a DroitsConstates event tied to a period, with no CJ.
        Return SetEvenFiche(_Hote_Id, Acte.DroitsConstates, _Detail, -1, _Periode_Id)
    End Function

#End Region

#Region "Evènement Service"

    ''' <summary>
    ''' Upserts keyed on Paiement_Id. It inserts when no row has that payment id, or when
    ''' _AlwaysInsert is set; otherwise it rewrites every field of the rows with that id. Every
    ''' database failure returns False instead of throwing. With _AlwaysInsert, several rows can
    ''' share one Paiement_Id, and a later update then changes all of them.
    ''' </summary>
    Public Shared Function SetEvenService(ByVal _Paiement_Id As Integer, ByVal _Hote_Id As Integer, ByVal _Detail As String, ByVal _Montant As Integer, ByVal _Appli_Id As Appli, ByVal _Transaction_Id As String, ByVal _DateHeure_Paiement As Date, ByVal _Paiement_Ok As Boolean, Optional ByVal _AlwaysInsert As Boolean = False) As Boolean
        Dim ds As New DataSet
        Dim sSQL As String
        sSQL = " SELECT Paiement_Id "
        sSQL &= " FROM TSF_EventService"
        sSQL &= "   WHERE Paiement_Id = " & _Paiement_Id
        If Not BDD.ExecuteSelect(sSQL, "Event", ds) Then Return False
        ' Unlike the other methods, this one cuts to exactly 100 characters with no "..." suffix.
        If _Detail.Length > 100 Then _Detail = _Detail.Substring(0, 100)
        If ds.Tables(0).Rows.Count = 0 OrElse _AlwaysInsert Then
            sSQL = "INSERT INTO TSF_EventService "
            sSQL &= vbTab & "(EventService_Id, EventService_DateHeure_Synchro, EventService_DateHeure_Paiement, "
            sSQL &= " Hote_Id, EventService_Montant, Appli_Id, EventService_Detail, Transaction_Id, Paiement_Id, EventService_PaiementOk) "
            sSQL &= "VALUES ("
            sSQL &= vbTab & "NextId('TSF_EventService'), "
            ' The synchronization time is the moment of writing; the payment time comes from the
            ' caller.
            sSQL &= Convert.ToDateBDD(Date.Now) & ", "
            sSQL &= Convert.ToDateBDD(_DateHeure_Paiement) & ", "
            sSQL &= _Hote_Id & ", "
            sSQL &= _Montant & ", "
            sSQL &= _Appli_Id & ","
            sSQL &= Convert.ToTxtBDD(_Detail) & ", "
            ' The transaction id is quoted by hand, with single quotes doubled: AB'C becomes
            ' 'AB''C'.
            sSQL &= "'" & Replace(_Transaction_Id, "'", "''") & "',"
            sSQL &= _Paiement_Id & ","
            ' The Boolean is concatenated as its VB text, True or False, the same literal form
            ' used in the WHERE clauses above.
            sSQL &= _Paiement_Ok & ")"
            If Not BDD.ExecuteInsert(sSQL) Then Return False
        Else
            sSQL = "UPDATE TSF_EventService SET "
            sSQL &= " EventService_DateHeure_Synchro=" & Convert.ToDateBDD(Date.Now) & ","
            sSQL &= " EventService_DateHeure_Paiement=" & Convert.ToDateBDD(_DateHeure_Paiement) & ","
            sSQL &= " Hote_Id=" & _Hote_Id & ","
            sSQL &= " EventService_Montant=" & _Montant & ","
            sSQL &= " Appli_Id=" & _Appli_Id & ","
            sSQL &= " EventService_Detail=" & Convert.ToTxtBDD(_Detail) & ","
            sSQL &= " Transaction_Id='" & Replace(_Transaction_Id, "'", "''") & "',"
            sSQL &= " EventService_PaiementOk=" & _Paiement_Ok
            sSQL &= " WHERE Paiement_Id = " & _Paiement_Id
            If Not BDD.ExecuteUpdate(sSQL) Then
                Return False
            End If
        End If
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Records an application-level event with no host, under the current User_Nom, and throws on
    ''' failure.
    ''' </summary>
    Public Shared Function SetEvenSoft(ByVal _Acte As Acte, ByVal _Detail As String) As Boolean
        If _Detail.Length > 100 Then _Detail = _Detail.Substring(0, 95) & "..."
        Dim sSQL As String
        sSQL = "INSERT INTO TSF_EventSoft "
        sSQL &= vbTab & "(EventSoft_Id, EventSoft_User, EventSoft_Acte, EventSoft_Detail, EventSoft_Date_Heure) "
        sSQL &= "VALUES ("
        sSQL &= vbTab & "NextId('TSF_EventSoft'), "
        sSQL &= Convert.ToTxtBDD(User_Nom) & ", "
        sSQL &= _Acte & ", "
        sSQL &= Convert.ToTxtBDD(_Detail) & ", "
        sSQL &= Convert.ToDateBDD(Now) & ")"
        If Not BDD.ExecuteInsert(sSQL) Then Throw New Exception(BDD.ErrorMessage)
        Return True
    End Function

    ''' <summary>
    ''' Stores the caller's timestamp rather than Now, so GetLastEventSynchroReussie returns exactly
    ''' this value for successful rows. The detail is not truncated here.
    ''' </summary>
    Public Shared Function SetEvenSynchro(ByVal _Acte As Acte, ByVal _Ok As Boolean, ByVal _Detail As String, ByVal _DateHeure As Date) As Boolean
        Dim sSQL As String
        sSQL = "INSERT INTO TSF_EventSynchro "
        sSQL &= vbTab & "(EventSynchro_Id, EventSynchro_User, EventSynchro_Acte, EventSynchro_Date_Heure, EventSynchro_Ok, EventSynchro_Detail) "
        sSQL &= "VALUES ("
        sSQL &= vbTab & "NextId('TSF_EventSynchro'), "
        sSQL &= Convert.ToTxtBDD(User_Nom) & ", "
        sSQL &= _Acte & ", "
        sSQL &= Convert.ToDateBDD(_DateHeure) & ", "
        sSQL &= Convert.ToTxtBDD(_Ok) & ", "
        sSQL &= Convert.ToTxtBDD(_Detail) & ")"
        If Not BDD.ExecuteInsert(sSQL) Then Throw New Exception(BDD.ErrorMessage)
        Return True
    End Function

    ''' <summary>
    ''' Synchronisation d'un sous-acte (EventSynchro_SousActe), lue par GetLastEventSynchroReussie.
    ''' </summary>
    Public Shared Function SetEvenSynchro(ByVal _Acte As Acte, ByVal _Ok As Boolean, ByVal _Detail As String, ByVal _DateHeure As Date, ByVal _SousActe As SousActe) As Boolean
        ' Also stores the sous-acte, which makes the row visible to the two-argument
        ' GetLastEventSynchroReussie.
        Dim sSQL As String
        sSQL = "INSERT INTO TSF_EventSynchro "
        sSQL &= vbTab & "(EventSynchro_Id, EventSynchro_User, EventSynchro_Acte, EventSynchro_Date_Heure, EventSynchro_Ok, EventSynchro_Detail, EventSynchro_SousActe) "
        sSQL &= "VALUES ("
        sSQL &= vbTab & "NextId('TSF_EventSynchro'), "
        sSQL &= Convert.ToTxtBDD(User_Nom) & ", "
        sSQL &= _Acte & ", "
        sSQL &= Convert.ToDateBDD(_DateHeure) & ", "
        sSQL &= Convert.ToTxtBDD(_Ok) & ", "
        sSQL &= Convert.ToTxtBDD(_Detail) & ", "
        sSQL &= _SousActe & ")"
        If Not BDD.ExecuteInsert(sSQL) Then Throw New Exception(BDD.ErrorMessage)
        Return True
    End Function

#Region "SetNote"

    Public Shared Function SetNote(ByVal _sNote As String) As Boolean
        ' New Integer is 0, so when no note with id 0 exists, the insert branch allocates a fresh
        ' id through NextId.
        Return SetNote(New Integer, _sNote)
    End Function

    ''' <summary>
    ''' Looks the note up by id. A missing note is inserted with creator and recipient both set to
    ''' 1. An existing note is only rewritten when its date is not today.
    ''' </summary>
    Public Shared Function SetNote(ByVal _IdNote As Integer, ByVal _sNote As String) As Boolean
        Dim sSql As String
        sSql = "  SELECT Note_Id, Note_Date_Heure, Note_Acquitte, Note_Rappel "
        sSql &= " FROM TSF_Note "
        sSql &= " WHERE Note_Id = " & _IdNote
        Dim ds As New DataSet
        If Not BDD.ExecuteSelect(sSql, "Note", ds) Then Return False

        If ds.Tables(0).Rows.Count = 0 Then
            sSql = "INSERT INTO TSF_Note "
            sSql &= " (Note_Id, User_Id_Cree, User_Id_Destine, Note_Date_Heure, Note_Texte, Note_Rappel, Note_Acquitte "
            sSql &= " ) VALUES ("
            ' Only id 0 allocates a new id; any other value, -1 included, is stored as given.
            sSql &= IIf(_IdNote = 0, "NextId('TSF_Note')", _IdNote) & ", "
            sSql &= 1 & ", "
            sSql &= 1 & ", "
            sSql &= Convert.ToDateBDD(Date.Now.ToString) & ", "
            sSql &= Convert.ToTxtBDD(_sNote) & ", "
            sSql &= "Null, "
            sSql &= "False "
            sSql &= ")"
            If Not BDD.ExecuteInsert(sSql) Then Return False
        Else
            Dim drNote As DataRow
            drNote = ds.Tables(0).Rows(0)
            ' A note already dated today is left untouched. The update below does not change
            ' Note_Date_Heure, so an older note passes this test again on each later call.
            If CDate(drNote.Item("Note_Date_Heure")).Date <> Date.Now.Date Then
                Dim bAction As Boolean
                bAction = True
                ' SI >> C'est un évènement automatique 
                If _IdNote = -1 _
                AndAlso (Not drNote.Item("Note_Acquitte") AndAlso Not IsDBNull(drNote.Item("Note_Rappel")) AndAlso drNote.Item("Note_Rappel") <> Nothing AndAlso drNote.Item("Note_Rappel") > Date.Now) Then ' La note N'est pas acquittée et elle a un rappel 
                    ' For example, with id -1, Note_Acquitte False and Note_Rappel tomorrow,
                    ' nothing is written. If Note_Rappel is yesterday, the update runs.
                    bAction = False
                End If
                ' The update replaces the text and clears both the reminder and the
                ' acknowledgement, so the note shows again as pending.
                If bAction Then
                    sSql = "UPDATE TSF_Note SET "
                    sSql &= "   Note_Rappel = Null, Note_Acquitte = False, "
                    sSql &= "   Note_Texte = " & Convert.ToTxtBDD(_sNote) & " "
                    sSql &= " WHERE Note_Id = " & _IdNote
                    If Not BDD.ExecuteUpdate(sSql) Then Return False
                End If
            End If
        End If

        ' True is also returned when nothing was written, either for a same-day note or for a
        ' protected reminder.
        Return True
    End Function

#End Region

End Class
