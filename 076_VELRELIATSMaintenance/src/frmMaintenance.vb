' Provides a maintenance menu window. Most of its buttons open a specialised dialog modally, and
' one runs a conversion of RIB bank details to IBAN/BIC directly against the shared database. On
' load, each guarded button is enabled only when the user holds two rights, and the aid groups
' follow an application activation flag. Most click handlers also require Hyper.IsHyperOk() before
' opening their dialog, while the full recalculation can open without it early in the school year.
' The conversion handler takes the shared Variables.BDD connection through open, begin
' transaction, commit or rollback, and close, in that order.
Imports VELRELIA.Global
Imports VELRELIA.ControlsLook
Imports VELRELIA.Passe
Imports VELRELIA.Config

Public Class frmMaintenance

#Region " Code généré par le Concepteur Windows Form "

    Private Sub frmMaintenance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.maintenance.png")

        ' Both AccesControl calls must succeed, so a user holding only the specific right, or only
        ' the direction right, gets a disabled button. AndAlso skips the second check when the
        ' first one fails.
        Me.cmdArchivage.Enabled = Autorisation.AccesControl(Droit.TSSpe_Direction, Me.cmdArchivage) AndAlso Autorisation.AccesControl(Droit.TSSpe_Responsable, Me.cmdArchivage)
        Me.cmdCloture.Enabled = Autorisation.AccesControl(Droit.TSSpe_Direction, Me.cmdCloture) AndAlso Autorisation.AccesControl(Droit.TSSpe_MClotureAnn, Me.cmdCloture)
        Me.cmdModifAide.Enabled = Autorisation.AccesControl(Droit.TSSpe_Direction, Me.cmdModifAide) AndAlso Autorisation.AccesControl(Droit.TSSpe_MModifAide, Me.cmdModifAide)
        Me.cmdRecalculAide.Enabled = Autorisation.AccesControl(Droit.TSSpe_Direction, Me.cmdRecalculAide) AndAlso Autorisation.AccesControl(Droit.TSSpe_MModifAide, Me.cmdRecalculAide)
        Me.cmdModifTarif.Enabled = Autorisation.AccesControl(Droit.TSSpe_Direction, Me.cmdModifTarif) AndAlso Autorisation.AccesControl(Droit.TSSpe_MModifTarif, Me.cmdModifTarif)
        Me.cmdConvertirRib.Enabled = Autorisation.AccesControl(Droit.TSSpe_Direction, Me.cmdConvertirRib) AndAlso Autorisation.AccesControl(Droit.TSSpe_MModifTarif, Me.cmdConvertirRib)
        Me.cmdRecalculPassageModeTarif.Enabled = Autorisation.AccesControl(Droit.TSSpe_Direction, Me.cmdRecalculPassageModeTarif) AndAlso Autorisation.AccesControl(Droit.TSSpe_MModifTarif, Me.cmdModifTarif)

        ' Activation du groupe aide s'il y a l'option aide
        Me.grpModifAide.Enabled = Variables.ListAppli(4).IsActivate()
        Me.grpRecalculAide.Enabled = Variables.ListAppli(4).IsActivate()

    End Sub

