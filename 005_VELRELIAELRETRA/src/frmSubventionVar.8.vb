' Recalculates one variable subsidy for every receivable of a chosen period and establishment
' inside a single database transaction, and also switches the form's tabs and loads the form. The
' attribution routine takes its inputs from the attribution combo boxes and the optional filter,
' and asks the user to confirm. For each receivable it then computes the amount and compares it
' with the stored subsidy amounts. It writes any change and recalculates that receivable. Every
' failure or cancellation jumps to a shared exit that rolls back and closes the connection only
' while a transaction is open. AttribSubventionVar_EnCours stays True for the whole run, and the
' success flag is set only after commit and close both succeed.
Imports VELRELIA.Global
Imports VELRELIA.Forms

Partial Public Class frmSubventionVar
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Progress appears in the main window's progress bar. TraitementAnnule is checked before,
    ''' during and after the loop, so a cancel request rolls back every receivable already processed
    ''' in this run.
    ''' </summary>
    Private Sub AttribSubventionVar()
        Me.AttribSubventionVar_EnCours = True
        ' Tells the exit block whether it must roll back. It becomes True only after
        ' BeginTransaction succeeds and returns to False once the commit succeeds.
        Dim InTransaction As Boolean = False

        Dim PeriodeId, EtabId, SubventionId, CreanceId As Integer
        Dim MntCalcul As Integer
        Dim SqlSelect As String

        Dim oSubventionMnt As DataSet
        Dim SubventionRetenueId As Integer


        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        If Not BDD.Open() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo TraitementTermine
        End If

        If Not BDD.BeginTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo TraitementTermine
        End If
        InTransaction = True

        Dim tSubventions As New DataSet

        PeriodeId = cboPeriodeAttribution.Value
        EtabId = cboEtabAttribution.Value
        SubventionId = cboSubventionVarAttribution.Value

        SqlSelect = "  SELECT ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Hote_Id, Hote_Elenom, Hote_Elepre "
        SqlSelect += " FROM ELRETRA_Creance "
        SqlSelect += "   INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id "
        SqlSelect += " WHERE ELRETRA_Creance.Periode_Id = " & PeriodeId
        SqlSelect += "   AND ELRETRA_Creance.Etab_Id = " & EtabId
        ' Also limits rows to the establishments the user is authorised for. When
        ' filtreAttribution is checked, its WhereValue text is appended after this condition, so
        ' that text has to supply its own AND.
        SqlSelect += "   AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        If filtreAttribution.Checked Then
            SqlSelect += filtreAttribution.WhereValue
        End If

        If Not BDD.ExecuteSelect(SqlSelect, "Creances", tSubventions, False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo TraitementTermine
        End If

        ' With zero rows, or with a No answer, the loop is skipped. The code still falls through
        ' to commit and close, and sets the success flag.
        If tSubventions.Tables("Creances").Rows.Count > 0 AndAlso msgBox.Show("Cette opération va mettre à jour les droits à cette aide variable pour " & tSubventions.Tables("Creances").Rows.Count & " créances." & vbCrLf & vbCrLf & "La mise à jour peut durer plusieurs minutes. Ne pas éteindre l'ordinateur pendant ce temps." & vbCrLf & vbCrLf & "Voulez-vous continuer ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            If TraitementAnnule() Then GoTo TraitementTermine
            fMain.ProgressBar.Position = 0
            fMain.ProgressBar.Visible = True

            'enregistrement des subventions dans la table ELRETRA_SubventionMnt
            Dim Percent As Decimal = 0
            Dim SubventionEnregistre As Boolean = False
            Dim AddSubvention As Boolean = True
            ' This motif id is used only for newly added amounts. If the returned id is below 1,
            ' the whole run stops and rolls back.
            SubventionRetenueId = VELRELIA.Global.ELRETRA.GetIdSubventionMotif("")
            If SubventionRetenueId < 1 Then GoTo TraitementTermine
            For Each dRow As DataRow In tSubventions.Tables("Creances").Rows

                If TraitementAnnule() Then GoTo TraitementTermine

                CreanceId = dRow("Creance_Id")

                'calcul de la subvention
                MntCalcul = VELRELIA.Global.ELRETRA.CalculerMntSubventionVar(CreanceId, SubventionId, Nothing)
                ' A negative amount counts as a calculation failure. Zero is accepted: it can
                ' overwrite a different stored amount, but it never creates a new entry.
                If MntCalcul < 0 Then GoTo TraitementTermine


                'lecture des limites de l'hote
                oSubventionMnt = VELRELIA.Global.ELRETRA.SelectListeSubventionMnt(dRow("Creance_Id"))
                If oSubventionMnt Is Nothing Then GoTo TraitementTermine

                SubventionEnregistre = False
                AddSubvention = True
                ' A stored row for this subsidy is rewritten, keeping its own motif, only when its
                ' amount differs from the calculated one. Any matching row, even one with an equal
                ' amount, prevents a new entry from being added.
                For Each oSubventionMntRow As DataRow In oSubventionMnt.Tables("SubventionMnt").Rows
                    If oSubventionMntRow("Subvention_Id") = SubventionId Then
                        If oSubventionMntRow("SubventionAttrib_Mnt") <> MntCalcul Then
                            'remise à jour du montant
                            If Not VELRELIA.Global.ELRETRA.AppliquerSubventionMontant(dRow("Creance_Id"), dRow("Hote_Id"), PeriodeId, SubventionId, oSubventionMntRow("SubventionMotif_Id"), MntCalcul, dRow("Hote_Elenom"), dRow("Hote_Elepre")) Then GoTo TraitementTermine
                            SubventionEnregistre = True
                        End If
                        AddSubvention = False
                    End If
                Next
                If AddSubvention AndAlso MntCalcul > 0 Then
                    If Not VELRELIA.Global.ELRETRA.AppliquerSubventionMontant(dRow("Creance_Id"), dRow("Hote_Id"), PeriodeId, SubventionId, SubventionRetenueId, MntCalcul, dRow("Hote_Elenom"), dRow("Hote_Elepre")) Then GoTo TraitementTermine
                    SubventionEnregistre = True
                End If

                'le montant de la subvention a changé => on recalcule la créance
                If SubventionEnregistre Then
                    If Not VELRELIA.Global.ELRETRA.RecalculerCreance(dRow("Hote_Id"), PeriodeId) Then GoTo TraitementTermine
                End If

                If TraitementAnnule() Then GoTo TraitementTermine
                ' Each receivable adds 100 divided by the row count. With 8 receivables the bar
                ' moves by 12.5 per step and shows 100.0% after the last one.
                Percent += (100 / tSubventions.Tables("Creances").Rows.Count)
                fMain.ProgressBar.Position = Percent
                fMain.ProgressBar.LabelMessage = Percent.ToString("0.0") & "%"

            Next
        End If
        If TraitementAnnule() Then GoTo TraitementTermine

        If Not BDD.CommitTransaction(False) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo TraitementTermine
        End If
        InTransaction = False
        If Not BDD.Close() Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            GoTo TraitementTermine
        End If

        Me.AttribSubventionVar_RealiseeAvecSucces = True

TraitementTermine:

        ' If the rollback fails, the close is skipped and control goes straight to the cursor
        ' reset.
        If InTransaction Then
            If Not BDD.RollbackTransaction() Then
                GoTo TraitementTermine2
            End If
            If Not BDD.Close() Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If

        End If

TraitementTermine2:
        ' Every path reaches this point, on success or failure, so the wait cursor, the running
        ' flag and StopTraitement are reset after each run.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)
        Me.AttribSubventionVar_EnCours = False
        Me.StopTraitement()
    End Sub


    Public Sub AfficheEdit()
        Me.tabSubventionVar.SelectedTab = Me.tabSubventionVar.Tabs("Edition")
    End Sub

    Public Sub AfficheAttribution()
        Me.tabSubventionVar.SelectedTab = Me.tabSubventionVar.Tabs("Attribution")
    End Sub

    ''' <summary>
    ''' The form stays hidden while its tabs load. It is shown and focused only after the
    ''' Attribution tab has been marked and selected and both loading routines have run.
    ''' </summary>
    Public Overrides Sub ChargeFeuille()
        'feuille invisible
        Me.Visible = False
        'Onglet Attribution visible
        Me.tabSubventionVar.Tabs("Attribution").Tag = True
        tabSubventionVar.Tabs("Attribution").Selected = True

        ChargeTabSubventionVar()
        ResetTab()
        Me.Visible = True
        Me.Focus()

    End Sub

End Class
