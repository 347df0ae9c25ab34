' Lets the user pick hosts for a direct debit run and computes the amount to debit for each one.
' It works in one of two modes, TS or ELRETRA, chosen through PrelevAppli before the form loads.
' The caller sets Etab_Id, PrelevAppli and optionally Hote_Id and Periode_Id, and Load then builds
' the combos, the forfait grid and, in TS mode, the host list. In ELRETRA mode a period must be
' chosen, the list is loaded on Appliquer, and the forfait grid edits per category and regime
' defaults stored in TSC_PrelevConfig; in TS mode one global row with no category and no regime
' holds either a fixed amount or a tariff multiplier. On OK, unticked hosts are removed, amounts
' are written into each remaining row, and the resulting table is exposed through DataTableHote.
' Money travels as integer hundredths in the *_Num columns and as two-decimal text in the matching
' display columns.
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports Infragistics.Win.UltraWinGrid

Public Class frmPrelevHoteSelect

    '===========================================================================
    '   propriété
    '===========================================================================
    Private _Etab_Id As Integer = 0
    ''' <summary>
    ''' Comma-separated list of host ids placed as it stands inside NOT IN (...) by both host
    ''' queries, so those hosts are left out of the list; an empty string adds no exclusion.
    ''' </summary>
    Private _Hote_Id As String = ""
    ''' <summary>
    ''' Filled only by cmdOk_Click with grdHote's data source after the amounts are computed, so it
    ''' stays Nothing until OK is pressed.
    ''' </summary>
    Private _DataTableHote As DataTable
    ''' <summary>
    ''' A non-zero value preselects that period in cboPeriode and locks the combo during Load; zero
    ''' leaves the user free to choose a period.
    ''' </summary>
    Private _Periode_Id As Integer = 0
    Private _MntAPrelever As Integer = 0
    ''' <summary>
    ''' Drives every mode branch: queries, visible panels and OK processing. It must be set before
    ''' the form loads, because Load reads it.
    ''' </summary>
    Private _PrelevementAppli As frmPrelevement.PrelevAppli
    ''' <summary>
    ''' rmLibelleELRETRA supplies the forfait grid captions, keyed by "frmForfait." plus the column
    ''' key; rmLibelle supplies the host grid captions.
    ''' </summary>
    Private rmLibelleELRETRA As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_ELRETRA", GetType(VELRELIA.Ressources.Ressources).Assembly)
    Private rmLibelle As New System.Resources.ResourceManager("VELRELIA.Ressources.Libelle_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Raised by the ValueChanged handlers of the option, amount and count controls; in TS mode it
    ''' decides whether OK saves the global default back to TSC_PrelevConfig.
    ''' </summary>
    Private _Modif As Boolean = False

    Public Property Etab_Id() As Integer
        Get
            Return _Etab_Id
        End Get
        Set(ByVal value As Integer)
            _Etab_Id = value
        End Set
    End Property

    Public Property Hote_Id() As String
        Get
            Return _Hote_Id
        End Get
        Set(ByVal value As String)
            _Hote_Id = value
        End Set
    End Property

    Public ReadOnly Property DataTableHote() As DataTable
        Get
            Return _DataTableHote
        End Get
    End Property

    Public Property Periode_Id() As Integer
        Get
            Return _Periode_Id
        End Get
        Set(ByVal value As Integer)
            _Periode_Id = value
        End Set
    End Property

    Public ReadOnly Property MntAPrelever() As Integer
        Get
            Return _MntAPrelever
        End Get
    End Property

    Public Property PrelevAppli() As frmPrelevement.PrelevAppli
        Get
            Return _PrelevementAppli
        End Get
        Set(ByVal value As frmPrelevement.PrelevAppli)
            _PrelevementAppli = value
        End Set
    End Property

#Region " Evènement :: Form"
    ''' <summary>
    ''' The order of steps matters here: the period combo is initialised before the filter and the
    ''' lists, SelectListeForfait needs the year combo that SelectListeAnneeCivile fills, and _Modif
    ''' is reset last.
    ''' </summary>
    Private Sub frmPrelevHoteSelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Chargement de l'image de la fenetre
        Me.Image = Graphisme.Image.GetFromRessource("VELRELIA.Ressources.euro2.png")
        '==== affichage ====
        Me.BoutonsForfait.AccesBoutons(Droit.Modification)
        Me.cboPeriode.Init(Appli.ELRETRA)
        If Periode_Id <> 0 Then
            ' Setting the value raises cboPeriode_ValueChanged, which empties the host grid and
            ' highlights the matching period in the forfait grid.
            Me.cboPeriode.Value = Periode_Id
            Me.cboPeriode.Enabled = False
        Else
            Me.cboPeriode.Enabled = True
        End If

        '==== filtre =========
        Me.filterHote.Appli = IIf(Me._PrelevementAppli = frmPrelevement.PrelevAppli.ELRETRA, Appli.ELRETRA, Appli.Tous)
        Me.filterHote.Fichier = Variables.FilterDir & "\" & IIf(Me._PrelevementAppli = frmPrelevement.PrelevAppli.ELRETRA, Filtre.Filtre_Hote_LstPrelevELRETRA, Filtre.Filtre_Hote_LstPrelevTS)
        Me.filterHote.Etab_Id = _Etab_Id

        ' Must run before SelectListeForfait, whose queries read cboFiltreAnneeCivile.Value.
        SelectListeAnneeCivile()
        If Me._PrelevementAppli = frmPrelevement.PrelevAppli.ELRETRA Then
            ' In ELRETRA mode the list starts empty: it needs a period and is loaded by Visualiser. TS
            ' mode loads immediately.
            InitGridHote()
        Else
            SelectListeHotePrelev()
        End If
        SelectListeForfait()
        SelectListeCompte()

        ' The configuration expander for forfait defaults and the period panel are shown only for
        ' ELRETRA; in TS mode the TS panel with the amount and count controls takes their place.
        If Me._PrelevementAppli = frmPrelevement.PrelevAppli.ELRETRA Then
            Me.expConfig.Visible = True
            Me.pnlTS.Visible = False
            Me.pnlPeriode.Visible = True
        Else
            Me.expConfig.Visible = False
            Me.pnlTS.Visible = True
            Me.pnlPeriode.Visible = False
        End If

        ' Filling the forfait grid sets optMntPrelev, txtMontant and spnNombre, and their handlers
        ' raise _Modif. Resetting it here means that only later user edits make OK save the TS
        ' default.
        Me._Modif = False
    End Sub
#End Region

#Region " Evènement :: AnneeCivile"
    Private Sub cboFiltreAnneeCivile_RowSelected(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.RowSelectedEventArgs) Handles cboFiltreAnneeCivile.RowSelected
        ' Reloads the forfait grid for the newly picked civil year. It is skipped while no
        ' establishment is set, because both forfait queries filter on Etab_Id.
        If Me.cboFiltreAnneeCivile.Value IsNot Nothing AndAlso _Etab_Id > 0 Then
            SelectListeForfait()
        End If
    End Sub
#End Region

#Region " Evènement :: Forfait"
    ''' <summary>
    ''' In Detail (edit) mode, only the amount, rate and overrun cells may be activated; activation
    ''' of any other cell, in either band, is cancelled. Outside Detail mode nothing is blocked.
    ''' Keys are compared in lower case.
    ''' </summary>
    Private Sub grdForfait_BeforeCellActivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.CancelableCellEventArgs) Handles grdForfait.BeforeCellActivate
        If grdForfait.ModeEdit = ControlsLook.ModeEdit.Detail Then
            Select Case e.Cell.Column.Key.ToLower
                Case "mntaprelever", "tauxaprelever" 'ok
                Case "autorisedepassement"
                Case Else
                    e.Cancel = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Keeps amount and rate exclusive on a row. Any key pressed in MntAPrelever clears
    ''' TauxAPrelever, and any key pressed in TauxAPrelever clears MntAPrelever and unticks
    ''' AutoriseDepassement. For example, typing in the rate of a row holding the amount 30.00
    ''' leaves the amount Null, so the saved config then uses the rate.
    ''' </summary>
    Private Sub grdForfait_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdForfait.KeyDown
        If Me.grdForfait.ModeEdit = ControlsLook.ModeEdit.Detail AndAlso Me.grdForfait.ActiveCell IsNot Nothing Then
            Select Case Me.grdForfait.ActiveCell.Column.Key.ToLower
                Case "mntaprelever"
                    Me.grdForfait.ActiveCell.Row.Cells("TauxAPrelever").Value = DBNull.Value
                Case "tauxaprelever"
                    Me.grdForfait.ActiveCell.Row.Cells("MntAPrelever").Value = DBNull.Value
                    Me.grdForfait.ActiveCell.Row.Cells("AutoriseDepassement").Value = False
            End Select
        End If
    End Sub