#End Region

    ''' <summary>
    ''' Escape closes the menu the same way cmdFermer does.
    ''' </summary>
    Private Sub frmMaintenance_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    Private Sub cmdModifTout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModifTout.Click
        ' OrElse short-circuits, so within the first 12 weeks (84 days) of the school year the
        ' dialog opens without calling Hyper.IsHyperOk(). Outside that window the Hyper check
        ' alone decides.
        If IsDansLesXPremieresSemainesAnneeScolaire(Now, 12) OrElse Hyper.IsHyperOk() Then
            Dim frm As New VELRELIA.TSMaintenance.frmRecalculTout
            frm.ShowDialog()
        End If
    End Sub

    Private Sub cmdModifTarif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModifTarif.Click
        If Hyper.IsHyperOk() Then
            Dim frm As New VELRELIA.TSMaintenance.frmModifTarif
            frm.ShowDialog()
        End If
    End Sub

    Private Sub cmdModifMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModifMode.Click
        If Hyper.IsHyperOk() Then
            Dim frm As New VELRELIA.TSMaintenance.frmModifMode
            frm.ShowDialog()
        End If
    End Sub

    Private Sub cmdRecalculPassageModeTarif_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecalculPassageModeTarif.Click
        If Hyper.IsHyperOk() Then
            Dim frm As New VELRELIA.TSMaintenance.frmRecalculPassageModeTarif
            frm.ShowDialog()
        End If
    End Sub

    Private Sub cmdModifAide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModifAide.Click
        If Hyper.IsHyperOk() Then
            Dim frmAide As New VELRELIA.TSMaintenance.frmModifAide
            frmAide.ShowDialog()
        End If
    End Sub

    Private Sub cmdRecalculAide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRecalculAide.Click
        If (Now.Month = 1 AndAlso Now.Year = 2018) OrElse Hyper.IsHyperOk() Then
            Dim frmAide As New VELRELIA.TSMaintenance.frmRecalculAide
            frmAide.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' There is no Hyper check here, so access depends only on the rights applied in Load. An Abort
    ''' result from the archive dialog also closes this menu.
    ''' </summary>
    Private Sub cmdArchivage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdArchivage.Click
        Dim frm As New VELRELIA.TSMaintenance.frmArchivage
        If (frm.ShowDialog() = Windows.Forms.DialogResult.Abort) Then Me.Close()
    End Sub

    Private Sub cmdCloture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloture.Click
        If Hyper.IsHyperOk() Then
            Dim frm As New VELRELIA.TSMaintenance.frmAnnuleCloture
            frm.ShowDialog()
        End If
    End Sub

    Private Sub cmdDeleteData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDeleteData.Click
        If Hyper.IsHyperOk() Then
            Dim frm As New VELRELIA.TSMaintenance.frmDeleteData
            frm.ShowDialog()
        End If
    End Sub

    Private Sub cmdConvertirRib_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConvertirRib.Click
        Dim Msg As String = "Etes-vous sûr de vouloir réaliser la conversion en IBAN/BIC des RIB non déjà convertis ?"
        ' Only Yes proceeds. No and Cancel both leave the database untouched.
        If (MessageBox.Show(Msg, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes) Then
            ' bErreur stays False when Open or BeginTransaction fails. The rollback block below is
            ' then skipped, and no close is attempted for a connection that never got a
            ' transaction.
            Dim bErreur As Boolean = False
            If Not Variables.BDD.Open() Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.[Error])
            ElseIf Not Variables.BDD.BeginTransaction() Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.[Error])
            Else
                ' This is set before the conversion so that any path that fails to commit ends in
                ' the rollback block. It is cleared only once the commit succeeds.
                bErreur = True
                Try
                    ' The conversion result only chooses which message is shown. Either way, the
                    ' code then goes on to commit the transaction.
                    If Data.TransformerRibEnIbanBic(True) Then
                        MessageBox.Show("Conversion réalisée avec succès", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Erreur lors de la conversion en IBAN/BIC des RIB non déjà convertis", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.[Error])
                    End If
                Catch ex As Exception
                End Try
                ' Close is attempted only after a successful commit. A close failure here is
                ' reported but does not trigger a rollback, because bErreur is already False.
                If Not Variables.BDD.CommitTransaction() Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.[Error])
                Else
                    bErreur = False
                    If Not Variables.BDD.Close() Then MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.[Error])
                End If
            End If
            ' Rollback runs first, and the connection is closed only if the rollback succeeds.
            ' Either failure shows the error message and returns.
            If bErreur Then
                If Not Variables.BDD.RollbackTransaction(False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.[Error])
                    Return
                End If
                If Not Variables.BDD.Close() Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.[Error])
                    Return
                End If
            End If
        End If
    End Sub

    ' Retourne vrai si dtDate est dans les x premieres semaines de l'annee scolaire
    Private Function IsDansLesXPremieresSemainesAnneeScolaire(ByVal dtDate As Date, ByVal iNbSemaines As Integer) As Boolean
        Dim dtDateDeb As Date
        ' The school-year start is looked up for the year containing dtDate, so the window is
        ' always measured from that year's start.
        dtDateDeb = Data.GetDateDebutAnneeScolaire(dtDate)
        ' The lower bound compares the date only, but the upper bound compares the full date and
        ' time. With iNbSemaines = 12 the limit is start + 84 days: if the start is at midnight,
        ' that day at 00:00 still returns True, but at 10:00 it returns False.
        If dtDate.Date < dtDateDeb OrElse dtDate > dtDateDeb.AddDays(7 * iNbSemaines) Then Return False
        Return True
    End Function

End Class
