' Validates the host entry form before it is saved and returns False at the first check that
' fails, after focusing that field and showing its error icon and tooltip. Required fields are
' checked first. The card numbers are then checked against other hosts, reserved cards and current
' replacement cards. Next come a duplicate-name check, the identity control's own validation and,
' for collectivities using RENMEMEX, warnings on regime and mode changes. Several checks only ask
' for confirmation, so the user can still accept the save.
Imports VELRELIA.Forms
Imports VELRELIA.Passe
Imports VELRELIA.PDA
Imports VELRELIA.Global
Imports VELRELIA.Global.Variables

Partial Public Class frmHote
    Inherits FormTS


    '--------------------------------------------------------------------------------

    '--------------------------------------------------------------------------------
    Private Function IsSaisieValideHote() As Boolean
        ' Clears icons and tooltips left by an earlier attempt, so only the field that fails now
        ' is flagged.
        ErrorProvider.Clear()
        ResetToolTipError()

        '-------------------------------------------------------------------
        '---------------------------- INFORMATIONS DE L'HOTE ---------------
        '-------------------------------------------------------------------

        '--- Nom ---
        If txtEleNom.Text.Trim().Equals(String.Empty) Then
            ' Each failing check follows the same pattern: focus the control, set the icon and
            ' message, mirror the message in a tooltip, then return. The order of the checks
            ' therefore decides which error the user sees first.
            txtEleNom.Focus()
            ErrorProvider.SetIconAlignment(txtEleNom, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtEleNom, "Le nom doit être renseigné")
            ToolTipError(ErrorProvider.GetError(txtEleNom), txtEleNom)

            Return False
        End If

        '--- Prénom ---
        If txtElePre.Text.Trim().Equals(String.Empty) Then
            txtElePre.Focus()
            ErrorProvider.SetIconAlignment(txtElePre, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(txtElePre, "Le prénom doit être renseigné")
            ToolTipError(ErrorProvider.GetError(txtElePre), txtElePre)

            Return False
        End If

        '--- Division/Service ---
        If (_Hote_EleCom <> TypeHote.Commensal) AndAlso ctrlHoteIdentite.CartePassChecked = False Then     ' Si c'est un élève ou professeur
            ' Division is required only for non-commensal hosts, and only when the identity
            ' control's pass-card option is unchecked.
            If (cboDivision.Text.Trim() = String.Empty) Then
                cboDivision.Focus()
                ErrorProvider.SetIconAlignment(cboDivision, ErrorIconAlignment.MiddleLeft)
                ErrorProvider.SetError(cboDivision, "La division doit être renseignée")
                ToolTipError(ErrorProvider.GetError(cboDivision), cboDivision)

                Return False
            End If
        End If

        '--- Qualite ---
        If (cboRegime.Text.Trim() = "") Then
            cboRegime.Focus()
            ErrorProvider.SetIconAlignment(cboRegime, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboRegime, "La qualité doit être renseignée")
            ToolTipError(ErrorProvider.GetError(cboRegime), cboRegime)

            Return False
        End If

        '--- Mode ---
        If (cboMode.Text.Trim() = "") Then
            cboMode.Focus()
            ErrorProvider.SetIconAlignment(cboMode, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboMode, "Le mode doit être renseigné")
            ToolTipError(ErrorProvider.GetError(cboMode), cboMode)

            Return False
        End If

        '--- Carte ---
        If (txtCarte.Text.Trim().Length = 0) Then
            ' An empty card is written back as "0", so the later parse reads 0 and the duplicate
            ' checks treat it as "no card".
            txtCarte.Text = "0"
        ElseIf CInt(txtCarte.Text) >= 65525 Then
            txtCarte.Focus()
            ErrorProvider.SetIconAlignment(txtCarte, ErrorIconAlignment.BottomLeft)
            ErrorProvider.SetError(txtCarte, "Vous ne pouvez pas attribuer de carte supérieure à " & 65524.ToString)
            ToolTipError(ErrorProvider.GetError(txtCarte), txtCarte)

            Return False
        End If


        '--- Carte 2 ---


        Dim ds As DataSet
        ' Starts at 0 and stays 0 if the text cannot be converted, because the Catch is empty.
        Dim card As Integer = 0
        Try
            card = CInt(txtCarte.Text.Trim())
        Catch
        End Try

        Dim requete As String

        ' The card block runs when the main card is non-zero and differs from the value stored in
        ' htOldValue, or when a second card is entered. An unchanged, non-zero main card is still
        ' checked whenever a second card is present, because the card filter depends only on card
        ' <> 0.
        If (CStr(card) <> htOldValue.Item("txtCarte") AndAlso card <> 0) Or ctrlHoteIdentite.txtCarte2.Text.Trim() <> "" Then

            Dim requetecard As String = ""
            Dim requetecard2 As String = ""

            ' NomPrenom builds a readable label with the establishment name for the messages
            ' below. Only non-deleted hosts are searched, in every establishment.
            requete = "  SELECT Hote_Id, (Hote_EleNom || ' ' || Hote_ElePre || ' dans l''établissement ''' || TSF_Etab.Etab_Nom || '''') AS NomPrenom, Hote_Carte, Hote_Carte2 "
            requete += " FROM TSF_Hote "
            requete += "   INNER JOIN TSF_Etab ON TSF_Etab.Etab_Id = TSF_Hote.Etab_Id "
            requete += " WHERE Hote_Supprime = False "
            ' Excludes the host being edited, so its own stored cards never count as a clash.
            requete += vbTab & "AND Hote_Id <> " & _Hote_Id

            ' Builds one parenthesised OR group from the two fragments. With card 5 and no second
            ' card, the fragment " AND (Hote_Carte = 5 OR Hote_Carte2 = …" is closed by ");"
            ' further down.
            If card <> 0 Then
                requetecard = " AND (Hote_Carte = " & card
                requetecard += "   OR Hote_Carte2 = " & Convert.ToTxtBDD(card)
            End If

            Dim Longeur As Long
            If ctrlHoteIdentite.txtCarte2.Text.Trim() <> "" Then
                If requetecard = "" Then
                    ' With no main card, the second-card fragment opens the group itself. When the
                    ' main card exists, it continues the open group with OR.
                    requetecard2 = " AND (Hote_Carte2 = " & Convert.ToTxtBDD(ctrlHoteIdentite.txtCarte2.Text)
                Else
                    requetecard2 = " OR Hote_Carte2 = " & Convert.ToTxtBDD(ctrlHoteIdentite.txtCarte2.Text)
                End If

                ' The second card is also compared with other hosts' main card, but only when its
                ' text parses as a number.
                If Long.TryParse(ctrlHoteIdentite.txtCarte2.Text, Longeur) Then
                    requetecard2 += " OR Hote_Carte = " & ctrlHoteIdentite.txtCarte2.Text
                End If

                ' These two lines close the group in both cases. A fragment that opened the group
                ' closes itself. When the main card opened the group, the second-card fragment
                ' adds the closing parenthesis.
                If requetecard2.Trim.StartsWith("AND") Then requetecard2 += ")"
                If requetecard <> "" Then requetecard2 += ")"
            End If

            requete += requetecard & requetecard2
            If requetecard <> "" Then
                If requetecard2 = "" Then requete += ");"
            End If

            ds = New DataSet
            If Not BDD.ExecuteSelect(requete, "Carte", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If ds.Tables(0).Rows.Count > 0 Then
                Dim message As String = ""
                ' For each matching host, cross matches (their main card equals this second card,
                ' or their second card equals this main card) are only collected as warnings.
                ' Same-field matches are blocking errors and return at once, before the collected
                ' warnings are shown.
                For Each item As DataRow In ds.Tables("Carte").Rows
                    If item("Hote_Carte").ToString().Trim() = ctrlHoteIdentite.txtCarte2.Text Then
                        message &= String.Format("Le champ Carte de {0} est identique au champ 2nd Carte de cette fiche ({1}).", item("NomPrenom"), ctrlHoteIdentite.txtCarte2.Text) & vbCrLf
                    End If
                    If item("Hote_Carte2").ToString().Trim() = CStr(card) Then
                        message &= String.Format("Le champ 2nd Carte de {0} est identique au champ Carte de cette fiche ({1}).", item("NomPrenom"), card) & vbCrLf
                    End If

                    ' Rows whose main card is 0 are ignored here, so hosts without a card never
                    ' block the save.
                    If item("Hote_Carte") <> 0 AndAlso item("Hote_Carte").ToString().Trim() = CStr(card) Then
                        txtCarte.Focus()
                        ErrorProvider.SetIconAlignment(txtCarte, ErrorIconAlignment.BottomLeft)
                        ErrorProvider.SetError(txtCarte, "Cette carte existe déjà (" & item("NomPrenom") & ")")
                        ToolTipError(ErrorProvider.GetError(txtCarte), txtCarte)

                        Return False
                    End If
                    If ctrlHoteIdentite.txtCarte2.Text.Trim() <> "" Then
                        If item("Hote_Carte2").ToString().Trim() = ctrlHoteIdentite.txtCarte2.Text.Trim() Then
                            ctrlHoteIdentite.txtCarte2.Focus()
                            ErrorProvider.SetIconAlignment(ctrlHoteIdentite.txtCarte2, ErrorIconAlignment.BottomLeft)
                            ErrorProvider.SetError(ctrlHoteIdentite.txtCarte2, "Cette 2nd carte existe déjà (" & item("NomPrenom") & ")")
                            ToolTipError(ErrorProvider.GetError(ctrlHoteIdentite.txtCarte2), ctrlHoteIdentite.txtCarte2)

                            Return False
                        End If
                    End If

                Next

                If message.Length > 0 Then
                    ' Any answer other than Yes cancels the save.
                    If MessageBox.Show(message & vbCrLf & "Voulez-vous enregistrer ces données ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then
                        Return False
                    End If
                End If

            End If



            ' A card number listed in ZZZ_CarteSpecial is refused. This check and the next both
            ' use the parsed main card, which is 0 when only a second card was entered.
            requete = "SELECT CarteSpecial_Id "
            requete &= "FROM ZZZ_CarteSpecial "
            requete &= "WHERE CarteSpecial_Carte = " & card & " "

            ds = New DataSet
            If Not BDD.ExecuteSelect(requete, "Carte", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If ds.Tables(0).Rows.Count > 0 Then
                txtCarte.Focus()
                ErrorProvider.SetIconAlignment(txtCarte, ErrorIconAlignment.BottomLeft)
                ErrorProvider.SetError(txtCarte, "Cette carte existe déjà (carte spéciale)")
                ToolTipError(ErrorProvider.GetError(txtCarte), txtCarte)

                Return False
            End If

            ' Refuses the card if a replacement card with the same number ends today or later.
            requete = "SELECT CarteRemplace_Id "
            requete &= "FROM TSF_CarteRemplace "
            requete &= "WHERE CarteRemplace_Carte = " & card & " "
            requete &= "  AND CarteRemplace_DateFin >= " & VELRELIA.Conversion.Convert.ToDateBDD(System.DateTime.Today)

            ds = New DataSet
            If Not BDD.ExecuteSelect(requete, "Carte", ds) Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            If ds.Tables(0).Rows.Count > 0 Then
                txtCarte.Focus()
                ErrorProvider.SetIconAlignment(txtCarte, ErrorIconAlignment.BottomLeft)
                ErrorProvider.SetError(txtCarte, "Cette carte existe déjà (carte de remplacement)")
                ToolTipError(ErrorProvider.GetError(txtCarte), txtCarte)

                Return False
            End If

            ' Same-value main and second cards on this form need a confirmation. The comparison
            ' uses the trimmed second-card text against the parsed number, so "5" and "5" match.
            If CStr(card) = ctrlHoteIdentite.txtCarte2.Text.Trim() Then
                If MessageBox.Show("Les données Carte et 2nd Carte sont identiques sur cette fiche." & vbCrLf & "Voulez-vous quand même enregistrer ces données ?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then
                    Return False
                End If
            End If

        End If


        '-------------------------------------------------------------------
        '------------------- Doublon Hote_EleNom + Hote_ElePre -------------
        '-------------------------------------------------------------------

        ds = New DataSet

        ' Compares the lowercased, trimmed surname and first name concatenated without a
        ' separator. For example, "Dupont " + "Jean" gives "dupontjean", which matches any other
        ' non-deleted host with the same result.
        requete = "SELECT lower(TRIM(Hote_EleNom) || TRIM(Hote_ElePre)) AS NomPrenom "
        requete &= " FROM TSF_Hote "
        requete &= " WHERE Hote_Id <> " & _Hote_Id
        requete &= " AND lower(TRIM(Hote_EleNom) || TRIM(Hote_ElePre)) = " & Convert.ToTxtBDD(txtEleNom.Text.Trim().ToLower() & txtElePre.Text.Trim().ToLower())
        requete &= " AND Hote_Supprime = False "

        If Not BDD.ExecuteSelect(requete, "Hote", ds) Then
            MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If ds.Tables(0).Rows.Count > 0 Then
            Dim Message As String = "Un hôte porte déjà ce Nom Prénom." & vbCrLf
            Message &= "Voulez-vous quand même continuer ?" & vbCrLf & vbCrLf
            Message &= "INFO:" & vbCrLf
            Message &= "Si vous validez la fiche, il vous est possible de retrouver" & vbCrLf
            Message &= "facilement les doublons dans le menu 'Fichier/Liste des doublons'."

            ' Only an explicit No aborts; Yes continues to the remaining checks.
            If MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then Return False
        End If

        '-------------------------------------------------------------------
        '----------------------------- RENMEMEX --------------------------------
        '-------------------------------------------------------------------
        If Not ctrlHoteIdentite.IsSaisieValideIdentite(ErrorProvider, cboEtab.Value) Then Return False

        ' RENMEMEX warnings apply only when the collectivity uses the RENMEMEX specificity, and only for
        ' non-commensal diners.
        If VELRELIA.Global.Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.RENMEMEX) Then
            ' Commensal hosts skip both RENMEMEX warnings.
            If Not (_Hote_EleCom = TypeHote.Commensal) Then     ' Si c'est un élève ou professeur
                ' Any exception raised while evaluating these warnings is swallowed by the empty
                ' Catch. Validation then goes on and returns True.
                Try
                    '--- Qualité perdant son lien avec RENMEMEX ---
                    If cboRegime.Text.Trim() <> htOldValue.Item("cboRegime") Then
                        ' Warns only when a previous regime existed, was linked to the region, and
                        ' the new regime is not. Setting a regime for the first time or moving
                        ' between two linked regimes raises no prompt.
                        If htOldValue.Item("cboRegime") <> Nothing AndAlso htOldValue.Item("cboRegime").Trim.Length > 0 Then  ' Si l'hôte possedait une qualité
                            ' The previous regime text stored in htOldValue is turned back into an
                            ' id through GetRegimeId before the link test.
                            If VELRELIA.Global.CollectiviteValraZo.IsRegimeEleveLieALaRegion(VELRELIA.Global.Data.GetRegimeId(htOldValue.Item("cboRegime"), True), False) Then  ' Si cette qualité était liée à RENMEMEX
                                If Not VELRELIA.Global.CollectiviteValraZo.IsRegimeEleveLieALaRegion(CInt(cboRegime.Value), False) Then		' Si ça ne l'est plus
                                    Dim Message As String = "Cet hôte va passer d'une qualité liée à RENMEMEX (" & htOldValue.Item("cboRegime") & ") à une qualité non liée à RENMEMEX (" & cboRegime.Text & ")." & vbCrLf
                                    Message &= "Cette manipulation est TRES FORTEMENT DECONSEILLEE par la Région (surtout dans le cas d'un hôte fonctionnant au mode Argent)." & vbCrLf & vbCrLf
                                    Message &= "Toutefois si vous décidez de continuer, il est conseillé de supprimer son éventuel dossier RENMEMEX puis de lui choisir son bon tarif." & vbCrLf
                                    Message &= "Voulez-vous continuer ?"
                                    ' The default button is No. Cancel and No both abort the save.
                                    If MessageBox.Show(Message, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return False
                                End If
                            End If
                        End If
                    End If

                    '--- Mode passant de non prestataire à prestataire avec une qualité concernée par RENMEMEX ---
                    If cboMode.Text.Trim <> htOldValue.Item("cboMode") Then		' Si l'hote a changé de mode
                        ' Requires a previous non-empty mode, a mode change and a regime linked to
                        ' the region. Only then is the new mode tested.
                        If htOldValue.Item("cboMode") <> Nothing AndAlso htOldValue.Item("cboMode").Trim.Length > 0 Then  ' Si l'hote avait un mode
                            If VELRELIA.Global.CollectiviteValraZo.IsRegimeEleveLieALaRegion(cboRegime.Value, False) Then   ' Si l'hote à une qualité liée à RENMEMEX
                                If cboMode.Value = VELRELIA.Global.Mode.Prestation Then		' Si ce mode est de type prestataire
                                    ' Asks for confirmation when the new mode is Mode.Prestation
                                    ' and the RENMEMEX application is not activated.
                                    If Not VELRELIA.Global.Variables.ListAppli.Item(VELRELIA.Global.Appli.DroitConstates).IsActivate() Then	' Si l'appli RENMEMEX n'est pas activée
                                        ' The prompt defaults to No, and anything but Yes aborts.
                                        ' When the DroitConstates application is active, no
                                        ' confirmation is asked.
                                        If MessageBox.Show("Cet hôte utilise une qualité liée à RENMEMEX (" & cboRegime.Text & ") à la prestation." & vbCrLf & "Vous êtes sur le point de le basculer en mode Forfait alors que le module Droits Constatés n'est pas activé dans votre installation LorbeVo." & vbCrLf & "Etes-vous sûr de vouloir le basculer en mode Forfait ?", Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return False
                                    End If
                                End If
                            End If
                        End If
                    End If
                Catch : End Try
            End If
        End If

        ' Reached only when every blocking check has passed and every confirmation shown was
        ' accepted.
        Return True
    End Function


End Class
