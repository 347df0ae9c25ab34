' Builds the data and screen state for the editions tabs of the form, using the period and
' establishment combos as shared inputs. EditionControleCoherence compares, for each host and
' regime, the days of recorded passages in a period against the forfait days still left on the
' latest sub-claims, and returns the hosts whose passages exceed them. VerifierCreancesManquantes
' counts the active hosts of the selected establishment that have no claim for a period, then sets
' a status text, its colour and the print button from that count. ChargeTabPageEditionAvis
' prepares the notices tab: it sets button rights and filter files, fills the sort lists and the
' edition text combos, and only then reloads the previously saved selection.
Option Strict Off
Option Explicit On

Imports Infragistics.Win
Imports System.Windows.Forms
Imports VELRELIA.Global
Imports VELRELIA.Edition
Imports Microsoft.VisualBasic.FileIO
Imports System.Resources

Partial Public Class frmELRETRA
	Inherits VELRELIA.Forms.FormTS

#Region "Méthodes privées"

    ''' <summary>
    ''' Returns a DataSet table named "ControleCoherence", or Nothing after an error box when the
    ''' query fails, so callers must test for Nothing. The query unions two row sources that each
    ''' fill only one of the two counters; the outer query sums both per host and regime. Example:
    ''' 12 passage days and one sub-claim of 10 days with 2 Ro days give 12 against 8, so the host
    ''' is listed.
    ''' </summary>
    Private Function EditionControleCoherence() As DataSet

        Dim RS As DataSet = Nothing
        Dim SQL, sqlTri As String

        ' Ascending is the default; it becomes " DESC" only when the sort control asks for
        ' decreasing order.
        sqlTri = "ASC"

        ' Sélection des hôtes concernées par l'erreur
        SQL = "  SELECT Hote_Id, Hote_Elenom, Hote_Elepre, Hote_Carte, Division_Divcod, Regime_Lib, COALESCE(SUM(NbJoursPassages),0) AS NbJoursPassages, COALESCE(SUM(NbJoursForfait),0) AS NbJoursForfait"
        SQL = SQL & " FROM"
        SQL = SQL & " ("

        ' The first branch counts distinct calendar days, not passages: three passages on the same
        ' day count as 1. Only successful passages with no debit amount are counted, which the
        ' inline comment ties to the forfait.
        SQL = SQL & " SELECT TSC_Journal.Hote_Id, Hote_Elenom, Hote_Elepre, Hote_Carte, TSF_Division.Division_Divcod, Regime_Lib, COUNT(DISTINCT Journal_Date_Heure_Action::date) AS NbJoursPassages, 0::int AS NbJoursForfait"
        SQL = SQL & " FROM TSC_Journal"
        SQL = SQL & "   INNER JOIN TSC_JournalResto ON TSC_JournalResto.Journal_Id = TSC_Journal.Journal_Id"
        SQL = SQL & "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = TSC_Journal.Hote_Id"
        SQL = SQL & "   INNER JOIN TSF_Regime ON TSF_Regime.Regime_Id = TSC_Journal.Regime_Id"
        SQL = SQL & "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id"
        SQL = SQL & " WHERE Journal_Passage_Ok = True"
        SQL = SQL & "   AND Journal_Mnt_Debit IS NULL" 'Nb passage du forfait
        ' Both bounds compare the date part of the action timestamp, so each end of the period is
        ' inclusive: a passage late on Periode_Fin still counts. The period id is concatenated
        ' straight from the combo value.
        SQL = SQL & "   AND Journal_Date_Heure_Action::date >= (SELECT Periode_Debut FROM TSC_Periode WHERE Periode_Id = " & Me.cboEditionConstatPeriode.Value & ")"
        SQL = SQL & "   AND Journal_Date_Heure_Action::date <= (SELECT Periode_Fin   FROM TSC_Periode WHERE Periode_Id = " & Me.cboEditionConstatPeriode.Value & ")"
        ' A non-zero establishment restricts to that one; a missing or zero value falls back to
        ' every establishment in the list returned by Autorisation.GetListEtab.
        If Me.cboEditionConstatEtab.Value IsNot Nothing AndAlso Me.cboEditionConstatEtab.Value <> 0 Then
            SQL = SQL & " AND TSF_Hote.Etab_Id = " & Me.cboEditionConstatEtab.Value
        Else
            SQL = SQL & " AND TSF_Hote.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        SQL = SQL & " GROUP BY TSC_Journal.Hote_Id, Hote_Elenom, Hote_Elepre, Hote_Carte, TSF_Division.Division_Divcod, Regime_Lib"

        SQL = SQL & " UNION"

        ' Remaining forfait days are the sub-claim days minus the summed Ro days; COALESCE makes
        ' that sum 0 when the left join finds no Ro row, so the full day count is kept.
        SQL = SQL & " SELECT H.Hote_Id, Hote_Elenom, Hote_Elepre, Hote_Carte, D.Division_Divcod, R.Regime_Lib, 0::int AS NbJoursPassages, SC.SousCreance_Nb_Jour - COALESCE(SUM(RO_Jour),0) AS NbJoursForfait"
        SQL = SQL & " FROM ELRETRA_SousCreance SC"
        SQL = SQL & "   INNER JOIN ELRETRA_Forfait F ON F.Forfait_Id = SC.Forfait_Id"
        SQL = SQL & "   INNER JOIN TSF_Regime R ON R.Regime_Id = F.Regime_Id"
        SQL = SQL & "   INNER JOIN ELRETRA_Creance C ON C.Creance_Id = SC.Creance_Id"
        SQL = SQL & "   INNER JOIN TSF_Hote H ON H.Hote_Id = C.Hote_Id"
        SQL = SQL & "   LEFT JOIN TSF_Division D ON H.Division_Id = D.Division_Id"
        SQL = SQL & "   LEFT JOIN ELRETRA_Ro RO ON RO.SousCreance_Id = SC.SousCreance_Id"
        ' Keeps one row per claim and sub-claim number: the one with the highest constat number,
        ' with a null constat treated as 99999. Example: rows with constats 1, 2 and null select
        ' the null row; rows with 1 and 2 select 2.
        SQL = SQL & " WHERE (SC.Creance_Id, SC.SousCreance_Num, COALESCE(SC.SousCreance_Constat,99999)) IN "
        SQL = SQL & "   ("
        SQL = SQL & "      SELECT ELRETRA_SousCreance.Creance_Id, ELRETRA_SousCreance.SousCreance_Num, MAX(COALESCE(ELRETRA_SousCreance.SousCreance_Constat,99999)) AS SousCreance_Constat"
        SQL = SQL & "      FROM ELRETRA_SousCreance JOIN ELRETRA_Creance USING (Creance_Id)"
        SQL = SQL & "      WHERE Periode_Id = " & Me.cboEditionConstatPeriode.Value
        If Me.cboEditionConstatEtab.Value IsNot Nothing AndAlso Me.cboEditionConstatEtab.Value <> 0 Then
            ' The establishment condition here is written against H, the host of the outer query,
            ' with the same fallback to the authorised list as the first branch.
            SQL = SQL & "    AND H.Etab_Id = " & Me.cboEditionConstatEtab.Value
        Else
            SQL = SQL & "    AND H.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If
        SQL = SQL & "      GROUP BY ELRETRA_SousCreance.Creance_Id, ELRETRA_SousCreance.SousCreance_Num"
        SQL = SQL & "   )"
        ' Sub-claims with zero or negative days give no forfait row, so such hosts are compared
        ' against 0 forfait days.
        SQL = SQL & "   AND SC.SousCreance_Nb_Jour > 0"
        SQL = SQL & " GROUP BY H.Hote_Id, Hote_Elenom, Hote_Elepre, Hote_Carte, D.Division_Divcod, R.Regime_Lib, SC.SousCreance_Nb_Jour"
        SQL = SQL & " ) AS MaTable"
        SQL = SQL & " GROUP BY Hote_Id, Hote_Elenom, Hote_Elepre, Hote_Carte, Division_Divcod, Regime_Lib"
        ' Only a strict excess is reported: 8 passage days against 8 forfait days is not listed.
        SQL = SQL & " HAVING COALESCE(SUM(NbJoursPassages),0) > COALESCE(SUM(NbJoursForfait),0)"


        If triEditionControleCoherence.Ordre = OrdreTri.Decroissant Then
            sqlTri = " DESC"
        End If

        ' With the division sort, only the division code follows the chosen direction and names
        ' stay ascending. With the name sort, both last and first names follow it. Hote_Id always
        ' ends the order so that ties keep a stable order.
        If triEditionControleCoherence.DataValue = Tri.DivisionNom Then
            SQL = SQL & " ORDER BY Division_Divcod " & sqlTri & ", Hote_Elenom, Hote_Elepre, Hote_Id"
        Else
            SQL = SQL & " ORDER BY Hote_Elenom " & sqlTri & ", Hote_Elepre " & sqlTri & ", Hote_Id"
        End If

        ' On success the DataSet filled by ExecuteSelect is returned as is, and it may have no
        ' rows.
        If Not Variables.BDD.ExecuteSelect(SQL, "ControleCoherence", RS) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Else
            Return RS
        End If
    End Function

    'Vérifie pour tous les élèves fréquentant, si ils ont une créance. 
    Private Sub VerifierCreancesManquantes(ByVal Periode_Id As Integer)

        ' Stays 0 when the query fails or returns no row, so in those cases the zero-count message
        ' is shown.
        Dim Nb_Creances_Manquantes As Integer = 0

        Dim RS As New DataSet

        ' COUNT over the host table gives a single row with the number of hosts that have no claim
        ' for the period and that match the state filters below.
        Dim SQL As String = " SELECT COUNT(TSF_Hote.Hote_Id)"
        SQL = SQL & " FROM TSF_Hote"
        ' The condition on Division_Sortante is not true for a null value, so hosts that have no
        ' division are not counted despite the left join.
        SQL = SQL & " LEFT JOIN TSF_Division ON TSF_Division.Division_Id = TSF_Hote.Division_Id"
        SQL = SQL & " WHERE Hote_Id NOT IN (SELECT ELRETRA_Creance.Hote_Id FROM ELRETRA_Creance WHERE ELRETRA_Creance.Periode_Id = " & Periode_Id & ")"
        SQL = SQL & "   AND Hote_Mode <> " & 0
        ' Uses only the establishment chosen in the constat combo. There is no fallback to the
        ' authorised list here.
        SQL = SQL & "   AND TSF_Hote.Etab_Id = " & Me.cboEditionConstatEtab.Value
        SQL = SQL & "   AND TSF_Division.Division_Sortante = False "
        SQL = SQL & "   AND TSF_Hote.Hote_Carte_Pass = False "
        SQL = SQL & "	AND TSF_Hote.Hote_Supprime = False "
        SQL = SQL & "	AND TSF_Hote.Hote_Cache = False "
        SQL = SQL & "	AND TSF_Hote.Hote_Fiche_Bloque = False "
        ' The IN list holds the single value 0.
        SQL = SQL & "	AND TSF_Hote.Hote_Elecom IN ( " & 0
        SQL = SQL & "	                              ) "

        'Exécution de la requêtes
        If Not BDD.ExecuteSelect(SQL, "CreancesManquantes", RS) Then
            msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Reads the count from the first column of the first row.
            If RS.Tables(0).Rows.Count > 0 Then
                'INIT
                Nb_Creances_Manquantes = RS.Tables(0).Rows(0)(0)
            End If
        End If

        ' Zero resets the colour and disables printing. One and more than one both show red text
        ' and enable printing, with singular or plural wording. Any other value shows the error
        ' text with printing disabled.
        If Nb_Creances_Manquantes = 0 Then
            Me.txtNbElevesSansCreance.Appearance.ForeColor = Nothing
            Me.txtNbElevesSansCreance.Text = "Tous les élèves actuellement au forfait ont une créance pour la période sélectionnée."
            Me.cmdImprimerElevesSansCreance.Enabled = False
        ElseIf Nb_Creances_Manquantes = 1 Then
            Me.txtNbElevesSansCreance.Appearance.ForeColor = Color.Red
            Me.txtNbElevesSansCreance.Text = "1 élève actuellement au forfait n'a pas de créance pour la période sélectionnée."
            Me.cmdImprimerElevesSansCreance.Enabled = True
        ElseIf Nb_Creances_Manquantes > 1 Then
            Me.txtNbElevesSansCreance.Appearance.ForeColor = Color.Red
            Me.txtNbElevesSansCreance.Text = Nb_Creances_Manquantes & " élèves actuellement au forfait n'ont pas de créance pour la période sélectionnée."
            Me.cmdImprimerElevesSansCreance.Enabled = True
        Else
            Me.txtNbElevesSansCreance.Appearance.ForeColor = Color.Red
            Me.txtNbElevesSansCreance.Text = "Erreur lors de la recherche des créances manquantes pour la période sélectionnée."
            Me.cmdImprimerElevesSansCreance.Enabled = False
        End If
        ' The panel is shown whatever the outcome, including after a query error.
        Me.pnlElevesSansCreance.Visible = True

    End Sub

    ''' <summary>
    ''' The order matters: every combo is filled before the saved selection is read back, so the
    ''' restored values refer to lists that already hold their items.
    ''' </summary>
    Private Sub ChargeTabPageEditionAvis()

        ' Affectation des droits d'accès et caractéristiques graphiques des boutons.
        Me.cmdEditerAvisRestDuSsPrelevBas.AccesBoutons(Droit.EditerProforma)
        Me.cmdEditerAvisRestDuSsPrelevHaut.AccesBoutons(Droit.EditerProforma)
        Me.cmdEditerAvisRestDuSsPrelevTalon.AccesBoutons(Droit.EditerProforma)
        Me.cmdEditerAvisRestDuAvecPrelevBas.AccesBoutons(Droit.EditerProforma)
        Me.cmdEditerAvisRestDuAvecPrelevHaut.AccesBoutons(Droit.EditerProforma)
        Me.cmdEditerAvisRestDuAvecPrelevTalon.AccesBoutons(Droit.EditerProforma)
        Me.cmdEditerAvisExcedentBas.AccesBoutons(Droit.EditerProforma)
        Me.cmdEditerAvisExcedentHaut.AccesBoutons(Droit.EditerProforma)
        Me.cmdEditerAvisExcedentTalon.AccesBoutons(Droit.EditerProforma)
        Me.cmdEditerAvisCreanceSoldeeBas.AccesBoutons(Droit.EditerProforma)
        Me.cmdEditerAvisCreanceSoldeeHaut.AccesBoutons(Droit.EditerProforma)
        Me.cmdEditerAvisCreanceSoldeeTalon.AccesBoutons(Droit.EditerProforma)

        Me.cmdEditerRelance1Bas.AccesBoutons(Droit.EditerProforma)
        Me.cmdEditerRelance1Talon.AccesBoutons(Droit.EditerProforma)

        Me.cmdEditerRelance2Bas.AccesBoutons(Droit.EditerProforma)
        Me.cmdEditerRelance2Talon.AccesBoutons(Droit.EditerProforma)

        Me.cmdEditerRelance3Bas.AccesBoutons(Droit.EditerProforma)
        Me.cmdEditerRelance3Talon.AccesBoutons(Droit.EditerProforma)

        Me.cmdEditerFacture.AccesBoutons(Droit.EditerProforma)

        Dim Conf As XMLEdit
        Dim SQL As String = ""
        Dim Etablissement As Item
        Dim listselect, listCodes As ArrayList
        Dim listeValues As Infragistics.Win.ValueList

        ' Affectation des filtres.
        Me.filterAvisDetaille.Appli = [Global].Appli.ELRETRA

        ' All five filters are tied to the ELRETRA application.
        Me.filterRelance1.Appli = [Global].Appli.ELRETRA
        Me.filterRelance2.Appli = [Global].Appli.ELRETRA
        Me.filterRelance3.Appli = [Global].Appli.ELRETRA
        Me.filterFacture.Appli = [Global].Appli.ELRETRA

        ' Each filter file is named after an edition number. The same numbers 1121 to 1125 are
        ' used below as Edition_num, which pairs each filter with its edition texts.
        Me.filterAvisDetaille.Fichier = Variables.FilterDir & "\" & 1121
        Me.filterRelance1.Fichier = Variables.FilterDir & "\" & 1122
        Me.filterRelance2.Fichier = Variables.FilterDir & "\" & 1123
        Me.filterRelance3.Fichier = Variables.FilterDir & "\" & 1124
        Me.filterFacture.Fichier = Variables.FilterDir & "\" & 1125

        ' Init des listes déroulantes.
        ' ----------------------------

        ' Tris.
        listeValues = New Infragistics.Win.ValueList

        ' The sort labels come from the Tri resource set, looked up by the sort value. The -1
        ' entry is a blank choice placed first.
        Dim rm As New System.Resources.ResourceManager("VELRELIA.Ressources.Tri", GetType(Global.VELRELIA.Ressources.Ressources).Assembly)
        listeValues.ValueListItems.Add(-1, " ")
        listeValues.ValueListItems.Add(Tri.ChronoNom, rm.GetString(Tri.ChronoNom))
        listeValues.ValueListItems.Add(Tri.DivisionNom, rm.GetString(Tri.DivisionNom))

        ' One ValueList object is shared by the five sort controls.
        Me.triEditionAvisDetaille.ValueList = listeValues
        Me.triEditionRelance1.ValueList = listeValues
        Me.triEditionRelance2.ValueList = listeValues
        Me.triEditionRelance3.ValueList = listeValues
        Me.triEditionFacture.ValueList = listeValues

        ' Etablissements.
        Me.cboEditionAvisEtab.InitTous()
        ' Périodes.
        cboEditionAvisPeriode.Init([Global].Appli.ELRETRA)

        ' listselect holds one blank item with code -1. Each combo receives its own shallow Clone
        ' of it through listCodes, so index n of listCodes belongs to the n-th filled combo, from
        ' 0 to 18.
        listselect = New ArrayList
        listCodes = New ArrayList
        Etablissement = New Item
        Etablissement.Code = -1
        Etablissement.Libelle = ""
        listselect.Add(Etablissement)

        SQL = "SELECT EditionTexte_Id, EditionTexte_Lib FROM Elretra_EditionTexte As Et"
        ' The SQL ends with "Edition_num = " so each call appends the edition number, the
        ' position, an optional condition and the sort by label. Deleted texts are excluded.
        SQL = SQL & " INNER JOIN Elretra_Edition As E ON Et.Edition_Id = E.Edition_Id WHERE EditionTexte_Supprime = False AND Edition_num = "

        listCodes.Add(listselect.Clone)
        ' Edition 1121 fills twelve combos, one for each pair of condition (RestDu, PasDeRestDu,
        ' Excedent, CreanceSoldeeSigneCP) and position (Haut, Bas, Talon). The AvecPrelev combos
        ' use the PasDeRestDu condition.
        [Global].Controls.RempliCombo(SQL & 1121 & " And EditionTexte_Position = " & EditionELRETRA_Position.Haut & " And EditionTexte_Condition = " & Condition.RestDu & " Order by EditionTexte_Lib", Me.cboEditionAvisRestDuSsPrelevHaut, "EditionTexte_Id", "EditionTexte_Lib", listCodes(0))

        listCodes.Add(listselect.Clone)
        [Global].Controls.RempliCombo(SQL & 1121 & " And EditionTexte_Position = " & EditionELRETRA_Position.Bas & " And EditionTexte_Condition = " & Condition.RestDu & " Order by EditionTexte_Lib", Me.cboEditionAvisRestDuSsPrelevBas, "EditionTexte_Id", "EditionTexte_Lib", listCodes(1))

        listCodes.Add(listselect.Clone)
        [Global].Controls.RempliCombo(SQL & 1121 & " And EditionTexte_Position = " & EditionELRETRA_Position.Talon & " And EditionTexte_Condition = " & Condition.RestDu & " Order by EditionTexte_Lib", Me.cboEditionAvisRestDuSsPrelevTalon, "EditionTexte_Id", "EditionTexte_Lib", listCodes(2))

        listCodes.Add(listselect.Clone)
        [Global].Controls.RempliCombo(SQL & 1121 & " And EditionTexte_Position = " & EditionELRETRA_Position.Haut & " And EditionTexte_Condition = " & Condition.PasDeRestDu & " Order by EditionTexte_Lib", Me.cboEditionAvisRestDuAvecPrelevHaut, "EditionTexte_Id", "EditionTexte_Lib", listCodes(3))

        listCodes.Add(listselect.Clone)
        [Global].Controls.RempliCombo(SQL & 1121 & " And EditionTexte_Position = " & EditionELRETRA_Position.Bas & " And EditionTexte_Condition = " & Condition.PasDeRestDu & " Order by EditionTexte_Lib", Me.cboEditionAvisRestDuAvecPrelevBas, "EditionTexte_Id", "EditionTexte_Lib", listCodes(4))

        listCodes.Add(listselect.Clone)
        [Global].Controls.RempliCombo(SQL & 1121 & " And EditionTexte_Position = " & EditionELRETRA_Position.Talon & " And EditionTexte_Condition = " & Condition.PasDeRestDu & " Order by EditionTexte_Lib", Me.cboEditionAvisRestDuAvecPrelevTalon, "EditionTexte_Id", "EditionTexte_Lib", listCodes(5))

        listCodes.Add(listselect.Clone)
        [Global].Controls.RempliCombo(SQL & 1121 & " And EditionTexte_Position = " & EditionELRETRA_Position.Haut & " And EditionTexte_Condition = " & Condition.Excedent & " Order by EditionTexte_Lib", Me.cboEditionAvisExcedentHaut, "EditionTexte_Id", "EditionTexte_Lib", listCodes(6))

        listCodes.Add(listselect.Clone)
        [Global].Controls.RempliCombo(SQL & 1121 & " And EditionTexte_Position = " & EditionELRETRA_Position.Bas & " And EditionTexte_Condition = " & Condition.Excedent & " Order by EditionTexte_Lib", Me.cboEditionAvisExcedentBas, "EditionTexte_Id", "EditionTexte_Lib", listCodes(7))

        listCodes.Add(listselect.Clone)
        [Global].Controls.RempliCombo(SQL & 1121 & " And EditionTexte_Position = " & EditionELRETRA_Position.Talon & " And EditionTexte_Condition = " & Condition.Excedent & " Order by EditionTexte_Lib", Me.cboEditionAvisExcedentTalon, "EditionTexte_Id", "EditionTexte_Lib", listCodes(8))

        listCodes.Add(listselect.Clone)
        [Global].Controls.RempliCombo(SQL & 1121 & " And EditionTexte_Position = " & EditionELRETRA_Position.Haut & " And EditionTexte_Condition = " & Condition.CreanceSoldeeSigneCP & " Order by EditionTexte_Lib", Me.cboEditionAvisCreanceSoldeeHaut, "EditionTexte_Id", "EditionTexte_Lib", listCodes(9))

        listCodes.Add(listselect.Clone)
        [Global].Controls.RempliCombo(SQL & 1121 & " And EditionTexte_Position = " & EditionELRETRA_Position.Bas & " And EditionTexte_Condition = " & Condition.CreanceSoldeeSigneCP & " Order by EditionTexte_Lib", Me.cboEditionAvisCreanceSoldeeBas, "EditionTexte_Id", "EditionTexte_Lib", listCodes(10))

        listCodes.Add(listselect.Clone)
        [Global].Controls.RempliCombo(SQL & 1121 & " And EditionTexte_Position = " & EditionELRETRA_Position.Talon & " And EditionTexte_Condition = " & Condition.CreanceSoldeeSigneCP & " Order by EditionTexte_Lib", Me.cboEditionAvisCreanceSoldeeTalon, "EditionTexte_Id", "EditionTexte_Lib", listCodes(11))

        listCodes.Add(listselect.Clone)
        ' The three reminder editions, 1122 to 1124, filter by position only, with no condition,
        ' and each has a Bas and a Talon combo.
        [Global].Controls.RempliCombo(SQL & 1122 & " And EditionTexte_Position = " & EditionELRETRA_Position.Bas & " Order by EditionTexte_Lib", Me.cboEditionRelance1Bas, "EditionTexte_Id", "EditionTexte_Lib", listCodes(12))

        listCodes.Add(listselect.Clone)
        [Global].Controls.RempliCombo(SQL & 1122 & " And EditionTexte_Position = " & EditionELRETRA_Position.Talon & " Order by EditionTexte_Lib", Me.cboEditionRelance1Talon, "EditionTexte_Id", "EditionTexte_Lib", listCodes(13))

        listCodes.Add(listselect.Clone)
        [Global].Controls.RempliCombo(SQL & 1123 & " And EditionTexte_Position = " & EditionELRETRA_Position.Bas & " Order by EditionTexte_Lib", Me.cboEditionRelance2Bas, "EditionTexte_Id", "EditionTexte_Lib", listCodes(14))

        listCodes.Add(listselect.Clone)
        [Global].Controls.RempliCombo(SQL & 1123 & " And EditionTexte_Position = " & EditionELRETRA_Position.Talon & " Order by EditionTexte_Lib", Me.cboEditionRelance2Talon, "EditionTexte_Id", "EditionTexte_Lib", listCodes(15))

        listCodes.Add(listselect.Clone)
        [Global].Controls.RempliCombo(SQL & 1124 & " And EditionTexte_Position = " & EditionELRETRA_Position.Bas & " Order by EditionTexte_Lib", Me.cboEditionRelance3Bas, "EditionTexte_Id", "EditionTexte_Lib", listCodes(16))

        listCodes.Add(listselect.Clone)
        [Global].Controls.RempliCombo(SQL & 1124 & " And EditionTexte_Position = " & EditionELRETRA_Position.Talon & " Order by EditionTexte_Lib", Me.cboEditionRelance3Talon, "EditionTexte_Id", "EditionTexte_Lib", listCodes(17))

        listCodes.Add(listselect.Clone)
        ' The invoice edition 1125 uses the single Facture position.
        [Global].Controls.RempliCombo(SQL & 1125 & " And EditionTexte_Position = " & EditionELRETRA_Position.Facture & " Order by EditionTexte_Lib", Me.cboEditionFacture, "EditionTexte_Id", "EditionTexte_Lib", listCodes(18))

        ' Lecture du fichier de sélection preecedent.
        Conf = New XMLEdit(Variables.EditionDir & "\" & CStr(Edition.ELRETRA.LieesAuxAvis))
        ' Restores the selections saved for this tab from the file named after the edition in
        ' EditionDir.
        Call Conf.ReadSelect(Me.tabPageEditionAvis)

        ' Affichage ou masquage du combo "établissement" suivant le profil de l'utilisateur.
        Me.lblTitreEditionAvisEtab.Visible = (ListEtabConfig.Count > 1)

        ' Le paramétrage pour le tableau de chiffres ELIOR est conditionné par le paramètre.
        Me.chkAvisDetailleELIOR.Visible = CBool(ListParametre("UseCantineGeree").Parametre_Valeur)

        ' The date control is set to the current date and time each time the tab is loaded, after
        ' the restore step.
        dtDate.Value = Now

    End Sub

#End Region

End Class
