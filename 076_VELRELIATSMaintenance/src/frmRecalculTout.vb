' Form that retroactively recalculates passages for one establishment, one application, one usage
' (or every usage), a date range and a chosen set of people. Selecting an establishment or
' application refreshes the usage list and the allowed dates. OK validates the input, asks for
' confirmation, backs up the database to a temp file, then hands RecalculerTout to StartTraitement
' with the main progress bar. RecalculerTout chains three RestoCalcul passes inside one
' transaction and commits only if all of them succeed; any failure jumps to FinTraitement, which
' rolls back. The field sLstHote carries the people selection from the selector through validation
' to every pass.
Imports VELRELIA.Forms
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.DataClass
Imports VELRELIA.Affichage
Imports System.Threading
Imports System.Windows.Forms
Imports System.Resources
Imports VELRELIA.TSResto
Imports Infragistics.Win

Public Class frmRecalculTout

    ''' <summary>
    ''' rmMessage supplies the confirmation text keyed by the form name, rmMessageTSReserv the
    ''' ValraZo warning, and rmUsage the label of the "none" usage entry added by RemplirComboUsage.
    ''' </summary>
    Dim rmMessage As New ResourceManager("VELRELIA.Ressources.Message_TSMaintenance", GetType(Ressources.Ressources).Assembly)
    Dim rmMessageTSReserv As New ResourceManager("VELRELIA.Ressources.Message_TSReserv", GetType(Ressources.Ressources).Assembly)
    Dim rmUsage As New ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Filled by cmdSelectHote_Click from frmHoteSelect.Valeur; empty means no selection, which
    ''' IsSaisieValide rejects. It is passed unchanged to every RestoCalcul call.
    ''' </summary>
    Dim sLstHote As String = ""

#Region "OnLoad"
    Private Sub frmRecalculTout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.defaire.png")

        ' Both dates are capped at today so a recalculation cannot reach future days, and the end
        ' date defaults to today.
        dtDateDebut.MaxDate = Now.ToShortDateString
        dtDateFin.MaxDate = Now.ToShortDateString
        dtDateFin.Value = dtDateFin.MaxDate

        ' Application

        VELRELIA.Global.Controls.RempliCombo(Variables.ListAppliAide, cboAppli)

        ' Choix par défaut
        cboAppli.Rows(0).Selected = True
        ' Row 0 is selected first as a fallback, then the Resto_Scolaire row is selected if it
        ' exists. Each selection raises cboAppli_RowSelected, which fills the usage combo.
        Dim uRow As UltraWinGrid.UltraGridRow
        For Each uRow In cboAppli.Rows
            If uRow.Cells(0).Value = VELRELIA.Global.Appli.Resto_Scolaire Then
                uRow.Selected = True
            End If
        Next

        ' The option is shown only when both TS_Reservation and Centre_Loisirs are active;
        ' otherwise it stays at its designer state and is still passed to RecalculerAidesAuxRepas.
        chkAiderRepasResaNonConso.Visible = Variables.ListAppli(VELRELIA.Global.Appli.TS_Reservation).IsActivate AndAlso Variables.ListAppli(VELRELIA.Global.Appli.Centre_Loisirs).IsActivate

        cboEtab.Init()
    End Sub
#End Region

#Region "Gestion des touches"
    Private Sub frmRecalculTout_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub
#End Region

