' This partial form class handles user events on the host record screen and routes them to
' navigation, filtering, editing and recalculation routines elsewhere in the class. The
' establishment and period filters feed Etab_Id and Periode_Id. Changing either filter reloads the
' host list and keeps the current host by capturing _Hote_Id before InitHote runs. Navigation bar
' position changes set _Hote_Id and reload the identity control, record and tabs in a fixed order.
' Editing goes through a Modifier, Valider and Annuler cycle driven by HoteModeEdit. The record
' panel is 311 pixels high while editing and 120 otherwise, and shortcuts and several double-click
' actions are ignored while ModeSaisie is true.
#Region " Imports "

Imports VELRELIA.Global
Imports VELRELIA.Global.ELRETRA
Imports VELRELIA.Ressources

#End Region

Partial Public Class frmHote
    Inherits Forms.FormTS

#Region " Windows Form Designer generated code "

    Friend WithEvents chkAvisDetailleGARSALIX As Infragistics.Win.UltraWinEditors.UltraCheckEditor
#End Region

    Public ReadOnly Property Etab_Id() As Integer
        Get
            ' IIf evaluates both branches, and 0 stands for no establishment selected. A
            ' non-Nothing value must convert to an integer or CInt throws.
            Return CInt(IIf(cboFiltreEtab.Value Is Nothing, 0, cboFiltreEtab.Value))
        End Get
    End Property

    ''' <summary>
    ''' Assigning a value also pushes it to ctrlHoteIdentite, so the identity subcontrol always sees
    ''' the same value as the form.
    ''' </summary>
    Public Property Hote_EleCom() As TypeHote
        Get
            Return _Hote_EleCom
        End Get
        Set(ByVal Value As TypeHote)
            _Hote_EleCom = Value
            ctrlHoteIdentite.Hote_EleCom = _Hote_EleCom
        End Set
    End Property

    ''' <summary>
    ''' Only NavBarHote_PositionChanged assigns the backing field here, so the value follows the
    ''' navigation bar's current row.
    ''' </summary>
    Public ReadOnly Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
    End Property

    Public ReadOnly Property Periode_Id() As Integer
        Get
            ' Returns 0 when no period is chosen, the same way Etab_Id does.
            Return CInt(IIf(cboFiltrePeriode.Value Is Nothing, 0, cboFiltrePeriode.Value))
        End Get
    End Property

#Region " Variables Globales"

#End Region

