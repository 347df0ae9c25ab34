' Checks the application's configuration item by item and shows, for each row, an OK icon, an
' error icon or (for the rows that support it) a warning icon, with a button that opens the
' matching settings dialog. The constructor runs VerifConfig, which first tests the database
' connection; if that test alerts, every row is forced to error and the per-item checks are
' skipped. Each row button opens its dialog modally and, once it closes, rechecks only that row.
' Errors lower ConfigOk, whose setter keeps the lblAverto warning label in step, while warnings
' leave it untouched.
Imports VELRELIA.Graphisme

Public Class frmVerifConfig

#Region "Définition des propriétés"
    ''' <summary>
    ''' Starts True and is only ever set to False within this form, so a run where every row is OK
    ''' or only warned keeps it True.
    ''' </summary>
    Private _ConfigOk As Boolean = True

    ''' <summary>
    ''' Assign through this property rather than the field so that lblAverto's visibility is updated
    ''' along with the value.
    ''' </summary>
    Public Property ConfigOk() As Boolean
        Get
            Return _ConfigOk
        End Get
        Set(ByVal Value As Boolean)
            _ConfigOk = Value
            ' The label is shown exactly when the configuration is not OK; for example, ConfigOk =
            ' False makes lblAverto visible.
            lblAverto.Visible = Not _ConfigOk
        End Set
    End Property

#End Region

