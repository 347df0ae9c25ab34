' Edits one host's registration row for the school year offered in the year combo: household
' revenue or QF, child count, tranche and, under the ValraZo specificity, justification type,
' status and creator names. Load fills the combos, adapts the layout and selects the first year
' row. InitHoteInscription is reached only from the year combo's ValueChanged handler, after it
' has checked that tranches exist for that year, and it snapshots the stored values into the
' _Origine fields and pushes them to the controls through InitChamps. Value-change handlers keep
' the child count and tranche in line with the revenue and justification type. On OK the controls
' are compared with the snapshot, checked by IsSaisieValide and written by ModifierHoteInscription
' inside one transaction as a delete, an update or an insert.
Imports VELRELIA.Global

Partial Class frmHoteInscription

    Private rmMessageTSResto As New System.Resources.ResourceManager("VELRELIA.Ressources.Message_TSResto", GetType(VELRELIA.Ressources.Ressources).Assembly)

#Region " Variables propres "

    ''' <summary>
    ''' Stays False until Load has finished, so the child-count adjustment in
    ''' ChampInfosFoyer_ValueChanged is skipped while the first year's stored values are being
    ''' restored; the stored count therefore survives loading even in QF mode.
    ''' </summary>
    Private _InitDone As Boolean = False

    ''' <summary>
    ''' Snapshot of the stored registration, filled by InitHoteInscription and compared field by
    ''' field in cmdOk_Click to detect an unchanged form; the defaults match a host that has no
    ''' registration.
    ''' </summary>
    Private _Division_Origine As String = ""
    Private _Regime_Origine As Integer = 0
    ''' <summary>
    ''' -1 stands for "no revenue": every read of the revenue field in this class turns an empty
    ''' field into -1, and the save writes -1 as Null.
    ''' </summary>
    Private _Revenu_Fiscal_Origine As Integer = -1
    Private _Nb_Enfants_Charge_Origine As Integer = 0
    Private _Infos_Foyer_Forcees_Origine As Boolean = False
    Private _TrancheTarif_Origine As String = ""
    Private _Type_Just_Qf_Origine As String = ""
    Private _Statut_Origine As String = ""
    ''' <summary>
    ''' An empty stored creator name is what allows cmdOk_Click to remember newly typed names as the
    ''' last-used ones.
    ''' </summary>
    Private _Nom_Utilisateur_Origine As String = ""
    Private _Prenom_Utilisateur_Origine As String = ""
    ''' <summary>
    ''' Concatenated as a number into the division query, the record query and every save statement.
    ''' </summary>
    Private _Hote_Id As Integer = 0
    ''' <summary>
    ''' Only tested for emptiness, under ValraZo, to show lblIneNonRenseigne once the year data has
    ''' loaded.
    ''' </summary>
    Private _HoteInfos_Ine As String = ""

#End Region

#Region " Propriétés publiques "

    ''' <summary>
    ''' Must be set before the form is shown, because InitCombos and InitHoteInscription read it
    ''' while the form loads.
    ''' </summary>
    Public Property Hote_Id() As Integer
        Get
            Return _Hote_Id
        End Get
        Set(ByVal value As Integer)
            _Hote_Id = value
        End Set
    End Property

    Public Property HoteInfos_Ine() As String
        Get
            Return _HoteInfos_Ine
        End Get
        Set(ByVal value As String)
            _HoteInfos_Ine = value
        End Set
    End Property

#End Region

#Region " Evénements "

    ''' <summary>
    ''' Order matters: combos are filled first so a year row exists to select, and the ValraZo
    ''' layout and revenue mask are applied before that selection leads to the data load.
    ''' </summary>
    Private Sub frmHoteInscription_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' ****** INIT DU CADRE GENERAL ******

        ' ***** Init des données ******

        InitCombos()

        ' ***** Mise en page ******

        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo) = True Then

            Me.pnlValraZo1.Visible = True
            Me.pnlValraZo2.Visible = True
            grpUtilisateurDossier.Visible = True

            chkInfosFoyerForcees.Visible = False

            ' Under ValraZo no decimals are accepted, whereas the designer mask allows two.
            Me.txtRevenuFiscal.InputMask = "nnnnnnn"

        Else

            pnlValraZo1.Visible = False
            pnlValraZo2.Visible = False
            grpUtilisateurDossier.Visible = False

            chkInfosFoyerForcees.Visible = True

        End If

        '---- Positionnement sur l'année scolaire uniquement possible ----

        cboAnneeSco.Rows(0).Selected = True

        ' ----------------------------

        If CBool(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = True Then
            ' With the parameter on, the field holds a fiscal revenue and the user types the child
            ' count; with it off the field is a QF, the count is hidden and
            ' ChampInfosFoyer_ValueChanged sets it to 1 or 0.
            Me.lblTitreRevenuFiscal.Text = "Revenu fiscal du foyer"
            Me.lblTitreNbEnfants.Visible = True
            Me.txtNbEnfants.Visible = True
        Else
            Me.lblTitreRevenuFiscal.Text = "Quotient familial"
            Me.lblTitreNbEnfants.Visible = False
            Me.txtNbEnfants.Visible = False
        End If

        '----------------------------

        Me.cmdOk.AccesBoutons(Droit.LECTURE Or Droit.ECRITURE)

        ' Set last so that value changes raised while the first year loads do not overwrite the
        ' stored child count.
        Me._InitDone = True

    End Sub

    ''' <summary>
    ''' Escape and Enter go through the buttons' Click handlers, so the keyboard gets the same
    ''' change check and validation as the mouse.
    ''' </summary>
    Private Sub frmHoteInscription_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.cmdAnnuler.PerformClick()
            Case Keys.Enter
                Me.cmdOk.PerformClick()
        End Select

    End Sub

    Private Sub cboAnneeSco_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAnneeSco.ValueChanged

        ' The year is the text before the slash, so a label of the form N/N+1 gives N; an empty
        ' combo leaves -1, which matches no tranche row.
        Dim iAnnee As Integer = -1

        If cboAnneeSco.Text.Length > 0 Then
            iAnnee = CType(cboAnneeSco.Text.Substring(0, cboAnneeSco.Text.IndexOf("/")), Integer)
        End If

        ' The empty first row gives the tranche combo a blank choice; because of it, a year
        ' without tranches yields exactly one row, which the count test below detects.
        Dim szSQL As String = "  SELECT ''::text AS Code "

        szSQL += " UNION "

        szSQL += " SELECT Code FROM COL_IdfTrancheTarif "
        szSQL += " WHERE Annee = " & iAnnee

        szSQL += " ORDER BY Code "

        [Global].Controls.RempliCombo(szSQL, Me.cboBareme, "Code", "Code")

        ' One row means only the blank entry exists, so no tranche could ever be assigned and the
        ' form hides itself and closes.
        If Me.cboBareme.Rows.Count = 1 Then
            Me.Visible = False
            MessageBox.Show("La configuration des tranches pour l'année " & cboAnneeSco.Text & " est absente." & vbCrLf & _
                             "La saisie des dossiers n'est donc pas possible.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        '---- Récupération des données selon l'année scolaire sélectionnée ----

        If InitHoteInscription() = False Then
            ' Reached when the record query fails; InitHoteInscription has already shown the
            ' database error.
            Me.Visible = False
            Me.Close()
            Exit Sub
        End If

        '---- Affichage du label précisant que l'I.N.E. de l'élève n'est pas renseigné ----

        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo) = True Then
            ' Tested after the load so the label reflects the host whose data was just read.
            If Me._HoteInfos_Ine = "" Then lblIneNonRenseigne.Visible = True
        End If

        '----------------------------

    End Sub

#Region " Cas spécifique ValraZo "

    ''' <summary>
    ''' Each justification type decides whether a QF is typed and whether the tranche is derived,
    ''' preset or chosen by hand; IsSaisieValide applies the matching rules, so a new type code
    ''' needs a case in both places.
    ''' </summary>
    Private Sub cboTypeJustQf_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTypeJustQf.ValueChanged

        ' Outside ValraZo the panel holding this combo is hidden.
        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo) = False Then
            Exit Sub
        End If

        Select Case Me.cboTypeJustQf.Value

            Case "CAF_ARS", "CAF_AP_QF", "REG_ARS"
                '---- ARS CAF ----

                ' Affichage du champ "revenu fiscal / QF" : selon le QF saisi, le barème est déduit
                Me.txtRevenuFiscal.Enabled = True
                Me.cboBareme.Enabled = False
                ' Re-runs the revenue handler so the tranche is recomputed from any QF already
                ' typed when switching to one of these types.
                ChampInfosFoyer_ValueChanged(sender, e)

            Case "SAN_JUS"
                '---- Aucun justificatif fourni ----

                ' Aucun QF ne sera demandé et la tranche la plus élevée sera affectée
                Me.txtRevenuFiscal.Value = System.DBNull.Value
                Me.txtRevenuFiscal.Enabled = False
                Me.cboBareme.Enabled = False
                ' Assigned after the revenue is cleared: clearing it raises
                ' ChampInfosFoyer_ValueChanged, which blanks the tranche, so the reverse order
                ' would lose this value. The fixed figure 999999900 goes through the same lookup
                ' used for a typed revenue.
                Me.cboBareme.Value = CollectiviteValraZo.GetTrancheTarifLaPlusBasse(CType(cboAnneeSco.Text.Substring(0, cboAnneeSco.Text.IndexOf("/")), Integer), 999999900)

            Case "CAS_PAR"
                '---- ARS école ----

                '   ASE et CDI
                ' Aucun QF ne sera demandé et le choix de la tranche du barème se fera manuellement
                Me.txtRevenuFiscal.Value = System.DBNull.Value
                Me.txtRevenuFiscal.Enabled = False
                ' Enabled for a manual pick; clearing the revenue just above may already have
                ' blanked the previous tranche through the revenue handler.
                Me.cboBareme.Enabled = True

            Case "ATT_JUS"
                '---- Justificatif en attente ----

                ' Un QF ne sera pas demandé, la tranche de barème se fera par défaut sur la plus haute, mais pourra être modifiée
                Me.txtRevenuFiscal.Value = System.DBNull.Value
                Me.txtRevenuFiscal.Enabled = False
                Me.cboBareme.Enabled = True
                ' Same preset as SAN_JUS, set after the revenue is cleared for the same reason,
                ' but the combo stays enabled so the user can override it.
                Me.cboBareme.Value = CollectiviteValraZo.GetTrancheTarifLaPlusBasse(CType(cboAnneeSco.Text.Substring(0, cboAnneeSco.Text.IndexOf("/")), Integer), 999999900)

            Case Else

                ' Also covers choosing the blank type: status and creator names are cleared too,
                ' producing the all-blank state that IsSaisieValide and ModifierHoteInscription
                ' treat as a deletion request.
                Me.txtRevenuFiscal.Value = System.DBNull.Value
                Me.txtRevenuFiscal.Enabled = False
                Me.cboBareme.Enabled = False
                Me.cboBareme.Value = ""
                Me.cboStatut.Value = ""
                Me.txtNomUtilisateur.Text = ""
                Me.txtPrenomUtilisateur.Text = ""

        End Select

        '----------------------------

        If Me.txtNomUtilisateur.Text.Trim.Length = 0 AndAlso Me.txtPrenomUtilisateur.Text.Trim.Length = 0 Then

            Try

                ' Names are prefilled only when both are empty, from the values saved by
                ' cmdOk_Click; a failed configuration read leaves them blank. During loading,
                ' InitChamps writes the stored names after this runs, so with empty stored names
                ' the prefill only sticks for later type changes.
                Dim szNomLastUtilisateurValraZo As String = Variables.ConfigTS.Value("sNomLastUtilisateurValraZo", "")
                Dim szPrenomLastUtilisateurValraZo As String = Variables.ConfigTS.Value("sPrenomLastUtilisateurValraZo", "")

                Me.txtNomUtilisateur.Text = szNomLastUtilisateurValraZo.Trim
                Me.txtPrenomUtilisateur.Text = szPrenomLastUtilisateurValraZo.Trim

            Catch ex As Exception

            End Try

        End If

        '----------------------------

    End Sub