#Region "Remplissage combo usage"
    ''' <summary>
    ''' Leaves without refreshing while no application is chosen, because the usage list depends on
    ''' it. With a last BFM date, the earliest allowed start is the next day: a last date of 31/03
    ''' gives a minimum and start of 01/04. Otherwise GetDateMin gives the bound.
    ''' </summary>
    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        If cboAppli.SelectedRow Is Nothing Then Exit Sub
        RemplirComboUsage()

        Dim dDateMaj As Date = VELRELIA.Global.Data.GetLastDateBFM(cboEtab.Value)
        ' Comparing a Date to Nothing tests for the default Date value, which here means no BFM
        ' date was returned.
        If dDateMaj = Nothing Then
            Dim dDateDebut As Date = GetDateMin()
            dtDateDebut.MinDate = dDateDebut.ToShortDateString
            dtDateFin.MinDate = dDateDebut.ToShortDateString()
            dtDateDebut.Value = dDateDebut.ToShortDateString()
        Else
            dtDateDebut.MinDate = dDateMaj.AddDays(1)
            dtDateFin.MinDate = dDateMaj.AddDays(1)
            dtDateDebut.Value = dDateMaj.AddDays(1)
        End If

        ' Only the proposed value is clamped to the start of the current school year. MinDate
        ' stays where it was set, so the user can still pick an earlier day down to that bound.
        If dtDateDebut.Value < VELRELIA.Global.Data.GetDateDebutAnneeScolaire(Now) Then
            dtDateDebut.Value = VELRELIA.Global.Data.GetDateDebutAnneeScolaire(Now)
        End If
    End Sub
#End Region

#Region "Remplissage combo usage"
    ''' <summary>
    ''' Changing the application rebuilds the usage list. The date bounds are not recomputed, since
    ''' they depend only on the establishment.
    ''' </summary>
    Private Sub cboAppli_RowSelected(ByVal sender As Object, ByVal e As UltraWinGrid.RowSelectedEventArgs) Handles cboAppli.RowSelected
        RemplirComboUsage()
    End Sub
#End Region

#Region "Refuser de désactiver l'aide aux repas non consommés"
    Private Sub chkAiderRepasResaNonConso_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAiderRepasResaNonConso.CheckedChanged
        ' With the ValraZo specificity, unchecking asks for confirmation, and Yes puts the
        ' check back. Rechecking raises this event again, but Checked is then True, so nothing is
        ' asked twice.
        If chkAiderRepasResaNonConso.Checked = False AndAlso
           Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo) AndAlso
           MessageBox.Show(rmMessageTSReserv.GetString("frmDebitReservNonConso.MsgBoxValraZoRefuseAider"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
            chkAiderRepasResaNonConso.Checked = True
            Exit Sub
        End If
    End Sub
#End Region

#Region "Sélectionner l'id des personnes"
    ''' <summary>
    ''' Opens the people selector with its three Filtre flags set to False. Cancelling clears any
    ''' earlier selection rather than keeping it.
    ''' </summary>
    Private Sub cmdSelectHote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectHote.Click
        Dim fFicheSelect As New frmHoteSelect
        fFicheSelect.FiltreFicheBloque = False
        fFicheSelect.FiltreFicheCache = False
        fFicheSelect.FiltreFicheSupprime = False
        If fFicheSelect.ShowDialog = Windows.Forms.DialogResult.OK Then
            sLstHote = fFicheSelect.Valeur
        Else
            sLstHote = ""
        End If

        fFicheSelect.Dispose()
        fFicheSelect = Nothing

        ' The count comes from splitting on commas, so "12,15,20" shows 3. IIf evaluates both
        ' arms, which is harmless here because splitting an empty string yields one empty item.
        lblQuantiteHote.Text = IIf(sLstHote = "", "0", sLstHote.Split(","c).Length)
    End Sub
#End Region

#Region "Button Ok"
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
#Region "Vérif25082 - Fenêtre de confirmation"
        ' The [NBHOTE] placeholder is replaced by the count, and an "s" is appended when it
        ' exceeds 1. For example, 3 people gives "...s ?". Any answer other than Yes stops here.
        If IsSaisieValide() = False Then Exit Sub

        Dim sMessage As String = rmMessage.GetString(Me.Name & ".MsgBoxConfirmeRecalculTout")
        sMessage = sMessage.Replace("[NBHOTE]", lblQuantiteHote.Text)
        sMessage = sMessage & IIf(Conversion.Convert.SiDbNull(lblQuantiteHote.Text, Conversion.Convert.RetourDbNull.Zero) > 1, "s", "") & " ?"
        If Windows.Forms.MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) <> Windows.Forms.DialogResult.Yes Then Exit Sub
#End Region

        ' A timestamped backup is taken before anything changes. Underscores replace colons in the
        ' time part so the name is valid as a file name.
        VELRELIA.Global.Variables.fMain.ProgressBar.Position = 0
        VELRELIA.Global.Variables.fMain.ProgressBar.Visible = True
        VELRELIA.Global.Variables.fMain.ProgressBar.LabelMessage = "Sauvegarde de la base de données avant modification ..."
        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Sablier)
        Try
            Refresh()
            Dim sNomFichierSave As String = "AvantRecalculTout_" & Now.ToString("yyyy-MM-dd HH_mm_ss")
            Application.DoEvents()
            VELRELIA.Global.DataBase.SaveBDDDansTemp(sNomFichierSave)
        Catch ex As Exception
            ' If the backup fails, the user may still continue. Only Yes proceeds; No or Cancel
            ' leave the method.
            If Windows.Forms.MessageBox.Show("La sauvegarde automatique de sécurité a échoué." & vbNewLine & "(Détail : " & ex.Message & ")" & vbNewLine & vbNewLine & "Voulez-vous quand même lancer le traitement ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then Exit Sub
        Finally
            ' Finally runs even when the Catch exits the method, so the progress bar is hidden in
            ' every case.
            Refresh()
            VELRELIA.Global.Variables.fMain.ProgressBar.Visible = False
        End Try
        VELRELIA.Global.Variables.fMain.Refresh()
        Application.DoEvents()

        Cursor.Current = Affichage.Curseur(Affichage.Curseurs.Normal)
        ' RecalculerTout is passed as a ThreadStart. The form closes only when RecalculerTout has
        ' set DialogResult to OK, which happens only after a commit and the report.
        StartTraitement(New ThreadStart(AddressOf RecalculerTout), VELRELIA.Global.Variables.fMain.ProgressBar)

        If TraitementAnnule = True Then Exit Sub

        If DialogResult = DialogResult.OK Then Me.Close()
    End Sub
#End Region

#Region "Button Annuler"
    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Checks run in order. The first failure shows a message, focuses the offending control and
    ''' returns False. The last check asks RestoCalcul whether meal aids can be applied
    ''' retroactively to this selection; it blocks people whose aid has a period maximum amount or a
    ''' period minimum threshold.
    ''' </summary>
    Private Function IsSaisieValide() As Boolean
        If cboEtab.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner un établissement", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cboEtab.Focus()
            Return False
        End If

        If cboAppli.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner une application", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cboAppli.Focus()
            Return False
        End If

        If cboUsage.Value Is Nothing Then
            MessageBox.Show("Veuillez sélectionner un usage", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cboUsage.Focus()
            Return False
        End If

        ' The control can hold no value at all, so Nothing is tested before IsDate.
        If dtDateDebut.Value Is Nothing OrElse Not IsDate(dtDateDebut.Value) Then
            MessageBox.Show("Veuillez sélectionner une date de début valide", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            dtDateDebut.Focus()
            Return False
        End If

        If dtDateFin.Value Is Nothing OrElse Not IsDate(dtDateFin.Value) Then
            MessageBox.Show("Veuillez sélectionner une date de fin", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            dtDateFin.Focus()
            Return False
        End If

        ' Only an end date strictly before the start is rejected, so a single-day range is
        ' allowed.
        If dtDateFin.Value < dtDateDebut.Value Then
            MessageBox.Show("La date de fin ne peut pas être inférieure à la date de début", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            dtDateFin.Focus()
            Return False
        End If

        If sLstHote.Trim = "" Then
            MessageBox.Show("Veuillez sélectionner les personnes sur lesquelles appliquer ce recalcul", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cmdSelectHote.Focus()
            Return False
        End If

        If Not RestoCalcul.IsRecalculerAidesAuxRepasRetroactifPossible(cboEtab.Value, cboAppli.Value, cboUsage.Value, dtDateDebut.Value, dtDateFin.Value, sLstHote) Then
            MessageBox.Show("Vous avez dans votre sélection des personnes qui ont une aide soumise à montant maximum sur une période ou à seuil minimal sur une période." & vbNewLine &
                            "Cet outil ne permet pas d'appliquer ce genre d'aides rétroactivement.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cmdSelectHote.Focus()
            Return False
        End If

        Return True
    End Function

#Region "Récupération date la plus ancienne de début de recalcul"
    ''' <summary>
    ''' Returns the oldest action date among journal entries that have a piece and no BFM id. It
    ''' falls back to Now when the query fails (after showing the error) or when no row matches,
    ''' because Min then gives NULL.
    ''' </summary>
    Private Function GetDateMin() As Date
        Dim sSQL As String = "SELECT Min(TSC_Journal.Journal_Date_Heure_Action) AS MinDate "
        sSQL &= "FROM TSC_Journal "
        sSQL &= "WHERE TSC_Journal.Journal_Piece IS NOT Null "
        sSQL &= "AND TSC_Journal.Bfm_Id IS Null "

        Dim ds As New DataSet
        If Variables.BDD.ExecuteSelect(sSQL, "Liste", ds) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Now
        End If

        Return IIf(IsDBNull(ds.Tables(0).Rows(0)("MinDate")), Now, ds.Tables(0).Rows(0)("MinDate"))
    End Function
