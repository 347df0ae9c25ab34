Imports VELRELIA.Global
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' Saisie rapide des réservations types : les jours cochés, les heures, la borne, le type d'hôte,
''' l'application, l'usage et le jour de repas visé forment une ligne ajoutée à la grille de
''' configuration de frmReserv, qui reste en modification jusqu'à sa validation.
''' </summary>
Public Class frmSaisieRapide
    Inherits System.Windows.Forms.Form

    Public Etab_Id As Integer
    Public grdReserv As ControlsLook.TS_Grid

    ' Lundi à dimanche à l'écran ; Jour_0 est le dimanche (Date.DayOfWeek).
    Private ReadOnly chkJours(6) As CheckBox
    Private ReadOnly dtDebut As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "HH:mm", .ShowUpDown = True, .Value = Date.Today.AddHours(7)}
    Private ReadOnly dtFin As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "HH:mm", .ShowUpDown = True, .Value = Date.Today.AddHours(10)}
    Private ReadOnly numBorne As New NumericUpDown With {.Minimum = 1, .Maximum = 99}
    Private ReadOnly numPour As New NumericUpDown With {.Minimum = 0, .Maximum = 7, .Value = 1}
    Private ReadOnly cboElecom As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly cboAppli As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly cboUsage As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly txtLib As New TextBox With {.MaxLength = 50}
    Private WithEvents cmdAjouter As New Button With {.Text = "Ajouter"}
    Private WithEvents cmdFermer As New Button With {.Text = "Fermer"}

    Public Sub New()
        Text = "Saisie rapide des réservations"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(420, 300)

        Dim NomsJours As String() = {"Lun", "Mar", "Mer", "Jeu", "Ven", "Sam", "Dim"}
        For i As Integer = 0 To 6
            chkJours(i) = New CheckBox With {.Text = NomsJours(i), .Checked = i < 5, .Location = New Point(10 + i * 57, 10), .Width = 55}
            Controls.Add(chkJours(i))
        Next
        Dim Lignes As Object(,) = {{"Début", dtDebut}, {"Fin", dtFin}, {"Borne de réservation", numBorne}, {"Libellé", txtLib}, _
                                   {"Type d'hôte", cboElecom}, {"Application", cboAppli}, {"Usage", cboUsage}, {"Pour le repas de J +", numPour}}
        For i As Integer = 0 To Lignes.GetUpperBound(0)
            Controls.Add(New Label With {.Text = CStr(Lignes(i, 0)), .Location = New Point(10, 43 + i * 27), .Width = 150})
            CType(Lignes(i, 1), Control).SetBounds(170, 40 + i * 27, 230, 23)
            Controls.Add(CType(Lignes(i, 1), Control))
        Next
        cmdAjouter.SetBounds(220, 262, 85, 28)
        cmdFermer.SetBounds(315, 262, 85, 28)
        Controls.Add(cmdAjouter)
        Controls.Add(cmdFermer)

        RempliCombo(cboElecom, Liste.ListeTypeHote())
        RempliCombo(cboAppli, Variables.ListAppliReservation)
        AddHandler cboAppli.SelectedIndexChanged, AddressOf cboAppli_SelectedIndexChanged
        If cboAppli.Items.Count > 0 Then cboAppli.SelectedIndex = 0
    End Sub

    Private Shared Sub RempliCombo(ByVal Combo As ComboBox, ByVal List As Infragistics.Win.ValueList)
        Combo.Items.Clear()
        If List Is Nothing Then Exit Sub
        For Each Item As Infragistics.Win.ValueListItem In List.ValueListItems
            Combo.Items.Add(Item)
        Next
        If Combo.Items.Count > 0 Then Combo.SelectedIndex = 0
    End Sub

    Private Sub cboAppli_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If cboAppli.SelectedItem IsNot Nothing Then RempliCombo(cboUsage, Liste.ListeUsage(CType(CInt(CType(cboAppli.SelectedItem, Infragistics.Win.ValueListItem).DataValue), Appli)))
    End Sub

    Private Shared Function Valeur(ByVal Combo As ComboBox) As Object
        If Combo.SelectedItem Is Nothing Then Return DBNull.Value
        Return CType(Combo.SelectedItem, Infragistics.Win.ValueListItem).DataValue
    End Function

    ''' <summary>
    ''' Ajoute la ligne à la grille ; les bornes de l'application y sont toutes cochées.
    ''' </summary>
    Private Sub cmdAjouter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAjouter.Click
        If grdReserv Is Nothing Then Exit Sub
        Dim Row As UltraGridRow = grdReserv.Bands(0).AddNew()
        For i As Integer = 0 To 6
            Row.Cells("Jour_" & ((i + 1) Mod 7)).Value = chkJours(i).Checked
        Next
        Row.Cells("Reserv_Debut").Value = dtDebut.Value.ToString("HH:mm")
        Row.Cells("Reserv_Fin").Value = dtFin.Value.ToString("HH:mm")
        Row.Cells("Reserv_Borne_Reserv").Value = CInt(numBorne.Value)
        Row.Cells("Reserv_Lib").Value = txtLib.Text.Trim
        Row.Cells("Reserv_Elecom").Value = Valeur(cboElecom)
        Row.Cells("Appli_Id").Value = Valeur(cboAppli)
        Row.Cells("Reserv_Usage").Value = Valeur(cboUsage)
        Row.Cells("Reserv_Pour").Value = CInt(numPour.Value)
        Dim Appli_Id As Integer = CInt(Conversion.Convert.SiDbNull(Row.Cells("Appli_Id").Value, Conversion.Convert.RetourDbNull.Zero))
        If Appli_Id <> 0 Then
            For i As Integer = 1 To Variables.ListAppli(Appli_Id).Appli_Nb_Bornes_Used
                If Row.Band.Columns.Exists("Bornes" & i) Then Row.Cells("Bornes" & i).Value = "True"
            Next
        End If
        grdReserv.UpdateData()
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdFermer.Click
        Close()
    End Sub

End Class
