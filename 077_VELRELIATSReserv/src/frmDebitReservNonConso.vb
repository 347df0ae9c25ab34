Imports VELRELIA.[Global]

''' <summary>
''' Débit des réservations non consommées (072 Spécial > Débiter les réservations non consommées) :
''' les hôtes qui avaient réservé le repas du jour choisi au restaurant (RSV_Passage) et n'ont aucun
''' passage pour cet usage ce jour-là sont débités de leur tarif (Data.GetTarif), acte
''' Debit_Collectif_Reservation ; un hôte déjà débité ainsi pour ce repas ne l'est pas deux fois.
''' </summary>
Public Class frmDebitReservNonConso
    Inherits System.Windows.Forms.Form

    Private rmUsage As New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)

    Friend WithEvents dtRepas As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Location = New Point(80, 12), .Width = 110, .Name = "dtRepas"}
    Friend WithEvents cboUsage As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(200, 12), .Width = 160, .Name = "cboUsage"}
    Friend WithEvents cmdAfficher As New Button With {.Text = "Afficher", .Location = New Point(370, 11), .Name = "cmdAfficher"}
    Friend grdHote As New DataGridView With {.Location = New Point(12, 44), .Size = New Size(520, 260), .ReadOnly = True, .AllowUserToAddRows = False, .Name = "grdHote", _
        .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom}
    Friend WithEvents cmdDebiter As New Button With {.Text = "Débiter", .Location = New Point(370, 312), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right, .Name = "cmdDebiter"}
    Friend WithEvents cmdAnnuler As New Button With {.Text = "Fermer", .Location = New Point(455, 312), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right, .Name = "cmdAnnuler"}

    Public Sub New()
        Me.Name = "frmDebitReservNonConso"
        Me.Text = "Débiter les réservations non consommées"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(545, 345)
        Me.KeyPreview = True
        Me.Controls.Add(New Label With {.Text = "Repas du :", .Location = New Point(12, 15), .AutoSize = True})
        Me.Controls.AddRange(New Control() {dtRepas, cboUsage, cmdAfficher, grdHote, cmdDebiter, cmdAnnuler})
        For Each u As Usage In New Usage() {Usage.Petit_Dejeuner, Usage.Collation, Usage.Dejeuner, Usage.Gouter, Usage.Diner}
            cboUsage.Items.Add(New Item With {.Code = CInt(u), .Libelle = rmUsage.GetString(CInt(u))})
        Next
        cboUsage.DisplayMember = "Libelle"
        cboUsage.SelectedIndex = 2
    End Sub

    Private Sub frmDebitReservNonConso_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Hôtes non supprimés ayant réservé le repas, sans passage pour cet usage ce jour-là ni débit de
    ''' réservation déjà passé pour ce repas. Nothing si la requête échoue.
    ''' </summary>
    Public Shared Function GetReservNonConso(ByVal Jour As Date, ByVal _Usage As Integer) As DataTable
        Dim ds As New DataSet
        Dim sql As String = "SELECT DISTINCT TSF_Hote.Hote_Id, Hote_EleNom, Hote_ElePre, Hote_Mode FROM RSV_Passage " & _
            " INNER JOIN TSF_Hote ON RSV_Passage.Hote_Id = TSF_Hote.Hote_Id " & _
            " WHERE Passage_Reserv_Pour = @p0 AND Passage_Usage = @p1 AND RSV_Passage.Appli_Id = @p2 AND NOT TSF_Hote.Hote_Supprime " & _
            "   AND NOT EXISTS (SELECT 1 FROM TSC_Journal WHERE TSC_Journal.Hote_Id = TSF_Hote.Hote_Id AND Journal_Usage = @p1 " & _
            "       AND Journal_Date_Heure_Action >= @p0 AND Journal_Date_Heure_Action < @p3 AND (Journal_Passage_Ok OR Journal_Acte = @p4)) " & _
            " ORDER BY Hote_EleNom, Hote_ElePre"
        If Not BDD.ExecuteSelectParam(sql, "Hote", ds, Jour.Date, _Usage, CInt(Appli.Restaurant), Jour.Date.AddDays(1), CInt(Acte.Debit_Collectif_Reservation)) Then Return Nothing
        Return ds.Tables("Hote")
    End Function

    ''' <summary>Débite chaque hôte de la liste de son tarif du repas ; rend le nombre d'hôtes débités.</summary>
    Public Shared Function Debiter(ByVal dt As DataTable, ByVal Jour As Date, ByVal _Usage As Integer, ByVal sDetail As String) As Integer
        Dim nb As Integer = 0
        Dim DateAction As Date = Jour.Date.Add(Resto.GetHeureFinRepas(_Usage).AddMinutes(-1).TimeOfDay)
        For Each row As DataRow In dt.Rows
            Dim Montant As Integer = 0
            Data.GetTarif(CInt(row("Hote_Id")), Appli.Restaurant, CType(_Usage, Usage), 1, Montant)
            If Montant <= 0 Then Continue For
            Dim Piece As Integer = GetNextPiece()
            If Piece = -1 Then Exit For
            If Journal.InsertDebitJournal(CInt(row("Hote_Id")), Piece, Montant, CInt(row("Hote_Mode")), Acte.Debit_Collectif_Reservation, sDetail, DateAction, 0) > 0 Then nb += 1
        Next
        Return nb
    End Function

    Private Sub cmdAfficher_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAfficher.Click
        Dim dt As DataTable = GetReservNonConso(dtRepas.Value, CType(cboUsage.SelectedItem, Item).Code)
        If dt Is Nothing Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        grdHote.DataSource = dt
    End Sub

    Private Sub cmdDebiter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDebiter.Click
        Dim iUsage As Integer = CType(cboUsage.SelectedItem, Item).Code
        Dim sUsage As String = CType(cboUsage.SelectedItem, Item).Libelle
        Dim dt As DataTable = GetReservNonConso(dtRepas.Value, iUsage)
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then
            MessageBox.Show("Aucune réservation non consommée pour le " & sUsage & " du " & dtRepas.Value.ToShortDateString, Application.ProductName, MessageBoxButtons.OK)
            Exit Sub
        End If
        If MessageBox.Show(dt.Rows.Count & " hôte(s) vont être débités de leur " & sUsage & " du " & dtRepas.Value.ToShortDateString & "." & vbCrLf & "Voulez-vous continuer ?", _
                           Application.ProductName, MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub
        Dim nb As Integer = Debiter(dt, dtRepas.Value, iUsage, "Réservation non consommée")
        Evenement.SetEvenSoft(Acte.Debit_Collectif_Reservation, "Débit de " & nb & " réservations non consommées du " & sUsage & " du " & dtRepas.Value.ToShortDateString)
        MessageBox.Show(nb & " hôte(s) débité(s).", Application.ProductName, MessageBoxButtons.OK)
        cmdAfficher.PerformClick()
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me.Close()
    End Sub

End Class
