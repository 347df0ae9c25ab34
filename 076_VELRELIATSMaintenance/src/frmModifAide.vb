' Lets the user recompute aid debit amounts in journal entries not yet linked to a Bfm_Id, for one
' establishment, application, usage and date range. Load fills the application list and caps both
' date pickers at today. Choosing an establishment refills the usage list and sets the earliest
' allowed start date. OK validates the inputs and selects the matching journal rows. Each row
' whose debit differs from the current amount in AID_Aide is rewritten by ModifAide, with the
' difference moved onto the same piece's rows that have no Aide_Id. Every change is logged in the
' shared Variables.Rapport, which is then shown in frmRapport.
Imports System.Windows.Forms
Imports Infragistics.Win
Imports VELRELIA.[Global]
Public Class frmModifAide

    ''' <summary>
    ''' Supplies the localized text for report lines, looked up by the key formed from the form name
    ''' plus ".ModifAide".
    ''' </summary>
    Dim rmMessage As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSMaintenance", GetType(VELRELIA.Ressources.Ressources).Assembly)

#Region " Contrôles "

    Private Sub frmModifAide_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.aide.png")

        ' Round-tripping through the short date string drops the time part, so both pickers allow
        ' dates up to today at midnight.
        dtDateDebut.MaxDate = CDate(Now.ToShortDateString)
        dtDateFin.MaxDate = CDate(Now.ToShortDateString)

        dtDateFin.Value = dtDateFin.MaxDate

        [Global].Controls.RempliCombo(Variables.ListAppliAide, cboAppli)

        ' The first row is a fallback selection; the loop below then selects the row whose first
        ' cell equals [Global].Appli.Aide, if one exists.
        cboAppli.Rows(0).Selected = True

        For Each row As UltraWinGrid.UltraGridRow In cboAppli.Rows()
            If row.Cells.Item(0).Value = [Global].Appli.Aide Then
                row.Selected = True
            End If
        Next

        cboEtab.Init()

    End Sub

    Private Sub frmModifAide_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode

            Case Keys.Escape
                Me.Close()

        End Select

    End Sub

    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected

        Dim DerniereDateBFM As Date

        If Not cboAppli.SelectedRow Is Nothing Then
            ' The usage list is refilled here as well because an application may already be
            ' selected before the establishment is chosen.
            [Global].Controls.RempliCombo(Liste.ListeUsage(cboAppli.Value), cboUsage)
            DerniereDateBFM = [Global].Data.GetLastDateBFM(cboEtab.Value)
            ' A Date compared with Nothing tests for the default date, meaning no last date came
            ' back. In that case the floor becomes the earliest unlinked journal date from
            ' GetDateMin.
            If DerniereDateBFM = Nothing Then
                Dim DateMin As Date = GetDateMin()
                dtDateDebut.MinDate = DateMin.ToShortDateString
                dtDateFin.MinDate = DateMin.ToShortDateString
                dtDateDebut.Value = DateMin.ToShortDateString
            Else
                ' The floor is the day after the last date, e.g. a last date of 31 January gives 1
                ' February as the earliest start and end.
                dtDateDebut.MinDate = DerniereDateBFM.AddDays(1)
                dtDateFin.MinDate = DerniereDateBFM.AddDays(1)
                dtDateDebut.Value = DerniereDateBFM.AddDays(1)
            End If
            ' The start is never left before the start of the current school year, even when the
            ' floor computed above is earlier.
            If dtDateDebut.Value < [Global].Data.GetDateDebutAnneeScolaire(Now) Then
                dtDateDebut.Value = [Global].Data.GetDateDebutAnneeScolaire(Now)
            End If
        End If

    End Sub

    ''' <summary>
    ''' The usage choices depend on the application, so they are rebuilt whenever it changes.
    ''' </summary>
    Private Sub cboAppli_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboAppli.RowSelected

        [Global].Controls.RempliCombo(Liste.ListeUsage(cboAppli.Value), cboUsage)

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        Dim Aide As Integer
        Dim Ecart As Integer

        Dim Journal As DataRow
        Dim ds As DataSet
        Dim Rap As Forms.frmRapport

        Dim SQL As String

        If Not IsSaisieValide() Then Exit Sub

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Attente)

        ' The shared report is cleared so it holds only this run's messages.
        Variables.Rapport.Clear()

        SQL = "SELECT TSC_Journal.Journal_Piece, TSC_Journal.Journal_Mnt_Debit, TSC_Journal.Aide_Id "
        SQL = SQL & "FROM TSC_Journal INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id "
        SQL = SQL & "WHERE TSC_Journal.Journal_Piece IS NOT Null "
        SQL = SQL & "AND TSC_Journal.Bfm_Id IS Null "
        SQL = SQL & "AND TSC_Journal.Aide_Id IS NOT Null "
        ' Values are concatenated directly into the SQL. The journal is joined to TSF_Hote so rows
        ' can be filtered by establishment, and the act code is derived from the chosen
        ' application.
        SQL = SQL & "AND TSF_Hote.Etab_Id = " & cboEtab.Value & " "
        SQL = SQL & "AND TSC_Journal.Journal_Acte = " & [Global].Data.GetActe(cboAppli.Value) & " "
        SQL = SQL & "AND TSC_Journal.Journal_Usage = " & cboUsage.Value & " "
        SQL = SQL & "AND TSC_Journal.Journal_Date_Heure_Action >= " & Conversion.Convert.ToDateBDD(dtDateDebut.Value) & " "
        ' The range is half-open: the start is inclusive and the end is the day after dtDateFin,
        ' exclusive. An end of 15 March therefore becomes < 16 March, keeping all of that day.
        SQL = SQL & "AND TSC_Journal.Journal_Date_Heure_Action < " & Conversion.Convert.ToDateBDD(dtDateFin.Value.AddDays(1)) & " "

        ds = New DataSet
        If Not Variables.BDD.ExecuteSelect(SQL, "Liste", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            ' Ecart is the recorded debit minus the current aid. For example, a debit of 500
            ' against an aid of 450 gives Ecart 50. The aid row becomes 450 and the piece's other
            ' rows gain 50, so the piece total stays 500.
            For Each Journal In ds.Tables(0).Rows
                Aide = GetAide(Journal.Item("Aide_Id"))
                If Aide <> Journal.Item("Journal_Mnt_Debit") Then
                    Ecart = Journal.Item("Journal_Mnt_Debit") - Aide
                    ModifAide(Journal.Item("Journal_Piece"), Journal.Item("Aide_Id"), Aide, Ecart)
                    ' The amount is stored as an integer and converted by AmountToDecimal only for
                    ' display.
                    Variables.Rapport.Add(rmMessage.GetObject(Me.Name & ".ModifAide") & " (" & Conversion.Convert.AmountToDecimal(Aide) & ")")
                End If
            Next

            If Variables.Rapport.Text.Length = 0 Then
                Variables.Rapport.Add("Aucune modification apportée")
            End If

            Rap = New Forms.frmRapport
            Rap.AfficheRapport(Variables.Rapport)

            ' DialogResult is set only when the select succeeded. After a query error the form
            ' stays open once the cursor is restored.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        End If

        Cursor.Current = VELRELIA.Affichage.Affichage.Curseur(VELRELIA.Affichage.Affichage.Curseurs.Normal)

        If Me.DialogResult = Windows.Forms.DialogResult.OK Then Me.Close()

    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click

        Me.Close()

    End Sub

#End Region

#Region " Verification "

    ''' <summary>
    ''' The checks run in order; the first one that fails shows a message, focuses its control and
    ''' returns False.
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

        If dtDateFin.Value < dtDateDebut.Value Then
            MessageBox.Show("La date de fin ne peut pas être inférieure à la date de début", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            dtDateFin.Focus()
            Return False
        End If

        Return True

    End Function

#End Region

#Region " Méthodes Accès BDD "

    ''' <summary>
    ''' Returns the earliest action date among journal rows that have a piece and no Bfm_Id. This
    ''' query is not filtered by establishment.
    ''' </summary>
    Private Function GetDateMin() As Date

        Dim ds As DataSet
        Dim SQL As String

        SQL = "SELECT Min(TSC_Journal.Journal_Date_Heure_Action) AS MinDate "
        SQL = SQL & "FROM TSC_Journal "
        SQL = SQL & "WHERE TSC_Journal.Journal_Piece IS NOT Null "
        SQL = SQL & "AND TSC_Journal.Bfm_Id IS Null "

        ds = New DataSet
        If Not Variables.BDD.ExecuteSelect(SQL, "Liste", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Now
        End If

        ' MIN over no rows yields DBNull, which is replaced by Now, just as a failed query returns
        ' Now.
        Return IIf(IsDBNull(ds.Tables(0).Rows(0).Item("MinDate")), Now, ds.Tables(0).Rows(0).Item("MinDate"))

    End Function

    ''' <summary>
    ''' Returns the Aide_Mnt_Aide amount. When the query fails or no row matches, the function's
    ''' default value of 0 is returned.
    ''' </summary>
    Private Function GetAide(ByVal _Aide_Id As Integer) As Integer

        Dim SQL As String
        Dim ds As DataSet

        SQL = "SELECT * "
        SQL = SQL & "FROM AID_Aide "
        SQL = SQL & "WHERE Aide_Id = " & _Aide_Id & " "

        ds = New DataSet
        If Not Variables.BDD.ExecuteSelect(SQL, "Liste", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If ds.Tables(0).Rows.Count > 0 Then
                GetAide = ds.Tables(0).Rows(0).Item("Aide_Mnt_Aide")
            End If
        End If

    End Function

    ''' <summary>
    ''' Both updates run in one transaction on an explicitly opened connection. Any failing step
    ''' shows the error and leaves the sub, so the commit and close are reached only if every
    ''' earlier step succeeded.
    ''' </summary>
    Private Sub ModifAide(ByVal Piece As Integer, ByVal Aide_Id As Integer, ByVal Aide As Integer, ByVal Ecart As Integer)

        Dim SQL As String

        If Not Variables.BDD.Open() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not Variables.BDD.BeginTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Sets the piece's rows for this aid to the new amount.
        SQL = "UPDATE TSC_Journal "
        SQL = SQL & "SET "
        SQL = SQL & "Journal_Mnt_Debit = " & Aide & " "
        SQL = SQL & "WHERE Journal_Piece = " & Piece & " "
        SQL = SQL & "AND Aide_Id = " & Aide_Id & " "
        SQL = SQL & "AND Journal_Mnt_Debit IS NOT Null "

        If Not Variables.BDD.ExecuteUpdate(SQL, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Adds the difference to the same piece's rows that carry no Aide_Id, so the amount
        ' removed from the aid line moves onto them.
        SQL = "UPDATE TSC_Journal "
        SQL = SQL & "SET "
        SQL = SQL & "Journal_Mnt_Debit = Journal_Mnt_Debit + " & Ecart & " "
        SQL = SQL & "WHERE Journal_Piece = " & Piece & " "
        SQL = SQL & "AND Journal_Mnt_Debit IS NOT Null "
        SQL = SQL & "AND Aide_Id IS Null "

        If Not Variables.BDD.ExecuteUpdate(SQL, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not Variables.BDD.CommitTransaction(False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If Not Variables.BDD.Close() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

    End Sub

#End Region

End Class
