' Builds the data and runs the actions behind several tabs of the variable-subsidy form: a
' solidarity-reversal report with a per-bracket recap, a reset tab that counts or deletes host aid
' links, and checks run before computing aid attribution. Each routine builds an SQL string from
' the form's combos and filters, always restricts it to the establishments listed by
' Autorisation.GetListEtab, and runs it through Variables.BDD. A failure shows the database error
' and is signalled by Nothing, False or -1. The reset tab expects SupprAide to run in simulation
' mode first, because the delete reports the counts that the simulation left in the labels.
Imports Infragistics.Win
Imports TSEtiquette.INB_ETQ
Imports VELRELIA.Conversion
Imports VELRELIA.Affichage
Imports VELRELIA.Config
Imports VELRELIA.[Global]
Imports VELRELIA.Validation
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient

Partial Public Class frmSubventionVar
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Returns the report rows for the selected establishment and period, plus a second table named
    ''' RecapParTranche. The total is written to dMontantTotal only after the query succeeds, so on
    ''' failure the caller's value is left unchanged and Nothing is returned.
    ''' </summary>
    Private Function EditionReversementSolidaire(ByRef dMontantTotal As Double) As DataSet

        Dim dsQuery As New DataSet

        Dim sReq As String
        Dim sReqSC As String
        Dim iSubventionVar As Integer = CInt(cboSubventionVarEdition.Value)

        ' This subquery lists the flat rates of the same establishment and period that have a
        ' positive daily solidarity amount, so the two aggregate subqueries below only total those
        ' flat rates.
        sReqSC = "SELECT Forfait_Id FROM ELRETRA_Forfait WHERE Etab_Id = " & cboEtabEdition.Value & " AND " & "Periode_Id = " & cboPeriodeEdition.Value & " AND Forfait_Mnt_1j_Reversement_Solidaire > 0"
        sReq = "  SELECT F.Forfait_Id, F.Categorie_Id, Regime_Lib, COALESCE(Bareme_Lib, 'Indéterminé') AS Bareme_Lib,"
        ' Amounts are stored in hundredths and divided by 100.0 here, so a stored 350 is reported
        ' as 3.5.
        sReq += "        Forfait_Mnt_1jRO::float8 / 100.0 AS Tarif, "
        ' Totals and days are net of RO: the RO aggregates are subtracted from the flat-rate
        ' aggregates. COALESCE to 0 keeps a row with figures even when a flat rate has no matching
        ' sub-claims or RO.
        sReq += "        (COALESCE(TotauxForfait.TotalForfait, 0) - COALESCE(TotauxRO.TotalRO, 0))::float8 AS TotalForfait,"
        sReq += "        (COALESCE(TotauxForfait.NbJoursForfait, 0) - COALESCE(TotauxRO.NbJoursRO, 0))::float8 AS NbJours,"
        sReq += "        Forfait_Mnt_1j_Reversement_Solidaire::float8 / 100.0 AS MontantReversementSolidaire,"
        ' Example: with 20 flat-rate days, 4 RO days and a stored amount of 150, this gives (20 -
        ' 4) * 1.5 = 24.
        sReq += "        ((COALESCE(TotauxForfait.NbJoursForfait, 0) - COALESCE(TotauxRO.NbJoursRO, 0))::float8)* (Forfait_Mnt_1j_Reversement_Solidaire::float8 / 100.0)::float8 AS TotalReversementSolidaire"

        sReq += " FROM ELRETRA_Forfait AS F"
        sReq += "   INNER JOIN TSF_Regime ON TSF_Regime.Regime_Id = F.Regime_Id"
        sReq += "   LEFT JOIN ELRETRA_BaremePeriode ON (ELRETRA_BaremePeriode.Bareme_Id = F.Bareme_Id AND ELRETRA_BaremePeriode.Periode_Id = F.Periode_Id)"
        sReq += "   LEFT JOIN TSC_Bareme ON TSC_Bareme.Bareme_Id = ELRETRA_BaremePeriode.Bareme_Id"
        ' Each sub-claim's share is prorated by days. Example: a flat rate of 50000 for 100 days,
        ' with a 10-day sub-claim, gives 50000 * 10 / 100 / 100 = 50.0.
        sReq += "   LEFT JOIN (SELECT Forfait_Id, SUM(SousCreance_Nb_Jour::float8) AS NbJoursForfait, SUM((Forfait_Mnt_Forfait * SousCreance_Nb_Jour)::float8 / Forfait_Nb_Jour::float8)::float8 / 100.0 AS TotalForfait "
        sReq += "              FROM ELRETRA_SousCreance "
        sReq += "                INNER JOIN ELRETRA_Forfait USING (Forfait_Id) "
        ' A sub-claim row is kept only if its own day count equals its group's total and its
        ' constat equals the group's highest. Null constats are replaced by a fixed value so the
        ' tuple comparison can match them, since NULL never compares equal. Groups whose days sum
        ' to zero or less are dropped.
        sReq += "              WHERE (Creance_Id, SousCreance_Num, COALESCE(SousCreance_Constat,9999), SousCreance_Nb_Jour) IN"
        sReq += "                ("
        sReq += "                  SELECT Creance_Id, SousCreance_Num, MAX(COALESCE(SousCreance_Constat,9999)), SUM(SousCreance_Nb_Jour)"
        sReq += "                  FROM ELRETRA_SousCreance"
        sReq += "                  GROUP BY Creance_Id, SousCreance_Num"
        sReq += "                  HAVING SUM(SousCreance_Nb_Jour) > 0"
        sReq += "                )"
        sReq += "                AND Forfait_Id IN (" & sReqSC & ") "
        sReq += "              GROUP BY Forfait_Id) AS TotauxForfait ON TotauxForfait.Forfait_Id = F.Forfait_Id"
        ' Applies the same row filter to the sub-claims linked to RO entries. Only RO entries with
        ' a positive amount are counted, and their amount is converted from hundredths.
        sReq += "   LEFT JOIN (SELECT Forfait_Id, SUM(RO_Jour) AS NbJoursRO, SUM(RO_Mnt_RO)::float8 / 100.0 AS TotalRO"
        sReq += "              FROM ELRETRA_RO "
        sReq += "                INNER JOIN ELRETRA_SousCreance USING (SousCreance_Id) "
        sReq += "              WHERE (Creance_Id, SousCreance_Num, COALESCE(SousCreance_Constat,9999), SousCreance_Nb_Jour) IN"
        sReq += "                ("
        sReq += "                  SELECT Creance_Id, SousCreance_Num, MAX(COALESCE(SousCreance_Constat,9999)), SUM(SousCreance_Nb_Jour)"
        sReq += "                  FROM ELRETRA_SousCreance"
        sReq += "                  GROUP BY Creance_Id, SousCreance_Num"
        sReq += "                  HAVING SUM(SousCreance_Nb_Jour) > 0"
        sReq += "                )"
        sReq += "                AND Forfait_Id IN (" & sReqSC & ") "
        sReq += "              AND RO_Mnt_Ro > 0"
        sReq += "              GROUP BY Forfait_Id) AS TotauxRO ON TotauxRO.Forfait_Id = F.Forfait_Id"

        sReq += " WHERE Forfait_Mnt_1j_Reversement_Solidaire <> 0"
        sReq += "   AND F.Etab_Id = " & cboEtabEdition.Value
        sReq += "   AND F.Periode_Id = " & cboPeriodeEdition.Value
        ' For establishments with the RPA specificity, flat rates whose net day count is zero are
        ' also left out of the report.
        If Collectivite.IsEtabConcerne(CInt(cboEtabEdition.Value), CollectiviteSpecificite.RPA) Then sReq += "   AND COALESCE(TotauxForfait.NbJoursForfait, 0) - COALESCE(TotauxRO.NbJoursRO, 0) <> 0"
        sReq += "   AND F.Etab_Id In (" & Autorisation.GetListEtab & ") "
        sReq += " ORDER BY F.Categorie_Id, Regime_Lib, ELRETRA_BaremePeriode.bareme_plafond_1_enfant, F.Bareme_Id"

        ' On failure, the error is shown and Nothing is returned before dMontantTotal is reset.
        If Variables.BDD.ExecuteSelect(sReq, "ReversementSolidaire", dsQuery) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        dMontantTotal = 0
        For Each drw As DataRow In dsQuery.Tables("ReversementSolidaire").Rows
            ' The total is the sum of the TotalReversementSolidaire column over every returned
            ' row. The Object value is added to the Double through late-bound conversion.
            dMontantTotal += drw("TotalReversementSolidaire")
        Next

        ' The recap uses the same period and establishment, and the SubventionVar combo value as
        ' the subsidy id.
        dsQuery.Tables.Add(GetTableRecapParTranche(CInt(cboPeriodeEdition.Value), CInt(cboEtabEdition.Value), iSubventionVar))

        Return dsQuery

    End Function

    ''' <summary>
    ''' Counts claims per bracket and aid amount for a period and establishment. Claims whose scale
    ''' has no bracket data fall into one group, with a fixed plafond and a default label.
    ''' </summary>
    Private Function GetTableRecapParTranche(ByVal Periode_Id As Integer, ByVal Etab_Id As Integer, ByVal Subvention_Id As Integer, Optional ByVal filterWhereValue As String = "") As DataTable

        Dim dsRecap As New DataSet
        Dim sSQL As String
        Dim sBaremeLibParDefaut As String = "Ind."
        ' The default label for claims without a scale depends on whether the establishment has
        ' the RPA specificity.
        If Collectivite.IsEtabConcerne(Etab_Id, CollectiviteSpecificite.RPA) Then sBaremeLibParDefaut = "TRANCHE_J"

        sSQL = "  SELECT COALESCE(TableBareme.Bareme_Plafond_1_Enfant, 999999900) AS Bareme_Plafond_1_Enfant, COALESCE(TableBareme.Bareme_Lib, " & Conversion.Convert.ToTxtBDD(sBaremeLibParDefaut) & ") AS Bareme_Lib, MontantAide, COUNT(ELRETRA_Creance.Creance_Id) AS NbEleves"
        sSQL += " FROM ELRETRA_Creance"
        ' For establishments without RPA, only claims whose sub-claims in the period total more
        ' than zero days are counted. RPA establishments count every claim.
        If Collectivite.IsEtabConcerne(Etab_Id, CollectiviteSpecificite.RPA) = False Then
            sSQL += "   INNER JOIN ("
            sSQL += "     SELECT C.Creance_Id"
            sSQL += "     FROM ELRETRA_Creance C"
            sSQL += "       INNER JOIN ELRETRA_SousCreance SSC ON C.Creance_Id = SSC.Creance_Id"
            sSQL += "     WHERE C.Periode_Id = " & Periode_Id
            sSQL += "     GROUP BY C.Creance_Id"
            sSQL += "     HAVING SUM(SSC.SousCreance_Nb_Jour) > 0"
            sSQL += "   ) AS CreanceAvecForfait ON CreanceAvecForfait.Creance_Id = ELRETRA_Creance.Creance_Id"
        End If
        sSQL += "   INNER JOIN TSF_Hote ON ELRETRA_Creance.Hote_Id = TSF_Hote.Hote_Id"
        sSQL += "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        sSQL += "   LEFT JOIN ("
        ' The period-specific plafond overrides the scale's own plafond. MIN collapses several
        ' tranche amounts for the same scale into one row per scale.
        sSQL += "     SELECT B.Bareme_Id, B.Bareme_Lib, COALESCE(BP.Bareme_Plafond_1_Enfant, B.Bareme_Plafond_1_Enfant) AS Bareme_Plafond_1_Enfant, MIN(SubventionVarTranche_Mnt) AS MontantAide"
        sSQL += "     FROM TSC_Bareme B"
        sSQL += "       LEFT JOIN ELRETRA_BaremePeriode BP ON (BP.Bareme_Id = B.Bareme_Id AND BP.Periode_Id = " & Periode_Id & ")"
        ' The nested select maps the given Subvention_Id to its SubventionVar_Id, so only tranches
        ' of that variable aid are joined.
        sSQL += "       LEFT JOIN ELRETRA_SubventionVarTranche SVT ON (SVT.Bareme_Id = B.Bareme_Id AND SVT.Periode_Id = " & Periode_Id & " AND SVT.SubventionVar_Id = " & "(SELECT SubventionVar_Id FROM ELRETRA_Subvention WHERE Subvention_Id = " & Subvention_Id & "))"
        sSQL += "     GROUP BY B.Bareme_Id, B.Bareme_Lib, COALESCE(BP.Bareme_Plafond_1_Enfant, B.Bareme_Plafond_1_Enfant)"
        sSQL += "   ) AS TableBareme ON TableBareme.Bareme_Id = ELRETRA_Creance.Bareme_Id"
        sSQL += " WHERE ELRETRA_Creance.Periode_Id = " & Periode_Id
        sSQL += "   AND TSF_Hote.Etab_Id = " & Etab_Id
        ' filterWhereValue is appended verbatim, so it must start with AND. An empty or blank
        ' value adds nothing, which is the case when EditionReversementSolidaire calls this.
        If filterWhereValue.Trim.Length > 0 Then sSQL += filterWhereValue & " "
        sSQL += "   AND TSF_Hote.Etab_Id In (" & Autorisation.GetListEtab & ") "
        ' The GROUP BY repeats the COALESCE expressions so that all claims without a scale form a
        ' single group. NbEleves is the claim count for each group.
        sSQL += " GROUP BY COALESCE(TableBareme.Bareme_Plafond_1_Enfant, 999999900), COALESCE(TableBareme.Bareme_Lib, " & Conversion.Convert.ToTxtBDD(sBaremeLibParDefaut) & "), MontantAide"
        sSQL += " ORDER BY Bareme_Plafond_1_Enfant, Bareme_Lib "

        If Variables.BDD.ExecuteSelect(sSQL, "RecapParTranche", dsRecap) = False Then
            MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        ' The table is copied because a DataTable can belong to only one DataSet, and the caller
        ' adds the result to its own DataSet.
        Return dsRecap.Tables("RecapParTranche").Copy()

    End Function

#Region "Onglet 3 : Remise à zéro"

    ''' <summary>
    ''' The counters are set to "0" so that a delete run without a prior simulation reports zero in
    ''' its confirmation message.
    ''' </summary>
    Private Sub ChargeTabPageRaz()

        cmdExecuterRaz.Enabled = Autorisation.TypeAcces(Droit._FNI143_Param_SUBVENTION_VARIABLE_RAZ) = TypeAcces.Ecriture
        filtreRaz.Fichier = Variables.FilterDir & "\" & CStr(24)
        grdSourceAideRaz.Charger(ControlsLook.TS_SelectGrid.TypeGrille.AideSource, True)
        lblNbAidesRaz.Text = "0"
        lblNbHotesRaz.Text = "0"

    End Sub

    ''' <summary>
    ''' When Simulation is True, it counts the matching aid links into the two labels. When False,
    ''' it deletes them and reports the label values from the last simulation. Returns True only
    ''' when the query succeeds.
    ''' </summary>
    Private Function SupprAide(ByVal Simulation As Boolean) As Boolean

        Dim sReq As String
        Dim sWhereHote As String = ""
        Dim sWhereAide As String = ""

        SupprAide = False

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Attente)

        ' The host filter is used only when checked. Its WhereValue follows "WHERE True", so it
        ' must start with AND.
        If filtreRaz.Checked Then sWhereHote = filtreRaz.WhereValue
        ' Valeur is placed inside IN(...), so it must be a list of source ids. The scale-only
        ' checkbox counts only while it is visible.
        If grdSourceAideRaz.Valeur.Trim.Length > 0 Then
            If chkRazUniquementAideBareme.Visible AndAlso chkRazUniquementAideBareme.Checked Then
                sWhereAide += " AND Aide_Id IN (SELECT Aide_Id FROM Aid_Aide WHERE Bareme_Id IS NOT NULL AND Source_Id IN (" & grdSourceAideRaz.Valeur & ")) "
            Else
                sWhereAide += " AND Aide_Id IN (SELECT Aide_Id FROM Aid_Aide WHERE Source_Id IN (" & grdSourceAideRaz.Valeur & ")) "
            End If
        Else
            If chkRazUniquementAideBareme.Visible AndAlso chkRazUniquementAideBareme.Checked Then
                sWhereAide += " AND Aide_Id IN (SELECT Aide_Id FROM Aid_Aide WHERE Bareme_Id IS NOT NULL) "
            End If
        End If

        ' sWhereAide is added to the outer DELETE, so its Aide_Id refers to the AID_HoteAide rows
        ' being removed.
        If Simulation = False Then
            sReq = "  DELETE FROM AID_HoteAide "
            sReq += " WHERE Hote_Id IN "
            sReq += " ( SELECT Hote_Id "
            sReq += "   FROM TSF_Hote "
            sReq += "   WHERE True "
            sReq += sWhereHote
            sReq += "     AND Etab_Id IN (" & Autorisation.GetListEtab & ") "
            sReq += " ) "
            sReq += sWhereAide

            If Variables.BDD.ExecuteDelete(sReq) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' The [NbAides] and [NbHotes] placeholders in the resource message are replaced
                ' with the label texts.
                MessageBox.Show(rmMessage.GetObject(Me.Name & ".MsgBoxRazAideOk").ToString.Replace("[NbAides]", lblNbAidesRaz.Text).Replace("[NbHotes]", lblNbHotesRaz.Text), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                SupprAide = True
            End If
        Else

            ' COUNT(Hote_Id) counts aid links, and COUNT(DISTINCT) counts hosts. Example: host A
            ' with two aids and host B with one gives 3 and 2.
            sReq = "  SELECT COUNT(Aid_HoteAide.Hote_Id) AS NbAides, COUNT(DISTINCT Aid_HoteAide.Hote_Id) AS NbHotes "
            sReq += " FROM Aid_HoteAide "
            sReq += "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = Aid_HoteAide.Hote_Id "
            sReq += " WHERE True "
            sReq += sWhereHote
            sReq += "   AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
            sReq += sWhereAide

            Dim DSAide As New DataSet
            If Variables.BDD.ExecuteSelect(sReq, "Hote", DSAide) = False Then
                MessageBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' An aggregate without GROUP BY always returns one row, so Rows(0) exists.
                lblNbAidesRaz.Text = CStr(DSAide.Tables(0).Rows(0).Item("NbAides"))
                lblNbHotesRaz.Text = CStr(DSAide.Tables(0).Rows(0).Item("NbHotes"))
                SupprAide = True
            End If
        End If

        Cursor.Current = Affichage.Affichage.Curseur(Affichage.Affichage.Curseurs.Defaut)

    End Function

#End Region

#Region "Onglet 4 : Calcul attribution aide"

    ''' <summary>
    ''' The filter file and the combos must be ready before VerifierConfigEtInfosCreance and
    ''' GetNbCreancesAvecInfosFoyerManquantes read them. The execute button is enabled only with
    ''' write access.
    ''' </summary>
    Private Sub ChargeTabPageAttribution()

        Autorisation.AccesTab(Droit._FNI155_Param_SUBVENTION_VARIABLE_ATTRIBUTION, tabSubventionVar.Tabs.Item("Attribution"))
        cmdExecuterAttribution.AccesBoutons(Droit._FNI155_Param_SUBVENTION_VARIABLE_ATTRIBUTION)
        cboEtabAttribution.Init()
        cboPeriodeAttribution.Init(Appli._INB_Ref_Periode_ELRETRA)
        InitComboSubventionVar(cboSubventionVarAttribution)
        filtreAttribution.Fichier = Variables.FilterDir & "\" & CStr(26)
        cmdExecuterAttribution.Enabled = Autorisation.TypeAcces(Droit._FNI155_Param_SUBVENTION_VARIABLE_ATTRIBUTION) = TypeAcces.Ecriture

    End Sub

    ''' <summary>
    ''' Only the period and aid variable are checked here; the establishment combo is not.
    ''' </summary>
    Private Function IsSaisieValideAttribution() As Boolean

        If cboPeriodeAttribution.Value Is Nothing Then
            modMain.msgBox.Show("Veuillez sélectionner une période dans la liste", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            cboPeriodeAttribution.Focus()
            Return False
        End If

        If cboSubventionVarAttribution.Value Is Nothing Then
            modMain.msgBox.Show("Veuillez sélectionner une aide variable dans la liste", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            cboSubventionVarAttribution.Focus()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns False to stop the attribution, either on a query error (a negative count) or when
    ''' the user does not confirm. Zero tranches means no household data is needed, so the check
    ''' passes at once.
    ''' </summary>
    Private Function VerifierConfigEtInfosCreance() As Boolean

        '=== Récupération du nombre de tranches définies (et donc nombre de tranches variables) pour cette aide variable
        Dim iNbTranche As Integer = GetNbTranchesVariablesBaseesSurBareme(CInt(cboSubventionVarAttribution.Value))
        If iNbTranche < 0 Then Return False
        If iNbTranche = 0 Then Return True

        Dim iNbCreanceAvecInfoFoyerManquante As Integer = GetNbCreancesAvecInfosFoyerManquantes()
        If iNbCreanceAvecInfoFoyerManquante < 0 Then Return False
        If iNbCreanceAvecInfoFoyerManquante = 0 Then Return True

        Dim sMsg As String = "Parmi les créances concernées par ce calcul d'attribution d'aide variable, il manque les"
        ' Only the wording depends on UseRevenuFiscalAuLieuDeQF. The count itself always tests the
        ' fiscal revenue and the child count.
        sMsg &= vbCrLf & "informations de foyer (" & IIf(Variables.ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur, "revenu fiscal, nombre d'enfants à charge", "quotient familial") & ") pour " & iNbCreanceAvecInfoFoyerManquante & " d'entre elles."

        sMsg += vbCrLf
        sMsg += vbCrLf & "Il est conseillé de les renseigner avant de continuer avec cette procédure."
        sMsg += vbCrLf
        sMsg += vbCrLf & "Voulez-vous quand même continuer ?"
        sMsg += vbCrLf & "(sachant que pour ces créances le calcul sera certainement faussé)"

        ' The default button is No, and both No and Cancel stop the procedure; only Yes continues.
        If modMain.msgBox.Show(sMsg, Application.ProductName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Returns the number of distinct claims in the selected period and establishment, after the
    ''' optional filter, that lack a fiscal revenue or a child count. Returns -1 on a query error.
    ''' Both combos must hold values when this is called.
    ''' </summary>
    Private Function GetNbCreancesAvecInfosFoyerManquantes() As Integer

        Dim dsQuery As New DataSet
        Dim sReq As String = "  SELECT COUNT(DISTINCT ELRETRA_Creance.Creance_Id) "
        sReq += " FROM ELRETRA_Creance "
        sReq += "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        sReq += " WHERE ELRETRA_Creance.Periode_Id = " & cboPeriodeAttribution.Value
        sReq += "   AND ELRETRA_Creance.Etab_Id = " & cboEtabAttribution.Value
        sReq += "   AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        If filtreAttribution.Checked Then sReq += filtreAttribution.WhereValue
        sReq += "   AND (Creance_Revenu_Fiscal IS NULL OR Creance_Nb_Enfants_Charge IS NULL) "

        If Variables.BDD.ExecuteSelect(sReq, "NbCreancesAvecInfosFoyerManquantes", dsQuery) = False Then
            modMain.msgBox.Show(Variables.BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End If

        ' COUNT without GROUP BY always yields one row, so Rows(0).Item(0) is always present.
        Return CInt(dsQuery.Tables("NbCreancesAvecInfosFoyerManquantes").Rows(0).Item(0))

    End Function
#End Region

End Class