#Region " Form events "

    Private Sub frmHote_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The event period picker is initialised in creation-date mode before the identity control
        ' loads. The two visibility lines then show or hide subsidy sections according to
        ' configuration flags.
        dtEvenFiche.InitPeriode(ControlsLook.TS_Periode.InitDate.Creation)
        ctrlHoteIdentite.InitOnLoad()

        grpExpSubventionsTaux.Visible = VELRELIA.Global.ELRETRA.Config_bUseSubventionTaux
        pnlInfosFoyer.Visible = VELRELIA.Global.ELRETRA.Config_bUseSubventionVar
    End Sub

    Private Sub frmHote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Shortcuts work only outside entry mode, so no record change or search can start during
        ' an edit.
        If Not ModeSaisie Then
            Select Case e.KeyCode
                Case Keys.End
                    AtteindreLast()
                Case Keys.Home
                    AtteindreFirst()
                Case Keys.PageUp
                    AtteindreNext()
                Case Keys.PageDown
                    AtteindrePrevious()
                Case Keys.Subtract
                    txtCarte_Precedent()
                Case Keys.Add
                    txtCarte_Suivant()
                Case Keys.F
                    ' PerformClick sends Ctrl+F through the same handler as clicking the search
                    ' button.
                    If e.Control Then cmdRecherche.PerformClick()
            End Select
        End If
    End Sub

    Private Sub cboFiltreEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboFiltreEtab.RowSelected
        ' The id is copied before InitHote runs and is then passed to SelectListeHote. This way
        ' the reloaded list reselects the host that was displayed.
        If Not cboFiltreEtab.SelectedRow Is Nothing Then
            Dim IdHote As Integer = _Hote_Id
            InitHote()
            SelectListeHote(IdHote)
        End If
    End Sub

    Private Sub cboTri_TriChanged()
        ' Re-sorting reloads the list and passes the current host id so the same host stays
        ' displayed.
        SelectListeHote(_Hote_Id)
    End Sub

    Private Sub cboFiltrePeriode_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFiltrePeriode.ValueChanged

        ' Checks run only for a positive period id. The pledge setup is checked first, then the
        ' aid setup. Each check offers to open its setup dialog and rechecks afterwards. If the
        ' user answered Yes and the setup is still incomplete, the form closes. If the user
        ' answers No, the form stays open with the period selected.
        If Not cboFiltrePeriode.Value Is Nothing AndAlso cboFiltrePeriode.Value > 0 Then
            'vérifie que la période sélectionné est paramétrée
            If Not VerifierBourse(cboFiltrePeriode.Value) Then
                If msgBox.Show("Toutes les bourses ne sont pas paramétrées pour cette période.%cr%Voulez-vous les renseigner maintenant ?".Replace("%cr%", ControlChars.CrLf), System.Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                    Dim f As New TSCompta.frmBourse
                    f.ShowDialog(Me)
                    If Not VerifierBourse(cboFiltrePeriode.Value) Then
                        Me.Close()
                    End If
                End If
            End If
            If Not VerifierSubvention(cboFiltrePeriode.Value) Then
                If msgBox.Show("Toutes les aides ne sont pas paramétrées pour cette période.%cr%Voulez-vous les renseigner maintenant ?".Replace("%cr%", ControlChars.CrLf), System.Windows.Forms.Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                    Dim f As New frmSubvention
                    f.ShowDialog(Me)
                    If Not VerifierSubvention(cboFiltrePeriode.Value) Then
                        Me.Close()
                    End If
                End If
            End If
            cboFiltrePeriode.Focus()
        End If
        ' The list reload happens whether or not the checks passed, provided an establishment row
        ' is selected.
        If Not cboFiltreEtab.SelectedRow Is Nothing Then
            'On récupère l'id du tiers en cours puis on le réaffiche.
            Dim IdHote As Integer = _Hote_Id
            InitHote()
            SelectListeHote(IdHote)
        End If

    End Sub

    Private Sub cmdHoteAgrandir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHoteAgrandir.Click
        ' Expanding shows the collapse button and hides this one. Focus moves to the visible
        ' button because the clicked one is now hidden.
        cmdHoteAgrandir.Visible = False
        cmdHoteReduire.Visible = True
        grpFiche.Height = 311
        cmdHoteReduire.Focus()
    End Sub

    Private Sub cmdHoteReduire_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHoteReduire.Click
        ' Collapsing mirrors the expand handler and restores the 120-pixel height.
        cmdHoteAgrandir.Visible = True
        cmdHoteReduire.Visible = False
        grpFiche.Height = 120
        cmdHoteAgrandir.Focus()
    End Sub

    Private Sub cmdLister_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdLister.Click
        Lister()
    End Sub

    Private Sub cboEtab_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboEtab.RowSelected
        ' A new establishment means the division choices must be rebuilt.
        InitDivision()
    End Sub

    Private Sub cboMode_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboMode.RowSelected

    End Sub

    Private Sub cboDivision_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboDivision.RowSelected
        'Récupération des informations sur le niveau et la catégorie de la division passée en paramètre
        'On initialise la requete
        If Not IsDBNull(cboDivision.Value) AndAlso cboDivision.Value Then
            Dim Requete As String
            Dim ds As DataSet
            Requete = "  SELECT * "
            Requete &= " FROM TSF_Division "
            Requete &= " INNER JOIN TSF_Niveau ON TSF_Division.Niveau_Id = TSF_Niveau.Niveau_Id "
            Requete &= "	INNER JOIN ELRETRA_Categorie ON TSF_Niveau.Categorie_Id = ELRETRA_Categorie.Categorie_Id "
            Requete &= " WHERE TSF_Division.Division_Id = " & CInt(cboDivision.Value)
            ds = New DataSet
            ' On a query error the message is shown and the level and category keep their previous
            ' values. They also stay unchanged when the query returns no row.
            If Not BDD.ExecuteSelect(Requete, "NiveauCategorie", ds) Then
                msgBox.Show(BDD.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If ds.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow
                row = ds.Tables(0).Rows(0)
                cboNiveau.Value = row("Niveau_Id")
                txtCategorieId.Text = row("Categorie_Id")
            End If
        Else
            cboNiveau.Value = Nothing
            txtCategorieId.Text = String.Empty
        End If
    End Sub

    Private Sub txtCarte_Precedent() Handles txtCarte.Precedent
        ' The previous and next card events move the navigation bar by card order. The keypad
        ' minus and plus shortcuts reuse these handlers.
        NavBarHote.DeplaceByCarte(ControlsActif.TS_NavBar.Sens.Precedent)
    End Sub

    Private Sub txtCarte_Suivant() Handles txtCarte.Suivant
        NavBarHote.DeplaceByCarte(ControlsActif.TS_NavBar.Sens.Suivant)
    End Sub

    Private Sub txtCarte_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCarte.DoubleClick
        ' The search opens only while the card field is disabled, which is outside editing. While
        ' editing, a double-click stays with the field itself.
        If Not txtCarte.Enabled Then Rechercher(TriHote.Hote_Carte)
    End Sub

    Private Sub grpFiche_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpFiche.DoubleClick
        Rechercher(TriHote.Hote_Nom)
    End Sub

#End Region

#Region " Boutons d'identité "

    Private Sub BoutonsIdentite_ModifierClick() Handles BoutonsIdentite.ModifierClick
        ' The form switches to the identity and general tabs, enables the fields and expands the
        ' panel. MemoValueControl runs last, once the form is fully in edit state.
        HoteModeEdit = ControlsLook.ModeEdit.Modif
        tabHote.Tabs("Identite").Selected = True
        tabGeneral.Tabs("General").Selected = True
        ValideControlHote(True)

        cmdHoteAgrandir.Visible = False
        cmdHoteReduire.Visible = True
        grpFiche.Height = 311
        txtCarte.Focus()

        MemoValueControl()
    End Sub

    Private Sub BoutonsIdentite_ValiderClick() Handles BoutonsIdentite.ValiderClick
        ' Only Modif mode saves, then writes the event, then refreshes, in that order. Any other
        ' mode just leaves editing. If validation fails, Cancel is set and HoteModeEdit is left
        ' unchanged, so the form stays in edit state.
        If IsSaisieValideHote() Then
            If HoteModeEdit = ControlsLook.ModeEdit.Modif Then
                UpdateHote()
                WriteEvent()
                Actualiser()
            End If
            HoteModeEdit = ControlsLook.ModeEdit.Aucun
            ValideControlHote(False)

            cmdHoteAgrandir.Visible = True
            cmdHoteReduire.Visible = False
            grpFiche.Height = 120
        Else
            BoutonsIdentite.Cancel = True
        End If
    End Sub

    Private Sub BoutonsIdentite_AnnulerClick() Handles BoutonsIdentite.AnnulerClick
        'Id du tiers à réafficher après avoir annuler l'ajout ou la modification
        Dim IdHote As Integer
        ' After a cancelled modification the same host is reselected. In any other mode the id is
        ' 0.
        If HoteModeEdit = ControlsLook.ModeEdit.Modif Then
            IdHote = _Hote_Id
        Else
            IdHote = 0
        End If
        HoteModeEdit = ControlsLook.ModeEdit.Aucun
        SelectListeHote(IdHote)
        ValideControlHote(False)
        ' DoEvents lets pending messages from the list reload be processed before RecordCount is
        ' read.
        System.Windows.Forms.Application.DoEvents()
        ' With an empty list, the form is cleared and only the Identite tab stays enabled. The
        ' form establishment is preset from the filter unless the filter is 0.
        If NavBarHote.RecordCount = 0 Then
            InitHote()
            tabHote.SelectedTab = tabHote.Tabs("Identite")
            Dim tab As Infragistics.Win.UltraWinTabControl.UltraTab
            For Each tab In tabHote.Tabs
                If Not tab.Selected Then
                    tab.Enabled = False
                End If
            Next
            If cboFiltreEtab.Value <> 0 Then cboEtab.Value = cboFiltreEtab.Value
        End If

        cmdHoteAgrandir.Visible = True
        cmdHoteReduire.Visible = False
        grpFiche.Height = 120

    End Sub

#End Region

    Private Sub cmdRecherche_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRecherche.Click
        Rechercher(TriHote.Hote_Nom)
    End Sub

    Private Sub cmdImprimerHote_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImprimerHote.Click
        ImprimerFicheEnCours()
    End Sub

    Private Sub imgAlertOpposition_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgAlertOpposition.DoubleClick, imgAlertOppositionFutur.DoubleClick
        ' Both opposition alert images share this handler, and the main form opens the opposition
        ' screen outside entry mode only.
        If Not ModeSaisie Then Variables.fMain.ChargeOpposition()
    End Sub

    Private Sub imgAlertPrelev_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles imgAlertPrelev.DoubleClick
        ' Double-clicking the direct debit alert jumps to the bank details tab under Identite.
        If Not ModeSaisie Then
            tabHote.Tabs("Identite").Selected = True
            tabGeneral.Tabs("RIB").Selected = True
        End If
    End Sub

    Private Sub NavBarHote_PositionChanged() Handles NavBarHote.PositionChanged
        ' Tabs are reset first so no stale tab content survives. The new id is then given to the
        ' identity control before the host, its latest record and the current tab are loaded.
        ResetTab()
        _Hote_Id = NavBarHote.GetValue("Hote_Id")
        ctrlHoteIdentite.Hote_Id = _Hote_Id
        SelectHote()
        SelectDerniereFiche()
        ChargeTabHote()
    End Sub

    Private Sub tabHote_PerformingAction(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.PerformingActionEventArgs) Handles tabHote.PerformingAction
        ' Home and End tab moves are cancelled so the tab control does not jump tabs. The form's
        ' KeyDown uses these keys for record navigation.
        If e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.MoveFirstTab Or e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.MoveLastTab Or e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.SelectFirstTab Or e.Action = Infragistics.Win.UltraWinTabControl.UltraTabControlAction.SelectLastTab Then e.Cancel = True
    End Sub

    Private Sub tabHote_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tabHote.SelectedTabChanged
        ' Tabs load lazily. Nothing loads without a host, and a Tag of Nothing or False triggers
        ' ChargeTabHote for the newly selected tab.
        If _Hote_Id = 0 Then Exit Sub
        If tabHote.SelectedTab.Tag Is Nothing OrElse Not tabHote.SelectedTab.Tag Then
            ChargeTabHote()
        End If
    End Sub

#Region " Mode Saisie "

    Private Sub grpFiche_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grpFiche.MouseDown
        ' The button bar turns salmon while the mouse is held on the panel, and the MouseUp
        ' handler restores the form background colour.
        If Not ModeSaisie Then BoutonsIdentite.BackColor = Color.LightSalmon
    End Sub

    Private Sub grpFiche_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grpFiche.MouseUp
        BoutonsIdentite.BackColor = Me.BackColor
    End Sub

#End Region

#Region " Fonctions Fiche "

    Private Sub optEleSexe_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optEleSexe.VisibleChanged
        ' While the sex options are visible, the boy and girl images are hidden. When the options
        ' are hidden, the images are refreshed from the selection.
        If optEleSexe.Visible Then
            imgGarcon.Visible = False
            imgFille.Visible = False
        Else
            optEleSexeRefresh()
        End If
    End Sub

#End Region

#Region " Panier "

    Private Sub lnkAjouterPanier_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAjouterPanier.LinkClicked
        ' The link's Visited state records basket membership. Each click toggles it and adds or
        ' removes the host id as a string, then refreshes the basket controls.
        If Not e.Link.Visited Then
            e.Link.Visited = True
            Panier.AddToPanier(_Hote_Id.ToString)
        Else
            e.Link.Visited = False
            Panier.RemoveFromPanier(_Hote_Id.ToString)
        End If
        ModeControlPanier()
    End Sub

#End Region

    Private Sub lnkFormuleCalcul_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkFormuleCalcul.LinkClicked
        Dim f As frmFormuleCalcul = New frmFormuleCalcul
        f.ShowDialog(Me)
    End Sub

    Private Sub cmdInitialiser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInitialiser.Click
        InitialiserCreance()
    End Sub

    Private Sub cmdInfosFoyer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInfosFoyer.Click

        'Vérifie que l'utilisateur a les droits pour modifier les informations du foyer
        If Autorisation.TypeAcces(Droit.ELRETRA_InfosEleMod) = TypeAcces.Modification Then
            'Vérifie si la collectivité a acheter le module calage de la résa
            If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ELRETRA_ModuleCalageResa) Then
                'Vérifie si on est dans la période inférieur ou égal à la période en cours
                If (cboFiltreEtab.Value Is Nothing OrElse cboFiltreEtab.Value = 0 OrElse Collectivite.IsEtabConcerne(cboFiltreEtab.Value, CollectiviteSpecificite.ELRETRA_ModuleCalageResa)) AndAlso IsNowInPeriodeOuJusteAvant(cboFiltrePeriode.Value) Then
                    'En période en cours, on ne peut pas modifier car il faut modifier la résa LorbeVo
                    msgBox.Show("Pour modifier la tranche de la créance en cours, veuillez le faire dans LorbeVo.", System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            ' The dialog works on the current claim. On OK, the host, latest record and tab are
            ' reloaded before any recalculation is decided.
            Dim f As New TSCompta.frmInfosFoyer()
            f.Creance_Id = Creance.Creance_Id
            If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                SelectHote()
                SelectDerniereFiche()
                ChargeTabHote()

                'Recalcule la créance automatiquement si on a besoin de recalculer
                Dim bRecalculer As Boolean = False
                ' The three cases are tried in order and at most one recalculation runs. The
                ' bareme count is used as a Boolean, so any nonzero count selects full
                ' recalculation. bRecalculer becomes True only when the chosen recalculation
                ' returns True.
                If VELRELIA.Global.ELRETRA.Config_bUseForfaitBareme AndAlso GetNbSousCreanceAvecForfaitBaseSurBareme(Me.Creance.Creance_Id) Then
                    'Si le module est utilisé et qu'il y a une sous-créance ayant du forfait de base basé sur barème, 
                    'la créance modifiée peut impacter le forfait de base de toutes les réservations donc il faut recalculer la créance
                    If RecalculerTouteLaCreance() Then bRecalculer = True
                ElseIf Me.Creance.GetIdsSubventionVarNonAttribuees().Length > 0 Then
                    'Si que des subventions variables non attribues qui sont liés au foyer, il faut recalculer la créance car la modification de l'aide 
                    'peut conduir à l'attribution/ne plus attribuer une aide
                    If RecalculerTouteLaCreance() Then bRecalculer = True
                Else
                    'Vérifie si la créance a de la subvention variable liés au foyer (en excluant subvention variable de type Forfait de base basé sur barème car celle-ci a soit 0 soit 1)
                    If Me.Creance.HasSubventionVar(True) Then
                        'Dans ce cas, il faut recalculer que le montant des subventions variables liés au foyer
                        If RecalculerMontantSubventionVar(True) Then bRecalculer = True
                    End If
                End If

                'Recalcule la créance
                If bRecalculer Then
                    'Il faut actualiser les informations car des champs étaient modifiables dans la fiche hote pendant qu'elle était ouverte
                    SelectHote()
                    ' This second reload is needed because the first one ran before the
                    ' recalculation changed the claim.
                    SelectDerniereFiche()
                    ChargeTabHote()
                End If
            End If
        Else
            msgBox.Show(rmMsgGlobal.GetString("Droit.MsgBoxAcces"), System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK)
        End If
    End Sub

End Class
