' A maintenance window for a PostgreSQL server whose address and port live in two text boxes,
' prefilled at load from shared settings. Every action first calls GlobalInit.InitConnexionBDD
' with the current box values and goes on only if it returns True, disabling the form while the
' work runs. The start action builds a vacuumdb command line, checks the postgres password,
' launches the tool and exits the application. The repair actions cancel backends locking two
' tables, run two corrections in one transaction, or delegate a synchro mode check.
Imports System.ComponentModel
Imports VELRELIA
Imports VELRELIA.Global
Imports VELRELIA.Config
Imports VELRELIA.Database

''' <summary>
''' Permet de réaliser une opération de maintenance sur la base de données PostgreSQL.
''' </summary>
Public Class frmMain
#Region "PROPRIETES"
    ''' <summary>
    ''' Both properties read and write the text boxes directly, so the controls are the only store
    ''' of the address and port.
    ''' </summary>
    Public Property IpServeur() As String
        Get
            Return txtIpServeur.Text
        End Get
        Set(value As String)
            txtIpServeur.Text = value
        End Set
    End Property
    Public Property PortServeur() As String
        Get
            Return txtPortServeur.Text
        End Get
        Set(value As String)
            txtPortServeur.Text = value
        End Set
    End Property
#End Region

#Region "CONTROL"

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
        Application.Exit()
    End Sub

    Private Sub cmdStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        ' Button2 (No) is the default, so pressing Enter by mistake does not start the
        ' maintenance.
        If MessageBox.Show("Lancer l'opération de maintenance sur le serveur " + txtIpServeur.Text + " ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ' Disabling the whole form prevents a second action from being triggered until the
            ' call returns.
            Me.Enabled = False
            ProcessStart()
            Me.Enabled = True
        End If
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Any exception while reading the stored address or port, such as Trim on Nothing, is
        ' swallowed, leaving the boxes as they were.
        Try
            txtIpServeur.Text = Variables.IpBDD.Trim
            txtPortServeur.Text = Variables.PortBDD.Trim
        Catch
        End Try
    End Sub

    Private Sub cmdDebloqueVerrou_Click(sender As Object, e As EventArgs) Handles cmdDebloqueVerrou.Click
        ' The connection is set up from the box values at each click, so edits made after load
        ' take effect.
        If GlobalInit.InitConnexionBDD(txtIpServeur.Text, txtPortServeur.Text, True) Then
            Me.Enabled = False
            DebloqueVerrou()
            Me.Enabled = True
        End If
    End Sub

    Private Sub cmdServeurId_Click(sender As Object, e As EventArgs) Handles cmdServeurId.Click
        If GlobalInit.InitConnexionBDD(txtIpServeur.Text, txtPortServeur.Text, True) Then
            Me.Enabled = False
            CorrigerServeurId()
            Me.Enabled = True
        End If
    End Sub

    Private Sub cmdModeSynchro_Click(sender As Object, e As EventArgs) Handles cmdModeSynchro.Click
        If GlobalInit.InitConnexionBDD(txtIpServeur.Text, txtPortServeur.Text, True) Then
            Me.Enabled = False
            CorrigerModeSynchro()
            Me.Enabled = True
        End If
    End Sub

    Public Sub ProcessStart()
        Dim sProgramme As String = ""

        Try
            If Not GlobalInit.InitConnexionBDD(txtIpServeur.Text, txtPortServeur.Text, True) Then Exit Sub

            ' Récupération de la base de données
            Dim sDbName As String = GlobalInit.GetDBName()
            ' Paramètres de la commande
            Dim sParam As String = "--dbname=" & sDbName & " --analyze --verbose"
            ' IP serveur
            sParam &= " -h " & txtIpServeur.Text
            sParam &= " -p " & txtPortServeur.Text
            sParam &= " -U postgres"

            ' Vérifie que le mot de passe postgres est bon avant de lancer le programme
            Dim sSystemDrive As String = Environment.GetEnvironmentVariable("SystemDrive")
            ' The tool path is the sCheminLocal value of TS.cfg, or the velrelia folder on the
            ' system drive when absent, e.g. C:\velrelia\PostgreSQL\bin\vacuumdb.exe.
            sProgramme = New XMLConfig(Variables.ConfigDir & "\TS.cfg").Value("sCheminLocal", sSystemDrive & "\velrelia") & "\PostgreSQL\bin\vacuumdb.exe"
            ' If this check throws, the catch below reports it and vacuumdb is never started.
            BddNpgsql.VerifPassWord(txtIpServeur.Text, txtPortServeur.Text)

            ' vacuumdb runs as a separate process; the application exits right after starting it
            ' without waiting for it.
            Process.Start(sProgramme, sParam)
            Application.Exit()
        Catch ex As Exception
            Dim sMsg As String
            ' Process.Start raises Win32Exception when the executable cannot be started, so the
            ' computed path is added to show which file was tried.
            If ex.GetType Is GetType(Win32Exception) Then
                sMsg = ex.Message & vbCrLf & sProgramme
            Else
                sMsg = ex.Message
            End If
            MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "OUTILS DE REPARATION DE LA BDD"

    Private Sub DebloqueVerrou()
        Dim sSql As String
        Dim ds As New DataSet

        ' Joins pg_locks to user table statistics on the table oid, keeping locks on the two
        ' tables; each row gives the pid of the backend holding or awaiting the lock.
        sSql = "SELECT relation, pid, mode, granted, relname"
        sSql &= " FROM pg_locks"
        sSql &= "  INNER JOIN pg_stat_user_tables ON pg_locks.relation = pg_stat_user_tables.relid"
        sSql &= " WHERE relname = 'zzz_serveurid' OR relname = 'zzz_serveurvaleur';"

        If Not Variables.BDD.ExecuteSelect(sSql, "lock", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim nNb As Integer = ds.Tables(0).Rows.Count
        ' The synchro-in-progress flag is cleared whether or not any lock is found.
        ImportExportData.SetSynchroEnCours(False)

        If nNb = 0 Then
            MessageBox.Show("Aucun verrou à supprimer.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            Dim nCnt As Integer
            For Each row As DataRow In ds.Tables(0).Rows
                Dim ds2 As New DataSet
                ' pg_cancel_backend returns true when the cancel signal was sent; a pid appearing
                ' on several lock rows is cancelled once per row.
                sSql = " SELECT pg_cancel_backend(" & row("pid") & ");"
                If Not Variables.BDD.ExecuteSelect(sSql, "del", ds2) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ' Only true results are counted, so three rows with two successes report "(2)".
                If (ds2.Tables(0).Rows.Count > 0) AndAlso CBool(ds2.Tables(0).Rows(0)(0)) Then
                    nCnt += 1
                End If
            Next
            MessageBox.Show("Les verrous (" & nCnt & ") ont été supprimés avec succès.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub

    Private Sub CorrigerServeurId()
        Dim bEnTransaction As Boolean = False

        Try
            ' Steps run in the order open, begin, two corrections, commit, close; the first
            ' failure jumps to the catch with the connection's last error message.
            If Not Variables.BDD.Open Then Throw New Exception(Variables.BDD.ErrorMessage)
            If Not Variables.BDD.BeginTransaction(False) Then Throw New Exception(Variables.BDD.ErrorMessage)
            bEnTransaction = True

            If Not BaguetteMagique.Corriger__ZZZ_PC Then Throw New Exception(Variables.BDD.ErrorMessage)
            If Not BaguetteMagique.Corriger__ZZZ_ServeurId Then Throw New Exception(Variables.BDD.ErrorMessage)

            If Not Variables.BDD.CommitTransaction(False) Then Throw New Exception(Variables.BDD.ErrorMessage)
            If Not Variables.BDD.Close Then Throw New Exception(Variables.BDD.ErrorMessage)
            bEnTransaction = False

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If bEnTransaction Then
                Try
                    ' Rollback is passed True when the connection is no longer open; rollback or
                    ' close errors get their own message after the original one.
                    If Not Variables.BDD.RollbackTransaction(Not Variables.BDD.IsOpen) Then Throw New Exception(Variables.BDD.ErrorMessage)
                    If Not Variables.BDD.Close Then Throw New Exception(Variables.BDD.ErrorMessage)
                Catch ex2 As Exception
                    MessageBox.Show(ex2.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                End Try
            End If
        End Try

    End Sub


    Private Sub CorrigerModeSynchro()
        ' The success message appears only on True; on False nothing is shown here.
        If VELRELIA.Global.DataBase.CorrigerModeSynchro(False) Then
            MessageBox.Show("Vérification des fonctions réalisée avec succès." & vbCrLf & vbCrLf & "Vous pouvez relancer le Self.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub


#End Region

End Class
