' Runs a dialog that moves lists of hosts between the database, local .pda files, a grid, and a
' handheld device: either a Windows Mobile unit reached through CEDevice or an Android tablet
' reached through TabletteAndroid. A timer polls for the device, and the colour of the state label
' stores the last known state, red or green, so the connect and disconnect routines run once per
' change. Every list that reaches the grid passes through SelectListeHotes as an XML file with a
' Hote table. AjoutColonnesTemporaires then adds the editable select and passage-count columns,
' derived from the ';'-separated serial-number fields. Those helper columns are stripped again
' before a list is written to disk or sent to a device, and photos travel in a separate step
' through a Temp cache that also records which ones were already sent. Most device and file
' operations stop the timer first and restart it in a Finally block, so polling never overlaps
' them.
Imports VELRELIA.Environnement
Imports VELRELIA.Graphisme
Imports VELRELIA.Validation
Imports VELRELIA.Global
Imports VELRELIA.Database.DBUtil
Imports VELRELIA.Passe
Imports VELRELIA.IO
Imports VELRELIA.PDA
Imports VELRELIA.Divers
Imports VELRELIA.Edition
Imports VELRELIA.TabletteMTP

Public Class frmPDA
    Inherits VELRELIA.Forms.PopupTS
    ''' <summary>
    ''' Supplies the grid column captions, looked up in ModifGridHote by the key formed from the
    ''' form name, a dot and the column key.
    ''' </summary>
    Dim rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSGlobal", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Path of the list last loaded into the grid, or of device data with pending entries that the
    ''' user chose to insert; cmdInsertPassages hands it to the entry form.
    ''' </summary>
    Dim _FilePDA As String
    ''' <summary>
    ''' Set by the polling tick to the first tablet recognised as a device of the application, and
    ''' reset to Nothing when none is found; the Android fetch, send and photo routines all use this
    ''' instance.
    ''' </summary>
    Dim tabletteAndroidConnectee As TabletteAndroid = Nothing

    Dim _Etab_Id As Integer
    Public Property Etab_Id() As Integer
        Get
            Return Me._Etab_Id
        End Get
        Set(ByVal Value As Integer)
            Me._Etab_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' Stops polling so no tick fires while the form closes, then stores the Android or Windows
    ''' Mobile choice so that frmPDA_Load restores it next time.
    ''' </summary>
    Private Sub frmPDA_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        tmrScrutPDA.Stop()
        [Global].Variables.ConfigTS.Value("bUseAndroid") = chkUseAndroid.Checked
        [Global].Variables.ConfigTS.Save()
    End Sub

    Private Sub frmPDA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Points the host filter at its stored settings file in the filter folder before any list
        ' is generated.
        filterHote.Fichier = [Global].Variables.FilterDir & "\" & 17
        ' Defaults to False, so without a stored preference the Windows Mobile path is used.
        chkUseAndroid.Checked = [Global].Variables.ConfigTS.Value("bUseAndroid", False)
        tmrScrutPDA.Start()
    End Sub
    
    ''' <summary>
    ''' Polls for a device once per tick. The timer is stopped on entry and restarted in Finally, so
    ''' a slow device query, or a dialog raised by a connection routine, cannot let ticks pile up.
    ''' Any exception is swallowed, so an unreachable device leaves the display as it was until the
    ''' next tick.
    ''' </summary>
    Private Sub tmrScrutPDA_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrScrutPDA.Tick
        Try
            tmrScrutPDA.Stop()
            If chkUseAndroid.Checked Then
                ' ANDROID
                Dim bAppareilDetecte As Boolean = False

                ' The first device for which IsAppareilVELRELIA is true becomes the connected
                ' tablet, and later ones are ignored.
                Dim listeTablettes As ArrayList = TabletteAndroid.InitialiserListeTablettes()
                For Each tablette As String In listeTablettes
                    Dim oTablette As TabletteAndroid
                    oTablette = New TabletteAndroid(tablette)
                    If oTablette.IsAppareilVELRELIA Then
                        txtAndroidNom.Text = tablette
                        bAppareilDetecte = True
                        txtAndroidEtat.Text = "CONNECTÉ"
                        tabletteAndroidConnectee = oTablette
                        Exit For
                    End If
                Next
                ' Clears the tablet reference when none was found; otherwise a tablet that
                ' disappeared would stay referenced from an earlier tick.
                If Not bAppareilDetecte Then
                    tabletteAndroidConnectee = Nothing
                End If
                If Not tabletteAndroidConnectee Is Nothing Then
                    ' Red means the last known state was disconnected, so ConnexionAndroidDetectee
                    ' runs only on the change; it turns the label green, and later ticks with the
                    ' same tablet do nothing more.
                    If txtAndroidEtat.ForeColor = Color.Red Then
                        ConnexionAndroidDetectee()
                    End If
                Else
                    txtAndroidEtat.Text = "DÉCONNECTÉ"
                    txtAndroidNom.Text = "-"

                    ' The same edge test in reverse: only a previously connected state triggers
                    ' the disconnect routine, which turns the label red again.
                    If txtAndroidEtat.ForeColor <> Color.Red Then
                        DeconnexionAndroidDetectee()
                    End If
                End If
            Else
                ' WINDOWS MOBILE
                Dim oCEDevice As CEDevice
                ' A fresh CEDevice is made on each tick and connected just long enough to fill the
                ' display fields; ConnexionDetectee then opens a connection of its own.
                oCEDevice = New CEDevice
                If oCEDevice.IsAppareilPresent Then
                    oCEDevice.Connecter()
                    If oCEDevice.IsConnecte Then
                        txtPdaEtat.Text = oCEDevice.Etat
                        txtPdaNom.Text = oCEDevice.Nom
                        txtPdaModele.Text = oCEDevice.Modele
                        txtPdaVersion.Text = oCEDevice.Version
                    End If
                    oCEDevice.Deconnecter()

                    ' Red here means the device was absent on the previous tick, so the full
                    ' connection routine runs only once per appearance.
                    If txtPdaEtat.ForeColor = Color.Red Then
                        ConnexionDetectee()
                    End If
                Else
                    txtPdaEtat.Text = "DÉCONNECTÉ"
                    txtPdaNom.Text = "-"
                    txtPdaModele.Text = "-"
                    txtPdaVersion.Text = "-"
                    txtTSMobileVersion.Text = "-"

                    If txtPdaEtat.ForeColor <> Color.Red Then
                        DeconnexionDetectee()
                    End If
                End If
            End If

        Catch ex As Exception
            ' Dispositif externe non disponible
            ' On ne fait rien
        Finally
            tmrScrutPDA.Start()
        End Try
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the user pick a saved .pda file and loads it into the grid; SelectListeHotes throws for
    ''' a file without a Hote table, and that message is shown here. Cancelling leaves through Exit
    ''' Sub, which still runs Finally and restarts the timer.
    ''' </summary>
    Private Sub cmdOuvrir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOuvrir.Click
        tmrScrutPDA.Stop()
        Threading.Thread.Sleep(500)
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try
            Dim frmSave As New OpenFileDialog
            frmSave.Title = "Choix du fichier à afficher dans le tableau"
            frmSave.Filter = "Fichiers LorbeVo version PDA (*.pda)|*.pda"
            frmSave.AddExtension = True
            frmSave.RestoreDirectory = True
            ' Nested lookups: the local exchange-folder setting, itself falling back to a fixed
            ' path, is the default for the outer setting.
            frmSave.InitialDirectory = [Global].Variables.ConfigTS.Value("sCheminReseau,", [Global].Variables.ConfigTS.Value("sCheminLocal\Echanges", "C:\VELRELIA\Echanges"))
            If frmSave.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

            Dim sPath As String = frmSave.FileName
            If sPath.Length > 0 AndAlso System.IO.File.Exists(sPath) Then
                SelectListeHotes(sPath)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            tmrScrutPDA.Start()
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Writes the grid's list back to a .pda file. A copy of the bound DataSet is taken so the
    ''' helper columns can be dropped from what is written without touching the grid.
    ''' XmlWriteMode.WriteSchema keeps the column types, so the file reloads with the same structure
    ''' through SelectListeHotes.
    ''' </summary>
    Private Sub cmdEnregistrer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEnregistrer.Click
        ' Sauvegarde des modifications dans un fichier XML
        If grdHote.Rows.Count = 0 Then
            MessageBox.Show("Le tableau est vide." & vbCrLf & "Aucune donnée à sauvegarder", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        tmrScrutPDA.Stop()
        Threading.Thread.Sleep(500)
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try
            Dim sfd As New System.Windows.Forms.SaveFileDialog()
            sfd.Title = "Chemin de sauvegarde du contenu du tableau"
            sfd.Filter = "Fichiers LorbeVo version PDA (*.pda)|*.pda"
            sfd.AddExtension = True
            sfd.RestoreDirectory = True
            sfd.InitialDirectory = [Global].Variables.ConfigTS.Value("sCheminReseau,", [Global].Variables.ConfigTS.Value("sCheminLocal\Echanges", "C:\VELRELIA\Echanges"))
            sfd.OverwritePrompt = True

            ' grdHote.Tag holds the path of the file last loaded or saved. If that file still
            ' exists, its name is proposed, along with its folder unless that folder is the
            ' application's Temp folder, where generated and fetched lists land. Otherwise a name
            ' built from PointagePda_ and the current time in yyyy-MM-dd_HHmmss form is proposed.
            If Not (grdHote.Tag() Is Nothing) AndAlso _
                        (grdHote.Tag().ToString()).Length > 0 AndAlso _
                        System.IO.File.Exists(CType(grdHote.Tag(), String)) Then
                If System.IO.Path.GetDirectoryName(CType(grdHote.Tag(), String)).ToUpper <> ([Global].Variables.AppDir & "\Temp").ToUpper Then
                    sfd.InitialDirectory = System.IO.Path.GetDirectoryName(CType(grdHote.Tag(), String))
                End If
                sfd.FileName = System.IO.Path.GetFileName(CType(grdHote.Tag(), String))
            Else
                sfd.FileName = "PointagePda_" & Format(Now, "yyyy-MM-dd_HHmmss") & ".pda"
            End If
            If sfd.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

            Dim fichier As String = sfd.FileName
            If fichier.Length > 0 Then
                Dim ds As DataSet = CType(grdHote.DataSource, DataSet).Copy()
                ' The helper columns are named in lowercase because AjoutColonnesTemporaires adds
                ' them that way; DataColumnCollection lookups ignore case, so the mixed-case keys
                ' used elsewhere still match.
                If ds.Tables(0).Columns.Contains("Select".ToLower) Then
                    ds.Tables(0).Columns.Remove("Select".ToLower)
                End If
                If ds.Tables(0).Columns.Contains("NbPassages".ToLower) Then
                    ds.Tables(0).Columns.Remove("NbPassages".ToLower)
                End If
                If ds.Tables(0).Columns.Contains("Hote_Photo".ToLower) Then
                    ds.Tables(0).Columns.Remove("Hote_Photo".ToLower)
                End If
                ds.WriteXml(fichier, XmlWriteMode.WriteSchema)
                ' Later saves, and saves of a selection, propose this file name.
                grdHote.Tag = fichier
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            tmrScrutPDA.Start()
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds a fresh list from the database. The query returns empty serial-number strings, so
    ''' every host starts unticked with zero passages, and deleted hosts and hosts in a leaving
    ''' division are excluded. The result is written to a timestamped Temp file and loaded through
    ''' SelectListeHotes, so the grid reads from a file here just as it does for the other sources.
    ''' </summary>
    Private Sub cmdGenererPreparation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenererPreparation.Click

        Dim fichier As String = PreparerFichierTemp("PointagePda_" & Format(Now, "yyyy-MM-dd_HHmmss") & ".pda")
        ' PreparerFichierTemp returns an empty string when the Temp folder cannot be created,
        ' after it has already shown the error.
        If fichier.Length = 0 Then Exit Sub

        tmrScrutPDA.Stop()
        Threading.Thread.Sleep(500)
        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim dsHote As New DataSet
            Dim sSQL As String
            ' The ::int8 and ::text casts fix the column types that WriteXml records in the
            ' schema, so the serial columns arrive as text and the ids as 64-bit integers.
            sSQL = "  SELECT ''::text as nbpassage_numseries "
            sSQL &= " , ''::text as select_numserie "
            sSQL &= " , hote_id::int8 as hote_id "
            sSQL &= " , hote_carte::int8 as hote_carte "
            sSQL &= " , hote_elenom "
            sSQL &= " , hote_elepre "
            sSQL &= " , division_divcod "
            sSQL &= " , regime_lib "
            sSQL &= " , hote_photo "
            sSQL &= " , hote_carte_codee::int8 as hote_carte_codee "
            sSQL &= " FROM TSF_Hote "
            sSQL &= "   LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
            sSQL &= "   LEFT JOIN TSF_Regime ON TSF_Regime.Regime_Id = TSF_Hote.Regime_Id "
            sSQL &= " WHERE TSF_Hote.Hote_Supprime = False "
            sSQL &= "   AND (TSF_Division.Division_Sortante Is Null OR TSF_Division.Division_Sortante = False) "
            ' WhereValue is appended straight after the fixed conditions, so it must begin with
            ' its own conjunction to keep the SQL valid.
            If filterHote.Checked Then
                sSQL &= filterHote.WhereValue
            End If
            ' Unless hosts without a card are wanted, both NULL and 0 card numbers are dropped.
            If Not chkInclureHoteSansCarte.Checked Then
                sSQL &= "   AND TSF_Hote.Hote_Carte IS NOT Null "
                sSQL &= "   AND TSF_Hote.Hote_Carte <> 0 "
            End If
            sSQL &= " ORDER BY Hote_Elenom, Hote_Elepre "

            ' ExecuteSelect reports failure through its return value, so a failure is turned into
            ' an exception that reaches the shared error box.
            If Not [Global].Variables.BDD.ExecuteSelect(sSQL, "Hote", dsHote) Then
                Throw New Exception([Global].Variables.BDD.ErrorMessage)
            End If

            dsHote.WriteXml(fichier, XmlWriteMode.WriteSchema)
            SelectListeHotes(fichier)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            tmrScrutPDA.Start()
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Changing the filter, or the option for hosts without a card, regenerates the list at once
    ''' through the button's click handler and replaces whatever the grid held.
    ''' </summary>
    Private Sub filterHote_SelectChanged() Handles filterHote.SelectChanged
        cmdGenererPreparation.PerformClick()
    End Sub

    Private Sub chkInclureHoteSansCarte_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkInclureHoteSansCarte.CheckedChanged
        cmdGenererPreparation.PerformClick()
    End Sub

    ''' <summary>
    ''' Switching to Windows Mobile is refused when the synchronisation tool cannot be found: a
    ''' warning suited to the OS generation is shown and the box is forced back on. That assignment
    ''' raises this handler again with Checked set to True, which only swaps the group boxes, so the
    ''' visible group always matches the final state.
    ''' </summary>
    Private Sub chkUseAndroid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseAndroid.CheckedChanged
        If Not chkUseAndroid.Checked AndAlso _
            Not IsOutilSynchronisationInstalle() Then
            ' NT with major version 6 or above gets the message for one installer, and any other
            ' platform gets the message for the other.
            If _
                System.Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso _
                System.Environment.OSVersion.Version.Major >= 6 _
            Then
                MessageBox.Show("Communication impossible avec le PDA sous Windows Mobile." & vbCrLf _
                                    & "L'outil Windows Mobile Device Center (WMDC) de Microsoft" & Chr(174) & " n'est pas installé." & vbCrLf _
                                    & vbCrLf _
                                    & "Pour l'installer, insérez votre CD-Rom LorbeVo et exécutez" & vbCrLf _
                                    & "le programme '[CD-Rom]:\PDA\Synchronisation_PDA_Vista_Setup.exe'.", _
                                    Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("Communication impossible avec le PDA sous Windows Mobile." & vbCrLf _
                                    & "L'outil ActiveSync de Microsoft" & Chr(174) & " n'est pas installé." & vbCrLf _
                                    & vbCrLf _
                                    & "Pour l'installer, insérez votre CD-Rom LorbeVo et exécutez" & vbCrLf _
                                    & "le programme '[CD-Rom]:\PDA\Synchronisation_PDA_XP_Setup.exe'.", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If

            chkUseAndroid.Checked = True
        End If

        If chkUseAndroid.Checked Then
            grpPeripherique.Visible = False
            grpPeripheriqueAndroid.Visible = True
        Else
            grpPeripherique.Visible = True
            grpPeripheriqueAndroid.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the device's database file, which has a fixed name on the device, into a timestamped
    ''' Temp file and shows it in the grid.
    ''' </summary>
    Private Sub cmdAfficherPDA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAfficherPDA.Click

        Dim fichier As String = PreparerFichierTemp("PointagePda_" & Format(Now, "yyyy-MM-dd_HHmmss") & ".pda")
        If fichier.Length = 0 Then Exit Sub
        tmrScrutPDA.Stop()
        Threading.Thread.Sleep(500)

        Dim oCEDevice As New CEDevice
        Try
            If oCEDevice.IsAppareilPresent Then
                oCEDevice.Connecter()
                If oCEDevice.IsConnecte Then

                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    Dim filePdaData As String = "bdd_ts_pda.xml"
                    ' The copy is tried only when the file exists on the device; otherwise an
                    ' error names the missing file.
                    If oCEDevice.IsFichierExistant(filePdaData) Then
                        oCEDevice.RecupererFichierDepuisPDA(fichier, filePdaData, True)
                        SelectListeHotes(fichier)
                    Else
                        MessageBox.Show("Fichier introuvable sur le PDA : " & vbCrLf & filePdaData, "Erreur de fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    MessageBox.Show("Veuillez vérifier la connexion de votre PDA à votre ordinateur", "Echec de connexion", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                oCEDevice.Deconnecter()
            Else
                MessageBox.Show("Veuillez vérifier la connexion de votre PDA à votre ordinateur", "Echec de connexion", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            tmrScrutPDA.Start()
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Android counterpart of cmdAfficherPDA, relying on the tablet chosen by the polling tick; the
    ''' button is enabled in ConnexionAndroidDetectee and disabled in DeconnexionAndroidDetectee.
    ''' </summary>
    Private Sub cmdAfficherAndroid_Click(ByVal sender As System.Object,
                                         ByVal e As System.EventArgs) _
                                         Handles cmdAfficherAndroid.Click

        Dim fichier As String = PreparerFichierTemp("PointagePda_" & Format(Now, "yyyy-MM-dd_HHmmss") & ".pda")
        If fichier.Length = 0 Then Exit Sub
        tmrScrutPDA.Stop()
        Threading.Thread.Sleep(500)

        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' This name only appears in the error text, because HasFichierBdd and
            ' RecupererFichierBdd find the file themselves.
            Dim filePdaData As String = "bdd_ts_pda.xml"
            If tabletteAndroidConnectee.HasFichierBdd() Then
                tabletteAndroidConnectee.RecupererFichierBdd(fichier)
                SelectListeHotes(fichier)
            Else
                MessageBox.Show("Fichier introuvable sur l'appareil Android : " & vbCrLf & filePdaData, "Erreur de fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            tmrScrutPDA.Start()
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the device's database with the grid's list. Holding Ctrl while clicking also clears
    ''' the local photo cache, so every photo counts as unsent and is offered again. The list goes
    ''' to the device under a fixed name, followed by an empty tag.txt, and photos are then offered
    ''' as a separate, optional step.
    ''' </summary>
    Private Sub cmdEcraserPDA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEcraserPDA.Click

        ' Nothing when no list has been loaded yet, in which case the warning below is shown.
        Dim data As DataSet = CType(grdHote.DataSource, DataSet)
        If (data Is Nothing) OrElse _
           (data.Tables("Hote").Rows.Count = 0) Then
            MessageBox.Show("Aucune donnée à envoyer", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim cleanPhotos As Boolean
        ' Read at click time, before any dialog opens, so the key state belongs to the click
        ' itself.
        cleanPhotos = (Control.ModifierKeys = Keys.Control)

        Dim fichier As String = PreparerFichierTemp("bdd_ts_pda.pda")
        If fichier.Length = 0 Then Exit Sub
        tmrScrutPDA.Stop()
        Threading.Thread.Sleep(500)

        Dim oCEDevice As New CEDevice
        Try

            If oCEDevice.IsAppareilPresent Then
                oCEDevice.Connecter()
                If oCEDevice.IsConnecte Then

                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    ' The helper columns are removed from the bound DataSet itself before it is
                    ' written, and dataSupp keeps a full copy that still holds the photo paths for
                    ' the photo step.
                    If data.Tables(0).Columns.Contains("Select".ToLower) Then
                        data.Tables(0).Columns.Remove("Select".ToLower)
                    End If
                    If data.Tables(0).Columns.Contains("NbPassages".ToLower) Then
                        data.Tables(0).Columns.Remove("NbPassages".ToLower)
                    End If
                    Dim dataSupp As DataSet = Nothing
                    If data.Tables(0).Columns.Contains("Hote_Photo".ToLower) Then
                        dataSupp = data.Copy()
                        data.Tables(0).Columns.Remove("Hote_Photo".ToLower)
                    End If
                    data.WriteXml(fichier, XmlWriteMode.WriteSchema)

                    If fichier.Length > 0 AndAlso System.IO.File.Exists(fichier) Then
                        Dim filePdaData As String = "bdd_ts_pda.xml"
                        ' Confirmation is asked only when a database already exists on the device;
                        ' any answer other than Yes leaves through Exit Sub, and its Finally still
                        ' restarts polling.
                        If oCEDevice.IsFichierExistant(filePdaData) Then
                            If MessageBox.Show("La base de données contenue dans le PDA va être entièrement écrasée." & vbCrLf _
                                               & "Toute modification effectuée sur le PDA mais non importée dans LorbeVo sera perdue." & vbCrLf _
                                               & vbCrLf _
                                               & "Voulez-vous continuer ?", Windows.Forms.Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then Exit Sub
                        End If
                        oCEDevice.EnvoyerFichierVersPDA(fichier, filePdaData, True)

                        ' An empty tag.txt is created in Temp, with FileMode.Create truncating any
                        ' existing one, and sent after the database file.
                        Dim fileTag As New System.IO.FileStream(PreparerFichierTemp("tag.txt"), System.IO.FileMode.Create)
                        fileTag.Close()
                        oCEDevice.EnvoyerFichierVersPDA(fileTag.Name, "tag.txt", True)

                        MessageBox.Show("Fichier envoyé avec succès vers le PDA", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        ' dataSupp is Nothing when the list had no photo column, so no photo step
                        ' follows.
                        If Not dataSupp Is Nothing Then
                            If cleanPhotos Then
                                SupprimerRepertoireTemp("Photos_PDA")
                            End If

                            ' Counts only photos not yet in the Temp cache; with zero, no question
                            ' is asked.
                            Dim nbPhotos As Integer = GetNbPhotosAEnvoyer(dataSupp, "Photos_PDA")
                            Dim message As String = ""
                            If nbPhotos > 0 Then
                                ' Under 100 photos a plain question is asked; from 100 on, a time
                                ' estimate at 80 photos per minute is added. Assigning the
                                ' division to an Integer rounds it, so 250 photos give 3.125,
                                ' shown as 3 minutes.
                                If nbPhotos < 100 Then
                                    message &= "Vous êtes sur le point d'envoyer " & nbPhotos & " photos vers le PDA."
                                Else
                                    Dim nbMinutes As Integer
                                    nbMinutes = nbPhotos / 80
                                    message = "ATTENTION !!!"
                                    message &= vbCrLf & vbCrLf & "Vous êtes sur le point d'envoyer " & nbPhotos & " photos vers le PDA."
                                    message &= vbCrLf & vbCrLf & "Cette opération peut durer environ " & nbMinutes & " minutes."
                                End If
                                message &= vbCrLf & vbCrLf & "Etes-vous sûr de vouloir envoyer les photos maintenant ?"
                                If MessageBox.Show(message, Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                    ' EnvoyerPhotos receives the device, the device folder name
                                    ' and the copy that holds the photo paths, packed into one
                                    ' Object array.
                                    StartTraitement(AddressOf EnvoyerPhotos, New Object() {oCEDevice, "Photos_PDA", dataSupp}, grdHote.ProgressBar)
                                    MessageBox.Show("Photos envoyées avec succès vers le PDA", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            End If
                        End If
                    Else
                        MessageBox.Show("Fichier introuvable sur votre ordinateur :" & vbCrLf & fichier, "Erreur de fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    MessageBox.Show("Veuillez vérifier la connexion de votre PDA à votre ordinateur", "Echec de connexion", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                oCEDevice.Deconnecter()
            Else
                MessageBox.Show("Veuillez vérifier la connexion de votre PDA à votre ordinateur", "Echec de connexion", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            tmrScrutPDA.Start()
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Android version of cmdEcraserPDA, with the same column stripping, confirmation and photo
    ''' step, but files go to the tablet's locations through EnvoyerFichierVersTablette. A False
    ''' result from that call ends the procedure before the success message.
    ''' </summary>
    Private Sub cmdEcraserAndroid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEcraserAndroid.Click

        Dim data As DataSet = CType(grdHote.DataSource, DataSet)
        If (data Is Nothing) OrElse _
           (data.Tables("Hote").Rows.Count = 0) Then
            MessageBox.Show("Aucune donnée à envoyer", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim cleanPhotos As Boolean
        cleanPhotos = (Control.ModifierKeys = Keys.Control)

        Dim fichier As String = PreparerFichierTemp("bdd_ts_pda.pda")
        If fichier.Length = 0 Then Exit Sub
        tmrScrutPDA.Stop()
        Threading.Thread.Sleep(500)
        Try

            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If data.Tables(0).Columns.Contains("Select".ToLower) Then
                data.Tables(0).Columns.Remove("Select".ToLower)
            End If
            If data.Tables(0).Columns.Contains("NbPassages".ToLower) Then
                data.Tables(0).Columns.Remove("NbPassages".ToLower)
            End If
            Dim dataSupp As DataSet = Nothing
            If data.Tables(0).Columns.Contains("Hote_Photo".ToLower) Then
                dataSupp = data.Copy()
                data.Tables(0).Columns.Remove("Hote_Photo".ToLower)
            End If
            data.WriteXml(fichier, XmlWriteMode.WriteSchema)

            If fichier.Length > 0 AndAlso System.IO.File.Exists(fichier) Then
                Dim fichierLocalBdd As String = "bdd_ts_pda.xml"

                If tabletteAndroidConnectee.HasFichierBdd() Then
                    If MessageBox.Show("La base de données contenue dans l'appareil Android va être entièrement écrasée." & vbCrLf _
                                       & "Toute modification effectuée sur l'appareil Android mais non importée dans LorbeVo sera perdue." & vbCrLf _
                                       & vbCrLf _
                                       & "Voulez-vous continuer ?", Windows.Forms.Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then Exit Sub
                End If


                ' The destination is chosen by the location enum rather than by a path; a False
                ' return stops before tag.txt is sent.
                If Not tabletteAndroidConnectee.EnvoyerFichierVersTablette(fichier, TabletteAndroid.EmplacementFichier.SorliensTSFiles) Then Exit Sub

                Dim fileTag As New System.IO.FileStream(PreparerFichierTemp("tag.txt"), System.IO.FileMode.Create)
                fileTag.Close()

                If Not tabletteAndroidConnectee.EnvoyerFichierVersTablette(fileTag.Name, TabletteAndroid.EmplacementFichier.SorliensTSFiles) Then Exit Sub

                MessageBox.Show("Fichier envoyé avec succès vers l'appareil Android", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                If Not dataSupp Is Nothing Then
                    If cleanPhotos Then
                        SupprimerRepertoireTemp("Photos_PDA")
                    End If

                    Dim nbPhotos As Integer = GetNbPhotosAEnvoyer(dataSupp, "Photos_PDA")
                    Dim message As String = ""
                    If nbPhotos > 0 Then
                        If nbPhotos < 100 Then
                            ' IIf adds the plural s only above one photo, so 1 gives "photo" and 2
                            ' gives "photos".
                            message &= "Vous êtes sur le point d'envoyer " & nbPhotos & " photo" & IIf(nbPhotos > 1, "s", "") & " vers l'appareil Android."
                        Else
                            Dim nbMinutes As Integer
                            nbMinutes = nbPhotos / 80
                            message = "ATTENTION !!!"
                            message &= vbCrLf & vbCrLf & "Vous êtes sur le point d'envoyer " & nbPhotos & " photos vers l'appareil Android."
                            message &= vbCrLf & vbCrLf & "Cette opération peut durer environ " & nbMinutes & " minutes."
                        End If
                        message &= vbCrLf & vbCrLf & "Etes-vous sûr de vouloir envoyer les photos maintenant ?"
                        If MessageBox.Show(message, Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            ' Nothing fills the CEDevice slot; EnvoyerPhotos reads chkUseAndroid
                            ' and uses the connected tablet instead.
                            StartTraitement(AddressOf EnvoyerPhotos, New Object() {Nothing, "Photos_PDA", dataSupp}, grdHote.ProgressBar)
                            MessageBox.Show("Photos envoyées avec succès vers l'appareil Android", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
            Else
                MessageBox.Show("Fichier introuvable sur votre ordinateur :" & vbCrLf & fichier, "Erreur de fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            tmrScrutPDA.Start()
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sends only the photos to a Windows Mobile device, using the grid's DataSet as it stands. It
    ''' needs a Hote table with rows and a photo column, which AjoutColonnesTemporaires adds to
    ''' every loaded list. The success message is skipped when EnvoyerPhotos has set
    ''' TraitementAnnule after a cancel or an error.
    ''' </summary>
    Private Sub cmdEnvoyerPhotos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEnvoyerPhotos.Click

        Dim dsHote As DataSet = CType(grdHote.DataSource, DataSet)
        If (dsHote Is Nothing) OrElse _
           (dsHote.Tables("Hote").Rows.Count = 0) OrElse _
           (dsHote.Tables("Hote").Columns.Contains("Hote_Photo") = False) Then
            MessageBox.Show("Aucune donnée à envoyer", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        tmrScrutPDA.Stop()
        Threading.Thread.Sleep(500)
        Dim oCEDevice As New CEDevice
        Try
            If oCEDevice.IsAppareilPresent Then
                oCEDevice.Connecter()
                If oCEDevice.IsConnecte Then
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    StartTraitement(AddressOf EnvoyerPhotos, New Object() {oCEDevice, "Photos_PDA", dsHote}, grdHote.ProgressBar)
                    If Not TraitementAnnule Then
                        MessageBox.Show("Photos envoyées avec succès vers le PDA", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    MessageBox.Show("Veuillez vérifier la connexion de votre PDA à votre ordinateur", "Echec de connexion", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                oCEDevice.Deconnecter()
            Else
                MessageBox.Show("Veuillez vérifier la connexion de votre PDA à votre ordinateur", "Echec de connexion", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            tmrScrutPDA.Start()
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Saves which hosts are ticked, not the list itself. The Hote_Id values of ticked rows are
    ''' joined with commas, so ticked ids 5 and 9 give "5,9", and stored through XMLEdit under the
    ''' grid's name as key. With nothing ticked, an exception sends the message to the shared error
    ''' box.
    ''' </summary>
    Private Sub cmdSauverSelection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSauverSelection.Click

        If grdHote.Rows.Count = 0 Then
            MessageBox.Show("Le tableau est vide." & vbCrLf & "Aucune sélection à sauvegarder", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        tmrScrutPDA.Stop()
        Threading.Thread.Sleep(500)
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Try
            Dim sfd As SaveFileDialog
            Dim xml As XMLEdit

            Dim listId As String = ""
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In grdHote.Rows
                If CType(row.Cells("Select").Value, Boolean) Then
                    If listId.Length > 0 Then listId &= ","
                    listId &= row.Cells("Hote_Id").Value
                End If
            Next
            If listId.Length = 0 Then Throw New Exception("Aucune sélection à sauvegarder")

            sfd = New SaveFileDialog()
            sfd.Title = "Chemin de sauvegarde de cette sélection de personnes"
            sfd.Filter = "Fichiers de sélection (*.xml)|*.xml"
            sfd.AddExtension = True
            sfd.RestoreDirectory = True
            sfd.InitialDirectory = [Global].Variables.ConfigTS.Value("sCheminReseau,", [Global].Variables.ConfigTS.Value("sCheminLocal\Echanges", "C:\VELRELIA\Echanges"))
            sfd.OverwritePrompt = True

            If Not (grdHote.Tag() Is Nothing) AndAlso _
                        (grdHote.Tag().ToString()).Length > 0 AndAlso _
                        System.IO.File.Exists(CType(grdHote.Tag(), String)) Then

                ' Proposes the name of the last loaded or saved list with its extension changed to
                ' .xml, so the selection carries that list's name.
                sfd.FileName = System.IO.Path.ChangeExtension(System.IO.Path.GetFileName(CType(grdHote.Tag(), String)), ".xml")

            Else
                sfd.FileName = "PointagePda_" & Format(Now, "yyyy-MM-dd_HHmmss") & ".xml"

            End If
            If sfd.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub

            Try
                ' Any failure to open the chosen file is reported with one generic message.
                xml = New XMLEdit(sfd.FileName)
            Catch exFichier As Exception
                Throw New Exception("Fichier inconnu")
            End Try
            xml.SetValue(grdHote.Name, CStr(listId))

            MessageBox.Show("Sauvegarde de cette sélection réalisée avec succès", Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            tmrScrutPDA.Start()
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Only users with modify rights on the portable-reader feature go on. This form closes first,
    ''' and the entry form then opens modally and receives _FilePDA.
    ''' </summary>
    Private Sub cmdInsertPassages_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInsertPassages.Click
        If Autorisation.TypeAcces(Droit.TS_Resto_LecteurPortable, True) = TypeAcces.Modif Then
            Me.Close()
            Dim frm As New TSResto.frmLecteurPortable
            frm.ShowDialog(_FilePDA)
        End If
    End Sub

    ''' <summary>
    ''' Guards against re-entry, because the handler writes cells and calls UpdateData, which can
    ''' raise CellChange again.
    ''' </summary>
    Private bCellChangeEnCours As Boolean = False
    Private Sub grdHote_CellChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CellEventArgs) Handles grdHote.CellChange
        ' Verrou permettant d'éviter la boucle infinie de déclenchements de l'événement
        If bCellChangeEnCours Then Exit Sub
        bCellChangeEnCours = True

        ' Valide l'état 'Modify' du datarow 
        grdHote.UpdateData()

        ' Ticking Select stamps a new serial number from Utils.GetNumSerie into Select_NumSerie,
        ' and unticking clears it. The serial string, not the checkbox, is what a saved file
        ' keeps, and AjoutColonnesTemporaires rebuilds the checkbox from it.
        Select Case e.Cell.Column.Key.ToLower
            Case "Select".ToLower
                If CType(e.Cell.Value, Boolean) = True Then
                    e.Cell.Row.Cells("Select_NumSerie").Value = [Global].Utils.GetNumSerie
                Else
                    e.Cell.Row.Cells("Select_NumSerie").Value = ""
                End If
                txtNbPointes.Text = GetNbPointes(CType(grdHote.DataSource, DataSet))

            Case "NbPassages".ToLower
                If IsDBNull(e.Cell.Value) Then e.Cell.Value = 0
                ' The change applied is the new count minus the serials already stored. Spinning
                ' to 3 with "11;12" stored gives 3 - 2 = 1, so one serial is appended; spinning to
                ' 0 gives -2, so two are removed from the end. An emptied cell counts as 0.
                ModifierPassages(e.Cell.Row.Index, e.Cell.Value - GetNbNumSeries(CStr(e.Cell.Row.Cells("NbPassage_NumSeries").Value)))
                txtNbPassages.Text = GetNbPassages(CType(grdHote.DataSource, DataSet))
        End Select

        ' Commits the changed serial string to the DataRow.
        grdHote.UpdateData()

        bCellChangeEnCours = False
    End Sub

    ''' <summary>
    ''' Also reached from ConnexionDetectee through PerformClick when the installed mobile version
    ''' does not start with "3.".
    ''' </summary>
    Private Sub cmdInstallPda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInstallPda.Click
        If Passe.Hyper.IsHyperOk() Then
            InstallerTSMobile()
        End If
    End Sub
#Region " Chemins "
    ''' <summary>
    ''' These mouse-over handlers only show the arrow image for the direction in which the hovered
    ''' control moves data: computer to grid, grid to computer, device to grid, grid to device, or
    ''' installation.
    ''' </summary>
    Private Sub PC_vers_Tableau__MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOuvrir.MouseEnter, cmdGenererPreparation.MouseEnter, filterHote.MouseEnter, chkInclureHoteSansCarte.MouseEnter
        imgOrdiRead.Visible = True
    End Sub
    Private Sub PC_vers_Tableau__MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOuvrir.MouseLeave, cmdGenererPreparation.MouseLeave, filterHote.MouseLeave, chkInclureHoteSansCarte.MouseLeave
        imgOrdiRead.Visible = False
    End Sub

    Private Sub Tableau_vers_PC__MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEnregistrer.MouseEnter, cmdInsertPassages.MouseEnter
        imgOrdiWrite.Visible = True
    End Sub
    Private Sub Tableau_vers_PC__MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEnregistrer.MouseLeave, cmdInsertPassages.MouseLeave
        imgOrdiWrite.Visible = False
    End Sub

    Private Sub PDA_vers_Tableau__MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAfficherPDA.MouseEnter
        imgPdaRead.Visible = True
    End Sub
    Private Sub PDA_vers_Tableau__MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAfficherPDA.MouseLeave
        imgPdaRead.Visible = False
    End Sub

    Private Sub Tableau_vers_PDA__MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEcraserPDA.MouseEnter
        imgPdaWrite.Visible = True
    End Sub
    Private Sub Tableau_vers_PDA__MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEcraserPDA.MouseLeave
        imgPdaWrite.Visible = False
    End Sub


    Private Sub Android_vers_Tableau__MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAfficherAndroid.MouseEnter
        imgAndroidRead.Visible = True
    End Sub
    Private Sub Android_vers_Tableau__MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAfficherAndroid.MouseLeave
        imgAndroidRead.Visible = False
    End Sub

    Private Sub Tableau_vers_Android__MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEcraserAndroid.MouseEnter
        imgAndroidWrite.Visible = True
    End Sub
    Private Sub Tableau_vers_Android__MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEcraserAndroid.MouseLeave
        imgAndroidWrite.Visible = False
    End Sub

    Private Sub cmdInstallPda_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInstallPda.MouseEnter
        imgPdaWrite.Visible = True
        imgPdaInstall.Visible = True
    End Sub
    Private Sub cmdInstallPda_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdInstallPda.MouseLeave
        imgPdaWrite.Visible = False
        imgPdaInstall.Visible = False
    End Sub
#End Region
#Region " Procédures/Fonctions publiques de gestion des listes d'hôtes "
    ''' <summary>
    ''' Single entry point for putting a list in the grid. It reads the XML file, requires a Hote
    ''' table, binds it, applies the layout through ModifGridHote, and records the path in
    ''' grdHote.Tag and _FilePDA. Errors are rethrown with their message only, for the caller's
    ''' message box.
    ''' </summary>
    Private Sub SelectListeHotes(ByVal sFichier As String)
        Try
            Dim ds As New DataSet
            ds.ReadXml(sFichier)
            If (ds.Tables.Count = 0) OrElse (Not ds.Tables.Contains("Hote")) Then
                Throw New Exception("Ce fichier n'est pas un fichier utilisable par LorbeVo version PDA")
            End If

            ' BeginUpdate and EndUpdate suspend painting while the binding and the layout pass
            ' run.
            grdHote.BeginUpdate()
            grdHote.DataSource = ds
            grdHote.DataBind()

            ModifGridHote()
            grdHote.Tag = sFichier
            grdHote.EndUpdate()

            ' Entering passages is offered only for a non-empty list.
            cmdInsertPassages.Enabled = (ds.Tables(0).Rows.Count > 0)
            _FilePDA = sFichier
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            Me.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the helper columns, then hides and locks every column before showing a fixed set, so
    ''' only Select and NbPassages can be edited and any extra column in a loaded file stays hidden.
    ''' </summary>
    Private Sub ModifGridHote()
        AjoutColonnesTemporaires(CType(grdHote.DataSource, DataSet))
        With grdHote.Bands(0)
            For Each column As Infragistics.Win.UltraWinGrid.UltraGridColumn In .Columns
                ' Each caption comes from the resource key made of the form's Name, a dot and the
                ' column key.
                column.Header.Caption = rmLibelle.GetString(Me.Name & "." & column.Key)
                column.Hidden = True
                Select Case column.DataType
                    ' Integer and decimal columns are right-aligned; other types keep the default
                    ' alignment.
                    Case GetType(System.Int16), _
                         GetType(System.Int32), _
                         GetType(System.Int64), _
                         GetType(Integer), _
                         GetType(Long), _
                         GetType(System.Decimal)
                        column.CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                End Select
                column.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
            Next

            ' Réordonne les colonnes dans la grille
            grdHote.Bands(0).Columns("Select").Header.VisiblePosition = 0
            grdHote.Bands(0).Columns("NbPassages").Header.VisiblePosition = 1
            .Columns("Select").Hidden = False
            .Columns("NbPassages").Hidden = False
            .Columns("Hote_Carte").Hidden = False
            .Columns("Hote_Elenom").Hidden = False
            .Columns("Hote_Elepre").Hidden = False
            .Columns("Division_Divcod").Hidden = False
            .Columns("Regime_Lib").Hidden = False

            .Columns("Select").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
            .Columns("Select").CellAppearance.BackColor = System.Drawing.Color.LightGreen
            .Columns("NbPassages").CellActivation = Infragistics.Win.UltraWinGrid.Activation.AllowEdit
            .Columns("NbPassages").CellAppearance.BackColor = System.Drawing.Color.LightGreen
            ' NbPassages accepts 0 to 999 through spin buttons, and grdHote_CellChange turns each
            ' change into added or removed serial numbers.
            .Columns("NbPassages").MaskInput = "nnnnnn"
            .Columns("NbPassages").MinValue = 0
            .Columns("NbPassages").MaxValue = 999
            .Columns("NbPassages").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.SpinButtons

            grdHote.AllowColSizing = Infragistics.Win.UltraWinGrid.AllowColSizing.Synchronized

            ' Equal minimum and maximum widths pin the two editable columns, while synchronized
            ' sizing lets the other columns resize.
            .Columns("Select").MinWidth = 40
            .Columns("Select").MaxWidth = 40
            .Columns("NbPassages").MinWidth = 75
            .Columns("NbPassages").MaxWidth = 75

            .Columns("Select").Width = 40
            .Columns("NbPassages").Width = 75
            .Columns("Hote_Carte").Width = 50
            .Columns("Hote_EleNom").Width = 100
            .Columns("Hote_ElePre").Width = 100
            .Columns("Division_Divcod").Width = 70
            .Columns("Regime_Lib").Width = 75
            grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        End With
        grdHote.UpdateData()
        grdHote.DataBind()

        ' Both totals are recomputed after every load: the count of ticked rows and the sum of
        ' passages.
        txtNbPointes.Text = GetNbPointes(CType(grdHote.DataSource, DataSet))
        txtNbPassages.Text = GetNbPassages(CType(grdHote.DataSource, DataSet))

        grdHote.Pyjama()
    End Sub

    ''' <summary>
    ''' Adds the grid-only columns to the first table when they are absent and derives their values
    ''' from the stored serial strings. Select is True when Select_NumSerie is non-empty, and
    ''' NbPassages is the number of ';'-separated serials, so "7;8;9" gives 3. The photo column is
    ''' added empty when missing so the layout and photo routines can refer to it. Also used on
    ''' fetched device data to count pending entries before anything is shown.
    ''' </summary>
    Private Sub AjoutColonnesTemporaires(ByVal ds As DataSet)
        If Not ds.Tables(0).Columns.Contains("Select".ToLower) Then
            ds.Tables(0).Columns.Add("Select".ToLower, GetType(Boolean))
            ds.Tables(0).Columns("Select").SetOrdinal(0)
        End If
        If Not ds.Tables(0).Columns.Contains("NbPassages".ToLower) Then
            ds.Tables(0).Columns.Add("NbPassages".ToLower, GetType(Integer))
            ds.Tables(0).Columns("NbPassages").SetOrdinal(1)
        End If
        If Not ds.Tables(0).Columns.Contains("Hote_Photo".ToLower) Then
            ds.Tables(0).Columns.Add("Hote_Photo".ToLower, GetType(String))
        End If

        Dim dr As DataRow
        For Each dr In ds.Tables(0).Rows
            ' Needs the Select_NumSerie and NbPassage_NumSeries columns; the database query and
            ' this form's saves both keep them.
            dr("Select") = (dr("Select_NumSerie").ToString().Length > 0)
            dr("NbPassages") = GetNbNumSeries(dr("NbPassage_NumSeries").ToString())
        Next
    End Sub
#End Region
#Region " Procédures/Fonctions privées "
    ''' <summary>
    ''' Returns the path of a file with the given name inside AppDir\Temp, creating only the folder,
    ''' not the file. An empty string means the folder could not be created, and callers test for
    ''' length 0.
    ''' </summary>
    Private Function PreparerFichierTemp(ByVal sNomFichier As String) As String
        Dim sRepertoire As String
        sRepertoire = [Global].Variables.AppDir & "\Temp"
        If Not System.IO.Directory.Exists(sRepertoire) Then
            Try
                System.IO.Directory.CreateDirectory(sRepertoire)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ""
            End Try
        End If
        sRepertoire &= "\" & sNomFichier
        Return sRepertoire
    End Function

    ''' <summary>
    ''' Same as PreparerFichierTemp for a subfolder of Temp, used as the photo cache; returns the
    ''' folder path, or an empty string after showing the error.
    ''' </summary>
    Private Function PreparerRepertoireTemp(ByVal sNomRepertoire As String) As String
        Dim sRepertoire As String
        sRepertoire = [Global].Variables.AppDir & "\Temp\" & sNomRepertoire
        If Not System.IO.Directory.Exists(sRepertoire) Then
            Try
                System.IO.Directory.CreateDirectory(sRepertoire)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return ""
            End Try
        End If
        Return sRepertoire
    End Function

    ''' <summary>
    ''' Deletes the subfolder and everything in it. A missing folder counts as success, and False is
    ''' returned only after an error has been shown.
    ''' </summary>
    Private Function SupprimerRepertoireTemp(ByVal sNomRepertoire As String) As Boolean
        Dim sRepertoire As String
        sRepertoire = [Global].Variables.AppDir & "\Temp\" & sNomRepertoire
        If System.IO.Directory.Exists(sRepertoire) Then
            Try
                System.IO.Directory.Delete(sRepertoire, True)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End If
        Return True
    End Function
#End Region
#Region " Etat des connexions au PDA "
    ''' <summary>
    ''' Runs once when a Windows Mobile device appears. It enables the device buttons and turns the
    ''' label green so the tick stops calling it. It then compares the mobile application's version
    ''' with that of the desktop TS.exe and, if nothing is to be installed, looks for pending
    ''' entries on the device.
    ''' </summary>
    Private Sub ConnexionDetectee()
        cmdEcraserPDA.Enabled = True
        cmdEnvoyerPhotos.Enabled = True
        cmdAfficherPDA.Enabled = True
        cmdInstallPda.Enabled = True
        imgPdaOK.Visible = True
        imgPdaKO.Visible = False
        txtPdaEtat.ForeColor = Color.Green
        Me.Refresh()

        Dim fichier As String = PreparerFichierTemp("PointagePda_" & Format(Now, "yyyy-MM-dd_HHmmss") & ".pda")
        If fichier.Length = 0 Then Exit Sub

        tmrScrutPDA.Stop()
        Threading.Thread.Sleep(500)
        Dim oCEDevice As New CEDevice
        Dim bInstallOuUpdate As Boolean = False

        Dim tsmMobileVersion As String = ""
        Try
            If oCEDevice.IsAppareilPresent Then
                oCEDevice.Connecter()
                ' The Do block runs once and ends at Exit Do; Continue Do is used only to retry
                ' the version read after the user has closed the mobile application.
                Do
                    If oCEDevice.IsConnecte Then

                        Dim tsmVersionTempFile As String = ""
                        ' The result is compared below with the desktop version and with the words
                        ' Aucune and Inconnue, and the second argument comes back with text that
                        ' is searched to tell why the version could not be read.
                        tsmMobileVersion = oCEDevice.GetVersionTSMobile([Global].Variables.AppDir & "\Temp", tsmVersionTempFile)

                        Dim versionTS As String = VELRELIA.IO.File.GetVersion([Global].Variables.AppDir & "\Bin\TS.exe")
                        txtTSMobileVersion.Text = tsmMobileVersion
                        If tsmMobileVersion = versionTS Then
                            ' OK, ras
                        ElseIf tsmMobileVersion.ToLower = "Aucune".ToLower Then
                            If MessageBox.Show("Aucune version de LorbeVo Mobile n'est installée sur votre appareil." & vbCrLf _
                                               & vbCrLf & "Voulez-vous installer LorbeVo Mobile sur votre appareil ?", Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                bInstallOuUpdate = True
                            End If
                        ElseIf tsmMobileVersion.ToLower = "Inconnue".ToLower Then
                            ' An unreadable version together with the "Could not open remote file"
                            ' text leads to a retry prompt asking the user to quit the mobile
                            ' application; other unreadable cases pass without a message.
                            If tsmVersionTempFile.Contains("Could not open remote file") Then
                                If MessageBox.Show("Impossible d'identifier la version installée sur votre PDA." & vbCrLf _
                                                   & vbCrLf & "Si LorbeVo Mobile est en cours d'utilisation sur" & vbCrLf _
                                                   & "votre PDA, quittez-le puis cliquez sur Recommencer.", Windows.Forms.Application.ProductName, MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Retry Then
                                    Me.Refresh()
                                    Threading.Thread.Sleep(500)
                                    Continue Do
                                Else
                                    ' OK, ras
                                End If
                            End If
                        Else
                            If MessageBox.Show("La version de LorbeVo Mobile installée sur votre appareil (" & tsmMobileVersion & ")" & vbCrLf _
                                               & "est différente de votre version de LorbeVo (" & versionTS & ")." & vbCrLf _
                                               & vbCrLf & "Voulez-vous mettre à jour la version sur votre appareil (recommandé) ?", Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                                bInstallOuUpdate = True
                            End If
                        End If

                        ' Pending entries are checked only when no install or update was chosen,
                        ' because that path ends by closing the form.
                        If Not bInstallOuUpdate Then
                            Windows.Forms.Cursor.Current = Cursors.WaitCursor
                            Dim filePdaData As String = "bdd_ts_pda.xml"
                            If oCEDevice.IsFichierExistant(filePdaData) Then
                                oCEDevice.RecupererFichierDepuisPDA(fichier, filePdaData, True)
                                Dim ds As New DataSet()
                                ds.ReadXml(fichier)
                                AjoutColonnesTemporaires(ds)
                                ' Any ticked row in the device's data means entries are waiting.
                                ' Yes hands the file to the entry form through cmdInsertPassages,
                                ' which closes this form; No only shows the list; Cancel leaves
                                ' the grid unchanged.
                                If GetNbPointes(ds) > 0 Then
                                    Dim message As String
                                    message = "Des pointages sont en attente sur le PDA."
                                    message &= vbCrLf & "Voulez-vous insérer les passages dans LorbeVo ?"
                                    Select Case MessageBox.Show(message, Windows.Forms.Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
                                        Case Windows.Forms.DialogResult.Cancel
                                            ' On ne fait rien
                                        Case Windows.Forms.DialogResult.Yes
                                            _FilePDA = fichier
                                            cmdInsertPassages.Enabled = True
                                            Me.Refresh()
                                            cmdInsertPassages.PerformClick()
                                        Case Windows.Forms.DialogResult.No
                                            SelectListeHotes(fichier)
                                    End Select

                                End If
                            End If
                        End If
                    Else
                        MessageBox.Show("Veuillez vérifier la connexion de votre PDA à votre ordinateur", "Echec de connexion", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    Exit Do
                Loop
                oCEDevice.Deconnecter()
            Else
                MessageBox.Show("Veuillez vérifier la connexion de votre PDA à votre ordinateur", "Echec de connexion", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            tmrScrutPDA.Start()
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try

        ' Runs after Finally, so the device is already disconnected and polling has restarted. A
        ' version starting with "3." goes straight to the installer, and any other value,
        ' including the not-installed case, goes through cmdInstallPda and its check. The form
        ' closes either way.
        If bInstallOuUpdate Then
            If tsmMobileVersion.StartsWith("3.") Then
                InstallerTSMobile()
            Else
                cmdInstallPda.PerformClick()
            End If

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Android counterpart of ConnexionDetectee, without a version check. It enables the tablet
    ''' buttons, turns the label green, and offers to insert or show any entries waiting in the
    ''' tablet's database.
    ''' </summary>
    Private Sub ConnexionAndroidDetectee()

        cmdEcraserAndroid.Enabled = True
        cmdEnvoyerPhotosAndroid.Enabled = True
        cmdAfficherAndroid.Enabled = True
        imgAndroidOK.Visible = True
        imgAndroidKO.Visible = False
        txtAndroidEtat.ForeColor = Color.Green
        Me.Refresh()

        Dim fichier As String = PreparerFichierTemp("PointagePda_" & Format(Now, "yyyy-MM-dd_HHmmss") & ".pda")
        ' On failure the buttons stay enabled and the label green, so the tick does not retry the
        ' fetch for this tablet.
        If fichier.Length = 0 Then Exit Sub

        tmrScrutPDA.Stop()
        Threading.Thread.Sleep(500)


        Try
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim filePdaData As String = "bdd_ts_pda.xml"
            If tabletteAndroidConnectee.HasFichierBdd() Then
                tabletteAndroidConnectee.RecupererFichierBdd(fichier)
                Dim ds As New DataSet()
                ds.ReadXml(fichier)
                AjoutColonnesTemporaires(ds)
                If GetNbPointes(ds) > 0 Then
                    Dim message As String
                    message = "Des pointages sont en attente sur l'appareil Android."
                    message &= vbCrLf & "Voulez-vous insérer les passages dans LorbeVo ?"
                    Select Case MessageBox.Show(message, Windows.Forms.Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
                        Case Windows.Forms.DialogResult.Cancel
                            ' On ne fait rien
                        Case Windows.Forms.DialogResult.Yes
                            _FilePDA = fichier
                            cmdInsertPassages.Enabled = True
                            Me.Refresh()
                            cmdInsertPassages.PerformClick()
                        Case Windows.Forms.DialogResult.No
                            SelectListeHotes(fichier)
                    End Select

                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            tmrScrutPDA.Start()
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Disables the device buttons and turns the label red, which makes ConnexionDetectee run again
    ''' the next time a device appears.
    ''' </summary>
    Private Sub DeconnexionDetectee()
        cmdEcraserPDA.Enabled = False
        cmdEnvoyerPhotos.Enabled = False
        cmdAfficherPDA.Enabled = False
        cmdInstallPda.Enabled = False
        imgPdaOK.Visible = False
        imgPdaKO.Visible = True
        txtPdaEtat.ForeColor = Color.Red
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Android counterpart of DeconnexionDetectee; the red label makes ConnexionAndroidDetectee run
    ''' again on the next detection.
    ''' </summary>
    Private Sub DeconnexionAndroidDetectee()
        cmdEcraserAndroid.Enabled = False
        cmdEnvoyerPhotosAndroid.Enabled = False
        cmdAfficherAndroid.Enabled = False
        imgAndroidOK.Visible = False
        imgAndroidKO.Visible = True
        txtAndroidEtat.ForeColor = Color.Red
        Me.Refresh()
    End Sub
#End Region
#Region " Outils "
    ''' <summary>
    ''' Launches InstallPda.exe from the Bin folder when it exists; otherwise the expected path is
    ''' shown.
    ''' </summary>
    Private Sub InstallerTSMobile()
        Try
            Dim fichier As String = "InstallPda.exe"
            If System.IO.File.Exists([Global].Variables.AppDir & "\BIN\" & fichier) Then
                Environnement.Environnement.RunAppli([Global].Variables.AppDir & "\BIN\" & fichier)
            Else
                MessageBox.Show("Fichier d'installation introuvable :" & vbCrLf & [Global].Variables.AppDir & "\BIN\" & fichier, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Counts rows whose Select flag is True, so the Select column must already exist, as
    ''' AjoutColonnesTemporaires ensures. Returns 0 when there is no Hote table.
    ''' </summary>
    Private Function GetNbPointes(ByVal ds As DataSet) As Integer
        GetNbPointes = 0
        If Not ds.Tables.Contains("Hote") Then Exit Function
        Dim dr As DataRow
        For Each dr In ds.Tables("Hote").Rows
            If dr("Select") Then
                GetNbPointes = GetNbPointes + 1
            End If
        Next
    End Function

    ''' <summary>
    ''' Sums NbPassages over all rows, so rows with 2, 0 and 3 give 5; returns 0 without a Hote
    ''' table.
    ''' </summary>
    Private Function GetNbPassages(ByVal ds As DataSet) As Integer
        GetNbPassages = 0
        If Not ds.Tables.Contains("Hote") Then Exit Function
        Dim dr As DataRow
        For Each dr In ds.Tables("Hote").Rows
            GetNbPassages = GetNbPassages + dr("NbPassages")
        Next
    End Function

    ''' <summary>
    ''' An empty string gives 0, because Split would return one empty element; otherwise the result
    ''' is the number of ';'-separated parts, so "4;5" gives 2.
    ''' </summary>
    Private Function GetNbNumSeries(ByVal sNumSeries As String) As Integer
        If sNumSeries.Length = 0 Then
            Return 0
        End If
        Return (sNumSeries.Split(";".ToCharArray())).Length
    End Function

    ''' <summary>
    ''' Adds or removes iQuantite serial numbers on a row's NbPassage_NumSeries string. Positive
    ''' values append new serials with ';' separators, negative values strip that many from the end,
    ''' and zero does nothing.
    ''' </summary>
    Private Sub ModifierPassages(ByVal iRow As Integer, ByVal iQuantite As Integer)
        Dim i As Integer, iPos As Integer, dProgress As Decimal
        With grdHote.Rows(iRow).Cells("NbPassage_NumSeries")
            If iQuantite > 0 Then
                dProgress = 0
                ' Above 10 additions the progress bar is shown, and each addition adds 100 /
                ' iQuantite percent, so 20 additions advance in 5% steps up to 100%.
                If iQuantite > 10 Then
                    grdHote.ProgressBar.Position = Convert.ToInt32(dProgress)
                    grdHote.ProgressBar.Visible = True
                End If
                For i = 1 To iQuantite
                    If .Value.ToString().Length > 0 Then
                        .Value &= ";"
                    End If
                    .Value &= Utils.GetNumSerie().ToString()

                    If iQuantite > 10 Then
                        dProgress = dProgress + 100 / iQuantite
                        grdHote.ProgressBar.Position = Convert.ToInt32(dProgress)
                        grdHote.ProgressBar.LabelMessage = dProgress.ToString("0.0") & "%"
                    End If
                Next
                If iQuantite > 10 Then
                    grdHote.ProgressBar.Visible = False
                End If
            ElseIf iQuantite < 0 Then
                iQuantite = Math.Abs(iQuantite)
                For i = 1 To iQuantite
                    If .Value.ToString().Length = 0 Then
                        MessageBox.Show("Erreur dans ModifierPassage")
                    Else
                        ' Cuts at the last separator, so "11;12;13" becomes "11;12"; a string
                        ' without a separator is cleared.
                        iPos = .Value.ToString().LastIndexOf(";")
                        If iPos > 0 Then
                            .Value = .Value.ToString().Substring(0, iPos)
                        Else
                            .Value = ""
                        End If
                    End If
                Next
            End If
        End With
    End Sub

    ''' <summary>
    ''' Sends each row's photo once and keeps it in the Temp subfolder named like the device folder.
    ''' objPDA is an Object array holding the CEDevice (Nothing for Android), the folder name and a
    ''' DataSet with Hote_Photo and Hote_Id. A row is skipped when its photo path is empty, the file
    ''' is missing, or a PNG for that Hote_Id is already cached, so the cache records what was sent.
    ''' An error is shown and sets TraitementAnnule so callers skip their success message.
    ''' </summary>
    Private Sub EnvoyerPhotos(ByVal objPDA As Object)
        Dim oCEDevice As CEDevice = objPDA(0)
        Dim sRepPda As String = objPDA(1)
        Dim dsHote As DataSet = objPDA(2)
        ' Read once, so the device choice cannot change during the run.
        Dim useAndroid As Boolean = chkUseAndroid.Checked
        Try
            If Not useAndroid Then
                ' Only the Windows Mobile path creates the folder on the device, because the
                ' tablet receives files at a location chosen by the enum.
                oCEDevice.CreerRepertoireSurPDA(sRepPda)
            End If

            Dim sRepTemp As String = PreparerRepertoireTemp(sRepPda)
            Dim dRatio As Decimal = 0
            grdHote.ProgressBar.Position = Convert.ToInt32(dRatio)
            grdHote.ProgressBar.Visible = True
            Dim dr As DataRow
            For Each dr In dsHote.Tables(0).Rows
                ' Stops between rows once the run is cancelled.
                If TraitementAnnule Then Exit For
                If (Not IsDBNull(dr("Hote_Photo"))) AndAlso _
                   dr("Hote_Photo").ToString().Length > 0 AndAlso _
                   System.IO.File.Exists(CType(dr("Hote_Photo"), String)) AndAlso _
                   Not System.IO.File.Exists(sRepTemp & "\" & CStr(dr("Hote_Id")) & ".png") _
                Then
                    If dr("Hote_Photo").ToString().ToLower.EndsWith(".bmp") OrElse _
                       dr("Hote_Photo").ToString().ToLower.EndsWith(".gif") OrElse _
                       dr("Hote_Photo").ToString().ToLower.EndsWith(".jpg") OrElse _
                       dr("Hote_Photo").ToString().ToLower.EndsWith(".jpeg") OrElse _
                       dr("Hote_Photo").ToString().ToLower.EndsWith(".png") Then
                        ' Known image types are resized into a 120 x 140 PNG named after Hote_Id
                        ' in the cache. If resizing fails, the original file is sent instead and
                        ' keeps its extension.
                        If (Graphisme.Image.RetaillerImage(CStr(dr("Hote_Photo")), sRepTemp, CStr(dr("Hote_Id")), Graphisme.Image.FormatImage.ImagePNG, 120, 140, True)) Then
                            If Not useAndroid Then
                                oCEDevice.EnvoyerFichierVersPDA(sRepTemp & "\" & CStr(dr("Hote_Id")) & ".png", sRepPda & "\" & CStr(dr("Hote_Id")) & ".png", True)
                            Else
                                tabletteAndroidConnectee.EnvoyerFichierVersTablette(sRepTemp & "\" & CStr(dr("Hote_Id")) & ".png", TabletteAndroid.EmplacementFichier.SorliensTSFiles_Images)
                            End If
                        Else
                            If Not useAndroid Then
                                oCEDevice.EnvoyerFichierVersPDA(CStr(dr("Hote_Photo")), sRepPda & "\" & CStr(dr("Hote_Id")) & System.IO.Path.GetExtension(CStr(dr("Hote_Photo"))), True)
                            Else
                                ' The copy into the cache gives the file the Hote_Id name before
                                ' it goes to the tablet.
                                System.IO.File.Copy(CStr(dr("Hote_Photo")), sRepTemp & "\" & CStr(dr("Hote_Id")) & System.IO.Path.GetExtension(CStr(dr("Hote_Photo"))))
                                tabletteAndroidConnectee.EnvoyerFichierVersTablette(sRepTemp & "\" & CStr(dr("Hote_Id")) & System.IO.Path.GetExtension(CStr(dr("Hote_Photo"))), TabletteAndroid.EmplacementFichier.SorliensTSFiles_Images)
                            End If
                        End If
                    Else
                        If Not useAndroid Then
                            oCEDevice.EnvoyerFichierVersPDA(CStr(dr("Hote_Photo")), sRepPda & "\" & CStr(dr("Hote_Id")) & System.IO.Path.GetExtension(CStr(dr("Hote_Photo"))), True)
                        Else
                            System.IO.File.Copy(CStr(dr("Hote_Photo")), sRepTemp & "\" & CStr(dr("Hote_Id")) & System.IO.Path.GetExtension(CStr(dr("Hote_Photo"))))
                            tabletteAndroidConnectee.EnvoyerFichierVersTablette(sRepTemp & "\" & CStr(dr("Hote_Id")) & System.IO.Path.GetExtension(CStr(dr("Hote_Photo"))), TabletteAndroid.EmplacementFichier.SorliensTSFiles_Images)
                        End If
                    End If
                End If

                ' Progress advances by 100 / row count for every row, skipped rows included, and
                ' is redrawn only when it passes the shown position by more than one point. With
                ' 400 rows each row adds 0.25, so the bar moves about every fourth row.
                dRatio = dRatio + 100 / dsHote.Tables(0).Rows.Count
                If dRatio > grdHote.ProgressBar.Position + 1 Then
                    grdHote.ProgressBar.Position = Convert.ToInt32(dRatio)
                    grdHote.ProgressBar.LabelMessage = dRatio.ToString("0.0") & "%"
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            TraitementAnnule = True
        End Try
        grdHote.ProgressBar.Visible = False
        StopTraitement()
    End Sub

    ''' <summary>
    ''' Applies the same skip test as EnvoyerPhotos, except that a path of only spaces also counts
    ''' as empty here, so the count matches what a send would transfer; it also creates the cache
    ''' folder when missing.
    ''' </summary>
    Private Function GetNbPhotosAEnvoyer(ByVal dsHote As DataSet, ByVal sRepPDA As String) As Integer
        GetNbPhotosAEnvoyer = 0
        Dim sRepTemp As String = PreparerRepertoireTemp(sRepPDA)

        Dim dr As DataRow
        For Each dr In dsHote.Tables(0).Rows
            If (Not IsDBNull(dr("Hote_Photo"))) AndAlso _
               dr("Hote_Photo").ToString().Trim().Length > 0 AndAlso _
               System.IO.File.Exists(CType(dr("Hote_Photo"), String)) AndAlso _
               Not System.IO.File.Exists(sRepTemp & "\" & CStr(dr("Hote_Id")) & ".png") _
            Then
                GetNbPhotosAEnvoyer = GetNbPhotosAEnvoyer + 1
            End If
        Next
    End Function
    ''' <summary>
    ''' Vérifie si l'outil de synchronisation avec PDA est installé
    ''' </summary>
    ''' <returns>True si installé</returns>
    ''' <remarks></remarks>
    Public Function IsOutilSynchronisationInstalle() As Boolean

        Dim registre As String

        ' The tool counts as installed only when this registry value names a folder that exists on
        ' disk; a missing key or value leaves Nothing, and the result is False.
        registre = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows CE Services", "InstalledDir", Nothing)

        If registre Is Nothing OrElse Not System.IO.Directory.Exists(registre) Then
            Return False
        Else
            Return True
        End If
    End Function

#End Region

End Class
