' Wraps one OleDbConnection to run SQL text, stored procedures and queries, and to export DataSet
' contents as delimited text, an Excel workbook or XML. Each Execute method has a short overload
' that checks bOpen and a full overload that takes Connect. If the connection is already open, the
' work runs on it and leaves it open. Otherwise the full overload opens the connection, runs the
' work and closes it. Failures do not reach the caller as exceptions; they return False and leave
' the exception text in ErrorMessage.
Option Explicit On

Imports System.Data.OleDb

Public Class BddOleDb

    Private _ConnectionString As String
    Public Property ConnectionString() As String
        Get
            Return _ConnectionString
        End Get
        Set(ByVal Value As String)
            _ConnectionString = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the message of the most recent failure. Successful calls do not clear it, so read it
    ''' only after a method returns False.
    ''' </summary>
    Private _ErrorMessage As String
    Public Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
        Set(ByVal Value As String)
            _ErrorMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' One connection object is reused across every Open/Close cycle. bOpen changes only inside
    ''' Open and Close, and each catch block calls Close when the flag is set.
    ''' </summary>
    Private connDataBase As New OleDbConnection
    Private bOpen As Boolean = False

    Public Sub New()
    End Sub

    Public Sub New(ByVal ConnectionString As String)
        _ConnectionString = ConnectionString
    End Sub

    ''' <summary>
    ''' If Close throws, bOpen keeps its previous value and the message is stored.
    ''' </summary>
    Public Function Close() As Boolean
        Try
            connDataBase.Close()
            bOpen = False
            Return True
        Catch e As Exception
            _ErrorMessage = e.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The current state chooses the mode. An open connection is treated as a caller-managed
    ''' session and is left open afterwards; a closed one is opened and closed by this call.
    ''' </summary>
    Public Function ExecuteCommand(ByVal Commande As String) As Boolean

        If bOpen Then
            Return ExecuteCommand(Commande, False)
        Else
            Return ExecuteCommand(Commande, True)
        End If

    End Function

    ''' <summary>
    ''' With Connect False, the connection must already be open, or ExecuteNonQuery throws and the
    ''' catch returns False. The affected-row count from ExecuteNonQuery is discarded.
    ''' </summary>
    Public Function ExecuteCommand(ByVal Commande As String, ByVal Connect As Boolean) As Boolean

        Dim cmdCommand As OleDbCommand

        Try

            If Connect AndAlso Not Open() Then
                Return False
            End If

            cmdCommand = connDataBase.CreateCommand
            cmdCommand.CommandText = Commande

            cmdCommand.ExecuteNonQuery()

            If Connect AndAlso Not Close() Then
                Return False
            End If

            Return True

        Catch e As Exception
            ' Any failure closes the connection, even one the caller opened, so a caller-managed
            ' session has to call Open again after a False return.
            If bOpen Then
                Close()
            End If
            _ErrorMessage = e.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Follows the same flow as ExecuteCommand. The text is not checked for being a DELETE, so any
    ''' non-query statement runs.
    ''' </summary>
    Public Function ExecuteDelete(ByVal Requete As String) As Boolean

        If bOpen Then
            Return ExecuteDelete(Requete, False)
        Else
            Return ExecuteDelete(Requete, True)
        End If

    End Function

    Public Function ExecuteDelete(ByVal Requete As String, ByVal Connect As Boolean) As Boolean

        Dim cmdDelete As OleDbCommand

        Try

            If Connect AndAlso Not Open() Then
                Return False
            End If

            cmdDelete = connDataBase.CreateCommand
            cmdDelete.CommandText = Requete
            cmdDelete.ExecuteNonQuery()

            If Connect AndAlso Not Close() Then
                Return False
            End If

            Return True

        Catch e As Exception
            If bOpen Then
                Close()
            End If
            _ErrorMessage = e.Message
            Return False
        End Try

    End Function

    Public Function ExecuteInsert(ByVal Requete As String) As Boolean

        If bOpen Then
            Return ExecuteInsert(Requete, False)
        Else
            Return ExecuteInsert(Requete, True)
        End If

    End Function

    ''' <summary>
    ''' Identical in flow to ExecuteCommand and ExecuteDelete.
    ''' </summary>
    Public Function ExecuteInsert(ByVal Requete As String, ByVal Connect As Boolean) As Boolean

        Dim cmdInsert As OleDbCommand

        Try

            If Connect AndAlso Not Open() Then
                Return False
            End If

            cmdInsert = connDataBase.CreateCommand
            cmdInsert.CommandText = Requete
            cmdInsert.ExecuteNonQuery()

            If Connect AndAlso Not Close() Then
                Return False
            End If

            Return True

        Catch e As Exception
            If bOpen Then
                Close()
            End If
            _ErrorMessage = e.Message
            Return False
        End Try

    End Function

    Public Function ExecuteSelect(ByVal Requete As String, ByVal Nom As String, ByRef Resultat As DataSet) As Boolean

        If bOpen Then
            Return ExecuteSelect(Requete, Nom, Resultat, False)
        Else
            Return ExecuteSelect(Requete, Nom, Resultat, True)
        End If

    End Function

    ''' <summary>
    ''' Resultat is ByRef so that a new DataSet can be handed back when the caller passes Nothing.
    ''' An existing DataSet is filled in place, adding rows to the table named Nom or creating that
    ''' table.
    ''' </summary>
    Public Function ExecuteSelect(ByVal Requete As String, ByVal Nom As String, ByRef Resultat As DataSet, ByVal Connect As Boolean) As Boolean

        Dim da As OleDbDataAdapter

        Try

            If Connect AndAlso Not Open() Then
                Return False
            End If

            da = New OleDbDataAdapter(Requete, connDataBase)

            If Resultat Is Nothing Then
                Resultat = New DataSet
            End If

            ' Fill opens a closed connection by itself and closes it again, so this line also
            ' works with Connect False on a closed connection.
            da.Fill(Resultat, Nom)

            If Connect AndAlso Not Close() Then
                Return False
            End If

            Return True

        Catch e As Exception
            If bOpen Then
                Close()
            End If
            _ErrorMessage = e.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Passes an empty list, so the full overload adds no parameters.
    ''' </summary>
    Public Function ExecuteStoredProcedure(ByVal Procedure As String) As Boolean

        Dim lstParametre As New ArrayList

        If bOpen Then
            Return ExecuteStoredProcedure(Procedure, lstParametre, False)
        Else
            Return ExecuteStoredProcedure(Procedure, lstParametre, True)
        End If

    End Function

    Public Function ExecuteStoredProcedure(ByVal Procedure As String, ByVal Connect As Boolean) As Boolean

        Dim lstParametre As New ArrayList
        Return ExecuteStoredProcedure(Procedure, lstParametre, Connect)

    End Function

    Public Function ExecuteStoredProcedure(ByVal Procedure As String, ByVal lstParametre As ArrayList) As Boolean

        If bOpen Then
            Return ExecuteStoredProcedure(Procedure, lstParametre, False)
        Else
            Return ExecuteStoredProcedure(Procedure, lstParametre, True)
        End If

    End Function

    Public Function ExecuteStoredProcedure(ByVal Procedure As String, ByVal lstParametre As ArrayList, ByVal Connect As Boolean) As Boolean

        Dim cmdProcedure As OleDbCommand
        Dim iIncrement As Integer
        Dim pr As OleDbParameter

        Try

            If Connect AndAlso Not Open() Then
                Return False
            End If

            ' Names the procedure directly and marks the command as a stored-procedure call rather
            ' than SQL text.
            cmdProcedure = New OleDbCommand(Procedure, connDataBase)
            cmdProcedure.CommandType = CommandType.StoredProcedure

            ' Each list item is read through late binding, which is allowed because this file does
            ' not set Option Strict. Items therefore need members named Type, Nom, Valeur and
            ' Direction, and a missing member throws into the catch. Output values set by the
            ' provider stay on the local OleDbParameter and are not copied back to the list items.
            For iIncrement = 0 To lstParametre.Count - 1

                pr = New OleDbParameter
                pr.DbType = CType(lstParametre(iIncrement).Type, System.Data.DbType)
                pr.ParameterName = CType(lstParametre(iIncrement).Nom, String)
                pr.Value = lstParametre(iIncrement).Valeur
                pr.Direction = CType(lstParametre(iIncrement).Direction, ParameterDirection)
                cmdProcedure.Parameters.Add(pr)

            Next

            cmdProcedure.ExecuteNonQuery()

            If Connect AndAlso Not Close() Then
                Return False
            End If

            Return True

        Catch e As Exception
            If bOpen Then
                Close()
            End If
            _ErrorMessage = e.Message
            Return False
        End Try

    End Function

    Public Function ExecuteStoredProcedure(ByVal Procedure As String, ByRef Resultat As DataSet) As Boolean

        Dim lstParametre As New ArrayList

        If bOpen Then
            Return ExecuteStoredProcedure(Procedure, lstParametre, Resultat, False)
        Else
            Return ExecuteStoredProcedure(Procedure, lstParametre, Resultat, True)
        End If

    End Function

    Public Function ExecuteStoredProcedure(ByVal Procedure As String, ByRef Resultat As DataSet, ByVal Connect As Boolean) As Boolean

        Dim lstParametre As New ArrayList
        Return ExecuteStoredProcedure(Procedure, lstParametre, Resultat, Connect)

    End Function

    Public Function ExecuteStoredProcedure(ByVal Procedure As String, ByVal lstParametre As ArrayList, ByRef Resultat As DataSet) As Boolean

        If bOpen Then
            Return ExecuteStoredProcedure(Procedure, lstParametre, Resultat, False)
        Else
            Return ExecuteStoredProcedure(Procedure, lstParametre, Resultat, True)
        End If

    End Function

    Public Function ExecuteStoredProcedure(ByVal Procedure As String, ByVal lstParametre As ArrayList, ByRef Resultat As DataSet, ByVal Connect As Boolean) As Boolean

        Dim cmdProcedure As OleDbCommand
        Dim drResultat As OleDbDataReader
        Dim iIncrement As Integer
        Dim pr As OleDbParameter

        Try

            If Connect AndAlso Not Open() Then
                Return False
            End If

            cmdProcedure = New OleDbCommand(Procedure, connDataBase)
            cmdProcedure.CommandType = CommandType.StoredProcedure

            For iIncrement = 0 To lstParametre.Count - 1

                pr = New OleDbParameter
                pr.DbType = CType(lstParametre(iIncrement).Type, System.Data.DbType)
                pr.ParameterName = CType(lstParametre(iIncrement).Nom, String)
                pr.Value = lstParametre(iIncrement).Valeur
                pr.Direction = CType(lstParametre(iIncrement).Direction, ParameterDirection)
                cmdProcedure.Parameters.Add(pr)

            Next

            ' ToDataSet copies only the first result set into a brand-new DataSet, replacing
            ' whatever Resultat referred to. ExecuteSelect, by contrast, fills the caller's
            ' DataSet.
            drResultat = cmdProcedure.ExecuteReader()
            Resultat = ToDataSet(drResultat)

            If Connect AndAlso Not Close() Then
                Return False
            End If

            Return True

        Catch e As Exception
            If bOpen Then
                Close()
            End If
            _ErrorMessage = e.Message
            Return False
        End Try

    End Function

    Public Function ExecuteUpdate(ByVal Requete As String) As Boolean

        If bOpen Then
            Return ExecuteUpdate(Requete, False)
        Else
            Return ExecuteUpdate(Requete, True)
        End If

    End Function

    ''' <summary>
    ''' Identical in flow to the other non-query executors.
    ''' </summary>
    Public Function ExecuteUpdate(ByVal Requete As String, ByVal Connect As Boolean) As Boolean

        Dim cmdUpdate As OleDbCommand

        Try

            If Connect AndAlso Not Open() Then
                Return False
            End If

            cmdUpdate = connDataBase.CreateCommand
            cmdUpdate.CommandText = Requete
            cmdUpdate.ExecuteNonQuery()

            If Connect AndAlso Not Close() Then
                Return False
            End If

            Return True

        Catch e As Exception
            If bOpen Then
                Close()
            End If
            _ErrorMessage = e.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Defaults to a tab separator, then to no header row.
    ''' </summary>
    Public Sub ExportASCII(ByVal dsSource As DataSet, ByVal NomFichier As String)
        ExportASCII(dsSource, NomFichier, vbTab)
    End Sub

    Public Sub ExportASCII(ByVal dsSource As DataSet, ByVal NomFichier As String, ByVal Separateur As String)
        ExportASCII(dsSource, NomFichier, Separateur, False)
    End Sub

    ''' <summary>
    ''' Writes Tables(0) one line per row, with each field followed by the separator, including the
    ''' last field. For example, the row (1, "ab") with a tab separator gives
    ''' 1&lt;tab&gt;ab&lt;tab&gt; followed by CRLF.
    ''' </summary>
    Public Sub ExportASCII(ByVal dsSource As DataSet, ByVal NomFichier As String, ByVal Separateur As String, ByVal ColumnHeader As Boolean)

        Dim drSource As DataRow
        Dim Ligne() As Object
        Dim Valeur As String = ""
        Dim i, j, NumFichier As Integer

        ' FreeFile returns an unused file number, and OpenMode.Output creates the file or
        ' overwrites it.
        NumFichier = FreeFile()
        FileOpen(NumFichier, NomFichier, OpenMode.Output)

        ' The header line uses column captions. It is skipped when the table has no rows, even if
        ' ColumnHeader is True.
        If ColumnHeader Then

            If dsSource.Tables(0).Rows.Count > 0 Then
                For i = 0 To dsSource.Tables(0).Columns.Count - 1
                    Valeur &= dsSource.Tables(0).Columns(i).Caption & Separateur
                Next
                ' Print writes no line ending of its own, so vbCrLf is appended explicitly.
                Print(NumFichier, Valeur & vbCrLf)
            End If

        End If

        For Each drSource In dsSource.Tables(0).Rows

            Valeur = ""

            Ligne = drSource.ItemArray
            For j = 0 To Ligne.Length - 1
                Valeur &= Ligne(j) & Separateur
            Next
            Print(NumFichier, Valeur & vbCrLf)

        Next

        FileClose(NumFichier)

    End Sub

    ''' <summary>
    ''' Drives Excel through COM late binding, so Excel must be installed on the machine. Worksheet
    ''' cells are 1-based, hence the lig - 1 and col - 1 when indexing the 0-based rows and item
    ''' arrays. Sheet row 1 holds the first data row, and no header line is written.
    ''' </summary>
    Public Sub ExportXLS(ByVal dsSource As DataSet, ByVal NomFichier As String)

        Dim lig, col As Integer
        Dim oSheet As Object
        Dim oBook As Object

        Dim oXL As Object 'excel object
        oXL = CreateObject("Excel.Application")

        oBook = oXL.Workbooks.Add
        oSheet = oBook.Worksheets(1)

        For lig = 1 To dsSource.Tables(0).Rows.Count
            Dim Ligne() As Object = dsSource.Tables(0).Rows(lig - 1).ItemArray
            For col = 1 To Ligne.Length
                oSheet.Cells(lig, col).Value = Ligne(col - 1)
            Next
        Next

        oBook.SaveAs(NomFichier)

        ' Dropping the references and calling GC.Collect after Quit lets the runtime wrappers
        ' around the Excel objects be collected.
        oSheet = Nothing
        oBook = Nothing
        oXL.Quit()
        oXL = Nothing
        GC.Collect()

    End Sub

    ''' <summary>
    ''' Writes the data of every table without an inline schema, so reading the file back needs a
    ''' schema supplied separately or inferred.
    ''' </summary>
    Public Sub ExportXML(ByVal dsSource As DataSet, ByVal NomFichier As String)

        dsSource.WriteXml(NomFichier, XmlWriteMode.IgnoreSchema)

    End Sub

    Public Function IsOpen() As Boolean
        Return bOpen
    End Function

    ''' <summary>
    ''' The connection string is copied on every call, so a change to ConnectionString takes effect
    ''' at the next Open. Calling Open while the connection is already open makes OleDbConnection
    ''' throw, and this returns False with that message.
    ''' </summary>
    Public Function Open() As Boolean
        Try
            connDataBase.ConnectionString = _ConnectionString
            connDataBase.Open()
            bOpen = True
            Return True
        Catch e As Exception
            _ErrorMessage = e.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the first column of each row of Tables(0) as text. An empty table yields a
    ''' zero-length array because the upper bound is -1, and a DBNull value becomes an empty string
    ''' through ToString.
    ''' </summary>
    Public Function ToArray(ByVal dsSource As DataSet) As String()

        Dim i As Integer
        Dim dr() As Object
        Dim strResult(dsSource.Tables(0).Rows.Count - 1) As String

        For i = 0 To dsSource.Tables(0).Rows.Count - 1
            dr = dsSource.Tables(0).Rows(i).ItemArray
            strResult(i) = dr(0).ToString
        Next

        Return strResult

    End Function

    ''' <summary>
    ''' Rebuilds a DataTable from a reader. It adds one column per schema row, named from ColumnName
    ''' and typed from DataType, then one DataRow per Read, copied by ordinal. Two result columns
    ''' with the same name make Columns.Add throw. The reader is read to its end but not closed
    ''' here.
    ''' </summary>
    Public Function ToDataSet(ByVal drSource As OleDbDataReader) As DataSet

        Dim i As Integer

        Dim dsDestination As New DataSet
        Dim dtDestination As New DataTable

        Dim dtSchema As DataTable = drSource.GetSchemaTable()

        For i = 0 To dtSchema.Rows.Count - 1

            Dim drSchema As DataRow = dtSchema.Rows(i)
            Dim strName As String = CStr(drSchema("ColumnName"))
            Dim dcDestination As New DataColumn(strName, CType(drSchema("DataType"), System.Type))

            dtDestination.Columns.Add(dcDestination)

        Next

        dsDestination.Tables.Add(dtDestination)

        While drSource.Read

            Dim drDestination As DataRow = dtDestination.NewRow

            For i = 0 To drSource.FieldCount - 1
                drDestination(i) = drSource.GetValue(i)
            Next
            dtDestination.Rows.Add(drDestination)

        End While

        Return dsDestination

    End Function

End Class
