' Lets the user undo the latest closing (BFM) of an establishment chosen in a combo. Picking a row
' fills the date box with that establishment's last closing date and enables OK only when one
' exists. OK then runs a chain of steps inside one transaction on the shared Variables.BDD
' connection: find the closing's id, clear its link from journal rows, delete it, log an event,
' delete that day's individual balances for the establishment's hosts, commit, close, and show a
' report. Each step runs only if the previous one succeeded; the first failure shows the
' connection's error message and ends the chain.
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Forms
Imports Infragistics
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.Misc
Imports VELRELIA.Graphisme

Public Class frmAnnuleCloture

    ''' <summary>
    ''' Reads message texts from the Message_TSMaintenance resource in the assembly holding the
    ''' Ressources type; the report line after a successful run comes from here.
    ''' </summary>
    Dim rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSMaintenance", GetType(VELRELIA.Ressources.Ressources).Assembly)

#Region " Form "

    Private Sub frmAnnuleCloture_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.defaire.png")
        Me.cboEtab.Init()
    End Sub

    Private Sub frmAnnuleCloture_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select

    End Sub

#End Region

#Region " Combo "

    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected

        Dim dateBFM As Date

        ' RowSelected can fire with no selected row; exiting then keeps the previous date and
        ' button state.
        If Me.cboEtab.SelectedRow Is Nothing Then Exit Sub

        dateBFM = GetLastDateBFM(Me.cboEtab.Value)

        ' A Date holding Nothing is the default date, read here as "no closing found". Clearing
        ' the box and disabling OK stops cmdOk_Click from running without a date.
        If dateBFM = Nothing Then
            Me.txtDate.Text = ""
            Me.cmdOk.Enabled = False
        Else
            Me.txtDate.Text = dateBFM.ToShortDateString
            Me.cmdOk.Enabled = True
        End If

    End Sub

#End Region

#Region " Validation "

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Dim pRequete As String
        Dim oDataSet As DataSet
        Dim iIdBfm As Integer
        Dim sRaison As String
        Dim oFrmRapport As frmRapport

        ' The wait cursor is reset at the end of the method, since every branch falls through to
        ' it.
        Cursor.Current = Curseur(Affichage.Curseurs.Attente)

        ' Empties the shared report so the report shows only lines from this run.
        Variables.Rapport.Clear()

        'On ouvre la connexion
        If Variables.BDD.Open() = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        'On commence la transaction
        ElseIf Variables.BDD.BeginTransaction(False) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Else
            'On récupère l'Id du BFM
            pRequete = "SELECT Bfm_Id "
            pRequete += "FROM TSC_Bfm "
            pRequete += "WHERE Etab_Id = " & Me.cboEtab.Value & " "
            ' The closing is found by establishment plus the date shown in txtDate, converted to
            ' the database date format, so the box must still hold the date set on row selection.
            pRequete += "AND Bfm_Date = " & Conversion.Convert.ToDateBDD(txtDate.Text) & " "

            oDataSet = New DataSet
            If Variables.BDD.ExecuteSelect(pRequete, "BFM", oDataSet, False) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                iIdBfm = oDataSet.Tables(0).Rows(0).Item("Bfm_Id")

                'Suppression de la liaison entre le BFM et les mouvements journalisés (s'il y en a)
                pRequete = "UPDATE TSC_Journal "
                pRequete += "SET "
                pRequete += "Bfm_Id = Null "
                ' Journal rows lose their link to the closing before it is deleted, so none is
                ' left pointing to a removed Bfm_Id.
                pRequete += "WHERE Bfm_Id = " & iIdBfm & " "

                If Variables.BDD.ExecuteUpdate(pRequete, False) = False Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    'Suppression du BFM
                    pRequete = "DELETE "
                    pRequete += "FROM TSC_Bfm "
                    pRequete += "WHERE Bfm_Id = " & iIdBfm & " "

                    'Exécution de la requète
                    If Variables.BDD.ExecuteDelete(pRequete, False) = False Then
                        MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        'On mémorise l'évèn pour la clôture supprimée
                        Dim dtNouveauBfm As New Date
                        ' The shown short-date text is parsed back with the current culture to
                        ' build the event wording.
                        dtNouveauBfm = CType(Me.txtDate.Text, Date)

                        sRaison = ""
                        ' The establishment name is added only when the combo lists more than one
                        ' establishment. The event text is then the month name and four-digit
                        ' year, plus " (name)" in that case.
                        If Me.cboEtab.Rows.Count > 1 Then
                            sRaison = " (" & Me.cboEtab.Texte & ")"
                        End If

                        'Evènement
                        SetEvenSoft(Acte.SuppressionBFM, "Suppression Clôture de " & dtNouveauBfm.ToString("MMMM yyyy") & sRaison)

                        'suppression des soldes individuels
                        pRequete = "DELETE "
                        pRequete += "   FROM TSC_HoteCompte "
                        pRequete += " WHERE HoteCompte_Date = " & Conversion.Convert.ToDateBDD(CStr(Me.txtDate.Text)) & " "
                        ' The Exists filter limits the deletion to balances of hosts in the
                        ' selected establishment, so other establishments' balances on the same
                        ' date are kept.
                        pRequete += "   AND Exists ("
                        pRequete += " SELECT 1"
                        pRequete += "   FROM TSF_Hote AS H "
                        pRequete += " WHERE H.Etab_Id = " & Me.cboEtab.Value
                        pRequete += "   AND H.Hote_Id = TSC_HoteCompte.Hote_Id"
                        pRequete += ")"

                        If Variables.BDD.ExecuteDelete(pRequete, False) = False Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                        'Validation de la transaction
                        ElseIf Variables.BDD.CommitTransaction(False) = False Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                        'On ferme la connexion
                        ElseIf Variables.BDD.Close() = False Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                        Else
                            ' The report line is the resource text keyed by the form name plus
                            ' ".AnnulationCloture", followed by the date text. It is shown in a
                            ' new frmRapport.
                            Variables.Rapport.Add(rmMessage.GetObject(Me.Name & ".AnnulationCloture") & Me.txtDate.Text)

                            oFrmRapport = New frmRapport
                            oFrmRapport.AfficheRapport(Variables.Rapport)
                        End If
                    End If
                End If
            End If
        End If

        Cursor.Current = Curseur(Affichage.Curseurs.Defaut)

    End Sub

#End Region

End Class