#End Region

#Region "Recalcule les prix des services"
    ''' <summary>
    ''' bOuvertureTransac records whether a transaction is open, so FinTraitement knows whether to
    ''' roll back. The report is cleared so it holds only this run's lines.
    ''' </summary>
    Private Sub RecalculerTout()

        Cursor.Current = Curseur(Curseurs.Sablier)
        Dim bOuvertureTransac As Boolean = False

        ' Ouverture de la dans Variables.BDD
        If Not Variables.BDD.Open Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinTraitement
        End If

        ' Transaction
        If Not Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinTraitement
        End If
        bOuvertureTransac = True

        Variables.Rapport.Clear()

        ' The progress bar is split into ranges: tariff mode 0–40, meal aids 40–80 and the
        ' division/quality/bracket pass 80–100. Without TS_Reservation the ranges become 0–55,
        ' 55–60 and 60–100.
        Dim decProgressionDebut As Decimal = 0
        Dim decProgressionFin As Decimal = 40
        Dim decProgressionFinAideAuxRepas As Decimal = 80
        If Variables.ListAppli(VELRELIA.Global.Appli.TS_Reservation).IsActivate = False Then
            decProgressionFin = 55
            decProgressionFinAideAuxRepas = 60
        End If

        ' Traitement principal
        Dim resRecalcul As RestoCalcul.ResultatRecalcul = RestoCalcul.RecalculerPassageModeTarif(cboEtab.Value, cboAppli.Value, cboUsage.Value,
                                                                                                  dtDateDebut.Value, dtDateFin.Value, sLstHote,
                                                                                                  Me, decProgressionDebut, decProgressionFin)

        If resRecalcul.bResultat = False Then GoTo FinTraitement


        ' The None usage means every usage: meal aids are recalculated once for each real usage
        ' row. None is inserted only when there are at least two usages, so Rows.Count - 1 is
        ' never zero here. For example, 4 rows means 3 usages get (80 - 40) / 3 ≈ 13.33 points
        ' each.
        If cboUsage.Value = VELRELIA.Global.Usage.None Then
            Dim decProgressionParUsage As Decimal = CDec(decProgressionFinAideAuxRepas - decProgressionFin) / CDec(cboUsage.Rows.Count - 1)
            Dim uRow As UltraWinGrid.UltraGridRow
            For Each uRow In cboUsage.Rows
                If uRow.Cells("Code").Value <> VELRELIA.Global.Usage.None Then
                    resRecalcul = RestoCalcul.RecalculerAidesAuxRepas(cboEtab.Value, cboAppli.Value, uRow.Cells("Code").Value, dtDateDebut.Value, dtDateFin.Value, sLstHote,
                                                                      Me, chkAiderRepasResaNonConso.Checked, decProgressionFin, decProgressionFin + decProgressionParUsage)

                    If resRecalcul.bResultat = False Then GoTo FinTraitement
                    ' Moving the start forward makes each usage's range begin where the previous
                    ' one ended.
                    decProgressionFin = decProgressionFin + decProgressionParUsage
                End If
            Next
        Else
            ' Traitement principal
            resRecalcul = RestoCalcul.RecalculerAidesAuxRepas(cboEtab.Value, cboAppli.Value, cboUsage.Value, dtDateDebut.Value, dtDateFin.Value, sLstHote,
                                                                  Me, chkAiderRepasResaNonConso.Checked, decProgressionFin, decProgressionFinAideAuxRepas)

            If resRecalcul.bResultat = False Then GoTo FinTraitement

        End If

        ' resRecalcul is overwritten by each pass, so the counts logged and reported below come
        ' from this last pass only. StopAnnulation is called before the result is checked.
        resRecalcul = RestoCalcul.RecalculerPassageDivisionQualiteTranche(cboEtab.Value, cboAppli.Value, cboUsage.Value, dtDateDebut.Value, dtDateFin.Value, sLstHote,
                                                                          Me, decProgressionFinAideAuxRepas, 100)

        StopAnnulation()

        If resRecalcul.bResultat = False Then GoTo FinTraitement

        ' The flag is cleared right after a successful commit, so the later Close failure path
        ' does not attempt a rollback.
        If Not Variables.BDD.CommitTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinTraitement
        End If

        bOuvertureTransac = False
        If Not Variables.BDD.Close Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo FinTraitement
        End If

        ' The event log is written after the commit, and its empty Catch keeps a logging failure
        ' from affecting the committed result.
        Try
            If resRecalcul.bResultat AndAlso resRecalcul.iNbPassagesModifies > 0 Then
                Dim sDesc As String = "Modification rétroactive sur tout de " & resRecalcul.iNbPassagesModifies & " passage" & IIf(resRecalcul.iNbPassagesModifies > 1, "s", "") & " '"
                sDesc &= cboUsage.Text
                sDesc &= "' entre le " & dtDateDebut.Value.ToShortDateString & " et le " & dtDateFin.Value.ToShortDateString
                VELRELIA.Global.Evenement.SetEvenSoft(VELRELIA.Global.Acte.Maintenance_Usage, sDesc)
            End If
        Catch ex As Exception
        End Try

        ' The total is always reported. The unchanged, modified and error counts appear only when
        ' non-zero, coloured black, blue and red.
        Variables.Rapport.Add("Nombre de passages total : " & resRecalcul.iNbPassagesTotal, Color.Black)
        If resRecalcul.iNbPassagesInchanges > 0 Then Variables.Rapport.Add("Nombre de passages inchangés : " & resRecalcul.iNbPassagesInchanges, Color.Black)
        If resRecalcul.iNbPassagesModifies > 0 Then Variables.Rapport.Add("Nombre de passages modifiés : " & resRecalcul.iNbPassagesModifies, Color.Blue)
        If resRecalcul.iNbPassagesAvecErreur > 0 Then Variables.Rapport.Add("Nombre de passages avec erreur : " & resRecalcul.iNbPassagesAvecErreur, Color.Red)

        Dim fRapport As New frmRapport
        fRapport.Succes = resRecalcul.bResultat
        fRapport.AfficheRapport(Variables.Rapport)

        ' This line is reached only on success; cmdOK_Click relies on it to close the form.
        DialogResult = Windows.Forms.DialogResult.OK

' Both success and failure paths end here. A rollback and close happen only while a transaction is
' still open, and a failed rollback skips the close.
FinTraitement:
        Cursor.Current = Curseur(Curseurs.Normal)
        StopTraitement()
        If bOuvertureTransac Then
            If Not Variables.BDD.RollbackTransaction(False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If Not Variables.BDD.Close Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
    End Sub
#End Region

#Region "Remplissage combo Usage"
    ''' <summary>
    ''' The None entry is inserted at the top only when the application has more than one usage, so
    ''' "all usages" is offered only when there is a real choice. Its label comes from the rmUsage
    ''' resource.
    ''' </summary>
    Private Sub RemplirComboUsage()
        Dim vlistUsage As Infragistics.Win.ValueList = VELRELIA.Global.Liste.ListeUsage(cboAppli.Value)
        If vlistUsage.ValueListItems.Count > 1 Then vlistUsage.ValueListItems.Insert(0, Usage.None, rmUsage.GetObject(Usage.None))
        VELRELIA.Global.Controls.RempliCombo(vlistUsage, cboUsage)
    End Sub
#End Region
End Class
