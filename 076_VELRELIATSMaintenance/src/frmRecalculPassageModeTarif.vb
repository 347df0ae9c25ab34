' Drives a maintenance tool that recalculates the tariff mode of meal passages for one
' establishment, application, usage, date range and set of people, all inside one database
' transaction. When an establishment is chosen, the date pickers are bounded by the day after its
' last BFM date. If it has no BFM, the earliest journal action not yet attached to a BFM is used
' instead. The OK button validates the input, asks for confirmation and saves a database backup.
' It then hands RecalculerPassageModeTarif to StartTraitement with the main progress bar. That
' routine commits or rolls back, logs a journal event, sets DialogResult and shows a report. The
' host list picked through frmHoteSelect is kept in sLstHote, which both validation and the
' recalculation read.
Imports VELRELIA.Forms
Imports VELRELIA.Ressources
Imports VELRELIA.Global
Imports VELRELIA.TSResto
Imports VELRELIA.Conversion
Imports System.Threading
Imports VELRELIA.Affichage
Public Class frmRecalculPassageModeTarif


#Region "Chargement Fiche"
    ''' <summary>
    ''' rmMessage supplies the confirmation text, looked up by the form name; rmUsage supplies the
    ''' label of the "all usages" entry.
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSMaintenance", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmUsage As New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Comma-separated values returned by frmHoteSelect; an empty string means nobody is selected,
    ''' which IsSaisieValide rejects.
    ''' </summary>
    Private sLstHote As String = ""
    Private Sub frmRecalculPassageModeTarif_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.defaire.png")
        ' Both pickers are capped at today, and the end date starts at today.
        Me.dtDateDebut.MaxDate = Now.ToShortDateString
        Me.dtDateFin.MaxDate = Now.ToShortDateString
        Me.dtDateFin.Value = Me.dtDateFin.MaxDate
        ' The first application row is selected, then any Restauration row replaces it, so
        ' Restauration is the default whenever it is listed.
        VELRELIA.Global.Controls.RempliCombo(Liste.ListeAppli(1), Me.cboAppli)
        Me.cboAppli.Rows(0).Selected = True
        Dim tmpRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        For Each tmpRow In Me.cboAppli.Rows
            If tmpRow.Cells(0).Value = Appli.Restauration Then
                tmpRow.Selected = True
            End If
        Next
        ' cboEtab_RowSelected acts only when cboAppli has a selected row, which is set just above.
        Me.cboEtab.Init()
    End Sub
    Private Sub frmRecalculPassageModeTarif_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.Escape
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' Reloads the usages and resets the date bounds for the chosen establishment. For example, if
    ''' the last BFM fell before the start of the current school year, the start date first becomes
    ''' the day after it and is then pulled forward to the school-year start.
    ''' </summary>
    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        If Not Me.cboAppli.SelectedRow Is Nothing Then
            RemplirComboUsage()
            Dim dtTmp As Date
            dtTmp = Data.GetLastDateBFM(Me.cboEtab.Value)
            ' A Date equal to Nothing is the default value, meaning no BFM was found; the
            ' journal-based minimum then gives the lower bound instead.
            If dtTmp = Nothing Then
                'Pas de BFM sur cet étab, (petit hack pour commencer également une première évaluation au 1er repas!)
                dtTmp = GetDateMin()
                Me.dtDateDebut.MinDate = dtTmp.ToShortDateString
                Me.dtDateFin.MinDate = dtTmp.ToShortDateString
                Me.dtDateDebut.Value = dtTmp.ToShortDateString
            Else
                ' Passages up to and including the last BFM day are excluded: the range starts the
                ' following day.
                Me.dtDateDebut.MinDate = dtTmp.AddDays(1)
                Me.dtDateFin.MinDate = dtTmp.AddDays(1)
                Me.dtDateDebut.Value = dtTmp.AddDays(1)
            End If
            ' Only the start value is moved, not MinDate, so earlier days after the BFM stay
            ' selectable by hand.
            If Me.dtDateDebut.Value < Data.GetDateDebutAnneeScolaire(Now) Then
                Me.dtDateDebut.Value = Data.GetDateDebutAnneeScolaire(Now)
            End If
        End If
    End Sub

    Private Sub cboAppli_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboAppli.RowSelected
        RemplirComboUsage()
    End Sub
