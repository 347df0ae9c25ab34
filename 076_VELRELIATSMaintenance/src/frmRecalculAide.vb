' Re-applies meal aid amounts retroactively for one establishment, application, usage, date range
' and set of people, then reports how many entries changed. Picking an establishment fills the
' usage list and sets the earliest allowed start date. The people are chosen in a separate
' selection dialog and kept as a comma-separated string. On OK the input is checked, the user
' confirms and a backup of the database is attempted. RecalculerAidesAuxRepas then runs through
' StartTraitement inside a transaction that is committed on success and rolled back otherwise. The
' form closes only when that routine sets DialogResult to OK.
Imports VELRELIA.ControlsLook
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.TSResto
Imports VELRELIA.Forms
Imports VELRELIA.Conversion


Public Class frmRecalculAide

    ''' <summary>
    ''' Supplies the confirmation text, looked up under this form's name followed by
    ''' ".MsgBoxConfirmeRecalculAide".
    ''' </summary>
    Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSMaintenance", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Supplies the VALRAZO warning, which is stored under another form's key in the reservation
    ''' messages.
    ''' </summary>
    Private rmMessageTSReserv As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSReserv", GetType(Ressources.Ressources).Assembly)
    ''' <summary>
    ''' Comma-separated list returned by frmHoteSelect. While it is empty, validation refuses to
    ''' run. It is passed unchanged to both RestoCalcul calls.
    ''' </summary>
    Private sLstHote As String = ""


    Private Sub frmRecalculAide_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.aide.png")

        ' The short date string is converted back to a Date at midnight, so today is the latest
        ' day the user can pick.
        dtDateDebut.MaxDate = Now.ToShortDateString
        dtDateFin.MaxDate = Now.ToShortDateString
        dtDateFin.Value = dtDateFin.MaxDate

        VELRELIA.Global.Controls.RempliCombo(Variables.ListAppliAide, cboAppli)
        ' Defaults to the first application, then the loop below moves the selection to the row
        ' whose first cell matches Appli.Hote when such a row exists. Each selection fires
        ' cboAppli_RowSelected, which refills the usage list.
        cboAppli.Rows(0).Selected = True
        For Each ligne As Infragistics.Win.UltraWinGrid.UltraGridRow In cboAppli.Rows
            If ligne.Cells(0).Value = Appli.Hote Then
                ligne.Selected = True
            End If
        Next

        ' The option about unconsumed reserved meals only makes sense when both the restaurant and
        ' reservation applications are active.
        chkAiderRepasResaNonConso.Visible = Variables.ListAppli(Appli.Restaurant).IsActivate AndAlso Variables.ListAppli(Appli.Reservation).IsActivate

        ' The date bounds are set in cboEtab_RowSelected, not here.
        Me.cboEtab.Init()

    End Sub

    Private Sub frmRecalculAide_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub


    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        ' The usage list depends on the chosen application, so nothing is refreshed until an
        ' application row exists.
        If Me.cboAppli.SelectedRow Is Nothing = False Then
            VELRELIA.Global.Controls.RempliCombo(Liste.ListeUsage(Me.cboAppli.Value), Me.cboUsage)
            Dim dteDernierRecalcul As Date = VELRELIA.Global.Data.GetLastDateBFM(Me.cboEtab.Value)
            ' A Date compared with Nothing tests for Date.MinValue, which is how the lookup
            ' reports that it found no last date for this establishment.
            If dteDernierRecalcul = Nothing Then
                'Date min est utilisée comme date minimum de sélection du champ Date de début
                Dim dteMin As Date = Me.GetDateMin
                Me.dtDateDebut.MinDate = dteMin.ToShortDateString
                Me.dtDateFin.MinDate = dteMin.ToShortDateString
                Me.dtDateDebut.Value = dteMin.ToShortDateString
            Else
                ' Only the days after the last returned date may be recalculated, so both pickers
                ' start the day after it.
                Me.dtDateDebut.MinDate = dteDernierRecalcul.AddDays(1)
                Me.dtDateFin.MinDate = dteDernierRecalcul.AddDays(1)
                Me.dtDateDebut.Value = dteDernierRecalcul.AddDays(1)
            End If
            ' The start value is raised to the start of the current school year when it falls
            ' earlier. MinDate is left unchanged, so the user can still move the start back down
            ' to the bound.
            If dtDateDebut.Value < VELRELIA.Global.Data.GetDateDebutAnneeScolaire(Now) Then
                dtDateDebut.Value = VELRELIA.Global.Data.GetDateDebutAnneeScolaire(Now)
            End If
        End If
    End Sub

    Private Sub cboAppli_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboAppli.RowSelected
        VELRELIA.Global.Controls.RempliCombo(Liste.ListeUsage(Me.cboAppli.Value), Me.cboUsage)
    End Sub

    Private Sub chkAiderRepasResaNonConso_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAiderRepasResaNonConso.CheckedChanged

        ' With VALRAZO, unchecking asks for confirmation, and answering Yes puts the tick back.
        ' Setting Checked to True raises this event again, but the test is then False, so it does
        ' not loop.
        If chkAiderRepasResaNonConso.Checked = False AndAlso Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.VALRAZO) Then
            If MessageBox.Show(rmMessageTSReserv.GetString("frmDebitReservNonConso.MsgBoxValraZoRefuseAider"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                chkAiderRepasResaNonConso.Checked = True
            End If
        End If
    End Sub

    Private Sub cmdSelectHote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectHote.Click
        Dim fHote As New frmHoteSelect
        With fHote
            .FiltreFicheBloque = False
            .FiltreFicheCache = False
            .FiltreFicheSupprime = False
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' A cancelled dialog clears any earlier selection rather than keeping it.
                sLstHote = .Valeur
            Else
                sLstHote = ""
            End If
            .Dispose()
        End With
        fHote = Nothing
        ' The label shows the number of entries, e.g. "12,15,40" gives 3. An empty list is handled
        ' apart because splitting an empty string would still yield one element.
        Me.lblQuantiteHote.Text = CType(IIf(sLstHote = "", "0", sLstHote.Split(",").Length), String)
    End Sub

    'Procedure appelée suite à la confirmation de l'opération
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        'Contrôle de saisie
        If IsSaisieValide() = False Then Exit Sub

        Dim sTexte As String = rmMessage.GetString(Me.Name & ".MsgBoxConfirmeRecalculAide")
        ' [NBHOTE] in the resource text is replaced with the count from the label.
        sTexte = sTexte.Replace("[NBHOTE]", Me.lblQuantiteHote.Text)

        ' Adds a plural "s" and a question mark, e.g. a count of 3 ends the text with "s ?" and a
        ' count of 1 ends it with " ?".
        sTexte &= IIf(Convert.SiDbNull(Me.lblQuantiteHote.Text, Convert.RetourDbNull.ValeurNumParDefaut) > 1, "s", "") & " ?"

        ' Demande d'une confirmation du recalcul à l'utilisateur
        Dim iConfirmation As Integer = MessageBox.Show(sTexte, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

        ' Si oui
        If iConfirmation = DialogResult.Yes Then

            ' The main form's progress bar shows the backup message while the database is saved.
            With Variables.fMain
                .ProgressBar.Position = 0
                .ProgressBar.Visible = True
                .ProgressBar.LabelMessage = "Sauvegarde de la base de données avant modification ..."
            End With

            Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attendre)
            Try
                Me.Refresh()
                ' The backup name carries a timestamp and uses underscores instead of colons
                ' between hours, minutes and seconds.
                Dim NomBDD As String = "AvantRecalculAide_" & Now.ToString("yyyy-MM-dd HH_mm_ss")
                Application.DoEvents()
                VELRELIA.Global.DataBase.SaveBDDDansTemp(NomBDD)
            Catch ex As Exception
                ' If the backup fails, the user decides whether to go on. No and Cancel both stop
                ' before any recalculation. The Finally block still hides the progress bar.
                If MessageBox.Show("La sauvegarde automatique de sécurité a échoué." & vbCrLf & "(Détail : " & ex.Message & ")" & vbCrLf & vbCrLf & _
                                   "Voulez-vous quand même lancer le traitement ?", Application.ProductName, _
                                   MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning) <> DialogResult.Yes Then
                    Exit Sub
                End If
            Finally
                Me.Refresh()
                Variables.fMain.ProgressBar.Visible = False
            End Try

            ' Repaints the main window and flushes pending messages before the long recalculation
            ' starts.
            Variables.fMain.Refresh()
            Application.DoEvents()

            'Lancement du traitement de recalcul
            StartTraitement(AddressOf RecalculerAidesAuxRepas, Variables.fMain.ProgressBar)

            ' L'utilisateur a annulé le traitement
            If TraitementAnnule Then Exit Sub

            ' Fermeture de la fenêtre de Recalcul
            If Me.DialogResult = Windows.Forms.DialogResult.OK Then
                ' DialogResult is OK only when RecalculerAidesAuxRepas committed the transaction
                ' and closed the database. Otherwise the form stays open so the user can adjust
                ' the selection.
                Me.Close()
            End If
        End If


    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows a message and focuses the
    ''' faulty control. The last check asks RestoCalcul whether the selected people can be
    ''' recalculated at all.
    ''' </summary>
    Private Function IsSaisieValide() As Boolean

        If Me.cboEtab.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner un établissement", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.cboEtab.Focus()
            Return False
        End If

        If Me.cboAppli.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner une application", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.cboAppli.Focus()
            Return False
        End If

        If Me.cboUsage.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner un usage", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.cboUsage.Focus()
            Return False
        End If

        'Contrôle de saisie de dates
        If Me.dtDateDebut.Value Is Nothing OrElse Not IsDate(Me.dtDateDebut.Value) Then
            MessageBox.Show("Veuillez sélectionner une date de début valide", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.dtDateDebut.Focus()
            Return False
        End If

        If Me.dtDateFin.Value Is Nothing OrElse Not IsDate(Me.dtDateFin.Value) Then
            MessageBox.Show("Veuillez sélectionner une date de fin", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.dtDateFin.Focus()
            Return False
        End If

        ' Compares the two picker values, which are already known to be non-null dates by this
        ' point.
        If Me.dtDateFin.Value < Me.dtDateDebut.Value Then
            MessageBox.Show("La date de fin ne peut pas être inférieure à la date de début", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.dtDateFin.Focus()
            Return False
        End If

        If sLstHote.Trim = "" Then
            MessageBox.Show("Veuillez sélectionner les personnes sur lesquelles appliquer ce recalcul", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.cmdSelectHote.Focus()
            Return False
        End If

        ' Rejected when any selected person has an aid with a maximum amount per period or a
        ' minimum threshold per period. The message explains that such aids cannot be applied
        ' retroactively.
        If RestoCalcul.IsRecalculerAidesAuxRepasRetroactifPossible(Me.cboEtab.Value, Me.cboAppli.Value, Me.cboUsage.Value, CDate(Me.dtDateDebut.Value), CDate(Me.dtDateFin.Value), sLstHote) = False Then
            MessageBox.Show("Vous avez dans votre sélection des personnes qui ont une aide soumise à montant maximum sur une période ou à seuil minimal sur une période." & vbCrLf & _
                            "Cet outil ne permet pas d'appliquer ce genre d'aides rétroactivement.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.cmdSelectHote.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns the earliest action date among journal entries that have a piece and no Bfm_Id. It
    ''' falls back to Now after a failed query, which is reported to the user.
    ''' </summary>
    Private Function GetDateMin() As Date

        Dim sql As String
        Dim ds As DataSet

        sql = "SELECT Min(TSC_Journal.Journal_Date_Heure_Action) AS MinDate "
        sql &= "FROM TSC_Journal "
        sql &= "WHERE TSC_Journal.Journal_Piece IS NOT Null "
        sql &= "AND TSC_Journal.Bfm_Id IS Null "

        ds = New DataSet
        If Variables.BDD.ExecuteSelect(sql, "Liste", ds) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Now
        End If

        ' MIN over no matching rows returns NULL, which also falls back to Now.
        Return CType(IIf(IsDBNull(ds.Tables(0).Rows(0)("MinDate")), Now, ds.Tables(0).Rows(0)("MinDate")), Date)

    End Function

    ''' <summary>
    ''' Runs under StartTraitement with the main progress bar. Erreur stays False until the
    ''' transaction has begun, so failures to open the database or begin the transaction skip the
    ''' rollback below.
    ''' </summary>
    Private Sub RecalculerAidesAuxRepas()

        Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attendre)
        Dim Erreur As Boolean = False

        If Variables.BDD.Open = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Exit_RecalculAide
        End If

        ' Début transaction
        If Variables.BDD.BeginTransaction(False) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo Exit_RecalculAide
        End If

        ' From here on, any route to the exit label rolls back, until the commit succeeds.
        Erreur = True

        ' Clears the shared report so only this run's lines are shown.
        Variables.Rapport.Clear()

        ' Passes the form itself and the state of the unconsumed-reservations checkbox along with
        ' the selection.
        Dim Resultat As RestoCalcul.ResultatRecalcul = RestoCalcul.RecalculerAidesAuxRepas(Me.cboEtab.Value, Me.cboAppli.Value, Me.cboUsage.Value, CDate(Me.dtDateDebut.Value), CDate(Me.dtDateFin.Value), sLstHote, Me, chkAiderRepasResaNonConso.Checked, 0D, 100D)

        StopAnnulation()

        If Resultat.bResultat Then
            ' Le traitement s'est correctement terminé

            'Fin transaction
            If Variables.BDD.CommitTransaction(False) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Exit_RecalculAide
            End If

            ' Cleared right after the commit, so a failure to close the database is only reported
            ' and never triggers a rollback.
            Erreur = False

            'Fermeture de la Base de données      
            If Variables.BDD.Close = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                GoTo Exit_RecalculAide
            End If

            ' The total is always listed. The unchanged, modified (blue) and error (red) counts
            ' appear only when they are nonzero.
            Variables.Rapport.Add("Nombre de passages total : " & Resultat.iNbPassagesTotal, Color.Black)
            If Resultat.iNbPassagesInchanges > 0 Then Variables.Rapport.Add("Nombre de passages inchangés : " & Resultat.iNbPassagesInchanges, Color.Black)
            If Resultat.iNbPassagesModifies > 0 Then Variables.Rapport.Add("Nombre de passages modifiés : " & Resultat.iNbPassagesModifies, Color.Blue)
            If Resultat.iNbPassagesAvecErreur > 0 Then Variables.Rapport.Add("Nombre de passages avec erreur : " & Resultat.iNbPassagesAvecErreur, Color.Red)

            'Affichage du rapport
            Dim frmRapp As New Forms.frmRapport
            frmRapp.Succes = Resultat.bResultat
            frmRapp.AfficheRapport(Variables.Rapport)

            ' This value is what lets cmdOk_Click close the form.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

' Reached after success and after every failure, so the cursor and StopTraitement are always
' reset.
Exit_RecalculAide:

        Windows.Forms.Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.FlecheSablier)

        StopTraitement()

        ' Still True when the recalculation returned no success or the commit failed. A failed
        ' rollback is reported and leaves the database open, since Close is then skipped.
        If Erreur Then
            ' Une erreur s'est produite

            ' Rollback Transaction puis fermeture BDD
            If Variables.BDD.RollbackTransaction(False) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If Variables.BDD.Close = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

    End Sub



End Class
