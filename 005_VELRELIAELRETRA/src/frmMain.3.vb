' Handles frmMain's keyboard, closing and system-time events and exposes its status progress bar.
' Closing and the Closed event both lead to FermeAppli, with an optional Yes/No confirmation that
' can cancel the close. TimeChanged compares today with dtLastUse and warns when the clock was
' moved back. It stores dates in ConfigTS as dd/MM/yy strings and shuts the application down if
' the user refuses the new date or if today falls on or before GetLastDateBFM(0).
Imports System.ComponentModel
Imports System.Resources

Imports VELRELIA.ControlsLook
Imports VELRELIA.Config
Imports VELRELIA.Conversion
Imports VELRELIA.DateTime
Imports VELRELIA.Environnement
Imports VELRELIA.Global
Imports VELRELIA.Graphisme
Imports VELRELIA.Ressources
Imports VELRELIA.Validation
Imports VELRELIA.TSAnnexe
Imports VELRELIA.Affichage
Imports VELRELIA.Passe.Hyper

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"
#End Region

#Region "Evènement"
    Private WithEvents CIP As CommunicationInterProcessus

#Region "Evènement MenuELRETRA"
    Private Sub frmMain_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Select Case e.KeyCode
            ' This case toggles the maintenance menu: a visible menu is hidden at once, while a
            ' hidden one is shown only if IsHyperOk() returns True.
            Case Keys.F12 And e.Control
                If MenuELRETRA.Tools("mnuMaintenance").SharedProps.Visible Then
                    MenuELRETRA.Tools("mnuMaintenance").SharedProps.Visible = False
                Else
                    MenuELRETRA.Tools("mnuMaintenance").SharedProps.Visible = IsHyperOk()
                End If
        End Select

    End Sub

    Private Sub frmMain_Closed(ByVal sender As Object, ByVal e As EventArgs)

        FermeAppli()

    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As CancelEventArgs)

        If ConfigTS.Value("bConfirmQuitter") Then
            ' Answering No sets e.Cancel so the form stays open, while Yes or a disabled
            ' bConfirmQuitter setting both end in FermeAppli.
            If msgBox.Show(rmMessage.GetString(Me.Name & ".MsgBoxQuitter"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                e.Cancel = True
            Else
                FermeAppli()
            End If
        Else
            FermeAppli()
        End If

    End Sub

    Private Sub TimeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' A date earlier than the last recorded use, for example 08/03 after 10/03, means the
        ' clock was moved back and needs the user's approval.
        If Today < dtLastUse Then
            'Avertissement comme quoi on a changé de date
            Dim frmAv As New frmAverto

            ' On Yes the change is logged with the stored date, or today's date if none is stored,
            ' and then today becomes the stored last use; any other answer closes the application.
            If frmAv.ShowDialog() = Windows.Forms.DialogResult.Yes Then
                'On écrit l'événement dans la BD
                SetEvenSoft(Acte._ChangerLaDate, "Date ordinateur : " & ConfigTS.Value("dtLastUse", Now.ToString("dd") & "/" & Now.ToString("MM") & "/" & Now.ToString("yy")) _
                                                     & " => " & Now.ToString("dd") & "/" & Now.ToString("MM") & "/" & Now.ToString("yy"))

                ConfigTS.SetValue("dtLastUse", Now.ToString("dd") & "/" & Now.ToString("MM") & "/" & Now.ToString("yy"))
                frmAv = Nothing
            Else
                frmAv = Nothing
                FermeAppli()
            End If
        ElseIf dtLastUse.AddDays(1) <= Today Then
            'on a changé de jour
            ConfigTS.SetValue("dtLastUse", Now.ToString("dd") & "/" & Now.ToString("MM") & "/" & Now.ToString("yy"))
        ElseIf dtLastUse = Today Then
            'on est dans la même journée
            ConfigTS.SetValue("dtLastUse", Now.ToString("dd") & "/" & Now.ToString("MM") & "/" & Now.ToString("yy"))
        End If

        ConfigTS.SetValue("dtLastAnneeELRETRA", Now.ToString("dd") & "/" & Now.ToString("MM") & "/" & Now.ToString("yy"))

        ' Setting the field after the checks above makes the next time change compare against
        ' today.
        dtLastUse = Today

        ' Suite saisie date ordinateur
        If GetLastDateBFM(0) >= Today Then
            ' Today being on or before the date from GetLastDateBFM(0) puts it inside a closed
            ' period, so the application closes.
            MessageBox.Show("La date de votre ordinateur est située dans une période clôturée." & vbCrLf & vbCrLf & "Cette manipulation étant non autorisée," & vbCrLf & "les Droits Constatés vont maintenant se fermer.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            FermeAppli()
        End If

    End Sub
#End Region
#End Region

#Region "Propriétés Progress Bar"
    ''' <summary>
    ''' Plain wrapper over _ProgressBar with no validation, so Nothing can be assigned.
    ''' </summary>
    Public Property ProgressBar() As TS_StatusProgressBar
        Get
            Return _ProgressBar
        End Get
        Set(ByVal value As TS_StatusProgressBar)
            _ProgressBar = value
        End Set
    End Property
#End Region

End Class