#Region " TSListeForfaitBoutonsForfait"

    ''' <summary>
    ''' Discards unsaved edits by reloading the grid from the database, then re-enables OK and
    ''' Annuler.
    ''' </summary>
    Private Sub BoutonsForfait_AnnulerClick() Handles BoutonsForfait.AnnulerClick
        grdForfait.ModeEdit = ControlsLook.ModeEdit.std
        SelectListeForfait()
        ModeControl(False)
    End Sub

    ''' <summary>
    ''' Enters edit mode with the focus on the first row's amount cell; with no rows, the switch is
    ''' refused by setting Cancel.
    ''' </summary>
    Private Sub BoutonsForfait_ModifierClick() Handles BoutonsForfait.ModifierClick
        If grdForfait.Rows.Count > 0 Then
            grdForfait.ModeEdit = ControlsLook.ModeEdit.Detail
            grdForfait.CellFocus(0, grdForfait.Bands(0).Columns("MntAPrelever"))
            ModeControl(True)
        Else
            BoutonsForfait.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Saves only when validation passes; otherwise the click is cancelled and the grid is left in
    ''' Detail mode.
    ''' </summary>
    Private Sub BoutonsForfait_ValiderClick() Handles BoutonsForfait.ValiderClick
        If IsSaisieValideConfigPrelev() Then
            UpdateConfigPrelevELRETRA()
            grdForfait.ModeEdit = ControlsLook.ModeEdit.std
            ModeControl(False)
        Else
            BoutonsForfait.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' While forfait defaults are being edited, OK and Annuler are disabled, so the dialog cannot
    ''' be confirmed with grid edits still pending.
    ''' </summary>
    Private Sub ModeControl(ByVal Saisie As Boolean)
        cmdOk.Enabled = Not Saisie
        cmdAnnuler.Enabled = Not Saisie
    End Sub

#End Region


#End Region

#Region " Evènement :: ConfigPrelevement"

    ''' <summary>
    ''' "montant" enables the fixed amount field, and "nombre" enables the count spinner that
    ''' multiplies each host's highest tariff in ModifMntPrelevTS. Either choice marks the TS
    ''' default as changed.
    ''' </summary>
    Private Sub optMntPrelev_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMntPrelev.ValueChanged
        Select Case Me.optMntPrelev.Value
            Case "montant"
                Me.txtMontant.Enabled = True
                Me.spnNombre.Enabled = False
            Case "nombre"
                Me.txtMontant.Enabled = False
                Me.spnNombre.Enabled = True
        End Select
        _Modif = True
    End Sub

    ''' <summary>
    ''' A single handler serves both inputs, so changing either the amount or the count marks the TS
    ''' default to be saved on OK.
    ''' </summary>
    Private Sub txtMontant_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMontant.ValueChanged, spnNombre.ValueChanged
        _Modif = True
    End Sub

    ''' <summary>
    ''' A new period makes the host list stale, since it was built for the previous period, so the
    ''' grid is emptied and must be reapplied. The forfait grid then highlights the chosen period's
    ''' rows.
    ''' </summary>
    Private Sub cboPeriode_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPeriode.ValueChanged
        InitGridHote()
        CouleurLigneForfait()
    End Sub

    ''' <summary>
    ''' Uses a fixed pixel layout: expanding the configuration pane shrinks the host grid to a
    ''' height of 120 and moves the pane up to y=217; collapsing restores a grid of height 412 with
    ''' the pane at y=512. This applies only in ELRETRA mode, the only mode in which the pane is
    ''' visible.
    ''' </summary>
    Private Sub expConfig_ExpandedStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles expConfig.ExpandedStateChanged
        If Me._PrelevementAppli = frmPrelevement.PrelevAppli.ELRETRA Then
            If expConfig.Expanded = True Then
                Me.grdHote.Height = 120
                Me.expConfig.Location = New Point(Me.expConfig.Location.X, 217)
            Else
                Me.grdHote.Height = 412
                Me.expConfig.Location = New Point(Me.expConfig.Location.X, 512)
            End If
        End If
    End Sub


#End Region


#Region " Evènement :: listeHote"

    ''' <summary>
    ''' Builds the host list with the current mode, period and filter; this is also what re-enables
    ''' OK.
    ''' </summary>
    Private Sub cmdAppliquer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAppliquer.Click
        SelectListeHotePrelev()
    End Sub

    ''' <summary>
    ''' An emptied host list cannot be processed, so OK is disabled and Appliquer is shown until
    ''' SelectListeHotePrelev runs again.
    ''' </summary>
    Private Sub grdHote_Cleared() Handles grdHote.Cleared
        Me.cmdAppliquer.Visible = True
        Me.cmdOk.Enabled = False
    End Sub


    ''' <summary>
    ''' A changed filter makes the displayed list stale, so the list is emptied and the user must
    ''' apply the filter again.
    ''' </summary>
    Private Sub filterHote_SelectChanged() Handles filterHote.SelectChanged
        InitGridHote()
    End Sub


#End Region

