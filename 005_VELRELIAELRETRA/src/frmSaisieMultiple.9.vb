' Handles the multi-claim tab of the entry form: it loads the claims of a period into a filtered
' grid, keeps a selection grid with the same columns, enables the action groups from the two
' grids' row counts, and can undo a bulk application of household info. SelectListeCreanceFiltree
' fills the filtered grid and gives the selection grid an empty copy of its table schema, and
' ActualiserBoutons then enables the add, remove, action and print controls.
' AnnulerMultiInfosFoyer takes saved "id;revenue;children" entries. It refuses to run if any of
' those claims is in litigation, and otherwise writes back the old values with a recomputed
' bracket, logs an event, recalculates and shows a report. The TraitementAnnule flag is checked
' between steps, and progress is shown on the main form's progress bar.
Imports VELRELIA.Forms

Imports VELRELIA.Environnement.Environnement
Imports VELRELIA.Message
Imports VELRELIA.Validation
Imports VELRELIA.Affichage.Affichage
Imports VELRELIA.Global
Imports VELRELIA.Graphisme
Imports VELRELIA.Conversion

Partial Public Class frmSaisieMultiple
    Inherits VELRELIA.Forms.FormTS

    ''' <summary>
    ''' Each entry of LstOldInfosFoyer is split on ";": index 0 is the claim id, index 1 the old
    ''' revenue and index 2 the old children count, where an empty field means the value was null.
    ''' The function returns True only when every step finishes without a database error, a
    ''' litigation block, a cancellation or a "No" answer; all those paths jump to VAR_ExitFunction
    ''' with blnEtatSucces still False.
    ''' </summary>
    Private Function AnnulerMultiInfosFoyer(ByVal Periode_Id As Integer, ByVal LstOldInfosFoyer() As String) As Boolean

        Dim strSql As String
        Dim strListeCreances As String
        Dim drSelect As DataRow
        Dim dsSource As New DataSet
        Dim fPourcent As Decimal = 0
        Dim rap As New clsRapport
        Dim fRap As New frmRapport

        Dim strVal As String

        Dim nbOk As Integer
        Dim nbKo As Integer

        Dim intHote_Id As Integer
        Dim strHoteLibEleve As String

        Dim strLstInfosFoyer() As String

        Dim intCreance_Id As Integer
        Dim intOldRF As Integer
        Dim intOldQuotientEnf As Integer
        Dim intTranche_Id As Integer

        Dim strListCreanceNonCorriges As String

        Dim strMsg As String
        Dim intNbCreanceContencieux As Integer
        Dim intNbCreanceIntrouvable As Integer

        Dim blnEtatSucces As Boolean

        Dim strValeurAvant As String

        blnEtatSucces = False

        ' Preset to True and overwritten from nbKo just before the report is shown.
        fRap.Succes = True

        nbOk = 0
        nbKo = 0
        strListCreanceNonCorriges = ""
        intNbCreanceIntrouvable = 0

        ' The count is the number of entries passed in, so a claim listed twice is counted twice.
        strMsg = "Vous êtes sur le point de restaurer les informations de foyer de " & LstOldInfosFoyer.Length & " créances dans"
        strMsg &= vbCrLf & "l'état où elles étaient avant cette application multiple d'informations de foyer."
        strMsg &= vbCrLf & vbCrLf & "Toute modification éventuelle faite sur ces informations de foyer pour une de"
        strMsg &= vbCrLf & "ces créances après cette application multiple sera également écrasée."
        strMsg &= vbCrLf & vbCrLf & "Voulez-vous vraiment continuer ?"

        ' Any answer other than No, not only Yes, lets the processing continue.
        If msgBox.Show(strMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.No Then
            ' ------------------------------
            ' TRAITEMENT ANNULE ?            - DEBUT
            ' ------------------------------
            If TraitementAnnule Then
                GoTo VAR_ExitFunction
            End If
            ' ------------------------------
            ' TRAITEMENT ANNULE ?            - FIN
            ' ------------------------------

            intCreance_Id = -1
            intOldRF = -1
            intOldQuotientEnf = -1
            intNbCreanceContencieux = 0
            strListeCreances = ""

            ' First pass only gathers the ids into a comma list for the IN clause; for example,
            ' entries "12;1500;2" and "15;;" give "12,15".
            For Each strVal In LstOldInfosFoyer
                strLstInfosFoyer = strVal.Split(";")
                If strListeCreances.Length > 0 Then
                    strListeCreances &= ","
                End If
                strListeCreances &= strLstInfosFoyer(0)
            Next

            ' Only claims currently flagged as in litigation are returned, and a single row blocks
            ' the whole undo before anything is written.
            strSql = "  SELECT (Creance_Lib || ' : ' || Hote_EleNom || ' ' || Hote_ElePre) AS Creance_Au_Contentieux "
            strSql &= " FROM ELRETRA_Creance "
            strSql &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
            strSql &= " WHERE Creance_Id IN ( " & strListeCreances & " ) "
            strSql &= "   AND Creance_Contentieux = True "

            ' On a query error the message is shown and execution falls through to the end,
            ' returning False because blnEtatSucces is only set inside the Else branch.
            If Not BDD.ExecuteSelect(strSql, "CreancesContentieux", dsSource) Then
                msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                intNbCreanceContencieux = dsSource.Tables("CreancesContentieux").Rows.Count

                If intNbCreanceContencieux > 0 Then
                    strMsg = "Parmi les créances concernées par cette annulation de modification d'informations de foyer, " & intNbCreanceContencieux & " sont actuellement au contentieux." & vbCrLf & vbCrLf & "L'annulation est donc impossible tant que les créances ci-dessous ne sont pas corrigées."
                    strMsg &= vbCrLf & vbCrLf
                    For Each drSelect In dsSource.Tables("CreancesContentieux").Rows
                        strMsg &= drSelect("Creance_Au_Contentieux") & vbCrLf
                    Next
                    msgBox.Show(strMsg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GoTo VAR_ExitFunction
                End If

                intHote_Id = 0
                strValeurAvant = ""

                rap.Add("Liste des créances corrigées par cette annulation d'infos de foyer multiple")
                rap.Add("")

                ' Second pass does the restore itself, and a new DataSet for each entry keeps the
                ' "Creance" table from holding rows of earlier claims.
                For Each strVal In LstOldInfosFoyer

                    dsSource = New DataSet()

                    strLstInfosFoyer = strVal.Split(";")
                    intCreance_Id = CInt(strLstInfosFoyer(0))
                    ' -1 marks an empty saved field, and the UPDATE below turns -1 into Null.
                    If strLstInfosFoyer(1) = "" Then intOldRF = -1 Else intOldRF = CInt(strLstInfosFoyer(1))

                    If strLstInfosFoyer(2) = "" Then intOldQuotientEnf = -1 Else intOldQuotientEnf = CInt(strLstInfosFoyer(2))

                    strSql = "  SELECT ELRETRA_Creance.Hote_Id, Hote_EleNom, Hote_ElePre, Creance_Revenu_Fiscal, Creance_Nb_Enfants_Charge "
                    strSql &= " FROM ELRETRA_Creance "
                    strSql &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
                    strSql &= " WHERE ELRETRA_Creance.Creance_Id = " & intCreance_Id

                    If Not BDD.ExecuteSelect(strSql, "Creance", dsSource, False) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo VAR_ExitFunction
                    End If

                    ' The claim no longer exists, so it is counted in the report footer, skipped
                    ' without a write, and left out of nbOk.
                    If dsSource.Tables("Creance").Rows.Count = 0 Then
                        intNbCreanceIntrouvable += 1
                        GoTo AVANCEMENT
                    End If

                    intHote_Id = CInt(dsSource.Tables("Creance").Rows(0).Item("Hote_Id"))
                    strHoteLibEleve = dsSource.Tables("Creance").Rows(0).Item("Hote_EleNom") & " " & dsSource.Tables("Creance").Rows(0).Item("Hote_ElePre")

                    ' The current values are read before the UPDATE so the event text can compare
                    ' them with the values being restored, with DBNull mapped to the same -1
                    ' marker.
                    Dim intNewRF As Integer = -1
                    Dim intNewQuotientEnf As Integer = -1
                    If Not IsDBNull(dsSource.Tables("Creance").Rows(0).Item("Creance_Revenu_Fiscal")) Then
                        intNewRF = dsSource.Tables("Creance").Rows(0).Item("Creance_Revenu_Fiscal")
                    End If
                    If Not IsDBNull(dsSource.Tables("Creance").Rows(0).Item("Creance_Nb_Enfants_Charge")) Then
                        intNewQuotientEnf = dsSource.Tables("Creance").Rows(0).Item("Creance_Nb_Enfants_Charge")
                    End If

                    ' The bracket is computed from the restored old values for this period, and a
                    ' -1 result is written as Null.
                    intTranche_Id = Bareme.GetIdTrancheBaremeLaPlusBasse(intOldRF, intOldQuotientEnf, True, Periode_Id)

                    strSql = "  UPDATE ELRETRA_Creance "
                    strSql &= " SET "
                    strSql &= "   Creance_Revenu_Fiscal = " & IIf(intOldRF = -1, "Null", intOldRF)
                    strSql &= " , Creance_Nb_Enfants_Charge = " & IIf(intOldQuotientEnf = -1, "Null", intOldQuotientEnf)
                    strSql &= " , Bareme_Id = " & IIf(intTranche_Id = -1, "Null", intTranche_Id)
                    strSql &= " WHERE Creance_Id = " & intCreance_Id

                    If Not BDD.ExecuteUpdate(strSql, False) Then
                        msgBox.Show(BDD.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        GoTo VAR_ExitFunction
                    End If

                    ' AJOUT SOUS EVENEMENT - DEBUT
                    strValeurAvant = ""

                    ' Event text comes from comparing current with restored values. If the current
                    ' value is null and the old one present, an "Ajout" event is written. If the
                    ' current value is present and the old one null, a "Suppr" event is written.
                    ' If both are present but differ, a "Modif current -> old" event is written;
                    ' for example, current 2000 and old 1500 give "2000 … -> 1500 …". In every
                    ' other case the text stays empty and no event is written.
                    If intNewRF = -1 Then
                        If intOldRF <> -1 Then 'ajout d'info de foyer

                            ' When this setting is on, the children count is included in the text,
                            ' and otherwise only the amount is shown.
                            If CBool(ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = True Then
                                ' NOUVELLE GESTION
                                strValeurAvant = "Ajout Infos Foyer (annul multiple) : Revenu=" & Convert.AmountToDecimal(intOldRF) & " " & GetCurrencySymbol() & ", Enfants=" & intOldQuotientEnf
                            Else
                                ' ANCIENNE GESTION
                                strValeurAvant = "Ajout Infos Foyer (annul multiple) : " & Convert.AmountToDecimal(intOldRF) & " " & GetCurrencySymbol()
                            End If
                        End If

                    Else
                        If intOldRF = -1 Then

                            If CBool(ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = True Then
                                ' NOUVELLE GESTION
                                strValeurAvant = "Suppr Infos Foyer (annul multiple) : Revenu=" & Convert.AmountToDecimal(intNewRF) & " " & GetCurrencySymbol() & ", Enfants=" & intNewQuotientEnf
                            Else
                                ' ANCIENNE GESTION
                                strValeurAvant = "Suppr Infos Foyer (annul multiple) : " & Convert.AmountToDecimal(intNewRF) & " " & GetCurrencySymbol()
                            End If

                        ElseIf intNewRF <> intOldRF OrElse intNewQuotientEnf <> intOldQuotientEnf Then

                            If CBool(ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = True Then
                                ' NOUVELLE GESTION
                                strValeurAvant = "Modif Infos Foyer (annul multiple) : Revenu:" & Convert.AmountToDecimal(intNewRF) & " " & GetCurrencySymbol() & ", Enfants:" & intNewQuotientEnf
                                strValeurAvant &= " -> Revenu:" & Convert.AmountToDecimal(intOldRF) & " " & GetCurrencySymbol() & ", Enfants:" & intOldQuotientEnf
                            Else
                                ' ANCIENNE GESTION
                                strValeurAvant = "Modif Infos Foyer (annul multiple) : " & Convert.AmountToDecimal(intNewRF) & " " & GetCurrencySymbol()
                                strValeurAvant &= " -> " & Convert.AmountToDecimal(intOldRF) & " " & GetCurrencySymbol()
                            End If
                        End If
                    End If

                    ' Recalculation runs after the UPDATE so that it works from the restored
                    ' household info, and a failure abandons the remaining entries.
                    If Not RecalculerCreance(CInt(intHote_Id), Periode_Id) Then GoTo VAR_ExitFunction

                    ' An empty text means the comparison found nothing to log, so no sub-event is
                    ' added.
                    If strValeurAvant.Length <> 0 Then
                        ' Ajout du sous-événement
                        If Not Evenement.SetEvenFicheELRETRA(CLng(intHote_Id), strValeurAvant, Periode_Id) Then GoTo VAR_ExitFunction
                    End If

                    rap.Add(strHoteLibEleve)
                    nbOk += 1

' Skipped missing claims also land here, so the progress bar advances once per entry whatever
' happened to it.
AVANCEMENT:
                    ' ------------------------------
                    ' TRAITEMENT ANNULE ?            - DEBUT
                    ' ------------------------------
                    If TraitementAnnule Then
                        GoTo VAR_ExitFunction
                    End If
                    ' ------------------------------
                    ' TRAITEMENT ANNULE ?            - FIN
                    ' ------------------------------

                    ' AVANCEMENT 
                    fPourcent = CDec(fPourcent + (100 / LstOldInfosFoyer.Length))
                    ' Each entry adds 100 / count; for example, with 3 entries the bar shows 33.3,
                    ' 66.7 and then 100.0.
                    Variables.fMain.ProgressBar.Position = fPourcent
                    Variables.fMain.ProgressBar.LabelMessage = fPourcent.ToString("0.0") & "%"
                Next
                ' Forced to 100 after the loop so that rounding in the accumulated step cannot
                ' leave the bar short.
                fPourcent = 100
                Variables.fMain.ProgressBar.Position = fPourcent
                Variables.fMain.ProgressBar.LabelMessage = fPourcent.ToString("0.0") & "%"

                rap.Add("")
                rap.Add("Nombre de créances corrigées : " & nbOk)
                If nbKo > 0 Then rap.Add("Nombre de créances NON corrigées : " & nbKo, Color.Red, FontStyle.Bold)
                If intNbCreanceIntrouvable > 0 Then rap.Add("Nombre de créances supprimées depuis cette opération : " & intNbCreanceIntrouvable, Color.Red, FontStyle.Bold)

                fRap.Succes = If(nbKo = 0, True, False)
                ' The report is shown before the final confirmation and cancellation checks, so it
                ' can appear even when the function then returns False.
                fRap.AfficheRapport(rap.Rtf)

                ' ------------------------------
                ' TRAITEMENT ANNULE ?            - DEBUT
                ' ------------------------------
                If TraitementAnnule Then
                    GoTo VAR_ExitFunction
                End If
                ' ------------------------------
                ' TRAITEMENT ANNULE ?            - FIN
                ' ------------------------------

                If nbKo > 0 Then
                    strMsg = "ATTENTION : Les informations de foyer n'ont pas pu être rétablies pour certaines créances."
                    strMsg &= vbCrLf
                    strMsg &= vbCrLf & "Si vous décidez de valider l'annulation de la saisie multiple de ces informations de foyer, ces créances resteront non corrigées."
                    strMsg &= vbCrLf & "Vous devrez régulariser les fiches des élèves à problème (listés ci-dessous) par vous-même."
                    strMsg &= vbCrLf
                    strMsg &= vbCrLf & "Voulez-vous quand même valider cette annulation de saisie multiple d'informations de foyer ?"
                    strMsg &= vbCrLf & vbCrLf & vbCrLf & strListCreanceNonCorriges

                    If msgBox.Show(strMsg, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                        GoTo VAR_ExitFunction
                    End If
                End If

                ' ------------------------------
                ' TRAITEMENT ANNULE ?            - DEBUT
                ' ------------------------------
                If TraitementAnnule Then
                    GoTo VAR_ExitFunction
                End If
                ' ------------------------------
                ' TRAITEMENT ANNULE ?            - FIN
                ' ------------------------------

                blnEtatSucces = True
            End If
        End If

VAR_ExitFunction:
        Return blnEtatSucces

    End Function


    ''' <summary>
    ''' Applies the user's rights to the multi tab and its action buttons, sets the household-info
    ''' button's caption and visibility, and prepares the printer list, filter and period combo
    ''' before the first load.
    ''' </summary>
    Private Sub ChargeTabPageMulti()

        Dim lstPage As Infragistics.Win.UltraWinTabControl.UltraTab

        Dim obj As Object

        ' Chargement des droits
        lstPage = tabSaisieMultiple.Tabs.Item("Multi")

        Autorisation.AccesTab(Droit.Multi, lstPage)

        ' Each button goes through the Object variable obj and is cast back after the call, so
        ' whatever AccesControl leaves in obj is stored back in the field.
        obj = cmdMultiRO

        Autorisation.AccesControl(Droit.Multi, obj)
        cmdMultiRO = CType(obj, Infragistics.Win.Misc.UltraButton)

        obj = cmdMultiEncaiss

        Autorisation.AccesControl(Droit.Multi, obj)
        cmdMultiEncaiss = CType(obj, Infragistics.Win.Misc.UltraButton)

        obj = cmdMultiReaffect

        Autorisation.AccesControl(Droit.Multi, obj)
        cmdMultiReaffect = CType(obj, Infragistics.Win.Misc.UltraButton)

        obj = cmdMultiBourse

        Autorisation.AccesControl(Droit.Multi, obj)
        cmdMultiBourse = CType(obj, Infragistics.Win.Misc.UltraButton)

        obj = cmdMultiAide

        Autorisation.AccesControl(Droit.Multi, obj)
        cmdMultiAide = CType(obj, Infragistics.Win.Misc.UltraButton)

        obj = cmdMultiInfosFoyer

        Autorisation.AccesControl(Droit.Multi, obj)
        cmdMultiInfosFoyer = CType(obj, Infragistics.Win.Misc.UltraButton)

        ' The caption follows the same setting that decides whether revenue plus children or a
        ' family quotient is handled.
        If CBool(ListParametre.Item("UseRevenuFiscalAuLieuDeQF").Parametre_Valeur) = True Then
            cmdMultiInfosFoyer.Text = "Revenu fiscal et enfants à charge"
        Else
            cmdMultiInfosFoyer.Text = "Quotient Familial"
        End If

        ' Traitement des quotients familiaux         ----------------
        If Collectivite.IsSpecificiteUtilisee(CollectiviteSpecificite.QuotientFamilial) = True Then
            cmdMultiInfosFoyer.Visible = False
        End If

        ' Buttons are enabled from the grids' current row counts, which are still empty at this
        ' point unless they were loaded earlier.
        ActualiserBoutons()

        cboImprimante.Charger()

        ' Filter and period combo are bound to the claim application so that their values fit the
        ' claim query built in SelectListeCreanceFiltree.
        filterMulti.Appli = Appli.Creance

        cboFiltrePeriode.Init(Appli.Creance)

    End Sub

    Private Sub InitGridCreanceFiltree()
        grdCreanceFiltree.Clear()
    End Sub

    ''' <summary>
    ''' Clearing DataSource makes SelectListeCreanceFiltree clone a fresh empty schema on its next
    ''' load.
    ''' </summary>
    Private Sub InitGridCreanceSelectionnee()
        grdCreanceSelectionnee.Clear()

        grdCreanceSelectionnee.DataSource = Nothing
        grdCreanceSelectionnee.DataBind()

    End Sub

    ''' <summary>
    ''' Adding needs visible rows in the filtered grid, while removing, the actions and printing all
    ''' need visible rows in the selection grid.
    ''' </summary>
    Private Sub ActualiserBoutons()
        grpMultiAjouter.Enabled = (grdCreanceFiltree.Rows.VisibleRowCount > 0)
        grpMultiRetirer.Enabled = (grdCreanceSelectionnee.Rows.VisibleRowCount > 0)
        grpMultiAction.Enabled = grpMultiRetirer.Enabled
        cmdImprimer.Enabled = grpMultiRetirer.Enabled
    End Sub

    ''' <summary>
    ''' Scrolls each grid's active row into view and marks it selected, and does nothing for a grid
    ''' without an active row.
    ''' </summary>
    Private Sub AfficherActiveRows()

        If grdCreanceFiltree.ActiveRow IsNot Nothing Then
            grdCreanceFiltree.ActiveRowScrollRegion.ScrollRowIntoView(grdCreanceFiltree.ActiveRow)
            grdCreanceFiltree.ActiveRow.Selected = True
        End If

        If grdCreanceSelectionnee.ActiveRow IsNot Nothing Then
            grdCreanceSelectionnee.ActiveRowScrollRegion.ScrollRowIntoView(grdCreanceSelectionnee.ActiveRow)
            grdCreanceSelectionnee.ActiveRow.Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Loads the claims of the chosen period into the filtered grid. It is bracketed by
    ''' StopAnnulation before and StopTraitement after, and shows a wait cursor and the grid's
    ''' progress bar meanwhile.
    ''' </summary>
    Private Sub SelectListeCreanceFiltree()

        Dim strSelect As String

        StopAnnulation()

        ' Le curseur, dans tous ses états (sablier, calcul en cours..).
        Cursor.Current = Curseur(Curseurs.Attente)

        grdCreanceFiltree.ProgressBar.Position = 0
        grdCreanceFiltree.ProgressBar.Visible = True

        strSelect = "  SELECT ELRETRA_Creance.Creance_Id, Creance_Lib, ELRETRA_Creance.Hote_Id, Hote_EleNom, Hote_ElePre, "
        strSelect &= "   COALESCE(TSF_Division.Division_Divcod,'') AS Division_Divcod, "
        strSelect &= "   TSF_Regime.Regime_Lib, "

        ' Colonne pour affichage du mode de garde
        strSelect &= vbTab & "CASE TSF_Hote.Hote_Mode "
        ' Mode labels are taken from the resource manager and placed as SQL string literals in the
        ' CASE, and a mode outside these three yields NULL.
        strSelect &= vbTab & vbTab & "WHEN " & HoteMode.Externe & " THEN '" & rmMode.GetString(HoteMode.Externe) & "' "
        strSelect &= vbTab & vbTab & "WHEN " & HoteMode.Interne & " THEN '" & rmMode.GetString(HoteMode.Interne) & "' "
        strSelect &= vbTab & vbTab & "WHEN " & HoteMode.DemiPensionnaire & " THEN '" & rmMode.GetString(HoteMode.DemiPensionnaire) & "' "
        strSelect &= vbTab & "END AS Hote_Mode, "

        strSelect &= "   CreanceIsBoursier.IsBoursier, "
        strSelect &= "   COALESCE(HoteRib_AutorisePrelev,False) As HoteRib_AutorisePrelev, "

        ' The balance is stored in hundredths and converted here to currency units; for example,
        ' 12345 becomes 123.45.
        strSelect &= "   Float8(CreanceSolde.SoldeCreance)/100 AS Solde "

        strSelect &= " FROM ELRETRA_Creance "
        strSelect &= "   INNER JOIN CreanceSolde ON CreanceSolde.Creance_Id = ELRETRA_Creance.Creance_Id"
        strSelect &= "   INNER JOIN CreanceIsBoursier ON CreanceIsBoursier.Creance_Id = ELRETRA_Creance.Creance_Id   "
        strSelect &= "   INNER JOIN TSF_Hote ON TSF_Hote.Hote_Id = ELRETRA_Creance.Hote_Id "
        strSelect &= "   INNER JOIN TSF_Regime ON TSF_Hote.Regime_Id = TSF_Regime.Regime_Id "
        strSelect &= "   LEFT JOIN TSF_Division ON TSF_Hote.Division_Id = TSF_Division.Division_Id "
        ' Only the principal bank record is joined, and a student without one gets False through
        ' the COALESCE above.
        strSelect &= "   LEFT JOIN TSC_HoteRib ON (TSF_Hote.Hote_Id = TSC_HoteRib.Hote_Id AND HoteRib_Rib_Principal) "
        ' The period comes from the combo. When the filter control is checked its WHERE fragment
        ' is appended, and otherwise rows are limited to the establishments returned by
        ' Autorisation.GetListEtab.
        strSelect &= " WHERE Periode_Id = " & cboFiltrePeriode.Value

        If filterMulti.Checked Then
            strSelect &= filterMulti.WhereValue
        Else
            strSelect &= " AND ELRETRA_Creance.Etab_Id IN (" & Autorisation.GetListEtab & ") "
        End If

        ' Ordering by name and then ids keeps each student's claims together and gives a stable
        ' order for equal names.
        strSelect &= " ORDER BY Hote_EleNom, Hote_ElePre, Hote_Id, Creance_Id "

        ' BeginUpdate and EndUpdate bracket the fill and the column changes so the grid redraws
        ' once.
        grdCreanceFiltree.BeginUpdate()
        grdCreanceFiltree.RempliGrid(strSelect, True, False, False, False)

        ModifGridCreanceFiltree()
        grdCreanceFiltree.EndUpdate()

        ' The selection grid only gets an empty clone of the filtered table on the first load, so
        ' selected rows survive later reloads as long as the columns stay the same.
        If grdCreanceSelectionnee.DataSource Is Nothing Then
            grdCreanceSelectionnee.DataSource = CType(grdCreanceFiltree.DataSource, DataTable).Clone()
        End If

        ModifGridCreanceSelectionnee()

        grdCreanceFiltree.ProgressBar.Visible = False
        Cursor.Current = Curseur(Curseurs.Pointeur)

        ' Blocks the calling thread for half a second before StopTraitement runs.
        Threading.Thread.Sleep(500)

        StopTraitement()
    End Sub

End Class
