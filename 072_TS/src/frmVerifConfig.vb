''' <summary>
''' A form that checks whether each part of the application's setup is complete and shows, for each
''' item, an OK or KO icon (plus a warning icon for tariffs) and a button that opens the matching
''' editor. The constructor runs the whole pass: the database connection is tested first, and the
''' individual checks run only when it is not reported NotOk. Each check asks
''' VELRELIA.Global.VerifConfig for a result, swaps its icons and shows or hides its fix button, and
''' a failure clears ConfigOk, which drives the warning label. When an editor dialog closes, only
''' that item's check is run again.
''' </summary>
Public Class frmVerifConfig

    ''' <summary>
    ''' Starts True, and the checks below only ever assign False, so once any item fails the flag
    ''' stays False for the life of the form, even if that item passes on a later recheck.
    ''' </summary>
    Private _ConfigOk As Boolean = True

    Public Property ConfigOk As Boolean
        Get
            Return _ConfigOk
        End Get
        Set(value As Boolean)
            ' Assigning through the property rather than the field keeps lblAverto in step, shown
            ' whenever the flag is False; until the first assignment the label keeps its designer
            ' visibility.
            _ConfigOk = value
            lblAverto.Visible = Not _ConfigOk
        End Set
    End Property

    ''' <summary>
    ''' The checks run here rather than in Load because they need the controls created by
    ''' InitializeComponent; they finish before the form is shown and before its image is loaded.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        VerifConfig()
    End Sub

    ''' <summary>
    ''' Loads the picture from an embedded resource by its full manifest name, so renaming the
    ''' resource or its namespace breaks this line at load time.
    ''' </summary>
    Private Sub frmVerifConfig_Load(sender As Object, e As EventArgs) Handles Me.Load

        'Charger l'image
        Me.Image = VELRELIA.Graphisme.Image.GetFromRessource("VELRELIA.Ressources.verifier2.png")
    End Sub

    'Valider vérification configuration
    Private Sub cmdFermer_Click(sender As Object, e As EventArgs) Handles cmdFermer.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every cmdConfig handler follows this pattern: open the editor modally and centred, then,
    ''' once ShowDialog returns, run only the matching check so that row's icon and button reflect
    ''' the edits.
    ''' </summary>
    Private Sub cmdConfigCodeEtab_Click(sender As Object, e As EventArgs) Handles cmdConfigCodeEtab.Click
        Dim frmEtab As New VELRELIA.TSGlobal.frmEtab
        frmEtab.ChargeFeuille(False)
        frmEtab.StartPosition = FormStartPosition.CenterScreen
        frmEtab.ShowDialog()

        VerifCodeEtab()

    End Sub

    Private Sub cmdConfigPlageHoraire_Click(sender As Object, e As EventArgs) Handles cmdConfigPlageHoraire.Click
        Dim frmPlageHoraire As New VELRELIA.TSResto.frmPlageHoraire
        frmPlageHoraire.ChargeFeuille(False)
        frmPlageHoraire.StartPosition = FormStartPosition.CenterScreen
        frmPlageHoraire.ShowDialog()

        VerifPlageHoraire()

    End Sub

    Private Sub cmdConfigTarif_Click(sender As Object, e As EventArgs) Handles cmdConfigTarif.Click
        Dim frmTarif As New VELRELIA.TSCompta.frmTarif
        frmTarif.ChargeFeuille(False)
        frmTarif.StartPosition = FormStartPosition.CenterScreen
        frmTarif.ShowDialog()

        VerifTarif()

    End Sub

    Private Sub cmdConfigCompte_Click(sender As Object, e As EventArgs) Handles cmdConfigCompte.Click
        Dim frmCompte As New VELRELIA.TSCompta.frmCompte
        frmCompte.ChargeFeuille(False)
        frmCompte.StartPosition = FormStartPosition.CenterScreen
        frmCompte.ShowDialog()

        VerifCompte()

    End Sub

    Private Sub cmdConfigLiaisonCompte_Click(sender As Object, e As EventArgs) Handles cmdConfigLiaisonCompte.Click
        Dim frmCompte As New VELRELIA.TSCompta.frmCompte
        frmCompte.ChargeFeuille(False)
        ' Same editor type as cmdConfigCompte, but AfficheLiaisonCompte is called before the
        ' dialog is shown so it opens on the account links.
        frmCompte.AfficheLiaisonCompte()
        frmCompte.StartPosition = FormStartPosition.CenterScreen
        frmCompte.ShowDialog()

        VerifLiaisonCompte()

    End Sub

    ''' <summary>
    ''' No check runs after the options dialog closes, so the connection icons keep the state set by
    ''' the constructor.
    ''' </summary>
    Private Sub cmdConnexionBdd_Click(sender As Object, e As EventArgs) Handles cmdConnexionBdd.Click
        Dim frmOptions As New frmOptions
        frmOptions.ShowDialog()

    End Sub

    Private Sub cmdConfigRepas_Click(sender As Object, e As EventArgs) Handles cmdConfigRepas.Click
        Dim frmResto As New VELRELIA.TSResto.frmSelf
        frmResto.ChargeFeuille(False)
        frmResto.AfficheConfig()
        frmResto.StartPosition = FormStartPosition.CenterScreen
        frmResto.ShowDialog()

        VerifRepas()

    End Sub

    Private Sub cmdConfigJourOuvre_Click(sender As Object, e As EventArgs) Handles cmdConfigJourOuvre.Click
        ' Reuses the establishment editor type from cmdConfigCodeEtab; AfficheConfigGenerale is
        ' called before ShowDialog so the dialog opens on the general settings instead.
        Dim frmJourOuvre As New VELRELIA.TSGlobal.frmEtab
        frmJourOuvre.ChargeFeuille(False)
        frmJourOuvre.AfficheConfigGenerale()
        frmJourOuvre.StartPosition = FormStartPosition.CenterScreen
        frmJourOuvre.ShowDialog()

        VerifJourOuvre()

    End Sub

    Private Sub cmdConfigReservationInternet_Click(sender As Object, e As System.EventArgs) Handles cmdConfigReservationInternet.Click

        Dim frmReserv As New VELRELIA.TSReserv.frmReserv

        frmReserv.ChargeFeuille(False)
        ' AfficheConfig must come after ChargeFeuille and before ShowDialog, as in the meal
        ' handler, so the dialog opens directly on its configuration view.
        frmReserv.AfficheConfig()

        frmReserv.StartPosition = FormStartPosition.CenterScreen
        frmReserv.ShowDialog()

        VerifReservationInternet()
    End Sub


    ''' <summary>
    ''' Runs once from the constructor; the connection result decides whether the other checks run
    ''' at all.
    ''' </summary>
    Private Sub VerifConfig()
        Dim result As VELRELIA.Global.VerifConfig.Result

        'Verification de la connexion à la base de donnees
        result = VELRELIA.Global.VerifConfig.VerifBDD()
        Select Case result
            Case VELRELIA.Global.VerifConfig.Result.Ok
                imgConnexionBddOK.Visible = True : imgConnexionBddKO.Visible = False
            ' With no database access, every dependent row except internet reservation is marked
            ' KO without querying, and the Return skips the individual checks. Only
            ' cmdConnexionBdd is made visible here, so the other fix buttons keep their designer
            ' visibility.
            Case VELRELIA.Global.VerifConfig.Result.NotOk : imgConnexionBddOK.Visible = False : imgConnexionBddKO.Visible = True : cmdConnexionBdd.Visible = True
                imgConfigCompteOK.Visible = False : imgConfigCompteKO.Visible = True
                imgConfigLiaisonCompteOK.Visible = False : imgConfigLiaisonCompteKO.Visible = True
                imgConfigPlageHoraireOK.Visible = False : imgConfigPlageHoraireKO.Visible = True
                imgConfigTarifOK.Visible = False : imgConfigTarifAvert.Visible = False : imgConfigTarifKO.Visible = True
                imgConfigCodeEtabOK.Visible = False : imgConfigCodeEtabKO.Visible = True
                imgConfigRepasOK.Visible = False : imgConfigRepasKO.Visible = True
                imgConfigJourOuvreOK.Visible = False : imgConfigJourOuvreKO.Visible = True
                ConfigOk = False
                Return
        End Select

        'Vérification de la config si accès a la base de données
        VerifCompte()
        VerifLiaisonCompte()
        VerifPlageHoraire()
        VerifTarif()
        VerifCodeEtab()
        VerifRepas()
        VerifJourOuvre()

        ' The internet reservation row is set only here, so when the connection fails its icons
        ' keep their designer state.
        VerifReservationInternet()
    End Sub

    Private Sub VerifCodeEtab()
        Dim result As VELRELIA.Global.VerifConfig.Result
        result = VELRELIA.Global.VerifConfig.VerifCodeEtab()
        ' Only Ok and NotOk are handled, so any other result leaves this row's icons, button and
        ' ConfigOk unchanged; the other single-check methods follow the same rule.
        Select Case result
            Case VELRELIA.Global.VerifConfig.Result.Ok : imgConfigCodeEtabOK.Visible = True : imgConfigCodeEtabKO.Visible = False : cmdConfigCodeEtab.Visible = False
            Case VELRELIA.Global.VerifConfig.Result.NotOk : imgConfigCodeEtabOK.Visible = False : imgConfigCodeEtabKO.Visible = True : cmdConfigCodeEtab.Visible = True : ConfigOk = False
        End Select
    End Sub

    Private Sub VerifPlageHoraire()
        Dim result As VELRELIA.Global.VerifConfig.Result
        result = VELRELIA.Global.VerifConfig.VerifPlageHoraire()
        Select Case result
            Case VELRELIA.Global.VerifConfig.Result.Ok : imgConfigPlageHoraireOK.Visible = True : imgConfigPlageHoraireKO.Visible = False : cmdConfigPlageHoraire.Visible = False
            Case VELRELIA.Global.VerifConfig.Result.NotOk : imgConfigPlageHoraireOK.Visible = False : imgConfigPlageHoraireKO.Visible = True : cmdConfigPlageHoraire.Visible = True : ConfigOk = False
        End Select
    End Sub

    Private Sub VerifTarif()
        Dim MsgError As String = ""
        ' The only check with three outcomes. MsgError starts empty, and whatever text it holds
        ' after the call becomes the tooltip for the NotOk or Avert icon.
        Dim result As VELRELIA.Global.VerifConfig.Result = VELRELIA.Global.VerifConfig.VerifTarif(MsgError)
        Select Case result
            Case VELRELIA.Global.VerifConfig.Result.Ok : imgConfigTarifOK.Visible = True : imgConfigTarifKO.Visible = False : imgConfigTarifAvert.Visible = False : cmdConfigTarif.Visible = False
            Case VELRELIA.Global.VerifConfig.Result.NotOk
                imgConfigTarifOK.Visible = False : imgConfigTarifKO.Visible = True : imgConfigTarifAvert.Visible = False : cmdConfigTarif.Visible = True : ConfigOk = False
                Dim tipInfos As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                tipInfos.ToolTipText = MsgError
                ' The tooltip goes on the KO icon because it is the one made visible just above.
                tipConfig.SetUltraToolTip(imgConfigTarifKO, tipInfos)

            ' A warning shows the Avert icon and keeps the fix button visible but leaves ConfigOk
            ' untouched, so warnings alone never reveal lblAverto.
            Case VELRELIA.Global.VerifConfig.Result.Avert
                imgConfigTarifOK.Visible = False : imgConfigTarifKO.Visible = False : imgConfigTarifAvert.Visible = True : cmdConfigTarif.Visible = True
                Dim tipInfos As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                tipInfos.ToolTipText = MsgError
                tipConfig.SetUltraToolTip(imgConfigTarifAvert, tipInfos)
        End Select
    End Sub

    Private Sub VerifCompte()
        Dim MsgError As String = ""
        ' Same message pattern as VerifTarif, but there is no warning state. On Ok no tooltip is
        ' set, so a tooltip from an earlier failure stays attached to the now hidden KO icon.
        Dim result As VELRELIA.Global.VerifConfig.Result = VELRELIA.Global.VerifConfig.VerifCompte(MsgError)
        Select Case result
            Case VELRELIA.Global.VerifConfig.Result.Ok : imgConfigCompteOK.Visible = True : imgConfigCompteKO.Visible = False : cmdConfigCompte.Visible = False
            Case VELRELIA.Global.VerifConfig.Result.NotOk : imgConfigCompteOK.Visible = False : imgConfigCompteKO.Visible = True : cmdConfigCompte.Visible = True : ConfigOk = False
                Dim tipInfos As New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo
                tipInfos.ToolTipText = MsgError
                tipConfig.SetUltraToolTip(imgConfigCompteKO, tipInfos)
        End Select
    End Sub

    Private Sub VerifLiaisonCompte()
        Dim result As VELRELIA.Global.VerifConfig.Result = VELRELIA.Global.VerifConfig.VerifLiaisonCompte()
        Select Case result
            Case VELRELIA.Global.VerifConfig.Result.Ok : imgConfigLiaisonCompteOK.Visible = True : imgConfigLiaisonCompteKO.Visible = False : cmdConfigLiaisonCompte.Visible = False
            Case VELRELIA.Global.VerifConfig.Result.NotOk : imgConfigLiaisonCompteOK.Visible = False : imgConfigLiaisonCompteKO.Visible = True : cmdConfigLiaisonCompte.Visible = True : ConfigOk = False
        End Select
    End Sub

    Private Sub VerifRepas()
        Dim result As VELRELIA.Global.VerifConfig.Result
        result = VELRELIA.Global.VerifConfig.VerifRepas()
        Select Case result
            Case VELRELIA.Global.VerifConfig.Result.Ok : imgConfigRepasOK.Visible = True : imgConfigRepasKO.Visible = False : cmdConfigRepas.Visible = False
            Case VELRELIA.Global.VerifConfig.Result.NotOk : imgConfigRepasOK.Visible = False : imgConfigRepasKO.Visible = True : cmdConfigRepas.Visible = True : ConfigOk = False
        End Select
    End Sub

    Private Sub VerifJourOuvre()
        Dim result As VELRELIA.Global.VerifConfig.Result
        result = VELRELIA.Global.VerifConfig.VerifJourOuvre()
        Select Case result
            Case VELRELIA.Global.VerifConfig.Result.Ok : imgConfigJourOuvreOK.Visible = True : imgConfigJourOuvreKO.Visible = False : cmdConfigJourOuvre.Visible = False
            Case VELRELIA.Global.VerifConfig.Result.NotOk : imgConfigJourOuvreOK.Visible = False : imgConfigJourOuvreKO.Visible = True : cmdConfigJourOuvre.Visible = True : ConfigOk = False
        End Select
    End Sub

    Private Sub VerifReservationInternet()
        Dim result As VELRELIA.Global.VerifConfig.Result
        ' The library method is VerifReservations. This row uses the same Ok and NotOk mapping as
        ' the others, and cmdConfigReservationInternet reruns it after its dialog closes.
        result = VELRELIA.Global.VerifConfig.VerifReservations()
        Select Case result
            Case VELRELIA.Global.VerifConfig.Result.Ok : imgConfigReservationInternetOK.Visible = True : imgConfigReservationInternetKO.Visible = False : cmdConfigReservationInternet.Visible = False
            Case VELRELIA.Global.VerifConfig.Result.NotOk : imgConfigReservationInternetOK.Visible = False : imgConfigReservationInternetKO.Visible = True : cmdConfigReservationInternet.Visible = True : ConfigOk = False
        End Select
    End Sub
End Class