#Region " Evènement :: Click"

    ''' <summary>
    ''' Rewrites grdHote's DataTable in place: unticked hosts are removed, and each remaining row
    ''' gets its account, its balance and its amount to debit.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Select Case Me._PrelevementAppli
            Case frmPrelevement.PrelevAppli.TS
                ModifMntPrelevTS()
                ' The TS default is saved only when the user changed the mode, amount or quantity.
                ' In ELRETRA mode the defaults are saved through the Valider button instead.
                If _Modif Then
                    UpdateConfigPrelevTS()
                End If

            Case frmPrelevement.PrelevAppli.ELRETRA
                ModifMntPrelevELRETRA()
        End Select

        ' Read after the Modif* routines, so the caller receives only the ticked hosts with their
        ' computed amounts.
        Me._DataTableHote = Me.grdHote.DataSource
    End Sub

#End Region

#Region " Requete"

    'pour Tss
    Private Function GetMontant() As DataSet
        ' Returns the highest Prix_Montant per host among the tariffs linked to that host. Prices
        ' are limited to the Appli that the selected account is assigned to and to one price usage
        ' derived from that Appli, and only hosts with a principal RIB that allows debit are
        ' included. When the query fails, the error is shown and Nothing is returned.
        Dim ds As New DataSet
        'requete
        Dim Req As String
        Dim Appli As Appli
        Dim Usage As Usage

        Appli = VELRELIA.Global.Data.GetCompteAffect(CInt(Me.cboCompte.Value))

        Req = " SELECT TSF_Hote.Hote_Id, Max(Prix_Montant) As Prix_Montant "
        Req += " FROM TSF_Hote "
        Req += "	INNER JOIN TSC_HoteRib ON (TSF_Hote.Hote_Id = TSC_HoteRib.Hote_Id"
        Req += "		AND HoteRib_Rib_Principal AND HoteRib_AutorisePrelev)"
        Req += "	INNER JOIN TSC_HoteTarif ON TSF_Hote.Hote_Id = TSC_HoteTarif.Hote_Id "
        Req += "	INNER JOIN TSC_Tarif ON TSC_HoteTarif.Tarif_Id = TSC_Tarif.Tarif_Id"
        Req += "	INNER JOIN TSC_Prix ON TSC_Tarif.Tarif_Id = TSC_Prix.Tarif_Id"
        Req += " WHERE Appli_Id = " & Appli
        ' Usage per Appli: TSA and CVA use Adulte, TSE uses Pension and TSJ uses PositionCdd. Any
        ' other Appli leaves Usage at its default enum value.
        Select Case Appli
            Case VELRELIA.Global.Appli.TSA, VELRELIA.Global.Appli.CVA
                Usage = VELRELIA.Global.Usage.Adulte
            Case VELRELIA.Global.Appli.TSE
                Usage = VELRELIA.Global.Usage.Pension
            Case VELRELIA.Global.Appli.TSJ
                Usage = VELRELIA.Global.Usage.PositionCdd
        End Select
        Req += " AND Prix_Usage = " & Usage
        Req += " GROUP BY TSF_Hote.Hote_Id "

        If Not Variables.BDD.ExecuteSelect(Req, "Tarif", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return Nothing
        End If

        Return ds
    End Function

    ''' <summary>
    ''' Returns the raw integer columns (cents and hundredths of a percent). ModifMntPrelevELRETRA
    ''' relies on this, unlike ModifGridForfait, which reads the same table already divided by 100.
    ''' </summary>
    Public Function GetPrelevConfigELRETRA() As DataTable
        Dim ds As New DataSet
        'requete
        Dim Req As String
        Req = "SELECT * "
        Req += " FROM TSC_PrelevConfig"
        If Not Variables.BDD.ExecuteSelect(Req, "PrelevConfig", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return Nothing
        End If
        Return ds.Tables(0)
    End Function


    Private Function IsSaisieValideConfigPrelev() As Boolean
        Return True
    End Function

#End Region

#Region " Requete :: ListeCombo"
    ''' <summary>
    ''' Category ids serve both as the value and as the displayed text in the forfait grid's
    ''' Categorie_Id drop-down.
    ''' </summary>
    Private Function ListCategorie() As Infragistics.Win.ValueList
        Dim ValList As New Infragistics.Win.ValueList
        Dim Req As String

        Cursor.Current = Curseur(Affichage.Curseurs.Interrogation)

        Req = "  SELECT Categorie_Id, Categorie_Id"
        Req += " FROM ELRETRA_Categorie"
        Req += " ORDER BY Categorie_Id"

        ValList = VELRELIA.Global.Controls.RempliValueList(Req, "Categorie_Id", "Categorie_Id")

        Cursor.Current = Curseur(Affichage.Curseurs.Standard)

        Return ValList
    End Function

    ''' <summary>
    ''' List of regime ids with their labels, sorted by label, used for the forfait grid's Regime_Id
    ''' drop-down.
    ''' </summary>
    Private Function ListQualite() As Infragistics.Win.ValueList
        Dim ValList As New Infragistics.Win.ValueList
        Dim Req As String

        Cursor.Current = Curseur(Affichage.Curseurs.Interrogation)

        Req = "  SELECT Regime_Id, Regime_Lib"
        Req += " FROM TSF_Regime"
        Req += " ORDER BY Regime_Lib"

        ValList = VELRELIA.Global.Controls.RempliValueList(Req, "Regime_Id", "Regime_Lib")

        Cursor.Current = Curseur(Affichage.Curseurs.Standard)

        Return ValList
    End Function

    ''' <summary>
    ''' Offers the current civil year and the next two, matched on the label text, and selects the
    ''' first one in label order. SelectListeForfait then has a year whenever at least one of these
    ''' years exists.
    ''' </summary>
    Private Sub SelectListeAnneeCivile()
        Dim Req As String

        Req = "  SELECT AnneeCivile_Id, AnneeCivile_Lib"
        Req += " FROM TSC_AnneeCivile"
        Req += " WHERE AnneeCivile_Lib = " & ToTxtBDD(Now.Year)
        Req += " OR AnneeCivile_Lib = " & ToTxtBDD(Now.AddYears(1).Year)
        Req += " OR AnneeCivile_Lib = " & ToTxtBDD(Now.AddYears(2).Year)
        Req += " ORDER BY AnneeCivile_Lib"

        VELRELIA.Global.Controls.RempliCombo(Req, Me.cboFiltreAnneeCivile, "AnneeCivile_Id", "AnneeCivile_Lib")
        If Me.cboFiltreAnneeCivile.Rows.Count > 0 Then
            Me.cboFiltreAnneeCivile.Rows(0).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the account combo with accounts whose affectation code starts with 4 and that are not
    ''' tied to an Appli. The accounts must be linked to the current establishment, or to any
    ''' establishment the user is authorised for when Etab_Id is 0.
    ''' </summary>
    Public Sub SelectListeCompte()
        Dim Req As String

        Req = "SELECT Compte_Id, (Compte_Lib || ' - ' || Compte_Cpt_Affect) AS Compte_Lib "
        Req += " FROM TSC_Compte "
        Req += " WHERE Compte_Cpt_Affect LIKE '4%' "
        Req += "	AND Appli_Id Is Null"
        Req += "   AND EXISTS (SELECT TSC_CompteEtab.Etab_Id "
        Req += "               FROM TSC_CompteEtab "
        Req += "               WHERE TSC_CompteEtab.Compte_Id = TSC_Compte.Compte_Id "

        If _Etab_Id <> 0 Then
            Req += "               AND TSC_CompteEtab.Etab_Id = " & _Etab_Id
        Else
            Req += "               AND TSC_CompteEtab.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If


        Req += "           ) "

        Req += " ORDER BY Compte_Cpt_Affect "

        VELRELIA.Global.Controls.RempliCombo(Req, cboCompte, "Compte_Id", "Compte_Lib")
        ' A default account is proposed only when the list is not empty. In TS mode, the chosen
        ' account drives both the balance lookup and the tariff lookup.
        If cboCompte.Rows.Count > 0 Then
            Me.cboCompte.Value = VELRELIA.Global.Data.GetDefaultCompte(_Etab_Id, CompteAffecte.TransfertDesProvisions, 4)
        End If
    End Sub

#End Region

#Region " Requete :: Requete"


    ''' <summary>
    ''' Loads the two-level forfait grid for the selected civil year: parent rows group forfaits by
    ''' category and regime, and child rows list each period's forfait. Both queries build the same
    ''' colRelation text key, AnneeCivile_Id-Categorie_Id-Regime_Id (for example 7-A-2), which links
    ''' the two tables.
    ''' </summary>
    Private Sub SelectListeForfait()
        Dim ds As New DataSet
        Dim Req As String

        Dim cs As DataColumn
        Dim cp As DataColumn

        Dim rs As DataRelation

        Cursor.Current = Curseur(Affichage.Curseurs.Interrogation)

        '------------------
        ' 1er Query : donnée des forfaits groupés par catégorie et regime sur une année civile donnée
        '------------------
        Req = "  SELECT (TSC_Periode.AnneeCivile_Id || '-' || ELRETRA_Forfait.Categorie_Id || '-' || ELRETRA_Forfait.Regime_Id) As colRelation, "
        Req &= "   ELRETRA_Forfait.Categorie_Id, ELRETRA_Forfait.Regime_Id, "
        ' Annual amount: the group's period amounts are summed in hundredths and shown as
        ' two-decimal text; for example, 120000 plus 80000 gives 2000.00.
        Req &= "	TO_CHAR(FLOAT4(SUM(ELRETRA_Forfait.Forfait_Mnt_Forfait))/100, '999990D99') AS MntAnnuel, "
        ' Placeholder columns with fixed types, so that ModifGridForfait can fill Bloque and the
        ' default amount, rate and overrun flag of each row.
        Req &= "   False::Boolean AS Bloque, "
        Req &= "	Null::Decimal AS MntAPrelever, False::Boolean As AutoriseDepassement,"
        Req &= "	Null::Decimal AS TauxAPrelever, Null::Numeric As Forfait_Id"
        Req &= " FROM ELRETRA_Forfait "
        Req &= "	   INNER JOIN TSC_Periode ON ELRETRA_Forfait.Periode_Id = TSC_Periode.Periode_Id "
        Req &= "	   INNER JOIN ELRETRA_Categorie ON ELRETRA_Categorie.Categorie_Id = ELRETRA_Forfait.Categorie_Id "
        Req &= "	   INNER JOIN TSF_Regime ON TSF_Regime.Regime_Id = ELRETRA_Forfait.Regime_Id "
        Req &= " WHERE TSC_Periode.Appli_Id = " & Appli.ELRETRA
        Req &= "	   AND TSC_Periode.AnneeCivile_Id = " & Me.cboFiltreAnneeCivile.Value
        Req &= "	   AND ELRETRA_Forfait.Etab_Id = " & Me._Etab_Id
        Req &= " GROUP BY ELRETRA_Forfait.Categorie_Id, ELRETRA_Forfait.Regime_Id, TSC_Periode.AnneeCivile_Id"
        Req &= " ORDER BY ELRETRA_Forfait.Categorie_Id, ELRETRA_Forfait.Regime_Id "

        If Not Variables.BDD.ExecuteSelect(Req, "ForfaitType", ds) Then
            ' If either query fails, the error is shown and the grid keeps its previous data
            ' source.
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Else
            '-------------------
            '  2ème Query : données sur une periode d'une année civile d'un forfait d'une catégorie d'un regime
            '-------------------
            Req = "SELECT TSC_Periode.Periode_Debut, (TSC_Periode.AnneeCivile_Id || '-' || ELRETRA_Forfait.Categorie_Id || '-' || ELRETRA_Forfait.Regime_Id) As colRelation, "
            Req += "    ELRETRA_Forfait.Forfait_Id, "
            Req += "    TSC_Periode.Periode_Id, TSC_Periode.Periode_Num_Trim, TSC_Periode.Periode_Lib, "
            Req += "	   TO_CHAR(FLOAT4(ELRETRA_Forfait.Forfait_Mnt_Forfait)/100, '999990D99') AS MntPeriode, "
            Req += "	   Forfait_Nb_Jour AS Nb_Jours, "
            Req += "	   TO_CHAR(FLOAT4(ELRETRA_Forfait.Forfait_Mnt_1jRO)/100, '999990D99') AS Mnt1jRO, "
            ' A period counts as locked as soon as one ELRETRA_SousCreance row references its forfait.
            ' The LEFT JOIN gives a count of 0 otherwise.
            Req += "    (COUNT (ELRETRA_SousCreance.Forfait_Id) > 0) AS PeriodeBloque "
            Req += " FROM TSC_Periode "
            Req += "	   INNER JOIN ELRETRA_Forfait ON ELRETRA_Forfait.Periode_Id = TSC_Periode.Periode_Id "
            Req += "    LEFT JOIN ELRETRA_SousCreance ON ELRETRA_Forfait.Forfait_Id = ELRETRA_SousCreance.Forfait_Id "
            Req += " WHERE TSC_Periode.Appli_Id = " & Appli.ELRETRA
            Req &= "	   AND TSC_Periode.AnneeCivile_Id = " & Me.cboFiltreAnneeCivile.Value
            ' Unlike the parent query, this query also accepts forfaits with no establishment.
            ' Grouping gives each forfait one row, however many sous-créances reference it.
            Req += "	   AND (ELRETRA_Forfait.Etab_Id Is Null OR ELRETRA_Forfait.Etab_Id = " & Me._Etab_Id & " ) "
            Req += "	   AND (ELRETRA_Forfait.Forfait_Id Is Not Null) "
            Req += " GROUP BY TSC_Periode.Periode_Debut, TSC_Periode.Periode_Id, TSC_Periode.Periode_Num_Trim, TSC_Periode.Periode_Lib, TSC_Periode.AnneeCivile_Id, "
            Req += "    ELRETRA_Forfait.Forfait_Id, ELRETRA_Forfait.Forfait_Mnt_Forfait, ELRETRA_Forfait.Forfait_Mnt_1jRO, ELRETRA_Forfait.Forfait_Nb_Jour, ELRETRA_Forfait.Categorie_Id, ELRETRA_Forfait.Regime_Id "
            Req += " ORDER BY Periode_Debut "

            If Not Variables.BDD.ExecuteSelect(Req, "ForfaitPeriode", ds) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Else
                cs = ds.Tables("ForfaitType").Columns("colRelation")
                cp = ds.Tables("ForfaitPeriode").Columns("colRelation")
                ' The relation is created with createConstraints False, so adding it raises no
                ' constraint error for child rows whose key has no parent row.
                rs = New DataRelation("rel", cs, cp, False)
                ds.Relations.Add(rs)

                ' BeginUpdate and EndUpdate suspend painting while the grid is rebound and
                ' reformatted; ActiveRowSave and ActiveRowRestaure bracket the rebind.
                Me.grdForfait.BeginUpdate()
                Me.grdForfait.ActiveRowSave()
                Me.grdForfait.DataSource = ds
                Me.grdForfait.DataBind()
                ModifGridForfait()
                Me.grdForfait.ActiveRowRestaure()
                Me.grdForfait.EndUpdate()
            End If
        End If

        Cursor.Current = Curseur(Affichage.Curseurs.Standard)
    End Sub


    ''' <summary>
    ''' Dispatches to the query for the current mode, then marks the list as current by hiding
    ''' Appliquer and enabling OK, the reverse of grdHote_Cleared.
    ''' </summary>
    Private Sub SelectListeHotePrelev()
        Select Case Me._PrelevementAppli
            Case frmPrelevement.PrelevAppli.TS
                SelectListeHotePrelevTS()

            Case frmPrelevement.PrelevAppli.ELRETRA
                SelectListeHotePrelevELRETRA()
        End Select

        Me.cmdAppliquer.Visible = False
        Me.cmdOk.Enabled = True
    End Sub

    ''' <summary>
    ''' Lists one row per host créance on the selected period, joined to the créance balance. Hosts
    ''' need a principal RIB that allows debit and must not be deleted.
    ''' </summary>
    Private Sub SelectListeHotePrelevELRETRA()
        Dim Req As String

        Cursor.Current = Curseur(Affichage.Curseurs.Interrogation)

        Req = RequeteSelect()

        Req += " FROM TSF_Hote "
        Req += "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Req += "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        Req += "	INNER JOIN TSC_HoteRib ON (TSF_Hote.Hote_Id = TSC_HoteRib.Hote_Id"
        Req += "		AND HoteRib_Rib_Principal AND HoteRib_AutorisePrelev)"
        Req += "	INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        Req += "	INNER JOIN ELRETRA_Creance ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id"
        Req += "	INNER JOIN CreanceSolde ON CreanceSolde.Creance_Id = ELRETRA_Creance.Creance_Id"
        Req += "	LEFT JOIN TSC_EtabPayeur ON TSC_HoteRib.EtabPayeur_Id = TSC_EtabPayeur.EtabPayeur_Id "
        Req += "	LEFT JOIN TSC_LieuCompens ON TSC_HoteRib.LieuCompens_Id = TSC_LieuCompens.LieuCompens_Id "
        Req += " WHERE TSF_Hote.Etab_Id = " & _Etab_Id
        Req &= "	AND ELRETRA_Creance.Periode_Id = " & Me.cboPeriode.Value
        Req += " AND Not Hote_Supprime"
        ' Excludes hosts that already have a debit row in TSC_DiskTG tied to a créance; the TS
        ' query excludes the opposite case, debits with no créance.
        Req += " AND Not Exists (SELECT 1 FROM TSC_DiskTG "
        Req += "	WHERE DiskTG_Prelevement AND TSC_DiskTG.Creance_Id IS NOT NULL AND TSF_Hote.Hote_id = TSC_DiskTG.Hote_Id)"

        If Me._Hote_Id.Length > 0 Then
            Req += " AND TSF_Hote.Hote_Id Not In (" & Me._Hote_Id & ")"
        End If

        ' When its checkbox is ticked, the filter control supplies a ready-made condition that is
        ' appended after the fixed WHERE clause.
        If Me.filterHote.Checked Then
            Req += Me.filterHote.WhereValue
        End If

        Req += " ORDER BY Hote_Elenom, Hote_Elepre, TSF_Hote.Hote_Id "
        Me.grdHote.Charger(Req, "frmPrelevement", Me.rmLibelle)

        ' The main window's progress bar is shown while the columns are formatted.
        Variables.fMain.ProgressBar.Visible = True
        ModifGridHotePrelev()
        Variables.fMain.ProgressBar.Visible = False
        Cursor.Current = Curseur(Affichage.Curseurs.Standard)
    End Sub

    ''' <summary>
    ''' Same host list as in ELRETRA mode, but without créance or period: every non-deleted host of
    ''' the establishment that has a debit-enabled principal RIB.
    ''' </summary>
    Private Sub SelectListeHotePrelevTS()
        Dim Req As String

        Cursor.Current = Curseur(Affichage.Curseurs.Interrogation)

        Req = RequeteSelect()

        Req += " FROM TSF_Hote "
        Req += "	LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        Req += "	LEFT JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        Req += "	INNER JOIN TSC_HoteRib ON (TSF_Hote.Hote_Id = TSC_HoteRib.Hote_Id"
        Req += "		AND HoteRib_Rib_Principal AND HoteRib_AutorisePrelev)"
        Req += "	INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id"
        Req += "	LEFT JOIN TSC_EtabPayeur ON TSC_HoteRib.EtabPayeur_Id = TSC_EtabPayeur.EtabPayeur_Id "
        Req += "	LEFT JOIN TSC_LieuCompens ON TSC_HoteRib.LieuCompens_Id = TSC_LieuCompens.LieuCompens_Id "
        Req += " WHERE TSF_Hote.Etab_Id = " & _Etab_Id
        Req += " AND Not Hote_Supprime"
        Req += " AND Not Exists (SELECT 1 FROM TSC_DiskTG "
        Req += "   WHERE DiskTG_Prelevement AND TSC_DiskTG.Creance_Id IS NULL AND TSF_Hote.Hote_id = TSC_DiskTG.Hote_Id)"

        If Me._Hote_Id.Length > 0 Then
            Req += " AND TSF_Hote.Hote_Id Not In (" & Me._Hote_Id & ")"
        End If

        If Me.filterHote.Checked Then
            Req += Me.filterHote.WhereValue
        End If

        Req += " ORDER BY Hote_Elenom, Hote_Elepre, TSF_Hote.Hote_Id "

        Me.grdHote.Charger(Req, "frmPrelevement", Me.rmLibelle)

        ModifGridHotePrelev()

        Cursor.Current = Curseur(Affichage.Curseurs.Standard)
    End Sub


#End Region

#Region " Modification objet fiche"

    '============================================================================================
    'cas ELRETRA
    '============================================================================================
    Private Sub ModifGridForfait()
        ' Formats the forfait grid after each rebind and fills the editable defaults from
        ' TSC_PrelevConfig. Band 0 is the category/regime level and band 1 holds the periods,
        ' matching the relation built in SelectListeForfait.
        Dim BandF As UltraGridBand = Me.grdForfait.Bands(0)
        Dim BandP As UltraGridBand = Me.grdForfait.Bands(1)
        Dim cBandF As UltraGridColumn = Nothing
        Dim cBandP As UltraGridColumn = Nothing
        Dim ds As DataSet
        Dim req As String
        Dim Rows() As DataRow = Nothing

        Dim rowForfait As UltraGridRow
        Dim rowPeriode As UltraGridRow

        'libelle des colonnes
        For Each cBandF In BandF.Columns
            CType(cBandF.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = Me.rmLibelleELRETRA.GetString("frmForfait." & cBandF.Key)
        Next
        For Each cBandP In BandP.Columns
            CType(cBandP.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = Me.rmLibelleELRETRA.GetString("frmForfait." & cBandP.Key)
        Next

        ' Two header lines let the overridden captions put their unit (currency symbol or %) on a
        ' second line.
        Me.grdForfait.Bands(0).ColHeaderLines = 2
        CType(BandF.Columns("MntAPrelever").Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Montant prélevé" & vbCrLf & "(" & Environnement.Environnement.GetCurrencySymbol() & ")"

        CType(BandF.Columns("TauxAPrelever").Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Taux du reste dû" & vbCrLf & "(%)"

        CType(BandF.Columns("AutoriseDepassement").Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Autorise" & vbCrLf & "dépass."

        'Ajout groupe par band
        BandF.Groups.Clear()
        ' The groups are cleared first, because this routine runs after every reload of the same
        ' grid.
        BandF.Groups.Add("Rappel")
        BandF.Groups.Add("Saisie")

        CType(BandF.Groups("Rappel").Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = "Rappel des forfaits"

        'Placement des colonnes dans les groupes

        BandF.Columns("Categorie_Id").Group = BandF.Groups("Rappel")
        BandF.Columns("Regime_Id").Group = BandF.Groups("Rappel")
        BandF.Columns("MntAnnuel").Group = BandF.Groups("Rappel")
        BandF.Columns("MntAPrelever").Group = BandF.Groups("Saisie")
        BandF.Columns("AutoriseDepassement").Group = BandF.Groups("Saisie")
        BandF.Columns("TauxAPrelever").Group = BandF.Groups("Saisie")

        'Non affichage des colonnes
        BandF.Columns("colRelation").Hidden = True
        ' colRelation, Bloque and Forfait_Id are technical columns; MntAnnuel is hidden even
        ' though it is still placed in the Rappel group.
        BandF.Columns("Bloque").Hidden = True
        BandF.Columns("Forfait_Id").Hidden = True
        BandF.Columns("MntAnnuel").Hidden = True

        BandP.Columns("colRelation").Hidden = True
        BandP.Columns("Periode_Debut").Hidden = True
        BandP.Columns("Forfait_Id").Hidden = True
        BandP.Columns("Periode_Id").Hidden = True
        BandP.Columns("PeriodeBloque").Hidden = True

        'Visualiser la cellule et non la cellule edit
        BandP.Columns("Periode_Num_Trim").CellClickAction = CellClickAction.RowSelect
        ' Clicking these period cells selects the row instead of opening the cell editor.
        BandP.Columns("Periode_Lib").CellClickAction = CellClickAction.RowSelect


        'types des colonnes
        BandF.Columns("Categorie_Id").ValueList = ListCategorie()
        BandF.Columns("Categorie_Id").Style = ColumnStyle.DropDownList
        BandF.Columns("Categorie_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        BandF.Columns("Regime_Id").ValueList = ListQualite()
        BandF.Columns("Regime_Id").Style = ColumnStyle.DropDownList
        BandF.Columns("Regime_Id").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        BandF.Columns("MntAnnuel").Style = ColumnStyle.DoubleNonNegativeWithSpin
        BandF.Columns("MntAPrelever").Style = ColumnStyle.DoubleNonNegativeWithSpin
        BandF.Columns("TauxAPrelever").Style = ColumnStyle.DoubleNonNegativeWithSpin

        BandP.Columns("MntPeriode").Style = ColumnStyle.DoubleNonNegativeWithSpin
        BandP.Columns("Mnt1jRO").Style = ColumnStyle.DoubleNonNegativeWithSpin
        BandP.Columns("Nb_Jours").Style = ColumnStyle.IntegerPositive


        'Alignements
        BandF.Columns("MntAnnuel").CellAppearance.BackColor = Color.LightGreen
        BandF.Columns("MntAPrelever").CellAppearance.BackColor = Color.LightGreen
        BandF.Columns("TauxAPrelever").CellAppearance.BackColor = Color.LightGreen

        BandF.Columns("MntAnnuel").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandF.Columns("MntAPrelever").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandF.Columns("TauxAPrelever").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandF.Columns("AutoriseDepassement").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        BandP.Columns("MntPeriode").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandP.Columns("Mnt1jRO").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        BandP.Columns("Nb_Jours").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        'Largeur des colonnes
        BandF.Columns("Categorie_Id").Width = 60
        BandF.Columns("Regime_Id").Width = 100
        BandF.Columns("MntAnnuel").Width = 100
        BandF.Columns("AutoriseDepassement").Width = 50
        BandF.Columns("MntAPrelever").Width = 90
        BandF.Columns("TauxAPrelever").Width = 90

        'Largeur des colonnes
        BandP.Columns("Periode_Num_Trim").Width = 30
        BandP.Columns("Periode_Lib").Width = 150
        BandP.Columns("MntPeriode").Width = 100
        BandP.Columns("Mnt1jRO").Width = 90
        BandP.Columns("Nb_Jours").Width = 50

        Me.grdForfait.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.None


        '----------------------------------------------------------
        ' recupération de la config ds la BDD dans un dataset 
        ' pour la valeur par defaut des montants à prelever
        '---------------------------------------------------------
        ds = New DataSet()
        ' Defaults are read divided by 100 as two-decimal text, the same scale as the grid's
        ' amount and rate cells, which is why UpdateConfigPrelevELRETRA converts them back with
        ' AmountToInteger.
        req = " SELECT Regime_Id, Categorie_Id, "
        req &= vbTab & "TO_CHAR(FLOAT4(PrelevConfig_Mnt_Prelev) / 100, '999990D99') AS MntAPrelever, "
        req &= vbTab & "PrelevConfig_Depass As AutoriseDepassement,"
        req &= vbTab & "TO_CHAR(FLOAT4(PrelevConfig_Taux_Prelev) / 100, '999990D99') AS TauxAPrelever"
        req &= " FROM TSC_PrelevConfig"
        If Not Variables.BDD.ExecuteSelect(req, "Config", ds) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            ' If the config cannot be read, the routine stops here and the rows get no bold
            ' marking, no Bloque flags and no defaults.
            Exit Sub
        End If

        '-------------------------------------
        ' check si periode bloquée
        ' sélection par defaut
        '--------------------------------------
        Dim RowBloque As Boolean = False
        Dim Nb As Integer = -1

        ' For each category/regime row: locked periods are made bold, and the parent is flagged
        ' Bloque and made bold when at least one of its periods is locked. The matching config
        ' row's amount, rate and overrun flag are then copied into the parent row.
        For Each rowForfait In Me.grdForfait.Rows
            RowBloque = False
            Nb = -1

            For Each rowPeriode In rowForfait.ChildBands(0).Rows
                If CBool(rowPeriode.Cells("PeriodeBloque").Value) Then
                    rowPeriode.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                    RowBloque = True
                Else
                    rowPeriode.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                End If

            Next

            'recherche de la config
            Rows = ds.Tables(0).Select("Categorie_Id = '" & rowForfait.Cells("Categorie_Id").Value & "' AND Regime_Id = " & rowForfait.Cells("Regime_Id").Value)

            ' The category is compared as quoted text and the regime as a number. Only the first
            ' match is used, and a row without config keeps a Null amount and rate.
            If Rows.Length > 0 Then
                rowForfait.Cells("MntAPrelever").Value = (Rows(0)("MntAPrelever"))
                rowForfait.Cells("TauxAPrelever").Value = (Rows(0)("TauxAPrelever"))
                rowForfait.Cells("AutoriseDepassement").Value = (Rows(0)("AutoriseDepassement"))
            End If

            If RowBloque Then
                rowForfait.Cells("Bloque").Value = True
            Else
                rowForfait.Cells("Bloque").Value = False
            End If
            If CBool(rowForfait.Cells("Bloque").Value) Then
                rowForfait.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            Else
                rowForfait.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
            End If

        Next

        ' The row with neither category nor regime is the global TS default. A Null amount means
        ' count mode, where the count is kept in the rate column and read back through CInt;
        ' otherwise the form is set to amount mode with the stored amount.
        Rows = ds.Tables(0).Select("Categorie_Id Is Null AND Regime_Id Is Null")

        If Rows.Length > 0 Then
            If IsDBNull(Rows(0)("MntAPrelever")) Then
                Me.txtMontant.Value = 0
                Me.spnNombre.Value = CInt(Rows(0)("TauxAPrelever"))
                Me.optMntPrelev.Value = "nombre"
            Else
                Me.txtMontant.Value = (Rows(0)("MntAPrelever"))
                Me.spnNombre.Value = 0
                Me.optMntPrelev.Value = "montant"
            End If
        End If

        ' Recolours the rows after rebinding, since the new rows carry no highlight.
        CouleurLigneForfait()

        ' Commits the cell values set above to the bound DataSet.
        Me.grdForfait.UpdateData()

    End Sub

    ''' <summary>
    ''' Paints the period combo and its rows peach, and marks every period row in the forfait grid
    ''' whose Periode_Id equals the chosen period. With no period chosen, the id is taken as 0.
    ''' </summary>
    Private Sub CouleurLigneForfait()
        Dim _Periode_Id As Integer = IIf(Me.cboPeriode.Value Is Nothing, 0, Me.cboPeriode.Value)
        Me.cboPeriode.BackColor = Color.FromArgb(250, 220, 190)
        Dim rowPeriodeCbo As UltraGridRow
        For Each rowPeriodeCbo In Me.cboPeriode.Rows
            rowPeriodeCbo.Appearance.BackColor = Color.FromArgb(250, 220, 190)
            rowPeriodeCbo.Appearance.BackColorDisabled = Color.FromArgb(250, 220, 190)
        Next

        Dim rowForfait As UltraGridRow
        Dim rowPeriode As UltraGridRow
        Dim Col As System.Drawing.Color
        For Each rowForfait In Me.grdForfait.Rows
            For Each rowPeriode In rowForfait.ChildBands(0).Rows
                If _Periode_Id = rowPeriode.Cells("Periode_Id").Value Then
                    rowPeriode.Appearance.BackColor = Color.FromArgb(250, 220, 190)
                Else
                    ' Col is never assigned, so the other rows get the default Color value, which
                    ' removes a highlight left over from an earlier period choice.
                    rowPeriode.Appearance.BackColor = Col
                End If
            Next
        Next
    End Sub


    ''' <summary>
    ''' Turns the ticked TS host rows into debit lines for the account selected in cboCompte, and
    ''' removes the unticked rows from the underlying DataTable.
    ''' </summary>
    Private Sub ModifMntPrelevTS()
        Dim Idx As Integer
        Dim row As UltraGridRow
        Dim _Solde As Integer
        Dim _Mnt As Integer

        Dim dsRows() As DataRow = Nothing

        Dim dt As DataTable = grdHote.DataSource
        ' A primary key on Hote_Id is required by Rows.Find when an unticked host is removed.
        dt.PrimaryKey = New DataColumn() {dt.Columns("Hote_Id")}

        '----------------------------------------------------------
        ' recupération du montant par hote en fonction de l’article 
        'du compte (tarif max)  dans un dataset 
        '---------------------------------------------------------
        Dim dsMontantHote As DataSet = GetMontant()

        ' Walks from the last row to the first because rows are removed from the bound table
        ' during the loop; going backwards keeps the indexes still to be visited valid.
        For Idx = Me.grdHote.Rows.Count - 1 To 0 Step -1
            row = Me.grdHote.Rows(Idx)
            'comapraison valeur avant de faire la mise à jour
            If CBool(row.Cells("B_Select").Value) Then
                ' Balance of this host on the chosen account, in hundredths; a negative balance is
                ' what the host owes. It is stored both as display text and in the integer column.
                _Solde = Journal.GetSoldeCompte(CInt(Me.cboCompte.Value), CInt(row.Cells("Hote_Id").Value))
                row.Cells("Solde").Value = AmountToDecimal(_Solde)
                row.Cells("Solde_Num").Value = _Solde

                _Mnt = 0
                row.Cells("Compte_Id").Value = Me.cboCompte.Value

                If Me.optMntPrelev.Value = "montant" Then
                    'montant saisi
                    _Mnt = AmountToInteger(Me.txtMontant.Text)
                Else
                    'montant par rapport aux tarif hote
                    dsRows = dsMontantHote.Tables(0).Select("Hote_Id = " & row.Cells("Hote_Id").Value)
                    ' Count mode: the highest tariff times the count; for example, a tariff of
                    ' 1250 with a count of 3 gives 3750, shown as 37.50. A host with no matching
                    ' tariff keeps 0.
                    If dsRows.Length > 0 Then
                        _Mnt = dsRows(0)("Prix_Montant")
                        _Mnt = _Mnt * Me.spnNombre.Value
                    End If
                End If

                'Si cas depassement, on limite à la valeur du solde par personne au montant prelevé
                If Not Me.chkAutoriseDepassementPrelevTS.Checked Then
                    ' Without overrun, the amount is capped at the debt and never goes below 0.
                    ' With a balance of -4500 and an amount of 6000 the result is 4500; with a
                    ' positive balance of 200 the cap is 0.
                    _Mnt = Math.Min(_Mnt, Math.Max(0, -_Solde))
                End If

                row.Cells("MntAPrelever").Value = AmountToDecimal(_Mnt)
                row.Cells("MntAPrelever_Num").Value = _Mnt

            Else
                ' Unticked hosts leave the table, so the caller receives only hosts to debit.
                dt.Rows.Remove(dt.Rows.Find(row.Cells("Hote_Id").Text))
            End If
        Next
        grdHote.UpdateData()
    End Sub

    ''' <summary>
    ''' Computes the ELRETRA debit for each ticked host from its balance on the chosen period and
    ''' from the config row of its category and regime. As in TS mode, unticked hosts are removed
    ''' from the bound table.
    ''' </summary>
    Private Sub ModifMntPrelevELRETRA()
        Dim Idx As Integer
        Dim row As UltraGridRow
        Dim histo As CreanceHisto
        Dim _prelev As Decimal
        Dim _MaxMnt As Integer

        Dim rows() As DataRow = Nothing

        Dim dt As DataTable = grdHote.DataSource
        Dim dtConfig As DataTable
        dt.PrimaryKey = New DataColumn() {dt.Columns("Hote_Id")}
        Dim listQual As Infragistics.Win.ValueList = ListQualite()

        '----------------------------------------------------------
        ' recupération de la config ds la BDD dans un dataset 
        ' pour la valeur par defaut des montants à prelever
        '---------------------------------------------------------
        dtConfig = GetPrelevConfigELRETRA()
        '---------------------------------------

        _prelev = 0

        ' The row count is captured before the loop because removals shrink the grid. Each row
        ' then advances the progress bar by 100/NbrListe, so the bar ends close to 100; with no
        ' rows, the loop does not run.
        Dim NbrListe As Integer = Me.grdHote.Rows.Count

        Variables.fMain.ProgressBar.Visible = True
        Variables.fMain.ProgressBar.Position = _prelev

        For Idx = Me.grdHote.Rows.Count - 1 To 0 Step -1
            row = Me.grdHote.Rows(Idx)

            'comapraison valeur avant de faire la mise à jour
            If CBool(row.Cells("B_Select").Value) Then

                'mise à jour
                Dim _Mnt As Integer = 0

                'creation de la creance
                histo = New CreanceHisto(CInt(row.Cells("Hote_Id").Value), CInt(Me.cboPeriode.Value), False)

                ' solde de l'hote sur la periode
                _MaxMnt = -histo.mntSoldePeriode


                ' The account comes from the host's créance, not from cboCompte as in TS mode. The
                ' negated period balance, _MaxMnt, is the most that can be debited: a balance of
                ' -8000 gives 8000.
                row.Cells("Compte_Id").Value = VELRELIA.Global.ELRETRA.GetCompteCreance(CInt(row.Cells("Creance_Id").Value))
                row.Cells("Solde").Value = AmountToDecimal(histo.mntSoldePeriode)
                row.Cells("Solde_Num").Value = histo.mntSoldePeriode

                Dim _listRegimeCorrection_Id As Integer

                ' Reading the correction regime can throw. In that case -999 is used as the regime
                ' in the config lookup, and when no config row matches, the amount stays 0.
                Try
                    _listRegimeCorrection_Id = histo.RegimeCorrection_Id
                Catch ex As Exception
                    _listRegimeCorrection_Id = -999
                End Try

                rows = dtConfig.Select("Categorie_Id = '" & histo.Categorie_Id & "' AND Regime_Id = " & _listRegimeCorrection_Id)

                ' A fixed amount takes precedence over a rate. Rates are in hundredths of a
                ' percent, hence the division by 10000: a rate of 2500 (25.00%) on a _MaxMnt of
                ' 8000 gives 2000, and the result is rounded when stored in the Integer.
                If rows.Length > 0 Then

                    If Not IsDBNull(rows(0)("PrelevConfig_Mnt_Prelev")) Then
                        'cas montant fixe 
                        _Mnt = rows(0)("PrelevConfig_Mnt_Prelev")

                    ElseIf Not IsDBNull(rows(0)("PrelevConfig_Taux_Prelev")) Then
                        _Mnt = (rows(0)("PrelevConfig_Taux_Prelev") * (_MaxMnt)) / 10000
                    End If

                    ' When overrun is not allowed, an amount above the debt is lowered to the
                    ' debt, or to 0 when the host owes nothing; for example, a fixed 10000 with a
                    ' _MaxMnt of 8000 gives 8000.
                    If Not IsDBNull(rows(0)("PrelevConfig_Depass")) Then
                        If Not rows(0)("PrelevConfig_Depass") AndAlso _Mnt > _MaxMnt Then
                            ' pas de depassement
                            _Mnt = Math.Max(0, _MaxMnt)
                        End If
                    End If
                End If

                row.Cells("MntAPrelever").Value = AmountToDecimal(_Mnt)
                row.Cells("MntAPrelever_Num").Value = _Mnt


            Else
                dt.Rows.Remove(dt.Rows.Find(row.Cells("Hote_Id").Text))
            End If

            _prelev += 100 / NbrListe
            Variables.fMain.ProgressBar.Position = _prelev
            Variables.fMain.ProgressBar.LabelMessage = _prelev.ToString("0.0")
        Next
        Variables.fMain.ProgressBar.Visible = False

        grdHote.UpdateData()
    End Sub


    ''' <summary>
    ''' Captions come from rmLibelle under "frmPrelevement." plus the lower-cased column key. Every
    ''' column is hidden and then only the listed ones are shown; the tick column has no caption.
    ''' </summary>
    Private Sub ModifGridHotePrelev()
        Dim Band As UltraGridBand = Me.grdHote.Bands(0)
        Dim colBand As UltraGridColumn = Nothing

        For Each colBand In Band.Columns
            CType(colBand.Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = Me.rmLibelle.GetString("frmPrelevement." & colBand.Key.ToLower)
            ' Every column is hidden first, then only the listed ones are shown. Solde and
            ' Creance_Lib appear only in ELRETRA mode.
            colBand.Hidden = True
        Next

        CType(Band.Columns("B_Select").Header, Infragistics.Win.UltraWinGrid.HeaderBase).Caption = ""

        ' MntAPrelever is the only column opened for editing; it is also shown green and
        ' right-aligned.
        Band.Columns("MntAPrelever").CellActivation = Activation.AllowEdit

        Band.Columns("Creance_Lib").Hidden = Not (Me._PrelevementAppli = frmPrelevement.PrelevAppli.ELRETRA)
        Band.Columns("Hote_Elenom").Hidden = False
        Band.Columns("Hote_Elepre").Hidden = False
        Band.Columns("Division_Divcod").Hidden = False
        Band.Columns("Regime_Lib").Hidden = False
        Band.Columns("Hote_Mode").Hidden = False
        Band.Columns("B_Select").Hidden = False


        Band.Columns("Solde").Hidden = Not (Me._PrelevementAppli = frmPrelevement.PrelevAppli.ELRETRA)

        Band.Columns("Solde").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        Band.Columns("MntAPrelever").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        'Affectation de la value list aux colonnes
        Band.Columns("Hote_Mode").ValueList = Liste.ListeMode()
        Band.Columns("Hote_Mode").Style = ColumnStyle.DropDownList
        Band.Columns("Hote_Mode").ButtonDisplayStyle = ButtonDisplayStyle.OnCellActivate

        ' The mask accepts up to six integer digits and two decimals; IncludeLiterals keeps the
        ' decimal separator in the cell text.
        Band.Columns("MntAPrelever").MaskInput = "nnnnnn.nn"
        Band.Columns("MntAPrelever").MaskDataMode = Infragistics.Win.UltraWinMaskedEdit.MaskMode.IncludeLiterals
        Band.Columns("MntAPrelever").CellActivation = Activation.AllowEdit
        Band.Columns("MntAPrelever").CellAppearance.BackColor = Color.LightGreen
        ' Solde is placed fifth in the visible column order.
        Band.Columns("Solde").Header.VisiblePosition = 5

        Band.Columns("Hote_EleNom").Width = 100
        Band.Columns("Hote_ElePre").Width = 100
        Band.Columns("Division_Divcod").Width = 70
        Band.Columns("Regime_Lib").Width = 70
        Band.Columns("Creance_Lib").Width = 80
        Band.Columns("Compte_Id").Width = 135
        Band.Columns("Solde").Width = 65
        Band.Columns("MntAPrelever").Width = 100
        Band.Columns("Hote_Mode").Width = 65

        Me.grdHote.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn

        ' Extended selection with row selectors lets several rows be selected at once.
        Me.grdHote.Bands(0).Override.SelectTypeRow = SelectType.Extended
        Me.grdHote.Bands(0).Override.RowSelectors = Infragistics.Win.DefaultableBoolean.True
    End Sub

    ''' <summary>
    ''' Empties the host grid and unbinds it; the list must then be rebuilt by
    ''' SelectListeHotePrelev.
    ''' </summary>
    Private Sub InitGridHote()
        Me.grdHote.Clear()
        Me.grdHote.DataSource = Nothing
        Me.grdHote.UpdateData()
    End Sub


    ''' <summary>
    ''' Shared SELECT list for both host queries, ending without a trailing comma so the caller can
    ''' append FROM. Both modes return the same column names, so ModifGridHotePrelev and the OK
    ''' routines work on either. TS mode fills the créance and balance columns with Null, empty text
    ''' or 0, and the balance is computed later on OK.
    ''' </summary>
    Private Function RequeteSelect() As String
        Dim Req As String

        Req = " SELECT TSF_Hote.Hote_Id, Hote_Elenom, Hote_Elepre,"
        Select Case Me._PrelevementAppli
            Case frmPrelevement.PrelevAppli.TS
                Req &= " Null As Creance_Id, Null As Creance_Lib, Division_Divcod, "
                Req &= " TSF_Regime.Regime_Lib, TSF_Hote.Hote_Mode, TSF_Hote.Etab_Id, "
                Req &= "	Null::integer as Compte_Id,"
                Req &= " ''::varchar As Solde, 0::integer As Solde_Num,"
            Case frmPrelevement.PrelevAppli.ELRETRA
                Req &= " ELRETRA_Creance.Creance_Id, ELRETRA_Creance.Creance_Lib, ELRETRA_Creance.Division_Divcod, "
                Req &= " ELRETRA_Creance.Regime_Lib, ELRETRA_Creance.Hote_Mode, ELRETRA_Creance.Etab_Id, "
                Req &= "	Null::integer as Compte_Id,"
                ' The balance is shown as two-decimal text converted from hundredths, and the raw
                ' integer is kept in Solde_Num.
                Req &= " TO_CHAR(FLOAT8(CreanceSolde.SoldeCreance)/100, '999990D99') As Solde, CreanceSolde.SoldeCreance As Solde_Num,"
        End Select
        ' Empty amount placeholders, filled on OK by ModifMntPrelevTS or ModifMntPrelevELRETRA.
        Req &= "	''::varchar As MntAPrelever, 0::integer As MntAPrelever_Num,"
        Req &= "	Hote_Elecom, HoteInfos_Erenom, HoteInfos_Erepre,"
        Req &= "	HoteInfos_Ereadr1, HoteInfos_Ereadr2, HoteInfos_Erecld, HoteInfos_Erelcom,"
        Req &= "	TSC_HoteRib.HoteRib_Rib, TSC_HoteRib.HoteRib_Iban, TSC_HoteRib.HoteRib_Bic, TSC_HoteRib.HoteRib_Titulaire, TSC_HoteRib.HoteRib_Code_Paiement, "
        Req &= "	TSC_EtabPayeur.EtabPayeur_Lib, TSC_LieuCompens.LieuCompens_Lib "
        RequeteSelect = Req
    End Function


#End Region

#Region " MAJ table config"
    ''' <summary>
    ''' Writes the edited forfait rows back to TSC_PrelevConfig, updating the row for their regime
    ''' and category when one exists and inserting one with NextId otherwise. Grid values are
    ''' two-decimal text, so AmountToInteger converts them back to hundredths, and a Null amount or
    ''' rate is written as SQL Null.
    ''' </summary>
    Private Sub UpdateConfigPrelevELRETRA()
        Dim ds As New DataSet
        Dim Req As String
        Cursor.Current = Curseur(Affichage.Curseurs.Interrogation)

        If Not Variables.BDD.Open() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End If


        ' Pour chaque ligne de la grille self de forfait
        Dim rowForfait As UltraGridRow
        For Each rowForfait In Me.grdForfait.Rows
            ' si dernier enreg suite modif
            If rowForfait.DataChanged Then
                ' Only rows the user edited since the last load (DataChanged) are written; this
                ' lookup decides between UPDATE and INSERT.
                Req = "SELECT * "
                Req += " FROM TSC_PrelevConfig"
                Req &= " WHERE Regime_Id = " & rowForfait.Cells("Regime_Id").Value
                Req &= vbTab & "AND Categorie_Id = " & ToTxtBDD(rowForfait.Cells("Categorie_Id").Value)
                If Not Variables.BDD.ExecuteSelect(Req, "Forfait", ds, False) Then
                    MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                    ' Any failure shows the error and jumps to Fin, which skips the remaining rows
                    ' and the grid refresh.
                    GoTo Fin
                Else
                    If ds.Tables(0).Rows.Count > 0 Then
                        Req = "UPDATE TSC_PrelevConfig"
                        Req += " SET "
                        Req &= vbTab & "PrelevConfig_Depass = " & rowForfait.Cells("AutoriseDepassement").Value & ", "
                        Req &= vbTab & "PrelevConfig_Mnt_Prelev = " & IIf(IsDBNull(rowForfait.Cells("MntAPrelever").Value), "Null", AmountToInteger(rowForfait.Cells("MntAPrelever").Value)) & ", "
                        Req &= vbTab & "PrelevConfig_Taux_Prelev = " & IIf(IsDBNull(rowForfait.Cells("TauxAPrelever").Value), "Null", AmountToInteger(rowForfait.Cells("TauxAPrelever").Value))
                        Req &= " WHERE Regime_Id = " & rowForfait.Cells("Regime_Id").Value
                        Req &= vbTab & "AND Categorie_Id = " & ToTxtBDD(rowForfait.Cells("Categorie_Id").Value)
                        If Not Variables.BDD.ExecuteUpdate(Req, False) Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                            GoTo Fin
                        End If
                    Else
                        Req = "INSERT INTO TSC_PrelevConfig"
                        Req += " (PrelevConfig_Id, Regime_Id, Categorie_Id, PrelevConfig_Depass, PrelevConfig_Mnt_Prelev, PrelevConfig_Taux_Prelev"
                        Req += " ) VALUES ( "
                        Req += " NextId('TSC_PrelevConfig'), "
                        Req &= rowForfait.Cells("Regime_Id").Value & ", "
                        Req &= ToTxtBDD(rowForfait.Cells("Categorie_Id").Value) & ", "
                        Req &= rowForfait.Cells("AutoriseDepassement").Value & ", "
                        Req &= IIf(IsDBNull(rowForfait.Cells("MntAPrelever").Value), "Null", AmountToInteger(rowForfait.Cells("MntAPrelever").Value)) & ", "
                        Req &= IIf(IsDBNull(rowForfait.Cells("TauxAPrelever").Value), "Null", AmountToInteger(rowForfait.Cells("TauxAPrelever").Value))
                        Req += ")"
                        If Not Variables.BDD.ExecuteInsert(Req, False) Then
                            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                            GoTo Fin
                        End If
                    End If
                End If
            End If
        Next
        ' On success the grid is reloaded, which clears DataChanged and shows the values as they
        ' are now stored.
        If Not Variables.BDD.Close Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        Else

            'rafraichissement du grid
            SelectListeForfait()
        End If
Fin:
        Cursor.Current = Curseur(Affichage.Curseurs.Standard)
    End Sub

    ''' <summary>
    ''' Saves the TS global default, the config row whose regime and category are both Null,
    ''' updating it if present and inserting it otherwise. Amount mode stores the amount and sets
    ''' the rate to Null; count mode stores the count in the rate column, which ModifGridForfait
    ''' reads back into spnNombre.
    ''' </summary>
    Private Sub UpdateConfigPrelevTS()
        Dim ds As New DataSet
        Dim Req As String

        If Not Variables.BDD.Open() Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End If

        Req = " SELECT * FROM TSC_PrelevConfig"
        Req += " WHERE Regime_Id Is Null"
        Req += vbTab & "AND Categorie_Id Is Null"

        If Not Variables.BDD.ExecuteSelect(Req, "PrelevConfig", ds, False) Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End If

        If ds.Tables(0).Rows.Count > 0 Then
            Req = "UPDATE TSC_PrelevConfig"
            Req += " SET "
            If Me.optMntPrelev.Value = "montant" Then
                Req += vbTab & "PrelevConfig_Mnt_Prelev = " & AmountToInteger(Me.txtMontant.Text) & ", "
                Req += vbTab & "PrelevConfig_Taux_Prelev = Null,"
            Else
                Req += vbTab & "PrelevConfig_Mnt_Prelev = Null, "
                Req += vbTab & "PrelevConfig_Taux_Prelev = " & AmountToInteger(Me.spnNombre.Text) & ","
            End If
            ' Category and regime are written as Null again, which keeps this row identifiable as
            ' the global default.
            Req += vbTab & "Categorie_Id = Null,"
            Req += vbTab & "Regime_Id = Null"
            Req += " WHERE Regime_Id Is Null"
            Req += vbTab & "AND Categorie_Id Is Null"
            If Not Variables.BDD.ExecuteUpdate(Req, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
            End If
        Else
            Req = "INSERT INTO TSC_PrelevConfig"
            Req += " (PrelevConfig_Id, PrelevConfig_Mnt_Prelev, PrelevConfig_Taux_Prelev, Categorie_Id , Regime_Id "
            Req += " ) VALUES ( "
            Req += " NextId('TSC_PrelevConfig') , "
            If Me.optMntPrelev.Value = "montant" Then
                Req += AmountToInteger(Me.txtMontant.Text) & ", "
                Req += "Null,"
            Else
                Req += "Null, "
                Req += AmountToInteger(Me.spnNombre.Text) & ","
            End If
            Req += " Null,"
            Req += " Null )"
            If Not Variables.BDD.ExecuteInsert(Req, False) Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Exit Sub
            End If
        End If
        If Not Variables.BDD.Close Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End If

    End Sub

#End Region
End Class
