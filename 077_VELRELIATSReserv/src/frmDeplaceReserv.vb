Imports VELRELIA.[Global]

''' <summary>
''' Déplacement des réservations d'un repas (072 Spécial > Déplacer des réservations) : les
''' réservations du restaurant (RSV_Passage) faites pour l'ancienne date et l'usage choisi passent à
''' la nouvelle date, comme frmDeplaceRepas (078) le fait pour les repas pris.
''' </summary>
Public Class frmDeplaceReserv
    Inherits System.Windows.Forms.Form

    Private rmUsage As New Resources.ResourceManager("VELRELIA.Ressources.Usage", GetType(Ressources.Ressources).Assembly)

    Friend WithEvents dtAncienne As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Location = New Point(150, 12), .Width = 110, .Name = "dtAncienne"}
    Friend WithEvents dtNouvelle As New DateTimePicker With {.Format = DateTimePickerFormat.Short, .Location = New Point(150, 42), .Width = 110, .Name = "dtNouvelle"}
    Friend WithEvents cboUsage As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(150, 72), .Width = 160, .Name = "cboUsage"}
    Friend WithEvents cmdOk As New Button With {.Text = "OK", .Location = New Point(150, 110), .Name = "cmdOk"}
    Friend WithEvents cmdAnnuler As New Button With {.Text = "Annuler", .Location = New Point(235, 110), .Name = "cmdAnnuler"}

    Public Sub New()
        Me.Name = "frmDeplaceReserv"
        Me.Text = "Déplacer des réservations"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(330, 150)
        Me.KeyPreview = True
        Me.Controls.Add(New Label With {.Text = "Réservations du :", .Location = New Point(12, 15), .AutoSize = True})
        Me.Controls.Add(New Label With {.Text = "Déplacées au :", .Location = New Point(12, 45), .AutoSize = True})
        Me.Controls.Add(New Label With {.Text = "Repas :", .Location = New Point(12, 75), .AutoSize = True})
        Me.Controls.AddRange(New Control() {dtAncienne, dtNouvelle, cboUsage, cmdOk, cmdAnnuler})
        For Each u As Usage In New Usage() {Usage.Petit_Dejeuner, Usage.Collation, Usage.Dejeuner, Usage.Gouter, Usage.Diner}
            cboUsage.Items.Add(New Item With {.Code = CInt(u), .Libelle = rmUsage.GetString(CInt(u))})
        Next
        cboUsage.DisplayMember = "Libelle"
        cboUsage.SelectedIndex = 2
    End Sub

    Private Sub frmDeplaceReserv_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>Nombre de réservations du restaurant pour ce jour et cet usage.</summary>
    Public Shared Function GetNbReserv(ByVal Jour As Date, ByVal _Usage As Integer) As Integer
        Dim ds As New DataSet
        If Not BDD.ExecuteSelectParam("SELECT COUNT(*) FROM RSV_Passage WHERE Passage_Reserv_Pour = @p0 AND Passage_Usage = @p1 AND Appli_Id = @p2", _
                                      "Nb", ds, Jour.Date, _Usage, CInt(Appli.Restaurant)) Then Return -1
        Return CInt(ds.Tables("Nb").Rows(0)(0))
    End Function

    ''' <summary>Passe les réservations de l'ancienne date à la nouvelle ; Faux si l'écriture échoue.</summary>
    Public Shared Function Deplacer(ByVal Ancienne As Date, ByVal Nouvelle As Date, ByVal _Usage As Integer) As Boolean
        Return BDD.ExecuteCommandParam("UPDATE RSV_Passage SET Passage_Reserv_Pour = @p0 WHERE Passage_Reserv_Pour = @p1 AND Passage_Usage = @p2 AND Appli_Id = @p3", _
                                       Nouvelle.Date, Ancienne.Date, _Usage, CInt(Appli.Restaurant))
    End Function

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim iUsage As Integer = CType(cboUsage.SelectedItem, Item).Code
        Dim sUsage As String = CType(cboUsage.SelectedItem, Item).Libelle
        Dim nb As Integer = GetNbReserv(dtAncienne.Value, iUsage)
        If nb < 0 Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf nb = 0 Then
            MessageBox.Show("Aucune réservation pour le " & sUsage & " du " & dtAncienne.Value.ToShortDateString, Application.ProductName, MessageBoxButtons.OK)
        ElseIf dtAncienne.Value.Date <> dtNouvelle.Value.Date AndAlso _
               MessageBox.Show(nb & " réservation(s) pour le " & sUsage & " du " & dtAncienne.Value.ToShortDateString & " vont être déplacées au " & dtNouvelle.Value.ToShortDateString & "." & vbCrLf & "Voulez-vous continuer ?", _
                               Application.ProductName, MessageBoxButtons.YesNo) = DialogResult.Yes Then
            If Not Deplacer(dtAncienne.Value, dtNouvelle.Value, iUsage) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Evenement.SetEvenSoft(Acte.DeplacementRepas, "Déplacement des " & nb & " réservations du " & sUsage & " du " & dtAncienne.Value.ToShortDateString & " au " & dtNouvelle.Value.ToShortDateString)
                MessageBox.Show(nb & " réservation(s) déplacée(s).", Application.ProductName, MessageBoxButtons.OK)
            End If
        End If
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me.Close()
    End Sub

End Class