#End Region

    ''' <summary>
    ''' Runs on every revenue or count change, in both modes and during loading, and ends by setting
    ''' the tranche from the revenue: a QF of 450 selects whatever tranche the lookup returns for
    ''' the chosen year and 450, and an empty field clears it.
    ''' </summary>
    Private Sub ChampInfosFoyer_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNbEnfants.ValueChanged, txtRevenuFiscal.ValueChanged

        ' QF mode only: the hidden count mirrors the QF, 1 when a value of 0 or more is entered
        ' and 0 when empty, which satisfies the count check in IsSaisieValide and lets an empty QF
        ' pass as a blank household.
        If Me._InitDone = True AndAlso CBool(Variables.ListParametre("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = False Then
            If IsDBNull(Me.txtRevenuFiscal.Value) = False AndAlso Me.txtRevenuFiscal.Value >= 0 Then
                Me.txtNbEnfants.Value = 1
            Else
                Me.txtNbEnfants.Value = 0
            End If
        End If

        '----------------------------

        Dim iRevenu As Integer = -1 'Revenu fiscal
        Dim iNb_Enfants As Integer = 0

        ' Same conversion as cmdOk_Click and RecupChamps, so the tranche, the change check and the
        ' saved value all see the same integer.
        If IsDBNull(Me.txtRevenuFiscal.Value) = True Then
            iRevenu = -1
        Else
            iRevenu = Conversion.Convert.AmountToInteger(Me.txtRevenuFiscal.Value)
        End If

        Try
            iNb_Enfants = CType(Me.txtNbEnfants.Value, Integer)
        Catch ex As Exception
        End Try

        '----------------------------

        Try

            ' Any failure in the year parse or the lookup also leaves the tranche blank, which
            ' IsSaisieValide then reports for the QF-based types.
            If iRevenu = -1 Then
                Me.cboBareme.Value = ""
            Else
                Me.cboBareme.Value = CollectiviteValraZo.GetTrancheTarifLaPlusBasse(CType(Me.cboAnneeSco.Text.Substring(0, Me.cboAnneeSco.Text.IndexOf("/")), Integer), iRevenu)
            End If

        Catch ex As Exception
            ' The inner Try keeps a failing reset from escaping the event handler.
            Try
                Me.cboBareme.Value = ""
            Catch ex2 As Exception
            End Try
        End Try

        '----------------------------

    End Sub

    ''' <summary>
    ''' Steps run in this order: read the revenue, stop if nothing changed, validate, save, remember
    ''' creator names and close with OK; a failed save leaves the dialog open with its values.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        ' ****** Récupération du revenu individuel saisi ******

        Dim iRevenu As Integer = -1
        ' Revenu fiscal
        If IsDBNull(Me.txtRevenuFiscal.Value) = True Then
            iRevenu = -1
        Else
            ' Uses the same -1 sentinel as the snapshot, so an empty field equals a stored Null.
            iRevenu = Conversion.Convert.AmountToInteger(Me.txtRevenuFiscal.Value)
        End If

        ' ****** Controle s'il y a eu des modifications. Dans la négative, on ne fait rien ******

        If Me.cboDivision.Text = Me._Division_Origine AndAlso _
            Me.cboQualite.Value = Me._Regime_Origine AndAlso _
            Me.txtNbEnfants.Value = Me._Nb_Enfants_Charge_Origine AndAlso _
            iRevenu = Me._Revenu_Fiscal_Origine AndAlso _
            Me.chkInfosFoyerForcees.Checked = Me._Infos_Foyer_Forcees_Origine AndAlso _
            Me.cboTypeJustQf.Value = Me._Type_Just_Qf_Origine AndAlso _
            Me.cboBareme.Value = Me._TrancheTarif_Origine AndAlso _
            Me.cboStatut.Value = Me._Statut_Origine AndAlso _
            Me.txtNomUtilisateur.Text = Me._Nom_Utilisateur_Origine AndAlso _
            Me.txtPrenomUtilisateur.Text = Me._Prenom_Utilisateur_Origine Then

            ' An unchanged form closes with Cancel without touching the database, even though OK
            ' was pressed.
            Me.DialogResult = DialogResult.Cancel
            Me.Close()

            Exit Sub

        End If

        ' ****** ******

        If IsSaisieValide() = False Then Exit Sub

        ' ModifierHoteInscription reports its own errors and returns False, in which case the
        ' dialog stays open for another attempt.
        If ModifierHoteInscription() = True Then

            '---- Récupération des données actuelles en tant que données propres à la dernière utilisation de l'interface ----

            If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo) = True Then

                ' Names are remembered only when the record had none and both new names are
                ' non-blank, that is, the first time a creator is entered for this record;
                ' configuration write errors are ignored.
                If Me._Nom_Utilisateur_Origine.Length = 0 AndAlso Me.txtNomUtilisateur.Text.Trim.Length > 0 AndAlso
                   Me._Prenom_Utilisateur_Origine.Length = 0 AndAlso Me.txtPrenomUtilisateur.Text.Trim.Length > 0 Then

                    Try
                        Variables.ConfigTS.SetValue("sNomLastUtilisateurValraZo", Me.txtNomUtilisateur.Text.Trim)
                        Variables.ConfigTS.SetValue("sPrenomLastUtilisateurValraZo", Me.txtPrenomUtilisateur.Text.Trim)
                    Catch ex As Exception
                    End Try

                End If

            End If

            '----------------------------

            Me.DialogResult = DialogResult.OK
            Me.Close()

        End If

    End Sub

    Private Sub cmdAnnuler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnuler.Click
        Me.Close()
    End Sub

