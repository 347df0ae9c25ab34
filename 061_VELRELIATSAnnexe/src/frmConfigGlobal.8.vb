' Reads the shared configuration into this popup's controls and writes edited values back to the
' database. General options are saved one at a time by SetParam into ZZZ_Parametre while an
' explicitly opened connection is held. InitGlobalData then reloads the in-memory data, so later
' reads of ListParametre see the new values. Meal times and flags go into ZZZ_Config as one UPDATE
' batch, which can also move the server flag in ZZZ_Pc. IsUsageUtilise blocks disabling meal types
' already present in passage history, and the SMTP tab has its own validate, save and load steps,
' with ModeControlMessagerie keeping the login fields in step with their checkbox.
Imports VELRELIA.Global
Imports VELRELIA.Affichage
Imports VELRELIA.Conversion
Imports System.Resources
Imports Infragistics.Win
Partial Public Class frmConfigGlobal
    Inherits VELRELIA.Forms.PopupTS

#Region " Méthodes Privées "

#Region " Déclaration "
    ''' <summary>
    ''' Vérifie si les types de repas qui vont être désactivés sont utilisés.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function IsUsageUtilise() As Boolean

        Dim sStr As String = ""
        Dim sSql As String = ""
        Dim lstZZZUsage As New List(Of String)
        Dim lstUsage As New List(Of String)
        Dim ds As DataSet = Nothing
        ' Rm turns each usage code found in the journal into its display name for the warning
        ' message.
        Dim Rm As New ResourceManager("VELRELIA.Ressources.Usage", GetType(VELRELIA.Ressources.Ressources).Assembly)

        ' RECUPERATION DES TYPES DE REPAS QUI VONT ETRE DESACTIVES
        For Each ctr As Control In grpRepas.Controls
            ' Only check editors inside grpRepas are examined; each one's Tag holds the usage code
            ' that is matched against Journal_Usage.
            If TypeOf ctr Is UltraWinEditors.UltraCheckEditor Then
                ' A type counts as being disabled when its MemoCheckBox entry is True but its box
                ' is now unticked; boxes that were already off or are still ticked are ignored.
                If MemoCheckBox.Item(ctr.Name) AndAlso Not CType(ctr, UltraWinEditors.UltraCheckEditor).Checked Then
                    ' Tags are later joined with commas and inserted unquoted into the IN list, so
                    ' each must be a literal the SQL accepts as it stands.
                    lstZZZUsage.Add(ctr.Tag)
                End If
            End If
        Next
        ' VERIFICATION SI LES TYPES DE REPAS SONT UTILISES
        If lstZZZUsage.Count > 0 Then
            ' Counts journal rows per usage code, keeping only Passage and Autre_Conso acts of
            ' hosts that are not deleted, hidden or blocked.
            sSql = " SELECT Count( Journal_Usage ) As NbUsage, Journal_Usage "
            sSql &= " FROM TSC_Journal "
            sSql &= "   INNER JOIN TSF_Hote ON TSC_Journal.Hote_Id = TSF_Hote.Hote_Id"
            sSql &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
            sSql &= " WHERE Journal_Usage IN ( " & Join(lstZZZUsage.ToArray, ",") & ") "
            sSql &= " AND Journal_Acte IN (" & enumActes.Passage & ", " & enumActes.Autre_Conso & ")"
            sSql &= " AND Hote_Supprime = False "
            sSql &= " AND Hote_Cache = False "
            sSql &= " AND Hote_Fiche_Bloque = False "
            ' When the UseStagiaire parameter is off, rows of hosts whose Elecom is Stagiaire are
            ' left out of the count.
            If Not ListParametre.Item("UseStagiaire").Parametre_Valeur Then
                sSql &= " AND Hote_Elecom <> " & enumElecom.Stagiaire & " "
            End If
            ' The LEFT JOIN leaves division columns null for hosts without a division; those hosts
            ' are kept, while hosts with a division are kept only if it is not outgoing.
            sSql &= " AND ((TSF_Hote.Division_Id IS NOT Null "
            sSql &= "	AND TSF_Division.Division_Sortante = False) "
            sSql &= "	OR TSF_Hote.Division_Id IS Null) "
            sSql &= " GROUP BY Journal_Usage"

            ' A failed query also returns False, so the caller treats a database error the same as
            ' a type found in use.
            If Not BDD.ExecuteSelect(sSql, "journal", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' IL EXISTE DES REPAS UTILISES POUR LES DESACTIVES
            For Each row As DataRow In ds.Tables(0).Rows
                ' NOUS VERIFIONS SI LES TYPES DE REPAS UTILISES SONT DESACTIVES
                If lstZZZUsage.Contains(row.Item("Journal_Usage").ToString) Then
                    ' Builds a comma-separated list of display names; for codes A and B the text
                    ' becomes "nameA, nameB".
                    If sStr.Length > 0 Then sStr &= ", "
                    sStr &= Rm.GetString(row.Item("Journal_Usage"))
                    lstUsage.Add(row.Item("Journal_Usage"))
                End If
            Next
            ' MESSAGE POUVANT APPARAITRE 
            If sStr.Length > 0 Then
                ' The wording is chosen by count: two or more used types give the plural sentence,
                ' exactly one gives the singular one.
                If lstUsage.Count > 1 Then
                    sStr = "Les types de repas " & sStr & vbCrLf
                    sStr &= "ne peuvent pas être désactivés car ils sont utilisés dans les historiques de passage."
                Else
                    sStr = "Le repas " & sStr & " ne peut pas être désactivé" & vbCrLf
                    sStr &= "car il est utilisé dans les historiques de passage."
                End If
                MessageBox.Show(sStr, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        End If
        ' True when nothing is being disabled or when none of the disabled types appears in the
        ' history.
        Return True
    End Function

    ''' <summary>
    ''' Enregistrer la config
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateConfig()

        ' Shows the loading cursor for the duration of the save; it is reset at the end whatever
        ' the outcome.
        Cursor.Current = Curseur(Curseurs.Chargement)

        ' The connection is opened here because SetParam writes only while BDD.IsOpen; without
        ' this step every SetParam call below would do nothing.
        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Boolean Checked values are passed to SetParam's String parameter, so they are stored
            ' as their text form, True or False.
            SetParam("UseForfait", Me.chkUseForfait.Checked)
            SetParam("UseArgent", Me.chkUseArgent.Checked)
            SetParam("UseForfaitModule", Me.chkUseForfaitModule.Checked)
            SetParam("UseStagiaire", Me.chkUseStagiaire.Checked)
            SetParam("UseQuota", Me.chkUseQuota.Checked)
            SetParam("UseMajoration", Me.chkUseMajoration.Checked)
            SetParam("UseCantineGeree", Me.chkUseCantineGeree.Checked)
            SetParam("UsePlanning", Me.chkUsePlanning.Checked)
            SetParam("UsePlageHoraire", Me.chkUsePlageHoraire.Checked)
            SetParam("UseCorrespondant", Me.chkUseCorrespondant.Checked)
            SetParam("UseCarteJetable", Me.chkUseCarteJetable.Checked)
            SetParam("UseAccesPeage", Me.chkUseAccesPeage.Checked)
            SetParam("UseBiometrie", Me.chkUseBiometrie.Checked)
            SetParam("UseMessagerieInterne", Me.chkUseMessagerieInterne.Checked)
            SetParam("UseRevenuFiscalAuLieuDeQF", Me.chkUseRevenuFiscalAuLieuDeQF.Checked)

            SetParam("ConfigAccesCommun", Me.chkConfigAccesCommun.checked)
            SetParam("ConfigCafetCommun", Me.chkConfigCafetCommun.checked)
            SetParam("ConfigCJCommun", Me.chkConfigCJCommun.checked)
            SetParam("ConfigEtabCommun", Me.chkConfigEtabCommun.checked)
            SetParam("ConfigReservCommun", Me.chkConfigReservCommun.checked)
            SetParam("ConfigSelfCommun", Me.chkConfigSelfCommun.checked)
            SetParam("ConfigNumBeFqeCommun", Me.chkConfigNumBeFqeCommun.checked)

            SetParam("MoisDebutAnneeSco", Me.cboMoisDebutAnneeSco.Value)

            ' Reloads global data while the connection is still open, so ListParametre reflects
            ' the values just written.
            GlobalInit.InitGlobalData("TS", True)
            If Not BDD.Close() Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End If

        Cursor.Current = Curseur(Curseurs.Aucun)
        ' The edit button returns to consultation mode even when the connection could not be
        ' opened and nothing was saved.
        Me.BoutonModifier.ModeEdit = Global.VELRELIA.ControlsLook.ModeEdit.Consultation
    End Sub

    ''' <summary>
    ''' Enregistrer la config
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateConfigGeneral()

        ' Unlike UpdateConfig, this method neither opens nor closes the connection itself.
        Cursor.Current = Curseur(Curseurs.Chargement)

        ' MISE A JOUR (UPDATE) DE LA TABLE DE CONFIGURATION 'ZZZ_Config'
        Dim sSql As String = "UPDATE ZZZ_Config "
        ' The UPDATE has no WHERE clause, so it sets these columns on every row of ZZZ_Config.
        sSql &= "SET "
        sSql &= "	Config_Monnaie = " & Convert.ToTxtBDD(cboConfig_Monnaie.Text) & ", "
        ' Booleans are concatenated as True or False text, while times go through ToTimeBDD and
        ' text through ToTxtBDD.
        sSql &= "	Config_Caution_use = " & chkConfig_Caution_Use.Checked & ", "
        sSql &= "	Config_PcRef_time = " & Convert.ToTxtBDD(txtConfig_PCRef_Time.Text) & ", "
        sSql &= "	Config_Prioritaire_Use = " & chkConfig_Prioritaire_Use.Checked & ", "
        sSql &= "	Config_Pdj_Use = " & chkConfig_Pdj_Use.Checked & ", "
        sSql &= "	Config_Pdj_Debut = " & Convert.ToTimeBDD(txtConfig_Pdj_Debut.Text) & ", "
        sSql &= "	Config_Pdj_Fin = " & Convert.ToTimeBDD(txtConfig_Pdj_Fin.Text) & ", "
        sSql &= "	Config_Coll_Use = " & chkConfig_Coll_Use.Checked & ", "
        sSql &= "	Config_Coll_Debut = " & Convert.ToTimeBDD(txtConfig_Coll_Debut.Text) & ", "
        sSql &= "	Config_Coll_Fin = " & Convert.ToTimeBDD(txtConfig_Coll_Fin.Text) & ", "
        sSql &= "	Config_Dej_Use = " & chkConfig_Dej_Use.Checked & ", "
        sSql &= "	Config_Dej_Debut = " & Convert.ToTimeBDD(txtConfig_Dej_Debut.Text) & ", "
        sSql &= "	Config_Dej_Fin = " & Convert.ToTimeBDD(txtConfig_Dej_Fin.Text) & ", "
        sSql &= "	Config_Gout_Use = " & chkConfig_Gout_Use.Checked & ", "
        sSql &= "	Config_Gout_Debut = " & Convert.ToTimeBDD(txtConfig_Gout_Debut.Text) & ", "
        sSql &= "	Config_Gout_Fin = " & Convert.ToTimeBDD(txtConfig_Gout_Fin.Text) & ", "
        sSql &= "	Config_Din_Use = " & chkConfig_Din_Use.Checked & ", "
        sSql &= "	Config_Din_Debut = " & Convert.ToTimeBDD(txtConfig_Din_Debut.Text) & ", "
        sSql &= "	Config_Din_Fin = " & Convert.ToTimeBDD(txtConfig_Din_Fin.Text) & ", "
        sSql &= "	Config_Extra_Use = " & chkConfig_Extra_Use.Checked & ", "
        sSql &= "	Config_NormeSepa_IBANBIC = " & chkConfig_NormeSepa_IBANBIC.Checked & " "
        ' DECRIRE LE NOUVEAU PC SERVEUR SI ELLE A ETE MODIFIEE
        If IsPcServeurModifie() Then
            ' The server flag is first cleared on every PC, then set on the chosen one; if the
            ' combo is blank, no PC remains flagged as server.
            sSql &= " ; UPDATE ZZZ_Pc Set Pc_Serveur = False;"
            If cboPcServeur.Text.Trim.Length > 0 Then
                ' GetNomPc strips the TEAMBOX wrapper shown in the combo, so the name matches the
                ' stored Pc_Nom.
                sSql &= "UPDATE ZZZ_Pc Set Pc_Serveur = True WHERE Pc_Nom = " & Convert.ToTxtBDD(GetNomPc()) & ";"
            End If
        End If

        ' The config update and any ZZZ_Pc statements are sent together in a single ExecuteUpdate
        ' call, separated by semicolons.
        If Not BDD.ExecuteUpdate(sSql) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Cursor.Current = Curseur(Curseurs.Aucun)
    End Sub

    ''' <summary>
    ''' Sélectionner la config
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetConfigGeneral()

        Me.chkConfig_Caution_Use.Checked = Variables.ConfigGeneral.Config_Caution_Use
        Me.txtConfig_PCRef_Time.Text = Variables.ConfigGeneral.Config_PcRef_Time
        Me.cboConfig_Monnaie.Text = Variables.ConfigGeneral.Config_Monnaie
        Me.chkConfig_Prioritaire_Use.Checked = Variables.ConfigGeneral.Config_Prioritaire_Use
        Me.chkConfig_Pdj_Use.Checked = Variables.ConfigGeneral.Config_Pdj_Use
        Me.chkConfig_Coll_Use.Checked = Variables.ConfigGeneral.Config_Coll_Use
        Me.chkConfig_Dej_Use.Checked = Variables.ConfigGeneral.Config_Dej_Use
        Me.chkConfig_Gout_Use.Checked = Variables.ConfigGeneral.Config_Gout_Use
        Me.chkConfig_Din_Use.Checked = Variables.ConfigGeneral.Config_Din_Use
        Me.chkConfig_Extra_Use.Checked = Variables.ConfigGeneral.Config_Extra_Use
        Me.chkConfig_NormeSepa_IBANBIC.Checked = Variables.ConfigGeneral.Config_NormeSepa_IBANBIC

        ' IIf evaluates both branches; a time box is filled only when its meal is enabled and is
        ' left empty otherwise.
        Me.txtConfig_Pdj_Debut.Text = IIf(Me.chkConfig_Pdj_Use.Checked, Variables.ConfigGeneral.Config_Pdj_Debut, String.Empty)
        Me.txtConfig_Pdj_Fin.Text = IIf(Me.chkConfig_Pdj_Use.Checked, Variables.ConfigGeneral.Config_Pdj_Fin, String.Empty)
        Me.txtConfig_Coll_Debut.Text = IIf(Me.chkConfig_Coll_Use.Checked, Variables.ConfigGeneral.Config_Coll_Debut, String.Empty)
        Me.txtConfig_Coll_Fin.Text = IIf(Me.chkConfig_Coll_Use.Checked, Variables.ConfigGeneral.Config_Coll_Fin, String.Empty)
        Me.txtConfig_Dej_Debut.Text = IIf(Me.chkConfig_Dej_Use.Checked, Variables.ConfigGeneral.Config_Dej_Debut, String.Empty)
        Me.txtConfig_Dej_Fin.Text = IIf(Me.chkConfig_Dej_Use.Checked, Variables.ConfigGeneral.Config_Dej_Fin, String.Empty)
        Me.txtConfig_Gout_Debut.Text = IIf(Me.chkConfig_Gout_Use.Checked, Variables.ConfigGeneral.Config_Gout_Debut, String.Empty)
        Me.txtConfig_Gout_Fin.Text = IIf(Me.chkConfig_Gout_Use.Checked, Variables.ConfigGeneral.Config_Gout_Fin, String.Empty)
        Me.txtConfig_Din_Debut.Text = IIf(Me.chkConfig_Din_Use.Checked, Variables.ConfigGeneral.Config_Din_Debut, String.Empty)
        Me.txtConfig_Din_Fin.Text = IIf(Me.chkConfig_Din_Use.Checked, Variables.ConfigGeneral.Config_Din_Fin, String.Empty)

        ' Dans le cas d'un seul établissement, on ne perme pas d'utiliser les semestres
        Me.grpConfigCommun.Visible = (ListEtabConfig.Count > 1)
        Me.lblConfigSemaine.Visible = (ConfigGeneral.Config_Nb_Semaine > 1)

        ' CHARGEMENT DES PC :
        If BDD.IsConnectable Then
            ' Box PCs are displayed as TEAMBOX followed by their name in brackets, built in SQL
            ' with the || operator; GetNomPc reverses this.
            Dim sSql As Object = "SELECT CASE WHEN Pc_Box=TRUE THEN '" & TEAMBOX & "('|| Pc_Nom ||')'"
            sSql &= "               ELSE Pc_Nom"
            sSql &= "          END AS Pc_Nom,"
            sSql &= "   Pc_Serveur FROM ZZZ_Pc"
            ' Each combo item's data value is the Pc_Serveur flag and its display text is the
            ' formatted name.
            VELRELIA.Global.Controls.RempliCombo(sSql, cboPcServeur, "Pc_Serveur", "Pc_Nom")
            ' The first item whose flag is True becomes the displayed text, so the current server
            ' PC is preselected.
            For Each enr As Infragistics.Win.ValueListItem In cboPcServeur.Items
                If enr.DataValue Then
                    cboPcServeur.Text = enr.DisplayText
                    Exit For
                End If
            Next
            ' AJOUT D'UN PC VIDE MIS A LA FIN
            If cboPcServeur.Items.Count > 0 Then
                ' An empty item is appended at the end so the user can pick no server; Value is
                ' then set to True, the data value carried by flagged entries.
                cboPcServeur.Items.Add(Nothing, Nothing)
                cboPcServeur.Value = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Updates the ZZZ_Parametre row named sNomParam, with both name and value quoted by ToTxtBDD;
    ''' nothing is written when the connection is not open, and an unknown name simply matches no
    ''' row.
    ''' </summary>
    Private Sub SetParam(ByVal sNomParam As String, ByVal sValeurParam As String)

        Dim sSql As String = String.Empty

        If BDD.IsOpen Then

            sSql = "UPDATE ZZZ_Parametre"
            sSql &= " SET "
            sSql &= " Parametre_Valeur = " & Convert.ToTxtBDD(sValeurParam)
            sSql &= " WHERE Parametre_Nom = " & Convert.ToTxtBDD(sNomParam)

            If Not BDD.ExecuteUpdate(sSql) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' On error the message is shown and the method returns; callers keep going with
                ' the next parameter regardless.
                Exit Sub
            End If

        End If
    End Sub

    Private Function GetNomPc() As String
        Dim PcName As String = Me.cboPcServeur.Text.Trim
        If PcName.Length > TEAMBOX.Length AndAlso PcName.StartsWith(TEAMBOX) Then
            ' With TEAMBOX of length n and text TEAMBOX & "(Abc)" of length n+5, Substring(n+1, 3)
            ' gives "Abc", lowered to "abc"; plain names keep their original case.
            PcName = PcName.ToLower.Substring(TEAMBOX.Length + 1, PcName.Length - TEAMBOX.Length - 2)
        End If
        Return PcName
    End Function

    ''' <summary>
    ''' Compares the combo choice with the PC currently flagged in the database; only the first
    ''' flagged row is examined.
    ''' </summary>
    Private Function IsPcServeurModifie() As Boolean
        Dim ds As New DataSet
        ' Recherche du PC serveur en base
        If BDD.ExecuteSelect("SELECT Pc_Nom FROM ZZZ_Pc WHERE Pc_Serveur = True ", "PcServeur", ds) Then
            If ds.Tables(0).Rows.Count > 0 Then
                ' With a stored server, any difference in name counts as a change, including
                ' switching to the blank item.
                Return Not GetNomPc.Equals(ds.Tables(0).Rows(0).Item("Pc_Nom"))
            Else
                ' With no stored server, choosing any non-blank name counts as a change.
                Return GetNomPc.Length > 0
            End If
        End If
        ' A failed query returns False, so ZZZ_Pc is left untouched by UpdateConfigGeneral.
        Return False
    End Function
#End Region

#Region "Onglet messagerie - Config SMTP"

    ''' <summary>
    ''' Checks the fields in a fixed order; the first failure is thrown, caught below and shown as
    ''' an error, so only one message appears at a time.
    ''' </summary>
    Private Function IsSaisieValideMessagerie() As Boolean
        Try
            If Me.txtSmtpServeur.Text.Trim.Length = 0 Then
                Throw New Exception("Le serveur SMTP doit être renseigné.")
            ElseIf Me.txtSmtpPort.Text.Trim.Length = 0 Then
                Throw New Exception("Le port du serveur SMTP doit être renseigné.")
            ElseIf Me.txtAttachmentDirectory.Text.Trim.Length = 0 Then
                Throw New Exception("Le répertoire d'archivage des pièces jointes doit être renseigné.")
            ElseIf Me.chkSmtpLoginRequis.Checked Then
                If Me.txtSmtpLogin.Text.Trim.Length = 0 Then
                    Throw New Exception("L'identifiant doit être renseigné si une authentification est requise.")
                ElseIf Me.txtSmtpPwd.Text.Trim.Length = 0 Then
                    Throw New Exception("Le mot de passe doit être renseigné si une authentification est requise.")
                End If
            Else
                ' As a side effect, when no login is required the login, password and both
                ' security options are cleared, so UpdateSMTP saves them blank.
                Me.txtSmtpLogin.Clear()
                Me.txtSmtpPwd.Clear()
                Me.chkSmtpPwdSecure.Checked = False
                Me.chkSmtpFullSSL.Checked = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Enregistrer la config SMTP
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateSMTP()

        Cursor.Current = Curseur(Curseurs.Chargement)

        If Not BDD.Open Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            SetParam("SmtpServeur", Me.txtSmtpServeur.Text)
            SetParam("SmtpPort", Me.txtSmtpPort.Text)
            SetParam("SmtpLoginRequis", Me.chkSmtpLoginRequis.Checked)
            SetParam("SmtpLogin", Me.txtSmtpLogin.Text)
            ' The password is stored encrypted; SelectSMTP decrypts it when the tab is loaded.
            SetParam("SmtpPwd", Convert.CrypteDecrypte.EncryptedData(Me.txtSmtpPwd.Text))
            SetParam("SmtpPwdSecure", Me.chkSmtpPwdSecure.Checked)
            SetParam("SmtpFullSSL", Me.chkSmtpFullSSL.Checked)
            SetParam("MailAttachmentDirectory", Me.txtAttachmentDirectory.Text)

            ' Outgoing mail fields are packed as a bit mask: Mail1 adds 1, Mail2 adds 2 and
            ' Mail2_Bis adds 4, so selecting Mail1 and Mail2_Bis stores 5.
            Dim iSum As Integer = 0

            If Me.lstMailSelect.Items.Count > 0 Then
                For Each it As Item In Me.lstMailSelect.Items
                    If it.Code = "HoteInfos_Mail1" Then iSum += 1
                    If it.Code = "HoteInfos_Mail2" Then iSum += 2
                    If it.Code = "HoteInfos_Mail2_Bis" Then iSum += 4
                Next
            End If

            ' An empty selection stores 0.
            SetParam("MailSortant", iSum.ToString)

            ' Reloads global data before closing, so ListParametre holds the new SMTP values for
            ' the next SelectSMTP.
            GlobalInit.InitGlobalData("TS", True)

            If Not BDD.Close Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' The field appearance is refreshed only when the connection closed without error.
                ModeControlMessagerie()
            End If
        End If

        Cursor.Current = Curseur(Curseurs.Aucun)
        Me.BoutonModifier.ModeEdit = Global.VELRELIA.ControlsLook.ModeEdit.Consultation
    End Sub

    ''' <summary>
    ''' Sélectionner la config SMTP
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SelectSMTP()
        ' Fills the tab from ListParametre, the in-memory copy that InitGlobalData reloads after
        ' each save.
        Me.txtSmtpServeur.Text = ListParametre.Item("SmtpServeur").Parametre_Valeur
        Me.txtSmtpPort.Text = ListParametre.Item("SmtpPort").Parametre_Valeur
        Me.chkSmtpLoginRequis.Checked = CBool(ListParametre.Item("SmtpLoginRequis").Parametre_Valeur)
        Me.txtSmtpLogin.Text = ListParametre.Item("SmtpLogin").Parametre_Valeur
        Me.txtSmtpPwd.Text = ListParametre.Item("SmtpPwd").Parametre_Valeur
        Me.txtSmtpPwd.Text = Convert.CrypteDecrypte.DecryptedData(Me.txtSmtpPwd.Text)
        Me.chkSmtpPwdSecure.Checked = CBool(ListParametre.Item("SmtpPwdSecure").Parametre_Valeur)
        Me.chkSmtpFullSSL.Checked = CBool(ListParametre.Item("SmtpFullSSL").Parametre_Valeur)
        ' The attachment directory is overwritten only when the parameter exists and is non-blank;
        ' otherwise the text box keeps its current content.
        If ListParametre.ContainsKey("MailAttachmentDirectory") AndAlso ListParametre.Item("MailAttachmentDirectory").Parametre_Valeur.Trim <> "" Then
            Me.txtAttachmentDirectory.Text = ListParametre.Item("MailAttachmentDirectory").Parametre_Valeur
        End If
        ' Appearance is set after the checkbox is loaded, because ModeControlMessagerie reads its
        ' state.
        ModeControlMessagerie()
        ChargeSelectionMail()
    End Sub

    Private Sub ModeControlMessagerie()
        ' Configuration de l'apparence des champs de saisie en en fonction de la valeur de la case à cocher
        If Me.chkSmtpLoginRequis.Checked Then
            ' When login is required, the login fields keep a normal window background even while
            ' disabled, so their values stay readable.
            Me.txtSmtpLogin.Appearance.BackColor = SystemColors.Window
            Me.txtSmtpLogin.Appearance.BackColorDisabled = SystemColors.Window
            Me.txtSmtpLogin.Appearance.ForeColorDisabled = SystemColors.WindowText
            Me.txtSmtpPwd.Appearance.BackColor = SystemColors.Window
            Me.txtSmtpPwd.Appearance.BackColorDisabled = SystemColors.Window
            Me.txtSmtpPwd.Appearance.ForeColorDisabled = SystemColors.WindowText
        Else
            Me.txtSmtpLogin.ResetAppearance()
            Me.txtSmtpPwd.ResetAppearance()
        End If
        ' The login group is usable only when the login-required box is ticked.
        Me.grpMailLogin.Enabled = Me.chkSmtpLoginRequis.Checked
    End Sub
#End Region

#End Region

End Class
