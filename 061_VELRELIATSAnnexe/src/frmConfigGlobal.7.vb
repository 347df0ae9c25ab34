' Checks the global configuration form and returns whether its entries can be accepted. The checks
' cover meal time windows, the need for at least one meal type and one mode, the start month of
' the school year against the stored periods, and modes being switched off.
' IsSaisieValideConfigGeneral runs the checks in a fixed order and stops at the first failure,
' moving focus to the control to correct. It calls IsNouveauMoisDebutAnneeScoValide, which reads
' the period table, and IsModeUtilise, which counts hosts per mode; both return False after
' showing the error if their query fails. Meals are checked in day order, so each enabled meal
' must start strictly after the previous enabled meal ends.
Imports VELRELIA.Affichage
Imports VELRELIA.Database
Imports VELRELIA.Graphisme
Imports VELRELIA.Passe
Imports VELRELIA.[Global].Variables

Partial Public Class frmConfigGlobal
    Inherits VELRELIA.Forms.PopupTS

#Region "Gestion des CheckBox"
#End Region

#Region "Déclaration des méthodes pour l'objet Configuration Generale"
    ''' <summary>
    ''' Returns True only when every rule holds; the first failing rule returns False. For each
    ''' unchecked meal, its two time boxes are emptied as a side effect, even if a later rule then
    ''' fails.
    ''' </summary>
    Private Function IsSaisieValideConfigGeneral() As Boolean
        ' Holds the end time of the last enabled meal checked so far. It stays empty until one
        ' enabled meal passes, so IsDate is False and the chaining check is skipped for the first
        ' enabled meal, whichever it is.
        Dim strHeureFin As String = ""

        'PRISE DU PETIT DEJEUNER
        If chkConfig_Pdj_Use.Checked Then
            'INTERDICTION DU VIDE SUR LA PRISE DU PETIT DEJEUNER
            If Not IsDate(txtConfig_Pdj_Debut.Text) Then
                ' An empty or unparsable time only moves focus, with no message; IsDate accepts
                ' whatever the current culture can parse as a date or time.
                txtConfig_Pdj_Debut.Focus()
                Return False
            End If
            If Not IsDate(txtConfig_Pdj_Fin.Text) Then
                txtConfig_Pdj_Fin.Focus()
                Return False
            End If

            'INTERDICTION hdebut>hfin
            If CDate(txtConfig_Pdj_Debut.Text) >= CDate(txtConfig_Pdj_Fin.Text) Then
                ' The test is >=, so equal times are rejected too, e.g. start 07:00 and end 07:00.
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeureDebutSupF"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtConfig_Pdj_Fin.SelectAll()
                txtConfig_Pdj_Fin.Focus()
                Return False
            End If

            'HORAIRE PAR DEFAUT INFERIEUR
            If CDate(txtConfig_Pdj_Debut.Text) < #5:00:00 AM# Then
                ' Breakfast must lie within 05:00 to 09:59. The [DEBUT] and [FIN] placeholders are
                ' filled with both bounds as short-time strings in the current culture, e.g. a
                ' 04:45 start is refused with the full range shown.
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeureHorsPlage").Replace("[DEBUT]", #5:00:00 AM#.ToShortTimeString).Replace("[FIN]", #9:59:00 AM#.ToShortTimeString), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtConfig_Pdj_Debut.SelectAll()
                txtConfig_Pdj_Debut.Focus()
                Return False
            End If

            'HORAIRE PAR DEFAUT SUPERIEUR
            If CDate(txtConfig_Pdj_Fin.Text) > #9:59:00 AM# Then
                ' Only the end is tested against the upper bound, because the start is already
                ' known to be earlier than the end.
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeureHorsPlage").Replace("[DEBUT]", #5:00:00 AM#.ToShortTimeString).Replace("[FIN]", #9:59:00 AM#.ToShortTimeString), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtConfig_Pdj_Fin.SelectAll()
                txtConfig_Pdj_Fin.Focus()
                Return False
            End If

            ' The breakfast end becomes the reference for the next enabled meal's chaining check.
            strHeureFin = txtConfig_Pdj_Fin.Text
        Else
            txtConfig_Pdj_Debut.Text = String.Empty
            txtConfig_Pdj_Fin.Text = String.Empty
        End If

        'PRISE DU COLLATION
        If chkConfig_Coll_Use.Checked Then
            'INTERDICTION DU VIDE SUR LA PRISE DU COLLATION
            If Not IsDate(txtConfig_Coll_Debut.Text) Then
                txtConfig_Coll_Debut.Focus()
                Return False
            End If
            If Not IsDate(txtConfig_Coll_Fin.Text) Then
                txtConfig_Coll_Fin.Focus()
                Return False
            End If

            'INTERDICTION hdebut>hfin
            If CDate(txtConfig_Coll_Debut.Text) >= CDate(txtConfig_Coll_Fin.Text) Then
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeureDebutSupF"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtConfig_Coll_Fin.SelectAll()
                txtConfig_Coll_Fin.Focus()
                Return False
            End If

            'HORAIRE PAR DEFAUT INFERIEUR
            If CDate(txtConfig_Coll_Debut.Text) < #9:00:00 AM# Then
                ' The snack window is 09:00 to 10:59, which overlaps the breakfast window up to
                ' 09:59, so the chaining check below is what keeps the two meals apart.
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeureHorsPlage").Replace("[DEBUT]", #9:00:00 AM#.ToShortTimeString).Replace("[FIN]", #10:59:00 AM#.ToShortTimeString), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtConfig_Coll_Debut.SelectAll()
                txtConfig_Coll_Debut.Focus()
                Return False
            End If

            'HORAIRE PAR DEFAUT SUPERIEUR
            If CDate(txtConfig_Coll_Fin.Text) > #10:59:00 AM# Then
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeureHorsPlage").Replace("[DEBUT]", #9:00:00 AM#.ToShortTimeString).Replace("[FIN]", #10:59:00 AM#.ToShortTimeString), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtConfig_Coll_Fin.SelectAll()
                txtConfig_Coll_Fin.Focus()
                Return False
            End If

            'INTERDITION hfinprécedent>hdebut
            If IsDate(strHeureFin) Then
                ' The previous end must be strictly before this start, e.g. breakfast ending 09:30
                ' with the snack starting 09:30 is refused with the MsgBoxHeure message.
                If CDate(strHeureFin) >= CDate(txtConfig_Coll_Debut.Text) Then
                    MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeure"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtConfig_Coll_Debut.SelectAll()
                    txtConfig_Coll_Debut.Focus()
                    Return False
                End If
            End If

            strHeureFin = txtConfig_Coll_Fin.Text
        Else
            txtConfig_Coll_Debut.Text = String.Empty
            txtConfig_Coll_Fin.Text = String.Empty
        End If

        'PRISE DU DEJEUNER
        If chkConfig_Dej_Use.Checked Then
            'INTERDICTION DU VIDE SUR LA PRISE DU DEJEUNER
            If Not IsDate(txtConfig_Dej_Debut.Text) Then
                txtConfig_Dej_Debut.Focus()
                Return False
            End If
            If Not IsDate(txtConfig_Dej_Fin.Text) Then
                txtConfig_Dej_Fin.Focus()
                Return False
            End If

            'INTERDICTION hdebut>hfin
            If CDate(txtConfig_Dej_Debut.Text) >= CDate(txtConfig_Dej_Fin.Text) Then
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeureDebutSupF"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtConfig_Dej_Fin.SelectAll()
                txtConfig_Dej_Fin.Focus()
                Return False
            End If

            'HORAIRE PAR DEFAUT INFERIEUR
            If CDate(txtConfig_Dej_Debut.Text) < #10:00:00 AM# Then
                ' The lunch window is 10:00 to 15:59, and the chaining check below still applies
                ' against whichever earlier meal is enabled.
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeureHorsPlage").Replace("[DEBUT]", #10:00:00 AM#.ToShortTimeString).Replace("[FIN]", #3:59:00 PM#.ToShortTimeString), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtConfig_Dej_Debut.SelectAll()
                txtConfig_Dej_Debut.Focus()
                Return False
            End If

            'HORAIRE PAR DEFAUT SUPERIEUR
            If CDate(txtConfig_Dej_Fin.Text) > #3:59:00 PM# Then
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeureHorsPlage").Replace("[DEBUT]", #10:00:00 AM#.ToShortTimeString).Replace("[FIN]", #3:59:00 PM#.ToShortTimeString), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtConfig_Dej_Fin.SelectAll()
                txtConfig_Dej_Fin.Focus()
                Return False
            End If

            'INTERDITION hfinprécedent>hdebut
            If IsDate(strHeureFin) Then
                If CDate(strHeureFin) >= CDate(txtConfig_Dej_Debut.Text) Then
                    MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeure"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtConfig_Dej_Debut.SelectAll()
                    txtConfig_Dej_Debut.Focus()
                    Return False
                End If
            End If

            strHeureFin = txtConfig_Dej_Fin.Text
        Else
            txtConfig_Dej_Debut.Text = String.Empty
            txtConfig_Dej_Fin.Text = String.Empty
        End If

        'PRISE DU GOUTER
        If chkConfig_Gout_Use.Checked Then
            'INTERDICTION DU VIDE SUR LA PRISE DU GOUTER
            If Not IsDate(txtConfig_Gout_Debut.Text) Then
                txtConfig_Gout_Debut.Focus()
                Return False
            End If
            If Not IsDate(txtConfig_Gout_Fin.Text) Then
                txtConfig_Gout_Fin.Focus()
                Return False
            End If

            'INTERDICTION hdebut>hfin
            If CDate(txtConfig_Gout_Debut.Text) >= CDate(txtConfig_Gout_Fin.Text) Then
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeureDebutSupF"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtConfig_Gout_Fin.SelectAll()
                txtConfig_Gout_Fin.Focus()
                Return False
            End If

            'HORAIRE PAR DEFAUT INFERIEUR
            If CDate(txtConfig_Gout_Debut.Text) < #3:00:00 PM# Then
                ' The afternoon snack window is 15:00 to 17:59.
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeureHorsPlage").Replace("[DEBUT]", #3:00:00 PM#.ToShortTimeString).Replace("[FIN]", #5:59:00 PM#.ToShortTimeString), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtConfig_Gout_Debut.SelectAll()
                txtConfig_Gout_Debut.Focus()
                Return False
            End If

            'HORAIRE PAR DEFAUT SUPERIEUR
            If CDate(txtConfig_Gout_Fin.Text) > #5:59:00 PM# Then
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeureHorsPlage").Replace("[DEBUT]", #3:00:00 PM#.ToShortTimeString).Replace("[FIN]", #5:59:00 PM#.ToShortTimeString), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtConfig_Gout_Fin.SelectAll()
                txtConfig_Gout_Fin.Focus()
                Return False
            End If

            'INTERDITION hfinprécedent>hdebut
            If IsDate(strHeureFin) Then
                If CDate(strHeureFin) >= CDate(txtConfig_Gout_Debut.Text) Then
                    MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeure"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtConfig_Gout_Debut.SelectAll()
                    txtConfig_Gout_Debut.Focus()
                    Return False
                End If
            End If

            strHeureFin = txtConfig_Gout_Fin.Text
        Else
            txtConfig_Gout_Debut.Text = String.Empty
            txtConfig_Gout_Fin.Text = String.Empty
        End If

        'PRISE DU DÎNER
        If chkConfig_Din_Use.Checked Then
            'INTERDICTION DU VIDE SUR LA PRISE DU DÎNER
            If Not IsDate(txtConfig_Din_Debut.Text) Then
                txtConfig_Din_Debut.Focus()
                Return False
            End If
            If Not IsDate(txtConfig_Din_Fin.Text) Then
                txtConfig_Din_Fin.Focus()
                Return False
            End If

            'INTERDICTION hdebut>hfin
            If CDate(txtConfig_Din_Debut.Text) >= CDate(txtConfig_Din_Fin.Text) Then
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeureDebutSupF"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtConfig_Din_Fin.SelectAll()
                txtConfig_Din_Fin.Focus()
                Return False
            End If

            'HORAIRE PAR DEFAUT INFERIEUR
            If CDate(txtConfig_Din_Debut.Text) < #5:00:00 PM# Then
                ' The dinner window is 17:00 to 22:59; dinner is the last meal in the chain.
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeureHorsPlage").Replace("[DEBUT]", #5:00:00 PM#.ToShortTimeString).Replace("[FIN]", #10:59:00 PM#.ToShortTimeString), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtConfig_Din_Debut.SelectAll()
                txtConfig_Din_Debut.Focus()
                Return False
            End If

            'HORAIRE PAR DEFAUT SUPERIEUR
            If CDate(txtConfig_Din_Fin.Text) > #10:59:00 PM# Then
                MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeureHorsPlage").Replace("[DEBUT]", #5:00:00 PM#.ToShortTimeString).Replace("[FIN]", #10:59:00 PM#.ToShortTimeString), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtConfig_Din_Fin.SelectAll()
                txtConfig_Din_Fin.Focus()
                Return False
            End If

            'INTERDITION hfinprécedent>hdebut
            If IsDate(strHeureFin) Then
                If CDate(strHeureFin) >= CDate(txtConfig_Din_Debut.Text) Then
                    MessageBox.Show(rmMessage.GetString(Name & ".MsgBoxHeure"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtConfig_Din_Debut.SelectAll()
                    txtConfig_Din_Debut.Focus()
                    Return False
                End If
            End If

            strHeureFin = txtConfig_Din_Fin.Text
        Else
            txtConfig_Din_Debut.Text = String.Empty
            txtConfig_Din_Fin.Text = String.Empty
        End If

        'AU MOINS UN TYPE DE REPAS 
        If Not chkConfig_Pdj_Use.Checked AndAlso Not chkConfig_Coll_Use.Checked AndAlso Not chkConfig_Dej_Use.Checked AndAlso Not chkConfig_Gout_Use.Checked AndAlso Not chkConfig_Din_Use.Checked Then
            ' Runs after the per-meal blocks, so when all five meals are unchecked, all ten time
            ' boxes have already been emptied before this message appears.
            MessageBox.Show("Au moins type de repas doit être utilisé.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        'AU MOINS UN MODE
        If Not chkUseArgent.Checked AndAlso Not chkUseForfait.Checked AndAlso Not chkUseForfaitModule.Checked Then
            ' At least one of the three mode checkboxes must stay ticked; the checkbox is not
            ' focused.
            MessageBox.Show("Au moins 1 mode doit être utilisé.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' The combo value is used as a month number in New Date, so it is expected in 1 to 12.
        ' This failure is flagged with the ErrorProvider icon on the left of the combo instead of
        ' a message box.
        If Not IsNouveauMoisDebutAnneeScoValide(CInt(cboMoisDebutAnneeSco.Value)) Then
            cboMoisDebutAnneeSco.Focus()
            ErrorProvider.SetIconAlignment(cboMoisDebutAnneeSco, ErrorIconAlignment.MiddleLeft)
            ErrorProvider.SetError(cboMoisDebutAnneeSco, "Le mois de début d'année scolaire saisi est en conflit avec les périodes" & vbNewLine & _
                                                         "déjà existantes par année scolaire dans les Droits Constatés.")
            Return False
        End If


        If IsPcServeurModifie() Then
            Dim strMessage As String = "La modification du PC 'serveur' nécessite l'aide du service technique." & vbNewLine
            strMessage &= "Veuillez nous contacter au 01.23.45.67.89."
            MessageBox.Show(strMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Changing the server PC always shows the warning. Validation then continues only if
            ' Hyper.IsHyperOk returns True.
            If Not Hyper.IsHyperOk() Then Return False
        End If

        ' Because of OrElse, IsModeUtilise is not run when IsUsageUtilise already fails, so at
        ' most one of their messages appears.
        If Not IsUsageUtilise() OrElse Not IsModeUtilise() Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Returns False if the chosen month would put a school-year boundary strictly inside an
    ''' existing school year. Example: a year spanning 2023-09-01 to 2024-08-31 with month 1 gives a
    ''' new end of 2024-01-01, which falls inside and is refused. Month 9 gives 2023-09-01, equal to
    ''' the start and not greater, and 2024-09-01, after the end, so it is accepted.
    ''' </summary>
    Private Function IsNouveauMoisDebutAnneeScoValide(ByVal iMonth As Integer) As Boolean
        Try
            Dim oDS As New DataSet
            ' Each result row is one AnneeSco_Id, spanning the earliest start to the latest end of
            ' its periods.
            Dim strSQL As String = "  SELECT MIN(Periode_Debut) AS Debut, MAX(Periode_Fin) AS Fin "
            strSQL &= " FROM TSC_Periode "
            strSQL &= " GROUP BY AnneeSco_Id "
            strSQL &= " ORDER BY MIN(Periode_Debut) "

            ' A query failure counts as invalid, so the caller stops without checking the other
            ' rules.
            If BDD.ExecuteSelect(strSQL, "Periodes", oDS) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' With no stored periods the loop does nothing and the month is accepted.
            For Each oRow As DataRow In oDS.Tables("Periodes").Rows
                'INTERDICTION si idem mois et année
                Dim dtNewDebutAnneeSco As Date = New Date(CDate(oRow("Debut")).Year, iMonth, 1)
                Dim dtNewFinAnneeSco As Date = New Date(CDate(oRow("Debut")).Year + 1, iMonth, 1)
                ' The start test is strict, so a boundary exactly on an existing start is allowed.
                ' The end test uses <=, so a boundary on the last day counts as a conflict.
                If dtNewDebutAnneeSco > oRow("Debut") AndAlso dtNewDebutAnneeSco <= oRow("Fin") Then
                    Return False
                ElseIf dtNewFinAnneeSco > oRow("Debut") AndAlso dtNewFinAnneeSco <= oRow("Fin") Then
                    Return False
                End If
            Next

            Return True

        Catch ex As Exception
            ' Any exception is shown to the user, and control falls through to the final Return
            ' False.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Returns False when a mode being switched off is still carried by active hosts. Only
    ''' checkboxes in grpMode for which MemoCheckBox(name) is True and that are now unchecked are
    ''' collected, using their Tag as the mode value.
    ''' </summary>
    Private Function IsModeUtilise() As Boolean
        Dim strHote As String = ""
        Dim strMode As String = ""
        Dim lModeDesactive As New List(Of String)
        Dim lModeHote As New List(Of String)

        Dim odslist As DataSet = Nothing

        ' Turns the Hote_Mode values found into display names for the message, using the Mode
        ' resource set.
        Dim rmMode As New Resources.ResourceManager("VELRELIA.Ressources.Mode", GetType(Ressources.Ressources).Assembly)

        For Each oControl As Control In grpMode.Controls
            If TypeOf oControl Is CheckBox Then
                If MemoCheckBox(oControl.Name) Then
                    If Not CType(oControl, CheckBox).Checked Then
                        lModeDesactive.Add(oControl.Tag)
                    End If
                End If
            End If
        Next

        ' When no mode is being switched off, no query runs and the result is True.
        If lModeDesactive.Count > 0 Then

            ' The Tag values are joined with commas straight into the IN list, so each Tag must be
            ' a valid SQL literal for Hote_Mode. The filters count only hosts that are not
            ' deleted, hidden or blocked.
            strMode = " SELECT Count(Hote_Mode), Hote_Mode"
            strMode &= " FROM TSF_Hote "
            strMode &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
            strMode &= " WHERE Hote_Mode IN ( " & String.Join(",", lModeDesactive.ToArray) & ") "
            strMode &= " AND Hote_Supprime = False "
            strMode &= " AND Hote_Cache = False "
            strMode &= " AND Hote_Fiche_Bloque = False "
            ' Stagiaire hosts are left out of the count unless the UseStagiaire parameter is true.
            If Not CBool(ListParametre.Item("UseStagiaire").Parametre_Valeur) Then
                strMode &= " AND Hote_Elecom <> " & CInt(enumElecom.Stagiaire) & " "
            End If
            ' The LEFT JOIN keeps hosts without a division, and those hosts count. Hosts with a
            ' division count only if that division is not marked as outgoing.
            strMode &= " AND ((TSF_Hote.Division_Id IS NOT Null "
            strMode &= "	AND TSF_Division.Division_Sortante = False) "
            strMode &= "	OR TSF_Hote.Division_Id IS Null) "
            strMode &= " GROUP BY Hote_Mode"

            If BDD.ExecuteSelect(strMode, "hote", odslist) = False Then
                MessageBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            ' Thanks to GROUP BY, a row exists only for a mode with at least one matching host.
            ' The Contains check compares the value's string form with the collected Tags.
            For Each oRow As DataRow In odslist.Tables(0).Rows

                If lModeDesactive.Contains(oRow("Hote_Mode").ToString) Then
                    If strHote.Length > 0 Then
                        strHote &= ", "
                    End If
                    strHote &= rmMode.GetString(oRow("Hote_Mode"))
                    lModeHote.Add(oRow("Hote_Mode"))
                End If
            Next

            If strHote.Length > 0 Then
                ' The plural or singular wording is chosen from the number of blocked modes, e.g.
                ' two modes found gives the "Les modes" form.
                If lModeHote.Count > 1 Then
                    strHote = "Les modes " & strHote & vbNewLine
                    strHote &= "ne peuvent pas être désactivés car ils sont utilisés sur des fiches hôtes." & vbNewLine
                Else
                    strHote = "Le mode " & strHote & " ne peut pas être désactivé" & vbNewLine
                    strHote &= "car il est utilisé sur des fiches hôtes." & vbNewLine
                End If
                ' The message points to the statistics menu so the user can find the hosts
                ' concerned before switching the mode off.
                strHote &= vbNewLine & "Vous pouvez retrouver les personnes concernées dans le menu Fichier / Statistiques et ventilation"
                MessageBox.Show(strHote, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If


        Return True
    End Function

#End Region

End Class