#End Region

#Region "Selects des Hotes"

  ''' <summary>
  ''' Cancelling the dialog clears any earlier selection rather than keeping it.
  ''' </summary>
  Private Sub cmdSelectHote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectHote.Click
        Dim frm As New frmHoteSelect
        frm.FiltreFicheBloque = False
        frm.FiltreFicheCache = False
        frm.FiltreFicheSupprime = False
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            sLstHote = frm.Valeur
        Else
            sLstHote = ""
        End If
        frm.Dispose()
        frm = Nothing
        ' The empty case is handled apart because splitting an empty string yields one element.
        ' For example, "12,15,20" displays 3, while "" displays 0.
        lblQuantiteHote.Text = IIf(sLstHote = "", "0", sLstHote.Split(","c).Length)
    End Sub

#End Region

#Region "Lancement du traitement"
    ''' <summary>
    ''' Steps run in this order: validation, confirmation, backup, then processing. The form closes
    ''' only when the processing has set DialogResult to OK.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not IsSaisieValide() Then Exit Sub
        Dim iconDlg As MessageBoxIcon
        Dim sMsg As String
        sMsg = rmMessage.GetString(Me.Name & ".MsgBoxConfirmeRecalculPassageModeTarif")
        sMsg = sMsg.Replace("[NBHOTE]", Me.lblQuantiteHote.Text)
        ' Appends "s" when the count is above 1, then " ?"; a label of "3" therefore gives the
        ' plural form.
        sMsg &= IIf(Convert.SiDbNull(Me.lblQuantiteHote.Text, Convert.RetourDbNull.Zero) > 1, "s", "") & " ?"
        iconDlg = MessageBoxIcon.Question
        'Si module aide activé
        If Variables.ListAppli(Appli.ModuleAidePersonnalisee).IsActivate = True Then
            ' With the personalised aid module active, the icon switches to a warning and the text
            ' explains that aids on these passages are removed.
            sMsg &= ControlChars.CrLf & ControlChars.CrLf & "Sachez que les éventuelles aides appliquées à ces passages seront supprimées."
            sMsg &= ControlChars.CrLf & "Vous devrez ensuite utiliser l'outil de recalcul rétroactif des aides pour les réattribuer correctement."
            iconDlg = MessageBoxIcon.Exclamation
        End If
        ' The default button is No, and any answer other than Yes, including Cancel, aborts.
        If MessageBox.Show(sMsg, Application.ProductName, System.Windows.Forms.MessageBoxButtons.YesNoCancel, iconDlg, System.Windows.Forms.MessageBoxDefaultButton.Button2) <> System.Windows.Forms.DialogResult.Yes Then Exit Sub
        fMain.ProgressBar.Position = 0
        fMain.ProgressBar.Visible = True
        fMain.ProgressBar.LabelMessage = "Sauvegarde de la base de données avant modification ..."
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        Try
            SaveDb()
        Catch ex As Exception
            ' Exit Sub inside Catch still runs Finally, so the progress bar is hidden on abort as
            ' well.
            If MessageBox.Show("La sauvegarde automatique de sécurité a échoué." & ControlChars.CrLf & "Voulez-vous quand même lancer le traitement ?", Application.ProductName, System.Windows.Forms.MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        Finally
            fMain.ProgressBar.Visible = False
        End Try
        ' Refresh and DoEvents let the window repaint after the backup and before the long
        ' processing starts.
        fMain.Refresh()
        Application.DoEvents()
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Standard)
        StartTraitement(New ThreadStart(AddressOf RecalculerPassageModeTarif), fMain.ProgressBar)
        ' After a cancelled run the form stays open.
        If TraitementAnnule Then Exit Sub
        ' DialogResult is set to OK only by RecalculerPassageModeTarif, after a successful commit
        ' and close.
        If Me.DialogResult = Windows.Forms.DialogResult.OK Then
            Me.Close()
        End If
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, each showing a message and focusing the
    ''' offending control. The last check asks RestoCalcul whether the selection contains people
    ''' with period-limited aids, which the retroactive aid tool cannot reapply.
    ''' </summary>
    Private Function IsSaisieValide() As Boolean
        If Me.cboEtab.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner un établissement", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.cboEtab.Focus()
            Return False
        End If
        If Me.cboAppli.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner une application", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.cboAppli.Focus()
            Return False
        End If
        If Me.cboUsage.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner un usage", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.cboUsage.Focus()
            Return False
        End If
        If (Me.dtDateDebut.Value Is Nothing) OrElse (Not IsDate(Me.dtDateDebut.Value)) Then
            MessageBox.Show("Veuillez sélectionner une date de début valide", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.dtDateDebut.Focus()
            Return False
        End If
        If (Me.dtDateFin.Value Is Nothing) OrElse (Not IsDate(Me.dtDateFin.Value)) Then
            MessageBox.Show("Veuillez sélectionner une date de fin", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.dtDateFin.Focus()
            Return False
        End If
        ' Equal dates pass, so a single-day range is valid.
        If Me.dtDateFin.Value < Me.dtDateDebut.Value Then
            MessageBox.Show("La date de fin ne peut pas être inférieure à la date de début", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.dtDateFin.Focus()
            Return False
        End If
        If sLstHote.Trim = "" Then
            MessageBox.Show("Veuillez sélectionner les personnes sur lesquelles appliquer ce recalcul", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.cmdSelectHote.Focus()
            Return False
        End If
        If RestoCalcul.IsRecalculerAidesAuxRepasRetroactifPossible(Me.cboEtab.Value, Me.cboAppli.Value, Me.cboUsage.Value, Me.dtDateDebut.Value, Me.dtDateFin.Value, Me.sLstHote) = False Then
            MessageBox.Show("Vous avez dans votre sélection des personnes qui ont une aide soumise à montant maximum sur une période ou à seuil minimal sur une période." & ControlChars.CrLf & "Cet outil supprime les aides attribuées mais l'outil d'application rétroactif des aides ne permet pas d'appliquer ce genre d'aides rétroactivement." & ControlChars.CrLf & ControlChars.CrLf & "Par conséquent vous ne pouvez pas exécuter cet outil non plus.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.cmdSelectHote.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns the earliest action date in TSC_Journal among rows with no Bfm_Id, filtered on the
    ''' act type matching the application. Other applications get no act filter. After a query error
    ''' it shows the message and returns Now; it also returns Now when no row matches, since Min
    ''' then yields NULL.
    ''' </summary>
    Private Function GetDateMin() As Date
        Dim SQL As String
        Dim ds As DataSet
        SQL = "  SELECT Min(TSC_Journal.Journal_Date_Heure_Action) AS MinDate "
        SQL &= " FROM TSC_Journal "
        SQL &= " WHERE TSC_Journal.Bfm_Id IS Null "
        Select Case Me.cboAppli.Value
            Case Appli.Restauration
                SQL &= " AND Journal_Acte = " & Acte.CreationAlimentationPassageDegustationEffectifDuJour
            Case Appli.TabletteTS
                SQL &= " AND Journal_Acte = " & Acte.AlimentationTicketTabletteTS
        End Select
        ds = New System.Data.DataSet
        If Not Variables.BDD.ExecuteSelect(SQL, "Liste", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Now
        End If
        Return IIf(IsDBNull(ds.Tables(0).Rows(0)("MinDate")), Now, ds.Tables(0).Rows(0)("MinDate"))
    End Function

    ''' <summary>
    ''' The "all" entry is inserted at the top only when at least two usages exist, so a single
    ''' usage is offered alone.
    ''' </summary>
    Private Sub RemplirComboUsage()
        Dim lst As Infragistics.Win.ValueList
        lst = Liste.ListeUsage(Me.cboAppli.Value)
        If lst.ValueListItems.Count > 1 Then
            lst.ValueListItems.Insert(0, Usage.Tous, rmUsage.GetObject(Usage.Tous))
        End If
        VELRELIA.Global.Controls.RempliCombo(lst, Me.cboUsage)
    End Sub

    ''' <summary>
    ''' ResultatTrans is True while a transaction is open and still needs rolling back at Fin. It is
    ''' cleared right after a successful commit, and every failure path jumps to Fin.
    ''' </summary>
    Private Sub RecalculerPassageModeTarif()
        Dim oResultat As RestoCalcul.ResultatRecalcul
        Dim ResultatTrans As Boolean = False
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Attente)
        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        If Not Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Fin
        End If
        ResultatTrans = True
        ' Clearing the shared report first means it only holds this run's lines.
        Variables.Rapport.Clear()
        oResultat = RestoCalcul.RecalculerPassageModeTarif(Me.cboEtab.Value, Me.cboAppli.Value, Me.cboUsage.Value, Me.dtDateDebut.Value, Me.dtDateFin.Value, Me.sLstHote, Me, 0, 100)
        StopAnnulation()
        ' A failed recalculation leaves ResultatTrans True, so Fin rolls the changes back.
        If oResultat.bResultat = False Then GoTo Fin
        ' If the commit fails, ResultatTrans stays True and Fin attempts a rollback.
        If Not Variables.BDD.CommitTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ResultatTrans = False
            If Not Variables.BDD.Close Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Errors while writing the journal event are swallowed, so they cannot stop
                ' DialogResult from being set. The text reads, for example, "Modification
                ' rétroactive de 5 passages 'usage' entre le <start> et le <end>".
                Try
                    If oResultat.bResultat Then
                        If oResultat.iNbPassagesModifies > 0 Then
                            Dim sTxtJournal As String
                            sTxtJournal = "Modification rétroactive de " & oResultat.iNbPassagesModifies & " passage"
                            sTxtJournal &= IIf(oResultat.iNbPassagesModifies > 1, "s", "")
                            sTxtJournal &= " '" & Me.cboUsage.Text & "' entre le " & Me.dtDateDebut.Value.ToShortDateString & " et le " & Me.dtDateFin.Value.ToShortDateString
                            SetEvenSoft(Acte.RecalculModeTarifPassage, sTxtJournal)
                        End If
                    End If
                Catch ex As Exception
                End Try
                ' This is the signal cmdOk_Click checks before closing the form.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If
Fin:
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Standard)
        StopTraitement()
        ' If the rollback or the close fails, the routine exits without showing any report.
        If ResultatTrans Then
            If Not Variables.BDD.RollbackTransaction(False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If Not Variables.BDD.Close Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
        ' A cancelled run shows no report. Otherwise the total is always listed, while the
        ' unchanged, modified and error counts appear only when non-zero, in black, blue and red.
        If TraitementAnnule Then Exit Sub
        Try
            Variables.Rapport.Add("Nombre de passages total : " & oResultat.iNbPassagesTotal, Color.Black)
            If oResultat.iNbPassagesInchanges > 0 Then Variables.Rapport.Add("Nombre de passages inchangés : " & oResultat.iNbPassagesInchanges, Color.Black)
            If oResultat.iNbPassagesModifies > 0 Then Variables.Rapport.Add("Nombre de passages modifiés : " & oResultat.iNbPassagesModifies, Color.Blue)
            If oResultat.iNbPassagesAvecErreur > 0 Then Variables.Rapport.Add("Nombre de passages avec erreur : " & oResultat.iNbPassagesAvecErreur, Color.Red)
            Dim frm As New frmRapport
            ' Succes mirrors the recalculation result, so the report window can tell success from
            ' failure.
            frm.Succes = oResultat.bResultat
            frm.AfficheRapport(Variables.Rapport)
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Writes a backup named with the prefix plus a "yyyy-MM-dd HH_mm_ss" timestamp; underscores
    ''' replace colons so the name stays valid as a file name. Errors are shown here and not
    ''' rethrown to the caller.
    ''' </summary>
    Sub SaveDb()
        Dim sNomFichierSauvegarde As String
        Try
            Me.Refresh()
            sNomFichierSauvegarde = "AvantRecalculModeTarif_" & Now.ToString("yyyy-MM-dd HH_mm_ss")
            Application.DoEvents()
            VELRELIA.Global.DataBase.SaveBDDDansTemp(sNomFichierSauvegarde)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Refresh()
        End Try
    End Sub

#End Region


End Class
