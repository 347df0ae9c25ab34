''' <summary>
''' Choix d'un jour : le texte d'explication dit à quoi il sert ; OK rend la date dans Jour.
''' </summary>
Public Class frmJourSelect
    Inherits PopupTS

    Private lblExplication As Label
    Friend WithEvents calJour As MonthCalendar
    Friend WithEvents cmdOk As Button
    Friend WithEvents cmdAnnuler As Button

    Public Sub New()
        MyBase.New()
        lblExplication = New Label
        calJour = New MonthCalendar
        cmdOk = New Button
        cmdAnnuler = New Button
        Me.SuspendLayout()
        lblExplication.Location = New Point(12, 8)
        lblExplication.Size = New Size(300, 44)
        calJour.Location = New Point(12, 56)
        calJour.MaxSelectionCount = 1
        cmdOk.DialogResult = DialogResult.OK
        cmdOk.Location = New Point(140, 232)
        cmdOk.Size = New Size(80, 26)
        cmdOk.Text = "OK"
        cmdAnnuler.DialogResult = DialogResult.Cancel
        cmdAnnuler.Location = New Point(232, 232)
        cmdAnnuler.Size = New Size(80, 26)
        cmdAnnuler.Text = "Annuler"
        Me.ClientSize = New Size(324, 268)
        Me.Controls.AddRange(New Control() {lblExplication, calJour, cmdOk, cmdAnnuler})
        Me.AcceptButton = cmdOk
        Me.CancelButton = cmdAnnuler
        Me.Text = "Date"
        Me.Titre = "Sélection d'un jour"
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>Texte qui explique à quoi sert la date demandée.</summary>
    Public Property TexteExplication() As String
        Get
            Return lblExplication.Text
        End Get
        Set(ByVal value As String)
            lblExplication.Text = value
        End Set
    End Property

    ''' <summary>Le jour choisi.</summary>
    Public ReadOnly Property Jour() As Date
        Get
            Return calJour.SelectionStart.Date
        End Get
    End Property

End Class
