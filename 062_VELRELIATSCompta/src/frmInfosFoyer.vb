' Edits one pupil's household financial data, either on a claim row or on the host's own record,
' and saves it back with propagation to later claims of the school year. Load fills the combos,
' reads one database row into the *_Origine fields through InitCreance or InitHote, and InitChamps
' copies those fields into the controls. Value-change handlers keep the scale bracket in step with
' the typed revenue or QF through Bareme.GetIdTrancheBaremeLaPlusBasse. In IDF-RENMEMEX2 the proof
' type also locks or unlocks fields. The OK button compares the controls with the *_Origine
' fields, runs IsSaisieValide, then writes through ModifierInfosFoyerELRETRA or
' ModifierInfosFoyerTS; both build the record with RecupChamps inside a transaction. Creance_Id or
' Hote_Id must be set before the form loads.
Imports VELRELIA.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Conversion
Imports VELRELIA.Data


''' <summary>
''' Household-info dialog with two modes. In claim mode (Creance_Id &gt; 0) it edits a ELRETRA_Creance
''' row. Otherwise it edits the TSF_HoteInfos of Hote_Id. The *_Origine fields keep the loaded
''' values so the OK button can detect "nothing changed".
''' </summary>
Public Class frmInfosFoyer
    Inherits VELRELIA.Forms.PopupTS

	''' <summary>
	''' Read only by ModifierInfosFoyerELRETRA, which looks up a message whose key starts with this
	''' form's Name.
	''' </summary>
	Private rmMessage As New Resources.ResourceManager("VELRELIA.Ressources.Message_TSCompta", GetType(VELRELIA.Ressources.Ressources).Assembly)

    ''' <summary>
    ''' Establishment of the claim or host, filled at load. Every IDF-RENMEMEX2 test passes it to
    ''' Collectivite.IsEtabConcerne, so it decides which rules and fields apply.
    ''' </summary>
    Private _Etab_Id As Int32 = 0
    ''' <summary>
    ''' Period passed to every bracket lookup. Only InitCreance sets it, so in host mode it keeps 0.
    ''' </summary>
    Private _Periode_Id As Int32 = 0
    Private _Regime_Id As Int32 = 0
    ''' <summary>
    ''' Set at the very end of Load. Until then ChampInfosFoyer_ValueChanged leaves the child count
    ''' as loaded.
    ''' </summary>
    Private _InitDone As Boolean = False
    ''' <summary>
    ''' Kept trimmed. It is handed to the enrolment dialog and tested for the "INE missing" label.
    ''' </summary>
    Private _INE_Origine As String = ""
    ''' <summary>
    ''' -1 stands for "no revenue entered", both here and in the record built by RecupChamps; the
    ''' controls show it as DBNull, so the comparison in cmdOk_Click matches a blank box with a null
    ''' column.
    ''' </summary>
    Private _Revenu_Fiscal_Origine As Integer = -1
    Private _Nb_Enfants_Charge_Origine As Integer = 0
    Private _Infos_Foyer_Forcees_Origine As Boolean = False
    ''' <summary>
    ''' -1 matches the blank first row that InitCombos adds to the bracket combo.
    ''' </summary>
    Private _Bareme_Id_Origine As Integer = -1
    Private _Type_Just_Qf_Origine As String = ""
    Private _Statut_Origine As String = ""
    Private _Nom_Utilisateur_Origine As String = ""
    Private _Prenom_Utilisateur_Origine As String = ""
    Private _bELRETRA As Boolean = False
    Private _Creance_Id As Int32 = 0
    ''' <summary>
    ''' Set by the caller in host mode. In claim mode InitCreance overwrites it with the claim's
    ''' host, which is then used for later-claim lookups and the enrolment dialog.
    ''' </summary>
    Private _Hote_Id As Int32 = 0
    Public Property Creance_Id() As Int32
        Get
            Return _Creance_Id
        End Get
        Set(ByVal Value As Int32)
            _Creance_Id = Value
            ' Any positive claim id switches the dialog to claim mode. _bELRETRA is never set back to
            ' False, so the mode must be chosen before Load runs.
            If Value > 0 Then _bELRETRA = True
        End Set
    End Property
    ''' <summary>
    ''' In host mode this must be set before Load, as InitHote selects the host by it.
    ''' </summary>
    Public Property Hote_Id() As Int32
        Get
            Return _Hote_Id
        End Get
        Set(ByVal Value As Int32)
            _Hote_Id = Value
        End Set
    End Property

    ''' <summary>
    ''' The combos are filled before any row is read so that InitChamps can select values in them.
    ''' The regional checks after the if-block need _Etab_Id, which only InitCreance or InitHote
    ''' set.
    ''' </summary>
    Private Sub frmInfosFoyer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Chargement des combos
        InitCombos()

        'Charger les infos du foyer demandé
        If _bELRETRA Then
            grpInformations.Text = "Identification de la créance"
            pnlELRETRA.Visible = True
            pnlTS.Visible = False
            ' A failed read closes the form while hidden, so the user sees only the error message
            ' shown by the loader.
            If Not InitCreance() Then
                Me.Visible = False
                Me.Close()
                Exit Sub
            End If
        Else
            grpInformations.Text = "Identification de l'hôte"
            pnlELRETRA.Visible = False
            pnlTS.Visible = True
            If Not InitHote() Then
                Me.Visible = False
                Me.Close()
                Exit Sub
            End If
        End If

        'Spécificité IDF-RENMEMEX2 (paiement à la place des chèques de caution)
        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.IDF_RENMEMEX2) AndAlso _
           Collectivite.IsEtabConcerne(_Etab_Id, CollectiviteSpecificite.IDF_RENMEMEX2) Then  'Spécificité IdF-RENMEMEX2
            ' IDF-RENMEMEX2 shows proof type, statut and user fields, and hides the forced-info box.
            pnlValraZo1.Visible = True
            pnlValraZo2.Visible = True
            grpUtilisateurDossier.Visible = True
            ' The forced-info checkbox is only hidden: its loaded value is still compared in
            ' cmdOk_Click and saved by RecupChamps.
            chkInfosFoyerForcees.Visible = False
            ' In IDF-RENMEMEX2 the QF is a whole number of up to 7 digits.
            txtRevenuFiscal.InputMask = "nnnnnnn"

            cmdHoteInscription.Visible = True
        Else  'Spécificité IdF-RENMEMEX2
            pnlValraZo1.Visible = False
            pnlValraZo2.Visible = False
            grpUtilisateurDossier.Visible = False
            chkInfosFoyerForcees.Visible = True
            cmdHoteInscription.Visible = False
        End If  'Spécificité IdF-RENMEMEX2

		'$$$PARAM Revenu fiscal
        If CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) Then
            lblTitreRevenuFiscal.Text = "Revenu fiscal du foyer"
            lblTitreNbEnfants.Visible = True
            txtNbEnfants.Visible = True
        Else
            lblTitreRevenuFiscal.Text = "Quotient familial"
            lblTitreNbEnfants.Visible = False
            txtNbEnfants.Visible = False
            ' The QFM helper link is offered only in quotient mode outside IDF-RENMEMEX2.
            lnkCalculQFM.Visible = (Not (Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.IDF_RENMEMEX2) AndAlso Collectivite.IsEtabConcerne(_Etab_Id, CollectiviteSpecificite.IDF_RENMEMEX2)))
        End If

        'Droits lecture écriture
        If _bELRETRA Then
            ' Write rights come from the claim-management right in claim mode and the
            ' host-management right otherwise, and are applied to the OK button only.
            cmdOk.AccesBoutons(Droit.valraZo_creances_gestion)
        Else
            cmdOk.AccesBoutons(Droit.valraZo_hotes_gestion)
        End If

        'Au cas où l'INE du foyer n'est pas renseigné, mais pourrait l'être avec un peu de recherche
        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.IDF_RENMEMEX2) AndAlso _
           Collectivite.IsEtabConcerne(_Etab_Id, CollectiviteSpecificite.IDF_RENMEMEX2) AndAlso _
           _INE_Origine = "" Then  'Spécificité ValraZo
            ' _INE_Origine is trimmed at load, so an INE made only of spaces also shows this
            ' label.
            lblIneNonRenseigne.Visible = True
        End If  'Spécificité ValraZo

        'Fin de l'initialisation
        _InitDone = True
    End Sub

    Private Sub frmInfosFoyer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape and Enter go through PerformClick so that they follow exactly the same path as
        ' the two buttons.
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Escape
                cmdAnnuler.PerformClick()
            Case System.Windows.Forms.Keys.Enter
                cmdOk.PerformClick()
        End Select
    End Sub

    ''' <summary>
    ''' IDF-RENMEMEX2 only: the proof type decides which of the QF and the bracket is typed by hand and
    ''' which is derived or locked.
    ''' </summary>
    Private Sub cboTypeJustQf_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboTypeJustQf.ValueChanged
        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.IDF_RENMEMEX2) AndAlso _
           Collectivite.IsEtabConcerne(_Etab_Id, CollectiviteSpecificite.IDF_RENMEMEX2) Then  'Spécificité ValraZo
            Select Case cboTypeJustQf.Value
                ' For these proof types the QF is typed and the bracket is derived. Calling the
                ' revenue handler recomputes the bracket from whatever QF is already shown.
                Case "CAF_ARS", "CAF_AP_QF", "REG_ARS"
                    txtRevenuFiscal.Enabled = True
                    cboBareme.Enabled = False
                    ChampInfosFoyer_ValueChanged(sender, e)
                ' Without proof, the QF is cleared and both fields are locked. The bracket comes
                ' from a lookup with fixed arguments.
                Case "SAN_JUS"
                    txtRevenuFiscal.Value = Nothing
                    txtRevenuFiscal.Enabled = False
                    cboBareme.Enabled = False
                    cboBareme.Value = Bareme.GetIdTrancheBaremeLaPlusBasse(999999900, 1, _bELRETRA, _Periode_Id)
                ' The QF stays empty and the bracket is picked by hand.
                Case "CAS_PAR"
                    txtRevenuFiscal.Value = Nothing
                    txtRevenuFiscal.Enabled = False
                    cboBareme.Enabled = True
                ' The same fixed lookup as for SAN_JUS prefills the bracket, but here the user may
                ' change it.
                Case "ATT_JUS"
                    txtRevenuFiscal.Value = Nothing
                    txtRevenuFiscal.Enabled = False
                    cboBareme.Enabled = True
                    cboBareme.Value = Bareme.GetIdTrancheBaremeLaPlusBasse(999999900, 1, _bELRETRA, _Periode_Id)
                ' Any other code, including the blank first row, empties every IDF field, statut
                ' and user names included.
                Case Else
                    txtRevenuFiscal.Value = Nothing
                    txtRevenuFiscal.Enabled = False
                    cboBareme.Enabled = False
                    cboBareme.Value = -1
                    cboStatut.Value = ""
                    txtNomUtilisateur.Text = ""
                    txtPrenomUtilisateur.Text = ""
            End Select
            ' Runs after every case, so names cleared just above are refilled at once from the
            ' last user stored by cmdOk_Click. During InitChamps the loaded names are assigned
            ' afterwards and replace this prefill.
            If (txtNomUtilisateur.Text.Trim.Length = 0) AndAlso (txtPrenomUtilisateur.Text.Trim.Length = 0) Then

                'Si possible, recopie du dernier utilisateur
                Try

                    ' A failure while reading the stored names is swallowed and the fields stay
                    ' blank.
                    Dim sNom As String = ConfigTS.Value("sNomLastUtilisateurValraZo", "")
                    Dim sPrenom As String = ConfigTS.Value("sPrenomLastUtilisateurValraZo", "")
                    txtNomUtilisateur.Text = sNom.Trim
                    txtPrenomUtilisateur.Text = sPrenom.Trim
                Catch ex As Exception

                End Try
            End If

        End If  'Spécificité ValraZo

    End Sub

    ''' <summary>
    ''' Handles both fields. In QF mode it first derives the child count, then it recomputes the
    ''' bracket in every mode. Example in QF mode: typing 450 sets the count to 1 and the bracket to
    ''' GetIdTrancheBaremeLaPlusBasse(450, 1, mode, period). Clearing the box sets the count to 0
    ''' and the bracket to -1.
    ''' </summary>
    Private Sub ChampInfosFoyer_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRevenuFiscal.ValueChanged, txtNbEnfants.ValueChanged
        'Modif du nombre d'enfants à charge en fonction du revenu fiscal
        If _InitDone AndAlso CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = False Then
            ' Any QF of 0 or more counts as one child. Only a blank QF gives 0, which
            ' IsSaisieValide reads as a clearing.
            If Not IsDBNull(txtRevenuFiscal.Value) AndAlso txtRevenuFiscal.Value >= 0 Then
                txtNbEnfants.Value = 1
            Else
                txtNbEnfants.Value = 0
            End If
        End If

        'Récupération de la tranche correspondante
        Dim iRevenuFiscal As Integer = -1
        Dim iNbEnfants As Integer = 0

        'Revenu fiscal
        If IsDBNull(txtRevenuFiscal.Value) Then
            iRevenuFiscal = -1
        Else
            iRevenuFiscal = Convert.AmountToInteger(txtRevenuFiscal.Value)
        End If

        'Nb enfants
        Try
            ' A child count that cannot be converted leaves 0, and the lookup still runs.
            iNbEnfants = txtNbEnfants.Value
        Catch
        End Try

        'Calcul de la tranche correspondante
        Try
            ' -1 selects the blank bracket row.
            If iRevenuFiscal = -1 Then
                cboBareme.Value = -1
            Else
                cboBareme.Value = Bareme.GetIdTrancheBaremeLaPlusBasse(iRevenuFiscal, iNbEnfants, _bELRETRA, _Periode_Id)
            End If
        Catch
            ' A failing lookup, or a value the combo rejects, falls back to the blank bracket. A
            ' second failure is ignored.
            Try
                cboBareme.Value = -1
            Catch
            End Try
        End Try
    End Sub

    Private Sub lnkCalculQFM_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCalculQFM.LinkClicked
        Dim obj As New frmCalculQFM

        ' Only an OK result is used; it is written into the revenue box like a typed value.
        If obj.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtRevenuFiscal.Value = obj.QFMResultat
        End If
    End Sub

    ''' <summary>
    ''' An unchanged form closes as Cancel. Otherwise the input is validated and written, and the
    ''' form closes as OK only when the write succeeded.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        'Si rien modifié, sortie directe
        Dim iRevenuFiscal As Integer = -1
        ' A blank revenue becomes -1 so it can match _Revenu_Fiscal_Origine, which is loaded as -1
        ' from a null column.
        If IsDBNull(txtRevenuFiscal.Value) Then
            iRevenuFiscal = -1
        Else
            iRevenuFiscal = Convert.AmountToInteger(txtRevenuFiscal.Value)
        End If

        ' All eight edited values must equal their loaded originals; the INE is not tested since
        ' it is not edited here. In IDF-RENMEMEX2 the proof-type handler may already have changed
        ' the bracket or names during loading. In that case OK goes on to validation even without
        ' user edits.
        If txtNbEnfants.Value = _Nb_Enfants_Charge_Origine AndAlso _
           iRevenuFiscal = _Revenu_Fiscal_Origine AndAlso _
           chkInfosFoyerForcees.Checked = _Infos_Foyer_Forcees_Origine AndAlso _
           cboTypeJustQf.Value = _Type_Just_Qf_Origine AndAlso _
           cboBareme.Value = _Bareme_Id_Origine AndAlso _
           cboStatut.Value = _Statut_Origine AndAlso _
           txtNomUtilisateur.Text = _Nom_Utilisateur_Origine AndAlso _
           txtPrenomUtilisateur.Text = _Prenom_Utilisateur_Origine Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
            Exit Sub
        End If

        'Validation de la saisie
        If Not IsSaisieValide() Then Exit Sub

        'Modif bd
        Dim bOk As Boolean = False
        ' The mode fixed before Load picks the writer.
        If _bELRETRA Then
            bOk = ModifierInfosFoyerELRETRA()
        Else
            bOk = ModifierInfosFoyerTS()
        End If
        ' On failure the dialog stays open with the user's values, after the writer has shown its
        ' error.
        If bOk Then

            'Spécificité IDF-RENMEMEX2 (paiement à la place des chèques de caution)
            If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.IDF_RENMEMEX2) AndAlso _
               Collectivite.IsEtabConcerne(_Etab_Id, CollectiviteSpecificite.IDF_RENMEMEX2) Then  'Spécificité ValraZo
                ' Names are remembered only when both were empty at load and both are now filled,
                ' that is, when this save is the first to name the file's creator.
                ' cboTypeJustQf_ValueChanged reads them back.
                If _Nom_Utilisateur_Origine.Length = 0 AndAlso _
                   txtNomUtilisateur.Text.Trim.Length > 0 AndAlso _
                   _Prenom_Utilisateur_Origine.Length = 0 AndAlso _
                   txtPrenomUtilisateur.Text.Trim.Length > 0 Then

                    'Mémorisation des derniers utilisateurs ayant créé le dossier élève sur un poste
                    Try
                        ConfigTS.SetValue("sNomLastUtilisateurValraZo", txtNomUtilisateur.Text.Trim)
                        ConfigTS.SetValue("sPrenomLastUtilisateurValraZo", txtPrenomUtilisateur.Text.Trim)
                    Catch ex As Exception

                    End Try
                End If
            End If  'Spécificité ValraZo

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        ' Closes without writing anything.
        Me.Close()
    End Sub

    Private Sub cmdHoteInscription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHoteInscription.Click
        ' The enrolment dialog gets the host and the INE as loaded. Its result is not read, and
        ' this form reloads nothing afterwards.
        Dim obj As New frmHoteInscription

        obj.Hote_Id = _Hote_Id
        obj.HoteInfos_Ine = _INE_Origine
        obj.ShowDialog()
    End Sub

    '-----------------------------------------------------------------------------------------------
    ' METHODES PRIVEES
    '-----------------------------------------------------------------------------------------------
    Private Sub InitChamps()
        ' Copies the *_Origine fields into the controls. The order matters because setting some
        ' controls raises handlers that change others.
        txtNbEnfants.Value = _Nb_Enfants_Charge_Origine
        If _Revenu_Fiscal_Origine = -1 Then
            ' -1 goes back to an empty box.
            txtRevenuFiscal.Value = DBNull.Value
        Else
            txtRevenuFiscal.Value = Convert.AmountToDecimal(_Revenu_Fiscal_Origine)
        End If

        chkInfosFoyerForcees.Checked = _Infos_Foyer_Forcees_Origine
        ' Set after the revenue so that the stored bracket replaces any bracket recomputed when
        ' the revenue box changed.
        cboBareme.Value = _Bareme_Id_Origine
        ' When this raises cboTypeJustQf_ValueChanged in IDF-RENMEMEX2, that handler may replace
        ' cboBareme or clear the statut and user names. _Etab_Id must already be loaded so the
        ' handler picks the right regional mode.
        cboTypeJustQf.Value = _Type_Just_Qf_Origine
        ' Statut and names come after the proof type so they replace what
        ' cboTypeJustQf_ValueChanged may have cleared or prefilled.
        cboStatut.Value = _Statut_Origine
        txtNomUtilisateur.Text = _Nom_Utilisateur_Origine
        txtPrenomUtilisateur.Text = _Prenom_Utilisateur_Origine
    End Sub

    Private Sub InitCombos()
        Dim sql As String, l As ArrayList

        'Combo type justificatif QF
        sql = "  SELECT '' AS Code, '' AS Libelle "
        ' The UNION adds a blank row, and sorting by label puts its empty label first.
        sql &= " UNION "
        sql &= " SELECT Code, Libelle FROM COL_IdfTypeJustQf "
        sql &= " ORDER BY Libelle "
        VELRELIA.Global.Controls.RempliCombo(sql, Me.cboTypeJustQf, "Code", "Libelle")

        'Combo statut élève
        l = New ArrayList
        ' The statut choices are the names of the STATUT_ELEVE enumeration, each used as both code
        ' and label, after a blank item.
        Dim Item As VELRELIA.Global.Item = Nothing
        Item = New VELRELIA.Global.Item
        Item.Code = ""
        Item.Libelle = ""
        l.Add(Item)
        For Each sEnum As String In System.Enum.GetNames(GetType(VELRELIA.Global.CollectiviteValraZo.STATUT_ELEVE))
            Item = New VELRELIA.Global.Item
            Item.Code = sEnum
            Item.Libelle = sEnum
            l.Add(Item)
        Next
        VELRELIA.Global.Controls.RempliCombo(l, Me.cboStatut)

        'Combo barème
        sql = "  SELECT -1::numeric AS Bareme_Id, ''::text AS Bareme_Lib "
        ' The -1 row is the blank bracket. The casts make its column types match Bareme_Id and
        ' Bareme_Lib for the UNION.
        sql &= " UNION "
        sql &= " SELECT Bareme_Id, Bareme_Lib FROM TSC_Bareme "
        sql &= " ORDER BY Bareme_Lib "
        VELRELIA.Global.Controls.RempliCombo(sql, Me.cboBareme, "Bareme_Id", "Bareme_Lib")
    End Sub

    Private Function InitCreance() As Boolean
        Dim Creance As DataRow
        Dim dsCreances As New DataSet

        ' Joins the claim to its host, host infos, period and civil year. The period label is
        ' built as "year : period".
        Dim sql As String = "  SELECT Hote_Elenom, Hote_Elepre, ELRETRA_Creance.Etab_Id, ELRETRA_Creance.Periode_Id, ELRETRA_Creance.Hote_Id, HoteInfos_Ine, "
        sql &= "        (AnneeCivile_Lib || ' : ' || TSC_Periode.Periode_Lib) As Periode_Lib, Creance_Lib, "
        sql &= "        Creance_Nb_Enfants_Charge, Creance_Revenu_Fiscal, Creance_Infos_Foyer_Forcees, "
        sql &= "        Creance_TypeJustQf, Creance_Statut, Creance_Nom_Utilisateur, Creance_Prenom_Utilisateur, ELRETRA_Creance.Bareme_Id "
        sql &= " FROM ELRETRA_Creance "
        sql &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        sql &= "   INNER JOIN TSF_HoteInfos ON TSF_Hote.HoteInfos_Id = TSF_HoteInfos.HoteInfos_Id "
        sql &= "   INNER JOIN TSC_Periode ON TSC_Periode.Periode_Id = ELRETRA_Creance.Periode_Id"
        sql &= "   INNER JOIN TSC_AnneeCivile ON TSC_Periode.AnneeCivile_Id = TSC_AnneeCivile.AnneeCivile_Id"
        sql &= " WHERE ELRETRA_Creance.Creance_Id = " & _Creance_Id

        If Not BDD.ExecuteSelect(sql, "Creance", dsCreances) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' The WHERE picks one claim, and the first returned row is read.
        Creance = dsCreances.Tables("Creance").Rows(0)

        lblNom.Text = Creance("Hote_Elenom")
        lblPrenom.Text = Creance("Hote_Elepre")
        ' The INE is trimmed. When it is blank, the IDF-RENMEMEX2 warning label is shown.
        _INE_Origine = Convert.SiDbNull(Creance("HoteInfos_Ine"), Convert.RetourDbNull.RetourneValeurDefaut).ToString.Trim
        lblPeriode.Text = Creance("Periode_Lib")
        lblCreance.Text = Creance("Creance_Lib")

        ' Establishment, period and host come from the claim, replacing anything the caller set in
        ' Hote_Id.
        _Etab_Id = Creance("Etab_Id")
        _Periode_Id = Creance("Periode_Id")
        _Hote_Id = Creance("Hote_Id")

        ' In QF mode the loaded child count is 1 whatever is stored, matching what
        ' ChampInfosFoyer_ValueChanged sets for a filled QF. InitHote reads the stored value in
        ' both modes.
        If CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) Then
            _Nb_Enfants_Charge_Origine = Convert.SiDbNull(Creance("Creance_Nb_Enfants_Charge"), Convert.RetourDbNull.RetourneValeurMini)
        Else
            _Nb_Enfants_Charge_Origine = 1
        End If

        ' A null revenue and a null bracket both map to -1, the sentinels used by the controls.
        If IsDBNull(Creance("Creance_Revenu_Fiscal")) Then
            _Revenu_Fiscal_Origine = -1
        Else
            _Revenu_Fiscal_Origine = Creance("Creance_Revenu_Fiscal")
        End If
        _Infos_Foyer_Forcees_Origine = Convert.SiDbNull(Creance("Creance_Infos_Foyer_Forcees"), Convert.RetourDbNull.RetourneFalse)
        If IsDBNull(Creance("Bareme_Id")) Then
            _Bareme_Id_Origine = -1
        Else
            _Bareme_Id_Origine = Creance("Bareme_Id")
        End If
        _Type_Just_Qf_Origine = Convert.SiDbNull(Creance("Creance_TypeJustQf"), Convert.RetourDbNull.RetourneValeurDefaut)
        _Statut_Origine = Convert.SiDbNull(Creance("Creance_Statut"), Convert.RetourDbNull.RetourneValeurDefaut)
        _Nom_Utilisateur_Origine = Convert.SiDbNull(Creance("Creance_Nom_Utilisateur"), Convert.RetourDbNull.RetourneValeurDefaut)
        _Prenom_Utilisateur_Origine = Convert.SiDbNull(Creance("Creance_Prenom_Utilisateur"), Convert.RetourDbNull.RetourneValeurDefaut)

        'Initialisation des champs
        InitChamps()

        'Ok
        Return True
    End Function

    Private Function InitHote() As Boolean
        Dim Hote As DataRow
        Dim dsHotes As New DataSet

        Dim sql As String = "  SELECT TSF_Hote.Etab_Id, Hote_Elenom, Hote_Elepre, Division_Divcod, TSF_Hote.Regime_Id, Regime_Lib, HoteInfos_Ine, HoteInfos_Nb_Enfants_Charge, HoteInfos_Revenu_Fiscal, HoteInfos_Infos_Foyer_Forcees, "
        sql &= "        HoteInfos_TypeJustQf, HoteInfos_Statut, HoteInfos_Nom_Utilisateur, HoteInfos_Prenom_Utilisateur, TSF_HoteInfos.Bareme_Id "
        sql &= " FROM TSF_Hote "
        sql &= "   INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
        sql &= "   INNER JOIN TSF_Regime ON TSF_Regime.Regime_Id = TSF_Hote.Regime_Id "
        ' The division join is LEFT, so a host without a division still loads with an empty
        ' division label. The regime join is INNER, so a host with no matching regime row returns
        ' no row.
        sql &= "   LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
        sql &= " WHERE TSF_Hote.Hote_Id = " & _Hote_Id

        If Not BDD.ExecuteSelect(sql, "Hote", dsHotes) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Hote = dsHotes.Tables("Hote").Rows(0)
        _Etab_Id = Hote("Etab_Id")
        ' _Regime_Id is only used by the IDF-RENMEMEX2 regional check.
        _Regime_Id = Convert.SiDbNull(Hote("Regime_Id"), Convert.RetourDbNull.RetourneValeurMini)
        lblNom.Text = Hote("Hote_Elenom")
        lblPrenom.Text = Hote("Hote_Elepre")
        _INE_Origine = Convert.SiDbNull(Hote("HoteInfos_Ine"), Convert.RetourDbNull.RetourneValeurDefaut).ToString.Trim
        lblDivision.Text = Convert.SiDbNull(Hote("Division_Divcod"), Convert.RetourDbNull.RetourneValeurDefaut)
        lblQualite.Text = Convert.SiDbNull(Hote("Regime_Lib"), Convert.RetourDbNull.RetourneValeurDefaut)

        'Informations du foyer
        _Nb_Enfants_Charge_Origine = Convert.SiDbNull(Hote("HoteInfos_Nb_Enfants_Charge"), Convert.RetourDbNull.RetourneValeurMini)
        ' Uses the same -1 sentinels as InitCreance.
        If IsDBNull(Hote("HoteInfos_Revenu_Fiscal")) Then
            _Revenu_Fiscal_Origine = -1
        Else
            _Revenu_Fiscal_Origine = Hote("HoteInfos_Revenu_Fiscal")
        End If
        _Infos_Foyer_Forcees_Origine = Convert.SiDbNull(Hote("HoteInfos_Infos_Foyer_Forcees"), Convert.RetourDbNull.RetourneFalse)
        If IsDBNull(Hote("Bareme_Id")) Then
            _Bareme_Id_Origine = -1
        Else
            _Bareme_Id_Origine = Hote("Bareme_Id")
        End If

        _Type_Just_Qf_Origine = Convert.SiDbNull(Hote("HoteInfos_TypeJustQf"), Convert.RetourDbNull.RetourneValeurDefaut)
        _Statut_Origine = Convert.SiDbNull(Hote("HoteInfos_Statut"), Convert.RetourDbNull.RetourneValeurDefaut)
        _Nom_Utilisateur_Origine = Convert.SiDbNull(Hote("HoteInfos_Nom_Utilisateur"), Convert.RetourDbNull.RetourneValeurDefaut)
        _Prenom_Utilisateur_Origine = Convert.SiDbNull(Hote("HoteInfos_Prenom_Utilisateur"), Convert.RetourDbNull.RetourneValeurDefaut)

        'Initialisation des champs
        InitChamps()

        'Ok
        Return True
    End Function

    ''' <summary>
    ''' The checks run in this order: IDF-RENMEMEX2 rules, then revenue and child count outside
    ''' IDF-RENMEMEX2, then a revenue of 0, then agreement between revenue and bracket.
    ''' </summary>
    Private Function IsSaisieValide() As Boolean
        'Spécificité IDF-RENMEMEX2 (paiement à la place des chèques de caution)
        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.IDF_RENMEMEX2) AndAlso _
           Collectivite.IsEtabConcerne(_Etab_Id, CollectiviteSpecificite.IDF_RENMEMEX2) Then  'Spécificité ValraZo
            ' An entirely empty IDF form is accepted at once as a clearing. This skips every later
            ' check, including the zero-value and bracket-coherence ones.
            If (IsDBNull(txtRevenuFiscal.Value)) AndAlso txtNbEnfants.Value = 0 AndAlso cboTypeJustQf.Text.Trim.Length = 0 AndAlso cboStatut.Text.Trim.Length = 0 AndAlso cboBareme.Value = -1 Then
                Return True
            End If

            'Spécificités IdF_Renmemex2 saisie QF ou Tranche de Barême
            Select Case cboTypeJustQf.Value
                ' The QF must be filled and at least 1, and the automatic lookup must have found a
                ' bracket. Example: a QF of 0 stops at the second test, before the general zero
                ' check further down.
                Case "CAF_ARS", "CAF_AP_QF", "REG_ARS"
                    If IsDBNull(txtRevenuFiscal.Value) Then
                        MessageBox.Show("Veuillez indiquer la valeur du QF", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtRevenuFiscal.Focus()
                        Return False
                    End If
                    If txtRevenuFiscal.Value <= 0 Then
                        MessageBox.Show("Veuillez indiquer une valeur de QF au moins égale à 1", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtRevenuFiscal.Focus()
                        Return False
                    End If
                    If cboBareme.Value Is Nothing OrElse cboBareme.Value = -1 Then
                        MessageBox.Show("Aucune tranche de barème ne correspond à ce QF." & vbNewLine & _
                         "Veuillez vérifier les tranches de barème.", Application.ProductName, MessageBoxButtons.OK, _
                         MessageBoxIcon.Error)
                        txtRevenuFiscal.Focus()
                        Return False
                    End If
                ' No QF is allowed. The bracket must come from the fixed lookup made when the type
                ' was chosen, so -1 here means that lookup found nothing.
                Case "SAN_JUS"
                    If Not IsDBNull(txtRevenuFiscal.Value) Then
                        MessageBox.Show("Pour ce type de justificatif, le QF n'a pas à être saisi.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        cboTypeJustQf.Focus()
                        Return False
                    End If
                    If cboBareme.Value Is Nothing OrElse cboBareme.Value = -1 Then
                        MessageBox.Show("Aucune tranche de barème la plus élevée n'a pu être trouvée." & vbNewLine & _
                         "Veuillez vérifier les tranches de barème.", Application.ProductName, MessageBoxButtons.OK, _
                         MessageBoxIcon.Error)
                        cboTypeJustQf.Focus()
                        Return False
                    End If
                ' A hand-picked bracket is required and the QF must stay empty. ATT_JUS below
                ' applies the same two rules.
                Case "CAS_PAR"
                    If Not IsDBNull(txtRevenuFiscal.Value) Then
                        MessageBox.Show("Pour ce type de justificatif, le QF n'a pas à être saisi.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        cboTypeJustQf.Focus()
                        Return False
                    End If
                    If cboBareme.Value Is Nothing OrElse cboBareme.Value = -1 Then
                        MessageBox.Show("Veuillez indiquer une tranche de barème.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        cboBareme.Focus()
                        Return False
                    End If
                Case "ATT_JUS"
                    If Not IsDBNull(txtRevenuFiscal.Value) Then
                        MessageBox.Show("Pour ce type de justificatif, le QF n'a pas à être saisi.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        cboTypeJustQf.Focus()
                        Return False
                    End If
                    If cboBareme.Value Is Nothing OrElse cboBareme.Value = -1 Then
                        MessageBox.Show("Veuillez indiquer une tranche de barème.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        cboBareme.Focus()
                        Return False
                    End If
            End Select

            ' In IDF-RENMEMEX2, proof type, statut and both user names are mandatory in every case.
            If cboTypeJustQf.Text.Trim.Length = 0 Then
                MessageBox.Show("Veuillez indiquer un type de justificatif de QF", Application.ProductName, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                cboTypeJustQf.Focus()
                Return False
            End If
            If cboStatut.Text.Trim.Length = 0 Then
                MessageBox.Show("Veuillez indiquer le statut de l'élève", Application.ProductName, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                cboStatut.Focus()
                Return False
            End If
            If txtNomUtilisateur.Text.Trim.Length = 0 Then
                MessageBox.Show("Veuillez indiquer le nom de l'utilisateur ayant créé le dossier", Application.ProductName, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtNomUtilisateur.Focus()
                Return False
            End If
            If txtPrenomUtilisateur.Text.Trim.Length = 0 Then
                MessageBox.Show("Veuillez indiquer le prénom de l'utilisateur ayant créé le dossier", Application.ProductName, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtPrenomUtilisateur.Focus()
                Return False
            End If

            'Spécificité IdF-RENMEMEX2 : vérification que l'on est bien dans le cas d'une créance ou d'un élève dans une qualité renvoyée à la Région
            If _bELRETRA Then
                ' Claim mode asks about the claim's own regime. Host mode asks about the
                ' _Regime_Id read by InitHote.
                If Not CollectiviteValraZo.IsRegimeCreanceLieALaRegion(_Creance_Id) Then
                    MessageBox.Show("La créance de cet élève n'utilise pas de qualité faisant partie de celles dont les dossiers seront transférés à la Région.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    lblQualite.Focus()
                    Return False
                End If
            Else
                If Not CollectiviteValraZo.IsRegimeEleveLieALaRegion(_Regime_Id, False) Then
                    MessageBox.Show("L'élève a une qualité ne faisant pas partie de celles dont les dossiers seront transférés à la Région.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    lblQualite.Focus()
                    Return False
                End If
            End If  'Spécificité IdF-RENMEMEX2 : vérification que l'on est bien dans le cas d'une créance ou d'un élève dans une qualité renvoyée à la Région

            'Déjà des créances suivantes ?
            Dim sCreancesSuivantes As String = ELRETRA.GetCreancesSuivantesDansAnneeScolaire(_Hote_Id, -1, True)
            ' The later claims of the school year come back as a comma-separated list of ids, each
            ' parsed with Integer.Parse. Only those tied to the Region and already constated, with
            ' Creance_Constat set, are examined.
            If sCreancesSuivantes <> Nothing AndAlso sCreancesSuivantes.Trim.Length > 0 Then
                Dim iCreanceSuivante As Integer
                Dim rowCreanceSuivante As DataRow
                For Each sCreanceSuivante As String In sCreancesSuivantes.Split(",")
                    iCreanceSuivante = Integer.Parse(sCreanceSuivante.Trim)
                    'Spécificité IdF-RENMEMEX2 : vérification que l'on est bien dans le cas d'une créance ou d'un élève dans une qualité renvoyée à la Région
                    If CollectiviteValraZo.IsRegimeCreanceLieALaRegion(iCreanceSuivante) Then

                        'Détails de la créance
                        rowCreanceSuivante = ELRETRA.GetCreanceDataRow(iCreanceSuivante)

                        'Créance constituée ?
                        If Not IsDBNull(rowCreanceSuivante("Creance_Constat")) Then

                            'Infos foyer déjà définies ?
                            Dim infosFoyerCreance As Bareme.InfosFoyer = ELRETRA.GetInfosFoyerCreance(iCreanceSuivante)
                            ' Blocks when the later claim has a bracket, its proof is neither
                            ' ATT_JUS nor SAN_JUS, and the new proof type is not CAS_PAR.
                            If infosFoyerCreance.iBaremeId > 0 AndAlso infosFoyerCreance.sTypeJustQf <> "ATT_JUS" AndAlso infosFoyerCreance.sTypeJustQf <> "SAN_JUS" AndAlso cboTypeJustQf.Value <> "CAS_PAR" Then
                                Dim sQuest As String = "La créance '" & rowCreanceSuivante("Periode_Lib") & "' de " & rowCreanceSuivante("Hote_Elenom") & " " & _
                                rowCreanceSuivante("Hote_Elepre") & " ayant été constatée avec une autre tranche, la Région ne vous permet plus d'en modifier les informations de foyer."
                                ' Only a user whose Variables.User_Id is -99 may override.
                                ' Answering Yes leaves the loop, so the remaining later claims are
                                ' not checked. Every other user gets the message, and the save is
                                ' refused.
                                If Variables.User_Id = -99 Then
                                    sQuest &= vbNewLine & vbNewLine & "Voulez-vous quand même appliquer ces nouvelles infos et donc modifier cette créance ?"
                                    If MessageBox.Show(sQuest, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                                        Return False
                                    End If
                                    Exit For
                                Else
                                    MessageBox.Show(sQuest, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Return False
                                End If
                            End If
                        End If
                    End If  'Spécificité IdF-RENMEMEX2 : vérification que l'on est bien dans le cas d'une créance ou d'un élève dans une qualité renvoyée à la Région
                Next
            End If
        End If  'Spécificité ValraZo

        'Revenu fiscal / nb enfants à charge
        'Contrôle uniquement en mode non IDF-RENMEMEX2, parce qu'en IDF-RENMEMEX2, on ne saisit que soit QF, soit tranche de barème. Donc ce contrôle n'a pas de sens
        If Not (Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.IDF_RENMEMEX2) AndAlso Collectivite.IsEtabConcerne(_Etab_Id, CollectiviteSpecificite.IDF_RENMEMEX2)) Then
            ' Outside IDF-RENMEMEX2, no revenue, no children and no bracket together mean "clear" and
            ' are accepted. Otherwise revenue and child count are both required.
            If (IsDBNull(txtRevenuFiscal.Value)) AndAlso txtNbEnfants.Value = 0 Then
                ' With no revenue and no children, only a blank bracket makes this a valid
                ' clearing. With a bracket set, the checks below ask for the missing values.
                If cboBareme.Value Is Nothing OrElse cboBareme.Value = -1 Then
                    Return True
                End If
            End If
            If IsDBNull(txtRevenuFiscal.Value) Then
                MessageBox.Show("Veuillez indiquer un " & IIf(CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur), "revenu fiscal", "quotient familial"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRevenuFiscal.Focus()
                Return False
            End If
            ' In QF mode a filled QF sets the count to 1 once loading is done, so this message
            ' appears when the count is still 0.
            If txtNbEnfants.Value = 0 Then
                MessageBox.Show("Veuillez indiquer un nombre d'enfants à charge", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtNbEnfants.Focus()
                Return False
            End If
        End If  'Contrôle uniquement en mode non IDF-RENMEMEX2

        ' A revenue of 0 is refused in IDF-RENMEMEX2 and needs an explicit confirmation elsewhere.
        If Not IsDBNull(txtRevenuFiscal.Value) AndAlso txtRevenuFiscal.Value = 0 Then
            'Spécificité IDF-RENMEMEX2 (paiement à la place des chèques de caution)
            If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.IDF_RENMEMEX2) AndAlso _
               Collectivite.IsEtabConcerne(_Etab_Id, CollectiviteSpecificite.IDF_RENMEMEX2) Then  'Spécificité ValraZo
                MessageBox.Show("Le " & IIf(CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur), "revenu fiscal", "quotient familial") & " indiqué est de 0." & vbNewLine & "Cette valeur n'est pas autorisée.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRevenuFiscal.Focus()
                Return False
            Else  'Spécificité ValraZo
                ' Outside IDF-RENMEMEX2 a zero is kept only if the user answers Yes.
                If MessageBox.Show("Le " & IIf(CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur), "revenu fiscal", "quotient familial") & " indiqué est de 0." & vbNewLine & "Etes-vous sûr de cette valeur ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                    txtRevenuFiscal.Focus()
                    Return False
                End If
            End If  'Spécificité ValraZo
        End If

        'Coherence tranche bareme
        Dim iRevenuFiscal As Integer = -1
        Dim iNbEnfants As Integer = 0
        Dim iTrancheAPrendre As Integer = -1

        ' When a revenue is present, the bracket is recomputed exactly as in
        ' ChampInfosFoyer_ValueChanged and must equal the combo. A hand-changed bracket is
        ' refused, and so is a loaded bracket that the current scale no longer gives. A blank
        ' revenue skips this check.
        If Not IsDBNull(txtRevenuFiscal.Value) Then

            'Revenu fiscal
            iRevenuFiscal = Convert.AmountToInteger(txtRevenuFiscal.Value)

            'Nb enfants
            Try
                iNbEnfants = txtNbEnfants.Value
            Catch
            End Try

            'Calcul de la tranche correspondante
            Try
                If iRevenuFiscal = -1 Then
                    iTrancheAPrendre = -1
                Else
                    iTrancheAPrendre = Bareme.GetIdTrancheBaremeLaPlusBasse(iRevenuFiscal, iNbEnfants, _bELRETRA, _Periode_Id)
                End If
            Catch
                Try
                    iTrancheAPrendre = -1
                Catch
                End Try
            End Try

            ' A failed lookup gives -1, so it passes only when the combo is blank too.
            If iTrancheAPrendre <> cboBareme.Value Then
                MessageBox.Show("Le " & IIf(CBool(ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur), "revenu fiscal", "quotient familial") & " indiqué n'est pas compatible avec la tranche sélectionnée.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRevenuFiscal.Focus()
                Return False
            End If
        End If

        'Ok
        Return True
    End Function

    Private Function ModifierInfosFoyerELRETRA() As Boolean

        ' Shown before anything else, even when the period check below refuses the save.
        MessageBox.Show(rmMessage.GetString(Me.Name + ".MsgBoxModifConfigAideNonRetroactifAllerDansTS"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        'Est-on dans une période cloturée ?
        If ELRETRA.IsPeriodeCloturee(_Etab_Id, _Periode_Id) Then
            MessageBox.Show("Cette créance fait partie d'une période cloturée. Impossible de la modifier", Application.ProductName, _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        'Gérer le blocage des variables
        Dim Blocage_Id As Integer = ELRETRA.GererBlocage1Creance(_Creance_Id, "Modification depuis la fiche des informations du foyer", True)
        ' -1 means no lock was obtained. The method returns before the Try, so no unlock call is
        ' made.
        If Blocage_Id = -1 Then Return False

        'Gérer les globales
        Dim ok As Boolean = False

        ' The outer Finally releases the lock whether the transaction commits, rolls back, or the
        ' rollback itself fails.
        Try
            Dim bOk As Boolean
            Dim bInPeriodeOuJusteAvant As Boolean
            Dim sCreancesSuivantes As String

            ' The transaction is committed and ok is set to True whenever no exception occurs.
            ' bOk, from the claim update, only gates the follow-up updates below.
            Try

                'Début de la transaction
                Data.CommencerTransaction(True)

                'Récupération des nouvelles infos foyer
                Dim infoFoyer As Bareme.InfosFoyer = RecupChamps()

                'Modification de la créance (et correction des aides self/prêt à 100% variables)
                bOk = ELRETRA.ModifierInfosFoyerCreanceEtCorrigerAidesVariables(_Creance_Id, infoFoyer, False)

                'Vérif si l'élève est dans cette période ou si l'on est juste avant le début de la période (rentrée anticipée non validée)
                bInPeriodeOuJusteAvant = ELRETRA.IsNowInPeriodeOuJusteAvant(_Periode_Id)

                'Déjà des créances suivantes ?
                sCreancesSuivantes = ELRETRA.GetCreancesSuivantesDansAnneeScolaire(_Hote_Id, _Periode_Id, True)

                ' Nothing beyond the claim is updated unless the claim's period is current or
                ' about to start, or later claims exist. In either case the claim update must also
                ' have returned True. Host infos are rewritten only in the first case.
                If bInPeriodeOuJusteAvant OrElse (sCreancesSuivantes <> Nothing AndAlso sCreancesSuivantes.Trim.Length > 0) Then
                    If bOk Then

                        'Si l'on est dans la période, propagation à TS.
                        'Permet que la nouvelle tranche de barème soit définitivement enregistrée même si la créance est constatée (dans ce cas, le code va sortir par epxression régulière car plus modifiable)
                        If bInPeriodeOuJusteAvant Then Bareme.ModifierInfosFoyerTSEtCorrigerDroitsAuxAidesSelfABareme(_Hote_Id, infoFoyer)

                        'Déjà des créances suivantes ?
                        If sCreancesSuivantes <> Nothing AndAlso sCreancesSuivantes.Trim.Length > 0 Then
                            Dim iCreanceSuivante As Integer
                            ' Every later claim receives the same InfosFoyer record.
                            For Each sCreanceSuivante As String In sCreancesSuivantes.Split(",")
                                iCreanceSuivante = Integer.Parse(sCreanceSuivante.Trim)
                                ELRETRA.PropagerInfosFoyerVersCreance(infoFoyer, iCreanceSuivante)
                            Next
                        End If
                    End If
                End If

                'Fin de la transaction
                Data.FinirTransaction(True)

                'Ok
                ok = True
            Catch ex As Exception
                ' Any exception inside the transaction is shown, then the transaction is rolled
                ' back. A rollback error is shown as well, and ok stays False.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Try
                    Data.AnnulerTransaction(False)
                Catch ex2 As Exception
                    MessageBox.Show(ex2.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End Try
        Finally
            'Dbloquer toujours la créance
            ELRETRA.DebloquerCreance(Blocage_Id, True)
        End Try

        'Reponse
        Return ok
    End Function

    Private Function ModifierInfosFoyerTS() As Boolean
        Dim ok As Boolean = False

        ' The wait cursor is restored after the Try, on success and on failure alike.
        System.Windows.Forms.Cursor.Current = Curseur(Affichage.Curseurs.Attente)

        Dim sCreancesSuivantes As String

        ' Host mode updates the host's own infos on every save, then copies them to every later
        ' claim of the school year. It passes -1 as the period, where claim mode passes the
        ' claim's period.
        Try

            'Début de la transaction
            Data.CommencerTransaction(True)

            'Récupération des nouvelles infos foyer
            Dim infoFoyer As Bareme.InfosFoyer = RecupChamps()

            'Modification des infos foyer dans TSF_HoteInfos (et on corrige l'aide self à 100% atribuée même si la case "communication forcée est cochée)
            Bareme.ModifierInfosFoyerTSEtCorrigerDroitsAuxAidesSelfABareme(_Hote_Id, infoFoyer)

            'Déjà des créances suivantes ?
            sCreancesSuivantes = ELRETRA.GetCreancesSuivantesDansAnneeScolaire(_Hote_Id, -1, True)
            If sCreancesSuivantes <> Nothing AndAlso sCreancesSuivantes.Trim.Length > 0 Then
                Dim iCreanceSuivante As Integer
                For Each sCreanceSuivante As String In sCreancesSuivantes.Split(",")
                    iCreanceSuivante = Integer.Parse(sCreanceSuivante.Trim)
                    ELRETRA.PropagerInfosFoyerVersCreance(infoFoyer, iCreanceSuivante)
                Next
            End If

            'Fin de la transaction
            Data.FinirTransaction(True)

            'Ok
            ok = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Try
                Data.AnnulerTransaction(False)
            Catch ex2 As Exception
                MessageBox.Show(ex2.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Try

        System.Windows.Forms.Cursor.Current = Curseur(Affichage.Curseurs.Defaut)

        'Reponse
        Return ok
    End Function

    Private Function RecupChamps() As Bareme.InfosFoyer
        ' Builds the InfosFoyer record from the controls. A blank revenue becomes -1, the bracket
        ' combo value is taken as shown (-1 for the blank row), and user names are trimmed. The
        ' child count is read without the Try used in the handlers.
        Dim iRevenuFiscal As Integer = -1
        Dim iNbEnfantsCharge As Integer

        'Revenu fiscal
        If IsDBNull(txtRevenuFiscal.Value) Then
            iRevenuFiscal = -1
        Else
            iRevenuFiscal = Convert.AmountToInteger(txtRevenuFiscal.Value)
        End If

        'Nb enfants
        iNbEnfantsCharge = txtNbEnfants.Value

        'OK
        Return New Bareme.InfosFoyer _
        With {.sTypeJustQf = cboTypeJustQf.Value, .iRevenuFiscal = iRevenuFiscal, .iNbEnfantsCharge = iNbEnfantsCharge, .iBaremeId = cboBareme.Value, _
              .bInfosFoyerForcees = chkInfosFoyerForcees.Checked, .sStatut = cboStatut.Value, _
              .sNomUtilisateur = txtNomUtilisateur.Text.Trim, .sPrenomUtilisateur = txtPrenomUtilisateur.Text.Trim}
    End Function


End Class
