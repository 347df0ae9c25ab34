' Lets the operator put the remote unit at _IpServeur into a 15-minute test mode for a chosen
' usage, then return it to normal. Ticking the validation box asks for confirmation and calls
' ModeTest. ModeTest sends the on or off command through Remote and switches the form between the
' usage list and the info panel. While test mode is on, a one-second timer counts down
' TempsRestant and calls ModeTest(False) when it reaches zero. Closing only hides the form, so the
' countdown keeps running.
Imports Infragistics.Win
Imports VELRELIA.ClientWinSock
Public Class frmSelectModeSelfTest

    Private WithEvents tmrModeTest As Timer = New Timer
    ''' <summary>
    ''' Countdown held as a Date; only its minutes and seconds are shown and tested.
    ''' </summary>
    Private TempsRestant As Date
    Private _IpServeur As String = ""

    Public Sub New(ByVal IpServeur As String)
        InitializeComponent()
        _IpServeur = IpServeur
    End Sub


    Private Sub frmSelectUsageSelfTest_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitComboUsage()
    End Sub

    Private Sub frmSelectModeSelfTest_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close and hiding keeps this instance and its timer alive, so an active
        ' test is still ended on time.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub cmdFermer_Click(sender As Object, e As EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub


    Private Sub chkValider_Click(sender As Object, e As EventArgs) Handles chkValider.Click
        ' Checked already holds the new state after the click; declining either prompt puts it
        ' back.
        If chkValider.Checked Then
            Dim ItemSelectionne As ValueListItem = cboUsage.SelectedItem
            Dim Msg As String = "Voulez-vous passer le Self en mode Test," & vbCrLf & ItemSelectionne.DisplayText.ToLower & ", pendant 15min ?" & vbCrLf & vbCrLf
            Msg += "ATTENTION: Les passages ne seront pas enregistrés" & vbCrLf
            Msg += "pendant cette période."
            Dim remote As New Remote(_IpServeur)
            'pendant 15min
            If MessageBox.Show(Msg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ModeTest(True, ItemSelectionne)
            Else
                chkValider.Checked = False
            End If
        Else
            If MessageBox.Show("Voulez-vous quitter le mode Test ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ModeTest(False, Nothing)
            Else
                chkValider.Checked = True
            End If
        End If
    End Sub

    Private Sub tmrModeTest_Tick(sender As Object, e As EventArgs) Handles tmrModeTest.Tick
        'Décompte
        TempsRestant = TempsRestant.AddSeconds(-1)
        lblTempsRestant.Text = TempsRestant.ToString("mm:ss")
        ' Starting from 00:15:00, 900 ticks reach 00:00:00; the first tick shows 14:59.
        If TempsRestant.Minute = 0 AndAlso TempsRestant.Second = 0 Then
            tmrModeTest.Stop()
            ModeTest(False, Nothing)
        End If
    End Sub

#Region "Fonctions"
    'Fonctions
    Private Sub InitComboUsage()
        Dim Liste As ValueList = VELRELIA.Global.Liste.ListeUsage(VELRELIA.Global.Appli.Light)
        Dim LstUsage As New List(Of Infragistics.Win.ValueListItem)
        Dim IndexSelected As Integer = 0
        Try
            For Each Item As Infragistics.Win.ValueListItem In Liste.ValueListItems
                ' IndexSelected is read before Add, so it is that item's position. With no match,
                ' the first item stays selected; with several, the last match wins.
                If Item.DataValue = VELRELIA.Global.Usage.Libre Then IndexSelected = LstUsage.Count
                LstUsage.Add(Item)
            Next
            cboUsage.ValueMember = "DataValue"
            cboUsage.DisplayMember = "DisplayText"
            cboUsage.DataSource = LstUsage
            cboUsage.SelectedIndex = IndexSelected
        Catch
        End Try
    End Sub

    Private Sub ModeTest(ByVal Start As Boolean, ByVal Item As Infragistics.Win.ValueListItem)
        Dim remote As New Remote(_IpServeur)
        Try
            ' The remote command is sent before any display change, so if it throws, the form
            ' keeps its previous state and only the error is shown.
            If Start Then
                'Active le test
                remote.CommandeCarteIp(3, "", "true," & Item.DataValue)
                cboUsage.Visible = False
                chkValider.Text = "Quitter le mode Self Test"
                Dim Msg As String = "Le mode Self Test est actuellement" & vbCrLf
                Msg += "activé pour le " & Item.DisplayText.ToLower & "." & vbCrLf & vbCrLf
                Msg += "Temps restant:"
                lblInfo.Text = Msg
                lblTempsRestant.ResetText()
                pnlInfo.Visible = True
                'Lance le décompte
                tmrModeTest.Interval = 1000
                ' The hour is zero, so the mm:ss display and the zero check in the tick handler
                ' cover the whole 15 minutes.
                TempsRestant = New Date(Now.Year, Now.Month, Now.Day, 0, 15, 0)
                tmrModeTest.Start()
            Else
                'Désactive le test
                remote.CommandeCarteIp(3, "", "false,0")
                cboUsage.Visible = True
                pnlInfo.Visible = False
                chkValider.Text = "Valider"
                chkValider.Checked = False
                tmrModeTest.Stop()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
End Class
