' Archives one school year of a PostgreSQL database and lets existing archives be opened or saved.
' Archivage copies the live base into a new database named Archive_ plus the year through CREATE
' DATABASE ... TEMPLATE, then calls DeleteArchive twice with opposite comparisons: rows on or
' after the reference date leave the copy, and rows before it leave the live base. SituationCompte
' sums the copy's remaining journal per account before the live purge, and InsertCompteArchive and
' UpdateComptaCJ write that dataset into the live base as balancing lines and as links to TSC_Be,
' TSC_Fqe and TSC_Bfm records. Every query goes through the shared BDD connection, which
' InitConnexionBDD moves between template1, the copy and the live base, so the steps only work in
' the order Archivage calls them. SaveArchive runs on a worker thread started by frmTS and reads
' the fileName field and the combo's value, which the caller sets first.
Imports VELRELIA.ClientWinSock
Imports VELRELIA.ControlsLook
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Conversion.Convert
Imports VELRELIA.Conversion.Convert.RetourDbNull
Imports VELRELIA.Global
Imports VELRELIA.Global.GlobalInit
Imports VELRELIA.Global.Variables
Imports VELRELIA.Global.BaguetteMagique
Imports VELRELIA.Graphisme.Image


Public Class frmArchivage

    ''' <summary>
    ''' Chooses the comparison that DeleteArchive splices into every WHERE clause. Superieur gives '
    ''' &gt;= date' and is used on the archive copy to drop the later period; Inferieur gives ' &lt;
    ''' date' and is used on the live base to drop the archived period. Several tables also switch
    ''' between a start column and an end column on this value.
    ''' </summary>
    Private Enum SigneCompare
        Superieur
        Inferieur
    End Enum

    ''' <summary>
    ''' Target path of a backup. cmdSave_Click and Archivage write it and SaveArchive reads it on
    ''' the worker thread, so it has to be assigned before StartTraitement is called.
    ''' </summary>
    Private fileName As String
    ''' <summary>
    ''' Runs SaveArchive through StartTraitement. SaveArchive itself calls StopAnnulation and, in
    ''' its Finally block, StopTraitement, so a started run is ended whether or not the backup tool
    ''' could be launched.
    ''' </summary>
    Private frmTS As New VELRELIA.Forms.FormTS
    ''' <summary>
    ''' Remote-control client that RestartServeur points at the database host's computer name before
    ''' asking it to restart the database server.
    ''' </summary>
    Private sendMsg As New VELRELIA.ClientWinSock.Remote
    ''' <summary>
    ''' Probe timer for AttenteServeur. Its Elapsed handler stops it once the server accepts
    ''' connections again, and that stopped state is the only signal AttenteServeur waits for.
    ''' </summary>
    Private WithEvents tmrRestartServeur As New System.Timers.Timer

    ''' <summary>
    ''' InitializeComponent creates the labels, progress bar, archive combo and buttons that every
    ''' handler below uses, so it has to run before the Load event.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'REMARQUE : l'appel de procédure est requis par le Concepteur Windows Form
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Loads the icon from embedded resources, then fills the archivable-year label and the archive
    ''' combo. Both fillers end with ModeControl(True), so which buttons are enabled depends only on
    ''' what was found.
    ''' </summary>
    Private Sub frmArchivage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Image = GetFromRessource("VELRELIA.Ressources.archive.png")

        SelectListeAnneeArchive()
        SelectListeArchive()

    End Sub

    ''' <summary>
    ''' Escape closes the form, the same as cmdFermer.
    ''' </summary>
    Private Sub frmArchivage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()

        End Select
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Archiving changes data for every establishment, so the rights check comes first. Only after
    ''' it passes is the user warned that all connected stations will be dropped and asked to
    ''' confirm the year shown in lblAnneeArchive.
    ''' </summary>
    Private Sub cmdArchiver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdArchiver.Click
        Dim sMsg As String

        If Not VELRELIA.Global.Autorisation.HasAccessAllEtab() Then
            MessageBox.Show("L'archivage étant global pour tous les établissements," & vbCrLf & _
                            "seul un utilisateur étant autorisé à tous les afficher peut lancer l'archivage." & vbCrLf & vbCrLf & _
                            "Vos droits d'utilisateur ne vous permettent pas d'avoir accès à cette fonction.", _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End If

        sMsg = "!!!! ATTENTION !!!!" & vbCrLf
        sMsg = sMsg & "TOUS LES POSTES ACTUELLEMENT CONNECTÉS A LA BASE DE DONNÉES VONT ÊTRE DÉCONNECTÉS." & vbCrLf & vbCrLf
        sMsg = sMsg & "Etes-vous sûr de vouloir archiver l'année scolaire " & lblAnneeArchive.Text & " ?"
        If MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
            Archivage()
        End If

    End Sub

    ''' <summary>
    ''' Consultation switches the whole application onto an archive base. The question defaults to
    ''' No (Button2) because answering Yes replaces the current session until the application is
    ''' restarted.
    ''' </summary>
    Private Sub cmdConsulter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConsulter.Click
        Dim sMsg As String

        sMsg = "Vous voulez consulter les archives de " & cboAnneeArchive.Text & "." & vbCrLf
        sMsg = sMsg & "Seul votre poste accèdera à ces données." & vbCrLf & vbCrLf
        sMsg = sMsg & "Vous pourrez uniquement consulter les données sans les modifier." & vbCrLf
        sMsg = sMsg & "Pour annuler la consultation d'archive, relancez l'application." & vbCrLf
        If MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            ConsulteArchive()
        End If

    End Sub

    ''' <summary>
    ''' Backs up the archive chosen in the combo. The suggested name is the combo's Value, which is
    ''' the database name, with '/' replaced by '-' because '/' cannot appear in a Windows file
    ''' name. For example, the value Archive_2019/2020 proposes Archive_2019-2020.backup.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim dlgSave As New SaveFileDialog

        dlgSave.FileName = cboAnneeArchive.Value.ToString.Replace("/", "-")
        dlgSave.DefaultExt = ".backup"
        dlgSave.Filter = "Backup Archives (*.backup)|*.backup"

        If dlgSave.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' fileName must be set before the worker starts, because SaveArchive reads the field
            ' and takes no parameter. The event log entry is written after StartTraitement
            ' returns.
            fileName = dlgSave.FileName
            frmTS.StartTraitement(New System.Threading.ThreadStart(AddressOf SaveArchive), Nothing)
            SetEvenSoft(VELRELIA.Global.Acte.Sauvegarde, "Sauvegarde de l'archive " & cboAnneeArchive.Text)

            MessageBox.Show("Sauvegarde effectuée avec succès.", _
                  Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)


        End If

    End Sub

    ''' <summary>
    ''' Runs the whole archiving sequence on the UI thread; Me.Refresh calls are the only repaints
    ''' between steps. Order: refuse or drop an existing archive, start a backup, clear other
    ''' sessions, create the copy from template1, purge the copy and add the Archive user in one
    ''' transaction, then purge and rebalance the live base in a second transaction. A purge or
    ''' insert step that returns failure inside a transaction is rolled back before the jump to
    ''' Terminer; every other failure shows its message and jumps there directly.
    ''' </summary>
    Private Sub Archivage()
        Dim sSql, sMsg As String
        Dim ds As DataSet = New DataSet
        Dim ds2 As DataSet
        Dim dtReference As Date

        Cursor.Current = Curseur(Curseurs.Sablier)

        ' ModeControl(False) disables every button, Fermer included, and shows the progress bar
        ' and lblInfo for the whole run. Terminer re-enables them.
        ModeControl(False)
        Me.Refresh()

        '/**********************************************************************************************
        '*** Vérifier si la base de l'archive existe
        '/**********************************************************************************************

        Dim sArchive As String = "Archive_" & lblAnneeArchive.Text
        Dim sDBName As String
        Dim sBackupPath As String

        ' pg_database is queried for an exact, case-sensitive match on the archive name after it
        ' is passed through ToTxtBDD. Any returned row means that archive already exists.
        sSql = " SELECT datname FROM pg_database"
        sSql = sSql & " WHERE datname = " & ToTxtBDD(sArchive)
        If Not BDD.ExecuteSelect(sSql, "Archive", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Terminer
        End If

        '/**********************************************************************************************
        '*** Si la base archive existe déjà on supprime
        '/**********************************************************************************************
        If ds.Tables(0).Rows.Count > 0 Then
            ' An existing archive blocks the run unless the user agrees to drop it. Answering No
            ' leaves it untouched and goes to Terminer.
            sMsg = "Impossible de continuer l'archivage." & vbCrLf
            sMsg = sMsg & "Une archive de l'année " & lblAnneeArchive.Text & " existe déjà." & vbCrLf
            sMsg = sMsg & "Voulez-vous supprimer la base Archive " & lblAnneeArchive.Text & " ?"

            If MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' The name is double-quoted so PostgreSQL keeps its mixed case instead of folding
                ' it to lower case, which matches the exact name found in pg_database. PostgreSQL
                ' refuses DROP DATABASE while sessions are open on that base, and that error comes
                ' back through BDD.ErrorMessage.
                sSql = " DROP DATABASE """ & sArchive & """;"
                If Not BDD.ExecuteCommand(sSql) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo Terminer
                End If
            Else
                GoTo Terminer
            End If
        End If

        '/**********************************************************************************************
        '*** Sauvegarde SQL - Postgres
        '/**********************************************************************************************
        sBackupPath = ConfigTS.Value("sCheminLocal", "C:\Velrelia")
        ' Makes sure the folder ends with a backslash before Temp is appended. For example,
        ' D:\Data becomes D:\Data\, while D:\Data\ is left as it is.
        sBackupPath = sBackupPath & IIf(sBackupPath.EndsWith("\"), "", "\")

        ' The temporary backup name stamps month, day, hour, minute and second, two digits each. A
        ' run on 3 March at 14:05:09 gives Temp\Av_Archive_0303_140509.backup under the configured
        ' folder.
        fileName = sBackupPath & "Temp\" & "Av_Archive_" & _
                   Now.Month.ToString("00") & _
                   Now.Day.ToString("00") & "_" & _
                   Now.Hour.ToString("00") & _
                   Now.Minute.ToString("00") & _
                   Now.Second.ToString("00") & ".backup"

        ' Temp is created when it is absent because the backup path built above points into it.
        If Not System.IO.Directory.Exists(sBackupPath & "Temp") Then
            System.IO.Directory.CreateDirectory(sBackupPath & "Temp")
        End If

        ' Starts SaveArchive with the timestamped fileName just computed. The backup is requested
        ' before any data is changed.
        frmTS.StartTraitement(New System.Threading.ThreadStart(AddressOf SaveArchive), Nothing)

        '/**********************************************************************************************
        '*** Vérification qu'il reste des utilisateurs connectés à la base lié à l'archive
        '/**********************************************************************************************

        Try
            ' VerifUsersConnect leaves the shared connection on template1 and throws when sessions
            ' on the live base survive a server restart. The exception text is shown and the run
            ' stops before anything is created.
            lblInfo.Text = "Déconnexion de tous les postes clients de la base actuelle..."
            progressBar.Value = 10
            Me.Refresh()

            VerifUsersConnect()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Terminer
        End Try

        '/**********************************************************************************************
        '*** Créer la base archive par COPY de la base courante - Template
        '/**********************************************************************************************

        lblInfo.Text = "Création de la base archive (l'opération peut-être longue - 1 à 2 min)..."
        progressBar.Value = 30
        Me.Refresh()

        ' CREATE DATABASE ... TEMPLATE needs a source base with no other sessions, this
        ' application's own included, so the command is sent from template1.
        If Not InitConnexionBDD(IpBDD, PortBDD, True, "template1") Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Terminer
        End If

        ' sDBName keeps the live base name for the TEMPLATE clause and for reconnecting to that
        ' base for the second transaction.
        sDBName = GetDBName()
        ' Copies the live base in full, schema and rows, under the new quoted name. This is the
        ' step the progress label warns can take one to two minutes.
        sSql = " CREATE DATABASE """ & sArchive & """ TEMPLATE """ & sDBName & """; "
        If Not BDD.ExecuteCommand(sSql) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Terminer
        End If

        ' Every statement from here up to the first commit runs against the new copy.
        If Not InitConnexionBDD(IpBDD, PortBDD, True, sArchive, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Terminer
        End If

        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Terminer
        End If

        ' One transaction covers the copy's purge, the balance read and the Archive user. If any
        ' of these steps fails, the copy is rolled back to its state just after CREATE DATABASE.
        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Terminer
        End If

        '/**********************************************************************************************
        '*** Purger les données dans l'archive qui sont >= à la date de référence
        '/**********************************************************************************************
        lblInfo.Text = "Purger des données dans la base archive..."
        progressBar.Value = 40
        Me.Refresh()

        ' dtReference is the boundary date for both purges. With Superieur, DeleteArchive removes
        ' from the copy every row dated on or after it, leaving only the rows the archive should
        ' hold.
        dtReference = VELRELIA.Global.Data.GetDateArchive()
        If Not DeleteArchive(dtReference, SigneCompare.Superieur) Then
            BDD.RollbackTransaction(False)
            GoTo Terminer
        End If

        '/**********************************************************************************************
        '*** Calculer les soldes des comptes (dans dsArchive)
        '/**********************************************************************************************
        lblInfo.Text = "Calcul des soldes actuel..."
        progressBar.Value = 60
        Me.Refresh()

        ' The balances are read from the purged copy, so the sums cover only archived entries. The
        ' dataset stays in memory and is used later against the live base, after the connection
        ' has moved. A Nothing result means one of its queries failed.
        ds2 = SituationCompte()
        If ds2 Is Nothing Then
            BDD.RollbackTransaction(False)
            GoTo Terminer
        End If

        '/**********************************************************************************************
        '*** Créer le groupe et l'utilisateur Archive
        '/**********************************************************************************************
        If Not InsertGroupeUser() Then
            BDD.RollbackTransaction(False)
            GoTo Terminer
        End If

        ' Committing makes the copy's purge permanent, together with the Archive group and user Id
        ' -1, which is the User_Id that ConsulteArchive assigns.
        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Terminer
        End If

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Terminer
        End If

        '/**********************************************************************************************
        '*** Purge les données dans la base en cours en dessous de la date de référence
        '/**********************************************************************************************
        If Not InitConnexionBDD(IpBDD, PortBDD, True, sDBName) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Terminer
        End If

        ' Back on the live base for the second transaction. Everything from here to the commit
        ' rolls back together.
        If Not BDD.Open() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Terminer
        End If

        If Not BDD.BeginTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Terminer
        End If

        lblInfo.Text = "Purge les données dans la base courante..."
        progressBar.Value = 80
        Me.Refresh()

        ' With Inferieur, DeleteArchive removes from the live base every row dated before the
        ' reference date, which is the part now kept in the copy.
        If Not DeleteArchive(dtReference, SigneCompare.Inferieur) Then
            BDD.RollbackTransaction(False)
            GoTo Terminer
        End If

        '/**********************************************************************************************
        '*** Mise à jour des soldes dans l'archive - Délestage des soldes dans la compta courante - Liens des CJ à 0 avec l'archive
        '/**********************************************************************************************
        lblInfo.Text = "Mise à jour des soldes..."
        progressBar.Value = 90
        Me.Refresh()

        ' With the old lines gone from the live base, InsertCompteArchive writes one pair of
        ' journal lines for each non-zero balance in ds2, dated one second before the reference
        ' date. UpdateComptaCJ then links the remaining pre-reference Jet pieces to TSC_Be,
        ' TSC_Fqe and TSC_Bfm records. Both read ds2 from the copy, so the balances carried over
        ' are those of the archived period.
        If Not InsertCompteArchive(ds2, dtReference) Then
            BDD.RollbackTransaction(False)
            GoTo Terminer
        End If

        '/**********************************************************************************************
        '*** Mettre à jour les comptes d'attente à zéro - Compta courante
        '/**********************************************************************************************

        If Not UpdateComptaCJ(ds2, dtReference) Then
            BDD.RollbackTransaction(False)
            GoTo Terminer
        End If


        If Not BDD.CommitTransaction(False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Terminer
        End If

        If Not BDD.Close() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Terminer
        End If

        '/**********************************************************************************************
        '*** Ecrire un événement logiciel
        '/**********************************************************************************************

        lblInfo.Text = "Inscription d'un événement logiciel"
        progressBar.Value = 100
        Me.Refresh()

        ' The event is logged only after both transactions have committed. The label and combo are
        ' then refilled, so the new archive appears in the list and the year label is recomputed.
        SetEvenSoft(VELRELIA.Global.Acte.Archivage, "Archivage des données " & lblAnneeArchive.Text)

        SelectListeAnneeArchive()
        SelectListeArchive()

        '/**********************************************************************************************
        '*** Message de confirmation 
        '/**********************************************************************************************

        MessageBox.Show("Archivage des données " & cboAnneeArchive.Text & " terminé.", _
             Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

' Single exit for success and failure. The cursor, the controls and the connection to the live
' base (left on template1 or the archive when a step fails) are always restored here.
Terminer:
        InitConnexionBDD(IpBDD, PortBDD, False, GetDBName())
        Cursor.Current = Curseur(Curseurs.Normal)
        ModeControl(True)
    End Sub

    ''' <summary>
    ''' Saisie True means input is allowed. The progress bar and lblInfo show only while it is
    ''' False. Archiving stays disabled whenever the year label is empty or 'Aucune', and an empty
    ''' label is rewritten to 'Aucune'. Consult, save and the combo stay disabled whenever the
    ''' combo's Value is empty, as with the placeholder row SelectListeArchive adds. In these cases
    ''' Saisie has no effect.
    ''' </summary>
    Private Sub ModeControl(ByVal Saisie As Boolean)

        cmdFermer.Enabled = Saisie

        progressBar.Visible = Not Saisie
        lblInfo.Visible = Not Saisie

        If lblAnneeArchive.Text = "" OrElse lblAnneeArchive.Text = "Aucune" Then
            lblAnneeArchive.Text = "Aucune"
            lblAnneeArchive.Enabled = False
            cmdArchiver.Enabled = False
        Else
            lblAnneeArchive.Enabled = Saisie
            cmdArchiver.Enabled = Saisie
        End If

        ' Value is compared as an Object, and in Visual Basic Nothing compares equal to an empty
        ' string, so a combo with no selection also counts as empty.
        If cboAnneeArchive.Value = "" Then
            cmdConsulter.Enabled = False
            cboAnneeArchive.Enabled = False
            cmdSave.Enabled = False
        Else
            cmdConsulter.Enabled = Saisie
            cboAnneeArchive.Enabled = Saisie
            cmdSave.Enabled = Saisie
        End If

    End Sub

    ''' <summary>
    ''' Moves the whole application onto the selected archive database. The shared connection is
    ''' reopened on cboAnneeArchive.Value, User_Id becomes -1 (the Archive user InsertGroupeUser
    ''' creates in each archive), and establishments, rights, settings and menu are reloaded from
    ''' that base. Open MDI children are closed and disposed so no window keeps data from the live
    ''' base. The main title gets an ARCHIVES banner and this form closes with Abort as its
    ''' DialogResult.
    ''' </summary>
    Private Sub ConsulteArchive()
        Dim frm As Form

        ' DoEvents processes pending messages, such as the repaint left by the dismissed
        ' confirmation box, before the blocking reconnection starts.
        Application.DoEvents()

        Cursor.Current = Curseur(Curseurs.Sablier)
        ' If the reconnection fails, nothing has changed yet: the error is shown and the current
        ' session stays as it was.
        If Not InitConnexionBDD(IpBDD, PortBDD, True, CStr(cboAnneeArchive.Value), True) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        User_Id = -1
        InitEtab()
        InitGlobalDroit()
        InitAppli()
        fMain.InitMenu()
        fMain.Text = fMain.Text & "        !!! ARCHIVES " & cboAnneeArchive.Text & " !!!"

        For Each frm In fMain.MdiChildren
            frm.Close()
            frm.Dispose()
        Next

        Cursor.Current = Curseur(Curseurs.Normal)
        Me.DialogResult = Windows.Forms.DialogResult.Abort
        Me.Close()

    End Sub

    ''' <summary>
    ''' Deletes every row on the chosen side of dtReference across the dated tables, in whatever
    ''' base the shared connection points to. It then removes Jets and, for the copy only, clears
    ''' burn and purge dates. At the first failing statement it shows the error and returns False,
    ''' leaving the rollback to the caller's transaction. Journal lines are deleted before the three
    ''' Corriger__ steps run, and each Jet's own journal lines are deleted before the Jet row.
    ''' </summary>
    Private Function DeleteArchive(ByVal dtReference As Date, ByVal Compare As SigneCompare) As Boolean
        Dim sSql As String
        Dim ds As DataSet
        ' s is the comparison plus the date literal, appended after each column name.
        ' ToShortDateString keeps only the date, so the boundary is midnight of that day. With
        ' Inferieur and a reference of 1 September, a passage at 31 August 23:59 is deleted and
        ' one at 1 September 00:00 is kept.
        Dim s As String = IIf(Compare = SigneCompare.Superieur, " >= ", " < ")
        s = s & ToDateBDD(dtReference.ToShortDateString)

        ' Starts at False so every Exit Function below reports failure.
        DeleteArchive = False

        '/**********************************************************************************************
        '*** Suppression des passages
        '/**********************************************************************************************
        sSql = " DELETE "
        sSql = sSql & " FROM ACC_Passage "
        sSql = sSql & " WHERE Passage_Date_Heure " & s
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des sondages
        '/**********************************************************************************************
        sSql = " DELETE "
        sSql = sSql & " FROM SND_Sondage "
        ' For records with a start and an end, the copy tests the start and the live base tests
        ' the end, so a record that spans the boundary stays in both. Take a survey from 15 August
        ' to 15 September with a reference of 1 September. It did not start on or after the 1st,
        ' so it is kept in the copy; it did not end before the 1st, so it is kept in the live
        ' base.
        If Compare = SigneCompare.Inferieur Then
            sSql = sSql & " WHERE Sondage_DateFin " & s
        Else
            sSql = sSql & " WHERE Sondage_DateDebut " & s
        End If
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des réservations
        '/**********************************************************************************************
        sSql = " DELETE "
        sSql = sSql & " FROM RSV_Passage "
        sSql = sSql & " WHERE Passage_Reserv_Pour " & s
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des retards
        '/**********************************************************************************************
        sSql = " DELETE "
        ' A late record matches when either of its two dates is on the chosen side. Under SQL
        ' rules a comparison with a null Retard_Acquitte is never true, so a record with no
        ' acquittal date is judged on Retard_Date_Heure alone.
        sSql = sSql & " FROM RTD_Retard "
        sSql = sSql & " WHERE Retard_Date_Heure " & s
        sSql = sSql & "   OR Retard_Acquitte " & s
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des TSF_EventFiche
        '/**********************************************************************************************
        sSql = " DELETE "
        sSql = sSql & " FROM TSF_EventFiche"
        sSql = sSql & " WHERE EventFiche_Date_Heure " & s
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des TSF_EventSoft
        '/**********************************************************************************************
        sSql = " DELETE "
        sSql = sSql & " FROM TSF_EventSoft"
        sSql = sSql & " WHERE EventSoft_Date_Heure " & s
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des TSF_Opposition
        '/**********************************************************************************************
        sSql = " DELETE "
        sSql = sSql & " FROM TSF_Opposition"
        sSql = sSql & " WHERE Opposition_Debut " & s
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des TSF_Quota non liés aux carte
        '/**********************************************************************************************
        sSql = " DELETE "
        sSql = sSql & " FROM TSF_Quota "
        ' Same start/end split as for surveys. The Jet_Id IS NULL condition leaves quotas attached
        ' to a Jet untouched here.
        If Compare = SigneCompare.Inferieur Then
            sSql = sSql & " WHERE Quota_Fin " & s
        Else
            sSql = sSql & " WHERE Quota_Debut " & s
        End If
        sSql = sSql & " AND Jet_Id IS NULL "
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des TSF_PlanningPresence
        '/**********************************************************************************************
        sSql = " DELETE "
        sSql = sSql & " FROM TSF_PlanningPresence "
        sSql = sSql & " WHERE PlanningPresence_Date " & s
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des TSF_Automatic
        '/**********************************************************************************************
        sSql = " DELETE "
        sSql = sSql & " FROM TSF_Automatic "
        sSql = sSql & " WHERE Automatic_Debut " & s
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des TSF_CarteRemplace
        '/**********************************************************************************************
        sSql = " DELETE "
        sSql = sSql & " FROM TSF_CarteRemplace "
        ' Replacement cards follow the same rule: the end date is tested on the live base and the
        ' start date on the copy.
        If Compare = SigneCompare.Inferieur Then
            sSql = sSql & " WHERE CarteRemplace_DateFin " & s
        Else
            sSql = sSql & " WHERE CarteRemplace_DateDebut " & s
        End If
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des TSF_Vacances 
        '/**********************************************************************************************
        sSql = " DELETE "
        sSql = sSql & " FROM TSF_Vacances "
        sSql = sSql & " WHERE Vacances_Debut " & s
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des AID_HoteAide 
        '/**********************************************************************************************
        sSql = " DELETE "
        sSql = sSql & " FROM AID_HoteAide"
        ' Help periods use the same split between HoteAide_Date_Fin and HoteAide_Date_Debut.
        If Compare = SigneCompare.Inferieur Then
            sSql = sSql & " WHERE HoteAide_Date_Fin " & s
        Else
            sSql = sSql & " WHERE HoteAide_Date_Debut " & s
        End If
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des TSC_Journal 
        '/**********************************************************************************************
        EnableTrigger("maj_solde_trigger", False)
        EnableTrigger("mettre_division_dans_journal", False)
        EnableTrigger("historiser_tarif_journal", False)

        sSql = " DELETE "
        sSql = sSql & " FROM TSC_Journal "
        sSql = sSql & " WHERE Journal_Date_Heure_Action " & s
        ' On the live base, journal lines that carry a Jet_Id are kept at this point. They are
        ' removed further down only for Jets that qualify, together with the Jet itself. On the
        ' copy, every line on or after the reference date goes, whether it has a Jet or not.
        If Compare = SigneCompare.Inferieur Then
            sSql = sSql & " AND Jet_Id IS NULL "
        End If
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        EnableTrigger("maj_solde_trigger", True)
        EnableTrigger("mettre_division_dans_journal", True)
        EnableTrigger("historiser_tarif_journal", True)

        '/**********************************************************************************************
        '*** Corriger le compte hôte - pour la compta
        '/**********************************************************************************************
        If Not Corriger__TSC_HoteCompteSolde() Then
            ' Each Corriger__ step runs on the journal as it stands after the delete. A failure
            ' shows BDD.ErrorMessage and returns False, like the deletes.
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Corriger l'historique des divisions
        '/**********************************************************************************************
        If Not Corriger__TSF_HistoDivision() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Corriger l'historique des tarifs
        '/**********************************************************************************************
        If Not Corriger__TSF_HistoTarif() Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des TSC_Facture 
        '/**********************************************************************************************
        sSql = " DELETE "
        ' Invoices and the TSC_Fqe, TSC_Be, TSC_Bfm and TSC_HoteCompte rows are each filtered on a
        ' single date column, with no start/end split.
        sSql = sSql & " FROM TSC_Facture "
        sSql = sSql & " WHERE Facture_Date_Heure " & s
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des TSC_Fqe 
        '/**********************************************************************************************
        sSql = " DELETE "
        sSql = sSql & " FROM TSC_Fqe "
        sSql = sSql & " WHERE Fqe_Date " & s
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des TSC_Be 
        '/**********************************************************************************************
        sSql = " DELETE "
        sSql = sSql & " FROM TSC_Be "
        sSql = sSql & " WHERE Be_Date " & s
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des TSC_Bfm 
        '/**********************************************************************************************
        sSql = " DELETE "
        sSql = sSql & " FROM TSC_Bfm "
        sSql = sSql & " WHERE Bfm_Date " & s
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des TSC_HoteCompte 
        '/**********************************************************************************************
        sSql = " DELETE "
        sSql = sSql & " FROM TSC_HoteCompte "
        sSql = sSql & " WHERE HoteCompte_Date " & s
        If Not BDD.ExecuteDelete(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        '/**********************************************************************************************
        '*** Suppression des TSF_Jet 
        '/**********************************************************************************************

        ds = New DataSet

        Dim Sql As String = ""

        ' Selects the Jets to remove. On the live base these are Jets burned before the reference
        ' date, plus Jets whose pre-reference journal lines on accounts with Compte_Cpt_Affect
        ' starting with 4 sum to zero (credit minus debit, nulls counted as 0). For example, lines
        ' of credit 20 and debit 20 give 0, so that Jet is removed; credit 20 and debit 15 leave
        ' 5, so it stays. On the copy these are Jets activated on or after the reference date.
        ' DISTINCT keeps one row per Jet.
        Sql = "  SELECT DISTINCT (JetSuppr.Jet_Id) AS Jet_Id FROM TSF_Jet JetSuppr "

        If Compare = SigneCompare.Inferieur Then

            Sql = Sql & " WHERE JetSuppr.Jet_Brule " & s

            Sql = Sql & "   OR JetSuppr.Jet_Id IN ("
            Sql = Sql & "             SELECT J.Jet_Id "
            Sql = Sql & "             FROM TSC_Journal J "
            Sql = Sql & "               INNER JOIN TSC_Compte ON TSC_Compte.Compte_Id = J.Compte_Id "
            Sql = Sql & "             WHERE J.Jet_Id IS NOT NULL "
            Sql = Sql & "               AND TSC_Compte.Compte_Cpt_Affect LIKE '4%' "
            Sql = Sql & "               AND J.Journal_Date_Heure_Action " & s
            Sql = Sql & "             GROUP BY J.Jet_Id "
            Sql = Sql & "             HAVING SUM(COALESCE(Journal_Mnt_Credit, 0) - COALESCE(Journal_Mnt_Debit, 0)) = 0 "
            Sql = Sql & " ) "

        Else
            Sql = Sql & " WHERE Jet_Active " & s
        End If
        If Not BDD.ExecuteSelect(Sql, "CJ_a_supprimer", ds, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        ' Each Jet takes two statements: its journal lines first, then the Jet row, so no journal
        ' line is left pointing at a removed Jet_Id. Jet_Id is spliced into the SQL as read from
        ' the select.
        For Each row As DataRow In ds.Tables("CJ_a_supprimer").Rows

            sSql = " DELETE "
            sSql = sSql & " FROM TSC_Journal"
            sSql = sSql & " WHERE TSC_Journal.Jet_Id = " & row("Jet_Id")
            If Not BDD.ExecuteDelete(sSql, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If

            sSql = " DELETE "
            sSql = sSql & " FROM TSF_Jet"
            sSql = sSql & " WHERE Jet_Id = " & row("Jet_Id")
            If Not BDD.ExecuteDelete(sSql, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
        Next


        '/**********************************************************************************************
        '*** Update Jet_Purge / Jet_Brule 
        '/*********************************************************************************************

        If Compare = SigneCompare.Superieur Then

            ' Runs on the copy only. A Jet activated before the reference date but burned or
            ' purged on or after it has that date cleared, so the archive shows the Jet as it
            ' stood at the end of the archived period. With a reference of 1 September, a Jet
            ' active from 10 June and burned on 5 September gets Jet_Brule Null in the copy. On
            ' the live base the burn test does not remove it, because 5 September is not before
            ' the 1st.
            sSql = "  UPDATE TSF_Jet"
            sSql = sSql & " SET "
            sSql = sSql & "   Jet_Brule = Null "
            sSql = sSql & " WHERE Jet_Active < " & ToDateBDD(dtReference.ToShortDateString)
            sSql = sSql & "   AND Jet_Brule " & s

            If Not BDD.ExecuteUpdate(sSql, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If

            sSql = "  UPDATE TSF_Jet"
            sSql = sSql & " SET "
            sSql = sSql & "   Jet_Purge = Null "
            sSql = sSql & " WHERE Jet_Active < " & ToDateBDD(dtReference.ToShortDateString)
            sSql = sSql & "   AND Jet_Purge " & s

            If Not BDD.ExecuteUpdate(sSql, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
        End If
        ' Reached only when every statement above succeeded.
        DeleteArchive = True

    End Function

    ''' <summary>
    ''' Removes hotes whose division is flagged Division_Sortante and who have no journal line after
    ''' the reference date. Their ids are collected into a comma list; their journal lines are
    ''' deleted first, then the hote rows. An empty result leaves the base unchanged and returns
    ''' True.
    ''' </summary>
    Private Function DeleteSortant(ByVal dtReference As Date) As Boolean
        Dim sSql As String
        Dim ds As DataSet
        Dim strHote_Id As String

        DeleteSortant = False

        sSql = " SELECT Hote_Id"
        sSql = sSql & "   FROM TSF_Hote"
        sSql = sSql & " INNER JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        sSql = sSql & "   WHERE Division_Sortante"
        sSql = sSql & " AND NOT EXISTS ("
        sSql = sSql & "   SELECT DISTINCT TSC_Journal.Hote_Id"
        sSql = sSql & "       FROM TSC_Journal"
        ' The test is strictly after the date literal, which is midnight of the reference day, so
        ' a line dated exactly at that midnight does not keep the hote.
        sSql = sSql & "   WHERE Journal_Date_Heure_Action > " & ToDateBDD(dtReference.ToShortDateString)
        sSql = sSql & "        AND TSF_Hote.Hote_Id = TSC_Journal.Hote_Id)"
        ds = New DataSet
        If Not BDD.ExecuteSelect(sSql, "Hote", ds, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        strHote_Id = ""
        ' Builds the IN list with commas only between ids: ids 12 and 15 give '12,15'.
        For Each row As DataRow In ds.Tables(0).Rows
            If strHote_Id <> "" Then
                strHote_Id = strHote_Id & ","
            End If
            strHote_Id = strHote_Id & row("Hote_Id").ToString()
        Next

        If Not strHote_Id.Equals(String.Empty) Then
            sSql = " DELETE "
            sSql = sSql & " FROM TSC_Journal"
            sSql = sSql & " WHERE Hote_Id In (" & strHote_Id & ");"
            If Not BDD.ExecuteDelete(sSql, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If

            sSql = " DELETE "
            sSql = sSql & "   FROM TSF_Hote"
            sSql = sSql & " WHERE Hote_Id In (" & strHote_Id & ");"
            If Not BDD.ExecuteDelete(sSql, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
        End If

        DeleteSortant = True

    End Function

    ''' <summary>
    ''' Writes the carried-over balances into the base the connection points to, which in Archivage
    ''' is the live base. Each ds2 row with a non-zero credit-minus-debit gets a fresh piece number
    ''' and two journal lines of Abs(Solde) under that piece. The pieces are also collected in
    ''' lstPieces and passed to UpdateFQE and UpdateBFM in batches.
    ''' </summary>
    Private Function InsertCompteArchive(ByVal dsArchive As DataSet, ByVal dtReference As Date) As Boolean
        Dim dsRes As DataSet = New DataSet
        InsertCompteArchive = False
        Dim dtOneSecond As Date
        Dim Solde As Integer
        Dim JournalPiece_Id, Nbre_a_inserer As Integer
        Dim drow As DataRow
        Dim lstPieces As String = ""

        '/**********************************************************************************************
        '*** Pour les CJ reporter les soldes CJ dans la base archive
        '/**********************************************************************************************

        Nbre_a_inserer = 0
        ' One second before the reference instant. A reference of 1 September 00:00:00 gives 31
        ' August 23:59:59, so the new lines fall before the boundary that the live purge used.
        dtOneSecond = dtReference.AddSeconds(-1)
        For n As Integer = 0 To dsArchive.Tables(0).Rows.Count - 1

            drow = dsArchive.Tables(0).Rows(n)
            ' Solde is credit minus debit, with DBNull read as zero. Rows where the two cancel out
            ' need no carry-over and are skipped; SituationCompte's HAVING lets through groups
            ' with equal non-zero sums.
            Solde = SiDbNull(drow.Item("Credit"), RetourDbNull.Zero)
            Solde = Solde - SiDbNull(drow.Item("Debit"), RetourDbNull.Zero)

            If Solde = 0 Then
                Continue For
            End If

            ' NextValeur('Journal_Piece') gives each balance its own piece number, so its two
            ' lines share a piece and can be found together through lstPieces.
            If Not BDD.ExecuteStoredProcedure("SELECT NextValeur('Journal_Piece')", dsRes, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
            JournalPiece_Id = CInt(dsRes.Tables(0).Rows(0).Item(0))

            If lstPieces.Length > 0 Then
                lstPieces = lstPieces & ","
            End If
            lstPieces = lstPieces & JournalPiece_Id.ToString

            Nbre_a_inserer += 1

            '/**********************************************************************************************
            '*** Insérer CJ -Archive + créance (courant + archive) si existe
            '/**********************************************************************************************
            Dim Compte_Id, CompteAttente_Id, Aide_Id, AideAttente_Id, Creance_Id As Integer
            Dim Source_Id, SourceAttente_Id, TypeAvance_Id, TypeAvanceAttente_Id, tmpOld As Integer
            Dim ActeJournal As VELRELIA.Global.Acte

            ' Every *Attente_Id starts at 0 and the real ids sit in the plain slots. Each of the
            ' two lines below takes one set of slots.
            CompteAttente_Id = 0
            Compte_Id = CInt(drow.Item("Compte_Id"))
            AideAttente_Id = 0
            Aide_Id = SiDbNull(drow.Item("Aide_Id"), RetourDbNull.Zero)
            Creance_Id = IIf(IsDBNull(drow.Item("Creance_Id")), 0, drow.Item("Creance_Id"))
            SourceAttente_Id = 0
            Source_Id = IIf(IsDBNull(drow.Item("Source_Id")), 0, drow.Item("Source_Id"))
            TypeAvanceAttente_Id = 0
            TypeAvance_Id = IIf(IsDBNull(drow.Item("TypeAvance_Id")), 0, drow.Item("TypeAvance_Id"))

            ' A negative balance swaps each pair, so the real account, aide, source and advance
            ' type move to the line written first and the other line gets zeros. Example: Credit
            ' 50 and Debit 80 give Solde -30, so the real account is on the first line, with the
            ' amount in the fourth argument. With Credit 80 and Debit 50, the real account is on
            ' the second line, with the amount in the third argument.
            If Solde < 0 Then
                tmpOld = CompteAttente_Id
                CompteAttente_Id = Compte_Id
                Compte_Id = tmpOld
                tmpOld = AideAttente_Id
                AideAttente_Id = Aide_Id
                Aide_Id = tmpOld
                tmpOld = SourceAttente_Id
                SourceAttente_Id = Source_Id
                Source_Id = tmpOld
                tmpOld = TypeAvanceAttente_Id
                TypeAvanceAttente_Id = TypeAvance_Id
                TypeAvance_Id = tmpOld
            End If

            ActeJournal = VELRELIA.Global.Acte.SoldeCompte
            ' Groups flagged PaiementSepare by SituationCompte keep the PAIMENT_AVANCE_COMPTE act
            ' when they have a Source_Id; all others are written as SoldeCompte. Not applies after
            ' the = comparison, so the second test reads 'Source_Id is not DBNull'.
            If CBool(drow.Item("PaiementSepare")) AndAlso Not IsDBNull(drow.Item("Source_Id")) = True Then
                ActeJournal = VELRELIA.Global.Acte.PAIMENT_AVANCE_COMPTE
            End If

            Dim Res As Integer = 0
            Res = Journal.InsertJournal(CInt(drow.Item("Hote_Id")), JournalPiece_Id, 0, Math.Abs(Solde), drow.Item("Hote_Mode"), _
                            ActeJournal, "Archivage " & lblAnneeArchive.Text, dtOneSecond, CompteAttente_Id, , AideAttente_Id)

            ' InsertJournal returns the new line's id, and any value of 0 or less is treated as
            ' failure. That id is what InsertJournalCreance attaches the creance to.
            If Res <= 0 Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
            ' A creance link is written for each line only when the balance row had a Creance_Id.
            ' It uses the source and advance type from that line's own slot set, so after a swap
            ' one of the two links gets zeros there.
            If Creance_Id > 0 AndAlso ELRETRA.InsertJournalCreance(Res, Creance_Id, SourceAttente_Id, TypeAvanceAttente_Id) < 1 Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If

            Res = Journal.InsertJournal(CInt(drow.Item("Hote_Id")), JournalPiece_Id, Math.Abs(Solde), 0, drow.Item("Hote_Mode"), _
                            ActeJournal, "Archivage " & lblAnneeArchive.Text, dtOneSecond, Compte_Id, , Aide_Id)

            If Res <= 0 Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
            If Creance_Id > 0 AndAlso ELRETRA.InsertJournalCreance(Res, Creance_Id, Source_Id, TypeAvance_Id) < 1 Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If

            ' A batch is flushed when the counter passes 100, which keeps the IN lists in
            ' UpdateFQE and UpdateBFM bounded. With 250 non-zero balances, batches go out at 101
            ' and at 202, and the last 48 are sent after the loop. TSC_Be is not linked from this
            ' method.
            If Nbre_a_inserer > 100 Then

                If Not UpdateFQE(dsArchive.Tables("FQE"), lstPieces, dtReference) Then
                    Exit Function
                End If

                If Not UpdateBFM(dsArchive.Tables("BFM"), lstPieces, dtReference) Then
                    Exit Function
                End If

                Nbre_a_inserer = 0
                lstPieces = ""

            End If

        Next

        ' Sends the last partial batch. With no non-zero balance, neither helper is called.
        If Nbre_a_inserer > 0 Then

            If Not UpdateFQE(dsArchive.Tables("FQE"), lstPieces, dtReference) Then
                Exit Function
            End If

            If Not UpdateBFM(dsArchive.Tables("BFM"), lstPieces, dtReference) Then
                Exit Function
            End If

        End If

        InsertCompteArchive = True


    End Function

    ''' <summary>
    ''' For each row of the BE table (the highest Be_Id and Be_Num per Etab_Id, read from the copy),
    ''' makes sure a TSC_Be with that id exists in the current base. A missing one is inserted,
    ''' titled 'Archive' plus the combo text and dated the day before the reference date. Then each
    ''' TSC_JournalEncaiss row with no Be_Id is set to that id when its journal line belongs to a
    ''' listed piece and to that establishment, either through the hote or through the Jet's
    ''' distributor.
    ''' </summary>
    Private Function UpdateBE(ByVal dtBe As DataTable, ByVal lstPieces As String, ByVal dtReference As Date) As Boolean

        Dim ds As DataSet = Nothing
        Dim sSql As String

        For Each drow As DataRow In dtBe.Rows

            ds = New DataSet
            sSql = "  SELECT Be_Id "
            sSql = sSql & " FROM TSC_Be "
            sSql = sSql & " WHERE Be_Id = " & drow("Be_Id")
            If Not BDD.ExecuteSelect(sSql, "BE_EXISTANT", ds, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            ' An existing id is reused, so although this runs once per batch, each record is
            ' inserted at most once.
            If ds.Tables("BE_EXISTANT").Rows.Count = 0 Then
                sSql = " INSERT INTO TSC_Be "
                sSql = sSql & " (Be_Id, Etab_Id, Be_Num, Be_Titre, Be_Date, Be_User"
                sSql = sSql & " ) VALUES ("
                sSql = sSql & drow.Item("Be_Id") & ","
                sSql = sSql & IIf(IsDBNull(drow.Item("Etab_Id")), "Null", drow.Item("Etab_Id")) & ","
                sSql = sSql & drow.Item("Be_Num") & ","
                sSql = sSql & ToTxtBDD("Archive " & cboAnneeArchive.Text) & ","
                sSql = sSql & ToDateBDD(dtReference.AddDays(-1).ToShortDateString) & ","
                sSql = sSql & ToTxtBDD("HYPER")
                sSql = sSql & ");"
                If Not BDD.ExecuteInsert(sSql, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If
            sSql = "UPDATE TSC_JournalEncaiss"
            sSql = sSql & "   SET Be_Id = " & drow.Item("Be_Id")
            sSql = sSql & " WHERE Be_Id Is Null "
            sSql = sSql & "   AND EXISTS ("
            sSql = sSql & " SELECT 1"
            sSql = sSql & "   FROM TSC_Journal"
            sSql = sSql & "       INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
            ' A null Etab_Id turns the filter into True, which matches every establishment. Only
            ' rows whose Be_Id is still null are updated, so the first matching BE row wins. The
            ' BE query orders by Etab_Id, and PostgreSQL sorts nulls last in ascending order, so a
            ' null-establishment row only takes what the other rows left.
            sSql = sSql & "   WHERE " & IIf(IsDBNull(drow.Item("Etab_Id")), " True ", " TSF_Hote.Etab_Id = " & drow.Item("Etab_Id"))
            sSql = sSql & "       AND Journal_Piece In (" & lstPieces & ")"
            sSql = sSql & "       AND TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id"
            sSql = sSql & " UNION"
            sSql = sSql & " SELECT 1"
            sSql = sSql & "   FROM TSC_Journal"
            sSql = sSql & "       INNER JOIN TSF_Jet ON TSC_Journal.Jet_Id = TSF_Jet.Jet_Id"
            sSql = sSql & "       INNER JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id"
            sSql = sSql & "   WHERE " & IIf(IsDBNull(drow.Item("Etab_Id")), " True ", " TSF_JetDistrib.Etab_Id = " & drow.Item("Etab_Id"))
            sSql = sSql & "       AND Journal_Piece In (" & lstPieces & ")"
            sSql = sSql & "       AND TSC_Journal.Journal_Id = TSC_JournalEncaiss.Journal_Id);"
            If Not BDD.ExecuteUpdate(sSql, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Same pattern as UpdateBE, for TSC_Fqe, except the link is written on TSC_Journal itself.
    ''' Lines of the listed pieces with no Fqe_Id get the row's id when their hote or their Jet's
    ''' distributor belongs to that establishment.
    ''' </summary>
    Private Function UpdateFQE(ByVal dtFqe As DataTable, ByVal lstPieces As String, ByVal dtReference As Date) As Boolean

        Dim ds As DataSet = Nothing
        Dim sSql As String

        For Each drow As DataRow In dtFqe.Rows

            ds = New DataSet
            sSql = "  SELECT Fqe_Id "
            sSql = sSql & " FROM TSC_Fqe "
            sSql = sSql & " WHERE Fqe_Id = " & drow("Fqe_Id")
            If Not BDD.ExecuteSelect(sSql, "FQE_EXISTANT", ds, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            If ds.Tables("FQE_EXISTANT").Rows.Count = 0 Then
                sSql = " INSERT INTO TSC_Fqe "
                sSql = sSql & " (Fqe_Id, Etab_Id, Fqe_Num, Fqe_Titre, Fqe_Date, Fqe_User"
                sSql = sSql & " ) VALUES ("
                sSql = sSql & drow.Item("Fqe_Id") & ","
                sSql = sSql & IIf(IsDBNull(drow.Item("Etab_Id")), "Null", drow.Item("Etab_Id")) & ","
                sSql = sSql & drow.Item("Fqe_Num") & ","
                sSql = sSql & ToTxtBDD("Archive " & cboAnneeArchive.Text) & ","
                sSql = sSql & ToDateBDD(dtReference.AddDays(-1).ToShortDateString) & ","
                sSql = sSql & ToTxtBDD("HYPER")
                sSql = sSql & ");"
                If Not BDD.ExecuteInsert(sSql, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If
            sSql = "UPDATE TSC_Journal"
            sSql = sSql & "   SET Fqe_Id = " & drow.Item("Fqe_Id")
            sSql = sSql & " WHERE Fqe_Id Is Null "
            sSql = sSql & "   AND Journal_Piece In (" & lstPieces & ")"
            sSql = sSql & "   AND EXISTS ("
            sSql = sSql & " SELECT 1 "
            sSql = sSql & "   FROM TSF_Hote"
            ' A null Etab_Id again means any establishment. The FQE query is also ordered by
            ' Etab_Id, so such a row is processed after the others.
            sSql = sSql & "       WHERE " & IIf(IsDBNull(drow.Item("Etab_Id")), " True ", " TSF_Hote.Etab_Id = " & drow.Item("Etab_Id"))
            sSql = sSql & "   AND Hote_Id = TSC_Journal.Hote_Id "
            sSql = sSql & " UNION "
            sSql = sSql & " SELECT 1 "
            sSql = sSql & "   FROM TSF_Jet"
            sSql = sSql & "   INNER JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id "
            sSql = sSql & "       WHERE " & IIf(IsDBNull(drow.Item("Etab_Id")), " True ", " TSF_JetDistrib.Etab_Id = " & drow.Item("Etab_Id"))
            sSql = sSql & "   AND Jet_Id = TSC_Journal.Jet_Id );"
            If Not BDD.ExecuteUpdate(sSql, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Same pattern for TSC_Bfm. Here Etab_Id is spliced in as a plain value in the insert and in
    ''' both establishment filters, with no True fallback. The BFM query has no ORDER BY, so rows
    ''' arrive in whatever order PostgreSQL returns.
    ''' </summary>
    Private Function UpdateBFM(ByVal dtBfm As DataTable, ByVal lstPieces As String, ByVal dtReference As Date) As Boolean

        Dim ds As DataSet = Nothing
        Dim sSql As String

        For Each drow As DataRow In dtBfm.Rows

            ds = New DataSet
            sSql = "  SELECT Bfm_Id "
            sSql = sSql & " FROM TSC_Bfm "
            sSql = sSql & " WHERE Bfm_Id = " & drow("Bfm_Id")
            If Not BDD.ExecuteSelect(sSql, "BFM_EXISTANT", ds, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            If ds.Tables("BFM_EXISTANT").Rows.Count = 0 Then
                sSql = " INSERT INTO TSC_Bfm "
                sSql = sSql & " (Bfm_Id, Etab_Id, Bfm_Num, Bfm_Titre, Bfm_Date, Bfm_User"
                sSql = sSql & " ) VALUES ("
                sSql = sSql & drow.Item("Bfm_Id") & ","
                sSql = sSql & drow.Item("Etab_Id") & ","
                sSql = sSql & drow.Item("Bfm_Num") & ","
                sSql = sSql & ToTxtBDD("Archive " & cboAnneeArchive.Text) & ","
                sSql = sSql & ToDateBDD(dtReference.AddDays(-1).ToShortDateString) & ","
                sSql = sSql & ToTxtBDD("HYPER")
                sSql = sSql & ");"
                If Not BDD.ExecuteInsert(sSql, False) Then
                    MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If
            sSql = "UPDATE TSC_Journal"
            sSql = sSql & "   SET Bfm_Id = " & drow.Item("Bfm_Id")
            sSql = sSql & " WHERE Bfm_Id Is Null "
            sSql = sSql & "   AND Journal_Piece In (" & lstPieces & ")"
            sSql = sSql & "   AND EXISTS ("
            sSql = sSql & " SELECT 1 "
            sSql = sSql & "   FROM TSF_Hote"
            sSql = sSql & "       WHERE Etab_id = " & drow.Item("Etab_Id")
            sSql = sSql & "   AND Hote_Id = TSC_Journal.Hote_Id "
            sSql = sSql & " UNION "
            sSql = sSql & " SELECT 1 "
            sSql = sSql & "   FROM TSF_Jet"
            sSql = sSql & "   INNER JOIN TSF_JetDistrib ON TSF_JetDistrib.JetDistrib_Id = TSF_Jet.JetDistrib_Id "
            sSql = sSql & "       WHERE TSF_JetDistrib.Etab_id = " & drow.Item("Etab_Id")
            sSql = sSql & "   AND Jet_Id = TSC_Journal.Jet_Id );"
            If Not BDD.ExecuteUpdate(sSql, False) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Runs on the live base after the purge and after InsertCompteArchive. Collects, in ascending
    ''' order, the distinct pieces of journal lines that still carry a Jet_Id and are dated before
    ''' the reference date. It hands them to UpdateBE, UpdateFQE and UpdateBFM so those lines get
    ''' linked to the archived records. Returns False as soon as a helper fails; the helpers show
    ''' their own error.
    ''' </summary>
    Private Function UpdateComptaCJ(ByVal dsArchive As DataSet, ByVal dtReference As Date) As Boolean
        Dim sSql, lstPieces As String
        Dim ds As DataSet = New DataSet
        Dim nBoucle As Integer

        UpdateComptaCJ = False

        '/**********************************************************************************************
        '*** Lier les comptes d'attente avec la base archive
        '/**********************************************************************************************

        sSql = "  SELECT DISTINCT Journal_Piece "
        sSql = sSql & " FROM TSC_Journal "
        sSql = sSql & " WHERE Jet_Id IS NOT NULL "
        sSql = sSql & "   AND Journal_Date_Heure_Action < " & ToDateBDD(dtReference)
        sSql = sSql & " ORDER BY Journal_Piece "
        If Not BDD.ExecuteSelect(sSql, "Pieces_CJ", ds, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If
        lstPieces = ""
        nBoucle = 0
        For Each row As DataRow In ds.Tables("Pieces_CJ").Rows
            If lstPieces.Length > 0 Then
                lstPieces = lstPieces & ","
            End If
            lstPieces = lstPieces & row("Journal_Piece").ToString
            nBoucle = nBoucle + 1

            ' Same batching as InsertCompteArchive: a batch is sent each time the counter passes
            ' 100, and the remainder is sent after the loop. When no piece is found, none of the
            ' helpers is called.
            If nBoucle > 100 Then

                If Not UpdateBE(dsArchive.Tables("BE"), lstPieces, dtReference) Then
                    Exit Function
                End If

                If Not UpdateFQE(dsArchive.Tables("FQE"), lstPieces, dtReference) Then
                    Exit Function
                End If

                If Not UpdateBFM(dsArchive.Tables("BFM"), lstPieces, dtReference) Then
                    Exit Function
                End If

                nBoucle = 0
                lstPieces = ""

            End If

        Next

        If nBoucle > 0 Then

            If Not UpdateBE(dsArchive.Tables("BE"), lstPieces, dtReference) Then
                Exit Function
            End If

            If Not UpdateFQE(dsArchive.Tables("FQE"), lstPieces, dtReference) Then
                Exit Function
            End If

            If Not UpdateBFM(dsArchive.Tables("BFM"), lstPieces, dtReference) Then
                Exit Function
            End If

            nBoucle = 0
            lstPieces = ""

        End If

        UpdateComptaCJ = True

    End Function

    ''' <summary>
    ''' Creates a group and a user, both with Id -1 and named Archive, in the base the connection
    ''' points to (the copy, in Archivage), and links them. It then gives the group one
    ''' TSF_DroitGroupe row for each value of the Droit enum. All the rights rows go in one
    ''' multi-statement command, so they succeed or fail together.
    ''' </summary>
    Private Function InsertGroupeUser() As Boolean
        Dim dsRes As DataSet = New DataSet
        Dim dsDroitEtab As DataSet
        Dim sSql As String
        Dim unDroit As Droit
        Dim groupeParticularite As String
        Dim typeAccesDroit As TypeAcces

        InsertGroupeUser = False

        dsDroitEtab = New DataSet
        sSql = "INSERT INTO TSF_GroupeUser "
        sSql = sSql & " (GroupeUser_Id, GroupeUser_Lib "
        sSql = sSql & " ) VALUES ("
        ' -1 is concatenated as text, giving '-1' in the SQL. User -1 is the User_Id that
        ' ConsulteArchive assigns when it opens an archive.
        sSql = sSql & -1 & ", "
        sSql = sSql & "'Archive' "
        sSql = sSql & ");" & vbCrLf
        sSql = sSql & "INSERT INTO TSF_User "
        sSql = sSql & "(User_Id, User_Nom, User_Pwd) "
        sSql = sSql & "VALUES ("
        sSql = sSql & -1 & ","
        sSql = sSql & "'Archive', "
        sSql = sSql & "'" & "Archive" & "'"
        sSql = sSql & ");" & vbCrLf

        sSql = sSql & " INSERT INTO TSF_UsersInGroupe "
        sSql = sSql & " (User_Id, GroupeUser_Id) "
        sSql = sSql & " VALUES ("
        sSql = sSql & -1 & ", "
        sSql = sSql & -1 & ");"
        If Not BDD.ExecuteCommand(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        '/********************************************************************************
        '*** Insertion des droits
        '/*******************************************************************************
        sSql = "SELECT * "
        sSql = sSql & " FROM TSF_DroitGroupe "
        ' Reads group 1's rows for the two tab-presence rights so their particularite values can
        ' be copied. Group 1 must hold both rights: Select(...)(0) on an empty result throws, and
        ' nothing here catches that exception.
        sSql = sSql & " WHERE GroupeUser_Id = " & 1
        sSql = sSql & " AND DroitGroupe_Droit_Soft IN (" & Droit.ONGLET_ACCEUIL_PRESENTE & "," & Droit.ONGLET_COMPTA_PRESENTE & ")"
        If Not BDD.ExecuteSelect(sSql, "DroitEtab", dsDroitEtab, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If

        sSql = ""
        ' [Enum].GetValues walks every Droit value, so any value added to the enum automatically
        ' gets a row, as ToutSeul unless it is listed below.
        For Each unDroit In [Enum].GetValues(GetType(Droit))
            groupeParticularite = ""
            Select Case unDroit
                ' Rights in this first list get TypeAcces.Filles. The creance and automatic
                ' balance rights get Aucun. The two tab rights copy group 1's particularite with
                ' ToutSeul. Every other right is ToutSeul with an empty particularite.
                Case Droit.LANCER_CALCUL_SOLDE, Droit.VOIR_JOURNAL_LISTE_ECRITURE, Droit.PASSER_EXAMEN_MEDICAL, Droit.AVIS_NECESSAIRE_POUR_PERMETTRE_AU_MEDECIN_DE_QUITTER_L_ETABLISSEMENT, Droit.ROLE_MEDECIN__FAIT_SIGNER_SANS_LES_DROITS_D_UTILISATEURS, Droit.CLOTURE_JET, Droit.MODIFICATION_CHAMP_NON_AUTORISEE, Droit.ENTRER_EN_MODE_MODIFICATION, Droit.EMPLOYE_MODIFICATION_SECONDAIRE_PENDANT_PRESENCE, Droit.PROPOSER_SUPRESSION_LIGNE_RETARD, Droit.ENVOYER_LES_ENFANTS_ATTENDUS_POUR_REMISE_ACCOMPAGNANT, Droit.ARCHIVAGE
                    typeAccesDroit = TypeAcces.Filles
                Case Else
                    Select Case unDroit
                        Case Droit.ONGLET_COMPTA_PRESENTE
                            groupeParticularite = dsDroitEtab.Tables(0).Select("droitgroupe_droit_soft = " & Droit.ONGLET_COMPTA_PRESENTE)(0).Item("droitgroupe_particularite")
                            typeAccesDroit = TypeAcces.ToutSeul
                        Case Droit.ONGLET_ACCEUIL_PRESENTE
                            groupeParticularite = dsDroitEtab.Tables(0).Select("droitgroupe_droit_soft = " & Droit.ONGLET_ACCEUIL_PRESENTE)(0).Item("droitgroupe_particularite")
                            typeAccesDroit = TypeAcces.ToutSeul
                        Case Droit.ORGANISATION_CALCUL_AUTOMATIQUE_DU_SOLDE, Droit.CREANCE_ONZIEME_MOIS, Droit.CREANCE_CALCUL_CSG_CRDS, Droit.CREANCE_ARRONDI_NEGATIF, Droit.CREANCE_AVANCE_IMPOSITION, Droit.CREANCE_IMPOSITION_REVENUE_ANNEE_SCOLAIRE_NORMALE, Droit.CREANCE_IMPOSITION_REVENUE_ANNEE_N
                            typeAccesDroit = TypeAcces.Aucun
                        Case Else
                            typeAccesDroit = TypeAcces.ToutSeul
                    End Select
            End Select

            sSql = sSql & "INSERT INTO TSF_DroitGroupe "
            sSql = sSql & "(DroitGroupe_Id, GroupeUser_Id, DroitGroupe_Droit_Soft, DroitGroupe_Type_Acces, DroitGroupe_Particularite) "
            sSql = sSql & "VALUES ("
            ' NextId is evaluated by the database once per inserted row, so each right gets its
            ' own DroitGroupe_Id inside the single command.
            sSql = sSql & "NextId('TSF_DroitGroupe'), "
            sSql = sSql & -1 & ", "
            sSql = sSql & unDroit & ", "
            sSql = sSql & typeAccesDroit & ", "
            sSql = sSql & "'" & groupeParticularite & "'"
            sSql = sSql & ");" & vbCrLf
        Next

        If Not BDD.ExecuteCommand(sSql, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End If


        InsertGroupeUser = True

    End Function


    ''' <summary>
    ''' Shows only Lib_Archive, as wide as the combo, and hides the database name. ValueMember makes
    ''' Value return DBName_Archive, the name ConsulteArchive connects to and SaveArchive backs up,
    ''' while Text shows the short label.
    ''' </summary>
    Private Sub ModifComboArchive()
        Dim b As Infragistics.Win.UltraWinGrid.UltraGridBand = Me.cboAnneeArchive.DisplayLayout.Bands(0)

        b.Columns("Lib_Archive").Width = cboAnneeArchive.Width
        b.Columns("DBName_Archive").Hidden = True
        b.ColHeadersVisible = False
        cboAnneeArchive.ValueMember = "DBName_Archive"
        cboAnneeArchive.DisplayMember = "Lib_Archive"
    End Sub

    Private Sub SelectListeAnneeArchive()
        ' GetAnneeArchivable supplies the year to archive. ModeControl then turns an empty result
        ' into 'Aucune' and disables archiving.
        lblAnneeArchive.Text = VELRELIA.Global.Data.GetAnneeArchivable()
        ModeControl(True)
    End Sub

    Private Sub SelectListeArchive()
        Dim sSql As String
        Dim ds As DataSet = New DataSet
        Dim drow, newRow As DataRow

        ' Lists archive databases from pg_database; ILIKE makes 'Archive%' match whatever the
        ' case. Lib_Archive is declared in the query as an empty VarChar(10), so the DataTable
        ' already has that column to fill.
        sSql = " SELECT datname As DBName_Archive, ''::VarChar(10) As Lib_Archive"
        sSql = sSql & "   FROM pg_database"
        sSql = sSql & " WHERE datname ILIKE 'Archive%'"
        If Not BDD.ExecuteSelect(sSql, "Archive", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If ds.Tables(0).Rows.Count > 0 Then
            For Each drow In ds.Tables(0).Rows
                ' The label is the last 9 characters of the database name, so Archive_2019/2020
                ' would show 2019/2020.
                drow("Lib_Archive") = Microsoft.VisualBasic.Right(drow("DBName_Archive").ToString, 9)
            Next
        Else
            ' When no archive exists, one placeholder row is added with label 'Aucune' and an
            ' empty database name. The combo then has a row to select, and ModeControl sees an
            ' empty Value and disables consult and save.
            newRow = ds.Tables(0).NewRow
            newRow("Lib_Archive") = "Aucune"
            newRow("DBName_Archive") = ""
            ds.Tables(0).Rows.Add(newRow)
        End If

        cboAnneeArchive.DataSource = ds.Tables(0)
        ' The first row is selected. With no ORDER BY, which archive comes first is left to
        ' PostgreSQL.
        cboAnneeArchive.SelectedRow = cboAnneeArchive.Rows(0)
        ModifComboArchive()
        ModeControl(True)

    End Sub

    ''' <summary>
    ''' Builds the dataset the later steps share. Table SituationCompte holds debit and credit sums
    ''' per hote, account, aide, creance, source, advance type and PaiementSepare flag. Tables BE,
    ''' FQE and BFM each hold the highest id and number per establishment. The helpers read these
    ''' tables by name. Returns Nothing at the first failing query.
    ''' </summary>
    Private Function SituationCompte() As DataSet
        Dim sSql As String
        Dim ds As DataSet = New DataSet

        '/**********************************************************************************************
        '*** Situation des comptes : solde débit & Crédit pour année archive
        '/**********************************************************************************************
        sSql = "SELECT TSC_Journal.Hote_Id, TSF_Hote.Hote_Mode, TSC_Compte.Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Lib, "
        sSql = sSql & "   SUM(COALESCE(Journal_Mnt_Debit,0)) AS Debit, SUM(COALESCE(Journal_Mnt_Credit,0)) AS Credit, "
        sSql = sSql & "   Aide_Id, "
        ' (Journal_Acte = PAIMENT_AVANCE_COMPTE) is a boolean computed for each line and is part
        ' of the GROUP BY. Advance-payment lines and other lines of the same account therefore
        ' give separate rows.
        sSql = sSql & "   Creance_Id, Source_Id, TypeAvance_Id, (Journal_Acte = " & VELRELIA.Global.Acte.PAIMENT_AVANCE_COMPTE & ") as PaiementSepare "
        sSql = sSql & " FROM TSC_Journal "
        sSql = sSql & "   INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        sSql = sSql & "   INNER JOIN TSC_Compte ON TSC_Journal.Compte_Id = TSC_Compte.Compte_Id "
        ' The LEFT JOIN keeps lines that have no TSC_JournalCreance row; their creance-side
        ' columns come back null, and InsertCompteArchive reads them as 0.
        sSql = sSql & "   LEFT JOIN TSC_JournalCreance ON TSC_JournalCreance.Journal_Id = TSC_Journal.Journal_Id "
        sSql = sSql & " GROUP BY TSC_Journal.Hote_Id, Hote_Mode, TSC_Compte.Compte_Id, Compte_Cpt_Affect, Compte_Lib, "
        sSql = sSql & "   Aide_Id, "
        sSql = sSql & "   Creance_Id, Source_Id, TypeAvance_Id, (Journal_Acte = " & VELRELIA.Global.Acte.PAIMENT_AVANCE_COMPTE & ") "
        ' Groups whose debit and credit sums are both zero are dropped. A group with equal
        ' non-zero sums is kept here and skipped later, when its balance comes out as zero.
        sSql = sSql & "    HAVING (SUM(COALESCE(Journal_Mnt_Debit,0)) <> 0)"
        sSql = sSql & "        OR (SUM(COALESCE(Journal_Mnt_Credit,0)) <> 0)"
        sSql = sSql & "   ORDER BY TSC_Journal.Hote_Id"
        If Not BDD.ExecuteSelect(sSql, "SituationCompte", ds, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        '/**********************************************************************************************
        '*** Récupération des BE à archiver
        '/**********************************************************************************************
        sSql = "SELECT MAX(Be_Id) As Be_Id, Etab_Id, MAX(Be_Num) As Be_Num"
        sSql = sSql & " FROM TSC_Be"
        sSql = sSql & " GROUP BY Etab_Id"
        sSql = sSql & " ORDER BY Etab_Id"
        If Not BDD.ExecuteSelect(sSql, "BE", ds, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        '/**********************************************************************************************
        '*** Récupération des FQE à archiver
        '/**********************************************************************************************
        sSql = "SELECT MAX(FQE_Id) As Fqe_Id, Etab_Id, MAX(Fqe_Num) As Fqe_Num"
        sSql = sSql & " FROM TSC_Fqe"
        sSql = sSql & " GROUP BY Etab_Id"
        sSql = sSql & " ORDER BY Etab_Id"
        If Not BDD.ExecuteSelect(sSql, "FQE", ds, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        '/**********************************************************************************************
        '*** Récupération des BFM à archiver
        '/**********************************************************************************************
        sSql = "SELECT Max(Bfm_Id) As Bfm_Id, Etab_Id, MAX(Bfm_Num) As Bfm_Num"
        sSql = sSql & " FROM TSC_Bfm"
        sSql = sSql & " GROUP BY Etab_Id"
        If Not BDD.ExecuteSelect(sSql, "BFM", ds, False) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Return ds

    End Function

    ''' <summary>
    ''' Runs on frmTS's worker thread. It starts SauveTS.exe from the application's BIN folder with
    ''' host, port, user postgres, the output file and the combo's database, and blocks until the
    ''' tool exits. StopAnnulation is called before the start. StopTraitement in Finally ends the
    ''' run even when the process cannot be started.
    ''' </summary>
    Private Sub SaveArchive()
        Dim sParams As String

        Cursor.Current = Curseur(Curseurs.Sablier)

        sParams = String.Empty

        ' The file path is wrapped in double quotes so a path containing spaces stays a single
        ' argument. The database name is appended without quotes.
        sParams = "-save -h " & IpBDD & " -p " & PortBDD & " -u postgres -f " & """" & fileName & """" & " -d " & cboAnneeArchive.Value

        frmTS.StopAnnulation()

        Try
            Dim proc As Process = Process.Start(AppDir & "\BIN\SauveTS.exe", sParams)
            ' Only a failure to start the tool reaches the Catch; the tool's exit code is not
            ' read.
            proc.WaitForExit()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            Cursor.Current = Curseur(Curseurs.Normal)
            frmTS.StopTraitement()

        End Try

    End Sub


    ''' <summary>
    ''' Makes sure no session remains on the live base. The name is read first, then the shared
    ''' connection moves to template1 so this application's own session is not counted. If any
    ''' session is found, the server is restarted and the sessions are counted again. A non-zero
    ''' recount raises an exception with the number, for example '2 utilisateurs sont connectés à la
    ''' base.' Every exception is rethrown as a new Exception that carries only the message.
    ''' </summary>
    Private Sub VerifUsersConnect()
        Dim NbUsers As Integer
        Dim Serveur As String = String.Empty
        Dim ds As New DataSet

        Try
            Dim sDbName As String = GetDBName()
            InitConnexionBDD(IpBDD, PortBDD, False, "template1", False)

            If GetUsersConnect(sDbName) > 0 Then
                'Restart serveur
                RestartServeur()

                'Recompte les postes encore connectés
                NbUsers = GetUsersConnect(sDbName)

                If NbUsers > 0 Then
                    Throw New Exception("Restauration impossible :" & vbCrLf & _
                                              NbUsers & IIf(NbUsers = 1, " utilisateur est connecté à la base.", " utilisateurs sont connectés à la base."))
                End If
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Counts the pg_stat_activity rows for the named database, which are its open sessions. The
    ''' connection is pointed at template1 on each call, so the count still works after
    ''' RestartServeur has dropped the previous session. A failed select throws instead of returning
    ''' a count.
    ''' </summary>
    Private Function GetUsersConnect(ByVal DBName As String) As Integer
        Dim sSql As String
        Dim ds As New DataSet

        sSql = "SELECT COUNT(*) "
        sSql = sSql & "FROM pg_stat_activity "
        sSql = sSql & "WHERE datname = " & ToTxtBDD(DBName)

        InitConnexionBDD(IpBDD, PortBDD, False, "template1", False)
        If Not BDD.ExecuteSelect(sSql, "DataBase", ds) Then
            Throw New Exception("Restauration impossible :" & vbCrLf & _
                                      "Vérifié l'état du serveur.")
        End If

        Return CInt(ds.Tables("DataBase").Rows(0).Item(0))
    End Function

    ''' <summary>
    ''' Resolves the computer name from IpBDD and asks the remote client on that computer to restart
    ''' the database server. It then waits up to 15 seconds for the server to accept connections; a
    ''' timeout throws with the computer name.
    ''' </summary>
    Private Sub RestartServeur()
        Try
            Dim Serveur As String = ""

            Serveur = GetComputerName(IpBDD)

            sendMsg.NomPcDistant = Serveur
            sendMsg.RestartServeurBDD()

            If Not AttenteServeur() Then
                Throw New Exception("Le serveur de base de données n'a pu redémarrer (PC : " & Serveur & ")")
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread once per second while
    ''' AttenteServeur waits. The first successful IsConnectable probe stops the timer.
    ''' </summary>
    Private Sub tmrRestartServeur_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles tmrRestartServeur.Elapsed
        If BDD.IsConnectable() Then
            tmrRestartServeur.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Starts the probe timer and loops until the timer stops or a 15-second deadline, held in
    ''' ticks, passes. Enabled turning False means the Elapsed handler saw the server answer, so a
    ''' probe that succeeds at the third second returns True after about three seconds. On timeout
    ''' the timer is stopped so it does not keep probing, and False is returned.
    ''' </summary>
    Private Function AttenteServeur() As Boolean
        Dim Timeout As Long

        tmrRestartServeur.Interval = 1000
        tmrRestartServeur.Start()

        'On se donne x secondes
        Timeout = Date.Now.AddSeconds(15).Ticks

        'Tant que pas Timeout
        While Date.Now.Ticks < Timeout
            If Not tmrRestartServeur.Enabled Then
                Return True
            End If
        End While

        tmrRestartServeur.Stop()
        Return False

    End Function

End Class