#Region " Code généré par le Concepteur Windows Form "

    ''' <summary>
    ''' Building the form runs all the checks, so the icons are already set before Load fires and
    ''' before the form is shown.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        VerifConfig()

    End Sub

#End Region

    Private Sub frmVerifConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form image is read by resource name at Load time rather than being set in the
        ' designer.
        Me.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.verifier2.png")
    End Sub

    Private Sub cmdFermer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFermer.Click
        Close()
    End Sub

    Private Sub cmdConfigELRETRAAide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfigELRETRAAide.Click
        ' ShowDialog(Me) blocks until the dialog closes, so the recheck on the next line sees
        ' whatever the dialog saved.
        Dim frm As New frmSubvention
        frm.ShowDialog(Me)
        VerifELRETRAAide()
    End Sub

    Private Sub cmdConfigELRETRABourse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfigELRETRABourse.Click
        Dim frm As New TSCompta.frmBourse
        frm.ShowDialog(Me)
        VerifELRETRABourse()
    End Sub

    Private Sub cmdConfigELRETRACompte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfigELRETRACompte.Click
        ' Like the frmELRETRA buttons, this dialog is prepared with ChargeFeuille(False) before it
        ' is shown.
        Dim frm As New TSCompta.frmCompte

        frm.ChargeFeuille(False)

        ' Start position must be set before ShowDialog, since it is applied when the form is first
        ' displayed.
        frm.StartPosition = FormStartPosition.CenterScreen
        frm.ShowDialog(Me)

        VerifELRETRACompte()
    End Sub

    Private Sub cmdConfigELRETRAEtab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfigELRETRAEtab.Click
        ' A fresh frmELRETRA is created on each click, so no state carries over from an earlier
        ' opening.
        Dim frm As New frmELRETRA
        frm.ChargeFeuille(False)
        ' frmELRETRA serves several rows. This call picks the establishment view, and only the Etab
        ' row is checked again afterwards.
        frm.AfficheConfigEtab()

        frm.StartPosition = FormStartPosition.CenterScreen

        frm.ShowDialog(Me)

        VerifELRETRAEtab()
    End Sub

    Private Sub cmdConfigELRETRAForfait_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfigELRETRAForfait.Click
        Dim frm As New frmForfait
        frm.ShowDialog(Me)

        VerifELRETRAForfait()
    End Sub

    Private Sub cmdConfigELRETRANiveau_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfigELRETRANiveau.Click
        Dim frm As New TSGlobal.frmDivision
        frm.ShowDialog(Me)

        VerifELRETRANiveau()
    End Sub

    Private Sub cmdConfigELRETRAPeriode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfigELRETRAPeriode.Click
        Dim frm As New frmPeriode
        frm.ShowDialog(Me)

        VerifELRETRAPeriode()
    End Sub

    Private Sub cmdConfigELRETRASource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfigELRETRASource.Click
        Dim frm As New frmELRETRA
        frm.ChargeFeuille(False)
        ' Opens the same frmELRETRA view as the excess-type button, but only the Source row is checked
        ' again. The TypeAvance row keeps its earlier status.
        frm.AfficheConfigSource_TypeAvance()

        frm.StartPosition = FormStartPosition.CenterScreen
        frm.ShowDialog(Me)

        VerifELRETRASource()
    End Sub

    Private Sub cmdConfigELRETRATypeAvance_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfigELRETRATypeAvance.Click
        ' Same preparation and view as the Source button below it; the two differ only in which
        ' row is rechecked after the dialog closes.
        Dim frm As New frmELRETRA
        frm.ChargeFeuille(False)
        frm.AfficheConfigSource_TypeAvance()

        frm.StartPosition = FormStartPosition.CenterScreen
        frm.ShowDialog(Me)

        VerifELRETRATypeAvance()
    End Sub

    Private Sub cmdConnexionBdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnexionBdd.Click
        ' No check follows this dialog, so the connection and row icons stay as they were until
        ' VerifConfig runs again, which happens only when a new instance of this form is built.
        Dim frm As New frmOptions
        frm.ShowDialog(Me)
    End Sub

#Region " Fonctions "

    ''' <summary>
    ''' Runs the connection check first and the nine item checks only when it does not alert, so
    ''' each row's icon, button and tooltip are set exactly once per run.
    ''' </summary>
    Private Sub VerifConfig()
        ' Only OK and Alert are handled here; any other result falls past the Select and runs the
        ' item checks, leaving both connection icons as the designer left them.
        Select Case VELRELIA.Global.VerifConfig.VerifBDD
            Case VELRELIA.Global.VerifConfig.Result.OK
                imgConnexionBddOK.Visible = True
                imgConnexionBddKO.Visible = False

            Case VELRELIA.Global.VerifConfig.Result.Alert
                imgConnexionBddOK.Visible = False
                imgConnexionBddKO.Visible = True
                ' The connection button is made visible only on this branch; on OK its visibility
                ' is left unchanged.
                cmdConnexionBdd.Visible = True

                ' Every row is forced to its error icon, and the Avert icons of the three-state
                ' rows are hidden so that only one icon shows per row; the row buttons are not
                ' touched here.
                imgConfigELRETRACompteOK.Visible = False
                imgConfigELRETRACompteKO.Visible = True
                imgConfigELRETRATypeAvanceOK.Visible = False
                imgConfigELRETRATypeAvanceKO.Visible = True
                imgConfigELRETRASourceOK.Visible = False
                imgConfigELRETRASourceKO.Visible = True
                imgConfigELRETRAEtabOK.Visible = False
                imgConfigELRETRAEtabKO.Visible = True
                imgConfigELRETRANiveauOK.Visible = False
                imgConfigELRETRANiveauAvert.Visible = False
                imgConfigELRETRANiveauKO.Visible = True
                imgConfigELRETRAPeriodeOK.Visible = False
                imgConfigELRETRAPeriodeAvert.Visible = False
                imgConfigELRETRAPeriodeKO.Visible = True
                imgConfigELRETRABourseOK.Visible = False
                imgConfigELRETRABourseAvert.Visible = False
                imgConfigELRETRABourseKO.Visible = True
                imgConfigELRETRAAideOK.Visible = False
                imgConfigELRETRAAideAvert.Visible = False
                imgConfigELRETRAAideKO.Visible = True
                imgConfigELRETRAForfaitOK.Visible = False
                imgConfigELRETRAForfaitAvert.Visible = False
                imgConfigELRETRAForfaitKO.Visible = True
                ' Lowering ConfigOk here is what shows lblAverto when the connection fails, since
                ' the item checks that would otherwise set it never run.
                ConfigOk = False

                ' Leaving here skips all the item checks, so none of them runs while the
                ' connection test alerts.
                Exit Sub
        End Select
        ' Each call sets only its own row and may lower ConfigOk; none reads another's result.
        VerifELRETRACompte()
        VerifELRETRATypeAvance()
        VerifELRETRASource()

        VerifELRETRAEtab()
        VerifELRETRANiveau()
        VerifELRETRAPeriode()
        VerifELRETRABourse()
        VerifELRETRAAide()
        VerifELRETRAForfait()
    End Sub

    ''' <summary>
    ''' Two-state row with a message: Erreur starts empty, and whatever it holds after the check
    ''' becomes the tooltip text of the error icon.
    ''' </summary>
    Private Sub VerifELRETRACompte()
        Dim Erreur As String = ""
        Select Case VELRELIA.Global.VerifConfig.VerifELRETRACompte(Erreur)
            Case VELRELIA.Global.VerifConfig.Result.OK
                imgConfigELRETRACompteOK.Visible = True
                imgConfigELRETRACompteKO.Visible = False
                ' On OK the settings button is hidden; a tooltip attached earlier stays on the
                ' error icon, which is now hidden.
                cmdConfigELRETRACompte.Visible = False

            Case VELRELIA.Global.VerifConfig.Result.Alert
                imgConfigELRETRACompteOK.Visible = False
                imgConfigELRETRACompteKO.Visible = True
                cmdConfigELRETRACompte.Visible = True
                ConfigOk = False
                ' A new UltraToolTipInfo is built on each alert and replaces the one bound to the
                ' error icon, so the tooltip always shows the latest message.
                Dim tool As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                tool.ToolTipText = Erreur
                tipConfig.SetUltraToolTip(imgConfigELRETRACompteKO, tool)

        End Select
    End Sub

    ''' <summary>
    ''' Two-state row without a message, so no tooltip is attached on alert.
    ''' </summary>
    Private Sub VerifELRETRATypeAvance()
        Select Case VELRELIA.Global.VerifConfig.VerifELRETRATypeAvance()
            Case VELRELIA.Global.VerifConfig.Result.OK
                imgConfigELRETRATypeAvanceOK.Visible = True
                imgConfigELRETRATypeAvanceKO.Visible = False
                cmdConfigELRETRATypeAvance.Visible = False

            Case VELRELIA.Global.VerifConfig.Result.Alert
                imgConfigELRETRATypeAvanceOK.Visible = False
                imgConfigELRETRATypeAvanceKO.Visible = True
                cmdConfigELRETRATypeAvance.Visible = True
                ConfigOk = False
        End Select
    End Sub

    ''' <summary>
    ''' Same two-state logic as the type-advance row; this row has its own button and icons.
    ''' </summary>
    Private Sub VerifELRETRASource()
        Select Case VELRELIA.Global.VerifConfig.VerifELRETRASource()
            Case VELRELIA.Global.VerifConfig.Result.OK
                imgConfigELRETRASourceOK.Visible = True
                imgConfigELRETRASourceKO.Visible = False
                cmdConfigELRETRASource.Visible = False

            Case VELRELIA.Global.VerifConfig.Result.Alert
                imgConfigELRETRASourceOK.Visible = False
                imgConfigELRETRASourceKO.Visible = True
                cmdConfigELRETRASource.Visible = True
                ConfigOk = False
        End Select
    End Sub

    ''' <summary>
    ''' Two-state row with no message; its button is also the only one that calls AfficheConfigEtab.
    ''' </summary>
    Private Sub VerifELRETRAEtab()
        Select Case VELRELIA.Global.VerifConfig.VerifELRETRAEtab
            Case VELRELIA.Global.VerifConfig.Result.OK
                imgConfigELRETRAEtabOK.Visible = True
                imgConfigELRETRAEtabKO.Visible = False
                cmdConfigELRETRAEtab.Visible = False

            Case VELRELIA.Global.VerifConfig.Result.Alert
                imgConfigELRETRAEtabOK.Visible = False
                imgConfigELRETRAEtabKO.Visible = True
                cmdConfigELRETRAEtab.Visible = True
                ConfigOk = False
        End Select
    End Sub

    ''' <summary>
    ''' Three-state row: Alert shows the error icon and lowers ConfigOk, while Avert shows the
    ''' warning icon, keeps the button visible and leaves ConfigOk as it was.
    ''' </summary>
    Private Sub VerifELRETRANiveau()
        Dim Erreur As String = ""
        Select Case VELRELIA.Global.VerifConfig.VerifELRETRANiveau(Erreur)
            Case VELRELIA.Global.VerifConfig.Result.OK
                imgConfigELRETRANiveauOK.Visible = True
                imgConfigELRETRANiveauKO.Visible = False
                imgConfigELRETRANiveauAvert.Visible = False
                cmdConfigELRETRANiveau.Visible = False

            Case VELRELIA.Global.VerifConfig.Result.Alert
                imgConfigELRETRANiveauOK.Visible = False
                imgConfigELRETRANiveauKO.Visible = True
                imgConfigELRETRANiveauAvert.Visible = False
                cmdConfigELRETRANiveau.Visible = True
                ConfigOk = False
                Dim tool As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                tool.ToolTipText = Erreur
                tipConfig.SetUltraToolTip(imgConfigELRETRANiveauKO, tool)

            ' Worked case: if every row is OK except this one returning Avert, ConfigOk stays
            ' True, lblAverto stays hidden, and this row shows the warning icon with its tooltip
            ' and button.
            Case VELRELIA.Global.VerifConfig.Result.Avert
                imgConfigELRETRANiveauOK.Visible = False
                imgConfigELRETRANiveauKO.Visible = False
                imgConfigELRETRANiveauAvert.Visible = True
                cmdConfigELRETRANiveau.Visible = True
                Dim tool As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                tool.ToolTipText = Erreur
                ' The message goes on the warning icon here, not the error icon, because the
                ' warning icon is the only one visible for this result.
                tipConfig.SetUltraToolTip(imgConfigELRETRANiveauAvert, tool)

        End Select
    End Sub

    ''' <summary>
    ''' Same three-state pattern as the level row; each branch sets all three icons so that exactly
    ''' one of them is visible.
    ''' </summary>
    Private Sub VerifELRETRAPeriode()
        Dim Erreur As String = ""
        Select Case VELRELIA.Global.VerifConfig.VerifELRETRAPeriode(Erreur)
            Case VELRELIA.Global.VerifConfig.Result.OK
                imgConfigELRETRAPeriodeOK.Visible = True
                imgConfigELRETRAPeriodeKO.Visible = False
                imgConfigELRETRAPeriodeAvert.Visible = False
                cmdConfigELRETRAPeriode.Visible = False

            Case VELRELIA.Global.VerifConfig.Result.Alert
                imgConfigELRETRAPeriodeOK.Visible = False
                imgConfigELRETRAPeriodeKO.Visible = True
                imgConfigELRETRAPeriodeAvert.Visible = False
                cmdConfigELRETRAPeriode.Visible = True
                ConfigOk = False
                Dim tool As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                tool.ToolTipText = Erreur
                tipConfig.SetUltraToolTip(imgConfigELRETRAPeriodeKO, tool)

            ' Warning only, so ConfigOk is not lowered and the button stays available to adjust
            ' the periods.
            Case VELRELIA.Global.VerifConfig.Result.Avert
                imgConfigELRETRAPeriodeOK.Visible = False
                imgConfigELRETRAPeriodeKO.Visible = False
                imgConfigELRETRAPeriodeAvert.Visible = True
                cmdConfigELRETRAPeriode.Visible = True
                Dim tool As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                tool.ToolTipText = Erreur
                tipConfig.SetUltraToolTip(imgConfigELRETRAPeriodeAvert, tool)

        End Select
    End Sub

    ''' <summary>
    ''' Three-state row, rechecked after the frmBourse dialog closes; as in the other rows, only
    ''' Alert affects ConfigOk.
    ''' </summary>
    Private Sub VerifELRETRABourse()
        Dim Erreur As String = ""
        Select Case VELRELIA.Global.VerifConfig.VerifELRETRABourse(Erreur)
            Case VELRELIA.Global.VerifConfig.Result.OK
                imgConfigELRETRABourseOK.Visible = True
                imgConfigELRETRABourseKO.Visible = False
                imgConfigELRETRABourseAvert.Visible = False
                cmdConfigELRETRABourse.Visible = False

            Case VELRELIA.Global.VerifConfig.Result.Alert
                imgConfigELRETRABourseOK.Visible = False
                imgConfigELRETRABourseKO.Visible = True
                imgConfigELRETRABourseAvert.Visible = False
                cmdConfigELRETRABourse.Visible = True
                ConfigOk = False
                Dim tool As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                tool.ToolTipText = Erreur
                tipConfig.SetUltraToolTip(imgConfigELRETRABourseKO, tool)

            ' The tooltip is bound to the Avert icon so the message can be read on the icon that
            ' is showing.
            Case VELRELIA.Global.VerifConfig.Result.Avert
                imgConfigELRETRABourseOK.Visible = False
                imgConfigELRETRABourseKO.Visible = False
                imgConfigELRETRABourseAvert.Visible = True
                cmdConfigELRETRABourse.Visible = True
                Dim tool As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                tool.ToolTipText = Erreur
                tipConfig.SetUltraToolTip(imgConfigELRETRABourseAvert, tool)

        End Select
    End Sub

    ''' <summary>
    ''' Three-state row, rechecked after the frmSubvention dialog closes.
    ''' </summary>
    Private Sub VerifELRETRAAide()
        Dim Erreur As String = ""
        Select Case VELRELIA.Global.VerifConfig.VerifELRETRAAide(Erreur)
            Case VELRELIA.Global.VerifConfig.Result.OK
                imgConfigELRETRAAideOK.Visible = True
                imgConfigELRETRAAideKO.Visible = False
                imgConfigELRETRAAideAvert.Visible = False
                cmdConfigELRETRAAide.Visible = False

            Case VELRELIA.Global.VerifConfig.Result.Alert
                imgConfigELRETRAAideOK.Visible = False
                imgConfigELRETRAAideKO.Visible = True
                imgConfigELRETRAAideAvert.Visible = False
                cmdConfigELRETRAAide.Visible = True
                ConfigOk = False
                Dim tool As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                tool.ToolTipText = Erreur
                tipConfig.SetUltraToolTip(imgConfigELRETRAAideKO, tool)

            ' On Avert the error icon is hidden explicitly, so a row that moves from Alert to
            ' Avert after editing no longer shows the error icon.
            Case VELRELIA.Global.VerifConfig.Result.Avert
                imgConfigELRETRAAideOK.Visible = False
                imgConfigELRETRAAideKO.Visible = False
                imgConfigELRETRAAideAvert.Visible = True
                cmdConfigELRETRAAide.Visible = True
                Dim tool As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                tool.ToolTipText = Erreur
                tipConfig.SetUltraToolTip(imgConfigELRETRAAideAvert, tool)

        End Select
    End Sub

    ''' <summary>
    ''' Last three-state row, run last by VerifConfig and again after the frmForfait dialog closes.
    ''' </summary>
    Private Sub VerifELRETRAForfait()
        Dim Erreur As String = ""
        Select Case VELRELIA.Global.VerifConfig.VerifELRETRAForfait(Erreur)
            Case VELRELIA.Global.VerifConfig.Result.OK
                imgConfigELRETRAForfaitOK.Visible = True
                imgConfigELRETRAForfaitKO.Visible = False
                imgConfigELRETRAForfaitAvert.Visible = False
                cmdConfigELRETRAForfait.Visible = False

            Case VELRELIA.Global.VerifConfig.Result.Alert
                imgConfigELRETRAForfaitOK.Visible = False
                imgConfigELRETRAForfaitKO.Visible = True
                imgConfigELRETRAForfaitAvert.Visible = False
                cmdConfigELRETRAForfait.Visible = True
                ConfigOk = False
                Dim tool As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                tool.ToolTipText = Erreur
                tipConfig.SetUltraToolTip(imgConfigELRETRAForfaitKO, tool)

            ' ConfigOk is not lowered on Avert, so a warning here alone never shows lblAverto.
            Case VELRELIA.Global.VerifConfig.Result.Avert
                imgConfigELRETRAForfaitOK.Visible = False
                imgConfigELRETRAForfaitKO.Visible = False
                imgConfigELRETRAForfaitAvert.Visible = True
                cmdConfigELRETRAForfait.Visible = True
                Dim tool As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                tool.ToolTipText = Erreur
                tipConfig.SetUltraToolTip(imgConfigELRETRAForfaitAvert, tool)

        End Select
    End Sub


#End Region

End Class
