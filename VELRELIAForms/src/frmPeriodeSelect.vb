''' <summary>
''' Choix d'une période (du ... au ...) : ShowDialog rend OK avec DateDebut et DateFin. Une date
''' de début avant DateMin, ou une fin avant le début, est refusée. Avec PeriodeObligatoire la
''' boîte s'ouvre sans dates proposées, et l'utilisateur doit saisir les deux.
''' </summary>
Public Class frmPeriodeSelect
    Inherits PopupTS

    Private _PeriodeObligatoire As Boolean
    Private _DateMin As Date = Nothing

    Private lblMessage As Label
    Private lblDu As Label
    Private lblAu As Label
    Friend WithEvents dtDateDebut As DateTimePicker
    Friend WithEvents dtDateFin As DateTimePicker
    Friend WithEvents cmdOk As Button
    Friend WithEvents cmdAnnuler As Button

    Public Sub New(ByVal PeriodeObligatoire As Boolean)
        MyBase.New()
        _PeriodeObligatoire = PeriodeObligatoire
        lblMessage = New Label
        lblDu = New Label
        lblAu = New Label
        dtDateDebut = New DateTimePicker
        dtDateFin = New DateTimePicker
        cmdOk = New Button
        cmdAnnuler = New Button
        Me.SuspendLayout()
        lblMessage.Location = New Point(12, 9)
        lblMessage.Size = New Size(336, 32)
        lblMessage.Text = "Période :"
        lblDu.Location = New Point(12, 51)
        lblDu.Size = New Size(30, 20)
        lblDu.Text = "Du"
        dtDateDebut.Location = New Point(44, 48)
        dtDateDebut.Size = New Size(120, 20)
        dtDateDebut.Format = DateTimePickerFormat.Short
        dtDateDebut.ShowCheckBox = PeriodeObligatoire
        lblAu.Location = New Point(184, 51)
        lblAu.Size = New Size(30, 20)
        lblAu.Text = "au"
        dtDateFin.Location = New Point(216, 48)
        dtDateFin.Size = New Size(120, 20)
        dtDateFin.Format = DateTimePickerFormat.Short
        dtDateFin.ShowCheckBox = PeriodeObligatoire
        cmdOk.Location = New Point(170, 88)
        cmdOk.Size = New Size(80, 26)
        cmdOk.Text = "OK"
        cmdAnnuler.DialogResult = DialogResult.Cancel
        cmdAnnuler.Location = New Point(260, 88)
        cmdAnnuler.Size = New Size(80, 26)
        cmdAnnuler.Text = "Annuler"
        Me.ClientSize = New Size(352, 124)
        Me.Controls.Add(lblMessage)
        Me.Controls.Add(lblDu)
        Me.Controls.Add(dtDateDebut)
        Me.Controls.Add(lblAu)
        Me.Controls.Add(dtDateFin)
        Me.Controls.Add(cmdOk)
        Me.Controls.Add(cmdAnnuler)
        Me.AcceptButton = cmdOk
        Me.CancelButton = cmdAnnuler
        Me.Text = "Période"
        Me.Titre = "Sélection d'une période"
        Me.ResumeLayout(False)
        If PeriodeObligatoire Then
            dtDateDebut.Checked = False
            dtDateFin.Checked = False
        End If
    End Sub

#Region " Propriétés "

    ''' <summary>Texte affiché au-dessus des dates.</summary>
    Public Property Message() As String
        Get
            Return lblMessage.Text
        End Get
        Set(ByVal value As String)
            lblMessage.Text = value
        End Set
    End Property

    Public Property DateDebut() As Date
        Get
            If dtDateDebut.ShowCheckBox AndAlso Not dtDateDebut.Checked Then Return Nothing
            Return dtDateDebut.Value.Date
        End Get
        Set(ByVal value As Date)
            If value = Nothing Then Exit Property
            dtDateDebut.Value = value
            dtDateDebut.Checked = True
        End Set
    End Property

    Public Property DateFin() As Date
        Get
            If dtDateFin.ShowCheckBox AndAlso Not dtDateFin.Checked Then Return Nothing
            Return dtDateFin.Value.Date
        End Get
        Set(ByVal value As Date)
            If value = Nothing Then Exit Property
            dtDateFin.Value = value
            dtDateFin.Checked = True
        End Set
    End Property

    ''' <summary>Première date permise pour le début de la période.</summary>
    Public Property DateMin() As Date
        Get
            Return _DateMin
        End Get
        Set(ByVal value As Date)
            _DateMin = value
        End Set
    End Property

#End Region

#Region " Evènements "

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        Dim sMsg As String = VerifierPeriode()
        If sMsg.Length > 0 Then
            MessageBox.Show(sMsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>Rend la raison du refus de la période saisie, ou une chaîne vide.</summary>
    Friend Function VerifierPeriode() As String
        If DateDebut = Nothing OrElse DateFin = Nothing Then Return "Veuillez saisir les deux dates de la période."
        If DateFin < DateDebut Then Return "La date de fin doit être postérieure à la date de début."
        If _DateMin <> Nothing AndAlso DateDebut < _DateMin.Date Then
            Return "La date de début ne peut pas être antérieure au " & _DateMin.ToShortDateString() & "."
        End If
        Return ""
    End Function

#End Region

End Class
