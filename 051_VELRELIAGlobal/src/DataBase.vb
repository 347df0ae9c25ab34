' Maintains the application's PostgreSQL database: it backs the database up with an external tool,
' migrates the schema step by step from a given version number to the latest, re-imports function
' tables, and removes duplicate indexes. UpgradeDataBase is the entry point. It backs up first,
' then runs, in ascending order, each UpgradeVn whose number is above the current version, then
' calls CorrigerModeSynchro and SupprimerIndexEnDouble, and it stops at the first step that
' returns False. Every step uses the shared BDD connection in the same order: Open,
' BeginTransaction, the work, CommitTransaction, Close. Each step therefore commits on its own,
' and a later failure leaves the earlier steps applied. Version markers are rows of ZZZ_Parametre.
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Conversion
Imports System.Text
Imports VELRELIA.Data
Imports VELRELIA.GlobalInit

Partial Public Class DataBase

    ''' <summary>
    ''' Runs the remote-table delete and six imports inside one transaction, so either all of them
    ''' commit or all are rolled back. The flag chooses how errors reach the user: it is passed to
    ''' GererRetourErreur, and when it is False a message box is also shown at LAbort.
    ''' </summary>
    Public Overloads Shared Function CorrigerModeSynchro(Optional ByVal bThrowExceptionAuLieuDeMessageBox As Boolean = True) As Boolean

        ''''''''''''''''''''''''''''''''''''
        '' INITIALISATION
        ''''''''''''''''''''''''''''''''''''
        ' Connexion à la base 
        If Not BDD.Open Then Return GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox)
        ' Début transaction
        If Not BDD.BeginTransaction(False) Then Return GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox)

        ' If the delete returns False, no GoTo runs and control falls straight into LAbort. The
        ' imports are then skipped and the transaction is rolled back.
        If BaguetteMagique.Maj_Function_DeleteTablesDistantes() Then
            ' The imports run strictly in order, and the first one that fails abandons the rest.
            If Not BaguetteMagique.Maj_Function_ImportTables1() Then GoTo LAbort
            If Not BaguetteMagique.Maj_Function_ImportTables2() Then GoTo LAbort
            If Not BaguetteMagique.Maj_Function_ImportTables3() Then GoTo LAbort
            If Not BaguetteMagique.Maj_Function_ImportTables4() Then GoTo LAbort
            If Not BaguetteMagique.Maj_Function_ImportTables5() Then GoTo LAbort
            ' Only a successful sixth import jumps to the commit. If it fails, control falls
            ' through into LAbort like the earlier failures.
            If BaguetteMagique.Maj_Function_ImportTables6() Then GoTo LValiderTransaction
        End If

' When the flag is True, this path shows nothing and returns False without raising anything
' itself. Only a failing rollback or close goes through GererRetourErreur.
LAbort:
        ' Il s'est passé un problème, on génère une erreur
        If Not bThrowExceptionAuLieuDeMessageBox Then MessageBox.Show("Une erreur est survenue dans la vérification des fonctions." & ControlChars.NewLine & ControlChars.NewLine & "Détail : " & BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' The rollback comes before Close so that none of the partial delete or import work
        ' survives once the connection ends.
        If Not BDD.RollbackTransaction(False) Then Return GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox)
        If Not BDD.Close Then Return GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox)
        Return False

' Commit and close happen only while the connection is still open. If it is closed, True is
' returned with no commit.
LValiderTransaction:
        ''''''''''''''''''''''''''''''''''''
        '' VALIDATION
        ''''''''''''''''''''''''''''''''''''
        ' On commit les modif
        If BDD.IsOpen Then
            If Not BDD.CommitTransaction(False) Then Return GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox)
            ' Déconnexion de la base
            If Not BDD.Close Then Return GererRetourErreur(BDD.ErrorMessage, False, bThrowExceptionAuLieuDeMessageBox)
        End If
        Return True

    End Function

    ''' <summary>
    ''' Returns the same constant whatever version is passed in, and runs no SQL.
    ''' </summary>
    Public Overloads Shared Function PatchBDD(ByVal version As Long) As Long
        Dim sbSQL As New StringBuilder

        Return 1901011200

    End Function

    ''' <summary>
    ''' Writes a backup file under AppDir\Temp and returns its full path, creating the folder on
    ''' first use.
    ''' </summary>
    Public Overloads Shared Function SaveBDDDansTemp(Optional sNomSansExtension As String = Nothing) As String
        If Not System.IO.Directory.Exists(AppDir & "\Temp") Then
            System.IO.Directory.CreateDirectory(AppDir & "\Temp")
        End If

        ' With no name given, the file is named after the product plus the local time in the
        ' pattern yyyy-MM-dd_HH_mm_ss, so two backups taken in different seconds get different
        ' names.
        If sNomSansExtension = Nothing Then
            sNomSansExtension = Application.ProductName & Now.ToString("yyyy-MM-dd_HH_mm_ss")
        End If

        Dim sFichier As String = AppDir & "\Temp\" & sNomSansExtension & ".backup"
        ' fMain may be Nothing, for example when no main form exists yet, so the status bar is
        ' updated only when it is present.
        If fMain IsNot Nothing Then
            fMain.SetStatusMessage("Sauvegarde de la base en cours...")
        End If
        Dim p As New Process
        Dim p_info As New ProcessStartInfo
        Dim sDB As String = GetDBName()
        p_info.FileName = AppDir & "\BIN\SauveTS.exe"
        ' The output path is wrapped in quotes so that an AppDir containing spaces stays one
        ' argument. Host, port and database name are passed unquoted, and the connection always
        ' uses the postgres user.
        p_info.Arguments = "-save -h " & IpBDD & " -p " & PortBDD & " -u postgres -f """ & sFichier & """ -d " & sDB

        p.StartInfo = p_info
        p.Start()
        ' Blocks until the backup tool exits, so the file is complete before any upgrade step
        ' touches the schema.
        p.WaitForExit()
        If fMain IsNot Nothing Then fMain.SetStatusMessage("")

        Return sFichier
    End Function

    ''' <summary>
    ''' Fait appel aux différentes Upgrade depuis la version actuelle de la base vers la dernière
    ''' </summary>
    ''' <returns>Renvoi True si l'upgrade a réussi, False sinon</returns>
    ''' <remarks></remarks>
    Public Shared Function UpgradeDataBase(ByVal Version As Integer) As Boolean
        ' The result stays False unless every step below succeeds, because each failure jumps past
        ' the assignment of True.
        UpgradeDataBase = False
        Cursor.Current = Cursors.WaitCursor
        Dim fPopup As New Message.frmPopupTray
        fPopup.PopupTitle = "LorbeVo : Mise à jour de la base de données"
        fPopup.TimeBeforeClose = 0
        fPopup.DisplayMode = Message.PopupTrayDisplayMode.NoClik
        fPopup.PopupText = "Sauvegarde en cours." & ControlChars.CrLf & ControlChars.CrLf & "Veuillez patienter ..."
        ' The popup and wait cursor stay up for the whole run and are reset at LFermer on every
        ' path, success or failure.
        fPopup.Show()
        ' The backup comes first. If it fails, no migration runs.
        If Not SauverBDD(Version) Then
            GoTo LFermer
        End If

        fPopup.PopupText = "Adaptation de votre base de données à" & ControlChars.CrLf & "la nouvelle version de LorbeVo." & ControlChars.CrLf & ControlChars.CrLf & "Veuillez patienter ..."
        ' Each guard runs only the upgrades above the current version, in ascending order. From
        ' version 5, UpgradeV6 to UpgradeV54 run; from 53, only UpgradeV54 runs; from 54 or above,
        ' none run, but the two steps below still do.
        If Version < 2 AndAlso Not UpgradeV2() Then GoTo LFermer
        If Version < 3 AndAlso Not UpgradeV3() Then GoTo LFermer
        If Version < 4 AndAlso Not UpgradeV4() Then GoTo LFermer
        If Version < 5 AndAlso Not UpgradeV5() Then GoTo LFermer
        If Version < 6 AndAlso Not UpgradeV6() Then GoTo LFermer
        If Version < 7 AndAlso Not UpgradeV7() Then GoTo LFermer
        If Version < 8 AndAlso Not UpgradeV8() Then GoTo LFermer
        If Version < 9 AndAlso Not UpgradeV9() Then GoTo LFermer
        If Version < 10 AndAlso Not UpgradeV10() Then GoTo LFermer
        If Version < 11 AndAlso Not UpgradeV11() Then GoTo LFermer
        If Version < 12 AndAlso Not UpgradeV12() Then GoTo LFermer
        If Version < 13 AndAlso Not UpgradeV13() Then GoTo LFermer
        If Version < 14 AndAlso Not UpgradeV14() Then GoTo LFermer
        If Version < 15 AndAlso Not UpgradeV15() Then GoTo LFermer
        If Version < 16 AndAlso Not UpgradeV16() Then GoTo LFermer
        If Version < 17 AndAlso Not UpgradeV17() Then GoTo LFermer
        If Version < 18 AndAlso Not UpgradeV18() Then GoTo LFermer
        If Version < 19 AndAlso Not UpgradeV19() Then GoTo LFermer
        If Version < 20 AndAlso Not UpgradeV20() Then GoTo LFermer
        If Version < 21 AndAlso Not UpgradeV21() Then GoTo LFermer
        If Version < 22 AndAlso Not UpgradeV22() Then GoTo LFermer
        If Version < 23 AndAlso Not UpgradeV23() Then GoTo LFermer
        If Version < 24 AndAlso Not UpgradeV24() Then GoTo LFermer
        If Version < 25 AndAlso Not UpgradeV25() Then GoTo LFermer
        If Version < 26 AndAlso Not UpgradeV26() Then GoTo LFermer
        If Version < 27 AndAlso Not UpgradeV27() Then GoTo LFermer
        If Version < 28 AndAlso Not UpgradeV28() Then GoTo LFermer
        If Version < 29 AndAlso Not UpgradeV29() Then GoTo LFermer
        If Version < 30 AndAlso Not UpgradeV30() Then GoTo LFermer
        If Version < 31 AndAlso Not UpgradeV31() Then GoTo LFermer
        If Version < 32 AndAlso Not UpgradeV32() Then GoTo LFermer
        If Version < 33 AndAlso Not UpgradeV33() Then GoTo LFermer
        If Version < 34 AndAlso Not UpgradeV34() Then GoTo LFermer
        If Version < 35 AndAlso Not UpgradeV35() Then GoTo LFermer
        If Version < 36 AndAlso Not UpgradeV36() Then GoTo LFermer
        If Version < 37 AndAlso Not UpgradeV37() Then GoTo LFermer
        If Version < 38 AndAlso Not UpgradeV38() Then GoTo LFermer
        If Version < 39 AndAlso Not UpgradeV39() Then GoTo LFermer
        If Version < 40 AndAlso Not UpgradeV40() Then GoTo LFermer
        If Version < 41 AndAlso Not UpgradeV41() Then GoTo LFermer
        If Version < 42 AndAlso Not UpgradeV42() Then GoTo LFermer
        If Version < 43 AndAlso Not UpgradeV43() Then GoTo LFermer
        If Version < 44 AndAlso Not UpgradeV44() Then GoTo LFermer
        If Version < 45 AndAlso Not UpgradeV45() Then GoTo LFermer
        If Version < 46 AndAlso Not UpgradeV46() Then GoTo LFermer
        If Version < 47 AndAlso Not UpgradeV47() Then GoTo LFermer
        If Version < 48 AndAlso Not UpgradeV48() Then GoTo LFermer
        If Version < 49 AndAlso Not UpgradeV49() Then GoTo LFermer
        If Version < 50 AndAlso Not UpgradeV50() Then GoTo LFermer
        If Version < 51 AndAlso Not UpgradeV51() Then GoTo LFermer
        If Version < 52 AndAlso Not UpgradeV52() Then GoTo LFermer
        If Version < 53 AndAlso Not UpgradeV53() Then GoTo LFermer
        If Version < 54 AndAlso Not UpgradeV54() Then GoTo LFermer


        ' False is passed so that a failure is reported by message box rather than raised during
        ' the upgrade.
        If Not CorrigerModeSynchro(False) Then GoTo LFermer
        If Not SupprimerIndexEnDouble() Then GoTo LFermer

        ' Reached only when every earlier step returned True.
        UpgradeDataBase = True

LFermer:
        Cursor.Current = Cursors.Default
        fPopup.Close()

    End Function

    ''' <summary>
    ''' Tells whether a relation with this name and relkind code exists in the public schema, using
    ''' the well-known PostgreSQL codes such as r for table, v for view and i for index. It returns
    ''' the boolean cell of the query as Object and throws if the select fails.
    ''' </summary>
    Private Shared Function IsObjectBDDExists(ByVal Name As String, ByVal Type As String) As Object
        Dim ds As New DataSet
        Dim sSql As String = " SELECT EXISTS ("
        sSql &= " Select 1"
        sSql &= " FROM   pg_catalog.pg_class c"
        sSql &= "   JOIN   pg_catalog.pg_namespace n ON n.oid = c.relnamespace"
        sSql &= " WHERE  n.nspname = 'public'"
        ' The name is lower-cased because PostgreSQL stores unquoted identifiers in lower case.
        ' Single quotes in both values are doubled so that they stay inside the SQL literals.
        sSql &= "   AND    c.relname = '" & Name.ToLower.Replace("'", "''") & "'"
        sSql &= "   AND    c.relkind = '" & Replace(Type, "'", "''") & "'"
        sSql &= " );"

        If Not BDD.ExecuteSelect(sSql, "existe", ds) Then Throw New Exception(BDD.ErrorMessage)
        Return ds.Tables(0).Rows(0)(0)
    End Function

    ''' <summary>
    ''' Met à jour les variable de la messagerie avec leur répèrtoire lors du passage V3 à V4
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Sub RepriseSMTP()
        ' Copies the mail settings from the ConfigTS keys into ZZZ_Parametre rows, using the given
        ' defaults for absent keys. Any exception is caught and dropped, so the sub always returns
        ' normally.
        Try
            Dim sSMTPServeur As String = ConfigTS.Value("sSMTPServeur", "")
            Dim iSMTPPort As Integer = ConfigTS.Value("sSMTPPort", 25)
            Dim bLoginRequis As Boolean = ConfigTS.Value("bLoginRequis", False)
            Dim sMailLogin As String = ConfigTS.Value("sMailLogin", "")
            Dim sMailPwd As String = ConfigTS.Value("sMailPwd", "")
            Dim bMailSsl As Boolean = ConfigTS.Value("bMailSsl", False)

            ' Builds a bit mask of the configured outgoing mail hosts: Mail1 adds 1, Mail2 adds 2
            ' and Mail2_Bis adds 4. With only Mail1 and Mail2_Bis set, the value is 1 + 4 = 5. A
            ' value of -1 means the key is unset.
            Dim iMailSortant As Integer = 0
            Dim iId As Integer = ConfigTS.Value("HoteInfos_Mail1", -1)
            If iId <> -1 Then iMailSortant += 1
            iId = ConfigTS.Value("HoteInfos_Mail2", -1)
            If iId <> -1 Then iMailSortant += 2
            iId = ConfigTS.Value("HoteInfos_Mail2_Bis", -1)
            If iId <> -1 Then iMailSortant += 4

            '' Mise à jour dans ZZZ_Parametre
            Dim sSqlUpdate As String = " UPDATE ZZZ_Parametre SET "
            sSqlUpdate &= " Parametre_Valeur = " & ToTxtBDD(sSMTPServeur)
            sSqlUpdate &= "   WHERE Parametre_Nom = 'SmtpServeur';" & vbCrLf

            sSqlUpdate &= " UPDATE ZZZ_Parametre SET "
            sSqlUpdate &= " Parametre_Valeur = " & ToTxtBDD(iSMTPPort)
            sSqlUpdate &= "   WHERE Parametre_Nom = 'SmtpPort';" & vbCrLf

            sSqlUpdate &= " UPDATE ZZZ_Parametre SET "
            sSqlUpdate &= " Parametre_Valeur = " & ToTxtBDD(bLoginRequis)
            sSqlUpdate &= "   WHERE Parametre_Nom = 'SmtpLoginRequis';" & vbCrLf

            sSqlUpdate &= " UPDATE ZZZ_Parametre SET "
            sSqlUpdate &= " Parametre_Valeur = " & ToTxtBDD(sMailLogin)
            sSqlUpdate &= "   WHERE Parametre_Nom = 'SmtpLogin';" & vbCrLf

            sSqlUpdate &= " UPDATE ZZZ_Parametre SET "
            sSqlUpdate &= " Parametre_Valeur = " & ToTxtBDD(sMailPwd)
            sSqlUpdate &= "   WHERE Parametre_Nom = 'SmtpPwd';" & vbCrLf

            sSqlUpdate &= " UPDATE ZZZ_Parametre SET "
            sSqlUpdate &= " Parametre_Valeur = " & ToTxtBDD(bMailSsl)
            sSqlUpdate &= "   WHERE Parametre_Nom = 'SmtpPwdSecure';" & vbCrLf

            sSqlUpdate &= " UPDATE ZZZ_Parametre SET "
            sSqlUpdate &= " Parametre_Valeur = " & ToTxtBDD(iMailSortant)
            sSqlUpdate &= "   WHERE Parametre_Nom = 'MailSortant';" & vbCrLf


            ' All seven UPDATE statements are sent as one semicolon-separated batch. An UPDATE
            ' changes only rows that already exist, so a missing Parametre_Nom row receives
            ' nothing.
            BDD.ExecuteUpdate(sSqlUpdate, False)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Names the backup after the database and the version it is leaving: database base at version
    ''' 12 gives base_V12.backup. Only an exception makes it return False.
    ''' </summary>
    Private Shared Function SauverBDD(ByVal Version As Integer) As Boolean
        Try
            Dim sDB As String = GetDBName()
            SaveBDDDansTemp(sDB & "_V" & Version)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Supprime tous les index en double dans la base de données
    ''' </summary>
    ''' <returns>Renvoi True si réussi, False sinon</returns>
    ''' <remarks></remarks>
    Private Shared Function SupprimerIndexEnDouble() As Boolean
        If Not BDD.Open Then Return False
        If Not BDD.BeginTransaction(False) Then Return False

        ' Récupération des index en double
        Dim ds As New DataSet
        ' Lists public-schema indexes whose table and definition tail, taken from four characters
        ' after the start of "USING btree (", match at least one other index. Every index in such
        ' a group is returned, except names that also appear in pg_constraint.
        Dim sSQL As String = "  SELECT i.indexname "
        sSQL &= " FROM pg_indexes i"
        sSQL &= "   INNER JOIN pg_stat_user_indexes s ON s.indexrelname = i.indexname"
        sSQL &= " WHERE i.schemaname = 'public'"
        ' For an index that is not btree, POSITION gives 0 and the tail starts at character 4.
        ' That tail still contains the index's own name, so such an index never counts as a
        ' duplicate.
        sSQL &= "   AND (i.tablename, substring(i.indexdef from POSITION('USING btree (' IN i.indexdef) + 4))"
        sSQL &= "       IN"
        sSQL &= "       ( SELECT tablename, substring(indexdef from POSITION('USING btree (' IN indexdef) + 4)"
        sSQL &= "         FROM pg_indexes"
        sSQL &= "         WHERE schemaname = 'public'"
        sSQL &= "         GROUP BY tablename, substring(indexdef from POSITION('USING btree (' IN indexdef) + 4)"
        sSQL &= "         HAVING COUNT(*) > 1"
        sSQL &= "       )"
        ' Indexes that back a constraint share the constraint's name. Excluding them keeps a
        ' unique or primary-key index while its plain copy on the same columns is dropped.
        sSQL &= "   AND i.indexname NOT IN (SELECT conname FROM pg_constraint)"

        If Not BDD.ExecuteSelect(sSQL, "IndexASupprimer", ds, False) Then Return False

        ' Suppression de tous les index en trop (on ne supprime que les index en double, ou l'index n'est pas lié à une contrainte formelle
        For Each r As DataRow In ds.Tables("IndexASupprimer").Rows
            ' The name is double-quoted, with inner quotes doubled (a"b becomes "a""b"), so
            ' mixed-case names match exactly. The first failed drop returns False and leaves the
            ' transaction uncommitted.
            If Not BDD.ExecuteCommand("DROP INDEX """ & CStr(r("indexname")).Replace("""", """""") & """", False) Then Return False
        Next

        If Not BDD.CommitTransaction Then Return False
        If Not BDD.Close Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Stores the given patch version in the VersionBDDPatch parameter row and throws with the
    ''' database error message if the update fails.
    ''' </summary>
    Private Shared Sub UpdateVersionBDDPatch(ByVal versionInstallee As Long)
        Dim sbSQL As New StringBuilder

        sbSQL.AppendLine("UPDATE ZZZ_Parametre")
        sbSQL.AppendLine("SET Parametre_Valeur = '" & versionInstallee & "'")
        sbSQL.AppendLine("WHERE Parametre_Nom = 'VersionBDDPatch';")

        If Not BDD.ExecuteUpdate(sbSQL.ToString) Then Throw New Exception(BDD.ErrorMessage)
    End Sub

#Region " Upgradebase "

    ''' <summary>
    ''' Replaces the HoteCentrale view, adds the HoteRib_Cmc7 column and stamps version 2, all in
    ''' one transaction. The stamp commits only together with the schema changes.
    ''' </summary>
    Private Shared Function UpgradeV2() As Boolean
        If Not BDD.Open Then Return False
        If Not BDD.BeginTransaction(False) Then Return False

        Dim sql As String

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 
        ' Implémentation de la création du compte BE dans host chain.
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' 

        '' Supprimer la vue
        sql = "DROP VIEW HoteCentrale "
        ' The view is dropped first because PostgreSQL's CREATE OR REPLACE VIEW can only append
        ' columns and cannot remove or reorder existing ones.
        If Not BDD.ExecuteCommand(sql, False) Then Return False

        '' Créer la nouvelle vue
        sql = "CREATE OR REPLACE VIEW HoteCentrale AS " & vbCrLf
        sql &= vbTab & "SELECT TSF_Hote.Hote_Carte, TSF_Hote.Hote_Carte2, TSF_Hote.Hote_Carte_Codee, TSF_Hote.Hote_Id, " & vbCrLf
        sql &= vbTab & vbTab & "TSF_Hote.Hote_Elecom, TSF_Hote.Hote_Elenom, TSF_Hote.Hote_Elepre, TSF_Hote.Hote_Mode, " & vbCrLf
        sql &= vbTab & vbTab & "TSF_Hote.Hote_Carte_Pass, TSF_Hote.Hote_Cas_Particulier, TSF_Hote.Hote_Naissance, TSF_Hote.Hote_Fiche_Bloque, TSF_Hote.Hote_Supprime, TSF_Hote.Hote_Cache, " & vbCrLf
        sql &= vbTab & vbTab & "TSF_Regime.Regime_Id, TSF_Regime.Regime_Lib, " & vbCrLf
        sql &= vbTab & vbTab & "TSF_Division.Division_Lib, " & vbCrLf
        sql &= vbTab & vbTab & "TSF_Etab.Etab_Id, TSF_Etab.Etab_Nom, " & vbCrLf
        sql &= vbTab & vbTab & "TSF_HoteProfil.HoteProfil_Reserve, TSF_HoteProfil.HoteProfil_General, TSF_HoteProfil.HoteProfil_Acces, TSF_HoteProfil.HoteProfil_Self, TSF_HoteProfil.HoteProfil_Forfait_Module, TSF_HoteProfil.HoteProfil_Cafeteria, TSF_HoteProfil.Config_Id " & vbCrLf
        sql &= vbTab & "FROM TSF_Hote " & vbCrLf
        sql &= vbTab & "LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id " & vbCrLf
        sql &= vbTab & "LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id " & vbCrLf
        ' This is the only inner join: a host without a matching TSF_Etab row is left out of the
        ' view. The left joins keep hosts that have no regime, division or profile, with NULLs in
        ' those columns.
        sql &= vbTab & "JOIN TSF_Etab ON TSF_Hote.Etab_Id = TSF_Etab.Etab_Id " & vbCrLf
        sql &= vbTab & "LEFT JOIN TSF_HoteProfil ON TSF_Hote.Hote_Id = TSF_HoteProfil.Hote_Id "
        If Not BDD.ExecuteCommand(sql, False) Then Return False

        '' Ajouter la nouvelle colonne
        sql = "ALTER TABLE TSC_HoteRib " & vbCrLf
        ' The default of false is applied to existing rows as well, so readers never see NULL in
        ' the new column.
        sql &= "ADD COLUMN HoteRib_Cmc7 bool DEFAULT false "
        If Not BDD.ExecuteCommand(sql, False) Then Return False


        sql = "UPDATE ZZZ_Parametre "
        sql &= "SET "
        sql &= vbTab & "Parametre_Valeur = '2' "
        sql &= "WHERE Parametre_Nom = 'VersionBDD' "
        ' The version stamp is written inside the same transaction, so a crash before the commit
        ' leaves the version at 1 and the next run repeats this step.
        If Not BDD.ExecuteUpdate(sql, False) Then Return False

        If Not BDD.CommitTransaction Then Return False

        If Not BDD.Close Then Return False

        Return True
    End Function

#End Region

End Class