#End Region

#Region " Méthodes privées "

#Region " Initialisation de l'interface "

    ''' <summary>
    ''' Pushes the snapshot into the controls; a revenue of -1 leaves the field empty instead of
    ''' showing -1.
    ''' </summary>
    Private Sub InitChamps()

        ' Division is restored by text because the registration stores the division code, not its
        ' Id.
        Me.cboDivision.Text = Me._Division_Origine
        Me.cboQualite.Value = Me._Regime_Origine
        Me.txtNbEnfants.Value = Me._Nb_Enfants_Charge_Origine

        If Me._Revenu_Fiscal_Origine = -1 Then
            Me.txtRevenuFiscal.Value = System.DBNull.Value
        Else
            ' Converted back to the field's decimal form so that cmdOk_Click, reading it through
            ' AmountToInteger, can compare it with the stored integer.
            Me.txtRevenuFiscal.Value = Conversion.Convert.AmountToDecimal(Me._Revenu_Fiscal_Origine)
        End If

        Me.chkInfosFoyerForcees.Checked = Me._Infos_Foyer_Forcees_Origine
        Me.cboBareme.Value = Me._TrancheTarif_Origine
        ' Setting the type raises cboTypeJustQf_ValueChanged. Under ValraZo that handler may
        ' recompute or clear the revenue and tranche set above. Status and creator names are set
        ' after it, so its Else branch cannot wipe them.
        Me.cboTypeJustQf.Value = Me._Type_Just_Qf_Origine
        Me.cboStatut.Value = Me._Statut_Origine
        Me.txtNomUtilisateur.Text = Me._Nom_Utilisateur_Origine
        Me.txtPrenomUtilisateur.Text = Me._Prenom_Utilisateur_Origine

    End Sub

    ''' <summary>
    ''' Fills every selection list; the qualité, type and status lists get an empty first entry
    ''' whose blank value validation and saving read as "not chosen".
    ''' </summary>
    Private Sub InitCombos()

        Dim szSQL As String

        '---- Init combo Année scolaire ----

        szSQL = "  SELECT AnneeSco_Id, AnneeSco_Annee_Sco"
        szSQL += " FROM TSC_AnneeSco"
        ' Only school years whose label starts with the year computed for the date one year ahead
        ' are listed, and Load selects the first of them.
        szSQL += " WHERE AnneeSco_Annee_Sco LIKE '" & Data.GetAnneeScolaire(Now.AddYears(1)) & "%'"
        szSQL += " ORDER BY AnneeSco_Annee_Sco"

        ' The combo's Value is the AnneeSco_Id later concatenated into the record, delete, select
        ' and insert queries.
        [Global].Controls.RempliCombo(szSQL, cboAnneeSco, "AnneeSco_Id", "AnneeSco_Annee_Sco")

        '---- Init cbo division ----

        szSQL = "  SELECT Division_Id, Division_Divcod "
        szSQL += " FROM TSF_Division "
        szSQL += " WHERE Division_Sortante = False "
        ' Lists the divisions of the host's establishment that are not flagged as leaving; the
        ' code text, not the Id, is what InitChamps restores and the save writes.
        szSQL += "   AND Etab_Id IN (SELECT Etab_Id FROM TSF_Hote WHERE Hote_Id = " & Me._Hote_Id & ")"
        szSQL += " ORDER BY Division_Divcod"

        [Global].Controls.RempliCombo(szSQL, Me.cboDivision, "Division_Id", "Division_Divcod")

        '---- Init cbo Qualité -----

        Dim vlListe As Infragistics.Win.ValueList

        vlListe = Liste.ListeRegime()

        ' Inserts a blank item with value 0 at the top; 0 is the "no qualité" value that
        ' IsSaisieValide rejects under ValraZo and that the save writes as Null.
        vlListe.ValueListItems.Insert(0, 0, String.Empty)

        [Global].Controls.RempliCombo(vlListe, Me.cboQualite)

        '---- Init combo Type justificatif QF -----

        szSQL = "  SELECT '' AS Code, '' AS Libelle "

        ' The blank row sorts first by its empty label and carries an empty code, which
        ' RecupChamps passes on and the save turns into Null.
        szSQL += " UNION "

        szSQL += " SELECT Code, Libelle FROM COL_IdfTypeJustQf "

        szSQL += " ORDER BY Libelle "

        [Global].Controls.RempliCombo(szSQL, cboTypeJustQf, "Code", "Libelle")

        '---- Init combo Statut -----

        Dim arListe As New ArrayList

        ' Blank first item, then one item per STATUT_ELEVE member with code and label both set to
        ' the member name, so the stored status is that name.
        Dim I As New Item
        I.Code = ""
        I.Libelle = ""

        arListe.Add(I)

        For Each statut As String In [Enum].GetNames(GetType(CollectiviteValraZo.STATUT_ELEVE))

            I = New Item
            I.Code = statut
            I.Libelle = statut

            arListe.Add(I)

        Next

        [Global].Controls.RempliCombo(arListe, Me.cboStatut)

    End Sub

