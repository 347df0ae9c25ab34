#Region " Imports "

Imports VELRELIA.Environnement.Environnement

#End Region

Public Class frmDate

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmDate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        dtDate.Value = Date.Today
        txtHeure.Text = TimeOfDay

    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' The date is joined to the time as text, so its format follows the current culture; the clock
    ''' is set before the setting is saved.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        'Application de la dateHeure sélectionnée
        SetDateTime(dtDate.Value & " " & txtHeure.Text)

        'Sauvegarde de la date heure
        fMain.SauveWebSelf()

        Me.Close()

    End Sub

End Class
