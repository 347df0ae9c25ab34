' Wraps one Npgsql connection to a PostgreSQL database. It offers queries, commands,
' stored-procedure calls, binary reads and writes, bulk row copies, a lock check and file exports,
' and each reports success as a Boolean. Most operations come as a pair of overloads. The short
' one passes Not bOpen as Connect: an object that is not open opens, runs the call and closes
' again. An object the caller opened with Open keeps one session, which is how BEGIN, later
' commands and COMMIT or ROLLBACK share one transaction. Failures go through SetException or
' LogErreur, which set _ErrorMessage, _CommandCanceled and _ConnectionError and add a report to
' the log file; ErrorMessage then turns known driver texts into French messages.
Imports System.IO
Imports Npgsql
Imports NpgsqlTypes

''' <summary>
''' Each instance owns one connection and its own open flag. CopyTable reads through a second
''' instance passed in, and that instance keeps its own state.
''' </summary>
Public Class BddNpgsql
    ''' <summary>
    ''' The same connection object is reused across every Open and Close. Open writes its connection
    ''' string again on each real open.
    ''' </summary>
    Private _Connexion As New NpgsqlConnection
    ''' <summary>
    ''' Set True by CancelCommand, and by SetException when the server reports a cancelled
    ''' statement. It is reset to False only when SetException handles another Npgsql error, so it
    ''' stays True through later successful calls.
    ''' </summary>
    Private _CommandCanceled As Boolean
    ''' <summary>
    ''' True once LogErreur has seen a connection-failure message. A successful Open or Close clears
    ''' it.
    ''' </summary>
    Private _ConnectionError As Boolean
    Private _ConnectionString As String
    ''' <summary>
    ''' Holds the last command built by the text, select, parameter, binary and lock-check methods,
    ''' so CancelCommand can reach it. It keeps pointing at that command after the command finishes.
    ''' </summary>
    Private _CurrentCommand As NpgsqlCommand = Nothing
    ''' <summary>
    ''' Nothing before any call, an empty string after a success, and the raw exception text (or the
    ''' cancellation text) after a failure.
    ''' </summary>
    Private _ErrorMessage As String
    Private _FichierLog As String = "C:\VELRELIA\LogPostgre.txt"
    ''' <summary>
    ''' Only Open and Close write this flag, and it is never compared with the connection's State. A
    ''' connection dropped by the server therefore still counts as open until Close runs.
    ''' </summary>
    Private bOpen As Boolean = False
    ''' <summary>
    ''' LogErreur leaves its frame loop once the index exceeds this value, so a report lists at most
    ''' five frames (indexes 0 to 4).
    ''' </summary>
    Private Const NB_FONCTIONS_PILE As Integer = 4

    Public ReadOnly Property Connexion() As NpgsqlConnection
        Get
            Return _Connexion
        End Get
    End Property

    Public ReadOnly Property CommandCanceled() As Boolean
        Get
            Return _CommandCanceled
        End Get
    End Property

    Public ReadOnly Property ConnectionError() As Boolean
        Get
            Return _ConnectionError
        End Get
    End Property

    Public Property ConnectionString() As String
        Get
            Return _ConnectionString
        End Get
        Set(ByVal connectionString As String)
            _ConnectionString = connectionString
        End Set
    End Property

    Public ReadOnly Property CurrentCommand() As NpgsqlCommand
        Get
            Return _CurrentCommand
        End Get

    End Property

    Public ReadOnly Property ErrorMessage() As String
        Get
            ' Any error while testing the message falls back to returning the raw text.
            Try
                If _ErrorMessage IsNot Nothing Then
                    ' A driver timeout text becomes a message telling the user that the server did
                    ' not answer.
                    If _ErrorMessage.StartsWith("A timeout has occured. If you were establishing a connection") Then
                        Return "Les données sur le serveur de données sont inaccessibles." & vbCrLf & _
                         "Votre serveur n'a pas répondu. Assurez-vous qu'il est démarré et que votre réseau informatique fonctionne correctement."
                    ElseIf _ErrorMessage.StartsWith("Failed to establish a connection to ") Then
                        ' Keeps whatever follows the prefix, which is the server part of the
                        ' driver text, and appends it to the French sentence about the failed
                        ' connection.
                        Return "Les données sur le serveur de données sont inaccessibles." & vbCrLf & _
                               "Impossible de se connecter au serveur à l'adresse " & _
                                _ErrorMessage.Substring("Failed to establish a connection to ".Length)
                    ElseIf _ErrorMessage.StartsWith("FATAL: 3D000:") Then
                        Return "Les données sur le serveur de données sont inaccessibles." & vbCrLf & _
                           "La base de données n'existe pas."
                    ElseIf (_ErrorMessage.Contains("NpgsqlTypes.NpgsqlTypesHelper")) Then
                        Return "Installation requise de Microsoft .NET Framework 2.0 Service Pack 1." & vbCrLf & _
                                "Pour cela, il vous suffit de réinstaller LorbeVo à l'aide du CD-ROM."
                    End If
                End If
            Catch
            End Try

            ' Any other text is returned unchanged, including Nothing and the empty string.
            Return _ErrorMessage
        End Get
    End Property


    Public Property FichierLog() As String
        Get
            Return _FichierLog
        End Get
        Set(ByVal Value As String)
            _FichierLog = Value
        End Set
    End Property

    ''' <summary>
    ''' With this constructor ConnectionString stays Nothing until it is set. Regex.Replace in Open
    ''' then throws on the Nothing input, and Open catches that and returns False.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal ConnectionString As String)
        _ConnectionString = ConnectionString
    End Sub

    ''' <summary>
    ''' When the object is already open, BEGIN runs on the session the caller holds, so the commands
    ''' that follow with Connect False belong to the transaction.
    ''' </summary>
    Public Function BeginTransaction() As Boolean
        Return BeginTransaction(Not bOpen)
    End Function

    ''' <summary>
    ''' With Connect True, BEGIN runs on a connection that is opened just for this call and closed
    ''' right after it.
    ''' </summary>
    Public Function BeginTransaction(ByVal Connect As Boolean) As Boolean
        Return (ExecuteCommand("BEGIN", Connect))
    End Function

    Public Function CancelCommand() As Boolean
        Try
            ' Open returns True at once when bOpen is set; otherwise it tries to open. With no
            ' command recorded, the method returns False.
            If Open() = False OrElse _CurrentCommand Is Nothing Then
                Return False
            Else
                ' Asks the server to stop the running statement. The call that was interrupted
                ' then fails with SQLSTATE 57014, and SetException turns that into the
                ' cancellation message.
                _CurrentCommand.Cancel()
                _CommandCanceled = True
                _ErrorMessage = ""
                Return True
            End If
        Catch ex As Exception
            _ErrorMessage = ex.Message
            LogErreur(ex, "CancelCommand : " & _CurrentCommand.CommandText)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Closing an already closed connection does not throw, so this also serves to reset the flags
    ''' and the message.
    ''' </summary>
    Public Function Close() As Boolean
        Try
            _Connexion.Close()
            bOpen = False
            _ConnectionError = False
            _ErrorMessage = ""
            Return True

        Catch ex As Exception
            _ErrorMessage = ex.Message
            LogErreur(ex, "")
            Return False
        End Try
    End Function

    Public Function CommitTransaction() As Boolean
        Return CommitTransaction(Not bOpen)
    End Function

    Public Function CommitTransaction(ByVal Connect As Boolean) As Boolean
        Return (ExecuteCommand("COMMIT", Connect))
    End Function

    ''' <summary>
    ''' Copies the rows of every table in dsSource into the tables of the same names in this
    ''' database.
    ''' </summary>
    Public Function CopyData(ByVal dsSource As DataSet) As Boolean
        Return CopyData(dsSource, Not bOpen)
    End Function

    Public Function CopyData(ByVal dsSource As DataSet, ByVal Connect As Boolean) As Boolean
        Dim NpgsqlDataAdapter As NpgsqlDataAdapter
        Dim NpgsqlCommandBuilder As NpgsqlCommandBuilder
        Dim sSQL As String
        Dim drSource As DataRow
        Dim drNew As DataRow
        Dim dtTable As DataTable
        Dim dsDest As DataSet

        Try
            If Connect AndAlso Open() = False Then
                Return False
            End If

            ' Each source TableName is concatenated into the SELECT without quoting, so it must
            ' name an existing destination table.
            For Each dtTable In dsSource.Tables

                ' Creation d'un dataset à partir du schema
                ' des tables destination
                dsDest = New DataSet()
                ' The adapter's SELECT must target a single table so that the command builder can
                ' derive an INSERT from it.
                NpgsqlDataAdapter = New NpgsqlDataAdapter()

                sSQL = "SELECT * "
                sSQL &= "FROM " & dtTable.TableName & " "
                NpgsqlDataAdapter.SelectCommand = New NpgsqlCommand(sSQL, _Connexion)

                ' Creation du INSERT COMMAND
                NpgsqlCommandBuilder = New NpgsqlCommandBuilder(NpgsqlDataAdapter)
                ' Ajout du schema dans le dataset
                NpgsqlDataAdapter.Fill(dsDest)
                ' Initilisation du InsertCommand du dataadapter
                NpgsqlDataAdapter.InsertCommand = NpgsqlCommandBuilder.GetInsertCommand()

                ' Ajout des lignes du datatable source
                ' au dataset destination
                For Each drSource In dtTable.Rows
                    ' Ajout d'une ligne au DataTable destination
                    drNew = dsDest.Tables(0).NewRow()
                    ' Ajout des données
                    drNew.ItemArray = drSource.ItemArray
                    dsDest.Tables(0).Rows.Add(drNew)
                Next

                ' Insertion des lignes dans DB
                NpgsqlDataAdapter.Update(dsDest)

            Next
            ' Fermeture de la conexion
            If Connect AndAlso Close() = False Then
                Return False
            End If
            _ErrorMessage = ""
            Return True
        Catch ex As Exception
            ' Si on a ouvert la transaction localment
            If bOpen Then
                RollbackTransaction(False)
                Close()
            End If
            _ErrorMessage = ex.Message
            LogErreur(ex, "")
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Same steps as the DataSet overload, for a single table named by dtSource.TableName. This
    ''' overload has no short form, so Connect must always be given.
    ''' </summary>
    Public Function CopyData(ByVal dtSource As DataTable, ByVal Connect As Boolean) As Boolean
        Dim NpgsqlDataAdapter As NpgsqlDataAdapter
        Dim NpgsqlCommandBuilder As NpgsqlCommandBuilder
        Dim sSQL As String
        Dim drSource As DataRow
        Dim drNew As DataRow
        Dim dsDest As DataSet

        Try
            If Connect AndAlso Open() = False Then
                Return False
            End If

            ' Creation d'un dataset à partir du schema
            ' des tables destination
            dsDest = New DataSet()
            NpgsqlDataAdapter = New NpgsqlDataAdapter()

            sSQL = "SELECT * "
            sSQL &= "FROM " & dtSource.TableName & " "
            NpgsqlDataAdapter.SelectCommand = New NpgsqlCommand(sSQL, _Connexion)

            ' Creation du INSERT COMMAND
            NpgsqlCommandBuilder = New NpgsqlCommandBuilder(NpgsqlDataAdapter)
            ' Ajout du schema dans le dataset
            NpgsqlDataAdapter.Fill(dsDest)
            ' Initilisation du InsertCommand du dataadapter
            NpgsqlDataAdapter.InsertCommand = NpgsqlCommandBuilder.GetInsertCommand()

            ' Ajout des lignes du datatable source
            ' au dataset destination
            For Each drSource In dtSource.Rows
                ' Ajout d'une ligne au DataTable destination
                drNew = dsDest.Tables(0).NewRow()
                ' Ajout des données
                drNew.ItemArray = drSource.ItemArray
                dsDest.Tables(0).Rows.Add(drNew)
            Next

            ' Insertion des lignes dans DB
            NpgsqlDataAdapter.Update(dsDest)

            ' Fermeture de la conexion
            If Connect AndAlso Close() = False Then
                Return False
            End If
            _ErrorMessage = ""
            Return True
        Catch ex As Exception
            ' Si on a ouvert la transaction localment
            If bOpen Then
                RollbackTransaction(False)
                Close()
            End If
            _ErrorMessage = ex.Message
            LogErreur(ex, "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies every row of table Table from the BDDSource database into the table of the same name
    ''' here.
    ''' </summary>
    Public Function CopyTable(ByVal BDDSource As BddNpgsql, ByVal Table As String) As Boolean
        Return CopyTable(BDDSource, Table, Not bOpen)
    End Function

    Public Function CopyTable(ByVal BDDSource As BddNpgsql, ByVal Table As String, ByVal Connect As Boolean) As Boolean
        Dim dsSource, dsDest As DataSet
        Dim drSource As DataRow
        Dim drNew As DataRow
        Dim NpgsqlDataAdapter As NpgsqlDataAdapter
        Dim NpgsqlCommandBuilder As NpgsqlCommandBuilder
        Dim bSourceOpen As Boolean
        Dim sSQL As String

        Try
            If Connect AndAlso Open() = False Then
                Return False
            End If

            ' Bdd Source Open ?
            bSourceOpen = BDDSource.IsOpen
            If bSourceOpen = False Then
                If BDDSource.Open() = False Then
                    Return False
                End If
            End If

            ' Lecture des données de la table source
            ' dans une DataTable 
            dsSource = New DataSet()
            dsDest = New DataSet()
            NpgsqlDataAdapter = New NpgsqlDataAdapter()

            sSQL = "SELECT * "
            sSQL &= "FROM " & Table & " "
            ' The result of the source read is not tested here. A failed read leaves dsSource
            ' without tables, so Tables(0) below throws and the catch returns False.
            BDDSource.ExecuteSelect(sSQL, Table, dsSource)

            ' Running the same SELECT on this connection gives the destination schema, and through
            ' it the generated INSERT.
            NpgsqlDataAdapter.SelectCommand = New NpgsqlCommand(sSQL, _Connexion)
            ' Creation du INSERT COMMAND
            NpgsqlCommandBuilder = New NpgsqlCommandBuilder(NpgsqlDataAdapter)
            ' Ajout du schema dans le dataset
            NpgsqlDataAdapter.Fill(dsDest)
            ' Initilisation du InsertCommand du dataadapter
            NpgsqlDataAdapter.InsertCommand = NpgsqlCommandBuilder.GetInsertCommand()

            ' Ajout des lignes du datatable source
            ' au dataset destination
            For Each drSource In dsSource.Tables(0).Rows
                ' Ajout d'une ligne au DataTable destination
                drNew = dsDest.Tables(0).NewRow()
                ' Ajout des données
                drNew.ItemArray = drSource.ItemArray
                dsDest.Tables(0).Rows.Add(drNew)
            Next

            ' Insertion des lignes dans DB
            NpgsqlDataAdapter.Update(dsDest)

            ' Fermeture de la connection à la source
            ' si elle n'était pas ouverte
            If bSourceOpen = False AndAlso BDDSource.Close() = False Then
                Return False
            End If

            ' Fermeture de la conexion
            If Connect AndAlso Close() = False Then
                Return False
            End If
            _ErrorMessage = ""
            Return True
        Catch ex As Exception
            ' Si on a ouvert la transaction localment
            If bOpen Then
                RollbackTransaction(False)
                Close()
            End If
            _ErrorMessage = ex.Message
            LogErreur(ex, "")
            Return False
        End Try
    End Function

    Public Function DeleteTable(ByVal Table As String) As Boolean
        Return DeleteTable(Table, Not bOpen)
    End Function


    ''' <summary>
    ''' The DELETE has no WHERE clause, so it removes every row of Table. The name is concatenated
    ''' into the SQL as given.
    ''' </summary>
    Public Function DeleteTable(ByVal Table As String, ByVal Connect As Boolean) As Boolean
        Dim sSQL As String

        sSQL = "DELETE "
        sSQL &= "FROM " & Table & " "
        Return ExecuteDelete(sSQL, Connect)

    End Function

    Public Function ExecuteCommand(ByVal Commande As String) As Boolean
        Return ExecuteCommand(Commande, Not bOpen)
    End Function

    ''' <summary>
    ''' Runs one statement with no result set. With Connect False, the connection must already be
    ''' open.
    ''' </summary>
    Public Function ExecuteCommand(ByVal Commande As String, ByVal Connect As Boolean) As Boolean
        Try
            If Connect AndAlso Open() = False Then
                Return False
            End If

            ' Keeping the command in _CurrentCommand lets CancelCommand stop it while it runs.
            _CurrentCommand = _Connexion.CreateCommand()
            _CurrentCommand.CommandText = Commande
            ' The affected-row count is discarded, so a statement touching no row still returns
            ' True.
            _CurrentCommand.ExecuteNonQuery()

            If Connect AndAlso Close() = False Then
                Return False
            End If

            _ErrorMessage = ""
            Return True
        Catch ex As NpgsqlException
            SetException(ex, Commande)
            Return False
        End Try

    End Function

    Public Function ExecuteDelete(ByVal Requete As String) As Boolean
        Return ExecuteDelete(Requete, Not bOpen)
    End Function

    ''' <summary>
    ''' Same flow as ExecuteCommand. A DELETE that matches no row still returns True.
    ''' </summary>
    Public Function ExecuteDelete(ByVal Requete As String, ByVal Connect As Boolean) As Boolean
        Try
            If Connect AndAlso Open() = False Then
                Return False
            End If

            _CurrentCommand = _Connexion.CreateCommand()
            _CurrentCommand.CommandText = Requete
            _CurrentCommand.ExecuteNonQuery()

            If Connect AndAlso Close() = False Then
                Return False
            End If

            _ErrorMessage = ""
            Return True
        Catch ex As NpgsqlException
            SetException(ex, Requete)
            Return False
        End Try

    End Function

    Public Function ExecuteInsert(ByVal Requete As String) As Boolean
        Return ExecuteInsert(Requete, Not bOpen)
    End Function

    ''' <summary>
    ''' Same flow as ExecuteCommand. The inserted-row count is not checked.
    ''' </summary>
    Public Function ExecuteInsert(ByVal Requete As String, ByVal Connect As Boolean) As Boolean
        Try
            If Connect AndAlso Open() = False Then
                Return False
            End If

            _CurrentCommand = _Connexion.CreateCommand()
            _CurrentCommand.CommandText = Requete
            _CurrentCommand.ExecuteNonQuery()

            If Connect AndAlso Close() = False Then
                Return False
            End If

            _ErrorMessage = ""
            Return True
        Catch ex As NpgsqlException
            SetException(ex, Requete)
            Return False
        End Try

    End Function

    ''' <summary>Valeur booléenne écrite dans une requête.</summary>
    Public Function SqlValueBool(ByVal Valeur As Boolean) As String
        ' The lowercase true and false literals are accepted by PostgreSQL when a boolean is
        ' concatenated into a query.
        Return If(Valeur, "true", "false")
    End Function

    Public Function ExecuteSelect(ByVal Requete As String, ByVal Nom As String, ByRef Resultat As DataSet) As Boolean
        Return ExecuteSelect(Requete, Nom, Resultat, Not bOpen)
    End Function

    ''' <summary>
    ''' Fills the table Nom of Resultat from one query, going through Remplir.
    ''' </summary>
    Public Function ExecuteSelect(ByVal Requete As String, ByVal Nom As String, ByRef Resultat As DataSet, ByVal Connect As Boolean) As Boolean
        Dim NpgsqlDataAdapter As NpgsqlDataAdapter
        Try
            If Connect AndAlso Open() = False Then
                Return False
            End If

            ' The SELECT is stored in _CurrentCommand, so CancelCommand can stop a long read.
            _CurrentCommand = New NpgsqlCommand(Requete, _Connexion)
            NpgsqlDataAdapter = New NpgsqlDataAdapter(_CurrentCommand)
            ' Resultat is ByRef, so a caller passing Nothing gets the new DataSet back.
            If Resultat Is Nothing Then
                Resultat = New DataSet()
            End If
            ' If Resultat already has a table Nom, the rows are merged into it. Two calls with the
            ' same Nom returning 10 and then 5 rows leave 15 rows when that table has no primary
            ' key.
            Remplir(NpgsqlDataAdapter, Resultat, Nom)

            If Connect AndAlso Close() = False Then
                Return False
            End If

            _ErrorMessage = ""
            Return True
        Catch ex As NpgsqlException
            SetException(ex, Requete)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' ExecuteSelect d'une requête à paramètres : les valeurs passent en @p0, @p1, ... dans l'ordre donné.
    ''' </summary>
    Public Function ExecuteSelectParam(ByVal Requete As String, ByVal Nom As String, ByRef Resultat As DataSet, ByVal ParamArray Valeurs() As Object) As Boolean
        ' Connect is decided once, on entry, from bOpen: the connection is closed afterwards only
        ' if it was not open when the call began.
        Dim Connect As Boolean = Not bOpen
        Try
            If Connect AndAlso Open() = False Then
                Return False
            End If

            ' Values are bound as parameters rather than concatenated into the SQL text.
            _CurrentCommand = CommandeParam(Requete, Valeurs)
            If Resultat Is Nothing Then
                Resultat = New DataSet()
            End If
            ' Rows go through Remplir, so time columns arrive as Date and an existing table Nom
            ' receives merged rows.
            Remplir(New NpgsqlDataAdapter(_CurrentCommand), Resultat, Nom)

            If Connect AndAlso Close() = False Then
                Return False
            End If

            _ErrorMessage = ""
            Return True
        Catch ex As NpgsqlException
            SetException(ex, Requete)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' ExecuteCommand d'une commande à paramètres : les valeurs passent en @p0, @p1, ... dans l'ordre donné.
    ''' </summary>
    Public Function ExecuteCommandParam(ByVal Commande As String, ByVal ParamArray Valeurs() As Object) As Boolean
        Dim Connect As Boolean = Not bOpen
        Try
            If Connect AndAlso Open() = False Then
                Return False
            End If

            ' The parameterised command is kept in _CurrentCommand like the other text commands,
            ' so it can be cancelled.
            _CurrentCommand = CommandeParam(Commande, Valeurs)
            _CurrentCommand.ExecuteNonQuery()

            If Connect AndAlso Close() = False Then
                Return False
            End If

            _ErrorMessage = ""
            Return True
        Catch ex As NpgsqlException
            SetException(ex, Commande)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Remplit la table Nom de Resultat. Ce pilote rend les colonnes time en TimeSpan, alors que le code
    ''' les lit en DateTime (le jour 01/01/0001 à cette heure), comme les rendait le pilote d'origine.
    ''' </summary>
    Private Shared Sub Remplir(ByVal Adapter As NpgsqlDataAdapter, ByVal Resultat As DataSet, ByVal Nom As String)
        ' Fills a separate table first, so its columns can be rebuilt before it reaches Resultat.
        Dim Table As New DataTable(Nom)
        Adapter.Fill(Table)
        ' ToList takes a snapshot of the matching columns, because the loop adds and removes
        ' columns from the same collection.
        For Each Colonne As DataColumn In Table.Columns.Cast(Of DataColumn).Where(Function(c) c.DataType Is GetType(TimeSpan)).ToList
            ' The # suffix gives the new column a name that cannot clash with the time column,
            ' which still exists at this point.
            Dim Heure As New DataColumn(Colonne.ColumnName & "#", GetType(Date))
            Table.Columns.Add(Heure)
            For Each Ligne As DataRow In Table.Rows
                ' A value of 13:45:00 becomes Date.MinValue at 13:45. DBNull cells stay DBNull in
                ' the new column.
                If Not IsDBNull(Ligne(Colonne)) Then Ligne(Heure) = Date.MinValue.Add(CType(Ligne(Colonne), TimeSpan))
            Next
            ' The position is saved before the removal. After the rename, SetOrdinal puts the Date
            ' column back where the time column was, for example third of four.
            Dim Position As Integer = Colonne.Ordinal
            Table.Columns.Remove(Colonne)
            Heure.ColumnName = Colonne.ColumnName
            Heure.SetOrdinal(Position)
        Next
        ' AcceptChanges marks the rows Unchanged, so they arrive in Resultat as Unchanged rather
        ' than Added.
        Table.AcceptChanges()
        ' Merge with MissingSchemaAction.Add adds any columns the existing table lacks, and
        ' appends rows unless a primary key matches.
        If Resultat.Tables.Contains(Nom) Then
            Resultat.Tables(Nom).Merge(Table, False, MissingSchemaAction.Add)
        Else
            Resultat.Tables.Add(Table)
        End If
    End Sub

    ''' <summary>
    ''' Names the parameters p0, p1, and so on in array order. For example, Valeurs (5, Nothing)
    ''' gives p0 = 5 and p1 = DBNull.Value.
    ''' </summary>
    Private Function CommandeParam(ByVal Requete As String, ByVal Valeurs() As Object) As NpgsqlCommand
        Dim Commande As New NpgsqlCommand(Requete, _Connexion)
        For i As Integer = 0 To Valeurs.Length - 1
            ' If(a, b) yields a unless a is Nothing, so a missing value is sent as SQL NULL.
            Commande.Parameters.AddWithValue("p" & i, If(Valeurs(i), DBNull.Value))
        Next
        Return Commande
    End Function

    Public Function ExecuteStoredProcedure(ByVal Procedure As String) As Boolean
        Dim lstParametre As New ArrayList
        ' The overloads without a parameter list pass an empty ArrayList, so the loop below adds
        ' no parameter.
        Return ExecuteStoredProcedure(Procedure, lstParametre, Not bOpen)
    End Function

    Public Function ExecuteStoredProcedure(ByVal Procedure As String, ByVal Connect As Boolean) As Boolean
        Dim lstParametre As New ArrayList
        Return ExecuteStoredProcedure(Procedure, lstParametre, Connect)
    End Function

    Public Function ExecuteStoredProcedure(ByVal Procedure As String, ByVal lstParametre As ArrayList) As Boolean
        Return ExecuteStoredProcedure(Procedure, lstParametre, Not bOpen)
    End Function

    ''' <summary>
    ''' Calls a procedure whose results are not read. Errors are logged directly, so
    ''' _CommandCanceled is not changed here.
    ''' </summary>
    Public Function ExecuteStoredProcedure(ByVal Procedure As String, ByVal lstParametre As ArrayList, ByVal Connect As Boolean) As Boolean
        Dim cmdStoredProcedure As NpgsqlCommand
        Dim i As Integer
        Dim Parametre As NpgsqlParameter

        Try
            If Connect AndAlso Open() = False Then
                Return False
            End If


            cmdStoredProcedure = New NpgsqlCommand(Procedure, _Connexion)
            ' StoredProcedure makes Npgsql call the procedure by name with the parameters added
            ' below.
            cmdStoredProcedure.CommandType = CommandType.StoredProcedure

            ' The elements are late-bound: each must expose Type, Nom, Valeur and Direction,
            ' resolved at run time. A missing member throws, and the catch below returns False.
            For i = 0 To lstParametre.Count - 1
                Parametre = New NpgsqlParameter()
                Parametre.NpgsqlDbType = lstParametre(i).Type
                Parametre.ParameterName = lstParametre(i).Nom
                Parametre.Value = lstParametre(i).Valeur
                ' Output values are written into the NpgsqlParameter objects created here, not
                ' back into lstParametre, so callers cannot read them.
                Parametre.Direction = lstParametre(i).Direction
                cmdStoredProcedure.Parameters.Add(Parametre)
            Next

            ' *********** Execution de la procedure stockee ********************
            cmdStoredProcedure.ExecuteNonQuery()
            ' *********** Fin Execution de la procedure stockee ****************


            If Connect AndAlso Close() = False Then
                Return False
            End If
            _ErrorMessage = ""
            Return True
        Catch ex As Exception
            ' Si on a ouvert la transaction localment
            If bOpen Then
                RollbackTransaction(False)
                Close()
            End If
            _ErrorMessage = ex.Message
            LogErreur(ex, Procedure)
            Return False
        End Try
    End Function

    Public Function ExecuteStoredProcedure(ByVal Procedure As String, ByRef Resultat As DataSet) As Boolean
        Dim lstParametre As New ArrayList
        Return ExecuteStoredProcedure(Procedure, lstParametre, Resultat, Not bOpen)
    End Function

    Public Function ExecuteStoredProcedure(ByVal Procedure As String, ByRef Resultat As DataSet, ByVal Connect As Boolean) As Boolean
        Dim lstParametre As New ArrayList
        Return ExecuteStoredProcedure(Procedure, lstParametre, Resultat, Connect)
    End Function

    Public Function ExecuteStoredProcedure(ByVal Procedure As String, ByVal lstParametre As ArrayList, ByRef Resultat As DataSet) As Boolean
        Return ExecuteStoredProcedure(Procedure, lstParametre, Resultat, Not bOpen)
    End Function

    ''' <summary>
    ''' Runs Procedure and turns its first result set into a new DataSet through ToDataSet.
    ''' </summary>
    Public Function ExecuteStoredProcedure(ByVal Procedure As String, ByVal lstParametre As ArrayList, ByRef Resultat As DataSet, ByVal Connect As Boolean) As Boolean
        Dim cmdStoredProcedure As NpgsqlCommand
        Dim i As Integer
        Dim Parametre As NpgsqlParameter
        Dim dtrDataReader As NpgsqlDataReader

        Try
            If Connect AndAlso Open() = False Then
                Return False
            End If

            ' CommandType keeps its Text default, so Procedure is sent as SQL text exactly as
            ' written.
            cmdStoredProcedure = New NpgsqlCommand(Procedure, _Connexion)
            ' The Using blocks dispose the reader before the command, whether the read succeeds or
            ' throws.
            Using (cmdStoredProcedure)

                For i = 0 To lstParametre.Count - 1
                    Parametre = New NpgsqlParameter()
                    Parametre.NpgsqlDbType = lstParametre(i).Type
                    Parametre.ParameterName = lstParametre(i).Nom
                    Parametre.Value = lstParametre(i).Valeur
                    Parametre.Direction = lstParametre(i).Direction
                    cmdStoredProcedure.Parameters.Add(Parametre)
                Next

                ' *********** Execution de la procedure stockee ********************
                dtrDataReader = cmdStoredProcedure.ExecuteReader()
                Using (dtrDataReader)
                    ' Resultat is replaced as a whole: any DataSet the caller passed in is
                    ' discarded, unlike the merge in ExecuteSelect.
                    Resultat = ToDataSet(dtrDataReader)
                End Using
            End Using

            If Connect AndAlso Close() = False Then
                Return False
            End If

            _ErrorMessage = ""
            Return True
        Catch ex As Exception
            ' Si on a ouvert la transaction localment
            If bOpen Then
                RollbackTransaction(False)
                Close()
            End If
            _ErrorMessage = ex.Message
            LogErreur(ex, Procedure)
            Return False
        End Try
    End Function

    Public Function ExecuteUpdate(ByVal Requete As String) As Boolean
        Return ExecuteUpdate(Requete, Not bOpen)
    End Function

    ''' <summary>
    ''' Same flow as ExecuteCommand. An UPDATE matching no row still returns True.
    ''' </summary>
    Public Function ExecuteUpdate(ByVal Requete As String, ByVal Connect As Boolean) As Boolean
        Try
            If Connect AndAlso Open() = False Then
                Return False

            End If

            _CurrentCommand = _Connexion.CreateCommand()
            _CurrentCommand.CommandText = Requete
            _CurrentCommand.ExecuteNonQuery()

            If Connect AndAlso Close() = False Then
                Return False
            End If

            _ErrorMessage = ""
            Return True
        Catch ex As NpgsqlException
            SetException(ex, Requete)
            Return False
        End Try

    End Function

    Public Sub ExportASCII(ByVal dsSource As DataSet, ByVal NomFichier As String)
        ExportASCII(dsSource, NomFichier, vbTab)
    End Sub

    Public Sub ExportASCII(ByVal dsSource As DataSet, ByVal NomFichier As String, ByVal Separateur As String)
        ExportASCII(dsSource, NomFichier, Separateur, False)
    End Sub

    ''' <summary>
    ''' Writes only the first table of dsSource as delimited text, one line per row.
    ''' </summary>
    Public Sub ExportASCII(ByVal dsSource As DataSet, ByVal NomFichier As String, ByVal Separateur As String, ByVal ColumnHeader As Boolean)
        Dim row As DataRow
        Dim oArrayList As Object()
        Dim i, FreeNumber As Integer
        Dim sAEcrire As String = ""

        ' ****************** Ouverture du fichier ******************
        FreeNumber = FreeFile()
        ' Output mode creates the file or empties an existing one.
        FileOpen(FreeNumber, NomFichier, OpenMode.Output)

        ' ****************** Export de la ligne de titre ******************
        If ColumnHeader AndAlso dsSource.Tables(0).Rows.Count > 0 Then
            ' Titre des colonnes
            For i = 0 To dsSource.Tables(0).Columns.Count - 1
                ' Line breaks in captions become "-" when the separator is a space and a space
                ' otherwise, keeping the header on one line.
                sAEcrire &= dsSource.Tables(0).Columns(i).Caption.Replace(vbCrLf, IIf(Separateur = " ", "-", " ")) & Separateur
            Next
            Print(FreeNumber, sAEcrire & vbCrLf)
        End If

        ' ****************** Export des données ******************
        For Each row In dsSource.Tables(0).Rows
            sAEcrire = ""
            ' Ecriture des données
            oArrayList = row.ItemArray
            For i = 0 To oArrayList.Length - 1
                ' Every field, including the last, is followed by the separator: values 1 and "a"
                ' with a tab give "1", tab, "a", tab.
                sAEcrire &= oArrayList(i) & Separateur
            Next
            ' Print adds no line ending of its own, so vbCrLf is appended here.
            Print(FreeNumber, sAEcrire & vbCrLf)
        Next

        ' Fermeture du fichier
        FileClose(FreeNumber)
    End Sub

    ''' <summary>
    ''' Drives a spreadsheet application through late-bound COM automation, using the ProgID in the
    ''' CreateObject call. Only the first table is written.
    ''' </summary>
    Public Sub ExportXLS(ByVal dsSource As DataSet, ByVal NomFichier As String)
        Dim i, k As Integer
        Dim oExcel, Workbook, Worksheet As Object
        Dim oArrayList As Object()

        ' Creation de l'instance Excel
        oExcel = CreateObject("Excel.Application")
        ' Creation d'un nouveau classeur
        Workbook = oExcel.Workbooks.Add
        ' Selection d'une feuille
        Worksheet = Workbook.Worksheets(1)

        ' Exportation de données
        For i = 1 To dsSource.Tables(0).Rows.Count
            oArrayList = dsSource.Tables(0).Rows(i - 1).ItemArray
            For k = 1 To oArrayList.Length
                ' Remplissage d'une case par une valeur (row column)
                Worksheet.Cells(k, i).Value = oArrayList(k - 1)
            Next
        Next

        ' Enregistrement du classeur
        Workbook.SaveAs(NomFichier)

        ' Déréférencement des objets
        Worksheet = Nothing
        Workbook = Nothing
        ' Fermeture Excel
        oExcel.Quit()
        oExcel = Nothing
        ' Exécution du GarbageCollector
        GC.Collect()
    End Sub

    Public Sub ExportXML(ByVal dsSource As DataSet, ByVal NomFichier As String)
        ' Writes every table as XML with no inline schema, so column types are not kept in the
        ' file.
        dsSource.WriteXml(NomFichier, XmlWriteMode.IgnoreSchema)
    End Sub

    Public Function GetBinarayData(ByVal Requete As String) As Object
        Return GetBinarayData(Requete, Not bOpen)
    End Function

    ''' <summary>
    ''' ExecuteScalar returns the first column of the first row. The result is Nothing when there is
    ''' no row or the call fails, and DBNull.Value for a SQL NULL. Only ErrorMessage tells a failure
    ''' from an empty result.
    ''' </summary>
    Public Function GetBinarayData(ByVal Requete As String, ByVal Connect As Boolean) As Object
        Dim objRetour As Object

        Try
            If Connect AndAlso Open() = False Then
                Return Nothing
            End If

            _CurrentCommand = _Connexion.CreateCommand()
            _CurrentCommand.CommandText = Requete
            objRetour = _CurrentCommand.ExecuteScalar()

            If Connect AndAlso Close() = False Then
                Return Nothing
            End If

            _ErrorMessage = ""
            Return objRetour

        Catch ex As NpgsqlException
            SetException(ex, Requete)
            Return Nothing
        End Try
    End Function

    Public Function InsertBinaryData(ByVal fileName As String, ByVal paramName As String, ByVal Requete As String) As Boolean
        Return InsertBinaryData(fileName, paramName, Requete, Not bOpen)
    End Function

    ''' <summary>
    ''' Loads a whole file into memory and binds it to paramName, which must appear as a placeholder
    ''' in Requete.
    ''' </summary>
    Public Function InsertBinaryData(ByVal fileName As String, ByVal paramName As String, ByVal Requete As String, ByVal Connect As Boolean) As Boolean
        Dim paramImage As NpgsqlParameter
        Dim arrayImage() As Byte
        Try
            If Connect AndAlso Open() = False Then
                Return False
            End If

            ' ***************** Conversion de l'image en tableau de octet *****************
            Dim fs As New FileStream(fileName, FileMode.Open, FileAccess.Read)
            Dim br As New BinaryReader(New BufferedStream(fs))
            arrayImage = br.ReadBytes(fs.Length)
            br.Close()
            fs.Close()

            ' ***************** Parametres de la requete SQL *****************
            paramImage = New NpgsqlParameter(paramName, System.Data.DbType.Binary)
            paramImage.Value = arrayImage
            ' Creation de la command
            _CurrentCommand = _Connexion.CreateCommand()
            _CurrentCommand.CommandText = Requete
            _CurrentCommand.Parameters.Add(paramImage)
            _CurrentCommand.ExecuteNonQuery()

            If Connect AndAlso Close() = False Then
                Return False
            End If

            _ErrorMessage = ""
            Return True

        Catch ex As NpgsqlException
            SetException(ex, Requete)
            Return False
        End Try
    End Function

    Public Function InsertBinaryData(ByVal arrayData() As Byte, ByVal paramName As String, ByVal Requete As String) As Boolean
        Return InsertBinaryData(arrayData, paramName, Requete, Not bOpen)
    End Function

    ''' <summary>
    ''' Same as the file overload, with the bytes supplied directly by the caller.
    ''' </summary>
    Public Function InsertBinaryData(ByVal arrayData() As Byte, ByVal paramName As String, ByVal Requete As String, ByVal Connect As Boolean) As Boolean
        Dim paramImage As NpgsqlParameter

        Try
            If Connect AndAlso Open() = False Then
                Return False
            End If

            ' ***************** Parametres de la requete SQL *****************
            paramImage = New NpgsqlParameter(paramName, System.Data.DbType.Binary)
            paramImage.Value = arrayData
            ' Creation de la command
            _CurrentCommand = _Connexion.CreateCommand()
            _CurrentCommand.CommandText = Requete
            _CurrentCommand.Parameters.Add(paramImage)
            _CurrentCommand.ExecuteNonQuery()

            If Connect AndAlso Close() = False Then
                Return False
            End If
            _ErrorMessage = ""
            Return True

        Catch ex As NpgsqlException
            SetException(ex, Requete)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the object's flag, not the connection's State.
    ''' </summary>
    Public Function IsOpen() As Boolean
        Return bOpen
    End Function

    ''' <summary>
    ''' When the object is already open, Open returns True and the Close that follows shuts the
    ''' connection the caller was holding.
    ''' </summary>
    Public Function IsConnectable() As Boolean
        If Open() Then
            Close()
            Return True
        Else
            Return False
        End If
    End Function


    Public Function IsTableLock(ByVal TableName As String) As Boolean
        Return IsTableLock(TableName, Not bOpen)
    End Function

    ''' <summary>
    ''' Returns True when pg_locks holds at least one lock row, granted or waiting, on a user table
    ''' whose name matches TableName.
    ''' </summary>
    Public Function IsTableLock(ByVal TableName As String, ByVal Connect As Boolean) As Boolean
        Dim ObjAdapter As NpgsqlDataAdapter
        Dim ObjDataSet As DataSet = New DataSet
        Dim sSQL As String

        sSQL = " SELECT relation, pid, mode, granted, relname"
        sSQL = sSQL & " FROM pg_locks "
        sSQL = sSQL & "  INNER JOIN pg_stat_user_tables ON pg_locks.relation = pg_stat_user_tables.relid"
        ' ILIKE makes the match case-insensitive, and % or _ in TableName act as wildcards.
        sSQL = sSQL & " WHERE relname iLike :TableName;"

        Try
            If Connect AndAlso Open() = False Then
                Return False
            End If

            _CurrentCommand = New NpgsqlCommand(sSQL, _Connexion)
            _CurrentCommand.Parameters.AddWithValue(":TableName", TableName)
            ObjAdapter = New NpgsqlDataAdapter(_CurrentCommand)
            ObjAdapter.Fill(ObjDataSet)

            If Connect AndAlso Close() = False Then
                Return False
            End If
            ' A failed query also returns False, the same value as no lock. A success does not
            ' clear _ErrorMessage.
            Return (ObjDataSet.Tables(0).Rows.Count > 0)

        Catch ex As NpgsqlException
            SetException(ex, sSQL)
            Return False
        End Try
    End Function

    Public Function Open() As Boolean
        Try
            If bOpen = False Then
                ' The connection string is reapplied on each real open, so a change to
                ' ConnectionString takes effect at the next Open and not before.
                ' For PostgreSQL UNICODE is UTF8, while Npgsql reads Encoding as a .NET encoding
                ' name, where UNICODE is UTF-16.
                _Connexion.ConnectionString = System.Text.RegularExpressions.Regex.Replace(_ConnectionString, "Encoding=UNICODE\b", "Encoding=UTF8", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                _Connexion.Open()
                bOpen = True
                _ConnectionError = False
                _ErrorMessage = ""
                Return True
            Else
                _ErrorMessage = ""
                Return True
            End If
        Catch ex As Exception
            _ErrorMessage = ex.Message
            LogErreur(ex, "")
            Return False
        End Try
    End Function

    Public Function RollbackTransaction() As Boolean
        Return RollbackTransaction(Not bOpen)
    End Function

    Public Function RollbackTransaction(ByVal Connect As Boolean) As Boolean
        Return (ExecuteCommand("ROLLBACK", Connect))
    End Function

    Public Function SelectTable(ByVal Table As String, ByRef Resultat As DataSet) As Boolean
        Return SelectTable(Table, Resultat, Not bOpen)
    End Function

    ''' <summary>
    ''' The table name serves both in the SELECT and as the name of the DataTable in Resultat, where
    ''' rows merge as in ExecuteSelect.
    ''' </summary>
    Public Function SelectTable(ByVal Table As String, ByRef Resultat As DataSet, ByVal Connect As Boolean) As Boolean
        Dim sSQL As String

        sSQL = "SELECT * "
        sSQL &= "FROM " & Table & " "
        Return (ExecuteSelect(sSQL, Table, Resultat, Connect))
    End Function

    ''' <summary>
    ''' This overload passes True rather than Not bOpen, so it closes the connection afterwards even
    ''' when the caller had opened it.
    ''' </summary>
    Public Function SelectSchema(ByVal Requete As String, ByRef Resultat As DataSet) As Boolean
        Return SelectSchema(Requete, Resultat, True)
    End Function

    Public Function SelectSchema(ByVal Requete As String, ByRef Resultat As DataSet, ByVal Connect As Boolean) As Boolean
        Dim NpgsqlDataAdapter As NpgsqlDataAdapter

        Try
            ' On ouvre la BDD si nécessaire
            If Connect AndAlso Open() = False Then
                Return False
            End If

            ' Ajout du schema de la requete dans le dataset
            NpgsqlDataAdapter = New NpgsqlDataAdapter()
            NpgsqlDataAdapter.SelectCommand = New NpgsqlCommand(Requete, _Connexion)
            ' FillSchema adds the query's columns and keys without rows. Resultat must already be
            ' a DataSet: Nothing throws, and the catch returns False.
            NpgsqlDataAdapter.FillSchema(Resultat, SchemaType.Source)

            ' Fermeture de la conexion
            If Connect AndAlso Close() = False Then
                Return False
            End If

            _ErrorMessage = ""
            Return True
        Catch ex As Exception
            ' Si on a ouvert la transaction localment
            If bOpen Then
                Close()
            End If
            _ErrorMessage = ex.Message
            LogErreur(ex, Requete)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the first column of each row of the first table as strings. With no rows, the ReDim
    ''' to -1 gives an empty array; DBNull becomes an empty string.
    ''' </summary>
    Public Function ToArray(ByVal dsSource As DataSet) As String()
        Dim i As Integer
        Dim oArray As Object()
        Dim sChaine() As String

        ReDim sChaine(dsSource.Tables(0).Rows.Count - 1)

        For i = 0 To dsSource.Tables(0).Rows.Count - 1
            ' On prend uniquement le premier champ
            oArray = dsSource.Tables(0).Rows(i).ItemArray
            sChaine(i) = oArray(0).ToString()
        Next

        ToArray = sChaine
    End Function


    ''' <summary>
    ''' Builds one DataTable from the reader's schema and reads every remaining row. Two result
    ''' columns with the same name make Columns.Add throw DuplicateNameException.
    ''' </summary>
    Public Function ToDataSet(ByVal drSource As NpgsqlDataReader) As DataSet
        Dim dsReturn As New DataSet
        Dim dtDest As New DataTable
        Dim dtSchema As DataTable
        Dim drRow As DataRow
        Dim drDest As DataRow
        Dim sName As String
        Dim dcSchema As DataColumn
        Dim i As Integer

        ' On recupere le schema de la sous table
        dtSchema = drSource.GetSchemaTable
        For i = 0 To dtSchema.Rows.Count - 1
            drRow = dtSchema.Rows(i)
            sName = CStr(drRow("ColumnName"))
            ' Creation de la colonne
            dcSchema = New DataColumn(sName, CType(drRow("DataType"), System.Type))

            ' Ajout de la colonne au DataTable
            dtDest.Columns.Add(dcSchema)
        Next

        ' Ajout du datatable au dataset
        dsReturn.Tables.Add(dtDest)

        ' Pour chaque ligne du resultat
        While (drSource.Read())
            ' Creation d'une ligne
            drDest = dtDest.NewRow()
            ' Values are copied by position, in the order given by the schema rows.
            For i = 0 To drSource.FieldCount - 1
                ' Lecture des données
                drDest(i) = drSource.GetValue(i)
            Next
            ' Ajout de la ligne au datatable 
            dtDest.Rows.Add(drDest)
        End While

        Return dsReturn
    End Function

    ' On verifie que le fichier pgpass.conf contient le mot de passe du serveur
    ' Si il n'existe pas, on le crée
    Public Shared Sub VerifPassWord(ByVal sIpServeur As String, ByVal sPortServeur As String)
        ' pgpass lines have the form host:port:database:user:password. Here the database field is
        ' "*", so the line applies to every database on that server and port.
        Dim fichierPass As FileStream
        Dim lecteurFlux As StreamReader
        Dim ecritureFlux As StreamWriter
        Dim sRepertoireTemp As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Dim sChaineRead As String
        Dim bPass As Boolean

        'test de l'existance du fichier
        If File.Exists(sRepertoireTemp & "\postgresql\pgpass.conf") = False AndAlso Directory.Exists(sRepertoireTemp & "\postgresql") = False Then
            Directory.CreateDirectory(sRepertoireTemp & "\postgresql")
        End If
        'ouverture du fichier
        fichierPass = New FileStream(sRepertoireTemp & "\postgresql\pgpass.conf", FileMode.OpenOrCreate)
        lecteurFlux = New StreamReader(fichierPass)
        'Verification du contenu
        bPass = False
        ' Server and port are trimmed, and each line read is trimmed before an exact,
        ' case-sensitive comparison.
        Dim passTest As String = sIpServeur.Trim & ":" & sPortServeur.Trim & ":*:postgres:DB_PASSWORD_PLACEHOLDER"
        ' Reading to the end leaves the stream positioned at its end, so a line written later is
        ' appended after the existing content.
        While lecteurFlux.EndOfStream = False
            sChaineRead = lecteurFlux.ReadLine()
            If sChaineRead.Trim.Equals(passTest) Then
                bPass = True
                Exit While
            End If
        End While

        'Mot de pass non present, il faut l'ajouter dans le fichier
        If bPass = False Then
            ' The writer shares the same FileStream, and closing it also closes that stream.
            ecritureFlux = New StreamWriter(fichierPass)
            ecritureFlux.WriteLine(passTest)
            ecritureFlux.Close()
        End If

        'fermeture du fichier
        lecteurFlux.Close()
        fichierPass.Close()
    End Sub

    ''' <summary>
    ''' Logging must never raise, so any failure here is swallowed. The same pass sets
    ''' _ConnectionError when the exception message starts with "failed to establish a
    ''' connection" or, from Npgsql 4, "exception while connecting", ignoring case.
    ''' </summary>
    Private Sub LogErreur(ByVal except As Exception, ByVal sRequete As String)
        ' Builds a report from _ErrorMessage, the calling frames and the statement text, then
        ' appends it to _FichierLog.
        Dim sListeFonctions As String
        Dim oPile As StackFrame()
        Dim i As Integer

        Try
            ' Pile des fonctions
            sListeFonctions = ""
            ' Skipping two frames leaves out LogErreur and its direct caller. A call through
            ' SetException from ExecuteSelect therefore starts the list at ExecuteSelect.
            Dim st As New StackTrace(2, True)
            oPile = (st.GetFrames())
            For i = 0 To oPile.Length - 1
                ' Si on depasse le nombre affichable on sort
                If i > NB_FONCTIONS_PILE Then
                    Exit For
                End If
                ' Line numbers come from debug symbols and read 0 when these are absent.
                sListeFonctions &= vbCrLf & "        [" & (oPile(i).GetMethod().DeclaringType().FullName & "." & oPile(i).GetMethod().Name) & "] Line " & CStr(oPile(i).GetFileLineNumber())
            Next

            ' Log de l'erreur
            Dim sLibelleErreur As String = vbCrLf & _ErrorMessage
            sLibelleErreur &= vbCrLf & "    Pile d'appels:" & sListeFonctions
            ' An empty or blank statement is written as "(rien)".
            sLibelleErreur &= vbCrLf & "    Requete: " & vbCrLf & "        " & IIf(sRequete.Trim.Length = 0, "(rien)", sRequete.Trim())
            sLibelleErreur &= vbCrLf & "****************************************************************"
            VELRELIA.IO.FileRW.AddToLogFile(_FichierLog, sLibelleErreur)

            ' Si une erreur de connection, on l'indique
            _ConnectionError = (except.Message.Trim.Length > 0 AndAlso (except.Message.Trim.ToLower().StartsWith("failed to establish a connection") OrElse except.Message.Trim.ToLower().StartsWith("exception while connecting")))

        Catch
            ' En cas d'erreur aucune traitement on sort silencieusement sans lopgger
        End Try
    End Sub

    Private Sub SetException(ByVal e As NpgsqlException, ByVal sSQL As String)
        ' Si on a ouvert la transaction localment
        If bOpen Then
            RollbackTransaction(False)
            Close()
        End If

        ' SQLSTATE 57014 is PostgreSQL's code for a cancelled statement, which is what
        ' CancelCommand triggers.
        If TypeOf e Is PostgresException AndAlso CType(e, PostgresException).SqlState = "57014" Then
            _ErrorMessage = "Commande annulée par l'utilisateur."
            _CommandCanceled = True
        Else
            _ErrorMessage = e.Message
            _CommandCanceled = False

        End If
        ' Logging comes last, so the report carries the message that was just set.
        LogErreur(e, sSQL)

    End Sub

End Class