#End Region

    ''' <summary>
    ''' Returns False only when the query fails; an empty result still returns True and pushes the
    ''' current snapshot to the controls.
    ''' </summary>
    Private Function InitHoteInscription() As Boolean
        Dim dsData As New DataSet
        Dim szSQL As String

        '---- Récupération des infos élève ----

        szSQL = "  SELECT Hote_Elenom, Hote_Elepre, TSF_Division.Division_Divcod, TSF_Regime.Regime_Lib, TSF_HoteInscription.Division_Divcod AS Inscription_Division, TSF_HoteInscription.Regime_Id AS Inscription_Regime, HoteInscription_Nb_Enfants_Charge, HoteInscription_Revenu_Fiscal, HoteInscription_Infos_Foyer_Forcees, "
        szSQL += "        HoteInscription_TypeJustQf, HoteInscription_Statut, HoteInscription_Nom_Utilisateur, HoteInscription_Prenom_Utilisateur, COALESCE(HoteInscription_TrancheTarif, '') AS HoteInscription_TrancheTarif "
        szSQL += " FROM TSF_Hote "
        szSQL += "   INNER JOIN TSF_HoteInfos ON TSF_HoteInfos.HoteInfos_Id = TSF_Hote.HoteInfos_Id "
        szSQL += "   INNER JOIN TSF_Regime ON TSF_Regime.Regime_Id = TSF_Hote.Regime_Id "
        szSQL += "   LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id "
        szSQL += "   LEFT JOIN TSF_HoteInscription ON TSF_HoteInscription.Hote_Id = TSF_Hote.Hote_Id "
        szSQL += " WHERE TSF_Hote.Hote_Id = " & Me._Hote_Id
        ' The IS NULL test keeps the host row when the left join finds no registration, so a host
        ' without one still yields a row whose registration columns are Null; otherwise the row
        ' for the selected year comes back.
        szSQL &= "   AND (AnneeSco_Id IS NULL OR AnneeSco_Id = " & Me.cboAnneeSco.Value & ")"

        If Variables.BDD.ExecuteSelect(szSQL, "Hote", dsData) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' With no row, the name labels and the _Origine fields keep their previous values.
        If dsData.Tables("Hote").Rows.Count > 0 Then

            With dsData.Tables("Hote").Rows(0)
                lblNom.Text = CType(.Item("Hote_Elenom"), String)
                lblPrenom.Text = CType(.Item("Hote_Elepre"), String)

                lblDivision.Text = Conversion.Convert.SiDbNull(.Item("Division_Divcod"), Conversion.Convert.RetourDbNull.ChaineVide)
                lblQualite.Text = Conversion.Convert.SiDbNull(.Item("Regime_Lib"), Conversion.Convert.RetourDbNull.ChaineVide)

                ' Null columns become empty text, 0 or False, so a host without a registration
                ' gets the same snapshot as the field defaults.
                Me._Division_Origine = CType(Conversion.Convert.SiDbNull(.Item("Inscription_Division"), Conversion.Convert.RetourDbNull.ChaineVide), String)
                Me._Regime_Origine = CType(Conversion.Convert.SiDbNull(.Item("Inscription_Regime"), Conversion.Convert.RetourDbNull.ZeroPourStringNumeric), Integer)
                Me._Nb_Enfants_Charge_Origine = CType(Conversion.Convert.SiDbNull(.Item("HoteInscription_Nb_Enfants_Charge"), Conversion.Convert.RetourDbNull.ZeroPourStringNumeric), Integer)

                ' A Null revenue becomes -1 so it compares equal to an empty revenue field in
                ' cmdOk_Click.
                If IsDBNull(.Item("HoteInscription_Revenu_Fiscal")) = True Then
                    Me._Revenu_Fiscal_Origine = -1
                Else
                    Me._Revenu_Fiscal_Origine = CType(.Item("HoteInscription_Revenu_Fiscal"), Integer)
                End If

                Me._Infos_Foyer_Forcees_Origine = CType(Conversion.Convert.SiDbNull(.Item("HoteInscription_Infos_Foyer_Forcees"), Conversion.Convert.RetourDbNull.FalsePourNull), Boolean)
                ' No Null check is needed here because COALESCE in the query already turns a
                ' missing tranche into an empty string.
                Me._TrancheTarif_Origine = CType(.Item("HoteInscription_TrancheTarif"), String)
                Me._Type_Just_Qf_Origine = CType(Conversion.Convert.SiDbNull(.Item("HoteInscription_TypeJustQf"), Conversion.Convert.RetourDbNull.ChaineVide), String)
                Me._Statut_Origine = CType(Conversion.Convert.SiDbNull(.Item("HoteInscription_Statut"), Conversion.Convert.RetourDbNull.ChaineVide), String)
                Me._Nom_Utilisateur_Origine = CType(Conversion.Convert.SiDbNull(.Item("HoteInscription_Nom_Utilisateur"), Conversion.Convert.RetourDbNull.ChaineVide), String)
                Me._Prenom_Utilisateur_Origine = CType(Conversion.Convert.SiDbNull(.Item("HoteInscription_Prenom_Utilisateur"), Conversion.Convert.RetourDbNull.ChaineVide), String)

            End With

        End If

        '---- Init des champs ----

        InitChamps()

        '----------------------------

        Return True
    End Function

    ''' <summary>
    ''' For ValraZo, an entirely blank form, creator names aside, is valid and leads to deletion.
    ''' Otherwise these are checked in this order: the year, a qualité linked to the Région, the QF
    ''' and tranche rules of the justification type, then type, status and creator names. The first
    ''' failure focuses its field. In the classic case, a blank revenue with count 0 and no tranche
    ''' is valid; otherwise a count is required. A revenue of exactly 0 is refused for ValraZo and
    ''' needs confirmation elsewhere. An empty revenue is always allowed.
    ''' </summary>
    Private Function IsSaisieValide() As Boolean

        ' ****** Cas spécifique ValraZo ******

        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo) = True Then

            '---- Si tous les champs sont vides, c'est qu'on souhaite désinscrire un élève que l'on pensait inscrit ----

            If Me.cboDivision.Text.Trim.Length = 0 AndAlso _
               Me.cboQualite.Value = 0 AndAlso _
               IsDBNull(Me.txtRevenuFiscal.Value) = True AndAlso _
               Me.txtNbEnfants.Value = 0 AndAlso _
               Me.cboTypeJustQf.Text.Trim.Length = 0 AndAlso _
               Me.cboStatut.Text.Trim.Length = 0 AndAlso _
               Me.cboBareme.Value = "" Then

                '--------------------

                Return True

            End If

            '----------------------------

            '---- Année scolaire ----

            If IsDBNull(Me.cboAnneeSco.Value) = True OrElse Me.cboAnneeSco.Value Is Nothing Then
                ' The year is checked first since its Id is part of every save statement.
                MessageBox.Show("Veuillez indiquer l'année scolaire concernée par cette inscription", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.cboAnneeSco.Focus()
                Return False
            End If

            '---- Qualité / régime ----

            If Me.cboQualite.Value = 0 Then
                MessageBox.Show("Veuillez indiquer la qualité de cette inscription", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.cboQualite.Focus()
                Return False
            End If

            If CollectiviteValraZo.IsRegimeEleveLieALaRegion(CType(Me.cboQualite.Value, Integer), False) = False Then
                MessageBox.Show("Cette qualité ne fait pas partie de celles dont les dossiers seront transférés à la Région.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.cboQualite.Focus()
                Return False
            End If

            Select Case Me.cboTypeJustQf.Value

                Case "CAF_ARS", "CAF_AP_QF", "REG_ARS"
                    '---- ARS CAF ----

                    ' Un QF est nécessaire et sera donc vérifié
                    ' La tranche du barème sera déduite automatiquement selon ce QF
                    If IsDBNull(Me.txtRevenuFiscal.Value) = True Then
                        MessageBox.Show("Veuillez indiquer la valeur du QF", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.txtRevenuFiscal.Focus()
                        Return False
                    End If

                    ' For these types a typed QF must be above zero, so 0 is rejected here before
                    ' the general zero check at the end.
                    If Me.txtRevenuFiscal.Value <= 0 Then
                        MessageBox.Show("Veuillez indiquer une valeur de QF positive", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.txtRevenuFiscal.Focus()
                        Return False
                    End If

                    '   La tranche du barème doit forcément être renseignée
                    '   Si tel n'est par le cas, c'est que le QF renseigné l'a exclut du barème
                    If Me.cboBareme.Value Is Nothing OrElse Me.cboBareme.Text.Trim.Length = 0 Then
                        ' A blank tranche despite a positive QF means the lookup in
                        ' ChampInfosFoyer_ValueChanged found no tranche for that value.
                        MessageBox.Show("Aucune tranche de barème ne correspond à ce QF." & vbCrLf & _
                                        "Veuillez vérifier les tranches de barème.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.txtRevenuFiscal.Focus()
                        Return False
                    End If

                Case "SAN_JUS"
                    '---- Aucun justificatif fourni ----

                    ' Aucun QF ne sera demandé et la tranche la plus élevée sera affectée
                    If IsDBNull(Me.txtRevenuFiscal.Value) = False Then
                        MessageBox.Show("Pour ce type de justificatif, le QF n'a pas à être saisi.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.cboTypeJustQf.Focus()
                        Return False
                    End If

                    ' For SAN_JUS the tranche comes only from the preset lookup, so a blank one
                    ' points to the tranche configuration and focus goes back to the type.
                    If Me.cboBareme.Value Is Nothing OrElse Me.cboBareme.Text.Trim.Length = 0 Then
                        MessageBox.Show("Aucune tranche de barème la plus élevée n'a pu être trouvée." & vbCrLf & _
                                        "Veuillez vérifier les tranches de barème.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.cboTypeJustQf.Focus()
                        Return False
                    End If

                Case "CAS_PAR"
                    '---- ARS école ----

                    '   ASE et CDI
                    ' Aucun QF ne sera demandé et le choix de la tranche du barème se fera manuellement
                    If IsDBNull(Me.txtRevenuFiscal.Value) = False Then
                        MessageBox.Show("Pour ce type de justificatif, le QF n'a pas à être saisi.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.cboTypeJustQf.Focus()
                        Return False
                    End If

                    ' CAS_PAR and ATT_JUS differ only in whether a preset is offered; both need a
                    ' tranche before saving.
                    If Me.cboBareme.Value Is Nothing OrElse Me.cboBareme.Text.Trim.Length = 0 Then
                        MessageBox.Show("Veuillez indiquer une tranche de barème.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.cboBareme.Focus()
                        Return False
                    End If

                Case "ATT_JUS"
                    '---- Justificatif en attente ----

                    ' Un QF ne sera pas demandé, la tranche de barème se fera par défaut sur la plus haute, mais pourra être modifiée
                    If IsDBNull(Me.txtRevenuFiscal.Value) = False Then
                        MessageBox.Show("Pour ce type de justificatif, le QF n'a pas à être saisi.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.cboTypeJustQf.Focus()
                        Return False
                    End If

                    If Me.cboBareme.Value Is Nothing OrElse Me.cboBareme.Text.Trim.Length = 0 Then
                        MessageBox.Show("Veuillez indiquer une tranche de barème.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.cboBareme.Focus()
                        Return False
                    End If

            End Select

            '---- Type de justificatif lié au QF OBLIGATOIRE ----

            If Me.cboTypeJustQf.Text.Trim.Length = 0 Then
                ' A type code matching none of the cases above passes the QF and tranche rules
                ' unchecked; only its presence is required here.
                MessageBox.Show("Veuillez indiquer un type de justificatif de QF", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.cboTypeJustQf.Focus()
                Return False
            End If

            '---- Statut ----

            If Me.cboStatut.Text.Trim.Length = 0 Then
                MessageBox.Show("Veuillez indiquer le statut de l'élève", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.cboStatut.Focus()
                Return False
            End If

            '---- Nom utilisateur pour dossier ----

            If Me.txtNomUtilisateur.Text.Trim.Length = 0 Then
                MessageBox.Show("Veuillez indiquer le nom de l'utilisateur ayant créé le dossier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.txtNomUtilisateur.Focus()
                Return False
            End If

            '---- Prénom utilisateur pour dossier ----

            If Me.txtPrenomUtilisateur.Text.Trim.Length = 0 Then
                MessageBox.Show("Veuillez indiquer le prénom de l'utilisateur ayant créé le dossier", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.txtPrenomUtilisateur.Focus()
                Return False
            End If

        End If

        '----------------------------

        ' ****** Cas classique ******

        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo) = False Then

            '---- Revenu fiscal ----

            If IsDBNull(Me.txtRevenuFiscal.Value) = True AndAlso Me.txtNbEnfants.Value = 0 Then

                '*********** Controle si le barème est déjà vide ******

                If Me.cboBareme.Value Is Nothing OrElse Me.cboBareme.Text.Trim.Length = 0 Then
                    ' Early acceptance: empty revenue, count 0 and no tranche describe a blank
                    ' household, later saved with Nulls or, if every other field is blank too, as
                    ' a deletion.
                    Return True
                End If

            End If

            '---- Les deux champs revenu fiscal et son nombre d'enfants associés doivent être renseignés ----

            If Me.txtNbEnfants.Value = 0 Then
                ' With the revenue parameter on, a revenue of 15000 with count 0 stops here; in QF
                ' mode the count is already 1 from the revenue handler.
                MessageBox.Show("Veuillez indiquer un nombre d'enfants à charge", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.txtNbEnfants.Focus()
                Return False
            End If

        End If

        '----------------------------

        '---- Le revenu à 0 ne doit pas être saisi, par contre il est autorisé à être vide ----

        If IsDBNull(Me.txtRevenuFiscal.Value) = False AndAlso Me.txtRevenuFiscal.Value = 0 Then

            '---- Alerte si le revenu fiscal a 0 comme valeur ----

            If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.ValraZo) = True Then

                ' The wording follows the same revenue parameter that Load uses for the field's
                ' title.
                MessageBox.Show("Le " & CType(IIf(CType(Variables.ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur, Boolean) = True, "revenu fiscal", "quotient familial"), String) & " indiqué est de 0." & vbCrLf & _
                                "Cette valeur n'est pas autorisée.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.txtRevenuFiscal.Focus()
                Return False

            Else

                If MessageBox.Show("Le " & CType(IIf(CType(Variables.ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur, Boolean) = True, "revenu fiscal", "quotient familial"), String) & " indiqué est de 0." & vbCrLf & _
                                   "Etes-vous sûr de cette valeur ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                    Me.txtRevenuFiscal.Focus()
                    Return False
                End If

            End If

        End If

        '----------------------------

        Return True

    End Function

#End Region

#Region " Méthodes publiques "

    ''' <summary>
    ''' Returns True only after FinirTransaction; any exception raised inside the Try shows its
    ''' message, attempts a rollback and returns False, and the cursor is reset on both paths.
    ''' </summary>
    Private Function ModifierHoteInscription() As Boolean

        Dim bReturnValue As Boolean = False

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Sablier)

        Try

            ' Every statement below shares this transaction, which is ended by FinirTransaction or
            ' undone by AnnulerTransaction in the Catch.
            Data.CommencerTransaction(True)

            '---- Si tous les champs sont vides, suppression de l'inscription existante s'il y en a une ----

            If Me.cboDivision.Text.Trim.Length = 0 AndAlso _
               Me.cboQualite.Value = 0 AndAlso _
               IsDBNull(Me.txtRevenuFiscal.Value) = True AndAlso _
               Me.txtNbEnfants.Value = 0 AndAlso _
               Me.cboTypeJustQf.Text.Trim.Length = 0 AndAlso _
               Me.cboStatut.Text.Trim.Length = 0 AndAlso _
               Me.cboBareme.Value = "" Then

                Dim szSQL As String

                ' The all-blank test above must stay identical to the one IsSaisieValide accepts
                ' under ValraZo, or a blank form could be validated and then updated, or deleted
                ' without validation.
                szSQL = " DELETE FROM TSF_HoteInscription "
                szSQL += " WHERE Hote_Id = " & Me._Hote_Id
                szSQL &= "   AND AnneeSco_Id = " & Me.cboAnneeSco.Value

                If Variables.BDD.ExecuteDelete(szSQL, False) = False Then
                    Data.GererRetourErreur(Variables.BDD.ErrorMessage, False, True)
                End If

            Else
                '--------------------

                Dim szSQL As String
                Dim oInfosFoyer As Bareme.InfosFoyer
                Dim dsData As DataSet

                ' Read once so the update and the insert use the same converted values.
                oInfosFoyer = RecupChamps()

                dsData = New DataSet

                ' Looks for an existing registration for this host and year to choose between
                ' update and insert.
                szSQL = "  SELECT HoteInscription_Id "
                szSQL += " FROM TSF_HoteInscription "
                szSQL += " WHERE Hote_Id = " & Me._Hote_Id
                szSQL &= "   AND AnneeSco_Id = " & Me.cboAnneeSco.Value

                If Variables.BDD.ExecuteSelect(szSQL, "HoteInscription", dsData, False) = False Then
                    Data.GererRetourErreur(Variables.BDD.ErrorMessage, False, True)
                End If

                If dsData.Tables("HoteInscription").Rows.Count > 0 Then

                    szSQL = "  UPDATE TSF_HoteInscription SET "

                    ' Qualité 0 becomes Null; any other value is written as the combo's numeric
                    ' Value.
                    szSQL += "   Regime_Id = " & CType(IIf(Me.cboQualite.Value = 0, "Null", Me.cboQualite.Value), String)
                    szSQL += " , Division_Divcod = " & Conversion.Convert.ToTxtBDD(Me.cboDivision.Text)

                    szSQL += " , HoteInscription_Revenu_Fiscal = " & CType(IIf(oInfosFoyer.iRevenuFiscal = -1, "Null", oInfosFoyer.iRevenuFiscal), String)
                    ' The count is written as Null whenever the revenue is -1, whatever the field
                    ' shows, so a count without a revenue is never stored.
                    szSQL += " , HoteInscription_Nb_Enfants_Charge = " & CType(IIf(oInfosFoyer.iRevenuFiscal = -1, "Null", oInfosFoyer.iNbEnfantsCharge), String)
                    szSQL += " , HoteInscription_Infos_Foyer_Forcees = " & CType(oInfosFoyer.bInfosFoyerForcees, String)

                    szSQL += " , HoteInscription_TypeJustQf = " & CType(IIf(oInfosFoyer.sTypeJustQf Is Nothing OrElse oInfosFoyer.sTypeJustQf.Length = 0, "Null", Conversion.Convert.ToTxtBDD(oInfosFoyer.sTypeJustQf)), String)
                    szSQL += " , HoteInscription_Nom_Utilisateur = " & Conversion.Convert.ToTxtBDD(oInfosFoyer.sNomUtilisateur)
                    szSQL += " , HoteInscription_Prenom_Utilisateur = " & Conversion.Convert.ToTxtBDD(oInfosFoyer.sPrenomUtilisateur)
                    szSQL += " , HoteInscription_Statut = " & CType(IIf(oInfosFoyer.sStatut Is Nothing OrElse oInfosFoyer.sStatut.Length = 0, "Null", Conversion.Convert.ToTxtBDD(oInfosFoyer.sStatut)), String)

                    ' The tranche is taken from the combo's text, and blank text is written as
                    ' Null.
                    szSQL += " , HoteInscription_TrancheTarif = " & CType(IIf(Me.cboBareme.Text.Trim.Length = 0, "Null", Conversion.Convert.ToTxtBDD(Me.cboBareme.Text)), String)

                    ' Only the first matching row's Id is updated.
                    szSQL &= " WHERE HoteInscription_Id = " & dsData.Tables("HoteInscription").Rows(0).Item("HoteInscription_Id")

                    If Variables.BDD.ExecuteUpdate(szSQL, False) = False Then
                        Data.GererRetourErreur(Variables.BDD.ErrorMessage, False, True)
                    End If

                Else

                    szSQL = "  INSERT INTO TSF_HoteInscription ( HoteInscription_Id, Hote_Id, AnneeSco_Id, Regime_Id, Division_Divcod, "
                    szSQL += "                                   HoteInscription_Revenu_Fiscal, HoteInscription_Nb_Enfants_Charge, HoteInscription_Infos_Foyer_Forcees, "
                    szSQL += "                                   HoteInscription_TypeJustQf, HoteInscription_Nom_Utilisateur, HoteInscription_Prenom_Utilisateur, HoteInscription_Statut, HoteInscription_TrancheTarif) "
                    szSQL += " VALUES ("

                    szSQL += " NextId('TSF_HoteInscription'), "
                    szSQL += Me._Hote_Id & ", "
                    szSQL &= Me.cboAnneeSco.Value & ", "

                    szSQL += CType(IIf(Me.cboQualite.Value = 0, "Null", Me.cboQualite.Value), String) & ", "
                    szSQL += Conversion.Convert.ToTxtBDD(Me.cboDivision.Text) & ", "

                    ' Same Null rules as the update, so both paths store identical values for the
                    ' same input.
                    szSQL += CType(IIf(oInfosFoyer.iRevenuFiscal = -1, "Null", oInfosFoyer.iRevenuFiscal), String) & ", "
                    szSQL += CType(IIf(oInfosFoyer.iRevenuFiscal = -1, "Null", oInfosFoyer.iNbEnfantsCharge), String) & ", "
                    szSQL += oInfosFoyer.bInfosFoyerForcees & ", "

                    szSQL += CType(IIf(oInfosFoyer.sTypeJustQf Is Nothing OrElse oInfosFoyer.sTypeJustQf.Length = 0, "Null", Conversion.Convert.ToTxtBDD(oInfosFoyer.sTypeJustQf)), String) & ", "
                    szSQL += Conversion.Convert.ToTxtBDD(oInfosFoyer.sNomUtilisateur) & ", "
                    szSQL += Conversion.Convert.ToTxtBDD(oInfosFoyer.sPrenomUtilisateur) & ", "

                    szSQL += CType(IIf(oInfosFoyer.sStatut Is Nothing OrElse oInfosFoyer.sStatut.Length = 0, "Null", Conversion.Convert.ToTxtBDD(oInfosFoyer.sStatut)), String) & ", "

                    szSQL += CType(IIf(Me.cboBareme.Text.Trim.Length = 0, "Null", Conversion.Convert.ToTxtBDD(Me.cboBareme.Text)), String) & ") "

                    If Variables.BDD.ExecuteInsert(szSQL, False) = False Then
                        Data.GererRetourErreur(Variables.BDD.ErrorMessage, False, True)
                    End If

                End If

            End If

            '----------------------------

            Data.FinirTransaction(True)
            bReturnValue = True

        Catch ex As Exception
            ' The error is shown before the rollback; a rollback failure is reported separately
            ' and the method still returns False.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Try
                Data.AnnulerTransaction(False)
            Catch ex2 As Exception
                MessageBox.Show(ex2.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Try

        ' Reached after both success and failure, so the wait cursor never outlives the save.
        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

        Return bReturnValue

    End Function

#End Region

    ''' <summary>
    ''' Bundles the control values for the save, with -1 for an empty revenue and trimmed creator
    ''' names; the tranche and division are read separately by ModifierHoteInscription.
    ''' </summary>
    Private Function RecupChamps() As Bareme.InfosFoyer
        Dim iNb_Enfants As Integer
        Dim iRevenu As Integer = -1

        If IsDBNull(Me.txtRevenuFiscal.Value) Then
            iRevenu = -1
        Else
            iRevenu = Conversion.Convert.AmountToInteger(Me.txtRevenuFiscal.Value)
        End If

        iNb_Enfants = CType(Me.txtNbEnfants.Value, Integer)

        Return New Bareme.InfosFoyer With {.iRevenuFiscal = iRevenu, .iNbEnfantsCharge = iNb_Enfants, _
                                           .bInfosFoyerForcees = Me.chkInfosFoyerForcees.Checked, _
                                           .sTypeJustQf = CType(Me.cboTypeJustQf.Value, String), _
                                           .sStatut = CType(Me.cboStatut.Value, String), _
                                           .sNomUtilisateur = Me.txtNomUtilisateur.Text.Trim, _
                                           .sPrenomUtilisateur = Me.txtPrenomUtilisateur.Text.Trim}
    End Function

End Class
